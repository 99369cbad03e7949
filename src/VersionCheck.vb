Option Strict Off
Option Explicit On

Imports System.Net  '9/2/13

Module VersionCheck '11/7/11

    'I have changed to this fn as Process.Start() does not work on win xp

    Private Const mszRemoteURI As String = "https://files.vendor.example/public/folder/YOUR_FOLDER_ID/cad/valtelix/version_info/" '7/6/19 9/2/13
    Private Const mszVersionFile As String = "valtelix_versioninfo.txt" '9/2/13

    Private Const mszDownloadPage As String = "http://www.vendor.example/request-valtelix-software.html" '9/2/13
    Public Sub CheckForNewerVersion()
        '9/2/13
        Dim szPathFileRemote As String  '9/2/13
        szPathFileRemote = Models3DSingle.WebServerUrl(mszRemoteURI) & mszVersionFile '9/2/13
        DownloadFileByWebClient(szPathFileRemote) '9/2/13
    End Sub

    Private mbFailedDownload As Boolean = False  '9/2/13
    Private mnBytesInFile As Long = 0 '9/2/13

    Private Function DownloadFileByWebClient(ByVal szPathFileRemote As String) As Boolean   '9/2/13
        ' Cleared on every call so a failure from an earlier check does not carry over.
        mbFailedDownload = False '9/2/13
        '9/2/13... TLSv1 not enabled by .NET Framework 2.0 / 3.5
        Models3DSingle.setSecurityProtocol() '10/2/15

        Dim oWebClient As WebClient '9/2/13
        oWebClient = Models3DSingle.getWebClientWithCredentials() '10/2/15
        ' The handler must be attached before the download starts so the completion event is not
        ' missed.
        AddHandler oWebClient.DownloadStringCompleted, AddressOf client_DownloadStringCompleted '9/2/13
        Dim bWaitingForResponce As Boolean '9/2/13
        Dim uriRemote As New Uri(szPathFileRemote) '9/2/13
        Try '12/2/13
            ' Returns at once; the outcome and every message to the user come from
            ' client_DownloadStringCompleted.
            oWebClient.DownloadStringAsync(uriRemote) '9/2/13
        Catch ex As Exception '12/2/13
            MsgBox("Version Check: Unable to access version info at this time.", MsgBoxStyle.Information, "Update availability") '9/2/13
            bWaitingForResponce = False '12/2/13
        End Try '12/2/13
        Return bWaitingForResponce
    End Function

    Private Function bypassAllCertificateTest() As Boolean   '9/2/13
        Return True
    End Function

    Private Sub client_DownloadStringCompleted(ByVal sender As Object, ByVal e As System.Net.DownloadStringCompletedEventArgs)  '9/2/13
        Dim szTitle As String = "ValteLix update availability" '7/6/19

        Dim szResult As String   '1/7/19 9/2/13
        Dim szResults() As String '1/7/19
        Dim szProgramName As String '1/7/19
        Dim szVerNumNow As String '1/7/19

        Try     '1/7/19 9/2/13
            'get result 'ValteLix:5.3.12' '1/7/19 9/2/13
            szResult = e.Result '3/7/13
            ' "ValteLix:5.3.12" splits into "ValteLix" and "5.3.12".
            szResults = szResult.Split(":") '1/7/19 9/2/13
            szProgramName = (szResults(0)) '1/7/19 9/2/13
            ' A reply with no colon has no second element, so this line throws and ends in the
            ' general catch below.
            szVerNumNow = szResults(1) '1/7/19 9/2/13

            ' Accepts only a reply whose name part is ValteLix (trimmed, any case) and whose
            ' version part is at most 10 characters; otherwise the received text is shown and no
            ' comparison is made.
            If szProgramName.Trim.ToUpper <> "ValteLix".ToUpper Or Len(szVerNumNow) > 10 Then   '9/2/13
                'error - we did not get what we normally expect
                Dim szMsg55 As String = "Unable to access version info at this time.  Try again later." '12/2/13
                szMsg55 = szMsg55 & vbNewLine & szVerNumNow '9/2/13
                MsgBox(szMsg55, MsgBoxStyle.Information, szTitle) '12/2/13
                Exit Sub '9/2/13
            End If  '9/2/13

            Dim app As New CSApplication    '1/7/19
            Dim szAppVers As String '26/2/13
            szAppVers = app.Version '1/7/19  '26/2/13
            'compare this with szVerNumNow '26/2/13
            If Not IsNewerVersion(szVerNumNow, szAppVers) Then    '12/2/13 9/2/13
                'We have most recent version '26/2/13
                Dim szMsg56 As String = "Congratulations!" & vbNewLine & vbNewLine & "You already have v" & szVerNumNow & " - the most recent version of ValteLix." & vbNewLine & vbNewLine & "Please do check again for updates every few months." '26/2/13
                MsgBox(szMsg56, MsgBoxStyle.Information, szTitle) '12/2/13
            Else
                'version on site is newer than that we are using
                Dim szMsg57 As String = "ValteLix v" & szVerNumNow & " is now available for download." & vbNewLine & vbNewLine & "Do you want to see the relevant ValteLix web-page in your browser?" '12/2/13
                If MsgBox(szMsg57, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, szTitle) = MsgBoxResult.Yes Then  '12/2/13
                    Dim i2 As Integer '9/2/13
                    ' The final 1 opens the page in a normal window; the result is not checked.
                    i2 = ShellExecute(0, "open", mszDownloadPage, "", "", 1) '7/6/19 9/2/13
                End If
            End If
        Catch exWeb As WebException '11/4/17
            Dim strMsg As String
            Dim strEx, strMess As String
            strEx = exWeb.ToString & exWeb.Message
            strMsg = "Unable to access version info at this time A.  Try again later." '12/2/13
            ' Searches both the full exception text and the message for "404" to show a short
            ' not-found note instead of the whole exception.
            If InStr(strEx, "404") > 0 Then
                strMsg = strMsg & vbNewLine & vbNewLine & "[Server responce 404: file not found]"
            Else
                strMsg = strMsg & vbNewLine & vbNewLine & exWeb.ToString & vbNewLine & exWeb.Message   '3/7/13
            End If

            MsgBox(strMsg, MsgBoxStyle.Information, szTitle)
        Catch ex As Exception  '3/7/13
            Dim strMsg As String
            Dim strEx, strMess As String
            strEx = ex.ToString & ex.Message
            strMsg = "Unable to access version info at this time B.  Try again later." '12/2/13
            If InStr(strEx, "404") > 0 Then
                strMsg = strMsg & vbNewLine & vbNewLine & "[Server responce 404: file not found]"
            Else
                strMsg = strMsg & vbNewLine & vbNewLine & ex.ToString & vbNewLine & ex.Message   '3/7/13
            End If

            MsgBox(strMsg, MsgBoxStyle.Information, szTitle) '12/2/13
        End Try     '31/1/11
    End Sub 'client

    ''' <summary>
    ''' Waits for the served version file and tells whether it names a newer version than the
    ''' program's own; szResult gets the served version, or "" when none could be read.
    ''' </summary>
    Public Function UpdatesCheckFor(ByVal cSA As CSApplication, ByRef szResult As String) As Boolean
        Dim szResults() As String

        szResult = ""
        Try
            szResults = Models3DSingle.getWebClientWithCredentials().DownloadString(Models3DSingle.WebServerUrl(mszRemoteURI) & mszVersionFile).Split(":")
            If szResults(0).Trim.ToUpper <> "ValteLix".ToUpper Then Return False
            szResult = Trim(szResults(1))
        Catch ex As Exception
            Return False
        End Try
        Return IsNewerVersion(szResult, cSA.Version)
    End Function

    ''' <summary>
    ''' There is no separate updater: the download page of the new version is handed to the
    ''' desktop's browser. True when it could be opened.
    ''' </summary>
    Public Function UpdaterStart(ByVal cSA As CSApplication, ByVal szVersion As String) As Boolean
        Try
            System.Diagnostics.Process.Start(mszDownloadPage)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Compares "major.minor.build" numbers part by part, so 5.3.12 is newer than 5.3.9. Text that
    ''' is not such a number is compared as text.
    ''' </summary>
    Public Function IsNewerVersion(ByVal szVerServed As String, ByVal szVerOwn As String) As Boolean
        Dim verServed As Version = Nothing
        Dim verOwn As Version = Nothing

        If Version.TryParse(Trim(szVerServed), verServed) And Version.TryParse(Trim(szVerOwn), verOwn) Then
            Return verServed > verOwn
        End If
        Return Trim(szVerServed) > Trim(szVerOwn)
    End Function

End Module
