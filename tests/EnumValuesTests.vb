''' <summary>
''' Enum values that are saved to the INI or project files, read from the data files, or used as
''' list and array indexes. Each test feeds the stored number, as the file gives it, to the code
''' that reads it, so a member added under another name cannot change what a saved number means.
''' </summary>
<Collection("MivanexConfig")>
Public Class EnumValuesTests

    Private Const PART_ANY As String = "35-07-11-000"
    ' Part numbers held in Private constants of SystemMagXConfiguration.
    Private Const MAGX_FILTER_POLARIZ As String = "G192-080-919"
    Private Const MAGX_FILTER_DUMMY As String = "G192-080-082"

#Region "Mivanex configuration (INI section of the configurator)"

    ''' <summary>
    ''' A Mivanex configuration with two branches and one accessory in every accessory list of
    ''' both, branch 0 zooming 7:1 and branch 1 zooming 12.5:1.
    ''' </summary>
    Private Shared Function MivanexConfigFilled(ByVal nLayout As Integer) As SystemMivanexConfiguration.MivanexConfig
        Dim tCfg As SystemMivanexConfiguration.MivanexConfig = Nothing
        Dim nBranch As Integer

        ReDim tCfg.tBranch(1)
        For nBranch = 0 To 1
            tCfg.tBranch(nBranch) = New SystemMivanexConfiguration.MivanexConfigBranch(True)
            For Each tList As List(Of SystemMivanexConfiguration.MivanexAccessory) In tCfg.tBranch(nBranch).listLvlAccess
                tList.Add(New SystemMivanexConfiguration.MivanexAccessory(PART_ANY, SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.NONE, True))
            Next
        Next
        tCfg.tBranch(0).nConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
        tCfg.tBranch(1).nConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
        tCfg.nConfigTypeLayout = CType(nLayout, SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT)
        Return tCfg
    End Function

    ''' <summary>
    ''' Layout 1 splits at the camera tube (level 2), layout 2 at the zoom module (level 3): the
    ''' 50/50 cube goes to that level, the second branch's accessory lists above the split count,
    ''' and only layout 2 gives branch 2 a zoom of its own.
    ''' </summary>
    <Theory>
    <InlineData(0, "", "", 4, 7)>
    <InlineData(1, SystemMivanexConfiguration.OPTM_ACCESSORY_50_50_CUBE, "", 6, 7)>
    <InlineData(2, "", SystemMivanexConfiguration.OPTM_ACCESSORY_50_50_CUBE, 7, 12)>
    Public Sub MivanexLayoutPlacesSplitterCountsListsAndSharesZoom(ByVal nLayout As Integer,
            ByVal szCubeLvl2CT As String, ByVal szCubeLvl3ZM As String,
            ByVal nAccessories As Integer, ByVal nZoomBranch2 As Integer)
        Dim tCfg As SystemMivanexConfiguration.MivanexConfig = MivanexConfigFilled(nLayout)

        SystemMivanexConfiguration.ConfigDefn = tCfg
        SystemMivanexConfiguration.ConfigTypeLayout = CType(nLayout, SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT)

        Assert.Equal(szCubeLvl2CT, tCfg.tBranch(0).szBeamSplitLvl2CT)
        Assert.Equal(szCubeLvl3ZM, tCfg.tBranch(0).szBeamSplitLvl3ZM)
        Assert.Equal(nAccessories, SystemMivanexConfiguration.AccessoryCountAll())
        ' ConfigTypeZoom gives the zoom type, 1 for 7:1 and 2 for 12.5:1; compare the factor.
        Assert.Equal(nZoomBranch2, If(SystemMivanexConfiguration.ConfigTypeZoom(1) = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12, 12, 7))
    End Sub

    ''' <summary>
    ''' Lighting 1 is coax, 2 ring light, 3 both.
    ''' </summary>
    <Theory>
    <InlineData(0, False, False)>
    <InlineData(1, True, False)>
    <InlineData(2, False, True)>
    <InlineData(3, True, True)>
    Public Sub MivanexLightingGivesCoaxAndRing(ByVal nLighting As Integer, ByVal bCoax As Boolean, ByVal bRing As Boolean)
        SystemMivanexConfiguration.ConfigDefn = MivanexConfigFilled(0)
        SystemMivanexConfiguration.ConfigTypeLighting = CType(nLighting, SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING)

        Assert.Equal(nLighting <> 0, SystemMivanexConfiguration.HasSysGotLighting())
        Assert.Equal(bCoax, SystemMivanexConfiguration.HasSysGotLightingCoax())
        Assert.Equal(bRing, SystemMivanexConfiguration.HasSysGotLightingRing())
    End Sub

    ''' <summary>
    ''' The level digit of an INI part key names the module level; levels beyond the lower lens
    ''' have no name.
    ''' </summary>
    <Theory>
    <InlineData(0, "Camera Adapter", "CA")>
    <InlineData(1, "Camera Tube", "CT")>
    <InlineData(2, "Zoom Mod", "ZM")>
    <InlineData(3, "Lower Func Mod", "LFM")>
    <InlineData(4, "Lower Lens", "LL")>
    <InlineData(5, "", "")>
    Public Sub MivanexLevelNamesFollowTheSavedLevel(ByVal nLevel As Integer, ByVal szName As String, ByVal szShort As String)
        Dim nLvl As SystemMivanexConfiguration.MIVANEX_LEVEL = CType(nLevel, SystemMivanexConfiguration.MIVANEX_LEVEL)

        Assert.Equal(szName, SystemMivanexConfiguration.EnumDescMivanexLevel(nLvl))
        Assert.Equal(szShort, SystemMivanexConfiguration.EnumDescMivanexLevelShort(nLvl))
    End Sub

    ''' <summary>
    ''' Control unit 0 comes with its power supply and the saved cord (0 USA, 1 EU, 2 UK), unit 1
    ''' is the OEM board, unit 2 adds no parts. A stepper lower module makes one control unit.
    ''' </summary>
    <Theory>
    <InlineData(0, 0, "35-05-20-000,30-17-37-000")>
    <InlineData(0, 1, "35-05-20-000,30-17-36-000")>
    <InlineData(0, 2, "35-05-20-000,30-17-33-000")>
    <InlineData(1, 0, "35-05-00-000")>
    <InlineData(2, 0, "")>
    Public Sub MivanexControlUnitAndCordGiveTheirParts(ByVal nUnit As Integer, ByVal nCord As Integer, ByVal szParts As String)
        Dim tCfg As SystemMivanexConfiguration.MivanexConfig = MivanexConfigFilled(0)
        Dim tParts As New List(Of String)
        Dim tPartsAdapter As New List(Of String)
        Dim bFocus As Boolean
        Dim nUnits As Int32

        ' 35-03-30-000 is the 15 mm focus stepper lower module.
        tCfg.tBranch(0).szStagePart(SystemMivanexConfiguration.MIVANEX_LEVEL.LVL4_LOWER_MODULE) = "35-03-30-000"
        tCfg.nSysCtrlUnit = CType(nUnit, SystemMivanexConfiguration.MIVANEX_SYS_CTRL_UNIT)
        tCfg.nSysCtrlPowerCoord = CType(nCord, SystemMivanexConfiguration.MIVANEX_SYS_CTRL_CORD)
        SystemMivanexConfiguration.ConfigDefn = tCfg

        SystemMivanexConfiguration.SysCtrlPartsAllGet(tParts, tPartsAdapter, bFocus, nUnits)

        Assert.Equal(1, nUnits)
        Assert.Equal(szParts, String.Join(",", tParts))
    End Sub

#End Region

#Region "MagX configuration (magxConfiguration INI keys)"

    ''' <summary>
    ''' magxFilterPairv5: 0 two dummy filters, 1 a polarizing pair, 2 one polarizer with a dummy.
    ''' </summary>
    <Theory>
    <InlineData(0, MAGX_FILTER_DUMMY, MAGX_FILTER_DUMMY, "Dummy filter pair")>
    <InlineData(1, MAGX_FILTER_POLARIZ, MAGX_FILTER_POLARIZ, "Pair of polarizing filters")>
    <InlineData(2, MAGX_FILTER_POLARIZ, MAGX_FILTER_DUMMY, "Single polarizing filter")>
    Public Sub MagXFilterPairGivesItsFilters(ByVal nFilterPair As Integer, ByVal szFilterA As String, ByVal szFilterB As String, ByVal szText As String)
        SystemMagXConfiguration.Gr3FilterPair = CType(nFilterPair, SystemMagXConfiguration.MAGX_FILTERS_POL)

        Assert.Equal(szFilterA, SystemMagXConfiguration.Gr3FilterA())
        Assert.Equal(szFilterB, SystemMagXConfiguration.Gr3FilterB())
        Assert.Equal(szText, SystemMagXConfiguration.Gr3FilterText())
    End Sub

    ''' <summary>
    ''' The discontinued filter list's ItemData: 0 and 1 pairs, 2 to 5 single slides.
    ''' </summary>
    <Theory>
    <InlineData(0, "Polarizing filter slides [pair]")>
    <InlineData(1, "Dummy filter slides [pair]")>
    <InlineData(2, "Polarizing filter slide long")>
    <InlineData(3, "Polarizing filter slide short")>
    <InlineData(4, "Dummy filter slide long")>
    <InlineData(5, "Dummy filter slide short")>
    <InlineData(6, "")>
    Public Sub MagXDiscontinuedFilterRowGivesItsText(ByVal nRow As Integer, ByVal szText As String)
        SystemMagXConfiguration.Gr3FilterPairDiscont = CType(nRow, SystemMagXConfiguration.zMAGX_FILTERS_DISCONT)

        Assert.Equal(szText, SystemMagXConfiguration.Gr3FilterTextDiscont())
    End Sub

    ''' <summary>
    ''' magxMover: 1 piezo with its own controller, 2 stepper. On a base unit without autofocus the
    ''' stepper takes the stand-alone stage controller.
    ''' </summary>
    <Theory>
    <InlineData(0, "")>
    <InlineData(1, "2421-003-313-00")>
    <InlineData(2, "2421-004-362-00")>
    Public Sub MagXMoverGivesItsController(ByVal nMover As Integer, ByVal szController As String)
        ' G192-009-000 is the direct base unit, which allows no autofocus.
        SystemMagXConfiguration.Gr1BaseUnit = "G192-009-000"
        SystemMagXConfiguration.Gr4MoverActuator = CType(nMover, SystemMagXConfiguration.OrderGr4MoverAct)

        Assert.Equal(szController, SystemMagXConfiguration.PartCodeForOrderGr4MoverCtrl())
    End Sub

    ''' <summary>
    ''' magxMount: 1 the direct-attach mount (direct base unit only), 2 the tube-lens mount, which
    ''' the standard base unit takes with the 1.0x and 1.7x tube lenses; its part exists for the
    ''' 1.7x and 2.25x tube lenses.
    ''' </summary>
    <Theory>
    <InlineData("G192-011-000/G192-031-000", "G192-009-000", 1, True, "4401-535-138-00")>
    <InlineData("G192-011-000/G192-031-000", "G192-080-000", 1, False, "4401-535-138-00")>
    <InlineData("G192-011-000/G192-031-000", "G192-080-000", 2, True, "")>
    <InlineData("G192-011-000/G192-034-000", "G192-080-000", 2, True, "G612-436-901")>
    <InlineData("G192-011-000/G192-032-000", "G192-080-000", 2, False, "G192-080-911")>
    Public Sub MagXMountFollowsTubeLensAndBaseUnit(ByVal szSystem As String, ByVal szBaseUnit As String,
            ByVal nMount As Integer, ByVal bAllowed As Boolean, ByVal szMountPart As String)
        SystemMagXConfiguration.MX_PartNosTubeLensCurr = szSystem

        Assert.Equal(bAllowed, SystemMagXConfiguration.RuleBaseUnitAllowGr6MountAdapter(szBaseUnit, CType(nMount, SystemMagXConfiguration.OrderGr6MountAdapter)))
        Assert.Equal(szMountPart, SystemMagXConfiguration.PartCodeForOrderGr6Mount(nMount))
    End Sub

    ''' <summary>
    ''' magxLightChainItem saves four flags; items 2 (fiber adapter) and 3 (illumination tube) are
    ''' compulsory.
    ''' </summary>
    <Fact>
    Public Sub MagXLightChainCompulsoryItems()
        Dim nItem As Integer
        Dim szFlags As String = ""

        For nItem = 0 To 3
            szFlags &= If(SystemMagXConfiguration.Gr2ItemCompulsary(CType(nItem, SystemMagXConfiguration.OrderGr2LightChain)), "1", "0")
        Next
        Assert.Equal("0011", szFlags)
    End Sub

