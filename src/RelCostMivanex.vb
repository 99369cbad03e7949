Option Strict On
Option Explicit On
''' <summary>
''' Part prices from pricesMivanex.txt in the executable's folder. CostDataReadMivanex loads them
''' once and GetCostMivanex looks them up by key string.
''' </summary>
Module RelCostMivanex
    Private Const PRICES_FILE As String = "pricesMivanex.txt"
    Private mcolCost As New Collection
    Private mbHasCostData As Boolean = False
    Private mszCurrSymb As String = ""

    Function HasCostsMivanex() As Boolean
        Return mbHasCostData
    End Function

    Sub CostDataReadMivanex()
        Dim i As Int32
        Dim a As Single
        Dim nFh As Int16
        Dim szFileSrch As String
        Dim szLine As String
        Dim szFamily As String
        Dim szDescription As String
        Dim sz As String
        Dim szPartNo As String

        'NB: should be no liens of text in this file but text amy appear, this may need modification for this

        szFamily = ""
        szDescription = ""
        szPartNo = ""
        sz = ""
        nFh = CShort(FreeFile())

        szFileSrch = My.Application.Info.DirectoryPath
        If Right(szFileSrch, 1) <> "\" Then
            szFileSrch = szFileSrch & "\"
        End If
        szFileSrch = szFileSrch & PRICES_FILE
        ' Dir returns the bare file name when the file exists. Otherwise nothing is loaded and
        ' HasCostsMivanex stays False.
        sz = Dir(szFileSrch)
        'Open cost file
        If sz = PRICES_FILE Then
            FileOpen(nFh, szFileSrch, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
            Try

            'CAD:first line does not give us what we need for multiple currencies
            szLine = LineInput(nFh)
            ' Only a header containing "Currency" sets the symbol, and only its last character is
            ' kept.
            If InStr(szLine, "Currency") > 0 Then
                StoreCurrSymbMivanex(Right(szLine, 1))
            End If

            ' Each record is four comma-separated fields read in this order. A record cut short
            ' raises at end of file.
            Do While Not EOF(nFh)
                Input(nFh, szFamily)
                Input(nFh, szDescription)
                Input(nFh, szPartNo)
                Input(nFh, a)
                szPartNo = szPartNo.Trim()
                i += 1

                AddCostForItem(szPartNo, a)
            Loop
            Finally
                FileClose(nFh)
            End Try
            mbHasCostData = True
        End If

    End Sub

    Sub StoreCurrSymbMivanex(ByRef szSymb As String)
        mszCurrSymb = szSymb
    End Sub

    Function GetCurrSymbMivanex() As String
        Return (mszCurrSymb)
    End Function

    ''' <summary>
    ''' An unknown key returns 0, so a missing price looks the same as a zero price.
    ''' </summary>
    Function GetCostMivanex(ByRef szKeyPartNos As String) As Single
        If mcolCost.Contains(szKeyPartNos) Then
            Return CSng(mcolCost.Item(szKeyPartNos))
        Else '?Zero is a sensible value to return if not found?
            Return 0
        End If
    End Function

    Private Sub AddCostForItem(ByRef szKeyPartNos As String, ByRef sCost As Single)
        '>>NB: Sensor extra cost is in separate Camera program
        If CNM(szKeyPartNos) = CNM("28-21-02-001") OrElse _
           CNM(szKeyPartNos) = CNM("28-21-05-001") OrElse _
           CNM(szKeyPartNos) = CNM("28-21-11-001") OrElse _
           CNM(szKeyPartNos) = CNM("28-21-50-001") Then
            szKeyPartNos = szKeyPartNos.Replace("-000", "-001")
        End If
        If mcolCost.Contains(szKeyPartNos) = False Then
            mcolCost.Add(sCost, szKeyPartNos)
        Else
        End If

    End Sub
    ''' <summary>
    ''' Drops the last character. An empty or Nothing input makes Left raise.
    ''' </summary>
    Private Function CNM(ByVal szIn As String) As String
        'NB: only works for single digit suffix
        'CNM for a costlist key / filename 
        'allows for comparison of keys / filenames regardless of polarity suffix
        Dim nLen As Int32 = Len(szIn)
        Dim szOut As String = ""

        szOut = Left(szIn, nLen - 1)
        Return (szOut)
    End Function

End Module
