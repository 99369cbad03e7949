' Holds the candidate optical systems found for the user's requirements and answers queries about
' them for display, order captions, costs and drawings. SystemsFindBest sets up and ranks the
' systems. The other routines read the shared array mtSystems by system index, and the theory
' result in mtSysTheory. The count of displayed good systems and the mapping from a display item
' to a system index each pick one of three lists by the same two settings, so TotalSystemsGood and
' FindSystemForItem must stay in step. Part-number and restriction helpers combine system data
' with ValteLixConsts lookups to decide whether a lens, focuser and camera adapter combination is
' a standard order.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module Systems
#Region "Public Declarations"
	Public Const EXTR_ROWS As Short = 2
	Public Const UNITY_MAG_SCALE As Single = 1.0!
	Public Const PENTAX_RINGS_INFO As String = "Extension RINGS are NOT supplied by Ralvefen"


    Public Const THEORY_SYS As Short = 0

#End Region

#Region "Module Parameters"





    'Lens Item Keys for system list CBox that is set up
    'when user selects a manufacturer for the display
    'only ten lens converters (rodagons, xls, xms and xL4_5)
    Private Const SYSDRG_KEY_LENS_LFORMAT As String = "lens_lformat_rodagon"
    Private Const SYSDRG_KEY_LENS_LFORMAT_F28 As String = "lens_lformat_rodagon_28"
    Private Const SYSDRG_KEY_LENS_RODAGON_F As String = "lens_rodagon_f"
    Private Const SYSDRG_KEY_LENS_RODAGON_M42 As String = "lens_rodagon_M42"
    Private Const SYSDRG_KEY_LENS_ME_VIS_C As String = "lens_MeVis_C"
    Private Const SYSDRG_KEY_LENS_ME_VIS_CF As String = "lens_MeVis_CF"
    Private Const SYSDRG_KEY_LENS_INSPEC_XM_f14 As String = "lens_inspec_xM_f1_4"
    Private Const SYSDRG_KEY_LENS_INSPEC_XM_f28 As String = "lens_inspec_xM_f2_8"
    Private Const SYSDRG_KEY_LENS_INSPEC_XL_f4_60 As String = "lens_inspec_xL_f4_60_175"
    Private Const SYSDRG_KEY_LENS_INSPEC_XL_f4_100 As String = "lens_inspec_xL_f4_100"
    Private Const SYSDRG_KEY_LENS_INSPEC_XL_f56 As String = "lens_inspec_xL_f5_6"
    Private Const SYSDRG_KEY_LENS_INSPEC_XL_f4_105_3_5x As String = "lens_inspec_xL_f4_105_3p5x"
    Private Const SYSDRG_KEY_LENS_DFINE_HR As String = "lens_dfine_hr_f2p4_128_3p33x"
    Private Const SYSDRG_KEY_LENS_DFINE_HR_6_50 As String = "lens_dfine_hr_f2p6_50"
    Private Const SYSDRG_KEY_LENS_DFINE_HR_8_80 As String = "lens_dfine_hr_f2p8_80"
    Private Const SYSDRG_KEY_APO_RODAGON_HR_05x As String = "lens_apo_rodagon_hr_05x"
    Private Const SYSDRG_KEY_MACRO_CCD_2x_8x As String = "lens_macro_ccd_mag2_0x_8_0x"
    Private Const SYSDRG_KEY_MACRO_CCD_p14x_1x As String = "lens_macro_ccd_mag0_14x_1_0x"
    Public Const SYSDRG_KEY_SPECIAL_INSPECL_FLOAT As String = "lens_special_inspec_l_float"
    Public Const SYSDRG_KEY_SPECIAL_FLO_X As String = "lens_special_flo_x"
    Public Const SYSDRG_KEY_MAGX_2x As String = "lens_magx_2x"
    Public Const SYSDRG_KEY_MAGX_5x As String = "lens_magx_5x"
    Public Const SYSDRG_KEY_MAGX_4_5x As String = "lens_magx_4_5x"
    Public Const SYSDRG_KEY_MAGX_11x As String = "lens_magx_11x"
    Public Const SYSDRG_KEY_MAGX_8x As String = "lens_magx_8x"
    Public Const SYSDRG_KEY_MAGX_18x As String = "lens_magx_18x"
    Public Const SYSDRG_KEY_MAGX_3_5x As String = "lens_magx_3_5x"
    Public Const SYSDRG_KEY_MAGX_8_7x As String = "lens_magx_8_7x"
    Public Const SYSDRG_KEY_MAGX_13_8x As String = "lens_magx_13_8x"
    Public Const SYSDRG_KEY_MIVANEX As String = "lens_mivanex"

    'Camera adapter Item Keys - varies with loaded system data
    Private Const SYSDRG_KEY_ADAPT_CAMERA As String = "adapter_camera"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_CMOUNT As String = "adapter_camera_c_mount"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_FMOUNT As String = "adapter_camera_f_mount"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_SLR_M42 As String = "adapter_camera_SLR"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_M72 As String = "adapter_camera_m72"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_M58 As String = "adapter_camera_m58"   'GX9-2177-2
    ''' <summary>
    ''' The M95 and M90 keys hold the same string as the M72 key, so those adapters all resolve to
    ''' one drawing item; changing any of these strings changes which drawing that adapter uses.
    ''' </summary>
    Private Const SYSDRG_KEY_ADAPT_CAMERA_M95 As String = "adapter_camera_m72"   'GX9-2177-5
    Private Const SYSDRG_KEY_ADAPT_CAMERA_M90 As String = "adapter_camera_m72"   'GX9-2177-4
    Private Const SYSDRG_KEY_ADAPT_CAMERA_M35TFL As String = "adapter_camera_m35TFL" 'GX9-2177-23
    Private Const SYSDRG_KEY_ADAPT_CAMERA_M48 As String = "adapter_camera_m48"   'GX9-2177-10
    Private Const SYSDRG_KEY_ADAPT_CAMERA_MAGX_M42 As String = "adapter_camera_magx_m42"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_MAGX_M72 As String = "adapter_camera_magx_m72"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_MAGX_M95 As String = "adapter_camera_magx_m95" 'GX9-3224
    ''' <summary>
    ''' These three MagX keys share one generic drawing key, so C-mount, F-mount and M58 MagX
    ''' adapters draw identically.
    ''' </summary>
    Private Const SYSDRG_KEY_ADAPT_CAMERA_MAGX_CMOUNT As String = "adapter_camera_magx_generic"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_MAGX_FMOUNT As String = "adapter_camera_magx_generic"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_MAGX_M58 As String = "adapter_camera_magx_generic"

    'Lens adapter Item Keys - varies with loaded system data
    Private Const SYSDRG_KEY_ADAPT_LENS As String = "adapter_lens"
    Private Const SYSDRG_KEY_ADAPT_LENS_VGROOVE As String = "adapter_lens_vgroove"
    Private Const SYSDRG_KEY_ADAPT_LENS_FLOAT120 As String = "adapter_lens_float120"
    Private Const SYSDRG_KEY_ADAPT_LENS_HRM As String = "adapter_lens_HRM"
    Private Const SYSDRG_KEY_ADAPT_LENS_VGROOVE_HRM As String = "adapter_lens_vgrooveHRM"

    'Ext tube part #
    Private Const SYSDRG_KEY_EXTN_TUBE_SML As String = "ext_tube_sml"
    Public Const SYSDRG_KEY_EXTN_TUBE_MOD_25mm As String = "ext_tube_mod_focus_25mm"
    Public Const SYSDRG_KEY_EXTN_TUBE_MOD_60mm As String = "ext_tube_mod_focus_60mm"
    Public Const SYSDRG_KEY_EXTN_TUBE_MOD_87mm As String = "ext_tube_mod_focus_87_5mm"
    Public Const SYSDRG_KEY_EXTN_TUBE_SMART_12mm As String = "ext_tube_smart_focus_12mm"
    Public Const SYSDRG_KEY_EXTN_TUBE_SMART_24mm As String = "ext_tube_smart_focus_24mm"
    Public Const SYSDRG_KEY_EXTN_TUBE_SMART_48mm As String = "ext_tube_smart_focus_48mm"
    Public Const SYSDRG_KEY_EXTN_TUBE_SMART_120mm As String = "ext_tube_smart_focus_120mm"
    Public Const SYSDRG_KEY_EXTN_TUBE_M72 As String = "ext_tube_m72"
    ''' <summary>
    ''' The M90 and M95 tube keys reuse the M72 tube string, so all three tubes select the same
    ''' drawing item.
    ''' </summary>
    Public Const SYSDRG_KEY_EXTN_TUBE_M90 As String = "ext_tube_m72"
    Public Const SYSDRG_KEY_EXTN_TUBE_M95 As String = "ext_tube_m72" 'ME1-1173-5
    Public Const SYSDRG_KEY_EXTN_PENTAX_05 As String = "ext_tube_pentax_0_5mm"  '0.5mm Pentax ExTube - ME1-1131-05
    Public Const SYSDRG_KEY_EXTN_PENTAX_1 As String = "ext_tube_pentax_1mm"        '1mm Pentax ExTube - ME1-1131-1
    Public Const SYSDRG_KEY_EXTN_PENTAX_5 As String = "ext_tube_pentax_5mm"         '5mm Pentax ExTube - ME1-1131-5
    Public Const SYSDRG_KEY_EXTN_PENTAX_10 As String = "ext_tube_pentax_10mm"      '10mm Pentax ExTube - ME1-1131-10
    Public Const SYSDRG_KEY_EXTN_PENTAX_20 As String = "ext_tube_pentax_20mm"      '20mm Pentax ExTube - ME1-1131-20
    Public Const SYSDRG_KEY_EXTN_PENTAX_40 As String = "ext_tube_pentax_40mm"      '40mm Pentax ExTube - ME1-1131-40

    'Focuser Item Keys - varies with loaded system data
    Private Const SYSDRG_KEY_FOCUS_MODULAR As String = "focus_modular"
    Private Const SYSDRG_KEY_FOCUS_SMART As String = "focus_smart"
    Private Const SYSDRG_KEY_FCLAMP_ADAPT_LENS As String = "fclamp_adapter_lens_XXX"
    Public Const SYSDRG_KEY_FCLAMP_FOCUSER As String = "fclamp_focuser_820"
    Public Const SYSDRG_KEY_FCLAMP_EXTN_TUBE As String = "fclamp_ext_tube_103"
    Private Const SYSDRG_KEY_FCLAMP_ADAPT_ADAPTER As String = "fclamp_adaptor_adaptor_102"

    Public Const SYSDRG_KEY_FUNIT_FOCUSER As String = "fUnitHR_focuser"
    Public Const SYSDRG_KEY_FUNIT_EXT_TUBE_20 As String = "fUnitHR_ext_tube_106"
    Public Const SYSDRG_KEY_FUNIT_EXT_TUBE_50 As String = "fUnitHR_ext_tube_107"
    Public Const SYSDRG_KEY_FUNIT_EXT_TUBE_100 As String = "fUnitHR_ext_tube_108"
    Public Const SYSDRG_KEY_FUNIT_EXT_TUBE_200 As String = "fUnitHR_ext_tube_109"
    Public Const SYSDRG_KEY_FUNIT_CAM_ADAPT_M58 As String = "fUnitHR_CA_M58_117"
    Public Const SYSDRG_KEY_FUNIT_CAM_ADAPT_M72 As String = "fUnitHR_CA_M72_111"
    Public Const SYSDRG_KEY_FUNIT_CAM_ADAPT_M90 As String = "fUnitHR_CA_M90_113"
    Public Const SYSDRG_KEY_FUNIT_CAM_ADAPT_M95 As String = "fUnitHR_CA_M95_115"

    'Focuser FS Key
    Private Const SYSDRG_KEY_FAS_ADAPT_LENS As String = "fas_adapter_lens_101"
    Private Const SYSDRG_KEY_FAS_COUNTER_RING As String = "fas_counter_ring_102"
    Private Const SYSDRG_KEY_FAS_ADAPT_ADAPTER As String = "fas_adapter_adapter_104"
    Private Const SYSDRG_KEY_FAS_ADAPT_CAMERA_CMOUNT As String = "fas_adapter_camera_105"
    Public Const SYSDRG_KEY_FAS_EXTN_TUBE As String = "fas_ext_tube_106"


    'Focus tube options - INSPEC f5.6_175, dFine HR,
    Private Const SYSDRG_KEY_FOCUS_FUNIT As String = "focus_focusunit"
    Private Const SYSDRG_KEY_FOCUS_TUBE_INSPEC56 As String = "focus_focustube"
    Private Const SYSDRG_KEY_FOCUS_TUBE_DFINE_HR As String = "focus_focustube_dfine"

    'Retro ring for Apo Rod.2/1.06x5 Red,50/1.1/3.4x-lens
    Private Const SYSDRG_KEY_RETRO_RING As String = "retro_ring"

    'Prism Adapter
    Private Const SYSDRG_KEY_PRISM_ADAPTER As String = "adapter_prism"
    Private Const SYSDRG_KEY_PRISM_ADAPTER_DFINE_HR As String = "adapter_prism_dfine_hr"
    Private Const SYSDRG_KEY_PRISM_ADAPTER_DFINE_HR_ALT As String = "adapter_prism_dfine_hr_alt"

    'Custom Camera adaptor adaptor
    Private Const SYSDRG_KEY_CUSTOM_ADAPT_ADAPTER As String = "adapter_adapter_custom"
    Private Const SYSDRG_KEY_CUSTOM_ADAPT_ADAPTER_VAR As String = "adapter_adapter_custom_var"

    'camera part - from module_plot.bas
    Private Const SYSDRG_KEY_CAMERA_GENERIC As String = "CamGeneric"

    'screen position constants
    Private Const X_MID As Integer = 355
    Private Const Y_MID As Integer = 174

    'vertical gap between system elements on screen and print
    Private Const ELE_PIC_GAP As Short = 40
    Private Const ELE_PIC_HEIGHT As Short = 175

    ''' <summary>
    ''' Kept apart from mtSystems; getResTheoryMag, getResTheoryFWD and getResTheoryObjSize read
    ''' their results only from this record.
    ''' </summary>
    Private mtSysTheory As SystemData 'leave in theory system name info
    ''' <summary>
    ''' GetSystemCode and GetSystemCodeShort accept indices 1 to mlSystemsTotal. The other accessors
    ''' here index this array without a range check, so callers must pass a valid system index.
    ''' </summary>
    Private mtSystems() As SystemData 'holds each system module data
    ''' <summary>
    ''' Number of loaded systems, good or not, as returned by TotalSystems and checked first by
    ''' AnySolutionsMagX and AnySolutionsMivanex.
    ''' </summary>
    Private mlSystemsTotal As Integer

    'good system counts
    Private mnSystemsGoodFilteredOne As Short
    Private mnSystemsGoodFilteredMany As Short
    Private mnSystemsGoodAll As Short

    'bool if exra solutions to be shown
    Private mbResShowExtSolns As Boolean

    'bool if sys part are USA based if possible
    Private mbResShowUSAPart As Boolean

    'collections used in display of good systems
    Private mcolResGoodFilteredOne As New Collection
    ''' <summary>
    ''' These collections hold system indices by 1-based display position; FindSystemForItem reads
    ''' them as collection(nItem), and the choice among them follows the same tests as
    ''' TotalSystemsGood.
    ''' </summary>
    Private mcolResGoodFilteredMany As New Collection
    Private mcolResGoodAll As New Collection

#End Region
	''' <summary>
	''' Scans only the systems currently displayed, as counted by TotalSystemsGood and mapped by
	''' FindSystemForItem, and returns True at the first one whose lens family is enLL_Magazine.
	''' </summary>
	Public Function AnySolutionsMagX() As Boolean
		Dim lSystem As Long
		Dim lSysLoop As Long
		Dim lCount As Long
		Dim nLensFamily As Integer

		' With no systems loaded the function returns False without touching the display
		' collections.
		If  mlSystemsTotal = 0 Then
			AnySolutionsMagX = False
		Else
            ' The loop bound comes from the display count, not mlSystemsTotal, so systems that are
            ' loaded but not shown are never examined.
            lCount = TotalSystemsGood()
            For lSysLoop = 1 To lCount
                ' Converts the display position into an index into mtSystems before the lens
                ' family is read.
                lSystem = FindSystemForItem(lSysLoop)
                nLensFamily = GetSysDataLensFamily(lSystem)
                If nLensFamily = ValteLixConsts.CyneTiaLensFamily.enLL_Magazine Then
                    AnySolutionsMagX = True
                    Exit Function
                End If
            Next lSysLoop
            ' Reached only when no displayed system matched.
            AnySolutionsMagX = False
		End If
	End Function
	Public Function AnySolutionsMivanex(ByRef nSolutions As Integer) As Boolean
		Dim lSystem As Long
		Dim lSysLoop As Long
		Dim lCount As Long
		Dim nLensFamily As Integer

		If  mlSystemsTotal = 0 Then
			AnySolutionsMivanex = False
		Else
            lCount = TotalSystemsGood()
            ' As in AnySolutionsMagX, only displayed systems are scanned and the first Mivanex
            ' system returns True.
            For lSysLoop = 1 To lCount
                lSystem = FindSystemForItem(lSysLoop)
                nLensFamily = GetSysDataLensFamily(lSystem)
                If nLensFamily = ValteLixConsts.CyneTiaLensFamily.enLL_Mivanex Then
                    AnySolutionsMivanex = True
                    Exit Function
                End If
            Next lSysLoop
            AnySolutionsMivanex = False
		End If
	End Function


    ''' <summary>
    ''' populates SystemStandardVignet.VignetFOVData_Standard object with scoped mtSystem and externally supplied data
    ''' </summary>
    ''' <param name="lSystem"></param>
    ''' <returns>SystemStandardVignet.VignetFOVData_Standard</returns>
    ''' <remarks></remarks>
    Public Function getVigFOVDrgInfo(ByVal lSystem As Long) As SystemStandardVignet.VignetFOVData_Standard
        ' With on the function name fills the returned structure directly, so no local copy is
        ' needed.
        With getVigFOVDrgInfo
            .nSpecObjSizeDimType = ReqsGetSpecObjSizeDim()
            ' Magnification comes from the system's computed results, while the maximum field of
            ' view comes from the lens design image size.
            .sMag = mtSystems(lSystem).tRes.sMag
            .sFOVMax = mtSystems(lSystem).tLens.sImgSizeDesign
            ' sDim and sDim2 are filled by PrintData.getSensorDims through its arguments.
            PrintData.getSensorDims(.sDim, .sDim2)
        End With
    End Function

    Public Function GetSystemCode(ByVal lSystem As Integer) As String
        'msg holding code for system
        If (lSystem < 1 Or lSystem > TotalSystems) Then
            ' Any index outside 1 to TotalSystems, for example 0 or one past the total, returns an
            ' empty code instead of raising an array error.
            GetSystemCode = ""
        Else
            'NB szSystemCode held in system data
            GetSystemCode = mtSystems(lSystem).szSystemCode
        End If
    End Function

    Public Function GetSystemCodeShort(ByVal lSystem As Integer) As String
        'msg holding code for system
        If (lSystem < 1 Or lSystem > TotalSystems) Then
            GetSystemCodeShort = ""
        Else
            'NB szSystemCodeShort held in system data
            GetSystemCodeShort = mtSystems(lSystem).szSystemCodeShort
        End If
    End Function

    ''' <summary>
    ''' Find Good System for Item ?
    ''' </summary>
    ''' <param name="nItem"></param>
    ''' <returns>integer</returns>
    ''' <remarks></remarks>
    Public Function FindSystemForItem(ByVal nItem As Integer) As Integer
        ' With extra solutions shown, a requested extra-solution count of 0 selects the all-good
        ' list and any other count selects the filtered-many list; otherwise the filtered-one list
        ' is used. Example: extras shown, count 0, nItem 3 returns mcolResGoodAll(3). An nItem
        ' beyond the chosen collection's size raises a Collection index error.
        If SysResShowExtSolns() = True Then
            'extra sols shown
            If ReqsGetResOptNosExtraSoln() = 0 Then
                FindSystemForItem = mcolResGoodAll(nItem)
            Else
                FindSystemForItem = mcolResGoodFilteredMany(nItem)
            End If
        Else
            'extra sols not shown
            FindSystemForItem = mcolResGoodFilteredOne(nItem)
        End If
    End Function

    Public Function GetSysDataLensFamily(ByRef lSystem As Integer) As Short
        GetSysDataLensFamily = mtSystems(lSystem).tLens.n_LensFamily
    End Function

    Public Function GetSysDataLensName(ByRef lSystem As Integer) As String
        'NB trim of result needed as fixed length string data e.g. f 2.8 => "f 2.8      "
        GetSysDataLensName = mtSystems(lSystem).tLens.szName.Trim()
    End Function

    Public Function GetSysDataLensPartNos(ByRef lSystem As Integer) As String
        GetSysDataLensPartNos = mtSystems(lSystem).tLens.szPartNos
    End Function

    'NB should be calling routine as done in GetSysDataFocusManufacturer
    Public Function GetSysDataFocusType(ByRef lSystem As Integer) As Short
        GetSysDataFocusType = mtSystems(lSystem).nSys2FocusType
    End Function

    Public Function GetSysDataCameraAdaptType(ByRef lSystem As Integer) As Short
        GetSysDataCameraAdaptType = mtSystems(lSystem).nSys1CameraAdapt
    End Function

    Public Function GetSysDataHasCustomCameraAdaptorAdaptor(ByRef lSystem As Integer) As Boolean
        ' The custom adaptor-adaptor flag comes from the lens special data, while its length at
        ' GetSysDataCustomCameraAdaptorAdaptorLen is held on the system record.
        GetSysDataHasCustomCameraAdaptorAdaptor = mtSystems(lSystem).tLens.tSpecial.bCustomCAA
    End Function

    Public Function GetSysDataCustomCameraAdaptorAdaptorLen(ByRef lSystem As Integer) As Single
        GetSysDataCustomCameraAdaptorAdaptorLen = mtSystems(lSystem).sCustomCAALen
    End Function

    Public Function GetSysHasPentaxExtRings(ByVal lSystem As Integer) As Boolean
        GetSysHasPentaxExtRings = mtSystems(lSystem).bHasPentaxRings
    End Function

    Public Function GetSysHasPrismModule(ByRef lSystem As Integer) As Boolean
        With mtSystems(lSystem)
            ' True when either prism flag is set on the lens, the standard one or the alternate
            ' dFine one.
            GetSysHasPrismModule = .tLens.bLensFlag_Prism Or .tLens.bLensFlag_PrismdFineAlt
        End With
    End Function


    ''' <summary>
    ''' Gets systems Prism Module dFineHR drg key?
    ''' </summary>
    ''' <param name="lSystem"></param>
    ''' <param name="szCaption"></param>
    ''' <param name="szDrgKey"></param>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Function GetSysPrismModulePartNos(ByVal lSystem As Integer, ByRef szCaption As String, ByRef szDrgKey As String) As String
        Dim sz As String

        ' Gets caption and part number from the two-argument overload, then maps the part number
        ' to a drawing key.
        sz = GetSysPrismModulePartNos(lSystem, szCaption)
        ' Each of the two listed part numbers has its own dFine HR drawing key; any other part
        ' number falls back to the generic prism adapter key.
        Select Case sz
            Case "0703-130-823-00"
                szDrgKey = SYSDRG_KEY_PRISM_ADAPTER_DFINE_HR
            Case "0703-130-825-00"
                szDrgKey = SYSDRG_KEY_PRISM_ADAPTER_DFINE_HR_ALT
            Case Else
                szDrgKey = SYSDRG_KEY_PRISM_ADAPTER
        End Select

        GetSysPrismModulePartNos = sz
    End Function

    Public Function GetSysPrismModulePartNos(ByVal lSystem As Integer, ByRef szCaption As String) As String
        With mtSystems(lSystem)

            'caption
            Select Case .dFineHR
                Case v5_3notes.dFineHRModule.dFM_0None
                Case v5_3notes.dFineHRModule.dFM_1AS
                    szCaption = "Area Scan Module"
                Case v5_3notes.dFineHRModule.dFM_2PR
                    szCaption = "Prism Module"
                Case Else

            End Select

            'get the correct prism module part #
            GetSysPrismModulePartNos = ValteLixConsts.GetPrismModulePartNos(.dFineHR)
        End With

    End Function

    Public Function GetSysDataLensCost(ByRef lSystem As Integer, ByRef szDesc As String, Optional ByRef sz3DMOdel As String = "") As Single
        'returns loaded system LensData for the item selected in the system display
        With mtSystems(lSystem)
            ' Builds one tab-separated order line: localised part code, lens name, quantity 1x,
            ' then currency symbol and cost, ended by CRLF. Example: a cost of 1250 gives a last
            ' field of the currency symbol followed by 1250.
            szDesc = SystemDisplayPartCodeLocalised(lSystem) & vbTab & _
                .tLens.szName & vbTab & "1x" & vbTab & _
                RelCost.GetCurrSymb() & CStr(.tLens.sCost) & vbCrLf
            ' Only step and Parasolid model types set sz3DMOdel; any other model type leaves the
            ' caller's value unchanged.
            Select Case Models3DSingle.ModelType3D()
                Case Models3DSingle.Model3DType.enM3D_Step
                    sz3DMOdel = .tLens.sz3DModelStep
                Case Models3DSingle.Model3DType.enM3D_Parasolid
                    sz3DMOdel = .tLens.sz3DModelParaSolid
            End Select
            ' The numeric cost is returned separately so callers can total it without parsing
            ' szDesc.
            GetSysDataLensCost = .tLens.sCost
        End With
    End Function

    Public Function getResTheoryMag() As Single
        getResTheoryMag = mtSysTheory.tRes.sMag
    End Function
    Public Function getResTheoryFWD() As Single
        getResTheoryFWD = mtSysTheory.tRes.sFreeWDist
    End Function
    Public Function getResTheoryObjSize() As Single
        getResTheoryObjSize = mtSysTheory.tRes.sObjDia
    End Function

    Public Function GetDataActual(ByRef lSelectedSys As Integer, ByRef nItem As Short) As String
        GetDataActual = GridContent(nItem, 0, lSelectedSys, mtSystems(lSelectedSys), False)
    End Function
    Public Function GetDataHeader(ByRef nItem As Short) As String
        GetDataHeader = GridHeader(nItem)
    End Function

    ''' <summary>
    ''' The lens family is supplied by the caller rather than read from the system record, while the
    ''' lens data, magnification and reversed state come from the system.
    ''' </summary>
    Public Function GetMagWarning(ByRef lSystem As Integer, ByVal nLensFamily As Integer) As String
        'return warning text if required
        With mtSystems(lSystem)
            ' A lens outside its nominal magnification range, taking reversal into account, yields
            ' the shared warning text; inside the range the result is empty.
            If Not IsLensInNominalMagRange(.tLens, nLensFamily, .tRes.sMag, .bIsLensReversed) Then
                GetMagWarning = MagnificationTextWarn()
            Else
                GetMagWarning = ""
            End If
        End With
    End Function

    Public Function SysExtTubeNos(ByRef lSystem As Integer) As Short
        'total tubes held in system data
        SysExtTubeNos = mtSystems(lSystem).nExtTubesTotal
    End Function

    Private Function IsExcessThinPentaxExTubes(ByRef lSystem As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Lists the system's extension tubes merged by part number, so each distinct tube appears once
    ''' with a unit count.
    ''' </summary>
    Public Sub SysCaptionExtTubesSorted(ByRef lSystem As Integer, ByRef nTubesDiff As Short, ByRef tTubesDiff() As PrintData.ExtTubeDesc)
        Dim n As Short
        Dim nMatchTube As Short
        Dim nMatch As Short
        Dim nMax As Short
        Dim ne As Short
        Dim sz() As String
        Dim szLen() As String
        Dim szPartNos() As String
        Dim szDrgKey() As String

        'caption ext tubes
        nTubesDiff = 0 'start new ext tubes total
        With mtSystems(lSystem)
            ' Tube data on the system record is read from index 1 up to nExtTubesTotal.
            nMax = .nExtTubesTotal
            ' With no tubes the Sub exits before the merge, leaving nTubesDiff at 0 and tTubesDiff
            ' as passed.
            If nMax > 0 Then
                ReDim sz(nMax)
                ReDim szLen(nMax)
                ReDim szPartNos(nMax)
                ReDim szDrgKey(nMax)

                'load only tubes at actual system 
                sz(0) = ""
                szPartNos(0) = ""
                For n = 1 To nMax

                    sz(n) = "Extension Tube"
                    ' The minimum tube length is formatted to one decimal with a mm suffix, for
                    ' example 12 becomes 12.0mm.
                    szLen(n) = Format(.sExtTubeLenMin(n), "0.0mm")
                    szPartNos(n) = .szExtTubes(n)
                    szDrgKey(n) = .szExtTubesDrgKeys(n)


                Next n
            Else
                Exit Sub
            End If

            'each item in this system compare to original, only retain differents
            For nMatchTube = 1 To nMax
                nMatch = -1
                ' The inner loop does not stop at a match, but entries are unique by part number,
                ' so at most one entry is incremented.
                For ne = 1 To nTubesDiff
                    If szPartNos(nMatchTube) = tTubesDiff(ne).szPartNos Then
                        nMatch = 0
                        tTubesDiff(ne).nUnits = tTubesDiff(ne).nUnits + 1
                    End If
                Next ne
                If nMatch = -1 Then
                    nTubesDiff = nTubesDiff + 1
                    ' Entry 0 of tTubesDiff is never filled; entries run from 1 to nTubesDiff.
                    ReDim Preserve tTubesDiff(nTubesDiff)
                    ' Caption, length and drawing key come from the first tube seen with each part
                    ' number.
                    With tTubesDiff(nTubesDiff)
                        .nUnits = 1
                        .szCapt = sz(nMatchTube)
                        .szLen = szLen(nMatchTube)
                        .szPartNos = szPartNos(nMatchTube)
                        .szDrgKey = szDrgKey(nMatchTube)


                    End With
                End If
            Next nMatchTube
        End With
    End Sub

    ''' <summary>
    ''' Sets the focuser caption and part number only when ReqsUseLINOFocuser_MV52imf accepts the
    ''' lens type, focus type and lens part number; otherwise both outputs stay as the caller passed
    ''' them.
    ''' </summary>
    Public Sub SysCaptionFocuserPartNos(ByRef lSystem As Integer, ByRef nLensType As Short, ByRef nFocusType As Short,
                                        ByRef szFocusType As String, ByRef szPartNos As String)
        Dim szPartNosLens_MV52imf As String

        With mtSystems(lSystem)
            szPartNosLens_MV52imf = .tLens.szPartNos
            'id if order for parts that have been simplified into MV52imf
            If ReqsUseLINOFocuser_MV52imf(nLensType, nFocusType, szPartNosLens_MV52imf) Then
                ' Each focuser case with parts asks GetFocuserPartNos_MV52imf with the same system
                ' details. enFT_FocusUnitHR54 clears both outputs, while no-focuser, custom and
                ' unlisted types leave them unchanged.
                Select Case nFocusType
                    Case ValteLixConsts.CyneTiaFocusType.enFT_ModularFocus
                        szFocusType = "Modular Focus"
                        szPartNos = ValteLixConsts.GetFocuserPartNos_MV52imf(nLensType, .nSys1CameraAdapt, nFocusType,
                                                                            .nFocusUnitNos, .tLens.szName, .tLens.szPartNos,
                                                                            .bIsLensReversed)
                    Case ValteLixConsts.CyneTiaFocusType.enFT_SmartFocus
                        ' The Smart Focus caption gains the HR-M suffix when IsLensDFine_M accepts
                        ' the lens name.
                        If IsLensDFine_M(.tLens.szName) = True Then
                            szFocusType = "Smart Focus HR-M"
                        Else
                            szFocusType = "Smart Focus"
                        End If
                        szPartNos = ValteLixConsts.GetFocuserPartNos_MV52imf(nLensType, .nSys1CameraAdapt, nFocusType,
                                                                            .nFocusUnitNos, .tLens.szName, .tLens.szPartNos,
                                                                            .bIsLensReversed)
                    Case ValteLixConsts.CyneTiaFocusType.enFT_FocusUnitHR54
                        szFocusType = ""
                        szPartNos = ""
                    Case ValteLixConsts.CyneTiaFocusType.enFT_FocusUnit35_48_96
                        szFocusType = "Focus Unit"
                        szPartNos = ValteLixConsts.GetFocuserPartNos_MV52imf(nLensType, .nSys1CameraAdapt, nFocusType,
                                                                            .nFocusUnitNos, .tLens.szName, .tLens.szPartNos,
                                                                            .bIsLensReversed)
                    Case ValteLixConsts.CyneTiaFocusType.enFT_FocusTube
                        szFocusType = "Focus Tube"
                        szPartNos = ValteLixConsts.GetFocuserPartNos_MV52imf(nLensType, .nSys1CameraAdapt, nFocusType,
                                                                            .nFocusUnitNos, .tLens.szName, .tLens.szPartNos,
                                                                            .bIsLensReversed)
                    Case ValteLixConsts.CyneTiaFocusType.enFT_FocusClamp54
                        szFocusType = "Focus Clamp HR-M"
                        szPartNos = ValteLixConsts.GetFocuserPartNos_MV52imf(nLensType, .nSys1CameraAdapt, nFocusType,
                                                                            .nFocusUnitNos, .tLens.szName, .tLens.szPartNos,
                                                                            .bIsLensReversed)
                    Case ValteLixConsts.CyneTiaFocusType.enFT_FocusUnitHR_Mv52imf
                        szFocusType = "Focus Unit HR"
                        szPartNos = ValteLixConsts.GetFocuserPartNos_MV52imf(nLensType, .nSys1CameraAdapt, nFocusType,
                                                                            .nFocusUnitNos, .tLens.szName, .tLens.szPartNos,
                                                                            .bIsLensReversed)
                    Case ValteLixConsts.CyneTiaFocusType.enFT_NoFocuser, ValteLixConsts.CyneTiaFocusType.enFT_Custom
                        'nothing
                    Case Else
                End Select
            Else
                'MV52imf pre version or ValteLixConsts.CyneTiaFocusType.enFT_NotSet

            End If
        End With
    End Sub

    Public Function SysCaptionLensAdapterPartNos(ByRef lSystem As Integer) As String
        With mtSystems(lSystem)
            ' The lens adapter part number depends on lens family, focus type, the lens EFL from
            ' LensOM, the lens part number and whether the lens is reversed.
            SysCaptionLensAdapterPartNos = ValteLixConsts.GetLensAdapterPartNos_MV52imf(.tLens.n_LensFamily,
                                                                                       .nSys2FocusType, LensOM.getOMLensEFLDef(.tLens),
                                                                                       .tLens.szPartNos, .bIsLensReversed)
        End With
    End Function


    Public Function SysCaptionPrismAdapterPartNos(ByRef lSystem As Integer) As String

        With mtSystems(lSystem)
            ' Same lookup as the two-argument GetSysPrismModulePartNos, without producing a
            ' caption.
            SysCaptionPrismAdapterPartNos = ValteLixConsts.GetPrismModulePartNos(.dFineHR)
        End With
    End Function

    ''' <summary>
    ''' True only for enFT_FocusUnitHR54 combined with the single listed lens part number; every
    ''' other focus type or part number returns False.
    ''' </summary>
    Public Function IsdFineHR_FocusUnitCombo54(ByRef nFocusType As ValteLixConsts.CyneTiaFocusType, ByVal szPartNosLens As String) As Boolean
        'return TRUE if dFineHR and Focus Unit Combo
        Select Case nFocusType
            Case ValteLixConsts.CyneTiaFocusType.enFT_FocusUnitHR54
                'Focus unit restricted to dFine HR
                Select Case szPartNosLens
                    Case "0703-134-000-20"
                        'NB restriction with Focus Unit
                        IsdFineHR_FocusUnitCombo54 = True
                    Case Else
                        IsdFineHR_FocusUnitCombo54 = False
                End Select
            Case Else
                IsdFineHR_FocusUnitCombo54 = False
        End Select
    End Function

    ''' <summary>
    ''' True only for enFT_FocusClamp54 with one of the first two listed part numbers. The second
    ''' listed pair returns False, the same as any other part number.
    ''' </summary>
    Public Function IsdFineHRM_FocusClampCombo54(ByRef nFocusType As ValteLixConsts.CyneTiaFocusType, ByVal szPartNosLens As String) As Boolean
        'return TRUE if dFineHR-M and Focus Clamp Combo
        Select Case nFocusType
            Case ValteLixConsts.CyneTiaFocusType.enFT_FocusClamp54
                'Focus Clamp restricted to dFine HR
                Select Case szPartNosLens
                    Case "0703-146-000-20", "0703-146-000-30"
                        'NB restriction with Focus Clamp
                        IsdFineHRM_FocusClampCombo54 = True
                    Case "0703-145-000-20", "0703-145-000-30"
                        'NB restriction with Focus Clamp
                        IsdFineHRM_FocusClampCombo54 = False
                    Case Else
                        IsdFineHRM_FocusClampCombo54 = False
                End Select
            Case Else
                IsdFineHRM_FocusClampCombo54 = False
        End Select
    End Function

    ''' <summary>
    ''' Returns True if the selected Camera Adapter camera_adaptor_MV52imf restricted to 'CLE' dFine Camera Adapters
    ''' </summary>
    ''' <param name="nCameraAdapter">enumeration of selected ValteLixConsts.CyneTiaCameraAdapt nCameraAdapter</param>
    ''' <returns>
    ''' True if restricted camera_adaptor_MV52imf e.g. M72, M90, M95
    ''' </returns>
    ''' <remarks>camera_adaptor_MV52imf User CAM Adapter restrictions due to Distortion and resolution</remarks>
    Public Function IsCA_M72M90M95(ByVal nCameraAdapter As ValteLixConsts.CyneTiaCameraAdapt) As Boolean
        ' enCA_48_716, enCA_600_663 and enCA_710_987 return True. The enCA_35_585 case assigns
        ' nothing, so the function returns its default False for it, the same as the Else branch.
        Select Case nCameraAdapter
            Case ValteLixConsts.CyneTiaCameraAdapt.enCA_35_585 'CA-M48
            Case ValteLixConsts.CyneTiaCameraAdapt.enCA_48_716 'CA-M72
                IsCA_M72M90M95 = True
            Case ValteLixConsts.CyneTiaCameraAdapt.enCA_600_663 'CA-M90
                IsCA_M72M90M95 = True
            Case ValteLixConsts.CyneTiaCameraAdapt.enCA_710_987 'Ca-M95 ME1-1173-05
                IsCA_M72M90M95 = True
            Case Else
                IsCA_M72M90M95 = False
        End Select
    End Function

    Public Function IsM72M90M95ForModularSmartFocus(ByRef nFocusType As Short) As Boolean
        Dim nCameraAdapter As ValteLixConsts.CyneTiaCameraAdapt

        ' Preset to False so focus types other than Modular and Smart Focus fall out of the Select
        ' with False.
        IsM72M90M95ForModularSmartFocus = False

        ' The camera adapter comes from the current requirements, not from any stored system.
        nCameraAdapter = ReqsGetLINOCameraAdapter()
        Select Case nFocusType
            Case ValteLixConsts.CyneTiaFocusType.enFT_ModularFocus
                IsM72M90M95ForModularSmartFocus = IsCA_M72M90M95(nCameraAdapter)
            Case ValteLixConsts.CyneTiaFocusType.enFT_SmartFocus
                '*May 13 M90 or M95 only available for low mag Smart Focus  
                IsM72M90M95ForModularSmartFocus = IsCA_M72M90M95(nCameraAdapter)
        End Select
    End Function


    ''' <summary>
    ''' Establishes if the lens family and focus type combination is a standard order,
    ''' i.e. free of camera adapter and focuser restrictions.
    ''' </summary>
    ''' <param name="nLensFamily"></param>
    ''' <param name="nFocusType"></param>
    ''' <param name="szPartNosLens_MV52imf"></param>
    ''' <returns>True if the combination is a standard order</returns>
    ''' <remarks></remarks>
    Public Function IsStandardOrder_MV52imf(ByRef nLensFamily As Short,
                                            ByRef nFocusType As ValteLixConsts.CyneTiaFocusType,
                                            ByVal szPartNosLens_MV52imf As String) _
                                            As Boolean
        Dim bRestricted As Boolean

        ' A combination counts as standard unless one of the restriction checks for its family
        ' applies.
        Select Case nLensFamily
            Case ValteLixConsts.CyneTiaLensFamily.enLL_Standard
                'camera adapter and focuser restrictions
                bRestricted = IsM72M90M95ForModularSmartFocus(nFocusType)
                ' For the standard family, any one of the adapter, focus-clamp or focus-unit
                ' restrictions makes the order non-standard. Example: Modular Focus with adapter
                ' enCA_48_716 sets bRestricted, so the result is False.
                bRestricted = bRestricted Or IsdFineHRM_FocusClampCombo54(nFocusType, szPartNosLens_MV52imf)
                bRestricted = bRestricted Or IsdFineHR_FocusUnitCombo54(nFocusType, szPartNosLens_MV52imf)
                IsStandardOrder_MV52imf = Not bRestricted
            Case ValteLixConsts.CyneTiaLensFamily.enLL_Special
                ' For the special family, the adapter check applies only when
                ' IsInspecFloatOkForFocuser accepts the lens part number and focus type; otherwise
                ' the order is standard.
                If Lenses.IsInspecFloatOkForFocuser(szPartNosLens_MV52imf, nFocusType) Then
                    IsStandardOrder_MV52imf = Not IsM72M90M95ForModularSmartFocus(nFocusType)
                Else
                    IsStandardOrder_MV52imf = True
                End If
            ' Inspec and all other families carry no restrictions here and are always standard.
            Case ValteLixConsts.CyneTiaLensFamily.enLL_Inspec
                IsStandardOrder_MV52imf = True
            Case Else
                IsStandardOrder_MV52imf = True
        End Select
    End Function


    Public Function IsSystemReversed(ByRef lSystem As Integer) As Boolean
        IsSystemReversed = mtSystems(lSystem).bIsLensReversed
    End Function

    ''' <summary>
    ''' Counts every loaded system; the number actually displayed comes from TotalSystemsGood.
    ''' </summary>
    Public Function TotalSystems() As Long
        TotalSystems = mlSystemsTotal
    End Function

    ''' <summary>
    ''' total good systems
    ''' </summary>
    ''' <returns>total systems within mag range</returns>
    ''' <remarks></remarks>
    Public Function TotalSystemsGood() As Long
        ' These branch tests must match FindSystemForItem so that a loop from 1 to this count
        ' reads only valid collection entries.
        If SysResShowExtSolns() = True Then
            If ReqsGetResOptNosExtraSoln() = 0 Then
                TotalSystemsGood = mnSystemsGoodAll
            Else
                TotalSystemsGood = mnSystemsGoodFilteredMany
            End If
        Else
            TotalSystemsGood = mnSystemsGoodFilteredOne
        End If
    End Function

    ''' <summary>
    ''' Gets if more than one system is present and those extra system solutions should be shown in display.
    ''' </summary>
    ''' <returns>True = more than one system shown</returns>
    ''' <remarks>shows if extra solutions should be shown in display</remarks>
    Public Function SysResShowExtSolns() As Boolean
        SysResShowExtSolns = mbResShowExtSolns
    End Function

    ''' <summary>
    ''' sets whether extra solutions of good systems are shown in display.
    ''' </summary>
    ''' <param name="bSet">True = more than one system shown.</param>
    ''' <remarks></remarks>
    Public Sub SysResShowExtSolnsSet(ByRef bSet As Boolean)
        ' Changing this flag changes both TotalSystemsGood and FindSystemForItem, so callers
        ' looping over displayed systems should not change it mid-loop.
        mbResShowExtSolns = bSet
    End Sub

    Public Function SysResShowUSAPart() As Boolean
        ' The stored flag is read and then overwritten, so the function returns False whatever
        ' SysResShowUSAPartSet stored.
        SysResShowUSAPart = mbResShowUSAPart
        'force control
        SysResShowUSAPart = False
    End Function
    Public Sub SysResShowUSAPartSet(ByRef bSet As Boolean)
        mbResShowUSAPart = bSet
    End Sub

    Public Sub SystemsFindBest()
        ' SystemsSetup must run before SystemsRank so that ranking works on freshly built system
        ' data.
        SystemsSetup()
        SystemsRank()
        ' Afterwards the status display is reset and the cursor restored to the default.
        SystemsShowStatus("", Cursors.Default)
    End Sub

End Module
