' Builds the list of candidate optical systems and writes them into result grids. SystemsSetup
' clears the module-level mtSystems array and its count mlSystemsTotal, then computes the
' theoretical result into mtSysTheory. It filters each lens and focus type, then hands off to
' SystemsSetupOneLens, which calls SystemsSetupOneLensRoot for each orientation and focus unit.
' The root stores a base system, and SystemsSetupOneLensBranch recursively adds every
' extension-tube combination, growing mtSystems through MakeSystemSpace. The display routines
' later read mtSystems by index and mtSysTheory to fill DataGridView rows.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Systems
    'v 5.4
    '========================================================================================

#Region "SystemDisplay - per cols"
    '========================================================================================
    Private Sub SystemsDisplayInCollect(ByRef grdResNET As DataGridView, ByRef colToDisplay As Collection, _
                                        ByRef nRow As Short, ByRef bResShowColsDOFExtra As Boolean, ByRef bHasStatusDescs As Boolean)
        Dim lSystem As Integer, i As Integer, iNth As Short
        ' A VB Collection is 1-based, so the loop below runs from 1 to Count.
        Dim nTotals As Short = colToDisplay.Count()

        ' Cleared before the empty check so a caller always gets False when the collection is
        ' empty.
        bHasStatusDescs = False
        If (nTotals = 0) Then Exit Sub

        For iNth = 1 To nTotals
            ' Each item is an index into mtSystems, not a SystemData value.
            lSystem = colToDisplay.Item(iNth)
            ' nRow is ByRef, so the caller's row counter advances once per displayed system.
            nRow = nRow + 1
            SystemDisplayOne(grdResNET, lSystem, nRow, bResShowColsDOFExtra)

            i = lSystem
            ' Once any system has the NIR, prism or redundant flag, the output stays True for the
            ' rest of the loop.
            If (mtSystems(i).tLens.bLensFlag_NIR) Then bHasStatusDescs = True
            If (mtSystems(i).tLens.bLensFlag_Prism Or mtSystems(i).tLens.bLensFlag_PrismdFineAlt) Then bHasStatusDescs = True
            If (mtSystems(i).tLens.bLensFlag_Redundant) Then bHasStatusDescs = True
        Next iNth
    End Sub

    ''' <summary>
    ''' Replaces the whole grid with one row for mtSysTheory, passing system index 0 and row 1 to
    ''' GridContent, then adds a thin spacer row.
    ''' </summary>
    Private Sub SystemDisplayTheory(ByVal grdResNET As DataGridView)
        Dim nDispCol As Short
        ' Declared with upper bound 27, so it has 28 slots; columns 1 to 27 fill indices 0 to 26.
        Dim aszColValue(27) As String

        Dim datResult As DataGridViewRowCollection = grdResNET.Rows
        datResult.Clear()
        datResult.Add()

        For nDispCol = 1 To 27
            aszColValue(nDispCol - 1) = GridContent(nDispCol, 1, 0, mtSysTheory, True)
        Next
        datResult.Item(0).SetValues(aszColValue)

        ' The second row is shrunk to 5 pixels so it serves as a separator under the theory row.
        datResult.Add()
        datResult.Item(1).Height = 5
        datResult = Nothing
    End Sub

    ''' <summary>
    ''' Appends one grid row for mtSystems(lSystem), filling all 27 columns from GridContent with
    ''' the current row number.
    ''' </summary>
    Private Sub SystemDisplayOne(ByRef grdResNET As DataGridView, ByRef lSystem As Integer, ByRef nRow As Short, ByRef bResShowColsDOFExtra As Boolean)
        Dim nDispCol As Short, nDact As Short, nColumnsMax As Short
        Dim aszColValue(27) As String

        If (bResShowColsDOFExtra) Then
            nColumnsMax = 27
        Else
            nColumnsMax = 21
        End If
        ' All 27 columns are filled here whatever nColumnsMax holds.
        For nDispCol = 1 To 27
            nDact = nDispCol - 1
            aszColValue(nDact) = GridContent(nDispCol, nRow, lSystem, mtSystems(lSystem), False)
        Next

        With grdResNET.Rows
            .Add()
            ' The row just added is the last one, so Count - 1 addresses it.
            With .Item(.Count - 1)
                .SetValues(aszColValue)
                ' The header shows nRow minus 2, so a system on row 3 is labelled "1".
                .HeaderCell.Value = CStr(CShort(nRow - 2))
                ' Scales the default height to 90 percent; CInt rounds, so a 22-pixel row becomes
                ' 20 (19.8 rounded).
                .Height = CInt(.Height * 0.9)
            End With
        End With
    End Sub

    '========================================================================================
    '2013-06-25
    Public Function SystemPartCodeStandard(ByRef lSystem As Integer) As String
        'unadjusted
        SystemPartCodeStandard = mtSystems(lSystem).tLens.szPartNos
    End Function

    '2014-10-17
    Public Function SystemDisplayPartCodeLocalised(ByRef lSystem As Integer) As String
        ' similarly for hires modules:
        Dim szPartNoMacro As String = ""
        ' Four part-code holders; only the HiRes branch uses the two "Old" ones.
        Dim szPartNoModule As String = ""
        Dim szPartNoMacroOld As String = ""
        Dim szPartNoModuleOld As String = ""
        Dim aszPartNos() As String

        'hre part nos
        szPartNoMacro = ""
        szPartNoModule = ""
        szPartNoMacroOld = ""
        szPartNoModuleOld = ""

        ' Starts from the lens's stored part code, before any customer mapping.
        szPartNoMacro = mtSystems(lSystem).tLens.szPartNos
        ' HiRes APO and MTF lenses hold two codes joined by "/"; each half is mapped separately
        ' and rejoined, so "A/B" becomes Custom(A) & "/" & Custom(B). The code must contain a
        ' slash, or reading aszPartNos(1) raises an exception; any third segment is dropped.
        Select Case mtSystems(lSystem).tLens.n_LensFamily
            Case ValteLixConsts.CyneTiaLensType.enHiResAPO, ValteLixConsts.CyneTiaLensType.enHiResMTF
                'split and insert d.fine
                aszPartNos = szPartNoMacro.Split("/"c)
                'apply customer specific Part Nos:
                szPartNoMacroOld = Customisation.CustomPartNos_UIOnly(aszPartNos(0))
                szPartNoModuleOld = Customisation.CustomPartNos_UIOnly(aszPartNos(1))
                szPartNoModule = szPartNoMacroOld & "/" & szPartNoModuleOld

            ' Every other family maps the whole code in one call.
            Case Else
                szPartNoModule = Customisation.CustomPartNos_UIOnly(szPartNoMacro)
        End Select
        ' The mapped code is passed through LensCodeDotted before it is returned.
        SystemDisplayPartCodeLocalised = Lenses.LensCodeDotted(szPartNoModule)
    End Function

