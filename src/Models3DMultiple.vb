Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.MsgBoxStyle

Module Models3DMultiple
    'for version 4.50
    'We add a download foldder structure and download process common across multiple model file types
    '  This requires moving Models3D into Models3DSingle module


    Const FILES3D_PC_FOLDER_NAME As String = "3DModels"
    Const FILES3D_PC_FOLDER_NAME_BACKUP As String = "_Backup"

    'Registry Keys
    Const REG_SECT_3DMODELS As String = "MV 3DModels"
    Const REG_KEY_3DMODELS_LOCAL_PATH As String = "Download Path Local"

    ''' <summary>
    ''' The file name is the key used to find a model's part number and description, as in
    ''' Model3DGetSingle.
    ''' </summary>
    Public Structure Model3DInfo
        'we have a problem with Mivanex renames as part numbers where their names don't relate to the Part Numbers
        'so here we associate part numbers and names
        'WE USE FILENAME as the way to find the part # associated with a model. Because file name is enough to identify the model
        Public szPartName As String
        Public szPartDesc As String
        Public szFile As String
        Public szTempSrcRemotePath As String 'very temporary usage only
        Public Sub New(ByVal szPN As String, ByVal szPD As String, ByVal szF As String, ByVal szSRP As String)
            szPartName = szPN
            szPartDesc = szPD
            szFile = szF
            szTempSrcRemotePath = szSRP
        End Sub
    End Structure

    Public Enum enFile3DFamily
        f0_STANDARD = 0
        f1_MAGX = 1
        f2_MIVANEX = 2
    End Enum

    Private mszModels3DPath As String = ""
    Private mszModels3DBackupPath As String = ""

    Public Sub Model3DDownloadDialog(ByVal szRemotePathJustInCase As String,
        ByRef szLocalPath As String,
        ByVal file3DFamily As enFile3DFamily,
        ByVal szExt As String,
        ByVal t3DModels() As Model3DInfo,
        ByVal szCaptExtra As String)
        Dim frm As frmDownload
        frm = New frmDownload
        frm.Display3D(szRemotePathJustInCase, szLocalPath, file3DFamily, szExt, t3DModels, szCaptExtra)
    End Sub

    ''' <summary>
    ''' A False result means the folders could not be prepared and the error has already been shown
    ''' to the user.
    ''' </summary>
    Public Function Model3DDownloadFilePrep(ByVal file3DFamily As enFile3DFamily) As Boolean
        'note that when this is called we dont yet know what files will be downloaded
        'This is in case we do not download all of the files in the folder
        'Note that the ZIP files get moved to the Backup folder after they are unzipped
        '   The function of the backup folder is to provide a method to uninstall a set of models
        'The function of this prep routine is to
        '1. Move anything left over from last time into the backup
        '3. Create the backup folder if it does not exist
        Model3DDownloadFilePrep = B_BackupFolderCreate(file3DFamily)
    End Function

    ''' <summary>
    ''' This call has no existence check and no handler, so DeleteDirectory throws if the backup
    ''' folder does not exist.
    ''' </summary>
    Public Sub Model3DFolderBackupDelete(ByVal file3DFamily As enFile3DFamily)
        Dim szPathToBackupFolder As String = Model3DFilePathLocalBackup(file3DFamily)
        My.Computer.FileSystem.DeleteDirectory(szPathToBackupFolder, DeleteDirectoryOption.DeleteAllContents)
    End Sub


    Public Function Model3DFilePathRemoteStandard() As String
        Return Models3DSingle.WebServerUrl(Models3DSingle.WEB_URL_3D_MODELS_STANDARD)
    End Function

    Public Function Model3DFilePathRemoteMivanex() As String
        Return Models3DSingle.WebServerUrl(Models3DSingle.WEB_URL_3D_MODELS_MIVANEX)
    End Function

    Public Function Model3DFilePathRemoteMagX() As String
        Return Models3DSingle.WebServerUrl(Models3DSingle.WEB_URL_3D_MODELS_MAGX)
    End Function


    Public Function Model3DFilePathRemoteCameraPCO() As String
        Return Models3DSingle.WebServerUrl(Models3DSingle.WEB_URL_3D_MODELS_CAMERA_PCO)
    End Function

    ''' <summary>
    ''' Normalises the path, keeps it for this run, and saves it under the application title so the
    ''' next run reads it back in Model3DFilePathLocal.
    ''' </summary>
    Public Sub Model3DFilePathLocalSetAsDefault(ByVal szPath As String)
        Dim szAppName As String
        szAppName = My.Application.Info.Title
        Model3DFilePathLocalSet(FolderCorrectEnd(szPath))
        SaveSetting(szAppName, REG_SECT_3DMODELS, REG_KEY_3DMODELS_LOCAL_PATH, Model3DFilePathLocal())
    End Sub

    Public Sub Model3DFilePathLocalSet(ByVal szPath As String)
        mszModels3DPath = FolderCorrectEnd(szPath)
    End Sub

    ''' <summary>
    ''' Returns the local models folder, always ending in "\".
    ''' </summary>
    Public Function Model3DFilePathLocal() As String
        'local is on the user's PC
        Dim szPath As String
        ' Blank means the path has not been set in this run. The setting is read, or the default
        ' under the application folder is used, and the result is kept so later calls skip the
        ' settings read.
        If mszModels3DPath.Trim = "" Then
            'not set this run
            'try to read registry
            Dim szAppName As String = My.Application.Info.Title
            Dim szDefault As String = Model3DFilePathLocalDefault()
            mszModels3DPath = GetSetting(szAppName, REG_SECT_3DMODELS, REG_KEY_3DMODELS_LOCAL_PATH, szDefault)


        End If
        szPath = FolderCorrectEnd(mszModels3DPath)
        Return szPath
    End Function

    Public Function Model3DFilePathLocalDefault() As String
        Dim szPath As String
        szPath = MyAppPath() & FILES3D_PC_FOLDER_NAME
        szPath = FolderCorrectEnd(szPath)
        Return szPath
    End Function

    ''' <summary>
    ''' Trims the path and makes sure it ends in "\", so " C:\Models " gives "C:\Models\". An empty
    ''' input becomes "\".
    ''' </summary>
    Public Function FolderCorrectEnd(ByVal szPath As String) As String
        szPath = szPath.Trim
        If Not Right(szPath, 1).Equals("\") Then szPath = szPath & "\"
        Return szPath
    End Function


    ''' <summary>
    ''' The backup folder sits beside the models folder, not inside it: the trailing "\" is trimmed
    ''' and "_Backup" is appended to the folder name, so "C:\App\3DModels\" gives
    ''' "C:\App\3DModels_Backup\". Once the result is not blank, it is cached for the rest of the
    ''' run.
    ''' </summary>
    Private Function Model3DFilePathLocalBackup(ByVal file3DFamily As enFile3DFamily) As String
        If mszModels3DBackupPath Is Nothing Then mszModels3DBackupPath = ""
        If mszModels3DBackupPath.Trim = "" Then
            Dim c() As Char = "\"
            mszModels3DBackupPath = Model3DFilePathLocal().TrimEnd(c)
            mszModels3DBackupPath = FolderCorrectEnd(mszModels3DBackupPath & FILES3D_PC_FOLDER_NAME_BACKUP)
        End If
        Return mszModels3DBackupPath
    End Function

    ''' <summary>
    ''' Ensures both local folders exist and leaves the backup folder empty, since an existing
    ''' backup is deleted with all its contents and then recreated. If any step throws, it shows the
    ''' message and returns False; otherwise it returns True.
    ''' </summary>
    Private Function B_BackupFolderCreate(ByVal file3DFamily As enFile3DFamily) As Boolean
        Dim szI As String
        Dim szTitle As String
        szI = ""
        'these are local ie. on the user's PC
        Dim szPath3DModels As String = Model3DFilePathLocal()
        ' The backup path is built from the local models path, which Model3DFilePathLocal fills
        ' from the saved setting on first use.
        Dim szPath3DModelsBackup As String = Model3DFilePathLocalBackup(file3DFamily)
        Try
            If Not My.Computer.FileSystem.DirectoryExists(szPath3DModels) Then My.Computer.FileSystem.CreateDirectory(szPath3DModels)

            If Not My.Computer.FileSystem.DirectoryExists(szPath3DModelsBackup) Then
                My.Computer.FileSystem.CreateDirectory(szPath3DModelsBackup)
                If My.Computer.FileSystem.DirectoryExists(szPath3DModelsBackup) Then
                End If
            Else
                'We used to try to MOVE existing files to the backup but the FOLDER MOVE throws an exception as of Jan 2, 2017
                'now you can download the files again on top of existing files in the 3DModels folder. But we dont try to delete older files that are not needed in new version
                'WE JUST DELETE EVERYTHING
                'database files must be backed up and re-installed. There are too many of them
                My.Computer.FileSystem.DeleteDirectory(szPath3DModelsBackup, DeleteDirectoryOption.DeleteAllContents)
                ' Recreated straight after the delete so that later moves into the backup folder
                ' have an existing target.
                My.Computer.FileSystem.CreateDirectory(szPath3DModelsBackup)
                If My.Computer.FileSystem.DirectoryExists(szPath3DModelsBackup) Then
                End If
            End If
        Catch ex As Exception
            szTitle = "Fail in Backup folder creation: " & ex.Message & vbCrLf & vbCrLf & szI
            MsgBox(szTitle)
            B_BackupFolderCreate = False
            Exit Function
        End Try
        B_BackupFolderCreate = True
    End Function

    ''' <summary>
    ''' Moves a file, named relative to the models folder, into the backup folder and replaces any
    ''' backup copy with the same name. It does nothing if the file is not in the models folder.
    ''' Errors are shown in a message box and are not passed to the caller.
    ''' </summary>
    Public Sub Model3DFileBackup(ByVal szFileToBackup As String, ByVal file3DFamily As enFile3DFamily)
        Dim szPathTo_3DModels As String = Model3DFilePathLocal()
        Dim szPathTo_3DModelsBackup As String = Model3DFilePathLocalBackup(file3DFamily)
        Dim szFileAfterUnzip As String = szPathTo_3DModels & szFileToBackup
        Dim szFileBackup As String = szPathTo_3DModelsBackup & szFileToBackup
        Try
            With My.Computer.FileSystem
                'developer - file should exist if unzip worked
                If .FileExists(szFileAfterUnzip) Then
                    'file shoul not exist in backup but zio around it if it does
                    If .FileExists(szFileBackup) Then .DeleteFile(szFileBackup)
                    ' The existing backup copy is deleted first because MoveFile without the
                    ' overwrite argument throws when the target file exists.
                    .MoveFile(szFileAfterUnzip, szFileBackup)
                End If
            End With
        Catch ex As Exception
            MsgBox("Fail in File Backup: " & ex.Message & vbCrLf & vbCrLf)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the application folder with a trailing "\", so folder names can be appended
    ''' directly, as in Model3DFilePathLocalDefault.
    ''' </summary>
    Public Function MyAppPath() As String
        Dim szPath As String
        szPath = My.Application.Info.DirectoryPath
        If Right(szPath, 1) = "\" Then
            MyAppPath = szPath
        Else
            MyAppPath = szPath & "\"
        End If
    End Function

End Module
