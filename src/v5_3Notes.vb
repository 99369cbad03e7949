' Builds a key from a module code, a lens name and a focus device joined without separators. For
' example, dFM_2PR with "L1" and "F2" gives "PRL1F2".
Option Strict On
Option Explicit On

Module v5_3notes
    Public Enum dFineHRModule '12/1/16
        dFM_0None = 0
        dFM_1AS = 1
        dFM_2PR = 2
    End Enum
    Private Function dFineHRModuleKey(ByVal dFineHR As dFineHRModule) As String '12/1/16
        Select Case dFineHR
            Case dFineHRModule.dFM_0None : Return ""
            Case dFineHRModule.dFM_1AS : Return "AS"
            Case dFineHRModule.dFM_2PR : Return "PR"
        End Select
        ' Enum values outside the three cases fall through to an empty prefix, like dFM_0None.
        Return ""
    End Function
    Public Function SystemKeyStartMake_dF(ByVal dfineHR As dFineHRModule, ByVal szLensName As String, ByVal szFocusDev As String) As String '12/1/16
        Return dFineHRModuleKey(dfineHR) & szLensName & szFocusDev
    End Function
End Module