#End Region

#Region "Lens family, focus type and camera adapter (lens data, project file, INI)"

    ''' <summary>
    ''' Families read from the lens data: 0 focusing, 1 large format, 2 fixed macro, 4 MagX,
    ''' 5 Mivanex. Only large-format lenses take a camera adapter through their focuser; MagX takes
    ''' the C, F, M42, M72, M58 and M90 adapters with no focuser, Mivanex only C and F.
    ''' </summary>
    <Theory>
    <InlineData(0, 0, 0, False)>
    <InlineData(1, 0, 3, True)>
    <InlineData(1, 2, 0, True)>
    <InlineData(1, 2, 2, False)>
    <InlineData(1, 5, 0, True)>
    <InlineData(1, 7, 0, False)>
    <InlineData(4, -1, 0, True)>
    <InlineData(4, -1, 3, True)>
    <InlineData(4, 0, 0, False)>
    <InlineData(5, -1, 1, True)>
    <InlineData(5, -1, 3, False)>
    Public Sub LensFamilyFocusAndAdapterDecideTheCameraAdapter(ByVal nFamily As Integer, ByVal nFocus As Integer, ByVal nAdapter As Integer, ByVal bCameraAdapter As Boolean)
        Dim nLensFamily As Short = CShort(nFamily)
        Dim nFocusType As Short = CShort(nFocus)
        Dim nCameraAdapter As Short = CShort(nAdapter)

        Assert.Equal(bCameraAdapter, Requirements.ReqsUseLINOCameraAdapt_MV52imf(nLensFamily, nFocusType, nCameraAdapter, ""))
    End Sub

    ''' <summary>
    ''' Focusers for large-format lenses: modular, smart, focus unit and focus clamp are focusers, the
    ''' focus adapter and DIY are not; the focus adapter alone takes the counter ring. Other families
    ''' take neither.
    ''' </summary>
    <Theory>
    <InlineData(1, 0, True, False)>
    <InlineData(1, 2, False, True)>
    <InlineData(1, 5, True, False)>
    <InlineData(0, 0, False, False)>
    <InlineData(4, 2, False, False)>
    <InlineData(5, 0, False, False)>
    Public Sub LensFamilyAndFocusTypeDecideFocuserAndCounterRing(ByVal nFamily As Integer, ByVal nFocus As Integer, ByVal bFocuser As Boolean, ByVal bCounterRing As Boolean)
        Dim nLensFamily As Short = CShort(nFamily)
        Dim nFocusType As Short = CShort(nFocus)

        Assert.Equal(bFocuser, Requirements.ReqsUseLINOFocuser_MV52imf(nLensFamily, nFocusType, ""))
        Assert.Equal(bCounterRing, Requirements.ReqsUseLINOCounterRing(nLensFamily, nFocusType))
    End Sub

    ''' <summary>
    ''' Smart Focus for a d.fine HR M54 lens on an M72 camera adapter: the one tube on offer is the
    ''' M72 tube, and its length is that tube's 24 mm.
    ''' </summary>
    <Fact>
    Public Sub SmartFocusTubeOnM72_IsTheM72TubeWithItsLength()
        Dim nLensType As Short = ValteLixConsts.CyneTiaLensType.enLT_CCDLargeFormat
        Dim nCameraAdapter As Short = ValteLixConsts.CyneTiaCameraAdapt.enCA_M72
        Dim nFocusType As Short = ValteLixConsts.CyneTiaFocusType.enFT_SmartFocus
        Dim sTubeLenMin(6), sTubeLenMax(6) As Single
        Dim szTubeName(6), szTubeDrgKeys(6) As String

        Assert.Equal(1S, ValteLixConsts.GetExtTubeOptionsNos(nLensType, nCameraAdapter, nFocusType, False, True))
        ValteLixConsts.GetExtTubeVals(nLensType, nCameraAdapter, nFocusType, False, sTubeLenMin, sTubeLenMax, True)
        ValteLixConsts.GetExtTubePartNos(nLensType, nCameraAdapter, nFocusType, False, szTubeName, szTubeDrgKeys, True)
        Assert.Equal("2408-009-135-00", szTubeName(1))
        Assert.Equal(24.0!, sTubeLenMin(1))
    End Sub

    ''' <summary>
    ''' The saved camera adapter: C-Mount, F-Mount and S-Mount bodies have a fixed flange, the
    ''' others take a custom body depth; M72, M95 and M90 are the restricted threads.
    ''' </summary>
    <Theory>
    <InlineData(0, False, False)>
    <InlineData(3, True, True)>
    <InlineData(5, True, True)>
    <InlineData(7, True, True)>
    <InlineData(8, True, False)>
    <InlineData(9, True, False)>
    Public Sub CameraAdapterDecidesBodyDepthAndRestriction(ByVal nAdapter As Integer, ByVal bCustomBody As Boolean, ByVal bRestricted As Boolean)
        Assert.Equal(bCustomBody, Requirements.ReqsUseLINOCameraBodyCustom(CShort(nAdapter)))
        Assert.Equal(bRestricted, Systems.IsCA_M72M90M95(CType(nAdapter, ValteLixConsts.CyneTiaCameraAdapt)))
    End Sub

    ''' <summary>
    ''' A large-format lens with modular focus on the saved M72 adapter is not a standard order;
    ''' the other families are.
    ''' </summary>
    <Theory>
    <InlineData(0, True)>
    <InlineData(1, False)>
    <InlineData(2, True)>
    Public Sub LensFamilyDecidesStandardOrder(ByVal nFamily As Integer, ByVal bStandard As Boolean)
        Dim nLensFamily As Short = CShort(nFamily)
        Dim nAdapter As Short = ValteLixConsts.CyneTiaCameraAdapt.enCA_M72
        Dim nFocus As ValteLixConsts.CyneTiaFocusType = ValteLixConsts.CyneTiaFocusType.enFT_ModularFocus
        Dim nAdapterBefore As Short = Requirements.ReqsGetLINOCameraAdapter()

        Requirements.ReqsSetLINOCameraAdapter(nAdapter)
        Try
            Assert.Equal(bStandard, Systems.IsStandardOrder_MV52imf(nLensFamily, nFocus, ""))
        Finally
            Requirements.ReqsSetLINOCameraAdapter(nAdapterBefore)
        End Try
    End Sub

