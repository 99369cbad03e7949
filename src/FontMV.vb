' Resolves the grid and drawing font names from configuration on first request, keeping a
' configured name only if it is installed and constructible, else using the main form's font, and
' caches each result in a module field.
Option Strict On
Option Explicit On
Imports VB = Microsoft.VisualBasic
Module FontMV

    ''' <summary>
    ''' Empty or whitespace means not yet resolved, so the next call repeats the lookup.
    ''' </summary>
    Private mszFontNameForGrid As String = ""
    Private mszFontNameForDrg As String = ""

    Public Function FontForGrid() As String
        If mszFontNameForGrid.Trim() = "" Then
            mszFontNameForGrid = SystemMivanexConfiguration.MIVANEX_FONT_GRID

            If IsFontWorking(mszFontNameForGrid) = False Then
                mszFontNameForGrid = frmMain.Font.Name
            End If
        End If

        Return mszFontNameForGrid
    End Function

    Public Function FontForDrg() As String
        If mszFontNameForDrg.Trim() = "" Then
            mszFontNameForDrg = SystemMivanexConfiguration.MIVANEX_FONT_DRG

            If IsFontWorking(mszFontNameForDrg) = False Then
                mszFontNameForDrg = frmMain.Font.Name
            End If
        End If

        Return mszFontNameForDrg
    End Function

    Private Function IsFontWorking(ByVal szFontName As String) As Boolean
        Dim cf As Drawing.Font
        Dim bRtn As Boolean = False

        Try
            If IsFontInstalled(szFontName) = True Then
                ' The family must also build in Regular style at size 8; any exception here or in
                ' the install check yields False.
                cf = New Drawing.Font(szFontName, 8, FontStyle.Regular)
                cf.Dispose()
                bRtn = True
            Else
                bRtn = False
            End If
        Catch ex As Exception
            bRtn = False
        End Try

        Return bRtn
    End Function

    Private Function IsFontInstalled(ByVal szFontName As String) As Boolean
        Using fnt As New Font(szFontName, 10)
            ' An absent family comes back under a substituted name, so a case-insensitive mismatch
            ' means not installed.
            Return String.Compare(szFontName, fnt.Name, StringComparison.InvariantCultureIgnoreCase) = 0
        End Using
    End Function

End Module