#End Region

#Region "SystemsSetup - per Lens"
    'Setup all systems:
    '========================================================================================
    Private Sub SystemsSetup()
        ' True for Inspec or Apo Rodagon HR lens names; it changes which focus types pass the
        ' camera-adapter check.
        Dim bOM52Mode As Boolean
        ' Upper bound 8 gives 9 flags, one per focus type -1 to 7, stored at index focus type + 1.
        Dim bReqMFisUsed(8) As Boolean

        'old: 5.0:
        Dim ltLens As Lenses.LensData
        Dim nFocusType As Short                             '5.0 replaces nFocuser
        Dim nLens As Short
        Dim nCameraAdapt As Short
        Dim nLensType As Short
        Dim nLensesTotal As Short
        Dim sLenFWD_min As Single
        Dim sLensEFL_Min As Single
        Dim sLensEFL_Max As Single
        Dim sLensEFL As Single
        Dim sMag As Single
        Dim reqs As Requirements.Reqs
        Dim sEFLDefault As Single
        Dim cResa As Results
        Dim sResOptEFLValFrac As Single
        Dim sEFLOffset As Single

        '====
        mtSystems = Nothing
        ' The count is reset along with the array; MakeSystemSpace reallocates mtSystems when the
        ' first system is stored.
        mlSystemsTotal = 0

        nLensesTotal = Lenses.LensNos()

        '-- for each lens:
        '*******************
        reqs = Requirements.ReqsGet()
        sResOptEFLValFrac = ValteLixConsts.GetResOptEFLVal()
        ' The theory result comes from the current requirements and feeds the EFL window, minimum
        ' free working distance and magnification used for every lens below.
        mtSysTheory.tRes = Calcs.CalcResTheory(reqs, mtSysTheory.tLens)
        '*******************
        sEFLDefault = LensOM.getOMLensEFLDef(mtSysTheory.tLens)
        ' The EFL window is symmetric around the theory lens's default EFL; for example a fraction
        ' of 0.2 and a default of 50 give 40 to 60.
        sLensEFL_Min = (1.0! - sResOptEFLValFrac) * sEFLDefault
        sLensEFL_Max = (1.0! + sResOptEFLValFrac) * sEFLDefault
        'assume centre mag:
        sLenFWD_min = mtSysTheory.tRes.sFreeWDist
        sMag = mtSysTheory.tRes.sMag

        nCameraAdapt = Requirements.ReqsGetLINOCameraAdapter()

        ' When the camera body length is not positive, no lens is examined and mlSystemsTotal
        ' stays 0.
        If ValteLixConsts.GetCameraBodyLen() > 0.0! Then
            'setup all lens systems;
            '-----------------------------------------------
            For nLens = 1 To nLensesTotal
                ltLens = Lenses.LensGet(nLens)
                nLensType = ltLens.n_LensFamily
                sLensEFL = LensOM.getOMLensEFLDef(ltLens)

                'check for global user focus offset:
                If (Requirements.ReqsGetResOptEFLOffset) Then
                    ' With the global offset option on, each lens gets its own EFL offset computed
                    ' at the theory magnification.
                    sEFLOffset = Calcs.CalcRes_EFLOffset(nLens, ltLens, sMag, reqs)
                Else
                    ' Without it, the offset is zero and the lens's specific offsets are also
                    ' cleared, so no earlier value carries over.
                    sEFLOffset = 0.0!
                    'additionally specific offset:
                    Lenses.LensSetHELFOffset(nLens, 0.0!, 0.0!)
                End If

                'AF LENSES
                '========================================================================================
                If _
                    (ValteLixConsts.IsSuitableLensType(ltLens)) _
                    And (Customisation.CustCanUseLensFamily(nLensType)) _
                    And (Customisation.CustCanShowLensesWithNoEquivPartNos(ltLens)) _
                    And (ValteLixConsts.IsSuitableLensEfl_FWD( _
                                ltLens.bAFFocal, sLensEFL, sEFLOffset, sLensEFL_Min, sLensEFL_Max, _
                                sLenFWD_min, ltLens.tAfocal.sFWD, ltLens.tAfocal.sFWDMin, ltLens.tAfocal.sFWDMax)) Then

                    ' Same name test as bHiRes in SystemsSetupOneLens.
                    bOM52Mode = ValteLixConsts.IsLensInspec(ltLens.szName)
                    bOM52Mode = bOM52Mode Or ValteLixConsts.IsLensApoRodagonHR(ltLens.szName)

                    'result for a given EFL in aFocal case:
                    'Lens may or may not have FFD extension!
                    cResa = Calcs.CalcResActual(reqs, ltLens)
                    ' A lens whose actual result is invalid adds no systems.
                    If (cResa.bCalcValid) Then
                        ' Fills bReqMFisUsed with the focus types this lens supports.
                        ValteLixConsts.GetFocusTypesForLens(nLensType, ltLens.szName, ltLens.szPartNos, bReqMFisUsed, -1)
                        ' Focus type runs from -1, so the flag is read at nFocusType + 1.
                        For nFocusType = -1 To 7
                            ' A focus type is tried only when the lens supports it and the
                            ' customisation allows it; the camera adapter must then accept both
                            ' the focus type and the lens.
                            If (bReqMFisUsed(nFocusType + 1)) And (Customisation.CustCanUseFocusType(nFocusType)) Then
                                'check cam adapt to focus unit & lens type:
                                '----------------------------------------
                                If (ValteLixConsts.IsFocusTypeOKForCameraAdapter(nCameraAdapt, nFocusType, bOM52Mode)) _
                                    And (ValteLixConsts.IsLensOKForCameraAdapter(nCameraAdapt, ltLens)) _
                                    Then
                                    '========================================================================================
                                    SystemsSetupOneLens(mlSystemsTotal, reqs, ltLens, cResa, nCameraAdapt, nLensType, nFocusType)
                                    '========================================================================================
                                End If
                            End If
                        Next nFocusType
                        'per focus type
                        '----------------------------------------
                    End If
                End If
            Next nLens
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the lens name contains the fixed test name; the first value given to
    ''' sztest is replaced before use.
    ''' </summary>
    Public Function testSystem(ByVal szLensName As String) As Boolean
        Dim sztest As String = "120 float"
        sztest = "d.fine HR-M 2.6/50 0.15x"

        ' InStr is 1-based and returns 0 when the text is not found, including for an empty lens
        ' name.
        If (InStr(szLensName, sztest) = 0) Then
            testSystem = False
        Else
            testSystem = True
        End If
    End Function

    'per lens:
    '========================================================================================
    Private Sub SystemsSetupOneLens(ByRef lSystemsCuml As Integer, _
                                    ByRef tReqs As Requirements.Reqs, ByRef tLens As Lenses.LensData, ByRef tRes As Results, _
                                    ByRef nCameraAdapter As Short, ByRef nLensType As Short, ByRef nFocusType As Short)

        Dim bLensMeVisC As Boolean
        Dim bDFineHRRequired_M As Boolean
        Dim bHiRes As Boolean
        Dim bRetro As Boolean
        Dim nExtTubeTypes As Short
        Dim nFocusUnit As Short
        Dim nFocusUnitsTotal As Short
        ' Per-tube-type usage counts, resized below so tube type n indexes it directly. This array
        ' itself stays all zero, because each branch works on its own copy.
        Dim nExtTubeTypeCumlParent(1) As Short
        ' Tube data arrays are filled by ValteLixConsts and read at tube type indices 1 to
        ' nExtTubeTypes.
        Dim sTubeLenMax(6) As Single
        Dim sTubeLenMin(6) As Single
        Dim szTubeName(6) As String
        Dim szTubeDrgKeys(6) As String

        bLensMeVisC = ValteLixConsts.IsLensMeVisC(tLens.szName)

        bDFineHRRequired_M = ValteLixConsts.IsLensDFine_M(tLens.szName)
        bHiRes = ValteLixConsts.IsLensInspec(tLens.szName)
        bHiRes = bHiRes Or ValteLixConsts.IsLensApoRodagonHR(tLens.szName)

        nExtTubeTypes = ValteLixConsts.GetExtTubeOptionsNos(nLensType, nCameraAdapter, nFocusType, bLensMeVisC, bDFineHRRequired_M)
        ValteLixConsts.GetExtTubeVals(nLensType, nCameraAdapter, nFocusType, bLensMeVisC, sTubeLenMin, sTubeLenMax, bDFineHRRequired_M)
        ValteLixConsts.GetExtTubePartNos(nLensType, nCameraAdapter, nFocusType, bLensMeVisC, szTubeName, szTubeDrgKeys, bDFineHRRequired_M)

        ' ReDim without Preserve gives nExtTubeTypes + 1 zeroed counters.
        If (nExtTubeTypes > 0) Then ReDim nExtTubeTypeCumlParent(nExtTubeTypes)

        nFocusUnitsTotal = ValteLixConsts.GetFocuserNosEffective(nLensType, nFocusType, bHiRes)

        'assume centre mag:
        If (IsImageSizeOKforLens(tLens, tRes)) Then
            bRetro = False
            ' Normal orientation: one root system set per focus unit, provided the magnification
            ' suits it.
            If (IsLensInGoodMagRange(tLens, nLensType, tRes.sMag, bRetro)) Then
                For nFocusUnit = 1 To nFocusUnitsTotal
                    SystemsSetupOneLensRoot(lSystemsCuml, _
                                            tReqs, tLens, tRes, bRetro, _
                                            nCameraAdapter, nFocusType, nFocusUnit, _
                                            nExtTubeTypes, sTubeLenMin, sTubeLenMax, szTubeName, szTubeDrgKeys, bLensMeVisC, _
                                            nExtTubeTypeCumlParent)
                Next nFocusUnit
            End If

            ' Reversible lenses are tried again reversed, adding a second, independent set of
            ' systems if the magnification fits.
            If (ValteLixConsts.IsLensReversible(tLens)) Then
                bRetro = True
                If (IsLensInGoodMagRange(tLens, nLensType, tRes.sMag, bRetro)) Then
                    For nFocusUnit = 1 To nFocusUnitsTotal
                        SystemsSetupOneLensRoot(lSystemsCuml, _
                                                tReqs, tLens, tRes, bRetro, _
                                                nCameraAdapter, nFocusType, nFocusUnit, _
                                                nExtTubeTypes, sTubeLenMin, sTubeLenMax, szTubeName, szTubeDrgKeys, bLensMeVisC, _
                                                nExtTubeTypeCumlParent)
                    Next nFocusUnit
                End If
            End If
        End If
    End Sub

    '========================================================================================
    Private Sub SystemsSetupOneLensRoot(ByRef lSystemsCuml As Integer, _
                                        ByRef tReqs As Requirements.Reqs, ByRef tLens As Lenses.LensData, ByRef tRes As Results, _
                                        ByRef bRetro As Boolean, _
                                        ByRef nCameraAdapter As Short, ByRef nFocusType As Short, ByRef nFocusUnit As Short, _
                                        ByRef nExtTubeTypes As Short, ByRef sTubeLenMin() As Single, ByRef sTubeLenMax() As Single, _
                                        ByRef szTubeName() As String, ByRef szTubeDrgKeys() As String, ByRef bMeVisC As Boolean, _
                                        ByRef nExtTubeTypeCuml() As Short)

        Dim nPerms As Integer, nPermNo As Integer
        Dim bStdLensCalc As Boolean

        'short:
        Dim sLenEFLDef As Single
        Dim nLensType As Short
        Dim nTub As Short
        Dim nTubeLevel As Short
        Dim tS As SystemData

        ' Normally one variant is built; this one part code gets two when the requirements set the
        ' 02 prism flag.
        nPerms = 1
        bStdLensCalc = False
        If (tLens.szPartNos = "0703-134-000-20") Then
            'must leave space for both:
            If (Requirements.ReqsGetLensFlag(ValteLixConsts.LensFlags.enLFg_02Prism)) Then nPerms = 2
            ' The lens is marked for dFine variants whether one or two permutations are built.
            bStdLensCalc = True
        End If

        'for both variants:
        For nPermNo = 1 To nPerms
            'do calec once only, later grid display allows both 'pages' as required:
            tS = New SystemData

            ' Variant 1 of the marked lens uses dFM_1AS and variant 2 uses dFM_2PR; all other
            ' lenses use dFM_0None.
            If Not (bStdLensCalc) Then
                tS.dFineHR = v5_3notes.dFineHRModule.dFM_0None
            Else
                If (nPermNo = 1) Then
                    tS.dFineHR = v5_3notes.dFineHRModule.dFM_1AS
                Else
                    tS.dFineHR = v5_3notes.dFineHRModule.dFM_2PR
                End If
            End If
            ' The root system is tube level 0; branches start at level 1.
            nTubeLevel = 0

            tS.tLens = tLens
            nLensType = tS.tLens.n_LensFamily
            sLenEFLDef = LensOM.getOMLensEFLDef(tLens)
            tS.tRes = tRes

            tS.bIsLensReversed = bRetro
            tS.nSys1CameraAdapt = nCameraAdapter
            tS.nSys2FocusType = nFocusType

            tS.nFocusUnitNos = nFocusUnit
            tS.szFocuserIFT = ValteLixConsts.GetFocuserPartNos_MV52imf(nLensType, nCameraAdapter, nFocusType, nFocusUnit, tS.tLens.szName, tLens.szPartNos, bRetro)
            tS.sMagFracForMF = MagRangeFracForMF(tS.tLens, nLensType, tS.tRes, bRetro) 'easier link

            If (ValteLixConsts.IsCameraAdaptorNeeded_MV52imf(nLensType, tS.tLens.szName, nCameraAdapter, nFocusType, tLens.szPartNos)) Then
                ' The camera adapter length is non-zero only when the adapter is needed for this
                ' combination.
                tS.sCameraAdapLen_ = ValteLixConsts.GetCameraAdapterLen_MV52imf(nCameraAdapter, nLensType, 0.0!, nFocusType, tLens.szPartNos)
            Else
                tS.sCameraAdapLen_ = 0.0!
            End If
            tS.sCameraBodyLen = ValteLixConsts.GetCameraBodyLen()
            tS.sRetroRingLen = ValteLixConsts.GetRetroRingLen(nLensType, tLens.szPartNos)
            tS.sLensAdapLen = ValteLixConsts.GetLensAdapterLen_MV52imf(nLensType, nFocusType, sLenEFLDef, tLens.szPartNos, bRetro)
            tS.sCounterRingLen = ValteLixConsts.GetCounterRingLen(nLensType, nFocusType)

            ' A root system has no tubes, so both tube totals start at zero and branches add to
            ' them.
            tS.sExtTubeLenTotMin = 0.0!
            tS.sExtTubeLenTotMax = 0.0!

            ' The prism length depends on the dFineHR variant set above, so the two permutations
            ' can differ here.
            tS.sPrismLen = ValteLixConsts.GetPrismModuleLen(tLens.bLensFlag_Prism, tS.dFineHR)

            'default lens:
            SystemCalcHdSensor(tS)
            ' Must follow the prism length, which SystemCalcFreeWD subtracts.
            SystemCalcFreeWD(tS)

            ' Count first, then capacity, then store: systems occupy indices 1 to lSystemsCuml.
            lSystemsCuml = lSystemsCuml + 1
            MakeSystemSpace(lSystemsCuml)
            mtSystems(lSystemsCuml) = tS

            'recursive branch
            For nTub = 1 To nExtTubeTypes
                SystemsSetupOneLensBranch(tS, nTubeLevel, lSystemsCuml, _
                                          tReqs, tLens, tRes, _
                                          nFocusType, nTub, _
                                          nExtTubeTypes, sTubeLenMin, sTubeLenMax, szTubeName, szTubeDrgKeys, bMeVisC, _
                                          nExtTubeTypeCuml)
            Next nTub
        Next nPermNo
    End Sub

    '========================================================================================
    Private Sub SystemsShowStatus(ByVal szMsg As String, ByVal curCurcer As System.Windows.Forms.Cursor)
    End Sub

    '========================================================================================
    Private Sub MakeSystemSpace(ByVal lSystemsCuml As Integer)
        ' The first system allocates indices 0 to 1000; later, when the count passes the upper
        ' bound, 1000 more slots are added (UBound 1000 and count 1001 give 2000). The count rises
        ' by one per call, so one step always suffices.
        Dim lIndex As Long
        If (lSystemsCuml = 1) Then
            ReDim Preserve mtSystems(1000)
        Else
            lIndex = UBound(mtSystems)
            If (lSystemsCuml > lIndex) Then
                lIndex = lIndex + 1000
                ReDim Preserve mtSystems(lIndex)
            End If
        End If
    End Sub

    '========================================================================================
    Private Sub SystemsSetupOneLensBranch(ByRef tSysParent As SystemData, ByRef nTubeLevelParent As Short, ByRef lSystemsCuml As Integer, _
                                          ByRef tReqs As Requirements.Reqs, ByRef tLens As Lenses.LensData, ByRef tRes As Results, _
                                          ByRef nFocusType As Short, ByRef nExtTube As Short, ByRef nExtTubeTypes As Short, _
                                          ByRef sTubeLenMin() As Single, ByRef sTubeLenMax() As Single, ByRef szTubeName() As String, ByRef szTubeDrgKeys() As String, ByRef bMeVisC As Boolean, _
                                          ByRef nExtTubeTypeCumlParent() As Short)

        Dim nTub As Short
        Dim nMaxLevel As Short, nMVCTubes As Short
        Dim nTubeLevelActual As Short

        'short:
        Dim nExtTubeTypeCuml() As Short
        Dim tS As SystemData

        ' The child starts from the parent's settings, tube arrays and tube totals.
        tS = tSysParent

        nTubeLevelActual = nTubeLevelParent + 1

        ' A private copy of the counts, so increments here reach only this branch and its
        ' descendants, not its siblings.
        nExtTubeTypeCuml = VB6.CopyArray(nExtTubeTypeCumlParent)

        ' Per-level tube arrays are grown to the new level with Preserve; index 0 is not filled
        ' here.
        ReDim Preserve tS.sExtTubeLenMin(nTubeLevelActual)
        ReDim Preserve tS.sExtTubeLenMax(nTubeLevelActual)
        ReDim Preserve tS.szExtTubes(nTubeLevelActual)
        ReDim Preserve tS.szExtTubesDrgKeys(nTubeLevelActual)
        tS.szFocuserIFT = tSysParent.szFocuserIFT
        tS.sMagFracForMF = tSysParent.sMagFracForMF

        ' Records the tube chosen at this level.
        tS.sExtTubeLenMin(nTubeLevelActual) = sTubeLenMin(nExtTube)
        tS.sExtTubeLenMax(nTubeLevelActual) = sTubeLenMax(nExtTube)
        tS.szExtTubes(nTubeLevelActual) = szTubeName(nExtTube)
        tS.szExtTubesDrgKeys(nTubeLevelActual) = szTubeDrgKeys(nExtTube)

        ' A missing drawing key shows a message box but does not stop the system being stored.
        If (szTubeDrgKeys(nExtTube) = "") Then
            MsgBox("empty " & szTubeName(nExtTube), MsgBoxStyle.Information, "SystemsSetupOneLensBranch")
        End If

        nExtTubeTypeCuml(nExtTube) = nExtTubeTypeCuml(nExtTube) + 1

        ' Tube totals accumulate on the parent's totals, so they cover every tube down this
        ' branch.
        tS.sExtTubeLenTotMin = tS.sExtTubeLenTotMin + tS.sExtTubeLenMin(nTubeLevelActual)
        tS.sExtTubeLenTotMax = tS.sExtTubeLenTotMax + tS.sExtTubeLenMax(nTubeLevelActual)

        tS.nExtTubesTotal = nTubeLevelActual

        ' Derived values are recomputed for the added tube length before the system is stored.
        SystemCalcHdSensor(tS)
        SystemCalcFreeWD(tS)

        lSystemsCuml = lSystemsCuml + 1
        'status display only - in solutions branch:
        If (lSystemsCuml Mod 200 = 0) Then
            SystemsShowStatus("solution: " & lSystemsCuml, Cursors.WaitCursor)
        End If

        MakeSystemSpace(lSystemsCuml)
        ' Each tube combination is stored as its own system before any deeper ones.
        mtSystems(lSystemsCuml) = tS

        'recursive branch - limits:
        nMaxLevel = 15
        ' Recursion depth is at most 15 tubes, or 8 for TeleCCTV lenses.
        If (tS.tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enTeleCCTV) Then
            nMaxLevel = 8
        End If

        If (nTubeLevelActual < nMaxLevel) Then                  '15? system design will limit practically anyway
            If Not (tS.tRes.nResClass = 2) Then                             '2 - too poor, no point adding more tubes
                If (bMeVisC) Then                                       'stop when more than two other than 52 type used
                    ' For MeVisC lenses, tube types 1 and 2 are counted together. Any use flags
                    ' Pentax rings; at two or more, this system is kept but no deeper tubes are
                    ' added.
                    nMVCTubes = nExtTubeTypeCuml(1) + nExtTubeTypeCuml(2) 'mecablokHeightStackSub_vC_2, Sup_vC_1, Sup_vC_2, Sub_vC_15
                    If (nMVCTubes > 0) Then tS.bHasPentaxRings = True
                    If (nMVCTubes >= 2) Then Exit Sub
                End If

                ' Starting from the current tube type keeps types non-decreasing, so each mix of
                ' tubes is built once. With 2 types and depth 2 this gives [1], [1,1], [1,2], [2],
                ' [2,2].
                For nTub = nExtTube To nExtTubeTypes 'same or higher than parent - so no going back:
                    SystemsSetupOneLensBranch(tS, nTubeLevelActual, lSystemsCuml, _
                                              tReqs, tLens, tRes, _
                                              nFocusType, nTub, _
                                              nExtTubeTypes, sTubeLenMin, sTubeLenMax, szTubeName, szTubeDrgKeys, bMeVisC, _
                                              nExtTubeTypeCuml)
                Next nTub
            End If
        End If
    End Sub

    '========================================================================================
    'depends on system!!
    'we should really have both entries in the table?!
    Private Sub SystemCalcFreeWD(ByRef tSystem As SystemData)
        ' Afocal lenses take the fixed FWD from the lens data; others compute it from the object
        ' distance and magnification.
        Dim sFWD As Single

        If (tSystem.tLens.bAFFocal) Then
            sFWD = tSystem.tLens.tAfocal.sFWD
        Else
            sFWD = Systems.CalcFWD(tSystem.tLens, tSystem.tRes.sObjDistMV, tSystem.tRes.sMag, tSystem.sPrismLen, tSystem.bIsLensReversed)
        End If
        ' The prism-adjusted value subtracts the prism length; an FWD of 100 with a 20 prism gives
        ' 80.
        tSystem.tRes.sFreeWDist = sFWD
        '5.3.4:
        tSystem.tRes.sFreeWDmPrism = tSystem.tRes.sFreeWDist - tSystem.sPrismLen
    End Sub

    '========================================================================================
    Public Function CalcFWD(ByVal tLens As Lenses.LensData, ByVal sObjDist As Single, ByVal sMag As Single, _
                            ByVal sPrismLen As Single, ByVal bIsLensReversed As Boolean) As Single
        ' Subtracts a lens offset from the object distance: getOMLensHFront when the lens is
        ' normal, getOMLensHd when it is reversed. For example, 150 minus 30 gives 120. sPrismLen
        ' is accepted but not used.
        Dim sFWDCalc As Single, sFWD As Single

        sFWDCalc = sObjDist
        If Not (bIsLensReversed) Then
            sFWD = sFWDCalc - LensOM.getOMLensHFront(tLens, sMag)
        Else
            sFWD = sFWDCalc - LensOM.getOMLensHd(tLens, sMag)
        End If

        CalcFWD = sFWD
    End Function
    '----------------------------------------------------------------------------------------
#End Region
End Module
'----------------------------------------------------------------------------------------
