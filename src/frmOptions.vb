''' <summary>
''' Settings dialog for the three folders the program keeps between runs: the settings (INI) file
''' folder, the local 3D model folder and the camera data (CSV) folder. Display returns True on OK,
''' with the folders as edited; the caller saves each one that changed.
''' </summary>
Public Class frmOptions

    Private mbUpdate As Boolean = False ' OK pressed

    ''' <summary>
    ''' The folders come back ending in "\", as INIFilePath, Model3DFilePathLocal and
    ''' CameraFilePathCSVs give them, so an unchanged folder compares equal. On Cancel they are
    ''' left as passed.
    ''' </summary>
    Public Function Display(ByRef szINIPath As String, ByRef szModel3DFilepathLocal As String, ByRef szCameraCSVFilepath As String) As Boolean

        Me.txtINIPath.Text = szINIPath
        Me.txtModel3DPath.Text = szModel3DFilepathLocal
        Me.txtCameraCSVPath.Text = szCameraCSVFilepath

        mbUpdate = False
        Me.ShowDialog()

        If mbUpdate Then
            szINIPath = Models3DMultiple.FolderCorrectEnd(Me.txtINIPath.Text)
            szModel3DFilepathLocal = Models3DMultiple.FolderCorrectEnd(Me.txtModel3DPath.Text)
            szCameraCSVFilepath = Models3DMultiple.FolderCorrectEnd(Me.txtCameraCSVPath.Text)
        End If

        Return mbUpdate

    End Function

#Region " User dialog defaults and values "

    Private Sub FolderBrowse(ByVal txtPath As TextBox, ByVal szDescription As String)
        Dim oFolderBrowse As New FolderBrowserDialog

        With oFolderBrowse
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = txtPath.Text
            .Description = szDescription
            .ShowNewFolderButton = True
            If (.ShowDialog = Windows.Forms.DialogResult.OK) Then
                txtPath.Text = Models3DMultiple.FolderCorrectEnd(.SelectedPath)
            End If
        End With

    End Sub

#End Region

#Region " Button and GUI events "

    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oApp As New CSApplication

        oApp.FormPosnGet(Me, False)

        Me.Icon = frmMain.Icon

        FormFormat.ExUIUpdt_ReStyleFormCtrls(Me, True, True)

    End Sub

    Private Sub frmOptions_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim oApp As New CSApplication

        oApp.FormPosnSave(Me, False, 0)

    End Sub

    Private Sub btnINIPathBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINIPathBrowse.Click

        FolderBrowse(Me.txtINIPath, "Choose folder for the settings (INI) file:")

    End Sub

    Private Sub btnModel3DPathBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModel3DPathBrowse.Click

        FolderBrowse(Me.txtModel3DPath, "Choose folder for downloading 3DModel files:")

    End Sub

    Private Sub btnCameraCSVPathBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCameraCSVPathBrowse.Click

        FolderBrowse(Me.txtCameraCSVPath, "Choose folder for the camera data (CSV) files:")

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        mbUpdate = True
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        mbUpdate = False
        Me.Close()

    End Sub

#End Region

End Class
