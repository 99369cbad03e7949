' Downloads a list of 3D model files one at a time from a remote folder into a local folder,
' inside a modal dialog with per-file and overall progress bars. Display3D stores the inputs and
' opens the dialog, and Load fills the lists. The Start button then begins a chain:
' StartNextDownload launches one asynchronous WebClient download, and its completion handler
' counts the file, records any failure and calls StartNextDownload again. Once the index passes
' the last model, the local copies of failed files are deleted and a summary is shown. Closing the
' form sets a flag that both download handlers check, and cancels the current download.
Imports System.ComponentModel
Imports System.IO
Imports System.Net

Public Class frmDownload

    Private mbDuringLoad As Boolean = False
    ''' <summary>
    ''' Set by Display3D before the dialog opens; its length is the item count that drives the
    ''' download loop and both progress bars.
    ''' </summary>
    Private m3DModels() As Models3DMultiple.Model3DInfo
    Private mszRemotePath As String = ""
    Private mnfile3DFamily As Models3DMultiple.enFile3DFamily
    Private mszFileExt As String
    ''' <summary>
    ''' Failed models are keyed by their list text, so a file reported by both the progress and
    ''' completion handlers is recorded only once.
    ''' </summary>
    Private mcolFailedFiles As Collection = New Collection
    Private mszCaptExtra As String = ""

    Friend Sub Display3D(ByVal szRemotePath As String, ByVal szLocalPath As String,
        ByVal file3DFamily As Models3DMultiple.enFile3DFamily, ByVal szFileExt As String, ByVal t3DModels() As Models3DMultiple.Model3DInfo,
        ByVal szCaptExtra As String)
        ' -----------Display3D
        mbDuringLoad = True
        mszRemotePath = szRemotePath
        mnfile3DFamily = file3DFamily
        mszFileExt = szFileExt
        m3DModels = t3DModels
        mszCaptExtra = szCaptExtra
        ' Makes the caption suffix start with a space so it stays separate from the title; "Batch"
        ' becomes " Batch", and an empty suffix becomes a single space.
        If (Strings.Left(mszCaptExtra, 1) <> " ") Then
            mszCaptExtra = " " & mszCaptExtra
        End If
        ' ShowDialog blocks, so Display3D returns only after the user closes the form.
        Me.ShowDialog()
    End Sub

    Private Sub ShowParts()
        ' -----------ShowParts
        Me.Text = Me.Text & mszCaptExtra
        Dim i1 As Integer
        Dim i2 As Integer = m3DModels.Length - 1
        lst3DItems.Items.Clear()
        lstProblemFiles.Items.Clear()
        ' Shortens a known remote prefix for display only; clicking the label shows the full path.
        lblPathRemote.Text = mszRemotePath.Replace("https://sftp.evvovia.example/public", "... ")
        For i1 = 0 To i2
            lst3DItems.Items.Add(m3DModels(i1).szPartName & "  " & m3DModels(i1).szPartDesc & "  " & m3DModels(i1).szFile)
        Next
    End Sub

    Private Sub ShowDownloadFolder()
        ' -----------ShowDownloadFolder()
        lblCurrDownloadFolder.Text = Models3DMultiple.Model3DFilePathLocal()
    End Sub

    Private Sub ChangeDownloadFolder()
        ' -----------ChangeDownloadFolder()
        Dim cCommDlg As CCommonDialog = New CCommonDialog
        Dim sz3DFileDirLocal As String = Models3DMultiple.Model3DFilePathLocal()
        ' The new folder is saved and the label is refreshed only when the folder dialog reports a
        ' choice.
        If (cCommDlg.FileReadForFolderOnly(sz3DFileDirLocal)) Then
            Call Models3DMultiple.Model3DFilePathLocalSet(sz3DFileDirLocal)
            Call ShowDownloadFolder()
        End If
    End Sub

    Private Sub ChangeDownloadFolderOld()
        ' -----------ChangeDownloadFolder
        Dim oApp As CSApplication = New CSApplication
        Dim oFolderBrowse As New FolderBrowserDialog
        With oFolderBrowse
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = Models3DMultiple.Model3DFilePathLocal()
            .Description = "Choose folder for downloading 3DModel files:"
            .ShowNewFolderButton = True
            SendKeys.Send("{TAB}{TAB}{RIGHT}") ' causes entire contents of .SelectedPath to be highlighted
            If (.ShowDialog = Windows.Forms.DialogResult.OK) Then
                Call Models3DMultiple.Model3DFilePathLocalSet(.SelectedPath)
                Call ShowDownloadFolder()
            End If
        End With
    End Sub

    Private Function ItemCount() As Integer
        ' -----------ItemCount
        ItemCount = m3DModels.Length
    End Function

    ''' <summary>
    ''' Index of the file being downloaded. It starts at -1, so the first StartNextDownload call
    ''' moves it to 0 and runs the one-time setup.
    ''' </summary>
    Private mnFile As Integer = -1
    Private mszFileInList As String
    ''' <summary>
    ''' Filled from TotalBytesToReceive by the progress handler; if it is still 0 at completion, the
    ''' file counts as failed.
    ''' </summary>
    Private mnBytesInFile As Long = 0
    Private mModel3DInfo As Models3DMultiple.Model3DInfo
    ''' <summary>
    ''' Kept so FormClosing can cancel the download that is in progress.
    ''' </summary>
    Private mwcFile As WebClient = Nothing
    Private mbCancelled As Boolean = False
    Private mszFileLocal As String
    Private Sub StartNextDownload()
        ' -----------StartNextDownload
        If (ItemCount() = 0) Then
            Exit Sub
        End If
        mnFile += 1
        ' Preparation runs once per run. If it fails, the chain stops with Start still disabled.
        If (mnFile = 0) Then ' just starting
            If (Not (Models3DMultiple.Model3DDownloadFilePrep(mnfile3DFamily))) Then
                Exit Sub
            End If
            ' The completion handler adds one per finished file, so with 3 models the bar reaches
            ' 3 when the last file completes.
            prgFilesTotal.Maximum = ItemCount()
            prgFilesTotal.Value = 0
        End If
        If (mnFile < ItemCount()) Then
            mnBytesInFile = 0
            mModel3DInfo = m3DModels(mnFile)
            Dim szFileName As String = ""
            With m3DModels(mnFile)
                szFileName = .szFile
                ' The extension is added only when missing: with ".stp", "bracket" becomes
                ' "bracket.stp" and "bracket.stp" stays unchanged.
                If (Not (m3DModels(mnFile).szFile.EndsWith(mszFileExt))) Then
                    szFileName = m3DModels(mnFile).szFile & mszFileExt
                End If
                ' This text is both the failure key and the entry shown in the problem list.
                mszFileInList = szFileName & "  " & m3DModels(mnFile).szPartDesc
                ' The existing local file is backed up before it is overwritten. The backup folder
                ' is removed only when no file fails.
                Call Models3DMultiple.Model3DFileBackup(szFileName, mnfile3DFamily)
                Dim sz3DFileDirRemote As String
                ' A per-model temporary source path overrides the form's remote path.
                If (mModel3DInfo.szTempSrcRemotePath <> "") Then
                    sz3DFileDirRemote = mModel3DInfo.szTempSrcRemotePath & szFileName
                Else
                    sz3DFileDirRemote = mszRemotePath & szFileName
                End If
                Dim sz3DFileDirLocal As String = Models3DMultiple.Model3DFilePathLocal() & szFileName
                mszFileLocal = sz3DFileDirLocal
                lblCurrDownloadResults.Text = m3DModels(mnFile).szPartName & " " & Chr(9) & m3DModels(mnFile).szPartDesc
                Models3DSingle.setSecurityProtocol()
                Dim wcFile As WebClient = Models3DSingle.getWebClientWithCredentials()
                ' Each new client reports back to this form; the completion handler is what
                ' advances the chain.
                AddHandler wcFile.DownloadProgressChanged, New DownloadProgressChangedEventHandler(AddressOf client_ProgressChanged)
                AddHandler wcFile.DownloadFileCompleted, New AsyncCompletedEventHandler(AddressOf client_DownloadCompleted)
                Dim oUri As Uri = New Uri(sz3DFileDirRemote)
                mwcFile = wcFile
                Try
                    ' DownloadFileAsync returns at once; errors thrown while starting the download
                    ' are shown in a message box.
                    wcFile.DownloadFileAsync(oUri, sz3DFileDirLocal)
                Catch ex As Exception
                    MsgBox(ex.ToString & vbCrLf & ex.Message)
                End Try
            End With
        Else
            ' Past the last index: the bars are reset and Cancel becomes Close to end the run.
            prgFileOneFrac.Value = 0
            prgFilesTotal.Value = 0
            comCancel.Text = "Close"
            Dim nParts As Integer = ItemCount()
            Dim nFailed As Integer = mcolFailedFiles.Count
            If (nFailed > 0) Then
                Dim oModel3DInfo As Models3DMultiple.Model3DInfo
                Dim szFileName As String
                Dim sz3DFileDirLocal As String
                Dim i1 As Integer
                ' Collection items are numbered from 1.
                For i1 = 1 To nFailed
                    oModel3DInfo = mcolFailedFiles.Item(i1)
                    szFileName = oModel3DInfo.szFile
                    If (Not (szFileName.EndsWith(mszFileExt))) Then
                        szFileName = szFileName & mszFileExt
                    End If
                    sz3DFileDirLocal = Models3DMultiple.Model3DFilePathLocal() & szFileName
                    ' Removes the local copies of failed files so that no empty or partial files
                    ' are left in the download folder.
                    File.Delete(sz3DFileDirLocal)
                Next
            End If
            Try
                ' The wording depends on the number of models and failures; a single model is
                ' reported by its part name.
                If (nParts = 1) Then
                    Dim szOnlyPart As String = m3DModels(0).szPartName
                    If (nFailed = 0) Then
                        lblCurrDownloadResults.Text = szOnlyPart & " downloaded"
                        Call Models3DMultiple.Model3DFolderBackupDelete(mnfile3DFamily)
                    Else
                        lblCurrDownloadResults.Text = szOnlyPart & " not available/failed to download"
                    End If
                Else
                    Select Case nFailed
                        Case 0
                            lblCurrDownloadResults.Text = "All files downloaded"
                            Call Models3DMultiple.Model3DFolderBackupDelete(mnfile3DFamily)
                        Case 1
                            lblCurrDownloadResults.Text = "One file not available/failed to download"
                        Case Else
                            lblCurrDownloadResults.Text = nFailed & " files not available/failed to download"
                    End Select
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub client_ProgressChanged(ByVal sender As Object, ByVal e As Net.DownloadProgressChangedEventArgs)
        Dim lTotalSize As Double
        If (mbCancelled) Then
            Exit Sub
        End If
        Try
            Dim lBytesRead As Double = Double.Parse(e.BytesReceived.ToString)
            lTotalSize = Double.Parse(e.TotalBytesToReceive.ToString)
            mnBytesInFile = e.TotalBytesToReceive
            ' A total of 0 or less, such as -1 when the server sends no length, marks the file as
            ' failed.
            If (lTotalSize > 0.0) Then
                ' For example, 512 of 2048 bytes gives 25, so the file bar shows 25.
                Dim dPercent As Double = (100 * lBytesRead) / lTotalSize
                prgFileOneFrac.Value = Integer.Parse(Math.Truncate(dPercent).ToString)
            Else
                FailedDownload()
            End If
        Catch ex As Exception
            MsgBox(mszFileInList & vbCrLf & "Progress changed:" & lTotalSize)
        End Try
    End Sub

    Private Sub client_DownloadCompleted(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs)
        ' A cancelled file is cut short, so it is removed as failed files are.
        If (mbCancelled) Then
            File.Delete(mszFileLocal)
            Exit Sub
        End If
        prgFilesTotal.Value += 1
        ' A file fails if no positive size was ever seen, if the download reported an error, or if
        ' it was cancelled.
        If (mnBytesInFile <= 0) OrElse (e.Error IsNot Nothing) OrElse e.Cancelled Then
            FailedDownload()
        Else
        End If
        ' Calling StartNextDownload from the completion handler is what moves the download on to
        ' the next file.
        Call StartNextDownload()
    End Sub

    Private Sub FailedDownload()
        lstProblemFiles.Visible = True
        lblProblemFiles.Visible = True
        ' The Contains check keeps a file from appearing twice in the failure list and collection.
        If (Not (mcolFailedFiles.Contains(mszFileInList))) Then
            mcolFailedFiles.Add(mModel3DInfo, mszFileInList)
            lstProblemFiles.Items.Add(mszFileInList)
        End If
    End Sub

    Private Sub comStart_Click(sender As Object, e As EventArgs) Handles comStart.Click
        ' Start is disabled so that only one download chain can run.
        comStart.Enabled = False
        lblCurrDownloadResults.Text = ""
        prgFileOneFrac.Value = 0
        prgFilesTotal.Value = 0
        Call StartNextDownload()
    End Sub

    Private Sub comCancel_Click(sender As Object, e As EventArgs) Handles comCancel.Click
        Me.Close()
    End Sub

    Private Sub frmDownload_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Set before cancelling so that later events skip the progress bars, and the completion
        ' handler deletes the partial file instead of continuing the chain.
        mbCancelled = True
        If (mwcFile IsNot Nothing) Then
            mwcFile.CancelAsync()
        End If
    End Sub

    Private Sub frmDownload_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call ShowParts()
        Call ShowDownloadFolder()
        mbDuringLoad = False
    End Sub

    Private Sub butCurrFolder_Click(sender As Object, e As EventArgs) Handles butCurrFolder.Click
        Call ChangeDownloadFolder()
    End Sub

    Private Sub lblPathRemote_Click(sender As Object, e As EventArgs) Handles lblPathRemote.Click
        MsgBox(mszRemotePath)
    End Sub

End Class
