''' <summary>
''' The main window's jobs as a user drives them: a value typed into an entry box and the
''' box left, Undo, a lens-type box ticked, a result row clicked, the Quote request and the printed
''' page. The window is the program's own main window (frmMain's default instance, which the modules
''' draw on) with its handlers joined as the program joins them; events are raised on its controls.
''' Its Load is not run, because Load's Old_Main reads the data files, which the other "LensData"
''' tests read once per process (a second read stops on duplicate-record messages): the data are
''' read here as Old_Main reads them, and Load's other steps are taken in Load's order. A display is
''' needed (Xvfb under Mono).
''' </summary>
<Collection("LensData")>
Public Class MainWindowTests
    Implements IDisposable

    Private Const TOL As Integer = 3

    ' Parts of the Apo-Rodagon-N 90 system with the modular focuser for the default specification
    ' (shipped CCD5.txt, partslist5.txt, prices.txt)
    Private Const PART_LENS_APO_RODAGON_90 As String = "0703-066-000-20"
    Private Const PART_FOCUSER_MODULAR As String = "2408-009-000-42"
    Private Const PART_LENS_ROGONAR_S_100 As String = "0703-068-000-20"
    ' the Mivanex 0.4x lower lens with the 0.6x camera tube (CCD53AfocalMivanex.txt), no SWIR alternative
    Private Const PART_LENS_MIVANEX_04_06 As String = "35-00-11-000/35-08-02-000"
    ' the Mivanex 2x microscope objective with the 0.5x camera tube, a result for 34 mm and 4.8 mm
    Private Const PART_LENS_MIVANEX_2X_05 As String = "28-21-02-001/35-08-01-000"
    ' the Mivanex zoom and lower module parts of fixed magnification without illumination
    Private Const PART_MIVANEX_APERTURE_SET As String = "35-07-20-000"
    Private Const PART_MIVANEX_LFM_BASIC As String = "35-01-00-000"
    ' the coaxial light's LED illuminator
    Private Const PART_MIVANEX_COAX_LED As String = "35-07-50-000"

    ''' <summary>The coaxial light options may be set up only once a run.</summary>
    Private Shared mbCoax532Done As Boolean = False

    Public Sub New()
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
        ' the start-up state (AMain.Old_Main)
        Requirements.SetupImgFormats()
        ValteLixConsts.SetupCofCPresetValues()
        ValteLixConsts.SetupDoFFn()
        ValteLixConsts.SetupMagScaleValues()
        Requirements.ReqsDefault()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StateMachine.SMSet(StateMachine.STATE_GROUND)
        Global.ValteLix.My.MyProject.Forms.frmMain = Nothing
        Requirements.ReqsDefault()
    End Sub

    ''' <summary>
    ''' Reads what Old_Main reads and is not read yet in this process, in Old_Main's order.
    ''' </summary>
    Private Shared Sub DataLoad()
        Dim szFolder As String = Models3DMultiple.MyAppPath().TrimEnd("\"c)
        Dim szCurrent As String

        Assert.True(File.Exists(Path.Combine(szFolder, "CCD5.txt")), "the data files of src/Data must lie in " & szFolder)
        If Lenses.LensNos() = 0 Then
            Lenses.LensDataRead()
        End If
        If Not PartsList.HasPartsList() Then
            PartsList.PartsListDataRead()
            PartsList.PartsListDataReadMivanex()
        End If
        If CameraData.TotalCameras() = 0 Then
            ' CameraDataRead opens the camera files by name, from the current folder
            szCurrent = Environment.CurrentDirectory
            CameraData.CameraFilePathCSVsSet(szFolder)
            Environment.CurrentDirectory = szFolder
            Try
                CameraData.CameraDataRead()
            Finally
                Environment.CurrentDirectory = szCurrent
            End Try
        End If
        If Not RelCost.HasCosts() Then
            RelCost.CostDataRead()
            RelCost.CostDataReadSYSALIOCam_MV54()
        End If
        If Not RelCostMivanex.HasCostsMivanex() Then
            RelCostMivanex.CostDataReadMivanex()
        End If

        SystemMagXConfiguration.MagX_PartDescDictionarySetup()
        SystemMagXConfiguration.MagX_SetupDrgDims()
        SystemMagXConfiguration.Gr5CATypesAllPartCodeSetDefNew()
        SystemMivanexConfiguration.Mivanex_PartDescDictionarySetup()
        SystemMivanexConfiguration.ConfigMakeNew()
        Coax532SetUp()
        SystemStandardSetup.SLS_SearchParamsInit()
    End Sub

    ''' <summary>
    ''' Sets up the coaxial light options once a run, as Old_Main does (a second set-up stops half
    ''' way on a repeated key and leaves the LED chain empty), then gives the configuration made
    ''' before this call their defaults, as Old_Main's set-up leaves them.
    ''' </summary>
    Friend Shared Sub Coax532SetUp()
        If Not mbCoax532Done Then
            SystemMivanexConfigIllum532.InitMivanexLightOptionsCoax532()
            mbCoax532Done = True
        End If
        SystemMivanexConfigIllum532.ResetMivanexCoaxOptionsToDefault532()
    End Sub

    ''' <summary>
    ''' Calls a member of the main window that is private to it.
    ''' </summary>
    Private Shared Function FormCall(ByVal frm As frmMain, ByVal szMember As String, ByVal ParamArray aoArgs() As Object) As Object
        Dim oMethod As System.Reflection.MethodInfo = GetType(frmMain).GetMethod(szMember, _
            System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
        Return oMethod.Invoke(frm, aoArgs)
    End Function

    ''' <summary>
    ''' Raises an event of a control or component as its own code does (OnLeave, OnPrintPage, ...),
    ''' so the handler the program joined to it runs.
    ''' </summary>
    Private Shared Sub EventRaise(ByVal oSource As Object, ByVal szOnEvent As String, ByVal e As EventArgs)
        Dim tSource As Type = oSource.GetType()
        Dim oMethod As System.Reflection.MethodInfo = Nothing

        Do While oMethod Is Nothing
            oMethod = tSource.GetMethod(szOnEvent, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic _
                                        Or System.Reflection.BindingFlags.DeclaredOnly, Nothing, New Type() {e.GetType()}, Nothing)
            tSource = tSource.BaseType
        Loop
        oMethod.Invoke(oSource, New Object() {e})
    End Sub

    ''' <summary>
    ''' The main window as frmMain_Load leaves it: lists filled, controls in step with the
    ''' requirements, the first search shown.
    ''' </summary>
    Private Shared Function MainWindowOpen() As frmMain
        Dim frm As frmMain

        DataLoad()
        frm = Global.ValteLix.My.MyProject.Forms.frmMain
        StateMachine.SMSet(StateMachine.STATE_CHANGING)
        Undo.BackupReqs(1)
        FormCall(frm, "SetupNoCAWarning")
        FormCall(frm, "FillLists")
        Systems.SystemDisplayHeaders(frm.grdResNET)
        FormCall(frm, "SyncCtrls")
        FormCall(frm, "SyncWarnings")
        FormCall(frm, "SliderBkup", CShort(1))
        RelCost.CostGridSetup(frm.grdCostsNET)
        FormCall(frm, "UpdateResults")
        StateMachine.SMSet(StateMachine.STATE_GROUND)
        Return frm
    End Function

    ''' <summary>
    ''' The lens part numbers of the systems the results grid lists.
    ''' </summary>
    Private Shared Function LensesListed() As List(Of String)
        Dim lstLenses As New List(Of String)
        Dim lItem As Integer

        For lItem = 1 To CInt(Systems.TotalSystemsGood())
            lstLenses.Add(Systems.GetSysDataLensPartNos(Systems.FindSystemForItem(lItem)).Trim())
        Next
        Return lstLenses
    End Function

    ''' <summary>
    ''' Clicks the row header of the first result that uses the lens szPartNos (on the focuser
    ''' nFocusType, where one is given); returns its system.
    ''' </summary>
    Private Shared Function ResultClick(ByVal frm As frmMain, ByVal szPartNos As String, _
                                        Optional ByVal nFocusType As ValteLixConsts.CyneTiaFocusType? = Nothing) As Integer
        Dim lItem As Integer
        Dim lSystem As Integer

        For lItem = 1 To CInt(Systems.TotalSystemsGood())
            lSystem = Systems.FindSystemForItem(lItem)
            If Systems.GetSysDataLensPartNos(lSystem).Trim() = szPartNos AndAlso _
               (Not nFocusType.HasValue OrElse Systems.GetSysDataFocusType(lSystem) = nFocusType.Value) Then
                ' system n is on grid row n + 1 (row 0 is the theory, row 1 a gap)
                EventRaise(frm.grdResNET, "OnRowHeaderMouseClick", _
                           New DataGridViewCellMouseEventArgs(-1, lItem + 1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
                Return lSystem
            End If
        Next
        Assert.True(False, "no result uses the lens " & szPartNos)
        Return 0
    End Function

    <Fact>
    Public Sub WorkingDistanceTypedThenUndo_RestoresThePreviousRequirements()
        Dim frm As frmMain = MainWindowOpen()
        Dim lstLensesBefore As List(Of String) = LensesListed()

        ' type 300 into the working distance box and leave it
        frm.txtSpecCongVal.Text = "300"
        EventRaise(frm.txtSpecCongVal, "OnLeave", EventArgs.Empty)
        Assert.Equal(300.0, CDbl(Requirements.ReqsGetSpecCongVal()), TOL)
        Assert.Equal("300.0mm", frm.txtSpecCongVal.Text)
        Assert.NotEqual(lstLensesBefore, LensesListed())

        frm.tlbbuUndo.PerformClick()

        Assert.Equal(500.0, CDbl(Requirements.ReqsGetSpecCongVal()), TOL)
        Assert.Equal("500.0mm", frm.txtSpecCongVal.Text)
        Assert.Equal(0, frm.tbarSpecCongVal.Value)
        Assert.Equal(lstLensesBefore, LensesListed())

        ' the object size slider moved two steps (20 mm + 2 x 5 %), then a size typed: Undo brings back
        ' the size and the slider's place, from which the slider goes on
        frm.tbarSpecObjSize.Value = 2
        Assert.Equal("22.0mm", frm.txtSpecObjSizeVal.Text)
        frm.txtSpecObjSizeVal.Text = "30"
        EventRaise(frm.txtSpecObjSizeVal, "OnLeave", EventArgs.Empty)
        Assert.Equal("30.0mm", frm.txtSpecObjSizeVal.Text)
        Assert.Equal(0, frm.tbarSpecObjSize.Value)
        frm.tlbbuUndo.PerformClick()
        Assert.Equal("22.0mm", frm.txtSpecObjSizeVal.Text)
        Assert.Equal(2, frm.tbarSpecObjSize.Value)
        frm.tbarSpecObjSize.Value = 3
        Assert.Equal("23.0mm", frm.txtSpecObjSizeVal.Text)

        ' a combo box choice is undone the same way
        frm.cmbSpecCong.SelectedIndex = 1
        Assert.Equal(CShort(1), Requirements.ReqsGetSpecCongType())
        frm.tlbbuUndo.PerformClick()
        Assert.Equal(CShort(0), Requirements.ReqsGetSpecCongType())
        Assert.Equal(0, frm.cmbSpecCong.SelectedIndex)
    End Sub

    <Fact>
    Public Sub LensTypeBoxes_FilterTheResults()
        Dim frm As frmMain = MainWindowOpen()
        Dim lstLenses As List(Of String) = LensesListed()
        Dim lItem As Integer
        Dim lSystem As Integer

        Assert.Contains(PART_LENS_APO_RODAGON_90, lstLenses)
        Assert.Contains(PART_LENS_MIVANEX_04_06, lstLenses)

        ' SWIR: Mivanex systems only with a SWIR alternative, the other families as they were
        frm.chkResLensFlag_MivanexSWIR.Checked = True
        Assert.True(SystemMivanexSWIR.MivanexSWIROnly)
        For lItem = 1 To CInt(Systems.TotalSystemsGood())
            lSystem = Systems.FindSystemForItem(lItem)
            If Systems.GetSysDataLensFamily(lSystem) = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                Assert.True(Lenses.LensGetByCode(Systems.GetSysDataLensPartNos(lSystem).Trim()).tAfocalMivanex.bSWIRAlt)
            End If
        Next
        Assert.DoesNotContain(PART_LENS_MIVANEX_04_06, LensesListed())
        Assert.Contains(PART_LENS_APO_RODAGON_90, LensesListed())
        frm.chkResLensFlag_MivanexSWIR.Checked = False
        Assert.Equal(lstLenses, LensesListed())

        ' Standard lenses off: none of the shipped lenses carries another type, so no result is left
        ' and the grid shows the theory row alone
        frm.chkResLensFlag_Standard.Checked = False
        Assert.False(Requirements.ReqsGetLensFlag(ValteLixConsts.LensFlags.enLFg_00Standard))
        Assert.Equal(0, CInt(Systems.TotalSystemsGood()))
        Assert.True(frm.grdResNET.RowCount <= 2)
        frm.chkResLensFlag_Standard.Checked = True
        Assert.Equal(lstLenses, LensesListed())
    End Sub

    <Fact>
    Public Sub ResultClickedThenQuote_TheRequestHoldsThePartsOfTheCostGrid()
        Dim frm As frmMain = MainWindowOpen()
        Dim lSystem As Integer = ResultClick(frm, PART_LENS_APO_RODAGON_90)
        Dim szBody As String
        Dim lstParts As New List(Of String)
        Dim nRow As Integer
        Dim szPart As String

        ' the row click selects the system and fills its drawings and cost grid
        Assert.Contains("Lens: Apo-Rodagon-N 90 [" & PART_LENS_APO_RODAGON_90 & "]", frm.lblDataOne.Text)
        Assert.NotNull(frm.picSchematic.Image)
        Assert.NotNull(frm.picPartsDrg.Image)
        Assert.NotNull(frm.picPartsDrgPrint.Image)
        For nRow = 0 To frm.grdCostsNET.RowCount - 3
            szPart = CStr(frm.grdCostsNET.Rows(nRow).Cells(RelCost.CostCols.enCC1_PARTCODE).FormattedValue).Trim()
            lstParts.Add(szPart)
            If Lenses.IsLensWithPartCode(szPart) Then
                Assert.True(Lenses.LensGetByCode(szPart).sCost > 0, "no price for " & szPart)
            Else
                Assert.True(RelCost.GetCost(szPart) > 0, "no price for " & szPart)
            End If
        Next
        Assert.Equal(PART_LENS_APO_RODAGON_90, lstParts(0))
        Assert.Contains(PART_FOCUSER_MODULAR, lstParts)
        Assert.Equal("$2865", CStr(frm.grdCostsNET.Rows(frm.grdCostsNET.RowCount - 1).Cells(RelCost.CostCols.enCC3_COST).FormattedValue).Trim())

        ' what the Quote button hands to the mail client
        szBody = CStr(FormCall(frm, "EmailRFQ_Body", lSystem, Systems.GetSysDataLensFamily(lSystem)))

        Assert.Contains("Please would you quote for XXX sets of the following items:", szBody)
        For Each szPart In lstParts
            Assert.Contains("1x...." & szPart & " [", szBody)
        Next
        Assert.Contains("1x...." & PART_LENS_APO_RODAGON_90 & " [Apo-Rodagon-N 90]", szBody)
        Assert.Contains("FWD: " & WebEmail.pseudo_tab & "500.0mm", szBody)
        Assert.Contains("Adapter: " & WebEmail.pseudo_tab & "C-Mount", szBody)
    End Sub

    ''' <summary>
    ''' A result with two extension tubes (Rogonar-S 100 on Smart Focus): each tube's cost row
    ''' shows its own price.
    ''' </summary>
    <Fact>
    Public Sub ResultWithTwoTubesClicked_EachTubeRowShowsItsOwnPrice()
        Dim frm As frmMain = MainWindowOpen()
        Dim lstCosts As New List(Of String)

        ResultClick(frm, PART_LENS_ROGONAR_S_100, ValteLixConsts.CyneTiaFocusType.enFT_SmartFocus)
        For Each row As DataGridViewRow In frm.grdCostsNET.Rows
            lstCosts.Add(CStr(row.Cells(RelCost.CostCols.enCC1_PARTCODE).FormattedValue).Trim() & " " & _
                         CStr(row.Cells(RelCost.CostCols.enCC3_COST).FormattedValue).Trim())
        Next
        Assert.Contains("2408-021-109-00 $95", lstCosts)
        Assert.Contains("2408-021-110-00 $120", lstCosts)
    End Sub

    ''' <summary>
    ''' The datasheet preview ticked while no result is listed opens on the first result clicked.
    ''' </summary>
    <Fact>
    Public Sub PreviewTickedBeforeAnyResult_ShowsTheClickedResultsDatasheet()
        Dim frm As frmMain = MainWindowOpen()

        frm.chkResLensFlag_Standard.Checked = False
        frm.chkPDFPreview.Checked = True
        Try
            frm.chkResLensFlag_Standard.Checked = True
            ResultClick(frm, PART_LENS_APO_RODAGON_90)
            Assert.StartsWith("Apo-Rodagon-N 90:", Application.OpenForms.OfType(Of frmPDFPreview)().Single().lblFile.Text)
        Finally
            frm.chkPDFPreview.Checked = False
        End Try
    End Sub

    ''' <summary>
    ''' Prints the next page of the print run onto a blank sheet of 850 x 1100 through the print
    ''' document's PrintPage event; returns how many of the points sampled every 5 pixels are inked.
    ''' (Under Mono with no printer the preview dialog stops before it asks for a page.)
    ''' </summary>
    Private Shared Function PagePrint(ByVal frm As frmMain, ByRef bMorePages As Boolean) As Integer
        Dim ePage As System.Drawing.Printing.PrintPageEventArgs
        Dim nX, nY As Integer
        Dim nInked As Integer

        Using bmpPage As New Bitmap(850, 1100)
            Using g As Graphics = Graphics.FromImage(bmpPage)
                g.Clear(Color.White)
                ePage = New System.Drawing.Printing.PrintPageEventArgs(g, New Rectangle(50, 50, 750, 1000), New Rectangle(0, 0, 850, 1100), Nothing)
                EventRaise(frm.prnPrintDocument, "OnPrintPage", ePage)
            End Using
            For nY = 0 To bmpPage.Height - 1 Step 5
                For nX = 0 To bmpPage.Width - 1 Step 5
                    If bmpPage.GetPixel(nX, nY).ToArgb() <> Color.White.ToArgb() Then nInked += 1
                Next
            Next
        End Using
        bMorePages = ePage.HasMorePages
        Return nInked
    End Function

    <Fact>
    Public Sub Print_DrawsTheSelectedSystemsPages()
        Dim frm As frmMain = MainWindowOpen()
        Dim bMorePages As Boolean
        Dim nPage As Integer

        ' a standard system: one page
        ResultClick(frm, PART_LENS_APO_RODAGON_90)
        EventRaise(frm.prnPrintDocument, "OnBeginPrint", New System.Drawing.Printing.PrintEventArgs())
        Assert.True(PagePrint(frm, bMorePages) > 500, "page 1 is almost blank")
        Assert.False(bMorePages)

        ' a Mivanex system, its configurator not opened: three pages
        ResultClick(frm, PART_LENS_MIVANEX_04_06)
        EventRaise(frm.prnPrintDocument, "OnBeginPrint", New System.Drawing.Printing.PrintEventArgs())
        For nPage = 1 To 3
            Assert.True(PagePrint(frm, bMorePages) > 200, "page " & nPage & " is almost blank")
            Assert.Equal(nPage < 3, bMorePages)
        Next
    End Sub

    ''' <summary>
    ''' The standard vignetting drawing's sensor (Systems.getVigFOVDrgInfo) is that of the custom
    ''' sensor of the same size: an area sensor height then width, a line sensor its length then 0.
    ''' </summary>
    <Fact>
    Public Sub VignettingSensor_StandardIsTheCustomSensorOfItsSize()
        Dim lSystem As Integer
        Dim tStd As SystemStandardVignet.VignetFOVData_Standard
        Dim tCust As SystemStandardVignet.VignetFOVData_Standard

        DataLoad()
        Systems.SystemsFindBest()
        lSystem = Systems.FindSystemForItem(1)

        ' 1/2 inch, 4.8 x 6.4 mm (the custom sizes are kept as halves)
        Requirements.ReqsSetSpecImgSizeTypeVal(CShort(ValteLixConsts.SpecImgSize.enSIS_c_0_5))
        tStd = Systems.getVigFOVDrgInfo(lSystem)
        Requirements.ReqsSetSpecImgSizeCustHeight(2.4!)
        Requirements.ReqsSetSpecImgSizeCustWidth(3.2!)
        Requirements.ReqsSetSpecImgSizeTypeVal(CShort(ValteLixConsts.SpecImgSize.enSIS_a_Cust))
        tCust = Systems.getVigFOVDrgInfo(lSystem)
        Assert.Equal(4.8!, tStd.sDim, 3)
        Assert.Equal(New Single() {tCust.sDim, tCust.sDim2}, New Single() {tStd.sDim, tStd.sDim2})

        ' the 8k line sensor, 57.3 mm
        Requirements.ReqsSetSpecImgSizeLineSensor(True)
        Requirements.ReqsSetSpecImgSizeCustWidth(28.672!)
        tCust = Systems.getVigFOVDrgInfo(lSystem)
        Requirements.ReqsSetSpecImgSizeTypeVal(CShort(ValteLixConsts.SpecImgSize.enSIS_j_ls8k_7u))
        tStd = Systems.getVigFOVDrgInfo(lSystem)
        Assert.Equal(0!, tStd.sDim2)
        Assert.Equal(New Single() {tCust.sDim, tCust.sDim2}, New Single() {tStd.sDim, tStd.sDim2})
    End Sub

    ''' <summary>
    ''' In the main window's normal display mode (not F2's demo modes) a click on the Mivanex
    ''' configurator's toolbar moves neither window.
    ''' </summary>
    <Fact>
    Public Sub ConfiguratorToolbarClick_InNormalMode_MovesNoWindow()
        Dim frm As frmMain = Global.ValteLix.My.MyProject.Forms.frmMain
        Dim frmConfig As frmMivanexConfiguration

        SystemMivanexConfiguration.ConfigMakeNew()
        frmConfig = New frmMivanexConfiguration
        Try
            frm.Location = New Point(120, 80)
            frmConfig.Location = New Point(200, 150)
            EventRaise(frmConfig.tlbTools, "OnClick", EventArgs.Empty)
            Assert.Equal(New Point(120, 80), frm.Location)
            Assert.Equal(New Point(200, 150), frmConfig.Location)
        Finally
            frmConfig.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the Mivanex configurator, as the main window does, on the Mivanex result szPartNos
    ''' (0.4x/0.6x unless given) clicked in the results grid, runs actShown once it is shown, closes
    ''' it and throws what actShown threw.
    ''' </summary>
    Private Shared Sub MivanexConfiguratorUse(ByVal actShown As Action(Of frmMivanexConfiguration), _
                                              Optional ByVal szPartNos As String = PART_LENS_MIVANEX_04_06)
        Dim frm As frmMain = MainWindowOpen()
        Dim lSystem As Integer = ResultClick(frm, szPartNos)
        Dim frmConfig As New frmMivanexConfiguration
        Dim exDialog As Exception = Nothing

        AddHandler frmConfig.Shown, Sub(sender As Object, e As EventArgs)
                                        Try
                                            actShown(frmConfig)
                                        Catch ex As Exception
                                            exDialog = ex
                                        End Try
                                        frmConfig.Close()
                                    End Sub
        frmConfig.Display(lSystem)
        If exDialog IsNot Nothing Then Throw exDialog
    End Sub

    ''' <summary>
    ''' The part numbers in the Mivanex configurator's parts grid, in its order.
    ''' </summary>
    Private Shared Function MivanexPartsListed(ByVal frmConfig As frmMivanexConfiguration) As List(Of String)
        Dim lstParts As New List(Of String)

        For Each row As DataGridViewRow In frmConfig.grdPartsList.Rows
            lstParts.Add(CStr(row.Cells(4).Value))
        Next
        Return lstParts
    End Function

    ''' <summary>
    ''' The Mivanex configurator's New: after a 7:1 zoom and coaxial light were chosen, the parts
    ''' list holds the parts of the options New shows (fixed magnification, no illumination), and
    ''' coaxial light chosen then lists the parts it lists on the configurator's first opening.
    ''' </summary>
    <Fact>
    Public Sub MivanexConfiguratorNew_PartsFollowTheOptionsShown()
        Dim lstParts As New List(Of String)

        MivanexConfiguratorUse(Sub(frmConfig As frmMivanexConfiguration)
                                   Dim lstCoaxFirst As List(Of String)
                                   frmConfig.lstConfigTypeLighting.SelectedIndex = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                                   lstCoaxFirst = MivanexPartsListed(frmConfig)
                                   Assert.Contains(PART_MIVANEX_COAX_LED, lstCoaxFirst)
                                   frmConfig.lstConfigTypeZM_Br1.SelectedIndex = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                                   frmConfig.tlbbuNewConfig.PerformClick()
                                   Assert.Equal(SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED, CType(frmConfig.lstConfigTypeZM_Br1.SelectedIndex, SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM))
                                   Assert.Equal(SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.NONE, CType(frmConfig.lstConfigTypeLighting.SelectedIndex, SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING))
                                   lstParts = MivanexPartsListed(frmConfig)
                                   frmConfig.lstConfigTypeLighting.SelectedIndex = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                                   Assert.Equal(lstCoaxFirst, MivanexPartsListed(frmConfig))
                               End Sub)
        Assert.Contains(PART_MIVANEX_APERTURE_SET, lstParts)
        Assert.Contains(PART_MIVANEX_LFM_BASIC, lstParts)
        Assert.DoesNotContain(SystemMivanexConfiguration.OPTM_GR3_ZOOMMOD_7_1_MANUAL, lstParts)
        Assert.DoesNotContain(SystemMivanexConfiguration.OPTM_GR4_LFMOD_COAXILLUM, lstParts)
    End Sub

    ''' <summary>
    ''' A part's "Download" in the Mivanex configurator's parts grid asks the server for a model
    ''' file that the stand-in serves.
    ''' </summary>
    <Fact>
    Public Sub MivanexConfiguratorDownload_AsksForAFileTheServerHolds()
        Dim szModel As String = ""

        MivanexConfiguratorUse(Sub(frmConfig As frmMivanexConfiguration)
                                   szModel = MagXTests.ModelFileRequested(frmConfig.grdPartsList, 4, 9, PART_MIVANEX_LFM_BASIC)
                               End Sub)
        Assert.True(File.Exists(Path.Combine(Path.Combine(Path.Combine(UpdateAndModelsTests.StandInFolder(), "models3d"), "mivanex"), szModel)), "the server is asked for " & szModel)
    End Sub

    ''' <summary>
    ''' The Mivanex configurator's Undo after a coaxial light item's choice was changed in its grid
    ''' brings back the earlier choice and its parts.
    ''' </summary>
    <Fact>
    Public Sub MivanexConfiguratorUndo_BringsBackTheCoaxItemChoice()
        MivanexConfiguratorUse(Sub(frmConfig As frmMivanexConfiguration)
                                   Dim nScheme As SystemMivanexConfigIllum532.MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532
                                   Dim nItem As Integer = 0
                                   Dim nChoice0, nChoice1 As Integer
                                   Dim lstParts0 As List(Of String)
                                   frmConfig.lstConfigTypeLighting.SelectedIndex = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                                   nScheme = SystemMivanexConfiguration.SysLightCoax532Scheme
                                   Do Until SystemMivanexConfigIllum532.IsValidItemChoice532(nScheme, nItem, 1)
                                       nItem += 1
                                   Loop
                                   nChoice0 = SystemMivanexConfiguration.SysLightCoax532ItemChoicesAll(nScheme, nItem)
                                   nChoice1 = If(nChoice0 = 0, 1, 0)
                                   lstParts0 = MivanexPartsListed(frmConfig)
                                   ' grid column 1 is choice 0
                                   frmConfig.grdSysLightCoax532.CurrentCell = frmConfig.grdSysLightCoax532(nChoice1 + 1, nItem)
                                   Assert.Equal(nChoice1, SystemMivanexConfiguration.SysLightCoax532ItemChoicesAll(nScheme, nItem))
                                   Assert.NotEqual(lstParts0, MivanexPartsListed(frmConfig))
                                   frmConfig.tlbbuUndo.PerformClick()
                                   Assert.Equal(nChoice0, SystemMivanexConfiguration.SysLightCoax532ItemChoicesAll(nScheme, nItem))
                                   Assert.Equal(lstParts0, MivanexPartsListed(frmConfig))
                               End Sub)
    End Sub

    ''' <summary>
    ''' The Mivanex set-up shows the selected system in the four columns of its grid, also after
    ''' the standard sensors are shown.
    ''' </summary>
    <Fact>
    Public Sub MivanexSetup_SelectedSystemGridKeepsItsFourColumns()
        Dim frmSetup As New frmMivanexSetup
        Dim lstColumns As New List(Of Integer)
        Dim nLens As Integer

        DataLoad()
        AddHandler frmSetup.Shown, Sub(sender As Object, e As EventArgs)
                                       lstColumns.Add(frmSetup.grdSelSystem.ColumnCount)
                                       frmSetup.chkBoxShowStandardSensors.Checked = True
                                       lstColumns.Add(frmSetup.grdSelSystem.ColumnCount)
                                       frmSetup.Close()
                                   End Sub
        frmSetup.Display(nLens)
        Assert.Equal(New List(Of Integer) From {4, 4}, lstColumns)
    End Sub

    ''' <summary>
    ''' The Mivanex configurator opened on a microscope objective result after a result with another
    ''' lower lens offers the objective's custom mirror cube and its adapter among the level-4
    ''' accessories.
    ''' </summary>
    <Fact>
    Public Sub MivanexConfiguratorOnObjectiveAfterOtherLens_OffersTheCustomMirrorCube()
        Dim frm As frmMain
        Dim lstOptions As New List(Of String)

        MivanexConfiguratorUse(Sub(frmConfig As frmMivanexConfiguration)
                               End Sub)
        frm = Global.ValteLix.My.MyProject.Forms.frmMain
        frm.txtSpecCongVal.Text = "34"
        EventRaise(frm.txtSpecCongVal, "OnLeave", EventArgs.Empty)
        frm.txtSpecObjSizeVal.Text = "4.8"
        EventRaise(frm.txtSpecObjSizeVal, "OnLeave", EventArgs.Empty)
        MivanexConfiguratorUse(Sub(frmConfig As frmMivanexConfiguration)
                                   For Each tAccessory In SystemMivanexConfiguration.AccessoryListOptions(SystemMivanexConfiguration.MIVANEX_LEVEL.LVL4_LENS_FORMER)
                                       lstOptions.Add(tAccessory.szPartCode)
                                   Next
                               End Sub, PART_LENS_MIVANEX_2X_05)
        Assert.Contains(SystemMivanexConfiguration.OPTM_ACCESSORY_MIRROR_CUBE_CUST_VALVITO, lstOptions)
        Assert.Contains(SystemMivanexConfiguration.OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER, lstOptions)
    End Sub

End Class