#End Region

#Region "Sensor size columns and prism modules"

    ''' <summary>
    ''' The quote's sensor line (Email_CurrReqs through PrintData.getSensorDims) for two standard area
    ''' sensors: height x width, as a custom sensor gives it.
    ''' </summary>
    <Fact>
    Public Sub QuoteSensorLine_GivesTheStandardSensorsHeightByWidth()
        Requirements.SetupImgFormats()
        Requirements.ReqsDefault()
        Try
            Requirements.ReqsSetSpecImgSizeTypeVal(CShort(ValteLixConsts.SpecImgSize.enSIS_c_0_5))
            Assert.Contains("Sensor:      4.8x6.4mm", WebEmail.Email_CurrReqs(ValteLixConsts.CyneTiaLensType.enLT_Mivanex))
            Requirements.ReqsSetSpecImgSizeTypeVal(CShort(ValteLixConsts.SpecImgSize.enSIS_e_0_666))
            Assert.Contains("Sensor:      6.6x8.8mm", WebEmail.Email_CurrReqs(ValteLixConsts.CyneTiaLensType.enLT_Mivanex))
        Finally
            Requirements.ReqsDefault()
        End Try
    End Sub

    ''' <summary>
    ''' The d.fine HR module of a system: 0 the standard prism, 1 the alternative (area) module,
    ''' 2 the 0.7x prism.
    ''' </summary>
    <Theory>
    <InlineData(0, "0703-107-824-00", 48.1!)>
    <InlineData(1, "0703-130-825-00", 33.9!)>
    <InlineData(2, "0703-130-823-00", 65.0!)>
    Public Sub PrismModuleGivesPartAndLength(ByVal nModule As Integer, ByVal szPart As String, ByVal sLen As Single)
        Dim nHR As v5_3notes.dFineHRModule = CType(nModule, v5_3notes.dFineHRModule)

        Assert.Equal(szPart, ValteLixConsts.GetPrismModulePartNos(nHR))
        Assert.Equal(sLen, ValteLixConsts.GetPrismModuleLen(True, nHR))
    End Sub

#End Region

End Class
