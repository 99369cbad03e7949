''' <summary>
''' A new message in the desktop's mail program.
''' </summary>
Public Class CEMail

    ''' <summary>
    ''' A failure to start the mail program is ignored, as WebEmail does.
    ''' </summary>
    Public Sub OpenEmail(ByVal szAddress As String)
        Try
            System.Diagnostics.Process.Start("mailto:" & szAddress)
        Catch ex As Exception
        End Try
    End Sub

End Class
