' Works out, for each candidate optical system, the span of hd distances its hardware can reach,
' then ranks the candidates and filters them into result collections. SystemCalcHdSensor sums the
' lengths of the lens and each adapter, ring, tube and focuser into sHdSensorMin and sHdSensorMax,
' and then sets the result class and merit function from that span. SystemsRank keeps the systems
' that pass the adapter, image-size, MOD and magnification checks and have result class 0,
' inserting them into mcolResGoodAll in ascending merit order. It then trims surplus afocal
' entries and derives two grouped views: the best system per group, and up to a set number of
' systems per group. The grouped views depend on that merit order and on the group keys built from
' the mtSystems entries.
Imports ValteLix.ValteLixConsts
Partial Module Systems

    ' systems with good mag and MOD

    '+--------------+
    '| Systems code |
    '+--------------+
    Private Sub SystemCalcHdSensor(ByRef tSystem As SystemData)
        ' Debug output is off; when set to True, each step appends a row from SCHdSDebug and the
        ' whole trace is shown in one message box near the end.
        Dim bDebug As Boolean = False
        Dim szMsg As String

        szMsg = ""
        Dim nCameraAdapt As Short = tSystem.nSys1CameraAdapt
        Dim nFocusType As Short = tSystem.nSys2FocusType
        Dim nLensFamily As Short = tSystem.tLens.n_LensFamily
        Dim bCustomCAA As Boolean = tSystem.tLens.tSpecial.bCustomCAA
        Dim szLensPartNos As String = tSystem.tLens.szPartNos

        ' Both ends restart from zero so that a repeated call on the same system does not add to
        ' old totals.
        tSystem.sHdSensorMin = 0
        tSystem.sHdSensorMax = 0

        '' hd offset
        Dim sHdRangeMinAdj As Single
        Dim sFocuserDistMin As Single
        Dim sFocuserDistMax As Single
        Dim szFocuserIFT As String

        If bDebug Then
            szMsg = "Systems::SystemCalcHdSensor " & tSystem.tLens.szName & vbCrLf
            szMsg = szMsg & "Len: " & tSystem.tLens.sLenn & vbTab & "MOD: " & _
                tSystem.tLens.sMOD_MagMax19 & vbCrLf
            szMsg = szMsg & "FocusType: " & nFocusType & vbTab & _
                0 & " is " & ValteLixConsts.CyneTiaFocusType.enFT_ModularFocus.ToString & vbTab & _
                1 & " is " & ValteLixConsts.CyneTiaFocusType.enFT_SmartFocus.ToString & vbCrLf
            szMsg = szMsg & "HdMin " & vbTab & "HdMax " & vbTab & "Incr " & vbCrLf
        End If

        ' The value is only written to the debug trace; it never enters either sum.
        sHdRangeMinAdj = LensOM.getOMLensHdRangeOffset(tSystem.tLens, tSystem.sCameraBodyLen)
        If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, sHdRangeMinAdj, "GetOMLensHdRangeOffset; NOT USED")

        ' A forward lens adds its hd at its minimum magnification, while a reversed lens adds its
        ' front distance at magnification 0, which can lower the minimum.
        If Not tSystem.bIsLensReversed Then
            '' this has been tested with a Sill 360 at 27:6
            tSystem.sHdSensorMin = tSystem.sHdSensorMin + LensOM.getOMLensHd(tSystem.tLens, tSystem.tLens.sMagMin)
            If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, LensOM.getOMLensHd(tSystem.tLens, 0), "getOMLensHd CALCED")
        Else
            tSystem.sHdSensorMin = tSystem.sHdSensorMin + _
                LensOM.getOMLensHFront(tSystem.tLens, 0)
            ' this can be interpreted as the physical distance from the front of the
            ' lens to the plane of the mag 0:1.
            ' GetOMLensHFront is often negative for short lenses
        End If

        ' Every step up to the camera body adds only to the minimum; the maximum is copied from it
        ' afterwards, so these lengths move both ends.
        tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.tLens.sHdFrig0809

        If Requirements.ReqsUseLINOLensAdapt_MV52imf(nLensFamily, nFocusType, _
                tSystem.tLens.szName, tSystem.tLens.szPartNos, tSystem.bIsLensReversed) Then
            tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.sLensAdapLen
            If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, tSystem.sLensAdapLen, ".sLensAdapLen")
        End If
        If tSystem.bIsLensReversed Then
            tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.sRetroRingLen
            If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, tSystem.sRetroRingLen, ".sRetroRingLen")
        End If
        If Requirements.ReqsUseLINOCounterRing(nLensFamily, nFocusType) Then
            tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.sCounterRingLen
            If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, tSystem.sRetroRingLen, ".sRetroRingLen")
        End If
        Dim sCamAdapAdapLen As Single
        ' A custom CAA adds nothing here, because its length is solved for later by
        ' SystemCalcCustomCAALen_MV52imf.
        If Requirements.ReqsUseLINOCameraAdaptAdapter(nLensFamily, bCustomCAA, nCameraAdapt, nFocusType) Then
            If Not bCustomCAA Then
                sCamAdapAdapLen = ValteLixConsts.GetCameraAdapterAdapterLen(nLensFamily, bCustomCAA, tSystem.sCustomCAALen, nCameraAdapt, nFocusType)
                tSystem.sHdSensorMin = tSystem.sHdSensorMin + sCamAdapAdapLen
                If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, sCamAdapAdapLen, "sCamAdapAdapLen")
            End If
        End If
        If Requirements.ReqsUseLINOCameraAdapt_MV52imf(nLensFamily, nFocusType, nCameraAdapt, szLensPartNos) Then
            If ValteLixConsts.IsCameraAdapterFixedLen(nLensFamily) Then
                tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.sCameraAdapLen_
                If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, tSystem.sCameraAdapLen_, ".sCamAdapLen")
            End If
        End If
        tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.sCameraBodyLen
        If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, tSystem.sCameraBodyLen, ".sCameraBodyLen")
        ' From here the ends can differ: extension travel, fine focus and focuser travel widen the
        ' span, while added minimum lengths narrow it.
        tSystem.sHdSensorMax = tSystem.sHdSensorMin
        If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, 0, "equate max to min")
        ' The range is added only when sHdRange_Approx is nonzero; the MagMax19 value then takes
        ' priority and the approximate value is the fallback.
        If Not (tSystem.tLens.sHdRange_Approx = 0) Then
            If Not (tSystem.tLens.sHdRange_MagMax19 = 0) Then
                tSystem.sHdSensorMax = tSystem.sHdSensorMax + tSystem.tLens.sHdRange_MagMax19
                If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, _
                                tSystem.tLens.sHdRange_MagMax19, "sHdRange_MagMax19" & vbTab & _
                                Format(tSystem.tLens.sHdRange_Approx, " cf 0.00 APPROX"))
            Else
                tSystem.sHdSensorMax = tSystem.sHdSensorMax + tSystem.tLens.sHdRange_Approx
                If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, _
                            tSystem.tLens.sHdRange_Approx, "sHdRange")
            End If
        End If

        tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.sExtTubeLenTotMin
        If bDebug Then szMsg = szMsg & "     Nos ext tubes " & tSystem.nExtTubesTotal & vbCrLf
        If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, tSystem.sExtTubeLenTotMin, "sExtTubeLenTotMin")
        tSystem.sHdSensorMax = tSystem.sHdSensorMax + tSystem.sExtTubeLenTotMax
        If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, tSystem.sExtTubeLenTotMax, "sExtTubeLenTotMax")
        ' Fine focus extends only the far end; the near end is unchanged.
        tSystem.sHdSensorMax = tSystem.sHdSensorMax + ValteLixConsts.GetLensAdapterFineFocus(nLensFamily, nFocusType)
        If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, ValteLixConsts.GetLensAdapterFineFocus(nLensFamily, nFocusType), "GetLensAdapterFineFocus")

        If Requirements.ReqsUseLINOFocuser_MV52imf(nLensFamily, nFocusType, szLensPartNos) Then
            szFocuserIFT = tSystem.szFocuserIFT
            sFocuserDistMin = ValteLixConsts.GetFocuserDistMin_MV52imf(nLensFamily, nCameraAdapt, nFocusType, tSystem.nFocusUnitNos, tSystem.tLens.szPartNos, tSystem.bIsLensReversed, szFocuserIFT)
            sFocuserDistMax = ValteLixConsts.GetFocuserDistMax_MV52imf(nLensFamily, nCameraAdapt, nFocusType, tSystem.nFocusUnitNos, tSystem.tLens.szPartNos, tSystem.bIsLensReversed, szFocuserIFT)
            tSystem.sHdSensorMin = tSystem.sHdSensorMin + sFocuserDistMin
            If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, sFocuserDistMin, "sFocuserDistMin")
            tSystem.sHdSensorMax = tSystem.sHdSensorMax + sFocuserDistMax
            If bDebug Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, sFocuserDistMax, "sFocuserDistMax")
        Else
            If bDebug Then szMsg = szMsg & "No Focuser" & vbCrLf
        End If
        ' This must follow every other addition, because the custom length is derived from the
        ' finished sHdSensorMin.
        SystemCalcCustomCAALen_MV52imf( _
                tSystem, _
                nFocusType, _
                szLensPartNos)
        If bDebug And tSystem.tLens.tSpecial.bCustomCAA Then szMsg = szMsg & SCHdSDebug(tSystem.sHdSensorMin, tSystem.sHdSensorMax, tSystem.sCustomCAALen, ".sCustomCAALen")

        Dim sDistMinCF As Single
        Dim sDistMaxCF As Single
        If bDebug Then
            szMsg = szMsg & vbCrLf
            szMsg = szMsg & "    CF: " & tSystem.tRes.sImgDist & vbTab & "Optical Image distance" & vbCrLf & vbCrLf
            ' Positive values mean the optical image distance lies beyond the reachable span, for
            ' example imgDist 60 and max 55 gives 5; the trace prints them for classes 1 and 2.
            sDistMinCF = tSystem.tRes.sImgDist - tSystem.sHdSensorMax
            sDistMaxCF = tSystem.tRes.sImgDist - tSystem.sHdSensorMin
        End If

        ' Result class and merit function are set only after the hd span is final; SystemsRank
        ' later keeps only class 0.
        tSystem.tRes.nResClass = Calcs.ResClassGet_MV52imf( _
                            tSystem, _
                            mtSysTheory, _
                            nFocusType, _
                            szLensPartNos)

        ' Afocal lenses use their own merit calculation, which also takes the result
        ' magnification.
        If Not tSystem.tLens.bAFFocal Then
            tSystem.tRes.sMeritFn = Calcs.ResMFGet(tSystem, mtSysTheory)
        Else
            tSystem.tRes.sMeritFn = Calcs.ResMFGetAfocal(tSystem, mtSysTheory, tSystem.tRes.sMag)
        End If
        If bDebug Then
            szMsg = szMsg & "ResClass " & tSystem.tRes.nResClass & ": "
            If tSystem.tRes.nResClass = 0 Then
                szMsg = szMsg & "GOOD"
            ElseIf tSystem.tRes.nResClass = 1 Then
                szMsg = szMsg & "BAD - above range max by " & Format(sDistMinCF, "0.000")
            Else
                szMsg = szMsg & "BAD - below range min by " & Format(sDistMaxCF, "0.000")
            End If
            szMsg = szMsg & vbTab & "Merif FnVal: " & tSystem.tRes.sMeritFn
        End If
        If bDebug Then
            MsgBox(szMsg)
        End If

        '' hd diff to change from actual
        LensOM.setOMLensSysHdChangeApprox(tSystem, SystemCalcHd_ChangeAprox(tSystem))
    End Sub
    ''' <summary>
    ''' Builds one tab-separated trace row: minimum, maximum and the value just added, each to three
    ''' decimals, followed by the caption.
    ''' </summary>
    Private Function SCHdSDebug(ByVal sHdSensorMin As Single, ByVal sHdSensorMax As Single, ByVal sValToAdd As Single, _
       ByVal szCapt As String) As String

        Dim szMsg As String = Format(sHdSensorMin, "0.000") & vbTab
        szMsg = szMsg & Format(sHdSensorMax, "0.000") & vbTab
        szMsg = szMsg & Format(sValToAdd, "0.000") & vbTab & szCapt & vbCrLf

        Return szMsg
    End Function
    ''' <summary>
    ''' Solves the custom CAA length that puts the near end of the span exactly on the target
    ''' distance: the afocal sFFD, or otherwise the image distance. Both ends shift by that length,
    ''' so the width of the span stays the same. For example, imgDist 60, min 45 and max 50 give a
    ''' length of 15, a min of 60 and a max of 65. When the lens part numbers allow float for the
    ''' focuser, it returns early, leaving sCustomCAALen and the span unchanged.
    ''' </summary>
    Private Sub SystemCalcCustomCAALen_MV52imf(ByRef tSystem As SystemData, _
                                        ByVal nFocusType As Integer, ByVal szLensPartNos As String)
        Dim bAFFocal As Boolean
        bAFFocal = tSystem.tLens.bAFFocal

        If tSystem.tLens.tSpecial.bCustomCAA Then
            If Lenses.IsInspecFloatOkForFocuser(szLensPartNos, nFocusType) Then
                Exit Sub
            End If
            If bAFFocal Then
                tSystem.sCustomCAALen = tSystem.tLens.tAfocal.sFFD - tSystem.sHdSensorMin
            Else
                tSystem.sCustomCAALen = tSystem.tRes.sImgDist - tSystem.sHdSensorMin
            End If
            tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.sCustomCAALen
            tSystem.sHdSensorMax = tSystem.sHdSensorMax + tSystem.sCustomCAALen
        End If
    End Sub
    ''' <summary>
    ''' Only family 0 lenses without a custom hd flange get a nonzero change, equal to the image
    ''' distance minus the sensor minimum; for example, 60 minus 58 gives 2. Every other case
    ''' returns 0.
    ''' </summary>
    Private Function SystemCalcHd_ChangeAprox(ByRef tSystem As SystemData) As Single
        Dim nFocusType As Short = tSystem.nSys2FocusType
        Dim nLensFamily As Short = tSystem.tLens.n_LensFamily
        Dim bCustomCAA As Boolean
        Dim szLensPartNos As String

        szLensPartNos = tSystem.tLens.szPartNos

        bCustomCAA = LensOM.hasOMLensCustomHdFlange_MV52imf(tSystem.tLens.tSpecial, nFocusType, szLensPartNos)

        If nLensFamily = 0 Then
            If bCustomCAA = False Then
                Dim sHdImagerMin As Single
                Dim sHdSensorMin As Single
                Dim sHdNominal As Single
                sHdImagerMin = tSystem.tRes.sImgDist
                sHdSensorMin = tSystem.sHdSensorMin
                sHdNominal = sHdImagerMin - sHdSensorMin
                Return sHdNominal
            Else
                Return 0
            End If
        Else
            Return 0 ' not used for any else
        End If
    End Function
    '+---------------+
    '| Systems Ranks |
    '+---------------+
    Private Sub SystemsRank()
        Dim szKeepSysDebug As String = ""
        Dim lSystem As Integer

        ' set factors for selected camera adapter
        Dim nCameraAdapt As Short

        '+-----+--------------------+
        '| #.# | Clear collections. |
        '+-----+--------------------+
        SystemsColClear(mcolResGoodAll)
        ' The good-system collections and their counts are emptied first, so each ranking pass
        ' rebuilds them from mtSystems.
        SystemsColClear(mcolResGoodFilteredOne)
        SystemsColClear(mcolResGoodFilteredMany)
        mnSystemsGoodAll = 0
        mnSystemsGoodFilteredOne = 0
        mnSystemsGoodFilteredMany = 0

        nCameraAdapt = Requirements.ReqsGetLINOCameraAdapter()

        '+--------------------------------------+
        '| Sort solutions by lens adapter type. |
        '+--------------------------------------+
        For lSystem = 1 To mlSystemsTotal
            ' Status is shown every 200 systems to limit UI updates during long loops.
            If lSystem Mod 200 = 0 Then
                SystemsShowStatus("filtered solution: " & lSystem, Cursors.WaitCursor)
            End If
            '+-----------------------------------------------+
            '| filter for selected camera adapter options    |
            '+-----------------------------------------------+
            If ValteLixConsts.IsLensOKForCameraAdapter(nCameraAdapt, mtSystems(lSystem).tLens) And _
                    IsImageSizeOKforLens(mtSystems(lSystem).tLens, _
                    mtSystems(lSystem).tRes) Then
                If IsSysInGoodMODMagRange(lSystem, mtSystems(lSystem).tLens.n_LensFamily) Then
                    ' Family 0 systems are coded with the lens name alone, while other families
                    ' append the focus type to the name passed to SystemsColAddGood, so their
                    ' system codes differ by focus type.
                    If mtSystems(lSystem).tLens.n_LensFamily = 0 Then
                        Select Case mtSystems(lSystem).tRes.nResClass
                            Case 0
                                SystemsColAddGood(lSystem, mtSystems(lSystem).tRes.sMeritFn, _
                                        mtSystems(lSystem).tLens.szName, mcolResGoodAll)
                        End Select
                    Else
                        Select Case mtSystems(lSystem).tRes.nResClass
                            Case 0
                                SystemsColAddGood(lSystem, mtSystems(lSystem).tRes.sMeritFn, _
                                        mtSystems(lSystem).tLens.szName & _
                                        mtSystems(lSystem).nSys2FocusType, mcolResGoodAll)
                            ' Classes 1 and 2 are matched but add nothing, so only class 0 reaches
                            ' the good collection.
                            Case 1
                            Case 2
                        End Select
                    End If
                End If
            End If
        Next
        ' The afocal limit is applied before counting, so every count and filtered view reflects
        ' the trimmed collection.
        mcolResGoodAll = SystemsAfocalLimitNos(mcolResGoodAll)

        mnSystemsGoodAll = mcolResGoodAll.Count
        ' The one-per-group count must come first, because SystemsColGoodFilteredMany uses it as
        ' the number of group rows in its sort array.
        mnSystemsGoodFilteredOne = SystemsColGoodFilteredOne(mcolResGoodAll, _
                mcolResGoodFilteredOne)
        mnSystemsGoodFilteredMany = SystemsColGoodFilteredMany(mcolResGoodAll, _
                mcolResGoodFilteredMany, _
                mnSystemsGoodFilteredOne)
    End Sub
    ''' <summary>
    ''' Caps the number of afocal entries in the collection, keeping those at the lowest positions.
    ''' alAfocalIndex records, in order, the positions of afocal entries, and removal runs from the
    ''' last recorded position downwards, so positions not yet visited remain valid. The collection
    ''' is changed in place and also returned. When lAfocalMax is 0 or less, nothing is removed.
    ''' </summary>
    Private Function SystemsAfocalLimitNos(ByRef colResGoodAll As Collection) As Collection
        Dim lCount As Long
        Dim lTrue As Integer
        Dim lSystem As Integer
        Dim lAfocalMax As Integer
        Dim nAfocal As Integer
        Dim nAfocalMivanex As Integer
        Dim bExcludeAfocalMivanex As Boolean
        Dim nItem As Integer
        Dim nSolnCount As Long
        Dim szKey As String
        Dim nAfocalMivanexMax As Integer

        ' nb the filter assumes that the solution collection has been built in 
        ' order of increasing BFD.  dont forget the afocal component for a 
        ' combo stereo will have the higher value

        szKey = ""
        lAfocalMax = PlotMagFWDAfocal.SystemsAfocalMax()
        bExcludeAfocalMivanex = PlotMagFWDAfocal.SystemsAfocalMaxOptemsOnly()
        nAfocal = 0
        Dim alAfocalIndex(0 To 1) As Integer
        nAfocalMivanex = 0
        With colResGoodAll
            If lAfocalMax > 0 Then
                lCount = .Count
                For lSystem = 1 To lCount
                    nSolnCount = colResGoodAll(lSystem)
                    If mtSystems(nSolnCount).tLens.bAFFocal Then
                        nAfocal = nAfocal + 1
                        If mtSystems(nSolnCount).tLens.n_LensFamily = 5 Then
                            nAfocalMivanex = nAfocalMivanex + 1
                        End If
                        ' The array grows by one per afocal entry; slot 0 is unused, so slot n
                        ' holds the nth afocal position.
                        ReDim Preserve alAfocalIndex(0 To nAfocal)
                        alAfocalIndex(nAfocal) = lSystem
                    End If
                Next
                If Not bExcludeAfocalMivanex Then
                    If nAfocal > lAfocalMax Then
                        ' Example: with a limit of 2 and afocal entries at positions 3, 5, 8 and
                        ' 9, positions 9 and 8 are removed and 3 and 5 stay.
                        For lTrue = nAfocal To lAfocalMax + 1 Step -1
                            lSystem = alAfocalIndex(lTrue)
                            .Remove(lSystem)
                        Next
                    End If
                Else
                    ' In this mode only family 5 afocal entries are removed, and only as many as
                    ' they exceed the limit by. For example, with a limit of 1 and family 5
                    ' entries at 2, 6 and 7, the excess is 2, so 7 and 6 are removed and 2 stays.
                    ' Non-family-5 afocal entries are skipped and kept.
                    nAfocalMivanexMax = nAfocalMivanex - lAfocalMax
                    If nAfocalMivanex > lAfocalMax Then
                        For lTrue = nAfocal To lAfocalMax + 1 Step -1
                            lSystem = alAfocalIndex(lTrue)
                            nSolnCount = colResGoodAll(lSystem)
                            If mtSystems(nSolnCount).tLens.n_LensFamily = 5 Then
                                nItem = nItem + 1
                                .Remove(lSystem)
                                If nItem = nAfocalMivanexMax Then
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                End If
            End If
        End With

        Return colResGoodAll
    End Function
    ''' <summary>
    ''' For family 0, free working distance is compared with MOD in opposite directions: without
    ''' extension tubes it must be at least MOD, and with tubes it must be at most MOD. Other
    ''' families need at least MOD only when MOD is positive. A system that passes must also fall
    ''' within the lens magnification range.
    ''' </summary>
    Private Function IsSysInGoodMODMagRange(ByRef lSystem As Integer, ByVal nLensFamily As Integer) As Boolean
        With mtSystems(lSystem)
            If .tLens.n_LensFamily = 0 Then
                If .nExtTubesTotal = 0 Then
                    If .tRes.sFreeWDist < .tLens.sMOD Then
                        Return False
                    End If
                Else
                    If .tRes.sFreeWDist > .tLens.sMOD Then
                        Return False
                    End If
                End If
            Else
                If .tLens.sMOD > 0 And .tRes.sFreeWDist < .tLens.sMOD Then
                    Return False
                End If
            End If

            If Not IsLensInGoodMagRange(.tLens, nLensFamily, .tRes.sMag, .bIsLensReversed) Then
                Return False
            End If
        End With

        Return True
    End Function
    ''' <summary>
    ''' Afocal lenses are handed to their own check. For other lenses the limits come from
    ''' MagMaxMinModified, with the requirements' magnification scale applied. A limit of 0 means no
    ''' bound on that side, and the comparisons use absolute values, so the sign of the
    ''' magnification is ignored. For example, limits of 0.5 and 2 reject a magnification of -2.5.
    ''' </summary>
    Private Function IsLensInGoodMagRange(ByRef tLens As LensData, ByVal nLensFamily As Integer, _
            ByVal sMagLens As Single, ByVal bIsLensReversed As Boolean) As Boolean
        Dim sMagMax As Single, sMagMin As Single, sMagTheory As Single
        sMagTheory = mtSysTheory.tRes.sMag
        If tLens.bAFFocal Then
            Return PlotMagFWDAfocal.IsLensInGoodMagRangeAfocal(sMagTheory, sMagLens)
        End If
        MagMaxMinModified(tLens.bAFFocal, _
                sMagTheory, Requirements.ReqsGetResOptMagScale(), _
                tLens.sMagMin, tLens.sMagMax, bIsLensReversed, sMagMin, sMagMax)

        If sMagMax <> 0 And Math.Abs(sMagLens) > Math.Abs(sMagMax) Then
            Return False
        End If
        If sMagMin <> 0 And Math.Abs(sMagLens) < Math.Abs(sMagMin) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Measures how far the result magnification lies from the middle of the lens range, in units
    ''' of half the range, using limits with scale 1. When the absolute magnification is strictly
    ''' between two nonzero limits, the result is 0. Example: min 1, max 3 and mag 4 give half 1,
    ''' mid 2 and fraction 2. The middle uses the signed magnification.
    ''' </summary>
    Private Function MagRangeFracForMF(ByRef tLens As LensData, ByVal nLensFamily As Integer, _
            ByRef tRes As Results, ByRef bIsLensReversed As Boolean) As Single

        Dim sMagThry As Single, sMagMinScaled As Single
        Dim sMagMaxScaled As Single
        Dim sMagRangeLensHalf As Single, sMagRangeLensMid As Single, sMagDiff As Single
        Dim sRangeFrac As Single

        sMagThry = mtSysTheory.tRes.sMag
        sMagDiff = tRes.sMag

        MagMaxMinModified(tLens.bAFFocal, _
        sMagThry, 1, _
        tLens.sMagMin, tLens.sMagMax, bIsLensReversed, sMagMinScaled, sMagMaxScaled)
        If sMagMaxScaled <> 0 And Math.Abs(tRes.sMag) < Math.Abs(sMagMaxScaled) And _
                (sMagMinScaled <> 0 And Math.Abs(tRes.sMag) > Math.Abs(sMagMinScaled)) Then
            Return 0
        End If
        sMagRangeLensHalf = (sMagMaxScaled - sMagMinScaled) / 2
        sMagRangeLensMid = (sMagMaxScaled + sMagMinScaled) / 2
        sRangeFrac = Math.Abs((sMagDiff - sMagRangeLensMid) / sMagRangeLensHalf)

        Return sRangeFrac
    End Function
    ''' <summary>
    ''' Same test as IsLensInGoodMagRange for non-afocal lenses, but the limits use scale 1 instead
    ''' of the requirements' scale, and afocal lenses are not handed off separately.
    ''' </summary>
    Private Function IsLensInNominalMagRange(ByRef tLens As LensData, ByVal nLensFamily As Integer, _
            ByRef sMag As Single, ByRef bIsLensReversed As Boolean) As Boolean
        Dim sMagThry As Single, sMagMinScaled As Single
        Dim sMagMaxScaled As Single

        sMagThry = mtSysTheory.tRes.sMag

        MagMaxMinModified(tLens.bAFFocal, _
                sMagThry, 1, _
                tLens.sMagMin, tLens.sMagMax, bIsLensReversed, sMagMinScaled, sMagMaxScaled)
        If sMagMaxScaled <> 0 And Math.Abs(sMag) > Math.Abs(sMagMaxScaled) Then
            Return False
        End If
        If sMagMinScaled <> 0 And Math.Abs(sMag) < Math.Abs(sMagMinScaled) Then
            Return False
        End If
        Return True
    End Function
    Private Function IsImageSizeOKforLens(ByRef tLens As LensData, ByRef tRes As Results) As Boolean
        Dim sImageSz As Single
        ' Converts the half-height image diameter into display size so it can be compared with the
        ' lens size limits.
        sImageSz = Calcs.CnvHalfHeightToDispSize(tRes.sImgDia)
        Dim sImgSizeMaxCTMivanex As Single
        Dim sCTMivanexOversizeAllowance As Single
        Dim bMivanexCTImageHardSizeLimit As Boolean
        ' Family 5 lenses also face a camera-tube limit: either the hard maximum, or the maximum
        ' enlarged by an allowance, for example 10 × (1 + 0.1) = 11. A limit of 0 disables this
        ' check, but the design-size check below still applies to every lens.
        If tLens.n_LensFamily = 5 Then
            bMivanexCTImageHardSizeLimit = SystemMivanex.UseMivanexCTImageHardSizeLimit()
            If bMivanexCTImageHardSizeLimit Then
                sImgSizeMaxCTMivanex = tLens.tAfocalMivanex.sImgSzMax_CamTube
            Else
                sCTMivanexOversizeAllowance = SystemMivanex.CalcMivanexCTImageSizeAllowance()
                sImgSizeMaxCTMivanex = tLens.tAfocalMivanex.sImgSzMax_CamTube * (1 + sCTMivanexOversizeAllowance)
            End If
            If sImgSizeMaxCTMivanex > 0 And sImageSz > sImgSizeMaxCTMivanex Then
                Return False
            End If
        End If
        If sImageSz > tLens.sImgSizeDesign Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Insertion sort into ascending merit order: the system goes before the first entry with a
    ''' strictly larger merit, so entries with equal merit keep their arrival order. The system
    ''' codes are written first, as a side effect on mtSystems.
    ''' </summary>
    Private Sub SystemsColAddGood(ByRef lSystem As Integer, ByRef sMeritFn As Single, _
        ByRef szLensName As String, ByRef colGoodAll As Collection)

        Dim nCount As Integer
        Dim lCount As Integer
        Dim bAdded As Boolean

        MakeGoodSysCode(lSystem, szLensName)

        With colGoodAll
            nCount = .Count
            If nCount = 0 Then
                .Add(lSystem)
            Else
                bAdded = False
                Dim sMeritFnSystems As Single
                For lCount = 1 To nCount
                    sMeritFnSystems = SystemMeritFnGet(.Item(lCount))
                    If sMeritFn < sMeritFnSystems Then
                        colGoodAll.Add(lSystem, , lCount)
                        bAdded = True
                        Exit For
                    End If
                Next lCount
                If Not bAdded Then
                    .Add(lSystem)
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Builds two keys on the system. The short code joins dFineHR, the lens name and " ##"
    ''' followed by focus type × 10 + focus unit count; for example, type 1 with 3 units gives "
    ''' ##13". The full code appends the extension tube count and each tube entry from 1 up to that
    ''' count.
    ''' </summary>
    Private Sub MakeGoodSysCode(ByRef lSystem As Integer, ByRef szLensName As String)
        Dim i As Integer
        Dim szKey As String = ""
        Dim szCoding As String = ""
        Dim nExtTubesTotal As Integer
        Dim szShortKey As String = ""

        With mtSystems(lSystem)
            szCoding = " ##" & (.nSys2FocusType * 10 + .nFocusUnitNos)
            szKey = v5_3notes.SystemKeyStartMake_dF(.dFineHR, szLensName, szCoding)
            .szSystemCodeShort = szKey
            nExtTubesTotal = .nExtTubesTotal
            szKey = szKey & nExtTubesTotal
            For i = 1 To nExtTubesTotal
                szKey = szKey & .szExtTubes(i)
            Next
            .szSystemCode = szKey
        End With
    End Sub
    ''' <summary>
    ''' Gathers up to nSolnTotMax systems per group, where a group is the dFineHR, lens name and
    ''' focus type key. Each row of alSysSort is one group: column 0 holds how many systems are
    ''' stored, and columns 1 onward hold their indices. Because colGoodAll is walked in order, each
    ''' group keeps its lowest-positioned systems. The output lists groups in order of first
    ''' appearance, with each group's systems together. nUniqueLensDevCombos is the one-per-group
    ''' count, which is built with the same key.
    ''' </summary>
    Private Function SystemsColGoodFilteredMany(ByRef colGoodAll As Collection, _
            ByRef colGoodFilteredMany As Collection, _
            ByRef nUniqueLensDevCombos As Short) As Integer
        Dim alSysSort(,) As Integer = New Integer(1, 1) {}
        Dim colUniqueSysGroups As New Collection
        Dim nSysGroupNos As Short
        Dim nSolnCount As Short, nSolnTotMax As Short
        Dim lSolnCount As Integer
        Dim lSysTot As Integer
        Dim lTrue As Integer
        Dim lSystem As Short
        Dim nSysGroup As Short
        Dim szSysGroup As String = ""
        Dim szShortKey As String = ""

        ' With no groups, the array and output collection are left untouched and 0 is returned.
        If nUniqueLensDevCombos = 0 Then
            Return 0
        End If
        ' One extra is added so that each group can hold its best solution plus the requested
        ' number of extra solutions.
        nSolnTotMax = Requirements.ReqsGetResOptNosExtraSoln() + 1
        ReDim alSysSort(0 To nUniqueLensDevCombos, 0 To nSolnTotMax)
        ' add solutions to the array
        lSysTot = colGoodAll.Count
        On Error Resume Next ' duplicate key error
        For lTrue = 1 To lSysTot
            If lTrue Mod 25 = 0 Then
                SystemsShowStatus("extra solutions: " & lTrue, Cursors.WaitCursor)
            End If
            lSystem = colGoodAll.Item(lTrue)
            With mtSystems(lSystem)
                szShortKey = " ##" & .nSys2FocusType
                szSysGroup = v5_3notes.SystemKeyStartMake_dF(.dFineHR, .tLens.szName, szShortKey)

                nSysGroup = colUniqueSysGroups.Count + 1
                ' Adding a key that already exists makes the Collection raise error 457; Resume
                ' Next lets the Select below tell a new group (0) from a known one (457).
                colUniqueSysGroups.Add(nSysGroup, szSysGroup)
                Select Case Err.Number
                    Case 0
                        nSolnCount = 1
                        alSysSort(nSysGroup, 0) = nSolnCount
                        alSysSort(nSysGroup, nSolnCount) = lSystem
                    Case 457
                        ' For a known group, the group number is read back from the collection,
                        ' and the system is stored only while the row has room.
                        nSysGroup = colUniqueSysGroups.Item(szSysGroup)
                        nSolnCount = alSysSort(nSysGroup, 0)
                        If nSolnCount < nSolnTotMax Then
                            nSolnCount = nSolnCount + 1
                            alSysSort(nSysGroup, 0) = nSolnCount
                            alSysSort(nSysGroup, nSolnCount) = lSystem
                        End If
                    Case Else
                        MsgBox(Err.Number & vbTab & Err.Description)
                End Select
            End With
        Next
        On Error GoTo 0

        With colGoodFilteredMany
            For lSysGroup = 1 To nUniqueLensDevCombos
                For nSolnCount = 1 To nSolnTotMax
                    ' A zero cell counts as empty; system indices start at 1, so stored entries
                    ' are nonzero.
                    If alSysSort(lSysGroup, nSolnCount) Then
                        .Add(alSysSort(lSysGroup, nSolnCount))
                    End If
                Next
            Next
        End With
        SystemsColGoodFilteredMany = colGoodFilteredMany.Count
    End Function
    ''' <summary>
    ''' Keeps one system per group key, using the same key as SystemsColGoodFilteredMany, and
    ''' returns how many groups were found.
    ''' </summary>
    Private Function SystemsColGoodFilteredOne(ByRef colGoodAll As Collection, _
                    ByRef colGoodFilteredOne As Collection) As Integer
        Dim szSysGroup As String
        Dim lTrue As Integer
        Dim lSystem As Integer
        Dim sMeritFn As Single
        Dim lTot As Integer
        Dim szShortKey As String = ""

        lTot = colGoodAll.Count

        For lTrue = 1 To lTot
            lSystem = colGoodAll.Item(lTrue)
            With mtSystems(lSystem)
                szShortKey = " ##" & .nSys2FocusType
                szSysGroup = v5_3notes.SystemKeyStartMake_dF(.dFineHR, .tLens.szName, szShortKey)
            End With
            sMeritFn = SystemMeritFnGet(lSystem)
            SystemsColGoodFilteredOneDo(lSystem, sMeritFn, szSysGroup, colGoodFilteredOne)
            If lTrue Mod 25 = 0 Then
                SystemsShowStatus("best solutions: " & lTrue, Cursors.WaitCursor)
            End If
        Next

        Return colGoodFilteredOne.Count
    End Function
    ''' <summary>
    ''' Adds the system under its group key at its merit position. If the key is already present,
    ''' Add raises an error and the handler at L0 ends the call without adding. When the input is in
    ''' ascending merit order, as SystemsColAddGood builds it, no existing entry has a larger merit,
    ''' so the system is appended only if its key is new. Each group therefore keeps its first,
    ''' lowest-merit system.
    ''' </summary>
    Private Sub SystemsColGoodFilteredOneDo(ByRef lSystem As Integer, ByRef sMeritFn As Single, _
        ByRef szKey As String, ByRef colGoodFilteredOne As Collection)
        Dim nCount As Integer
        Dim lCount As Integer
        Dim bAdded As Boolean

        On Error GoTo L0

        With colGoodFilteredOne
            nCount = .Count
            If nCount = 0 Then
                .Add(lSystem, szKey)
            Else
                bAdded = False
                Dim sMeritFnSystemIn As Single
                For lCount = 1 To nCount
                    sMeritFnSystemIn = SystemMeritFnGet(.Item(lCount))
                    If sMeritFn < sMeritFnSystemIn Then
                        .Add(lSystem, szKey, lCount)
                        bAdded = True
                        Exit For
                    End If
                Next lCount
                If Not bAdded Then
                    If Not .Contains(szKey) Then
                        .Add(lSystem, szKey)
                    End If

                End If
            End If
        End With
        Exit Sub
L0:
    End Sub
End Module
