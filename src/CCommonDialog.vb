''' <summary>
''' The standard file and folder dialogs. The form's own dialogs are handed in with SetDialog*;
''' without them a new dialog is used. A path handed back ends in "\" (FolderCorrectEnd) and the
''' caller adds the file name; False means the user cancelled.
''' </summary>
Public Class CCommonDialog

    Private mdlgFileOpen As OpenFileDialog
    Private mdlgFileSave As SaveFileDialog
    Private mdlgFolder As FolderBrowserDialog

    Public Sub SetDialogFileOpen(ByVal dlg As OpenFileDialog)
        mdlgFileOpen = dlg
    End Sub

    Public Sub SetDialogFileSave(ByVal dlg As SaveFileDialog)
        mdlgFileSave = dlg
    End Sub

    Public Sub SetDialogFolder(ByVal dlg As FolderBrowserDialog)
        mdlgFolder = dlg
    End Sub

    ''' <summary>Asks for a file to open; szPath is the folder to start in.</summary>
    Public Function FileRead(ByVal szFilter As String, ByRef nFilterIndex As Short, ByVal szDefExt As String, ByVal szTitle As String, _
                             ByRef szPath As String, ByRef szFileName As String) As Boolean
        If mdlgFileOpen Is Nothing Then mdlgFileOpen = New OpenFileDialog
        Return FileDialogShow(mdlgFileOpen, szFilter, nFilterIndex, szDefExt, szTitle, szPath, szFileName)
    End Function

    ''' <summary>Asks for the file to save to; szPath is the folder to start in, szFileName the name offered.</summary>
    Public Function FileSave(ByVal szFilter As String, ByRef nFilterIndex As Short, ByVal szDefExt As String, ByVal szTitle As String, _
                             ByRef szPath As String, ByRef szFileName As String) As Boolean
        If mdlgFileSave Is Nothing Then mdlgFileSave = New SaveFileDialog
        Return FileDialogShow(mdlgFileSave, szFilter, nFilterIndex, szDefExt, szTitle, szPath, szFileName)
    End Function

    ''' <summary>Asks for a folder, starting at szPath.</summary>
    Public Function FileReadForFolderOnly(ByRef szPath As String) As Boolean
        If mdlgFolder Is Nothing Then mdlgFolder = New FolderBrowserDialog
        With mdlgFolder
            .SelectedPath = PathForDialog(szPath)
            .ShowNewFolderButton = True
            If .ShowDialog() <> DialogResult.OK Then Return False
            szPath = Models3DMultiple.FolderCorrectEnd(.SelectedPath)
        End With
        Return True
    End Function

    Private Function FileDialogShow(ByVal dlg As FileDialog, ByVal szFilter As String, ByRef nFilterIndex As Short, ByVal szDefExt As String, _
                                    ByVal szTitle As String, ByRef szPath As String, ByRef szFileName As String) As Boolean
        With dlg
            .Filter = szFilter
            .FilterIndex = nFilterIndex
            .DefaultExt = szDefExt
            .Title = szTitle
            .InitialDirectory = PathForDialog(szPath)
            .FileName = szFileName
            If .ShowDialog() <> DialogResult.OK Then Return False

            nFilterIndex = CShort(.FilterIndex)
            szPath = Models3DMultiple.FolderCorrectEnd(System.IO.Path.GetDirectoryName(.FileName))
            szFileName = System.IO.Path.GetFileName(.FileName)
        End With
        Return True
    End Function

    ''' <summary>The program builds paths with "\"; the dialogs want the system's separator.</summary>
    Private Function PathForDialog(ByVal szPath As String) As String
        Return szPath.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
    End Function

End Class
