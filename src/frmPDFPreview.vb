''' <summary>
''' Modeless datasheet preview for the main window's selected lens and for the camera list. Each
''' Display call shows the datasheet of the item now selected. When the user closes it, the opener
''' is told through its PreviewClosed; ForceUnload closes it without telling.
''' </summary>
Friend Class frmPDFPreview

    Private mnMode As PDFPreview = PDFPreview.Lens
    Private mfrmOwnerMain As frmMain
    Private mfrmOwnerCamera As frmCamera
    Private mbForceUnload As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' nLensFamily -1 means no system is selected.
    ''' </summary>
    Public Sub Display(ByVal szPartNos As String, ByVal szPartNosOld As String, ByVal szLensName As String, _
                       ByVal nLensFamily As Short, ByVal frmOwner As frmMain)
        Dim szFile As String = ""
        Dim szFileNav As String = ""

        mnMode = PDFPreview.Lens
        mfrmOwnerMain = frmOwner
        If nLensFamily < 0 Then
            wbPDF.Visible = False
            lblFile.Text = "No system selected"
        ElseIf Lenses.LensPDFPreview(szPartNos, szPartNosOld, nLensFamily, wbPDF, szFile, szFileNav) Then
            lblFile.Text = szLensName & ":  " & szFileNav
        Else
            lblFile.Text = szLensName & ":  no datasheet (" & szFile & ")"
        End If
        PreviewShow(frmOwner)
    End Sub

    Public Sub DisplayCamera(ByVal nPart As Integer, ByVal szPartNos As String, ByVal frmOwner As frmCamera)
        mnMode = PDFPreview.Camera
        mfrmOwnerCamera = frmOwner
        PDFUpdateCamera(nPart, szPartNos)
        PreviewShow(frmOwner)
    End Sub

    ''' <summary>
    ''' CameraPDFPreview gives the path it shows, "" when the camera names no datasheet, or a
    ''' "missed" note when the file is absent.
    ''' </summary>
    Public Sub PDFUpdateCamera(ByVal nPart As Integer, ByVal szPartNos As String)
        Dim szResult As String = CameraData.CameraPDFPreview(nPart, wbPDF)

        If szResult = "" Then
            wbPDF.Visible = False
            lblFile.Text = szPartNos & ":  no datasheet"
        ElseIf Dir(szResult) = "" Then
            wbPDF.Visible = False
            lblFile.Text = szPartNos & ":  " & szResult
        Else
            lblFile.Text = szPartNos & ":  " & szResult
        End If
    End Sub

    Public Sub ForceUnload()
        mbForceUnload = True
        Me.Close()
    End Sub

    Private Sub PreviewShow(ByVal frmOwner As Form)
        If Not Me.Visible Then
            Me.Icon = frmMain.Icon
            Me.Left = frmOwner.Right - Me.Width \ 2
            Me.Top = frmOwner.Top + 40
            Me.Show(frmOwner)
        End If
    End Sub

    Private Sub frmPDFPreview_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If mbForceUnload Then Exit Sub
        If mnMode = PDFPreview.Camera Then
            If mfrmOwnerCamera IsNot Nothing Then mfrmOwnerCamera.PreviewClosed()
        ElseIf mfrmOwnerMain IsNot Nothing Then
            mfrmOwnerMain.PreviewClosed()
        End If
    End Sub

End Class
