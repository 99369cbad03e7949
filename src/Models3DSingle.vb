' Builds download addresses for zipped 3D model files and downloads one file into the local models
' folder. Addresses come from compile-time constants, and WebServerUrl moves them onto another
' server root when the settings file names one. A download runs asynchronously through WebClient:
' zzDownloadFileByWebClient stores the file's details in module fields, and the progress and
' completion handlers read those fields to judge success, delete a failed file and offer to open
' the address through the shell. The module also keeps two chosen model formats as integers and
' turns them into display names.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Windows.Forms

Module Models3DSingle

    ''' <summary>
    ''' Every remote address below is built by joining these constants at compile time.
    ''' Models3DMultiple passes each family address through WebServerUrl before use, so a root set
    ''' in the settings file still applies.
    ''' </summary>
    Public Const WEB_SERVER_ROOT As String = "https://downloads.example/public/folder/FOLDER_ID/cad/valtelix/"
    Private Const SERVER_FOLDER_VERSION_INFO As String = "version_info/"
    Public Const WEB_URL_VERSION_INFO As String = WEB_SERVER_ROOT & SERVER_FOLDER_VERSION_INFO


    Private Const SERVER_FOLDER_3DMODELS As String = "models3d/"
    Const WEB_URL_3D_MODELS As String = WEB_SERVER_ROOT & SERVER_FOLDER_3DMODELS
    Public Const SERVER_FOLDER_3D_STANDARD As String = "standard/"
    Public Const SERVER_FOLDER_3D_MAGX As String = "magx/"
    Public Const SERVER_FOLDER_3D_MIVANEX As String = "mivanex/"

    Public Const WEB_URL_3D_MODELS_STANDARD As String = WEB_URL_3D_MODELS & Models3DSingle.SERVER_FOLDER_3D_STANDARD
    Public Const WEB_URL_3D_MODELS_MIVANEX As String = WEB_URL_3D_MODELS & Models3DSingle.SERVER_FOLDER_3D_MIVANEX
    Public Const WEB_URL_3D_MODELS_MAGX As String = WEB_URL_3D_MODELS & Models3DSingle.SERVER_FOLDER_3D_MAGX
    Public Const SERVER_FOLDER_3D_CAM_PCO As String = "pco/"
    Public Const WEB_URL_3D_MODELS_CAMERA_PCO As String = WEB_URL_3D_MODELS & Models3DSingle.SERVER_FOLDER_3D_CAM_PCO


    Public Enum Model3DType
        enM3D_Step = 0
        enM3D_Parasolid
    End Enum


    ''' <summary>
    ''' Format choices are stored as plain integers, not Model3DType. Model3DTypeName reads 0 as
    ''' Step and any other value as Parasolid.
    ''' </summary>
    Private mnModelType3D As Integer = 0
    Private mnModelType3DMagX As Integer = 0


    ''' <summary>
    ''' These fields describe only the download started most recently. Starting another download
    ''' before the first completes overwrites them, and both sets of handlers will then read the
    ''' newer values.
    ''' </summary>
    Private mszFile As String = ""
    Private mszPathFileRemote As String = ""
    Private mszPathFileLocal As String = ""
    Private mbFailedDownload As Boolean = False
    Private mnBytesInFile As Long = 0

    Private Const INI_SECT_WEB As String = "web"
    Private Const INI_KEY_SERVER_ROOT As String = "ServerRoot"
    Private Const SERVER_FOLDER_PRODUCT As String = "cad/valtelix/"

    Sub zzModel3DDownloadOneFile(ByVal szPathFileRemote As String, ByVal szPartType As String)
        ' A blank address means the part has no model yet. The user is told, and no request is
        ' made.
        If Trim(szPathFileRemote) = "" Then
            MsgBox("No 3D model file yet available for this " & szPartType, vbOKOnly + MsgBoxStyle.Information)
            Exit Sub
        End If
        zzDownloadFileByWebClient(szPathFileRemote)
        Exit Sub
    End Sub

    Public Function ModelType3D() As Integer
        ModelType3D = mnModelType3D
    End Function
    Public Sub ModelType3DSet(ByVal nVal As Integer)
        mnModelType3D = nVal
    End Sub

    Public Function ModelType3DMagX() As Integer
        ModelType3DMagX = mnModelType3DMagX
    End Function

    Public Sub ModelType3DSetMagX(ByVal nVal As Integer)
        mnModelType3DMagX = nVal
    End Sub

    Public Function Model3DFileName(ByVal szModel As String) As String
        If Trim(szModel) = "" Then
            Model3DFileName = ""
        ElseIf szModel.Contains(".zip") Then
            Model3DFileName = szModel
        Else
            Model3DFileName = szModel & ".zip"
        End If
    End Function

    ''' <summary>
    ''' The three builders behave the same way. A blank name returns "" so callers can detect a
    ''' missing model. Otherwise the family folder address, which already ends in "/", is joined to
    ''' the zip file name.
    ''' </summary>
    Public Function Model3DRemotePathFileFromNameStandard(ByVal szModel As String) As String
        If Trim(szModel) = "" Then
            Model3DRemotePathFileFromNameStandard = ""
        Else
            Model3DRemotePathFileFromNameStandard = Models3DMultiple.Model3DFilePathRemoteStandard() & Model3DFileName(szModel)
        End If
    End Function

    Public Function Model3DRemotePathFileFromNameMivanex(ByVal szModel As String) As String
        If Trim(szModel) = "" Then
            Model3DRemotePathFileFromNameMivanex = ""
        Else
            Model3DRemotePathFileFromNameMivanex = Models3DMultiple.Model3DFilePathRemoteMivanex() & Model3DFileName(szModel)
        End If
    End Function

    Public Function Model3DRemotePathFileFromNameMagX(ByVal szModel As String) As String
        If Trim(szModel) = "" Then
            Model3DRemotePathFileFromNameMagX = ""
        Else
            Model3DRemotePathFileFromNameMagX = Models3DMultiple.Model3DFilePathRemoteMagX() & Model3DFileName(szModel)
        End If
    End Function

    Public Function Model3DTypeName(ByVal nType As Model3DType) As String
        Select Case nType
            Case Model3DType.enM3D_Step
                Model3DTypeName = "Step"
            Case Else
                Model3DTypeName = "Parasolid"
        End Select
    End Function

    ''' <summary>
    ''' Under Option Strict Off, the Integer from ModelType3D converts to Model3DType without a
    ''' cast.
    ''' </summary>
    Public Function Model3DTypeNameCurr() As String
        Model3DTypeNameCurr = Model3DTypeName(ModelType3D())
    End Function

    Public Function Model3DTypeNameCurrMagX() As String
        Model3DTypeNameCurrMagX = Model3DTypeName(ModelType3DMagX())
    End Function

    ''' <summary>
    ''' Returns a one-element array holding the first entry whose szFile equals szFile exactly. If
    ''' nothing matches, the element is a default structure whose string fields are Nothing.
    ''' </summary>
    Public Function Model3DGetSingle(ByVal t3DModels() As Models3DMultiple.Model3DInfo, ByVal szFile As String) As Models3DMultiple.Model3DInfo()
        'return a array of 1 info item that matches
        'I know there is a more elegent way
        Dim t3DModelsSingle(0) As Models3DMultiple.Model3DInfo
        Dim i As Integer
        Dim nUBound As Integer
        nUBound = t3DModels.Length - 1
        For i = 0 To nUBound
            If t3DModels(i).szFile = szFile Then
                t3DModelsSingle(0) = t3DModels(i)
                Return t3DModelsSingle
            End If
        Next i
        Return t3DModelsSingle
    End Function

    Public Sub setSecurityProtocol()
        ' This sets the protocols for the whole process, so it affects every later connection, not
        ' only model downloads.
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
    End Sub

    ''' <summary>
    ''' The download server's root is a setting (section "web", key "ServerRoot" of the program's
    ''' settings file) whose default is WEB_SERVER_ROOT. A remote address below the product's folder
    ''' is moved onto that root; with the default every address stays as the code names it.
    ''' </summary>
    Public Function WebServerUrl(ByVal szUrl As String) As String
        Dim szRoot As String = INICode.ReadFromINIString(INI_SECT_WEB, INI_KEY_SERVER_ROOT, WEB_SERVER_ROOT)
        ' InStr is 1-based. Mid at nPos + Len(SERVER_FOLDER_PRODUCT) therefore keeps only the text
        ' after the product folder. For example, with root R, the standard models address becomes
        ' R & "models3d/standard/".
        Dim nPos As Integer = InStr(szUrl, SERVER_FOLDER_PRODUCT)

        If szRoot = WEB_SERVER_ROOT Or nPos = 0 Then Return szUrl
        Return szRoot & Mid(szUrl, nPos + Len(SERVER_FOLDER_PRODUCT))
    End Function

    Public Function getWebClientWithCredentials() As System.Net.WebClient
        Dim client As WebClient = New System.Net.WebClient()
        ' Gives the proxy the current Windows user's credentials, so downloads can pass an
        ' authenticating proxy.
        client.Proxy.Credentials = CredentialCache.DefaultCredentials
        Return client
    End Function


    Private Function zzDownloadFileByWebClient(ByVal szPathFileRemote As String) As Boolean
        ' The local file name is the last "/"-separated segment of the address. It is saved under
        ' the local models folder.
        Dim S_Split() As String = szPathFileRemote.Split("/")
        Dim szFileOnly As String = S_Split(S_Split.Length - 1) 'Filename

        Dim szPathToFiles As String = Models3DMultiple.Model3DFilePathLocal()
        mnBytesInFile = 0
        mszPathFileRemote = szPathFileRemote
        mszFile = szFileOnly
        mszPathFileLocal = szPathToFiles & szFileOnly
        ' The failure flag is reset before each download. Otherwise a flag left over from an
        ' earlier failure would make this download look failed too.
        mbFailedDownload = False

        Dim client As WebClient = getWebClientWithCredentials()

        ' The handlers are attached before the download starts, so no progress or completion event
        ' is missed.
        AddHandler client.DownloadProgressChanged, AddressOf zzclient_ProgressChanged
        AddHandler client.DownloadFileCompleted, AddressOf zzclient_DownloadCompleted
        Dim uri As Uri = New Uri(szPathFileRemote)
        Try
            ' DownloadFileAsync returns at once. This Catch only sees errors raised while
            ' starting, such as folder creation failing. Errors during the transfer reach
            ' zzclient_DownloadCompleted through e.Error.
            If Not My.Computer.FileSystem.DirectoryExists(szPathToFiles) Then My.Computer.FileSystem.CreateDirectory(szPathToFiles)
            client.DownloadFileAsync(uri, mszPathFileLocal)
        Catch ex As Exception
            zzDownloadFileByWebClient = False
            MsgBox("Unable to download " & mszFile & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Information, "Download Failed")
        End Try
    End Function

    Private Sub zzclient_ProgressChanged(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs)
        Dim fPercentDone As Double
        Dim fBytesReceived As Double
        Dim fBytesInFile As Double
        Try
            fBytesReceived = Double.Parse(e.BytesReceived.ToString())
            fBytesInFile = Double.Parse(e.TotalBytesToReceive.ToString())
            ' The byte total is saved for the completion handler.
            mnBytesInFile = e.TotalBytesToReceive
            ' WebClient reports a total of -1 when the server sends no length. That case is
            ' treated as a failure, and the partial file is then deleted on completion.
            If fBytesInFile > 0 Then
                fPercentDone = 100 * fBytesReceived / fBytesInFile
            Else
                mbFailedDownload = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Success is judged from progress events and the completion status. If no progress event
    ''' arrived, mnBytesInFile stays 0 and the download is reported as failed. The local file is
    ''' deleted only when the failure flag was set.
    ''' </summary>
    Private Sub zzclient_DownloadCompleted(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs)
        Dim b As Boolean
        ' An error or a cancellation sets the same flag that the progress handler uses, so both
        ' kinds of failure take one path.
        If e.Error IsNot Nothing OrElse e.Cancelled Then mbFailedDownload = True
        If mbFailedDownload Or mnBytesInFile <= 0 Then
            If mbFailedDownload Then
                Try
                    ' Any error while deleting is ignored, so a missing or locked file cannot stop
                    ' the retry prompt.
                    System.IO.File.Delete(mszPathFileLocal)
                Catch ex As Exception
                End Try
            End If
            ' Choosing Yes hands the address to the shell as a fallback after the WebClient
            ' download has failed.
            b = (MsgBox("Unable to download " & mszFile & vbCrLf & vbCrLf & "Do you want to try alternative method", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Download Failed") = MsgBoxResult.Yes)
            If b Then
                DownloadFileByShell(mszPathFileRemote)
            End If
        Else
            MsgBox(mszFile & vbCrLf & vbCrLf & "Downloaded to ..\3DModels folder in ValteLix.", MsgBoxStyle.Information, "Download Success")
        End If
    End Sub
    Private Function DownloadFileByShell(ByVal szPathFileRemote As String) As Boolean
        Dim lRet As Long
        ' The "open" verb passes the address to its registered handler, and 1 asks for a normally
        ' shown window.
        lRet = ShellExecute(0, "open", szPathFileRemote, "", "", 1)
        ' ShellExecute returns a value above 32 on success and an error code of 32 or less on failure.
        If lRet <= 32 Then ' error occured
            MsgBox("unable to download " & szPathFileRemote, vbInformation)
        End If
    End Function

End Module
