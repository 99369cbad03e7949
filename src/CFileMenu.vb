''' <summary>
''' The recent project files under the Open split button, newest first. Each item's text is the
''' file's full path; clicking it opens that file through frmMain.tlbsplOpen_Click. The list is
''' kept in the settings file's [RecentFiles] section as File1 (newest) to File8.
''' </summary>
Public Class CFileMenu

    ''' <summary>How many files the list keeps (a plain choice; the code names no number).</summary>
    Private Const FILES_MAX As Integer = 8
    Private Const INI_SECT_FILES As String = "RecentFiles"
    Private Const INI_KEY_FILE As String = "File"

    Private mlstFiles As New List(Of String)

    ''' <summary>Reads the list saved by AddFile and DelFile.</summary>
    Public Sub GetFilesFromINI()
        Dim nFile As Integer
        Dim szFile As String

        mlstFiles.Clear()
        For nFile = 1 To FILES_MAX
            szFile = INICode.ReadFromINIString(INI_SECT_FILES, INI_KEY_FILE & CStr(nFile), "")
            If szFile <> "" Then mlstFiles.Add(szFile)
        Next
    End Sub

    Public Sub MenuSetup(ByVal tlbsplOpen As ToolStripSplitButton)
        MenuSync(tlbsplOpen)
    End Sub

    ''' <summary>Rebuilds the drop-down items from the list.</summary>
    Public Sub MenuSync(ByVal tlbsplOpen As ToolStripSplitButton)
        Dim szFile As String
        Dim tsmiFile As ToolStripMenuItem

        tlbsplOpen.DropDownItems.Clear()
        For Each szFile In mlstFiles
            tsmiFile = New ToolStripMenuItem(szFile)
            AddHandler tsmiFile.Click, AddressOf MenuFile_Click
            tlbsplOpen.DropDownItems.Add(tsmiFile)
        Next
    End Sub

    ''' <summary>Puts the file at the top, moving it up if listed already; the oldest past FILES_MAX drops off.</summary>
    Public Sub AddFile(ByVal szFilePath As String)
        FileRemove(szFilePath)
        mlstFiles.Insert(0, szFilePath)
        If mlstFiles.Count > FILES_MAX Then mlstFiles.RemoveRange(FILES_MAX, mlstFiles.Count - FILES_MAX)
        FilesSaveToINI()
    End Sub

    ''' <summary>Takes the file off the list (it could not be opened).</summary>
    Public Sub DelFile(ByVal szFilePath As String)
        FileRemove(szFilePath)
        FilesSaveToINI()
    End Sub

    ''' <summary>Paths are compared without regard to case, as Windows names files.</summary>
    Private Sub FileRemove(ByVal szFilePath As String)
        Dim nFile As Integer

        For nFile = mlstFiles.Count - 1 To 0 Step -1
            If String.Equals(mlstFiles(nFile), szFilePath, StringComparison.OrdinalIgnoreCase) Then mlstFiles.RemoveAt(nFile)
        Next
    End Sub

    Private Sub FilesSaveToINI()
        Dim nFile As Integer
        Dim szFile As String

        For nFile = 1 To FILES_MAX
            szFile = ""
            If nFile <= mlstFiles.Count Then szFile = mlstFiles(nFile - 1)
            INICode.WriteToINIString(INI_SECT_FILES, INI_KEY_FILE & CStr(nFile), szFile)
        Next
    End Sub

    Private Sub MenuFile_Click(ByVal sender As Object, ByVal e As EventArgs)
        frmMain.tlbsplOpen_Click(sender, e)
    End Sub

End Class
