' Holds the catalogue of lower lenses and camera tubes and the user's choices among them, and
' turns them into list boxes, a selection grid, chart captions, field-of-view figures and
' vignetting warnings. SetupMivanexLensComps fills two catalogues, one complete and one SWIR-only,
' and LensCompsSWIRSwap points the four working arrays at one of them. Lookups by type and index
' go through those working arrays, while the _All readers and some part-code searches read the
' complete catalogue. A system is named by the code "lower/tube", and Lenses.LensGetByCode turns
' that code into the lens record every figure is computed from. Fields are compared in object
' space: sensor dimensions times the inverse magnification are checked against the lens, coax and
' tube limits, and that verdict drives both texts and cell colours. Selections, types, display
' flags and panel options live in module fields that INIMivanexSetupRead and INIMivanexSetupSave
' load and store.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Module SystemMivanex

    ''' <summary>
    ''' Chooses which camera-tube array a row index refers to: CamTubeStandard reads the standard
    ''' tubes and any other value reads the mini tubes, as in MivanexCompCamTube and NosRowCamTube.
    ''' </summary>
    Public Enum MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        CamTubeStandard = 0
        CamTubeMini = 1
    End Enum
    ''' <summary>
    ''' Chooses which lower-lens array a column index refers to: ObjectivesStandard reads the
    ''' standard objectives and any other value reads the microscope array, which can be Nothing.
    ''' </summary>
    Public Enum MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        ObjectivesStandard = 0
        ObjectivesMicroscope = 1
    End Enum
    ''' <summary>
    ''' Each value is also an index into mbDisplayData and into the label arrays of
    ''' LensComboTextItemz, and the numeric suffix of its INI key, so the values must stay 0 to 11
    ''' in this order. The A items are header lines for components. B01 to B05 are lines in the
    ''' system cells. B06 is the fallback line used when nothing else is shown.
    ''' </summary>
    Public Enum MIVANEX_SETUP_DISPLAY_DATA
        A01_PARTNOS = 0
        A02_WD = 1
        A03_EFL = 2
        A04_MAX_FOV_OBJ = 3
        A05_MAX_FOV_OBJ_COAX = 4
        B01_NA = 5
        B02_RES = 6
        B03_MAG = 7
        ''' <summary>
        ''' The two DOF flags are linked: DisplayDataTypeSet copies the B04a value into B04b, and
        ''' DisplayDataTypeGet reports B04b as False whatever is stored.
        ''' </summary>
        B04a_DOF_DIF_LIMIT = 8
        B04b_DOF_PIXEL_SIZE = 9
        B05_SENSOR_FOV_SIZE = 10
        B06_COMBO_NAME = 11
    End Enum
    ''' <summary>
    ''' SetSpecsForMivanex maps C mount to 0 and F mount to 1 for the LINO adapter setting, and does
    ''' nothing while CA0_UNDEFINED is selected.
    ''' </summary>
    Public Enum MIVANEX_SETUP_CAM_ADAPTERS
        CA0_UNDEFINED = 0
        CA1_C_MOUNT = 1
        CA2_F_MOUNT = 2
    End Enum
    ''' <summary>
    ''' One catalogue entry for a lower lens or a camera tube. szPartNos is the key that is joined
    ''' into system codes such as "lower/tube" and matched by the part-code searches. Caption,
    ''' working distance and EFL feed the list boxes and the grid headers.
    ''' </summary>
    Public Structure TempLensDataMivanexComp
        Dim szPartNos As String 'global part number for component
        Dim sMagMivanexLO As Single
        Dim szCaptionLO As String 'mivanex lens name or caption
        Dim sWD As Single
        Dim sEFL As Single
        Dim sNA As Single
    End Structure
    ''' <summary>
    ''' One complete catalogue split into its four component arrays. Two instances are kept, one
    ''' with every lens and one with the SWIR set, and LensCompsSWIRSwap copies the references of
    ''' one of them into the working arrays.
    ''' </summary>
    Public Structure TempLensDataMivanexComp_Group
        Dim tLensObjStandard() As TempLensDataMivanexComp
        Dim tLensObjMicroscope() As TempLensDataMivanexComp
        Dim tLensCamTube() As TempLensDataMivanexComp
        Dim tLensCamTubeMini() As TempLensDataMivanexComp
    End Structure
    ''' <summary>
    ''' Result of SelSysDataSensorVigLogic. Lens vignetting is tested first, so enVS_VigByCoax means
    ''' the field fits the lens limit but exceeds a positive coax limit.
    ''' </summary>
    Public Enum MivanexVignetStatus
        enVS_Clear = 0 'mivanex system not vignetted
        enVS_VigByCoax = 1 'sensor not vignetted but coax not recommended
        enVS_VigByLens = 2 'sensor vignetted by lens
    End Enum

    Private Const UNIT_COL_OFFSET As Integer = 1
    Private Const MIVANEX_LENS_NOS_OBJ_STND As Integer = 10
    Private Const MIVANEX_LENS_NOS_OBJ_LWD As Integer = 8
    Private Const MIVANEX_LENS_NOS_CAM_TUBE_STND As Integer = 5
    Private Const MIVANEX_LENS_NOS_CAM_TUBE_MINI As Integer = 6
    ''' <summary>
    ''' Number formats for the NA, resolution and magnification figures in LensComboTextItemz.
    ''' "0.0##" keeps one to three decimals, so 2 prints as 2.0 and 0.12345 as 0.123.
    ''' </summary>
    Private Const FMT_NA As String = "0.0##"
    Private Const FMT_RES As String = "0"
    Private Const FMT_MAG As String = "0.0##"
    Private Const FMT_EFL As String = "0"
    Private Const FMT_WD As String = "0"
    Private Const SHOW_DOF_UNIT As Boolean = True

    ''' <summary>
    ''' Working arrays read by MivanexCompLensLower, MivanexCompCamTube and the count functions.
    ''' LensCompsSWIRSwap assigns them from one of the two groups below. Arrays are reference types,
    ''' so these fields share the group's array objects rather than holding copies.
    ''' </summary>
    Private mtLensObjStandard() As TempLensDataMivanexComp
    Private mtLensObjMicroscope() As TempLensDataMivanexComp
    Private mtLensCamTube() As TempLensDataMivanexComp
    Private mtLensCamTubeMini() As TempLensDataMivanexComp
    ''' <summary>
    ''' Complete and SWIR-only catalogues, both filled by SetupMivanexLensComps. The _All readers
    ''' and the branch-two tube search read the complete group directly, so they are unaffected by
    ''' SWIR-only mode.
    ''' </summary>
    Private mtLens_GroupsAll As TempLensDataMivanexComp_Group
    Private mtLens_GroupsSWIR As TempLensDataMivanexComp_Group

    Dim mcolDisplayOrderToLens As New Collection
    Dim mcolDisplayOrderToCAItem As New Collection
    Dim mcolPartsSetupDlgCT As New Collection
    Dim mcolPartsSetupDlgLL As New Collection

    ''' <summary>
    ''' These defaults hold until INIMivanexSetupRead runs.
    ''' </summary>
    Private mnTypeRowCameraTube As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeStandard
    Private mnTypeColLowerLens As MIVANEX_SETUP_TYPE_COL_LENS_LOWER = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesStandard
    Private mnCameraAdapterType As MIVANEX_SETUP_CAM_ADAPTERS = MIVANEX_SETUP_CAM_ADAPTERS.CA0_UNDEFINED
    Private mnObjSizeDimType As SpecObjSizeDim = SpecObjSizeDim.enSOS_undefined
    ''' <summary>
    ''' Zoom configuration used for the grid caption, headers and cells. It has no initializer, so
    ''' it holds the enum's zero value until ConfigTypeMagSet or INIMivanexSetupRead runs.
    ''' </summary>
    Private mnConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
    ''' <summary>
    ''' Twelve flags, indexes 0 to 11, one per MIVANEX_SETUP_DISPLAY_DATA value.
    ''' </summary>
    Dim mbDisplayData(11) As Boolean
    ''' <summary>
    ''' Zero-based indexes of the selected lower-lens column and camera-tube row within the current
    ''' working arrays. The Get and Set functions below clamp them to the last entry.
    ''' </summary>
    Private mnSelectedCompCol As Integer = 0
    Private mnSelectedCompRow As Integer = 0
    ''' <summary>
    ''' Panel visibility flags. They are only stored here, exposed through their Get and Set
    ''' routines, and persisted by the INI routines.
    ''' </summary>
    Private mbShowOptions As Boolean = False
    Private mbShowSelData As Boolean = False
    Private mbShowAdvancedGrid As Boolean = False
    ''' <summary>
    ''' Step count for the camera-tube image-size allowance. Valid values run from 1 to
    ''' CTIMAGESIZE_MAX, and anything else reads back as CTIMAGESIZE_DEF.
    ''' </summary>
    Private mnCTImageSizeAllowStep As Integer
    Const CTIMAGESIZE_DEF As Integer = 3
    Const CTIMAGESIZE_MAX As Integer = 10
    ''' <summary>
    ''' Allowance per step: the default of 3 steps gives about 0.15, and the maximum of 10 steps
    ''' gives 0.5.
    ''' </summary>
    Const CTIMAGESIZE_STEP As Single = 0.05

    ''' <summary>
    ''' The getter repairs an out-of-range stored value to the default and keeps the repaired value,
    ''' so the initial 0 reads as 3. The setter ignores values outside 1 to 10, so setting 0 or 11
    ''' leaves the previous step in place.
    ''' </summary>
    Public Property CTImageSizeAllowStep() As Integer
        Get
            If mnCTImageSizeAllowStep <= 0 Or mnCTImageSizeAllowStep > CTIMAGESIZE_MAX Then
                mnCTImageSizeAllowStep = CTIMAGESIZE_DEF
            End If
            CTImageSizeAllowStep = mnCTImageSizeAllowStep
        End Get
        Set(ByVal vnStep As Integer)
            If vnStep > 0 And vnStep <= CTIMAGESIZE_MAX Then
                mnCTImageSizeAllowStep = vnStep
            End If
        End Set
    End Property
    ''' <summary>
    ''' Multiplies the step size by the validated step count, for example 0.05 * 3. Because it reads
    ''' the property rather than the field, a step that was never set still yields about 0.15, not
    ''' 0.
    ''' </summary>
    Public Function CalcMivanexCTImageSizeAllowance() As Single
        CalcMivanexCTImageSizeAllowance = CTIMAGESIZE_STEP * CTImageSizeAllowStep
    End Function
    ''' <summary>
    ''' Switch read by the vignetting logic, the image-size check and the grid labels. While it
    ''' returns False, the camera-tube image limit stays out of the object-limit comparisons, and
    ''' the [LL]/[CT] cell line and the "Max FOV" unit label are not shown.
    ''' </summary>
    Public Function UseMivanexCTImageHardSizeLimit() As Boolean
        UseMivanexCTImageHardSizeLimit = False
    End Function
    Private Function SelSysDataCTImgSizeWarn(ByVal lSystem As Long, ByVal nBranch As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Derives the largest camera-tube image size from the tube focal length and stores it in
    ''' tLens.tAfocalMivanex.sImgSzMax_CamTube. SelSysDataSensorFOVMaxCT later divides that value by
    ''' the system magnification.
    ''' </summary>
    Public Sub CalcMivanexCTImageSizeLimit(ByRef tLens As Lenses.LensData)
        Dim sEFLTube As Single = tLens.tAfocal.sEFL_tube
        Dim sCTMag As Single
        Dim sCTMagChk As Single
        Dim sSensorSizeOriginalMivanex As Single = 0
        ' Tube magnification is the tube EFL over 200: an EFL of 100 gives 0.5, and 300 gives 1.5.
        sCTMag = sEFLTube / 200
        ' Reads the magnification written at the end of the lens name as a cross-check. sCTMag is
        ' passed ByVal, so the calculated value is not changed.
        Call GetCTMagFromMivanexName(tLens.szName, sCTMag, sCTMagChk)
        ' This is an exact Single comparison, so any difference, including rounding, shows the
        ' message. The calculated magnification is still used afterwards.
        If sCTMag <> sCTMagChk Then
            MsgBox("mismatch between calc mag and mivanex name mag values", MsgBoxStyle.Information, "CalcMivanexSensorSizeLimit")
        End If
        ' The image size scales 24 by the tube magnification: 0.5 gives 12 and 1.5 gives 36. A
        ' zero magnification leaves the size at 0, which SelSysDataSensorVigLogic treats as no
        ' tube limit.
        If sCTMag <> 0 Then
            sSensorSizeOriginalMivanex = 24 * sCTMag
        End If
        ' From magnification 2 upward the size is fixed at 44 instead of scaling, so 2.0 gives 44
        ' rather than 48.
        If sCTMag >= 2 Then
            sSensorSizeOriginalMivanex = 44
        End If
        tLens.tAfocalMivanex.sImgSzMax_CamTube = sSensorSizeOriginalMivanex
    End Sub
    ''' <summary>
    ''' Takes the last space-separated word of the name, cuts it at the first lowercase x, and reads
    ''' the number before the x with Val, so a name ending in "1.5x" yields 1.5. Val gives 0 when
    ''' the word has no leading number. Any runtime error, such as a Nothing name, falls back to
    ''' sCTMag, so the caller's comparison then matches.
    ''' </summary>
    Private Sub GetCTMagFromMivanexName(ByVal szMivanexName As String, ByVal sCTMag As Single, ByRef sCTMagChk As Single)
        On Error GoTo eh
        Dim szMivanexLens As String = szMivanexName
        Dim nSize As Integer
        Dim szMag As String
        Dim aMivanexLens() As String
        Dim aMagz() As String
        aMivanexLens = szMivanexLens.Split(New Char() {" "c})
        nSize = aMivanexLens.Length
        szMag = aMivanexLens(nSize - 1).Trim()
        aMagz = szMag.Split(New Char() {"x"c})
        sCTMagChk = CSng(Val(aMagz(0)))
        Exit Sub
