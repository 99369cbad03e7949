Partial Public Class frmAbout

    Public Sub Display(ByVal szText1 As String,
                            ByVal szText2 As String)
        lblText1.Text = szText1
        lblText2.Text = szText2
        Dim App As CSApplication
        App = New CSApplication
        Dim szCopyR As String
        szCopyR = "Statements: " & App.Copyright & vbCrLf & App.Author
        ' Each contact entry is split at its first colon: the caption label gets the part before
        ' it, and the link label gets the rest.
        TextSplit(CustAbout(CustomData.CD_AboutTel), lbl1Tel, lbllnk1Tel)
        TextSplit(CustAbout(CustomData.CD_AboutEmail), lbl2Email, lbllnk2Email)
        TextSplit(CustAbout(CustomData.CD_AboutWeb), lbl3Web, lbllnk3Web)
        TextSplit(CustAbout(CustomData.CD_AboutTraining), lbl4Video, lbllnk4Video)
        ' These fixed texts replace what TextSplit put in the web labels, but a click still opens
        ' CustCompanyWebAddress.
        lbl3Web.Text = "Web:"
        lbllnk3Web.Text = "Inspection and Machine Vision Lenses | Evvovia"
        lbl5Copyright.Text = "Statements:"
        lbl5Copyright.Text = App.Copyright & vbCrLf & App.Author
        lblVersion.Text = "Version " & App.Version
        Me.ShowDialog()
    End Sub

    Private Sub TextSplit(ByVal szIn As String, ByVal lblN As Label, ByVal lbllnk As LinkLabel)
        ' seperate the ':' at the end of something like Web:
        Dim Aa() As String
        Aa = szIn.Split(New Char() {":"c})
        Aa(0) = Aa(0) & ":"
        lblN.Text = Aa(0)
        lbllnk.Text = szIn.Replace(Aa(0), "").Trim
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, _
                       ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub frmAbout_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim App As CSApplication
        App = New CSApplication
    End Sub

    Private Sub frmAbout_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim App As CSApplication
        App = New CSApplication
        ExUIUpdt_ReStyleFormCtrls(Me, True, True)
        ' load the background bitmap if there is one and set the text colours
        If LoadCustBackground(Me) Then
            ' lblText2 turns white only when a custom background has loaded, and only if
            ' CustTextColorBlackAbout returns False.
            If Not CustTextColorBlackAbout() Then
                Me.lblText2.ForeColor = Color.White
            End If
        End If
    End Sub

#Region "web"
    Private Sub GotoWebPage(ByVal szWebURL As String)
        Cursor.Current = Cursors.Arrow
        ' Any failure to start the URL is caught and ignored, so the cursor reset below still
        ' runs.
        Try
            ' try a static process start
            System.Diagnostics.Process.Start(szWebURL)
        Catch ex As Exception
        End Try
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub lbllnk2Email_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbllnk2Email.LinkClicked
        Dim App As CSApplication
        App = New CSApplication
        Dim szSubject As String = App.TitleVerShort
        Dim szMail As String = ""
        ' The subject is the short title and version, and the body is the header with the enquiry
        ' line followed by the standard tail.
        szMail = WebEmail.Email_Head("some questions:")
        szMail &= WebEmail.Email_Tail
        WebEmail.EmailEnquiry(szSubject, szMail)
    End Sub

    Private Sub lbllnk3Web_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbllnk3Web.LinkClicked
        GotoWebPage(CustCompanyWebAddress)
    End Sub

    Private Sub lbllnk4Video_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbllnk4Video.LinkClicked
        GotoWebPage("https://www.lensvendor.example/index.php/how_to/lens_design_software/valtelix")
    End Sub
#End Region

End Class
