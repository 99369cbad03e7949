' Replaces ShellExecute of the Windows shell (shell32.dll), which is not to be had here: it hands a file or
' address to the desktop's program for it, through Process.Start.

Namespace Shell32

    Public Module Shell32

        ''' <summary>
        ''' As the shell call, a result above 32 means the hand-over started; 2 (file not found)
        ''' means nothing could open it. hwnd and nShowCmd have no meaning here.
        ''' </summary>
        Public Function ShellExecute(ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, _
                                     ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
            Dim tInfo As New ProcessStartInfo(lpFile)

            tInfo.UseShellExecute = True
            tInfo.Verb = lpOperation
            tInfo.Arguments = lpParameters
            tInfo.WorkingDirectory = lpDirectory
            Try
                Process.Start(tInfo)
            Catch ex As Exception
                Return 2
            End Try
            Return 33
        End Function

    End Module

End Namespace