eh:
        sCTMagChk = sCTMag
    End Sub


    '************** vignetting data ***
    Public Function getVigFOVDrgInfo() As SystemMivanexVignet.VignetFOVData_MivanexLensTypesNums
        ' Packs the current lower-lens and camera-tube selections for the vignetting drawing. This
        ' setup view has a single tube, so branch two receives the same tube type and index as
        ' branch one.
        Dim tTypesNums As SystemMivanexVignet.VignetFOVData_MivanexLensTypesNums
        tTypesNums.nTypeLL = TypeColLensLowerGet()
        tTypesNums.nItemLL = SelCompColLLGet()
        tTypesNums.nTypeCT_Br1 = TypeRowCamTubeGet()
        tTypesNums.nItemCT_Br1 = SelCompRowCTGet()
        tTypesNums.nTypeCT_Br2 = tTypesNums.nTypeCT_Br1
        tTypesNums.nItemCT_Br2 = tTypesNums.nItemCT_Br1
        getVigFOVDrgInfo = tTypesNums
    End Function

    ''' <summary>
    ''' For one branch, works out the sensor size projected into object space and the three field
    ''' limits it is judged against, returning them through the ByRef parameters. nBranch 0 reads
    ''' the branch-one tube and any other value reads branch two. sVigMagFac places a zoom
    ''' magnification between its low end (0) and its high end (1).
    ''' </summary>
    Public Sub getFOVData(ByVal tLensTypesNums As SystemMivanexVignet.VignetFOVData_MivanexLensTypesNums, ByVal nBranch As Integer, ByVal nConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
                          ByRef sSensorHeightInObj As Single, ByRef sSensorWidthInObj As Single, ByRef sSensorDiaInObj As Single, _
                          ByRef sDiaFOVMaxLL As Single, ByRef sDiaFOVMaxLLCoax As Single, ByRef sDiaFOVMaxCT As Single, ByRef szFOVLLCoaxDesc As String, ByVal sVigMagFac As Single)

        Dim tMivanexCompCT As TempLensDataMivanexComp
        Dim tMivanexCompLL As TempLensDataMivanexComp
        Dim szPartNOLowerLens As String
        Dim szPartNOCamTube As String
        Dim szSysPartNos As String
        Dim tLensSys As Lenses.LensData
        Dim sMagSysForOutput As Single
        Dim nConfigTypeMag As Integer
        Dim sMagSysHi As Single
        Dim sMagSysInterval As Single
        Dim sMagSysLo As Single

        If nBranch = 0 Then
            tMivanexCompCT = MivanexCompCamTube(tLensTypesNums.nTypeCT_Br1, tLensTypesNums.nItemCT_Br1)
        Else
            tMivanexCompCT = MivanexCompCamTube(tLensTypesNums.nTypeCT_Br2, tLensTypesNums.nItemCT_Br2)
        End If
        szPartNOCamTube = tMivanexCompCT.szPartNos & " cam tube"

        tMivanexCompLL = MivanexCompLensLower(tLensTypesNums.nTypeLL, tLensTypesNums.nItemLL)
        szPartNOLowerLens = tMivanexCompLL.szPartNos & " obj lens"
        ' The same branch choice must pick the tube for the system code as well, or the component
        ' data and the lens record would describe different tubes.
        If nBranch = 0 Then
            szSysPartNos = LensComboPartNos(tLensTypesNums.nItemCT_Br1, tLensTypesNums.nTypeCT_Br1, tLensTypesNums.nItemLL, tLensTypesNums.nTypeLL)
        Else
            szSysPartNos = LensComboPartNos(tLensTypesNums.nItemCT_Br2, tLensTypesNums.nTypeCT_Br2, tLensTypesNums.nItemLL, tLensTypesNums.nTypeLL)
        End If
        ' The combined lens record holds the system's magnification ranges and field limits, and
        ' every figure below is read from it.
        tLensSys = Lenses.LensGetByCode(szSysPartNos)
        Select Case nConfigTypeZoom
            Case MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                ' For a fixed configuration the absolute afocal magnification is used, so a sign
                ' on that value does not flip the projected sizes.
                sMagSysForOutput = System.Math.Abs(Lenses.CalcMagAfocal(tLensSys))
                szFOVLLCoaxDesc = ""
            Case MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7, MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                ' Subtracting one turns the zoom value into the index of the per-zoom arrays in
                ' tAfocalMivanex.
                nConfigTypeMag = CInt(nConfigTypeZoom) - 1
                sMagSysLo = tLensSys.tAfocalMivanex.sMagLo(nConfigTypeMag)
                sMagSysHi = tLensSys.tAfocalMivanex.sMagHi(nConfigTypeMag)
                ' Interpolates linearly: low 1, high 7 and a factor of 0.5 give 1 + 6 * 0.5 = 4.
                ' The image-size warning passes a factor of 0, which selects the low end.
                sMagSysInterval = (sMagSysHi - sMagSysLo) * sVigMagFac
                sMagSysForOutput = sMagSysLo + sMagSysInterval
                ' The chosen zoom magnification is also stored in
                ' SystemMivanexVignet.vigUsrZoomMagVal. Only zoom configurations update it.
                SystemMivanexVignet.vigUsrZoomMagVal = sMagSysForOutput
                szFOVLLCoaxDesc = tLensSys.tAfocalMivanex.szObjSzCoaxZ(nConfigTypeMag).ToUpper
        End Select
        ' An object-space size is the sensor size times the inverse magnification: a 6 mm sensor
        ' height at 0.5x becomes 12 mm.
        Dim sMagSys As Single = 1 / sMagSysForOutput
        Call SelSysDataSensorDims(True, SpecImgSize.enSIS_a_Cust, sSensorHeightInObj, sSensorWidthInObj, sSensorDiaInObj)
        sSensorHeightInObj = sSensorHeightInObj * sMagSys
        sSensorWidthInObj = sSensorWidthInObj * sMagSys
        sSensorDiaInObj = sSensorDiaInObj * sMagSys
        ' The tube limit uses the interpolated magnification. The lens and coax limits are read
        ' straight from the record for the configuration.
        sDiaFOVMaxLL = SelSysDataSensorFOVMaxLLz(tLensSys, nConfigTypeZoom)
        sDiaFOVMaxLLCoax = SelSysDataSensorFOVMaxLLCoax(tLensSys, nConfigTypeZoom)
        sDiaFOVMaxCT = SelSysDataSensorFOVMaxCT(tLensSys, sMagSysForOutput)
    End Sub

    ''' <summary>
    ''' Refills the list from a 1-based Collection of part codes, one line per code in collection
    ''' order.
    ''' </summary>
    Public Sub SetupListBoxFromColParts(ByVal colSrc As Collection, ByRef lstBoxTrg As System.Windows.Forms.ListBox)
        Dim nPart As Integer
        Dim nRows As Integer = colSrc.Count
        With lstBoxTrg
            .Items.Clear()
            For nPart = 1 To nRows
                listAddItemWithPartDesc(colSrc.Item(nPart), lstBoxTrg)
            Next
        End With
    End Sub
    ''' <summary>
    ''' Shows the description before the code, as "description: code", and stores the item's list
    ''' position at insertion as its item data.
    ''' </summary>
    Private Sub listAddItemWithPartDesc(ByVal szPartCode As String, ByRef lstBox As System.Windows.Forms.ListBox)
        Dim szFull As String
        szFull = Mivanex_PartDesc(szPartCode) & ": " & szPartCode
        lstBox.Items.Add(New VB6.ListBoxItem(szFull, lstBox.Items.Count))
    End Sub

    ''' <summary>
    ''' Both catalogues must be built before the swap, because LensCompsSWIRSwap only reassigns
    ''' references. The last argument of SetupMivaNexLensCompsNew selects the SWIR-only build.
    ''' </summary>
    Public Sub SetupMivanexLensComps()
        'setup mivanex comps with all lenses first
        Call SystemMivanexLensComps.SetupMivaNexLensCompsNew(mtLens_GroupsAll.tLensObjStandard, mtLens_GroupsAll.tLensObjMicroscope, mtLens_GroupsAll.tLensCamTube, mtLens_GroupsAll.tLensCamTubeMini, False)
        'setup mivanex comps with Swir lenses only
        Call SystemMivanexLensComps.SetupMivaNexLensCompsNew(mtLens_GroupsSWIR.tLensObjStandard, mtLens_GroupsSWIR.tLensObjMicroscope, mtLens_GroupsSWIR.tLensCamTube, mtLens_GroupsSWIR.tLensCamTubeMini, True)
        'set current groups according to current swir mode
        Call LensCompsSWIRSwap()
    End Sub
    ''' <summary>
    ''' Call this again whenever SWIR-only mode changes. Counts and lookups then refer to the newly
    ''' chosen arrays, and the stored selections are clamped only the next time they are read or
    ''' set.
    ''' </summary>
    Public Sub LensCompsSWIRSwap()
        'set current groups according to current swir mode
        If SystemMivanexSWIR.MivanexSWIROnly Then
            mtLensObjStandard = mtLens_GroupsSWIR.tLensObjStandard
            mtLensObjMicroscope = mtLens_GroupsSWIR.tLensObjMicroscope
            mtLensCamTube = mtLens_GroupsSWIR.tLensCamTube
            mtLensCamTubeMini = mtLens_GroupsSWIR.tLensCamTubeMini
        Else
            mtLensObjStandard = mtLens_GroupsAll.tLensObjStandard
            mtLensObjMicroscope = mtLens_GroupsAll.tLensObjMicroscope
            mtLensCamTube = mtLens_GroupsAll.tLensCamTube
            mtLensCamTubeMini = mtLens_GroupsAll.tLensCamTubeMini
        End If
    End Sub

    ''' <summary>
    ''' Lists every tube of the current tube type in array order, so a list index equals the array
    ''' index. Each line holds the caption, spaces, a tab and the part number as shown to the user.
    ''' </summary>
    Public Sub UpdateListCameraTubes(ByRef lstCameraTube As System.Windows.Forms.ListBox)
        Dim nItem As Integer = 0
        Dim nRows As Integer
        Dim nCurrTubeType As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE = TypeRowCamTubeGet()
        nRows = NosRowCamTube()
        Dim szTextOut As String = ""
        Dim szPartNos As String = ""
        Dim szPartNosCustomSensor As String = ""
        Dim nIndexTo0Based As Integer
        Dim tMivanexCamTube As TempLensDataMivanexComp
        With lstCameraTube
            .Items.Clear()
            For nItem = 1 To nRows
                nIndexTo0Based = nItem - 1
                tMivanexCamTube = MivanexCompCamTube(nCurrTubeType, nIndexTo0Based)
                szPartNos = tMivanexCamTube.szPartNos 'global part no
                szPartNosCustomSensor = CustomPartNos_UIOnly(szPartNos)
                szTextOut = tMivanexCamTube.szCaptionLO & "   " & Chr(9) & szPartNosCustomSensor
                .Items.Add(New VB6.ListBoxItem(szTextOut, .Items.Count))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Lists the lower lenses of the current type with their free working distance. Entries whose
    ''' part number is Nothing are skipped. Each item's data is its list position, so after a
    ''' skipped entry the list index no longer equals the array index.
    ''' </summary>
    Public Sub UpdateListLowerLenses(ByRef lstLowerLens As System.Windows.Forms.ListBox)
        Dim nItem As Integer = 0
        Dim nRows As Integer
        Dim nCurrColLowLensType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER = TypeColLensLowerGet()
        nRows = NosColLenLower()
        Dim szTextOut As String
        Dim szPartNos As String = ""
        Dim szPartNosCustomSensor As String = ""
        Dim nIndexTo0Based As Integer
        Dim tMivanexLowerLens As TempLensDataMivanexComp

        With lstLowerLens
            .Items.Clear()
            For nItem = 1 To nRows
                nIndexTo0Based = nItem - 1
                tMivanexLowerLens = MivanexCompLensLower(nCurrColLowLensType, nIndexTo0Based)
                szPartNos = tMivanexLowerLens.szPartNos 'global part no
                If Not szPartNos Is Nothing Then
                    szPartNosCustomSensor = CustomPartNos_UIOnly(szPartNos)
                    szTextOut = tMivanexLowerLens.szCaptionLO & "   " & Chr(9) & szPartNosCustomSensor & "    FWD:" & tMivanexLowerLens.sWD & "mm"
                    .Items.Add(New VB6.ListBoxItem(szTextOut, .Items.Count))
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Reads by index from the working arrays; any type other than ObjectivesStandard reads the
    ''' microscope array. An index outside the array raises an exception, so callers keep indexes
    ''' below the count from NosColLenLower.
    ''' </summary>
    Public Function MivanexCompLensLower(ByVal nType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER, ByVal nItem As Integer) As TempLensDataMivanexComp
        If nType = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesStandard Then
            MivanexCompLensLower = mtLensObjStandard(nItem)
        Else
            MivanexCompLensLower = mtLensObjMicroscope(nItem)
        End If
    End Function
    ''' <summary>
    ''' Same as MivanexCompLensLower, but it reads the complete catalogue whether or not SWIR-only
    ''' mode is on.
    ''' </summary>
    Private Function MivanexCompLensLower_All(ByVal nType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER, ByVal nItem As Integer) As TempLensDataMivanexComp
        If nType = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesStandard Then
            MivanexCompLensLower_All = mtLens_GroupsAll.tLensObjStandard(nItem)
        Else
            MivanexCompLensLower_All = mtLens_GroupsAll.tLensObjMicroscope(nItem)
        End If
    End Function
    ''' <summary>
    ''' Finds a lower lens by part number, searching the standard objectives first and then the
    ''' microscope ones. When the working microscope array is Nothing, the complete catalogue's
    ''' microscope array is searched instead, so the returned row can index an array the working set
    ''' does not hold. For a duplicate code the standard array wins, and within an array the first
    ''' row wins.
    ''' </summary>
    Public Sub MivanexLensLowerCompRowFromPartCode(ByVal szPartNameLowerLens As String, ByRef nCompRow As Integer, ByRef nCompType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER)
        'leaves unchanged if not found
        Dim nCompRowOneType As Integer
        Dim bRes As Boolean
        bRes = MivanexLLorCTCompRowFromPartCodeOne(szPartNameLowerLens, nCompRowOneType, mtLensObjStandard)
        If bRes Then
            nCompRow = nCompRowOneType
            nCompType = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesStandard
        Else
            If Not mtLensObjMicroscope Is Nothing Then
                bRes = MivanexLLorCTCompRowFromPartCodeOne(szPartNameLowerLens, nCompRowOneType, mtLensObjMicroscope)
                If bRes Then
                    nCompRow = nCompRowOneType
                    nCompType = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope
                End If
            Else
                bRes = MivanexLLorCTCompRowFromPartCodeOne(szPartNameLowerLens, nCompRowOneType, mtLens_GroupsAll.tLensObjMicroscope)
                If bRes Then
                    nCompRow = nCompRowOneType
                    nCompType = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope
                End If
            End If
        End If
    End Sub

    Public Function MivanexCompCamTube(ByVal nType As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, ByVal nItem As Integer) As TempLensDataMivanexComp
        If nType = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeStandard Then
            MivanexCompCamTube = mtLensCamTube(nItem)
        Else
            MivanexCompCamTube = mtLensCamTubeMini(nItem)
        End If
    End Function
    Private Function MivanexCompCamTube_All(ByVal nType As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, ByVal nItem As Integer) As TempLensDataMivanexComp
        If nType = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeStandard Then
            MivanexCompCamTube_All = mtLens_GroupsAll.tLensCamTube(nItem)
        Else
            MivanexCompCamTube_All = mtLens_GroupsAll.tLensCamTubeMini(nItem)
        End If
    End Function
    Public Sub MivanexCamTubeCompRowFromPartCode(ByVal szPartNosCamTube As String, ByRef nCompRow As Integer, ByRef nCompType As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, Optional ByVal bBranchTwoAll As Boolean = False)
        'leaves unchanged if not found
        Dim nCompRowOneType As Integer = 0
        Dim bRes As Boolean
        ' Searches the current lists unless SWIR-only mode is on and bBranchTwoAll is set. In that
        ' case it searches the full lists, matching how branch 2 reads its tube through
        ' MivanexCompCamTube_All. A row found there indexes the full list, not the SWIR one.
        If Not SystemMivanexSWIR.MivanexSWIROnly Or Not bBranchTwoAll Then
            ' Standard tubes are searched before mini tubes, so a code present in both arrays
            ' resolves to the standard row.
            bRes = MivanexLLorCTCompRowFromPartCodeOne(szPartNosCamTube, nCompRowOneType, mtLensCamTube)
            If bRes Then
                nCompRow = nCompRowOneType
                nCompType = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeStandard
            Else
                bRes = MivanexLLorCTCompRowFromPartCodeOne(szPartNosCamTube, nCompRowOneType, mtLensCamTubeMini)
                If bRes Then
                    nCompRow = nCompRowOneType
                    nCompType = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeMini
                End If
            End If
        Else
            bRes = MivanexLLorCTCompRowFromPartCodeOne(szPartNosCamTube, nCompRowOneType, mtLens_GroupsAll.tLensCamTube)
            If bRes Then
                nCompRow = nCompRowOneType
                nCompType = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeStandard
            Else
                bRes = MivanexLLorCTCompRowFromPartCodeOne(szPartNosCamTube, nCompRowOneType, mtLens_GroupsAll.tLensCamTubeMini)
                If bRes Then
                    nCompRow = nCompRowOneType
                    nCompType = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeMini
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Linear scan that returns the first row whose part number equals szPartNos exactly; case and
    ''' spaces count. nCompRow is written only on a match.
    ''' </summary>
    Private Function MivanexLLorCTCompRowFromPartCodeOne(ByVal szPartNos As String, ByRef nCompRow As Integer, ByVal tLensParts() As TempLensDataMivanexComp) As Boolean
        Dim nRow As Integer
        For nRow = 0 To tLensParts.Length - 1
            If szPartNos = tLensParts(nRow).szPartNos Then
                nCompRow = nRow
                MivanexLLorCTCompRowFromPartCodeOne = True
                Exit Function
            End If
        Next
        MivanexLLorCTCompRowFromPartCodeOne = False
    End Function

    Public Function ShowHideOptionsGet() As Boolean
        ShowHideOptionsGet = mbShowOptions
    End Function
    Public Sub ShowHideOptionsSet(ByVal bShow As Boolean)
        mbShowOptions = bShow
    End Sub
    Public Function ShowAdvancedGridGet() As Boolean
        ShowAdvancedGridGet = mbShowAdvancedGrid
    End Function
    Public Sub ShowAdvancedGridSet(ByVal bShow As Boolean)
        mbShowAdvancedGrid = bShow
    End Sub
    Public Function ShowHideSelDataGet() As Boolean
        ShowHideSelDataGet = mbShowSelData
    End Function
    Public Sub ShowHideSelDataSet(ByVal bShow As Boolean)
        mbShowSelData = bShow
    End Sub

    ''' <summary>
    ''' Clamps from above only. With 10 lenses, a stored 12 reads back as 9 and is kept. Negative
    ''' values pass through unchanged, and an empty array gives -1.
    ''' </summary>
    Public Function SelCompColLLGet() As Integer 'mivanex selected lower lens
        Dim nMaxLowerLens As Integer = NosColLenLower() - 1
        If mnSelectedCompCol > nMaxLowerLens Then
            mnSelectedCompCol = nMaxLowerLens
        End If
        SelCompColLLGet = mnSelectedCompCol
    End Function
    ''' <summary>
    ''' Stores the requested column and lowers it to the last valid index, so passing 15 with 8
    ''' lenses stores 7.
    ''' </summary>
    Public Sub SelCompColLLSet(ByVal nSel As Integer) 'mivanex selected lower lens
        Dim nMaxLowerLens As Integer = NosColLenLower() - 1
        mnSelectedCompCol = nSel
        If mnSelectedCompCol > nMaxLowerLens Then
            mnSelectedCompCol = nMaxLowerLens
        End If
    End Sub
    ''' <summary>
    ''' Uses the same clamping as the lower-lens column, against the count of the current tube type.
    ''' </summary>
    Public Function SelCompRowCTGet() As Integer 'mivanex selected camera tube
        Dim nMaxCamTube As Integer = NosRowCamTube() - 1
        If mnSelectedCompRow > nMaxCamTube Then
            mnSelectedCompRow = nMaxCamTube
        End If
        SelCompRowCTGet = mnSelectedCompRow
    End Function
    Public Sub SelCompRowCTSet(ByVal nSel As Integer) 'mivanex selected camera tube
        Dim nMaxCamTube As Integer = NosRowCamTube() - 1
        mnSelectedCompRow = nSel
        If mnSelectedCompRow > nMaxCamTube Then
            mnSelectedCompRow = nMaxCamTube
        End If
    End Sub
    Public Function TypeRowCamTubeGet() As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE 'mivanex
        TypeRowCamTubeGet = mnTypeRowCameraTube
    End Function
    Public Sub TypeRowCamTubeSet(ByVal nRow As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE) 'mivanex
        mnTypeRowCameraTube = nRow
    End Sub
    Public Function TypeColLensLowerGet() As MIVANEX_SETUP_TYPE_COL_LENS_LOWER 'mivanex
        TypeColLensLowerGet = mnTypeColLowerLens
    End Function
    Public Sub TypeColLensLowerSet(ByVal nCol As MIVANEX_SETUP_TYPE_COL_LENS_LOWER) 'mivanex
        mnTypeColLowerLens = nCol
    End Sub
    ''' <summary>
    ''' Outside SWIR-only mode, microscope objectives are offered whatever the count. In SWIR-only
    ''' mode they are offered only when at least two exist, so a single entry counts as none.
    ''' </summary>
    Public Function MivanexSWIRHasLowerLensesMicro() As Boolean
        If Not SystemMivanexSWIR.MivanexSWIROnly Then
            MivanexSWIRHasLowerLensesMicro = True
        Else
            If (NosColLenLower(MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope) > 1) Then
                MivanexSWIRHasLowerLensesMicro = True
            Else
                MivanexSWIRHasLowerLensesMicro = False
            End If
        End If
    End Function
    ''' <summary>
    ''' Same rule as MivanexSWIRHasLowerLensesMicro, applied to the current lower-lens type.
    ''' </summary>
    Public Function MivanexSWIRHasLowerLenses() As Boolean
        If Not SystemMivanexSWIR.MivanexSWIROnly Then
            MivanexSWIRHasLowerLenses = True
        Else
            If (NosColLenLower() > 1) Then
                MivanexSWIRHasLowerLenses = True
            Else
                MivanexSWIRHasLowerLenses = False
            End If
        End If
    End Function
    ''' <summary>
    ''' Count for the current lower-lens type. It bounds the column selection and sets the number of
    ''' lens columns in the grid.
    ''' </summary>
    Private Function NosColLenLower() As Integer 'mivanex for current col type
        NosColLenLower = NosColLenLower(TypeColLensLowerGet())
    End Function
    ''' <summary>
    ''' A Nothing microscope array counts as 0. The standard array is read without that check.
    ''' </summary>
    Private Function NosColLenLower(ByVal nType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER) As Integer 'mivanex for nominated col type
        If nType = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesStandard Then
            NosColLenLower = mtLensObjStandard.Length
        Else
            If mtLensObjMicroscope Is Nothing Then
                NosColLenLower = 0
            Else
                NosColLenLower = mtLensObjMicroscope.Length
            End If
        End If
    End Function
    ''' <summary>
    ''' Count for the current tube type. It bounds the row selection and sets the number of grid
    ''' rows.
    ''' </summary>
    Private Function NosRowCamTube() As Integer
        NosRowCamTube = NosRowCamTube(TypeRowCamTubeGet())
    End Function
    Private Function NosRowCamTube(ByVal nType As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE) As Integer
        If nType = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeStandard Then
            NosRowCamTube = mtLensCamTube.Length
        Else
            NosRowCamTube = mtLensCamTubeMini.Length
        End If
    End Function
    ''' <summary>
    ''' An undefined dimension type is replaced by diameter and stored, so later reads and the INI
    ''' save see diameter.
    ''' </summary>
    Public Function ObjSizeDimTypeGet() As SpecObjSizeDim
        If mnObjSizeDimType = SpecObjSizeDim.enSOS_undefined Then
            mnObjSizeDimType = SpecObjSizeDim.enSOS_dia
        End If
        ObjSizeDimTypeGet = mnObjSizeDimType
    End Function
    Public Sub ObjSizeDimTypeSet(ByVal nObjSizeDimType As SpecObjSizeDim)
        mnObjSizeDimType = nObjSizeDimType
    End Sub
    Public Function CameraAdapterGet() As MIVANEX_SETUP_CAM_ADAPTERS
        CameraAdapterGet = mnCameraAdapterType
    End Function
    Public Sub CameraAdapterSet(ByVal nMivanexCAType As MIVANEX_SETUP_CAM_ADAPTERS) 'mivanex
        mnCameraAdapterType = nMivanexCAType
    End Sub
    Public Function ConfigTypeMagGet() As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        ConfigTypeMagGet = mnConfigTypeMag
    End Function
    Public Sub ConfigTypeMagSet(ByVal nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM)
        mnConfigTypeMag = nConfigTypeMag
    End Sub
    ''' <summary>
    ''' B04b_DOF_PIXEL_SIZE reads as False whatever is stored; every other item returns its stored
    ''' flag.
    ''' </summary>
    Public Function DisplayDataTypeGet(ByVal nItem As MIVANEX_SETUP_DISPLAY_DATA) As Boolean
        Select Case nItem
            Case MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE
                If False Then
                    DisplayDataTypeGet = mbDisplayData(nItem)
                Else
                    DisplayDataTypeGet = False
                End If
            Case Else
                DisplayDataTypeGet = mbDisplayData(nItem)
        End Select
    End Function
    ''' <summary>
    ''' Writes to B04b_DOF_PIXEL_SIZE itself are ignored. Setting B04a_DOF_DIF_LIMIT writes the same
    ''' value into B04b, which is the only way the stored B04b flag changes.
    ''' </summary>
    Public Sub DisplayDataTypeSet(ByVal nItem As MIVANEX_SETUP_DISPLAY_DATA, ByVal bDisplay As Boolean)
        If nItem <> MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE Then 'dof as pixel size
            mbDisplayData(nItem) = bDisplay
            If nItem = MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT Then
                mbDisplayData(MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE) = bDisplay
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' Builds the "lower/tube" code for the current selections and returns the sequence number that
    ''' Lenses.LensGetSeqNos gives for it.
    ''' </summary>
    Public Function SelSysSeqNos() As Integer
        Dim nSelCompRowCT As Integer = SelCompRowCTGet()
        Dim nCurrCT As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE = TypeRowCamTubeGet()
        Dim nSelCompColLL As Integer = SelCompColLLGet()
        Dim nCurrLL As MIVANEX_SETUP_TYPE_COL_LENS_LOWER = TypeColLensLowerGet()
        Dim nSeqNos As Integer
        Dim szComboPartNos As String
        szComboPartNos = LensComboPartNos(nSelCompRowCT, nCurrCT, nSelCompColLL, nCurrLL)
        nSeqNos = Lenses.LensGetSeqNos(szComboPartNos)
        SelSysSeqNos = nSeqNos
    End Function
    ''' <summary>
    ''' The chart number follows the configuration: fixed gives 1, zoom 7:1 gives 2, zoom 12.5:1
    ''' gives 3. ChartCaptionLowerLensCamTube adds the letter, and any other configuration gives an
    ''' empty caption.
    ''' </summary>
    Public Function ChartCaption() As String
        Dim nCT As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE = TypeRowCamTubeGet()
        Dim nLL As MIVANEX_SETUP_TYPE_COL_LENS_LOWER = TypeColLensLowerGet()
        Dim szChartNum As String = ""
        Dim szMagType As String = ""
        Select Case ConfigTypeMagGet()
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                szMagType = "Fixed Magnification"
                szChartNum = "1"
                ChartCaption = ChartCaptionLowerLensCamTube(szChartNum, szMagType, nCT, nLL)
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                szMagType = "Mivanex Zoom 7:1"
                szChartNum = "2"
                ChartCaption = ChartCaptionLowerLensCamTube(szChartNum, szMagType, nCT, nLL)
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                szMagType = "Mivanex Zoom 12.5:1"
                szChartNum = "3"
                ChartCaption = ChartCaptionLowerLensCamTube(szChartNum, szMagType, nCT, nLL)
            Case Else
                ChartCaption = ""
        End Select
    End Function
    ''' <summary>
    ''' The letter comes from the lower-lens type and the tube type: standard objectives give A or
    ''' B, other lower-lens types give C or D, and mini tubes take the second letter of each pair.
    ''' For zoom 7:1 with microscope objectives and mini tubes, the first line reads "CHART 2D"
    ''' followed by the lowercased magnification type. The doubled ampersand is how Windows Forms
    ''' controls that use mnemonics show a single one.
    ''' </summary>
    Private Function ChartCaptionLowerLensCamTube(ByVal szChartNum As String, ByVal szMagType As String, _
                                                  ByVal nTypeCamTube As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, _
                                                  ByVal nTypeLowerLens As MIVANEX_SETUP_TYPE_COL_LENS_LOWER) As String
        Dim ChartCaption As String
        ChartCaption = ""
        szMagType = szMagType.ToLower
        If nTypeLowerLens = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesStandard Then
            If nTypeCamTube = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeStandard Then
                ChartCaptionLowerLensCamTube = "CHART " + szChartNum + "A      " + szMagType + vbCrLf + "         " + "Lower Lenses && Standard Camera Tubes".ToLower()
            Else
                ChartCaptionLowerLensCamTube = "CHART " + szChartNum + "B      " + szMagType + vbCrLf + "         " + "Lower Lenses && Mini Camera Tubes".ToLower()
            End If
        Else
            If nTypeCamTube = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeStandard Then
                ChartCaptionLowerLensCamTube = "CHART " + szChartNum + "C      " + szMagType + vbCrLf + "         " + "LWD objectives && Standard Camera Tubes".ToLower()
            Else
                ChartCaptionLowerLensCamTube = "CHART " + szChartNum + "D      " + szMagType + vbCrLf + "         " + "LWD objectives && Mini Camera Tubes".ToLower()
            End If
        End If
    End Function
    ''' <summary>
    ''' Rebuilds the grid columns. Column 0 holds the row labels, and columns 1 to N hold one lower
    ''' lens each of the current type, so grid column c shows lower-lens index c - 1. Because of
    ''' that extra label column, the loop runs up to the count itself rather than count - 1.
    ''' </summary>
    Public Sub GridLensComboSetupColHeaders(ByVal grdLensCombo As System.Windows.Forms.DataGridView)
        Dim nCol As Integer
        Dim nTypeLow As MIVANEX_SETUP_TYPE_COL_LENS_LOWER = TypeColLensLowerGet()
        Dim nColLensLower As Integer = NosColLenLower()
        Dim nTypeRowCT As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE = TypeRowCamTubeGet()
        Dim nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM = ConfigTypeMagGet()
        Dim szHeader As String
        Dim szCol As String
        With grdLensCombo
            .AllowUserToAddRows = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            With .Columns
                .Clear()
                For nCol = 0 To nColLensLower
                    szCol = "grdcol" & CStr(nCol)
                    If nCol = 0 Then
                        szHeader = "Data & Units"
                    Else
                        szHeader = HeaderTextColforGrid(nTypeRowCT, nCol, nTypeLow, nConfigTypeMag)
                    End If
                    .Add(szCol, szHeader)
                    With .Item(nCol)
                        If nCol = 0 Then
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Else
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        End If
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With
                Next
                'setup column width
                .Item(0).Width = 90
            End With
            ' Freezing column 0 keeps the row labels visible while the lens columns scroll
            ' horizontally.
            .Columns.Item(0).Frozen = True
        End With
    End Sub
    ''' <summary>
    ''' Fills one row per camera tube of the current type. Cell 0 gets the unit labels, and cells 1
    ''' to N get the system text for that tube with lower lens c - 1, coloured by the vignetting
    ''' check. Run GridLensComboSetupColHeaders first, because cells are coloured in columns that
    ''' must already exist.
    ''' </summary>
    Public Sub GridLensComboSetupRowContent(ByVal grdLensCombo As System.Windows.Forms.DataGridView)
        Dim nRow As Integer
        Dim nMaxCTRows As Integer = NosRowCamTube() - 1
        Dim typeCT As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE = TypeRowCamTubeGet()
        Dim nColBackColor As Integer = 0
        Dim nColLen As Integer = NosColLenLower()
        Dim typeColLens As MIVANEX_SETUP_TYPE_COL_LENS_LOWER = TypeColLensLowerGet()
        Dim nColBackColorCode As Integer
        Dim nTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM = ConfigTypeMagGet()
        Dim szHeader As String
        ' This array is reused for every row. SetValues copies its strings into the cells, so
        ' overwriting it for the next row leaves earlier rows intact.
        Dim szRow(nColLen) As String
        Dim tCTCompData As TempLensDataMivanexComp
        Dim colorBackForRowItem As System.Drawing.Color
        With grdLensCombo.Rows
            .Clear()
            For nRow = 0 To nMaxCTRows
                ' The row is added before its cells are coloured, because grdLensCombo.Item(col,
                ' row) needs the row to exist.
                .Add()
                tCTCompData = MivanexCompCamTube(typeCT, nRow)
                szHeader = HeaderTextRowforGrid(nRow, typeCT, typeColLens, nTypeMag)
                For nColBackColor = 0 To nColLen
                    If nColBackColor = 0 Then
                        szRow(0) = LensComboTextUnits(nTypeMag)
                    Else
                        nColBackColorCode = nColBackColor - 1
                        szRow(nColBackColor) = LensComboTextforGrid(nRow, typeCT, nColBackColorCode, typeColLens, nTypeMag, colorBackForRowItem)
                        grdLensCombo.Item(nColBackColor, nRow).Style.BackColor = colorBackForRowItem
                    End If
                Next
                With .Item(nRow)
                    .HeaderCell.Value = szHeader
                    .SetValues(szRow)
                End With
            Next
        End With
    End Sub
    ''' <summary>
    ''' Colours a grid cell by the vignetting verdict for the current sensor. When the sensor FOV
    ''' item is not displayed, the result is white and colorDef is ignored. Zoom systems are judged
    ''' at their low magnification, where the object field is largest; an 11 mm key dimension at
    ''' 0.5x becomes a 22 mm field compared with the lens limits.
    ''' </summary>
    Private Function GridLensComboBackColor(ByVal tLensData As Lenses.LensData, ByVal nConfigType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, ByVal colorDef As System.Drawing.Color) As System.Drawing.Color
        Dim sDiaFOVMaxCT As Single
        Dim sDiaFOVMaxLL As Single
        Dim sDiaFOVMaxLLCoax As Single
        Dim sMagSys As Single
        Dim sInvMagSys As Single
        Dim sSensorDia As Single
        Dim sSensorHeight As Single
        Dim sSensorKeyDim As Single
        Dim sSensorKeyDimFOV As Single
        Dim sSensorWidth As Single
        Dim nMagTypeKey As Integer
        If Not DisplayDataTypeGet(MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE) Then
            GridLensComboBackColor = System.Drawing.Color.White
            Exit Function
        End If
        Call SelSysDataSensorDims(True, SpecImgSize.enSIS_a_Cust, sSensorHeight, sSensorWidth, sSensorDia)
        sSensorKeyDim = SelSysDataSensorKeyDim(sSensorHeight, sSensorWidth, sSensorDia)
        Select Case nConfigType
            Case MIVANEX_CONFIG_TYPE_ZOOM.FIXED 'Fixed Mag
                sMagSys = System.Math.Abs(Lenses.CalcMagAfocal(tLensData))
            Case MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7, MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                nMagTypeKey = CInt(nConfigType) - 1
                sMagSys = tLensData.tAfocalMivanex.sMagLo(nMagTypeKey)
        End Select
        sInvMagSys = 1.0 / sMagSys
        sDiaFOVMaxLL = SelSysDataSensorFOVMaxLLz(tLensData, nConfigType)
        sDiaFOVMaxLLCoax = SelSysDataSensorFOVMaxLLCoax(tLensData, nConfigType)
        sDiaFOVMaxCT = SelSysDataSensorFOVMaxCT(tLensData, sMagSys)
        sSensorKeyDimFOV = sSensorKeyDim * sInvMagSys
        GridLensComboBackColor = SelSysDataSensorVigChkColour(sSensorKeyDimFOV, sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT, colorDef)
    End Function
    ''' <summary>
    ''' Fills the selected-system grid. Row 0 is the overview, row 1 the current sensor, row 2 a
    ''' 5-pixel spacer, and rows 3 to 10 the eight standard sensors when bShowStandardSensors is
    ''' set. Column 0 is the row title, and columns 1 to 3 hold the fixed, zoom 7:1 and zoom 12.5:1
    ''' figures. With bFirstSetup False no rows are added, so the grid must already hold them from
    ''' an earlier first setup.
    ''' </summary>
    Public Sub GridSelSysSetupRowsContent(ByVal grdSelSystem As System.Windows.Forms.DataGridView, ByVal bFirstSetup As Boolean, _
                                          ByVal bShowStandardSensors As Boolean, _
                                          ByRef sMagCurr As Single, ByRef sFWDCurr As Single)
        Dim nRow As Integer
        Dim tLensData As Lenses.LensData
        Dim aBackColourData() As Color
        Dim aBackColourBlank() As Color
        Dim nRowRes As Integer = 1
        Dim nCol As Integer = 0
        Dim nColMax As Integer = 3
        Dim nRowSpacer As Integer
        Dim szColName As String
        Dim szOut(4, 2) As String
        ' SelSysData also fills tLensData, sMagCurr and sFWDCurr through its ByRef parameters, and
        ' the sensor rows below depend on that lens record.
        szOut = SelSysData(tLensData, sMagCurr, sFWDCurr)
        Dim aszRowContent(nColMax) As String
        Dim aszRowContentBlank(nColMax) As String
        Dim nStandardSensor As Integer
        Dim nStandardSensorNos As Integer
        Dim aStandardSensors() As SpecImgSize
        ' SelSysDataSensor writes vignetting colours into elements 1 to 3 of this array, so each
        ' sensor row's colours replace the previous row's. Element 0 keeps the light blue.
        aBackColourData = {SystemMivanexConfiguration.MIVANEX_BLUE_LITE, SystemMivanexConfiguration.MIVANEX_BLUE_LITE, _
                           SystemMivanexConfiguration.MIVANEX_BLUE_LITE, SystemMivanexConfiguration.MIVANEX_BLUE_LITE}
        aBackColourBlank = {Color.FloralWhite, Color.FloralWhite, Color.FloralWhite, Color.FloralWhite}
        With grdSelSystem
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            With .Columns
                For nCol = 0 To nColMax
                    aszRowContent(nCol) = szOut(nCol, 0)
                    ' Columns are added only when they are missing, so later calls keep the header
                    ' texts set the first time.
                    If .Count <= nCol Then
                        szColName = "colSelSys" & CStr(nCol)
                        .Add(szColName, aszRowContent(nCol))
                    End If
                Next
            End With
            With .Rows
                If bFirstSetup Then
                    .Clear()
                End If
                For nCol = 0 To nColMax
                    aszRowContent(nCol) = szOut(nCol, 1)
                Next
                GridSelSysSetupRowContent(grdSelSystem, bFirstSetup, 0, aszRowContent, aBackColourData)
                nRowRes = 1
                aszRowContent = SelSysDataSensor(True, SpecImgSize.enSIS_a_Cust, tLensData, aBackColourData)
                GridSelSysSetupRowContent(grdSelSystem, bFirstSetup, nRowRes, aszRowContent, aBackColourData)
                nRowRes = nRowRes + 1
                GridSelSysSetupRowContent(grdSelSystem, bFirstSetup, nRowRes, aszRowContentBlank, aBackColourBlank)
                nRowSpacer = nRowRes
                ' The spacer keeps its 5-pixel height because the resize loop below skips it.
                .Item(nRowRes).Height = 5
                If bShowStandardSensors Then
                    aStandardSensors = {SpecImgSize.enSIS_h_0_25, SpecImgSize.enSIS_b_0_333, SpecImgSize.enSIS_c_0_5, _
                                        SpecImgSize.enSIS_e_0_666, SpecImgSize.enSIS_f_1_0, SpecImgSize.enSIS_i_1_333, _
                                        SpecImgSize.enSIS_n_APS_C, SpecImgSize.enSIS_g_35mm}
                    nStandardSensorNos = aStandardSensors.Length - 1
                    For nStandardSensor = 0 To nStandardSensorNos
                        nRowRes = nRowRes + 1
                        aszRowContent = SelSysDataSensor(False, aStandardSensors(nStandardSensor), tLensData, aBackColourData)
                        GridSelSysSetupRowContent(grdSelSystem, bFirstSetup, nRowRes, aszRowContent, aBackColourData)
                    Next
                End If
            End With
            .ReadOnly = True
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .DefaultCellStyle.SelectionBackColor = Color.Black
            .DefaultCellStyle.SelectionForeColor = Color.White
            ' Auto-sizes rows 0 up to the last filled row, skipping the spacer row.
            For nRow = 0 To nRowRes
                If nRow <> nRowSpacer Then
                    .AutoResizeRow(nRow)
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Writes four texts and four colours into row nRow, adding a row first on a first setup. This
    ''' relies on rows being added in order, so that the new row gets index nRow. Columns 0 to 3
    ''' must exist, and both arrays need at least four elements.
    ''' </summary>
    Private Sub GridSelSysSetupRowContent(ByVal grdSelSystem As System.Windows.Forms.DataGridView, ByVal bFirstSetup As Boolean, ByRef nRow As Integer, ByVal szTextForCell() As String, ByVal backColor() As Color)
        Const MIN_COL As Integer = 0
        Const MAX_COL As Integer = 3
        Dim nCol As Integer
        With grdSelSystem.Rows
            If bFirstSetup Then
                .Add()
            End If
            With .Item(nRow)
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SetValues(szTextForCell)
            End With
            For nCol = MIN_COL To MAX_COL
                grdSelSystem.Item(nCol, nRow).Style.BackColor = backColor(nCol)
            Next
        End With
    End Sub
    ''' <summary>
    ''' Builds one sensor row. Element 0 is the title; elements 1 to 3 hold the vignetting verdict
    ''' and the object-space field for fixed, zoom 7:1 and zoom 12.5:1. A zoom cell shows the field
    ''' at low and then high magnification: a 6 by 8 mm sensor at 0.5x to 3.5x reads "12x16mm :
    ''' 1.7x2.3mm". Colours go into backColour elements 1 to 3, and element 4 of the result is left
    ''' unset.
    ''' </summary>
    Private Function SelSysDataSensor(ByVal bCurrentSensorz As Boolean, ByVal nSensor As SpecImgSize, _
                                      ByVal tLensData As Lenses.LensData, ByRef backColour() As Color) As String()
        Dim sBackWarnDisplay As Color
        Dim nConfigType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        Dim sInvMagSysLo As Single
        Dim sInvMagSysHi As Single
        Dim sInvMagZoomLo As Single
        Dim sInvMagZoomHi As Single
        Dim sSensorHeight As Single
        Dim sSensorWidth As Single
        Dim sSensorDia As Single
        Dim sSensorKeyDim As Single
        Dim sSensorKeyDimFOV As Single
        Dim sDiaFOVMaxCT As Single
        Dim sDiaFOVMaxLL As Single
        Dim sDiaFOVMaxLLCoax As Single
        Dim aszData(4) As String
        sBackWarnDisplay = SystemMivanexConfiguration.MIVANEX_BLUE_LITE
        'header and data cell for sensor
        Call SelSysDataSensorDims(bCurrentSensorz, nSensor, sSensorHeight, sSensorWidth, sSensorDia)
        sSensorKeyDim = SelSysDataSensorKeyDim(sSensorHeight, sSensorWidth, sSensorDia)
        aszData(0) = SelSysDataSensorTitle(bCurrentSensorz, nSensor, sSensorHeight, sSensorWidth)
        nConfigType = MIVANEX_CONFIG_TYPE_ZOOM.FIXED
        ' Each configuration's vignetting check uses the low-magnification field, the largest the
        ' system shows.
        Call SelSysDataSensorObjSpaceDims(tLensData, sSensorKeyDim, nConfigType, sInvMagSysLo, sInvMagSysHi, sSensorKeyDimFOV, sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT)
        aszData(1) = SelSysDataSensorVigChk(sSensorKeyDimFOV, sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT) & vbCrLf
        If Not Requirements.ReqsGetSpecImgIsLineScan Then
            aszData(1) = aszData(1) & formatLength(sSensorHeight * sInvMagSysLo, "x") & formatLength(sSensorWidth * sInvMagSysLo, "mm")
        Else
            aszData(1) = aszData(1) & formatLength(sSensorWidth * sInvMagSysLo, "mm")
        End If
        backColour(1) = SelSysDataSensorVigChkColour(sSensorKeyDimFOV, sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT, sBackWarnDisplay)

        nConfigType = MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
        Call SelSysDataSensorObjSpaceDims(tLensData, sSensorKeyDim, nConfigType, sInvMagZoomLo, sInvMagZoomHi, sSensorKeyDimFOV, sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT)
        aszData(2) = SelSysDataSensorVigChk(sSensorKeyDimFOV, sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT) & vbCrLf
        If Not Requirements.ReqsGetSpecImgIsLineScan Then
            aszData(2) = aszData(2) & formatLength(sSensorHeight * sInvMagZoomLo, "x") & formatLength(sSensorWidth * sInvMagZoomLo, "mm : ") & formatLength(sSensorHeight * sInvMagZoomHi, "x") & formatLength(sSensorWidth * sInvMagZoomHi, "mm")
        Else
            aszData(2) = aszData(2) & formatLength(sSensorWidth * sInvMagZoomLo, "mm : ") & formatLength(sSensorWidth * sInvMagZoomHi, "mm")
        End If
        backColour(2) = SelSysDataSensorVigChkColour(sSensorKeyDimFOV, sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT, sBackWarnDisplay)

        ' SWIR-only mode has no 12.5:1 figures, so that cell shows a placeholder and a fixed
        ' colour instead.
        If SystemMivanexSWIR.MivanexSWIROnly Then
            aszData(3) = ".."
            backColour(3) = Color.AliceBlue
        Else
            nConfigType = MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
            Call SelSysDataSensorObjSpaceDims(tLensData, sSensorKeyDim, nConfigType, sInvMagZoomLo, sInvMagZoomHi, sSensorKeyDimFOV, sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT)
            aszData(3) = SelSysDataSensorVigChk(sSensorKeyDimFOV, sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT) & vbCrLf
            If Not Requirements.ReqsGetSpecImgIsLineScan Then
                aszData(3) = aszData(3) & formatLength(sSensorHeight * sInvMagZoomLo, "x") & formatLength(sSensorWidth * sInvMagZoomLo, "mm : ") & formatLength(sSensorHeight * sInvMagZoomHi, "x") & formatLength(sSensorWidth * sInvMagZoomHi, "mm")
            Else
                aszData(3) = aszData(3) & formatLength(sSensorWidth * sInvMagZoomLo, "mm : ") & formatLength(sSensorWidth * sInvMagZoomHi, "mm")
            End If
            backColour(3) = SelSysDataSensorVigChkColour(sSensorKeyDimFOV, sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT, sBackWarnDisplay)
        End If
        SelSysDataSensor = aszData
    End Function
    ''' <summary>
    ''' Returns the inverse magnifications for a configuration and the three field limits. Fixed
    ''' systems use the absolute afocal magnification for both ends; zoom systems read the low and
    ''' high values from the per-zoom arrays. The key dimension is projected with the low-end
    ''' inverse, so 10 mm at 0.5x gives 20 mm, and the tube limit is divided by that same low
    ''' magnification.
    ''' </summary>
    Private Sub SelSysDataSensorObjSpaceDims(ByVal tLensData As Lenses.LensData, ByVal sSensorKeyDim As Single, ByVal nConfigZoomType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
                                             ByRef sInvMagLo As Single, ByRef sInvMagHi As Single, ByRef sSensorKeyDimFOV As Single, _
                                             ByRef sDiaFOVMaxLL As Single, ByRef sDiaFOVMaxLLCoax As Single, ByRef sDiaFOVMaxCT As Single)
        Dim nMagTypeKey As Integer = CInt(nConfigZoomType) - 1
        Dim sMagMivanexLo As Single
        If nConfigZoomType = MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
            sMagMivanexLo = System.Math.Abs(Lenses.CalcMagAfocal(tLensData))
            sInvMagLo = 1.0 / sMagMivanexLo
            sInvMagHi = sInvMagLo
        Else
            sMagMivanexLo = tLensData.tAfocalMivanex.sMagLo(nMagTypeKey)
            sInvMagLo = 1 / sMagMivanexLo
            sInvMagHi = 1 / tLensData.tAfocalMivanex.sMagHi(nMagTypeKey)
        End If
        sDiaFOVMaxLL = SelSysDataSensorFOVMaxLLz(tLensData, nConfigZoomType)
        sDiaFOVMaxLLCoax = SelSysDataSensorFOVMaxLLCoax(tLensData, nConfigZoomType)
        sDiaFOVMaxCT = SelSysDataSensorFOVMaxCT(tLensData, sMagMivanexLo)
        sSensorKeyDimFOV = sSensorKeyDim * sInvMagLo
    End Sub
    ''' <summary>
    ''' Picks the sensor dimension compared with the field limits. A line-scan spec uses the width;
    ''' otherwise ObjSizeDimTypeGet chooses diameter, height or width. A dimension type outside
    ''' those three leaves the result at 0.
    ''' </summary>
    Private Function SelSysDataSensorKeyDim(ByVal sSensorHeight As Single, ByVal sSensorWidth As Single, ByVal sSensorDia As Single) As Single
        If Not Requirements.ReqsGetSpecImgIsLineScan Then
            Select Case ObjSizeDimTypeGet()
                Case SpecObjSizeDim.enSOS_dia
                    SelSysDataSensorKeyDim = sSensorDia
                Case SpecObjSizeDim.enSOS_height
                    SelSysDataSensorKeyDim = sSensorHeight
                Case SpecObjSizeDim.enSOS_width
                    SelSysDataSensorKeyDim = sSensorWidth
            End Select
        Else
            SelSysDataSensorKeyDim = sSensorWidth
        End If
    End Function
    ''' <summary>
    ''' Builds the column-0 title of a sensor row. For the current sensor it names the standard
    ''' size, the camera from camera data, or a custom area or line sensor, followed by the size in
    ''' mm; line-scan specs show only the width. A standard-sensor row just names the size.
    ''' </summary>
    Private Function SelSysDataSensorTitle(ByVal bCurrentSensor As Boolean, ByVal nSensor As SpecImgSize, ByRef sSensorHeight As Single, ByRef sSensorWidth As Single) As String
        Dim szKeyInformation As String = ""
        If bCurrentSensor Then
            If Requirements.ReqsGetSpecImgSizeType() <> SpecImgSize.enSIS_a_Cust Then
                szKeyInformation = "FOV: " & GetNameSpecImgSize(Requirements.ReqsGetSpecImgSizeType()) & vbCrLf
                If Not Requirements.ReqsGetSpecImgIsLineScan Then
                    szKeyInformation = szKeyInformation & "sensor size: " & formatLength(sSensorHeight, "x") & formatLength(sSensorWidth, "mm")
                Else
                    szKeyInformation = szKeyInformation & "sensor width: " & formatLength(sSensorWidth, "mm")
                End If
            Else
                szKeyInformation = "FOV: "
                If Requirements.ReqsGetCD_UseCameraData Then
                    szKeyInformation = szKeyInformation & Requirements.GetCD_CameraName()
                Else
                    If Not Requirements.ReqsGetSpecImgIsLineScan Then
                        szKeyInformation = szKeyInformation & "custom sensor"
                    Else
                        szKeyInformation = szKeyInformation & "custom line sensor"
                    End If
                End If
                szKeyInformation = szKeyInformation & vbCrLf
                If Not Requirements.ReqsGetSpecImgIsLineScan Then
                    szKeyInformation = szKeyInformation & "sensor size: " & formatLength(sSensorHeight, "x") & formatLength(sSensorWidth, "mm")
                Else
                    szKeyInformation = szKeyInformation & "sensor width: " & formatLength(sSensorWidth, "mm")
                End If
            End If
            SelSysDataSensorTitle = szKeyInformation
        Else
            SelSysDataSensorTitle = "FOV for " & GetNameSpecImgSizeShort(nSensor)
        End If
    End Function

    ''' <summary>
    ''' Returns the sensor height, width and diagonal in mm. For the current sensor, a width of 0
    ''' from PrintData marks a single-dimension sensor: the two values are swapped so the width
    ''' carries that dimension and the diagonal equals it, so 20 and 0 give height 0, width 20,
    ''' diagonal 20. Otherwise the diagonal is the hypotenuse, so 6 and 8 give 10. Standard sizes
    ''' are read at index 0, 1 and 2 and each passed through Calcs.CnvHalfHeightToDispSize.
    ''' </summary>
    Private Sub SelSysDataSensorDims(ByVal bCurrentSensor As Boolean, ByVal nSensor As SpecImgSize, ByRef sSensorHeight As Single, ByRef sSensorWidth As Single, ByRef sSensorDia As Single)
        Dim sSensorHeightSide0 As Single
        Dim sSensorWidthSid0 As Single
        If bCurrentSensor Then
            Call PrintData.getSensorDims(sSensorHeightSide0, sSensorWidthSid0)
            If sSensorWidthSid0 = 0 Then
                sSensorHeight = sSensorWidthSid0
                sSensorWidth = sSensorHeightSide0
                sSensorDia = sSensorWidth
            Else
                sSensorHeight = sSensorHeightSide0
                sSensorWidth = sSensorWidthSid0
                sSensorDia = System.Math.Sqrt(sSensorHeight ^ 2 + sSensorWidth ^ 2)
            End If
        Else
            sSensorHeight = Requirements.GetSpecImgSizeStandardForDisplay(nSensor, 0)
            sSensorHeight = Calcs.CnvHalfHeightToDispSize(sSensorHeight)
            sSensorWidth = Requirements.GetSpecImgSizeStandardForDisplay(nSensor, 1)
            sSensorWidth = Calcs.CnvHalfHeightToDispSize(sSensorWidth)
            sSensorDia = Requirements.GetSpecImgSizeStandardForDisplay(nSensor, 2)
            sSensorDia = Calcs.CnvHalfHeightToDispSize(sSensorDia)
        End If
    End Sub
    ''' <summary>
    ''' Largest object field of the lower lens: sObjSz for a fixed configuration, otherwise the
    ''' per-zoom entry at the zoom value minus one.
    ''' </summary>
    Private Function SelSysDataSensorFOVMaxLLz(ByVal tLensData As Lenses.LensData, ByVal nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM) As Single
        Dim nTypeMagKeyFromPrevious As Integer = CInt(nConfigTypeMag) - 1
        If nConfigTypeMag = MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
            SelSysDataSensorFOVMaxLLz = tLensData.tAfocalMivanex.sObjSz
        Else
            SelSysDataSensorFOVMaxLLz = tLensData.tAfocalMivanex.sObjSzZ(nTypeMagKeyFromPrevious)
        End If
    End Function
    ''' <summary>
    ''' Projects the tube's image-size limit into object space, so 24 mm at 2x gives 12 mm. A
    ''' magnification of 0 returns the limit undivided instead of dividing by zero.
    ''' </summary>
    Private Function SelSysDataSensorFOVMaxCT(ByVal tLensData As Lenses.LensData, ByVal sMagMivanexSystem As Single) As Single
        If sMagMivanexSystem <> 0 Then
            SelSysDataSensorFOVMaxCT = tLensData.tAfocalMivanex.sImgSzMax_CamTube / sMagMivanexSystem
        Else
            SelSysDataSensorFOVMaxCT = tLensData.tAfocalMivanex.sImgSzMax_CamTube
        End If
    End Function
    ''' <summary>
    ''' The coax field limit is a number for a fixed configuration and a text per zoom otherwise.
    ''' "NR" in any letter case becomes 19. Any other text goes to Convert.ToSingle, which follows
    ''' the current culture's decimal separator and throws on text that is not a number.
    ''' </summary>
    Private Function SelSysDataSensorFOVMaxLLCoax(ByVal tLensData As Lenses.LensData, ByVal nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM) As Single
        Dim nMagTypeKey As Integer = CInt(nConfigTypeMag) - 1
        Dim szDiaFOVMaxLLCoax As String
        If nConfigTypeMag = MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then 'coax for fixed mag objective
            SelSysDataSensorFOVMaxLLCoax = tLensData.tAfocalMivanex.sObjSzCoaxz
        Else
            szDiaFOVMaxLLCoax = tLensData.tAfocalMivanex.szObjSzCoaxZ(nMagTypeKey).ToUpper
            If szDiaFOVMaxLLCoax = "NR" Then
                SelSysDataSensorFOVMaxLLCoax = 19
            Else
                SelSysDataSensorFOVMaxLLCoax = Convert.ToSingle(tLensData.tAfocalMivanex.szObjSzCoaxZ(nMagTypeKey))
            End If
        End If
    End Function
    ''' <summary>
    ''' Compares the projected key dimension with the limits. A value larger than the object limit
    ''' means lens vignetting, so 20 against 18 gives enVS_VigByLens. Otherwise, a value larger than
    ''' a positive coax limit means coax vignetting, so 15 against a coax limit of 12 gives
    ''' enVS_VigByCoax. Equality counts as clear, and a coax limit of 0 or less is ignored.
    ''' </summary>
    Private Function SelSysDataSensorVigLogic(ByVal sSensorKeyDimFOV As Single, ByVal sDiaFOVMaxLL As Single, ByVal sDiaFOVMaxLLCoax As Single, ByVal sDiaFOVMaxCT As Single) As MivanexVignetStatus
        Dim sDiaFOVMaxObj As Single = sDiaFOVMaxLL
        ' A camera-tube limit of 0 is ignored. While UseMivanexCTImageHardSizeLimit returns False,
        ' the lens limit is used on its own either way.
        If sDiaFOVMaxCT <> 0 Then
            If UseMivanexCTImageHardSizeLimit() Then
                sDiaFOVMaxObj = Math.Min(sDiaFOVMaxLL, sDiaFOVMaxCT)
            Else
                sDiaFOVMaxObj = sDiaFOVMaxLL
            End If
        End If
        If sSensorKeyDimFOV > sDiaFOVMaxObj Then
            SelSysDataSensorVigLogic = MivanexVignetStatus.enVS_VigByLens
        Else
            If (sDiaFOVMaxLLCoax > 0 And sSensorKeyDimFOV > sDiaFOVMaxLLCoax) Then
                SelSysDataSensorVigLogic = MivanexVignetStatus.enVS_VigByCoax
            Else
                'If mivanex not vignetted then no message
                SelSysDataSensorVigLogic = MivanexVignetStatus.enVS_Clear
            End If
        End If
    End Function
    ''' <summary>
    ''' Text form of the vignetting verdict, used in the sensor cells.
    ''' </summary>
    Private Function SelSysDataSensorVigChk(ByVal sSensorKeyDimFOV As Single, ByVal sDiaFOVMaxLL As Single, ByVal sDiaFOVMaxLLCoax As Single, ByVal sDiaFOVMaxCT As Single) As String
        Dim nVigStatus As MivanexVignetStatus = SelSysDataSensorVigLogic(sSensorKeyDimFOV, sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT)
        Select Case nVigStatus
            Case MivanexVignetStatus.enVS_VigByLens
                SelSysDataSensorVigChk = "FOV is vignetted"
            Case MivanexVignetStatus.enVS_VigByCoax
                SelSysDataSensorVigChk = "Coax FOV is vignetted"
            Case Else
                SelSysDataSensorVigChk = "FOV is unobstructed"
        End Select
    End Function
    Private Function SelSysDataSensorVigChkOld(ByVal sSensorKeyDimFOV As Single, ByVal sDiaFOVMaxLL As Single, ByVal sDiaFOVMaxLLCoax As Single, ByVal sDiaFOVMaxCT As Single) As String
    End Function
    ''' <summary>
    ''' Cell colour for the verdict. A clear system gets colorDef, so each grid keeps its own
    ''' background.
    ''' </summary>
    Private Function SelSysDataSensorVigChkColour(ByVal sSensorKeyDimFOV As Single, ByVal sDiaFOVMaxLL As Single, ByVal sDiaFOVMaxLLCoax As Single, ByVal sDiaFOVMaxCT As Single, ByVal colorDef As System.Drawing.Color) As System.Drawing.Color
        Dim nVigStatus As MivanexVignetStatus = SelSysDataSensorVigLogic(sSensorKeyDimFOV, sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT)
        Select Case nVigStatus
            Case MivanexVignetStatus.enVS_VigByLens
                SelSysDataSensorVigChkColour = Color.Salmon
            Case MivanexVignetStatus.enVS_VigByCoax
                SelSysDataSensorVigChkColour = Color.PeachPuff
            Case Else
                SelSysDataSensorVigChkColour = colorDef
        End Select
    End Function
    Private Function SelSysDataSensorVigChkColourOld(ByVal sSensorKeyDimFOV As Single, ByVal sDiaFOVMaxLL As Single, ByVal sDiaFOVMaxLLCoax As Single, ByVal sDiaFOVMaxCT As Single, ByVal colorDef As System.Drawing.Color) As System.Drawing.Color
    End Function

    ''' <summary>
    ''' Header for grid column nCol: the lower lens at index nCol - 1 plus each enabled A item on
    ''' its own line. Figures of the lens system, such as max FOV, are read from the combination
    ''' with tube row 0 of the current tube type.
    ''' </summary>
    Private Function HeaderTextColforGrid(ByVal nCompTypeRow As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, ByVal nCol As Integer, _
                                          ByVal nCompTypeCol As MIVANEX_SETUP_TYPE_COL_LENS_LOWER, _
                                          ByVal nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM) As String
        Dim nCompCol As Integer = nCol - 1
        Dim szPartNosCombo As String
        Dim tCompData As TempLensDataMivanexComp = MivanexCompLensLower(nCompTypeCol, nCompCol)
        Dim tLensData As Lenses.LensData
        Dim szCaptionText As String
        Dim nOption As MIVANEX_SETUP_DISPLAY_DATA
        szPartNosCombo = LensComboPartNos(0, nCompTypeRow, nCompCol, nCompTypeCol)
        tLensData = Lenses.LensGetByCode(szPartNosCombo)
        szCaptionText = tCompData.szCaptionLO
        ' A01 to A05 are the values below B01_NA, and this loop relies on that order.
        For nOption = MIVANEX_SETUP_DISPLAY_DATA.A01_PARTNOS To MIVANEX_SETUP_DISPLAY_DATA.B01_NA - 1
            If DisplayDataTypeGet(nOption) Then
                szCaptionText = szCaptionText & vbCrLf & HeaderTextColforGridItem(nOption, tCompData, tLensData, nConfigTypeMag)
            End If
        Next
        If nConfigTypeMag <> MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
            szCaptionText = szCaptionText & vbCrLf & "lo mag : hi mag"
        End If
        HeaderTextColforGrid = szCaptionText
    End Function
    ''' <summary>
    ''' One header line for an A item. A02 and A03 round to whole millimetres, and A04 and A05 use
    ''' formatDistance. A zoom coax text of "NR" is shown as "Coax not recommended" with no prefix;
    ''' any other zoom coax text is converted with CSng. B items give an empty string.
    ''' </summary>
    Private Function HeaderTextColforGridItem(ByVal nOption As MIVANEX_SETUP_DISPLAY_DATA, ByVal tCompData As TempLensDataMivanexComp, ByVal tLensData As Lenses.LensData, ByVal nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM) As String

        Dim szTextHeader As String = ""
        Dim szSysPartNosCustomSensor As String
        Dim szMivanexCoaxFOV As String
        Dim nMagTypeKey As Integer

        Select Case nOption
            Case MIVANEX_SETUP_DISPLAY_DATA.A01_PARTNOS
                'partnos function - custom sensor data
                szSysPartNosCustomSensor = CustomPartNos_UIOnly(tCompData.szPartNos)
                szTextHeader = szTextHeader & szSysPartNosCustomSensor
            Case MIVANEX_SETUP_DISPLAY_DATA.A02_WD
                szTextHeader = szTextHeader & "WD: " & Format(tCompData.sWD, "0") & "mm"
            Case MIVANEX_SETUP_DISPLAY_DATA.A03_EFL
                szTextHeader = szTextHeader & "EFL: " & Format(tCompData.sEFL, "0") & "mm"
            Case MIVANEX_SETUP_DISPLAY_DATA.A04_MAX_FOV_OBJ
                If nConfigTypeMag = MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
                    szTextHeader = szTextHeader & formatDistance("Max FOV: ", tLensData.tAfocalMivanex.sObjSz)
                Else
                    nMagTypeKey = CInt(nConfigTypeMag) - 1
                    szTextHeader = szTextHeader & formatDistance("Max FOV: ", tLensData.tAfocalMivanex.sObjSzZ(nMagTypeKey))
                End If
            Case MIVANEX_SETUP_DISPLAY_DATA.A05_MAX_FOV_OBJ_COAX
                If nConfigTypeMag = MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
                    szTextHeader = szTextHeader & formatDistance("Max Coax FOV: ", tLensData.tAfocalMivanex.sObjSzCoaxz)
                Else
                    nMagTypeKey = CInt(nConfigTypeMag) - 1
                    szMivanexCoaxFOV = tLensData.tAfocalMivanex.szObjSzCoaxZ(nMagTypeKey).ToUpper.Trim()
                    If szMivanexCoaxFOV = "NR" Then
                        szMivanexCoaxFOV = szMivanexCoaxFOV.Replace("NR", "Coax not recommended")
                        szTextHeader = szTextHeader & szMivanexCoaxFOV
                    Else
                        szTextHeader = szTextHeader & formatDistance("Max Coax FOV: ", CSng(tLensData.tAfocalMivanex.szObjSzCoaxZ(nMagTypeKey)))
                    End If
                End If
        End Select
        HeaderTextColforGridItem = szTextHeader
    End Function
    ''' <summary>
    ''' Row header for a camera tube: the caption, plus the part number, EFL and the tube's max
    ''' image size when those items are enabled. The A02 and A05 cases add nothing for tubes.
    ''' </summary>
    Private Function HeaderTextRowforGrid(ByVal nRow As Integer, ByVal nCompTypeRow As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, _
                                          ByVal nCompTypeCol As MIVANEX_SETUP_TYPE_COL_LENS_LOWER, _
                                          ByVal nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM) As String
        Dim nCompRow As Integer = nRow
        Dim szPartNosCombo As String
        Dim tCompData As TempLensDataMivanexComp = MivanexCompCamTube(nCompTypeRow, nCompRow)
        Dim tLensData As Lenses.LensData
        Dim szCaption As String
        Dim nOption As MIVANEX_SETUP_DISPLAY_DATA
        Dim szSysPartNosCustomSensor As String
        ' The tube's data is read with the first lower lens, as HeaderTextColforGrid reads each lens with the first tube.
        szPartNosCombo = LensComboPartNos(nRow, nCompTypeRow, 0, nCompTypeCol)
        tLensData = Lenses.LensGetByCode(szPartNosCombo)
        szCaption = tCompData.szCaptionLO
        For nOption = MIVANEX_SETUP_DISPLAY_DATA.A01_PARTNOS To MIVANEX_SETUP_DISPLAY_DATA.B01_NA - 1
            If DisplayDataTypeGet(nOption) Then
                Select Case nOption
                    Case MIVANEX_SETUP_DISPLAY_DATA.A01_PARTNOS
                        'partnos function
                        szSysPartNosCustomSensor = CustomPartNos_UIOnly(tCompData.szPartNos)
                        szCaption = szCaption & vbCrLf & szSysPartNosCustomSensor
                    Case MIVANEX_SETUP_DISPLAY_DATA.A02_WD
                        'wd not in camera tube
                    Case MIVANEX_SETUP_DISPLAY_DATA.A03_EFL
                        szCaption = szCaption & vbCrLf & "EFL: " & Format(tCompData.sEFL, "0") & "mm"
                    Case MIVANEX_SETUP_DISPLAY_DATA.A04_MAX_FOV_OBJ
                        szCaption = szCaption & vbCrLf & formatDistance("Max Img: ", tLensData.tAfocalMivanex.sImgSzMax_CamTube)
                    Case MIVANEX_SETUP_DISPLAY_DATA.A05_MAX_FOV_OBJ_COAX
                        'max fov for coax for camera tube
                End Select
            End If
        Next
        HeaderTextRowforGrid = szCaption
    End Function
    ''' <summary>
    ''' Whole millimetres from 10 upward, otherwise one to three decimals: 12.4 gives "12mm", 2.5
    ''' gives "2.5mm" and 0.1234 gives "0.123mm", each after the prefix.
    ''' </summary>
    Private Function formatDistance(ByVal szPrefix As String, ByVal sValue As Single) As String
        Dim s0 As String
        Dim szOut As String
        szOut = szPrefix
        If sValue >= 10 Then
            s0 = "0mm"
        Else
            s0 = "0.0##mm"
        End If
        szOut = szOut & Format(sValue, s0)
        formatDistance = szOut
    End Function
    ''' <summary>
    ''' Whole numbers from 10 upward and one decimal below that, so 16 gives "16" and 2.2857 gives
    ''' "2.3"; the postfix is appended exactly as given.
    ''' </summary>
    Private Function formatLength(ByVal sValue As Single, ByVal szPostFix As String) As String
        Dim s0 As String
        Dim szOut As String = ""
        If sValue >= 10 Then
            s0 = "0"
        Else
            s0 = "0.0"
        End If
        szOut = szOut & Format(sValue, s0) & szPostFix
        formatLength = szOut
    End Function
    ''' <summary>
    ''' Cell text and colour for tube row nRow and lower-lens index nComp; the grid passes its
    ''' column minus one as nComp. A clear system is coloured white.
    ''' </summary>
    Private Function LensComboTextforGrid(ByVal nRow As Integer, ByVal nCompTypeRow As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, _
                                          ByVal nComp As Integer, ByVal nCompTypeCol As MIVANEX_SETUP_TYPE_COL_LENS_LOWER, _
                                          ByVal nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
                                          ByRef backColor As System.Drawing.Color) As String
        Dim szPartNoCombo As String = LensComboPartNos(nRow, nCompTypeRow, nComp, nCompTypeCol)
        Dim tCompData As TempLensDataMivanexComp
        Dim tLensData As Lenses.LensData
        Dim szComboText As String
        tCompData = MivanexCompLensLower(nCompTypeCol, nComp)
        tLensData = Lenses.LensGetByCode(szPartNoCombo)
        szComboText = LensComboText(tCompData, tLensData, nConfigTypeMag, False)
        backColor = GridLensComboBackColor(tLensData, nConfigTypeMag, Color.White)
        LensComboTextforGrid = szComboText
    End Function
    ''' <summary>
    ''' Builds four texts for the configurator: the overview and the configuration figures for
    ''' branch one, then the same two for branch two. Both branches share the lower lens and differ
    ''' in tube and zoom type. The warning arrays are written at branch indexes 0 and 1, so the text
    ''' arrays need two elements and the colour arrays at least two by two.
    ''' </summary>
    Public Function SelSysData_Configuratorz(ByVal lSystem As Long, ByRef szTextVigWarn() As String, ByRef lColorVigWarn(,) As Color, _
                                             ByRef szTextImgWarn() As String, ByRef lColorImgWarn(,) As Color) As String()
        Dim colorBackBranch1 As Color
        Dim nConfigLighting As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING
        Dim nItemCT1 As Integer
        Dim nTypeCT1 As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nItemCT2 As Integer
        Dim nTypeCT2 As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nItemLL As Integer
        Dim nTypeLL As MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Dim nConfigZoom1 As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        Dim nConfigZoom2 As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        Dim szPartNosCT1 As String
        Dim szPartNosCT2 As String
        Dim szSysPartNosB1 As String
        Dim szSysPartNosB2 As String
        Dim aszOut(3) As String
        ' The zoom type of each branch comes from the configurator, not from this module's
        ' ConfigTypeMagGet.
        nConfigZoom1 = SystemMivanexConfiguration.ConfigTypeZoom(0)
        nConfigZoom2 = SystemMivanexConfiguration.ConfigTypeZoom(1)
        nConfigLighting = SystemMivanexConfiguration.ConfigTypeLighting
        Dim szPartNosLL As String = ""
        szPartNosCT1 = ""
        szPartNosCT2 = ""
        Call SystemMivanexConfiguration.GetCurrSysItems(szPartNosLL, nItemLL, nTypeLL, szPartNosCT1, nItemCT1, nTypeCT1, szPartNosCT2, nItemCT2, nTypeCT2)
        ' Part numbers from GetCurrSysItems are joined in lower/tube order, and both branch codes
        ' share the lower lens.
        szSysPartNosB1 = LensComboPartNos(szPartNosLL, szPartNosCT1)
        szSysPartNosB2 = LensComboPartNos(szPartNosLL, szPartNosCT2)
        Dim szSysLensLower As String
        Dim szSysCamTube As String
        Dim tCompCT As TempLensDataMivanexComp
        Dim tCompLL As TempLensDataMivanexComp
        Dim tLensData(1) As Lenses.LensData
        tLensData(0) = Lenses.LensGetByCode(szSysPartNosB1)
        tLensData(1) = Lenses.LensGetByCode(szSysPartNosB2)

        'branch one
        szSysCamTube = szPartNosCT1 & " cam tube"
        szSysLensLower = szPartNosLL & " obj lens"
        tCompLL = MivanexCompLensLower(nTypeLL, nItemLL)
        tCompCT = MivanexCompCamTube(nTypeCT1, nItemCT1)
        aszOut(0) = "Branch 1 Overview".ToUpper & vbCrLf & tCompLL.szCaptionLO & ": " & CustomPartNos_UIOnly(tCompLL.szPartNos) & vbCrLf & _
                    tCompCT.szCaptionLO & ": " & CustomPartNos_UIOnly(tCompCT.szPartNos) & vbCrLf & vbCrLf & _
                    LensComboTextItemz(tLensData(0), MIVANEX_SETUP_DISPLAY_DATA.B03_MAG, nConfigZoom1, True, True).ToUpper.Replace(":", "") & vbCrLf & _
                    HeaderTextColforGridItem(MIVANEX_SETUP_DISPLAY_DATA.A02_WD, tCompLL, tLensData(0), nConfigZoom1)
        Select Case nConfigZoom1
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                aszOut(1) = "Fixed Mag Config".ToUpper & vbCrLf & LensComboText(tCompLL, tLensData(0), nConfigZoom1, True)
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                aszOut(1) = "Zoom 7 to 1".ToUpper & vbCrLf & LensComboText(tCompLL, tLensData(0), nConfigZoom1, True)
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                aszOut(1) = "Zoom 12.5 to 1".ToUpper & vbCrLf & LensComboText(tCompLL, tLensData(0), nConfigZoom1, True)
        End Select
        colorBackBranch1 = GridLensComboBackColor(tLensData(0), nConfigZoom1, Color.BlanchedAlmond)
        SelSysData_ConfiguratorVigWarnOneBranch(tLensData(0), 0, nConfigZoom1, nConfigLighting, szTextVigWarn, lColorVigWarn)
        ' The image-size check takes its components from
        ' SystemMivanexConfiguration.getVigFOVDrgInfo(lSystem), not from the codes built above.
        SelSysData_ConfiguratorImgSizeWarnOneBranch(lSystem, 0, nConfigZoom1, nConfigLighting, szTextImgWarn, lColorImgWarn)

        'branch two
        szSysCamTube = szPartNosCT2 & " cam tube"
        szSysLensLower = szPartNosLL & " obj lens"
        ' Branch 2 reads its tube from the full lists even in SWIR-only mode, matching
        ' MivanexCamTubeCompRowFromPartCode with bBranchTwoAll. The lower lens and the branch-1 tube
        ' come from the current lists.
        tCompCT = MivanexCompCamTube_All(nTypeCT2, nItemCT2)
        aszOut(2) = "Branch 2 Overview".ToUpper & vbCrLf & tCompLL.szCaptionLO & ": " & CustomPartNos_UIOnly(tCompLL.szPartNos) & vbCrLf & _
                    tCompCT.szCaptionLO & ": " & CustomPartNos_UIOnly(tCompCT.szPartNos) & vbCrLf & vbCrLf & _
                    LensComboTextItemz(tLensData(1), MIVANEX_SETUP_DISPLAY_DATA.B03_MAG, nConfigZoom2, True, True).ToUpper.Replace(":", "") & vbCrLf & _
                    HeaderTextColforGridItem(MIVANEX_SETUP_DISPLAY_DATA.A02_WD, tCompLL, tLensData(1), nConfigZoom2)
        Select Case nConfigZoom2
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                aszOut(3) = "Fixed Mag Config".ToUpper & vbCrLf & LensComboText(tCompLL, tLensData(1), nConfigZoom2, True)
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                aszOut(3) = "Zoom 7 to 1".ToUpper & vbCrLf & LensComboText(tCompLL, tLensData(1), nConfigZoom2, True)
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                aszOut(3) = "Zoom 12.5 to 1".ToUpper & vbCrLf & LensComboText(tCompLL, tLensData(1), nConfigZoom2, True)
        End Select
        SelSysData_ConfiguratorVigWarnOneBranch(tLensData(1), 1, nConfigZoom2, nConfigLighting, szTextVigWarn, lColorVigWarn)
        SelSysData_ConfiguratorImgSizeWarnOneBranch(lSystem, 1, nConfigZoom2, nConfigLighting, szTextImgWarn, lColorImgWarn)
        SelSysData_Configuratorz = aszOut
    End Function
    ''' <summary>
    ''' Overload for callers that need only the texts. The colours go into a local 2 by 2 array,
    ''' which is then discarded.
    ''' </summary>
    Public Function SelSysData_ConfiguratorVigWarn(ByRef szTextVigWarn() As String, ByVal bCleanUpText As Boolean) As MivanexVignetStatus()
        Dim lColorVigWarn(1, 1) As Color
        SelSysData_ConfiguratorVigWarn = SelSysData_ConfiguratorVigWarn(szTextVigWarn, lColorVigWarn, bCleanUpText)
    End Function
    ''' <summary>
    ''' Recomputes the vignetting verdicts of both branches for the current configurator system and
    ''' returns them as a two-element array, filling the texts and colours on the way. szTextVigWarn
    ''' must hold at least two elements.
    ''' </summary>
    Public Function SelSysData_ConfiguratorVigWarn(ByRef szTextVigWarn() As String, ByRef lColorVigWarn(,) As Color, ByVal bCleanUpText As Boolean) As MivanexVignetStatus()
        Dim nConfigLighting As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING
        Dim nItemCT1 As Integer
        Dim nTypeCT1 As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nItemCT2 As Integer
        Dim nTypeCT2 As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nItemLL As Integer
        Dim nTypeLL As MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Dim aVigStatus(1) As MivanexVignetStatus
        nConfigLighting = SystemMivanexConfiguration.ConfigTypeLighting
        Dim nConfigZoom1 As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM = SystemMivanexConfiguration.ConfigTypeZoom(0)
        Dim nConfigZoom2 As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM = SystemMivanexConfiguration.ConfigTypeZoom(1)
        Dim szPartNosCT1 As String
        Dim szPartNosCT2 As String
        Dim szSysPartNosB1 As String
        Dim szSysPartNosB2 As String
        Dim szPartNosLL As String = ""
        szPartNosCT1 = ""
        szPartNosCT2 = ""
        Call SystemMivanexConfiguration.GetCurrSysItems(szPartNosLL, nItemLL, nTypeLL, szPartNosCT1, nItemCT1, nTypeCT1, szPartNosCT2, nItemCT2, nTypeCT2)
        szSysPartNosB1 = LensComboPartNos(szPartNosLL, szPartNosCT1)
        szSysPartNosB2 = LensComboPartNos(szPartNosLL, szPartNosCT2)
        Dim tLensData(1) As Lenses.LensData
        tLensData(0) = Lenses.LensGetByCode(szSysPartNosB1)
        tLensData(1) = Lenses.LensGetByCode(szSysPartNosB2)
        aVigStatus(0) = SelSysData_ConfiguratorVigWarnOneBranch(tLensData(0), 0, nConfigZoom1, nConfigLighting, szTextVigWarn, lColorVigWarn)
        aVigStatus(1) = SelSysData_ConfiguratorVigWarnOneBranch(tLensData(1), 1, nConfigZoom2, nConfigLighting, szTextVigWarn, lColorVigWarn)
        If bCleanUpText Then
            Dim nBranch As Integer
            For nBranch = 0 To 1
                ' Removes the ":-)" and ":-(" markers from both branch texts.
                szTextVigWarn(nBranch) = szTextVigWarn(nBranch).Replace(":-)", "").Replace(":-(", "")
            Next
        End If
        SelSysData_ConfiguratorVigWarn = aVigStatus
    End Function
    ''' <summary>
    ''' Judges one branch at the low end of its magnification range and writes its text and a pair
    ''' of colours into that branch's row. Lens vignetting is flagged in red. Coax vignetting is
    ''' flagged only under coax or coax-plus-ring lighting; otherwise the text stays "NOT vignetted"
    ''' while the returned status is still enVS_VigByCoax.
    ''' </summary>
    Private Function SelSysData_ConfiguratorVigWarnOneBranch(ByVal tLensData As Lenses.LensData, ByVal nBranch As Integer, _
                                                             ByVal nConfigZoomType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
                                                             ByVal nConfigLightingType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING, _
                                                             ByRef szTextVigWarn() As String, ByRef lColorVigWarn(,) As Color) As MivanexVignetStatus
        Dim nVigStatus As MivanexVignetStatus
        Dim sDiaFOVMaxCT As Single
        Dim sDiaFOVMaxLL As Single
        Dim sDiaFOVMaxLLCoax As Single
        Dim sInvMagLo As Single
        Dim sInvMagHi As Single
        Dim sSensorDia As Single
        Dim sSensorHeight As Single
        Dim sSensorKeyDim As Single
        Dim sSensorKeyDimFOV As Single
        Dim sSensorWidth As Single
        Call SelSysDataSensorDims(True, SpecImgSize.enSIS_a_Cust, sSensorHeight, sSensorWidth, sSensorDia)
        sSensorKeyDim = SelSysDataSensorKeyDim(sSensorHeight, sSensorWidth, sSensorDia)
        Call SelSysDataSensorObjSpaceDims(tLensData, sSensorKeyDim, nConfigZoomType, sInvMagLo, sInvMagHi, sSensorKeyDimFOV, sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT)
        nVigStatus = SelSysDataSensorVigLogic(sSensorKeyDimFOV, sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT)
        szTextVigWarn(nBranch) = "Sensor is NOT vignetted"
        lColorVigWarn(nBranch, 0) = Color.Green
        lColorVigWarn(nBranch, 1) = Color.Transparent
        Select Case nVigStatus
            Case MivanexVignetStatus.enVS_VigByLens
                szTextVigWarn(nBranch) = "Sensor is vignetted"
                lColorVigWarn(nBranch, 0) = Color.AliceBlue
                lColorVigWarn(nBranch, 1) = Color.Red
            Case MivanexVignetStatus.enVS_VigByCoax
                ' This lighting test reads SystemMivanexConfiguration.ConfigTypeLighting directly
                ' rather than nConfigLightingType.
                If SystemMivanexConfiguration.ConfigTypeLighting = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX Or _
                   SystemMivanexConfiguration.ConfigTypeLighting = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT Then
                    szTextVigWarn(nBranch) = "Sensor is vignetted by Coax"
                    lColorVigWarn(nBranch, 0) = Color.AliceBlue
                    lColorVigWarn(nBranch, 1) = Color.Red
                End If
        End Select
        SelSysData_ConfiguratorVigWarnOneBranch = nVigStatus
    End Function
    ''' <summary>
    ''' Compares the sensor with the tube's image circle for one branch. Under coax lighting the
    ''' coax limit is the object limit; otherwise the lens limit is. Text is written only when that
    ''' limit exceeds both the sensor diagonal in object space and the image circle. With a 20 mm
    ''' limit, a 10 mm diagonal and a 15 mm circle, a key dimension of 16 gives the orange "Sensor
    ''' Size &gt; Image Circle Dia", and 12 gives the green "&lt;=" text. In every other case the
    ''' text stays empty.
    ''' </summary>
    Private Sub SelSysData_ConfiguratorImgSizeWarnOneBranch(ByVal lSystem As Long, ByVal nBranch As Integer, _
                                                            ByVal nConfigZoomType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
                                                            ByVal nConfigLightingType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING, _
                                                            ByRef szTextImgSizeWarn() As String, ByRef lColorImgSizeWarn(,) As Color)
        Dim bCoax As Boolean
        Dim sImgCircleDia As Single
        Dim sDiaFOVMaxCT As Single
        Dim sDiaFOVMaxLL As Single
        Dim sDiaFOVMaxLLCoax As Single
        Dim sDiaFOVMaxObj As Single
        Dim sSensorDiaInObj As Single
        Dim sSensorHeightInObj As Single
        Dim sSensorKeyDimInObj As Single
        Dim sSensorWidthInObj As Single
        Dim szFOVLLCoaxDesc As String
        ' Lens types and items come from SystemMivanexConfiguration.getVigFOVDrgInfo for lSystem,
        ' not from this module's getVigFOVDrgInfo.
        Dim tLensTypesNums As SystemMivanexVignet.VignetFOVData_MivanexLensTypesNums = SystemMivanexConfiguration.getVigFOVDrgInfo(lSystem)
        Select Case nConfigLightingType
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX, SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                bCoax = True
            Case Else
                bCoax = False
        End Select
        sSensorHeightInObj = 0
        sSensorWidthInObj = 0
        sSensorDiaInObj = 0
        szFOVLLCoaxDesc = ""
        ' A factor of 0 puts zoom systems at their low magnification. For zoom configurations
        ' getFOVData also writes SystemMivanexVignet.vigUsrZoomMagVal, so this check overwrites
        ' that value with the low magnification.
        getFOVData(tLensTypesNums, nBranch, nConfigZoomType, sSensorHeightInObj, sSensorWidthInObj, sSensorDiaInObj, _
                   sDiaFOVMaxLL, sDiaFOVMaxLLCoax, sDiaFOVMaxCT, szFOVLLCoaxDesc, 0)
        sSensorKeyDimInObj = SelSysDataSensorKeyDim(sSensorHeightInObj, sSensorWidthInObj, sSensorDiaInObj)
        If Not bCoax Then
            sDiaFOVMaxObj = sDiaFOVMaxLL
        Else
            sDiaFOVMaxObj = sDiaFOVMaxLLCoax
        End If
        If UseMivanexCTImageHardSizeLimit() Then
            sDiaFOVMaxObj = Math.Min(sDiaFOVMaxObj, sDiaFOVMaxCT)
        Else
            sDiaFOVMaxObj = sDiaFOVMaxObj
        End If
        ' The image circle is the tube limit projected into object space.
        sImgCircleDia = sDiaFOVMaxCT
        szTextImgSizeWarn(nBranch) = ""
        lColorImgSizeWarn(nBranch, 0) = Color.Black
        lColorImgSizeWarn(nBranch, 1) = Color.Transparent
        If sDiaFOVMaxObj > sSensorDiaInObj Then
            If sDiaFOVMaxObj > sImgCircleDia Then
                If sSensorKeyDimInObj > sImgCircleDia Then
                    szTextImgSizeWarn(nBranch) = "Sensor Size > Image Circle Dia"
                    lColorImgSizeWarn(nBranch, 0) = Color.AliceBlue
                    lColorImgSizeWarn(nBranch, 1) = Color.Orange
                Else
                    szTextImgSizeWarn(nBranch) = "Sensor Size <= Image Circle Dia"
                    lColorImgSizeWarn(nBranch, 0) = Color.Green
                End If
            End If
        End If
    End Sub
    'grid
    Public Sub SelSysDataConfigFOV(ByRef szDataFovs(,) As String, ByRef backColorForFOVs(,) As Color)
        ' Fills the FOV tables for both configurator branches. Row 0 is the current sensor, and
        ' rows 1 to 8 are the standard sensors in SelSysDataConfigFOV_SensorList order. Columns 0
        ' and 1 hold branch one's title and figures, and column 2 holds branch two's figures, each
        ' branch at its own zoom type.
        Dim nItemCT1 As Integer
        Dim nTypeCT1 As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nItemCT2 As Integer
        Dim nTypeCT2 As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nItemLL As Integer
        Dim nTypeLL As MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Dim aBackColourData() As Color
        Dim nBranch As Integer
        Dim nSensor As Integer
        Dim nSensorMax As Integer
        Dim nConfigZoomType1 As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM = SystemMivanexConfiguration.ConfigTypeZoom(0)
        Dim nConfigZoomType2 As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM = SystemMivanexConfiguration.ConfigTypeZoom(1)
        Dim aFOVSensor() As SpecImgSize
        Dim szPartNosCT1 As String
        Dim szPartNosCT2 As String
        Dim szSysPartNosB1 As String
        Dim szSysPartNosB2 As String
        Dim szPartNosLL As String = ""
        szPartNosCT1 = ""
        szPartNosCT2 = ""
        Call SystemMivanexConfiguration.GetCurrSysItems(szPartNosLL, nItemLL, nTypeLL, szPartNosCT1, nItemCT1, nTypeCT1, szPartNosCT2, nItemCT2, nTypeCT2)
        szSysPartNosB1 = LensComboPartNos(szPartNosLL, szPartNosCT1)
        szSysPartNosB2 = LensComboPartNos(szPartNosLL, szPartNosCT2)
        Dim tLensData(2) As Lenses.LensData
        tLensData(0) = Lenses.LensGetByCode(szSysPartNosB1)
        tLensData(1) = Lenses.LensGetByCode(szSysPartNosB2)
        aBackColourData = {SystemMivanexConfiguration.MIVANEX_BLUE_LITE, SystemMivanexConfiguration.MIVANEX_BLUE_LITE, _
                           SystemMivanexConfiguration.MIVANEX_BLUE_LITE, SystemMivanexConfiguration.MIVANEX_BLUE_LITE}
        Dim nColMin As Integer = 0
        Dim nColMax As Integer = 3
        Dim szTextForCell(nColMax) As String
        aFOVSensor = SelSysDataConfigFOV_SensorList()
        'full frame 35mm sensor is the last one in standard size array
        nSensorMax = aFOVSensor.Length - 1
        ' ReDim discards any earlier contents; the tables span rows 0 to the sensor count and
        ' columns 0 to 4.
        ReDim szDataFovs(nSensorMax + 1, 4)
        ReDim backColorForFOVs(nSensorMax + 1, 4)
        For nBranch = 0 To 1
            szTextForCell = SelSysDataSensor(True, SpecImgSize.enSIS_a_Cust, tLensData(nBranch), aBackColourData)
            SelSysDataConfigCopy(nBranch, 0, szTextForCell, szDataFovs, aBackColourData, backColorForFOVs)
            For nSensor = 0 To nSensorMax
                szTextForCell = SelSysDataSensor(False, aFOVSensor(nSensor), tLensData(nBranch), aBackColourData)
                SelSysDataConfigCopy(nBranch, nSensor + 1, szTextForCell, szDataFovs, aBackColourData, backColorForFOVs)
            Next
        Next
    End Sub
    ''' <summary>
    ''' The eight standard sizes shown, the same list GridSelSysSetupRowsContent uses.
    ''' </summary>
    Private Function SelSysDataConfigFOV_SensorList() As SpecImgSize()
        Dim aImgFovStandSSize() As SpecImgSize = {SpecImgSize.enSIS_h_0_25, SpecImgSize.enSIS_b_0_333, SpecImgSize.enSIS_c_0_5, SpecImgSize.enSIS_e_0_666, SpecImgSize.enSIS_f_1_0, SpecImgSize.enSIS_i_1_333, SpecImgSize.enSIS_n_APS_C, SpecImgSize.enSIS_g_35mm}
        SelSysDataConfigFOV_SensorList = aImgFovStandSSize
    End Function
    'grid
    Private Sub SelSysDataConfigCopy(ByVal nBranch As Integer, ByVal nSensor As Integer, ByVal szTextForCell() As String, ByRef szData(,) As String, _
                                     ByVal backColorForCell() As System.Drawing.Color, ByRef backColorForFOVs(,) As System.Drawing.Color)
        Dim nCol As Integer = nBranch * 2
        ' Adding one maps the zoom type onto the SelSysDataSensor columns, which hold fixed, 7:1
        ' and 12.5:1 in columns 1 to 3. The offset relies on the zoom values following that order
        ' from 0.
        Dim nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM = SystemMivanexConfiguration.ConfigTypeZoom(nBranch) + 1
        ' Branch one owns the title column and column 1; branch two fills column 2 and clears
        ' column 3.
        If nBranch = 0 Then
            'sensor name in first cell
            szData(nSensor, 0) = szTextForCell(0) & vbCrLf
            'start new header
            If nSensor > 0 Then
                szData(nSensor, 0) = szData(nSensor, 0) & vbCrLf
            End If
            backColorForFOVs(nSensor, 0) = backColorForCell(0)
            szData(nSensor, 1) = szTextForCell(nConfigTypeMag) & vbCrLf
            backColorForFOVs(nSensor, 1) = backColorForCell(nConfigTypeMag)
        Else
            szData(nSensor, 2) = szTextForCell(nConfigTypeMag) & vbCrLf
            backColorForFOVs(nSensor, 2) = backColorForCell(nConfigTypeMag)
            szData(nSensor, 3) = ""
        End If
    End Sub
    ''' <summary>
    ''' Builds the texts for the selected-system grid from the current setup selections. Row 0 is
    ''' the overview and rows 1 to 3 are fixed, zoom 7:1 and zoom 12.5:1, with the header in column
    ''' 0 and the figures in column 1. It also returns the lens record, the working distance and the
    ''' afocal magnification; unlike the displayed values, that magnification keeps its sign. Row 4
    ''' and column 2 stay empty.
    ''' </summary>
    Private Function SelSysData(ByRef tLensData As Lenses.LensData, ByRef sMagCurr As Single, ByRef sFWDCurr As Single) As String(,)
        Dim szOut(4, 2) As String
        Dim szMivanexSysCT As String
        Dim szMivanexSysLL As String
        Dim tMivanexCompLL As TempLensDataMivanexComp
        Dim szPartNosSys As String
        Dim nConfig As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        Dim nSelCompRowCamTubeGrid1 As Integer = SelCompRowCTGet()
        Dim nTypeCompRowCamTubeGrid1 As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE = TypeRowCamTubeGet()
        szMivanexSysCT = CustomPartNos_UIOnly(MivanexCompCamTube(nTypeCompRowCamTubeGrid1, nSelCompRowCamTubeGrid1).szPartNos) & " cam tube"
        Dim nSelCompCol1 As Integer = SelCompColLLGet()
        Dim nTypeCompColCol1 As MIVANEX_SETUP_TYPE_COL_LENS_LOWER = TypeColLensLowerGet()
        tMivanexCompLL = MivanexCompLensLower(nTypeCompColCol1, nSelCompCol1)
        szMivanexSysLL = CustomPartNos_UIOnly(tMivanexCompLL.szPartNos) & " obj lens"
        nConfig = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
        szPartNosSys = LensComboPartNos(nSelCompRowCamTubeGrid1, nTypeCompRowCamTubeGrid1, nSelCompCol1, nTypeCompColCol1)
        tLensData = Lenses.LensGetByCode(szPartNosSys)
        sFWDCurr = tMivanexCompLL.sWD
        sMagCurr = Lenses.CalcMagAfocal(tLensData)
        szOut(0, 0) = "System Overview".ToUpper
        szOut(0, 1) = szMivanexSysLL & vbCrLf & szMivanexSysCT & vbCrLf & vbCrLf & LensComboTextItemz(tLensData, MIVANEX_SETUP_DISPLAY_DATA.B03_MAG, nConfig, True, True).ToUpper.Replace(":", "") & vbCrLf & HeaderTextColforGridItem(MIVANEX_SETUP_DISPLAY_DATA.A02_WD, tMivanexCompLL, tLensData, nConfig)
        nConfig = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
        szOut(1, 0) = "Fixed Mag Config".ToUpper
        szOut(1, 1) = LensComboText(tMivanexCompLL, tLensData, nConfig, True)
        nConfig = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
        szOut(2, 0) = "Zoom 7 to 1".ToUpper
        szOut(2, 1) = LensComboText(tMivanexCompLL, tLensData, nConfig, True)
        nConfig = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
        szOut(3, 0) = "Zoom 12.5 to 1".ToUpper
        szOut(3, 1) = LensComboText(tMivanexCompLL, tLensData, nConfig, True)

        SelSysData = szOut
    End Function


    ''' <summary>
    ''' System code for a grid cell: the lower-lens part number, a slash, then the tube part number,
    ''' both looked up through the current working arrays.
    ''' </summary>
    Private Function LensComboPartNos(ByVal nCTRow As Integer, ByVal nCompTypeCTRow As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, _
                                      ByVal nLLCol As Integer, ByVal nCompTypeLLCol As MIVANEX_SETUP_TYPE_COL_LENS_LOWER) As String
        Dim szPartNosCT As String
        Dim szPartNosLL As String
        Dim szSystemPartNos As String
        szPartNosLL = MivanexCompLensLower(nCompTypeLLCol, nLLCol).szPartNos
        szPartNosCT = MivanexCompCamTube(nCompTypeCTRow, nCTRow).szPartNos
        szSystemPartNos = szPartNosLL & "/" & szPartNosCT
        LensComboPartNos = szSystemPartNos
    End Function
    ''' <summary>
    ''' Builds the same code from part numbers that are already known.
    ''' </summary>
    Private Function LensComboPartNos(ByVal szPartNosLowerLens As String, ByVal szPartNosCamTube As String) As String
        LensComboPartNos = szPartNosLowerLens & "/" & szPartNosCamTube
    End Function
    ''' <summary>
    ''' Splits a system code at the slash into lower lens and tube. Only the first two pieces are
    ''' used, and a code without a slash raises an index error.
    ''' </summary>
    Public Sub LensComboPartNosSplit(ByVal szSysPartNos As String, ByRef szLensLower As String, ByRef szCamTube As String)
        Dim aPartNosSplit() As String
        aPartNosSplit = Split(szSysPartNos, LENS_COMBO_SPLIT)
        szLensLower = aPartNosSplit(0)
        szCamTube = aPartNosSplit(1)
    End Sub
    ''' <summary>
    ''' Separator used by LensComboPartNosSplit. LensComboPartNos writes a literal "/", so the two
    ''' must stay equal.
    ''' </summary>
    Const LENS_COMBO_SPLIT As String = "/"
    ''' <summary>
    ''' Builds the multi-line figures text for one system. With bShowAll True, as in the selection
    ''' and configurator panels, NA, resolution, magnification and DOF are shown, then the max and
    ''' coax FOV lines. With bShowAll False, as in a grid cell, only the flagged items appear, and
    ''' if none is flagged the combination name is shown instead.
    ''' </summary>
    Private Function LensComboText(ByVal tCompDataLensLower As TempLensDataMivanexComp, ByVal tLensData As Lenses.LensData, ByVal nConfigType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, ByVal bShowAll As Boolean) As String
        Dim szTextLine As String
        Dim szMivanexText As String = ""
        Dim bShowAllForCombo As Boolean
        Dim bShowAllForS As Boolean
        Dim bDisplayData As Boolean
        Dim bDisplayItem As Boolean
        Dim bAddLine As Boolean
        Dim nOption As MIVANEX_SETUP_DISPLAY_DATA
        Dim sMagSysCT As Single
        Dim sRadiusFOVMaxCT As Single
        Dim sRadiusFOVMaxLL As Single

        bShowAllForS = bShowAll
        bShowAllForCombo = bShowAll
        bDisplayData = DisplayDataTypeGet(MIVANEX_SETUP_DISPLAY_DATA.A04_MAX_FOV_OBJ)
        ' The 12.5:1 zoom has no SWIR figures, so the whole text is replaced by a notice.
        If SystemMivanexSWIR.MivanexSWIROnly And nConfigType = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12 Then
            szMivanexText = "not available in SWIR!"
            LensComboText = szMivanexText
            Exit Function
        End If

        ' The [LL]/[CT] line is meant only for grid cells with both max FOV and sensor FOV shown.
        ' It is printed only when UseMivanexCTImageHardSizeLimit is true.
        bAddLine = Not bShowAll
        bAddLine = bAddLine And DisplayDataTypeGet(MIVANEX_SETUP_DISPLAY_DATA.A04_MAX_FOV_OBJ) And DisplayDataTypeGet(MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE)
        For nOption = MIVANEX_SETUP_DISPLAY_DATA.B01_NA To MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE
            bDisplayItem = DisplayDataTypeGet(nOption)
            'check logic to show line or not
            If LensComboTextShowLineLogic(nOption, bShowAll) Then
                szTextLine = LensComboTextItemz(tLensData, nOption, nConfigType, bShowAllForS, bShowAllForCombo)
                If szMivanexText = "" Then
                    szMivanexText = szTextLine
                Else
                    szMivanexText = szMivanexText & vbCrLf & szTextLine
                End If
            End If
            If bAddLine And nOption = MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE Then
                sMagSysCT = Math.Abs(Lenses.CalcMagAfocal(tLensData))
                sRadiusFOVMaxLL = SelSysDataSensorFOVMaxLLz(tLensData, nConfigType)
                sRadiusFOVMaxCT = SelSysDataSensorFOVMaxCT(tLensData, sMagSysCT)
                If UseMivanexCTImageHardSizeLimit() Then
                    If sRadiusFOVMaxLL < sRadiusFOVMaxCT Then
                        szMivanexText = szMivanexText & vbCrLf & Format(sRadiusFOVMaxLL, "0.00") & "[LL]"
                    Else
                        szMivanexText = szMivanexText & vbCrLf & Format(sRadiusFOVMaxCT, "0.00") & "[CT]"
                    End If
                End If
            End If
        Next
        ' With bShowAll the max FOV and coax lines are appended, taken from the lower lens's
        ' header items.
        If bShowAll Then
            szMivanexText = szMivanexText & vbCrLf & HeaderTextColforGridItem(MIVANEX_SETUP_DISPLAY_DATA.A04_MAX_FOV_OBJ, tCompDataLensLower, tLensData, nConfigType)
            szMivanexText = szMivanexText & vbCrLf & HeaderTextColforGridItem(MIVANEX_SETUP_DISPLAY_DATA.A05_MAX_FOV_OBJ_COAX, tCompDataLensLower, tLensData, nConfigType)
        End If
        If szMivanexText = "" Then
            szMivanexText = LensComboTextItemz(tLensData, MIVANEX_SETUP_DISPLAY_DATA.B06_COMBO_NAME, nConfigType, False, False)
        End If
        LensComboText = szMivanexText
    End Function
    ''' <summary>
    ''' With bShowAll, the sensor FOV line is left out and the pixel-size DOF follows its flag,
    ''' which reads False; every other item is shown. Without bShowAll, each item follows its
    ''' display flag.
    ''' </summary>
    Private Function LensComboTextShowLineLogic(ByVal nItem As MIVANEX_SETUP_DISPLAY_DATA, ByVal bShowAll As Boolean) As Boolean
        Dim bShowItemIfNotAll As Boolean = DisplayDataTypeGet(nItem)
        If bShowAll Then
            Select Case nItem
                Case MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE
                    LensComboTextShowLineLogic = False
                Case MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE
                    LensComboTextShowLineLogic = bShowItemIfNotAll
                Case Else
                    LensComboTextShowLineLogic = True
            End Select
        Else
            LensComboTextShowLineLogic = bShowItemIfNotAll
        End If
    End Function
    ''' <summary>
    ''' Formats one figure for a lens system. Fixed systems show one value, with NA, resolution and
    ''' DOF passed through the SWIR waveband adjustment. Zoom systems show low and high values
    ''' separated by "-" in postfix mode or by a spaced colon otherwise; with prefix and postfix, a
    ''' zoom magnification of 0.75 to 5.25 reads "Mag: 0.75-5.25x". Labels and units come from
    ''' arrays indexed by the item, and entries never assigned concatenate as empty.
    ''' </summary>
    Private Function LensComboTextItemz(ByVal tLensData As Lenses.LensData, ByVal nItem As MIVANEX_SETUP_DISPLAY_DATA, ByVal nConfigType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, ByVal bShowPreFix As Boolean, ByVal bShowPostFix As Boolean) As String
        Dim nMagTypeKey As Integer
        Dim szText0(11) As String
        Dim szText1(11) As String
        Dim sCircOfConfusDia As Single
        Dim szText As String
        Dim szTextSep As String
        Dim sMag0 As Single
        Dim sNA0 As Single
        Dim sNALo As Single
        Dim sNAHi As Single
        Dim sMagLo As Single
        Dim sMagHi As Single
        Dim sSensorHeight0 As Single
        Dim sSensorWidth0 As Single
        Dim sSensorDiag0 As Single
        Dim sInvMagLo As Single
        Dim sInvMagHi As Single
        Dim sInvMag0 As Single
        Dim sDOFLo As Single
        Dim sDOFHi As Single
        Dim sDof0 As Single
        ' Circle-of-confusion spec from the requirements, used only by the pixel-size DOF items.
        sCircOfConfusDia = Requirements.ReqsGetSpecCircOfConf()
        If bShowPreFix Then
            szText0(MIVANEX_SETUP_DISPLAY_DATA.B01_NA) = "NA:  "
            szText0(MIVANEX_SETUP_DISPLAY_DATA.B02_RES) = "Res: "
            szText0(MIVANEX_SETUP_DISPLAY_DATA.B03_MAG) = "Mag: "
            szText0(MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT) = "DOF: "
            szText0(MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE) = "DOF [P]: "
            szText0(MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE) = "FOV: "
        End If
        If bShowPostFix Then
            szText1(MIVANEX_SETUP_DISPLAY_DATA.B01_NA) = ""
            szText1(MIVANEX_SETUP_DISPLAY_DATA.B02_RES) = "lp/mm"
            szText1(MIVANEX_SETUP_DISPLAY_DATA.B03_MAG) = "x"
            szText1(MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT) = ""
            szText1(MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE) = ""
            szText1(MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE) = "mm"
        End If

        ' Fixed values for NA, resolution and DOF pass through
        ' SystemMivanexSWIR.MivanexSWIRDataWaveBand. The zoom branch below reads its low and high
        ' values directly.
        If nConfigType = MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
            Select Case nItem
                Case MIVANEX_SETUP_DISPLAY_DATA.B01_NA
                    LensComboTextItemz = szText0(nItem) & Format(SystemMivanexSWIR.MivanexSWIRDataWaveBand(tLensData.tAfocalMivanex.sNA_obj), FMT_NA) & szText1(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B02_RES
                    LensComboTextItemz = szText0(nItem) & Format(SystemMivanexSWIR.MivanexSWIRDataWaveBand(tLensData.tAfocalMivanex.sRes), FMT_RES) & szText1(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B03_MAG
                    LensComboTextItemz = szText0(nItem) & Format(Math.Abs(Lenses.CalcMagAfocal(tLensData)), FMT_MAG) & szText1(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT
                    LensComboTextItemz = szText0(nItem) & CalcsDOF.DOFFormat(SystemMivanexSWIR.MivanexSWIRDataWaveBand(tLensData.tAfocalMivanex.sDOF), True) & szText1(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE
                    sNA0 = SystemMivanexSWIR.MivanexSWIRDataWaveBand(tLensData.tAfocalMivanex.sNA_obj)
                    sMag0 = Math.Abs(Lenses.CalcMagAfocal(tLensData))
                    sDof0 = CalcsDOF.DOFCalcAfocal_MicroTotal(sNA0, sMag0, sCircOfConfusDia)
                    LensComboTextItemz = szText0(nItem) & CalcsDOF.DOFFormat(sDof0, True) & szText1(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE
                    ' The arguments arrive in height, width, diagonal order, so sSensorWidth0
                    ' holds the height and sSensorHeight0 the width. The text therefore reads
                    ' height x width, as in SelSysDataSensor, and the line-scan form shows the
                    ' width. No "FOV:" prefix is added.
                    Call SelSysDataSensorDims(True, SpecImgSize.enSIS_a_Cust, sSensorWidth0, sSensorHeight0, sSensorDiag0)
                    sInvMag0 = 1 / Math.Abs(Lenses.CalcMagAfocal(tLensData))
                    If Not Requirements.ReqsGetSpecImgIsLineScan Then
                        LensComboTextItemz = formatLength(sSensorWidth0 * sInvMag0, "x") & formatLength(sSensorHeight0 * sInvMag0, szText1(nItem))
                    Else
                        LensComboTextItemz = formatLength(sSensorHeight0 * sInvMag0, szText1(nItem))
                    End If
                Case MIVANEX_SETUP_DISPLAY_DATA.B06_COMBO_NAME
                    ' Drops "Mivanex " and breaks the name at ": ", so the name spans two lines in
                    ' the cell.
                    LensComboTextItemz = szText0(nItem) & tLensData.szName.Replace("Mivanex ", "").Replace(": ", vbCrLf)
                Case Else
                    LensComboTextItemz = ""
            End Select
        Else
            szText = ""
            If bShowPostFix Then
                szTextSep = "-"
                szText = "-"
            Else
                szTextSep = "  :  "
                szText = " : "
            End If
            nMagTypeKey = CInt(nConfigType) - 1
            Select Case nItem
                Case MIVANEX_SETUP_DISPLAY_DATA.B01_NA
                    LensComboTextItemz = szText0(nItem) & Format(tLensData.tAfocalMivanex.sNALo(nMagTypeKey), FMT_NA) & szTextSep & Format(tLensData.tAfocalMivanex.sNAHi(nMagTypeKey), FMT_NA) & szText1(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B02_RES
                    LensComboTextItemz = szText0(nItem) & Format(tLensData.tAfocalMivanex.sResLo(nMagTypeKey), FMT_RES) & szTextSep & Format(tLensData.tAfocalMivanex.sResHi(nMagTypeKey), FMT_RES) & szText1(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B03_MAG
                    LensComboTextItemz = szText0(nItem) & Format(tLensData.tAfocalMivanex.sMagLo(nMagTypeKey), FMT_MAG) & szTextSep & Format(tLensData.tAfocalMivanex.sMagHi(nMagTypeKey), FMT_MAG) & szText1(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT
                    LensComboTextItemz = szText0(nItem) & CalcsDOF.DOFFormat(tLensData.tAfocalMivanex.sDOFLo(nMagTypeKey), True) & szText & CalcsDOF.DOFFormat(tLensData.tAfocalMivanex.sDOFHi(nMagTypeKey), True) & szText1(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE
                    sNALo = tLensData.tAfocalMivanex.sNALo(nMagTypeKey)
                    sMagLo = tLensData.tAfocalMivanex.sMagLo(nMagTypeKey)
                    sDOFLo = CalcsDOF.DOFCalcAfocal_MicroTotal(sNALo, sMagLo, sCircOfConfusDia)
                    sNAHi = tLensData.tAfocalMivanex.sNAHi(nMagTypeKey)
                    sMagHi = tLensData.tAfocalMivanex.sMagHi(nMagTypeKey)
                    sDOFHi = CalcsDOF.DOFCalcAfocal_MicroTotal(sNAHi, sMagHi, sCircOfConfusDia)
                    LensComboTextItemz = szText0(nItem) & CalcsDOF.DOFFormat(sDOFLo, True) & szText & CalcsDOF.DOFFormat(sDOFHi, True) & szText1(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE
                    ' Uses the same swapped naming as the fixed case. The text shows the
                    ' low-magnification field, then " : ", then the high-magnification field.
                    Call SelSysDataSensorDims(True, SpecImgSize.enSIS_a_Cust, sSensorWidth0, sSensorHeight0, sSensorDiag0)
                    sInvMagLo = 1 / tLensData.tAfocalMivanex.sMagLo(nMagTypeKey)
                    sInvMagHi = 1 / tLensData.tAfocalMivanex.sMagHi(nMagTypeKey)
                    If Not Requirements.ReqsGetSpecImgIsLineScan Then
                        LensComboTextItemz = formatLength(sSensorWidth0 * sInvMagLo, "x") & formatLength(sSensorHeight0 * sInvMagLo, szText1(nItem) & " : ") & formatLength(sSensorWidth0 * sInvMagHi, "x") & formatLength(sSensorHeight0 * sInvMagHi, szText1(nItem))
                    Else
                        LensComboTextItemz = formatLength(sSensorHeight0 * sInvMagLo, szText1(nItem) & " : ") & formatLength(sSensorHeight0 * sInvMagHi, szText1(nItem))
                    End If
                ' Zoom systems name the combination by its part numbers with a spaced slash, so
                ' "A/B" becomes "A / B".
                Case MIVANEX_SETUP_DISPLAY_DATA.B06_COMBO_NAME
                    LensComboTextItemz = tLensData.szPartNos.Replace("/", " / ")
                Case Else
                    LensComboTextItemz = ""
            End Select
        End If
    End Function
    ''' <summary>
    ''' Builds the column-0 labels of the lens grid: one line for each flagged item from B01 to B05,
    ''' in the same order as the cell lines, so labels and figures line up. With nothing flagged it
    ''' shows the label for the fallback name line.
    ''' </summary>
    Private Function LensComboTextUnits(ByVal nConfigType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM) As String
        Dim nItem As MIVANEX_SETUP_DISPLAY_DATA
        Dim szText As String
        Dim szOut As String
        szOut = ""
        For nItem = MIVANEX_SETUP_DISPLAY_DATA.B01_NA To MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE
            If DisplayDataTypeGet(nItem) Then
                szText = LensComboTextItemUnits(nItem, nConfigType, True)
                If szOut = "" Then
                    szOut = szText
                Else
                    szOut = szOut & vbCrLf & szText
                End If
            End If
        Next
        If szOut.Trim = "" Then
            'a dummy value for empty caption row if nothing is selected
            szOut = LensComboTextItemUnits(MIVANEX_SETUP_DISPLAY_DATA.B06_COMBO_NAME, nConfigType, True)
        End If
        LensComboTextUnits = szOut
    End Function
    ''' <summary>
    ''' Unit label for one item. The sensor FOV label gains a second line only when the tube hard
    ''' limit is in use, matching the extra [LL]/[CT] line in the cells.
    ''' </summary>
    Private Function LensComboTextItemUnits(ByVal nItem As MIVANEX_SETUP_DISPLAY_DATA, ByVal nConfigType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, ByVal bDisplay As Boolean) As String
        Select Case nItem
            Case MIVANEX_SETUP_DISPLAY_DATA.B01_NA
                LensComboTextItemUnits = "NA"
            Case MIVANEX_SETUP_DISPLAY_DATA.B02_RES
                LensComboTextItemUnits = "Res [lp/mm]"
            Case MIVANEX_SETUP_DISPLAY_DATA.B03_MAG
                LensComboTextItemUnits = "Mag [x]"
            Case MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT
                LensComboTextItemUnits = "DOF"
            Case MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE
                LensComboTextItemUnits = "DOF P"
            Case MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE
                If UseMivanexCTImageHardSizeLimit() Then
                    LensComboTextItemUnits = "Sensor FOV [mm]" & vbCrLf & "Max FOV [mm]"
                Else
                    LensComboTextItemUnits = "Sensor FOV [mm]"
                End If
            Case MIVANEX_SETUP_DISPLAY_DATA.B06_COMBO_NAME
                LensComboTextItemUnits = "system mag"
            Case Else
                LensComboTextItemUnits = ""
        End Select
    End Function
    ''' <summary>
    ''' Copies the chosen system into the general requirements: the working distance as the
    ''' conjugate value, the minimum magnification as the object size, and the camera adapter.
    ''' Nothing changes unless a C or F mount is selected. A camera body length of 0 or less is then
    ''' replaced by 1.0.
    ''' </summary>
    Public Sub SetSpecsForMivanex(ByVal nLens As Integer)
        Dim nLinoCA As Integer
        Dim BackComp As Single
        Dim tLens As Lenses.LensData
        Dim CamBackToSens As Single
        tLens = Lenses.LensGet(nLens)
        Select Case CameraAdapterGet()
            Case MIVANEX_SETUP_CAM_ADAPTERS.CA1_C_MOUNT
                nLinoCA = 0
            Case MIVANEX_SETUP_CAM_ADAPTERS.CA2_F_MOUNT
                nLinoCA = 1
            Case Else
                Exit Sub
        End Select
        Requirements.ReqsSetSpecCongType(0)
        Requirements.ReqsSetSpecCongVal(tLens.tAfocal.sFWD)
        Requirements.ReqsSetSpecObjType(1)
        If Not Requirements.ReqsGetSpecImgIsLineScan Then
            Requirements.ReqsSetSpecObjSizeDim(ObjSizeDimTypeGet)
        End If
        Requirements.ReqsSetSpecObjSize_Mag(tLens.sMagMin)
        Requirements.ReqsSetLINOCameraAdapter(nLinoCA)
        BackComp = Requirements.GetCameraBodyCustLen()
        If BackComp <= 0 Then
            CamBackToSens = 1.0
            Requirements.SetCameraBodyCustLenVal(CamBackToSens)
        End If
    End Sub


    ''' <summary>
    ''' Loads the panel flags, component types, zoom configuration, object dimension type and
    ''' display flags from the "mivanexSetup" section. Grids built before this call use the field
    ''' defaults instead.
    ''' </summary>
    Public Sub INIMivanexSetupRead()
        Dim bDisplayDataType As Boolean
        Dim baDispData() As Boolean
        Dim nMivanexData As MIVANEX_SETUP_DISPLAY_DATA
        Dim szKey As String
        ' Booleans are saved through INIBoolToIntStr and enums as their integer values.
        ' INIMivanexSetupSave writes the same section and keys.
        Call ShowHideOptionsSet(ReadFromINIString("mivanexSetup", "mivanexSetupShowOptions", False))
        Call ShowHideSelDataSet(ReadFromINIString("mivanexSetup", "mivanexSetupShowSelData", True))
        Call ShowAdvancedGridSet(ReadFromINIString("mivanexSetup", "mivanexSetupShowAdvanced", False))
        Call TypeRowCamTubeSet(ReadFromINIString("mivanexSetup", "mivanexSetupTypeCamTube", 0))
        Call TypeColLensLowerSet(ReadFromINIString("mivanexSetup", "mivanexSetupTypeLowLens", 0))
        Call ConfigTypeMagSet(ReadFromINIString("mivanexSetup", "mivanexSetupTypeMag", 0))
        Call ObjSizeDimTypeSet(ReadFromINIString("mivanexSetup", "mivanexSetupObjSizeDim", SpecObjSizeDim.enSOS_dia))
        ' Defaults for display items 0 to 10 in enum order. B06 is neither read nor saved.
        baDispData = {True, True, True, True, False, False, True, True, True, False, False}
        For nMivanexData = 0 To MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE
            ' The key is the fixed prefix followed by the enum value, e.g. "mivanexSetupDispData517"
            ' for B03_MAG. INIMivanexSetupSave builds the same keys, so the enum values must not
            ' change.
            szKey = "mivanexSetupDispData51" & CInt(nMivanexData)
            bDisplayDataType = ReadFromINIString("mivanexSetup", szKey, baDispData(nMivanexData))
            ' The B04a entry also sets B04b, and the later B04b entry is ignored by
            ' DisplayDataTypeSet, so the stored B04b flag ends up equal to B04a.
            Call DisplayDataTypeSet(nMivanexData, bDisplayDataType)
        Next
    End Sub
    ''' <summary>
    ''' Writes the same keys that INIMivanexSetupRead reads. Values pass through the getters, so an
    ''' undefined dimension type is saved as diameter and B04b is saved as False.
    ''' </summary>
    Public Sub INIMivanexSetupSave()
        Dim nMivanexData As MIVANEX_SETUP_DISPLAY_DATA
        Dim szDisplayDataType As String
        Dim szKey As String
        WriteToINIString("mivanexSetup", "mivanexSetupShowOptions", INIBoolToIntStr(ShowHideOptionsGet))
        WriteToINIString("mivanexSetup", "mivanexSetupShowSelData", INIBoolToIntStr(ShowHideSelDataGet))
        WriteToINIString("mivanexSetup", "mivanexSetupShowAdvanced", INIBoolToIntStr(ShowAdvancedGridGet))
        WriteToINIString("mivanexSetup", "mivanexSetupTypeCamTube", CInt(TypeRowCamTubeGet))
        WriteToINIString("mivanexSetup", "mivanexSetupTypeLowLens", CInt(TypeColLensLowerGet))
        WriteToINIString("mivanexSetup", "mivanexSetupTypeMag", CInt(ConfigTypeMagGet))
        WriteToINIString("mivanexSetup", "mivanexSetupObjSizeDim", CInt(ObjSizeDimTypeGet))
        For nMivanexData = 0 To MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE
            szKey = "mivanexSetupDispData51" & CInt(nMivanexData)
            szDisplayDataType = INIBoolToIntStr(DisplayDataTypeGet(nMivanexData))
            WriteToINIString("mivanexSetup", szKey, szDisplayDataType)
        Next
    End Sub
End Module
