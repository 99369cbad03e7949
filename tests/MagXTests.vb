''' <summary>
''' mag.x: the Setup dialog (frmMagXSetup) with what the main window then does
''' (CheckChangeSensorDims, SetSpecsForMagX, the search), the configurator (frmMagXConfiguration)
''' whose option groups 1 to 7 each change the parts list, and MX_SplitCost, which turns one
''' costed line into a grid row. The dialogs are shown, so a display is needed (Xvfb under Mono);
''' the dialog tests read the shipped lens data (CCD5*.txt beside the test assembly, mag.x lenses
''' in CCD53afocal.txt).
''' </summary>
<Collection("LensData")>
Public Class MagXTests
    Implements IDisposable

    ''' <summary>
    ''' Passed as the precision to Assert.Equal on doubles, so values are compared after rounding to
    ''' 3 decimal places.
    ''' </summary>
    Private Const TOL_SPEC As Integer = 3

    ' Part numbers of the options the configurator test switches on (SystemMagXConfiguration)
    Private Const PART_BASE_STANDARD As String = "G192-080-000"
    ''' <summary>
    ''' These part numbers are looked for in the configurator's parts grid before and after each
    ''' option is chosen. PART_BASE_FILTER is the base unit the test starts from, and
    ''' PART_BASE_STANDARD, chosen last, is expected back in Gr1BaseUnit.
    ''' </summary>
    Private Const PART_BASE_FILTER As String = "G192-082-000"
    Private Const PART_FIBER_ADAPTER_7MM As String = "G192-045-000"
    Private Const PART_FIBER_ADAPTER_9MM As String = "G192-043-000"
    Private Const PART_FILTER_POLARIZ As String = "G192-080-919"
    Private Const PART_MOVER_PIEZO As String = "4401-535-822-01"
    ''' <summary>
    ''' This number is not looked for in the grid. It is the expected start of the second autofocus
    ''' list item once the piezo actuator is chosen.
    ''' </summary>
    Private Const PART_AUTOFOCUS_PIEZO As String = "2421-004-274-00"
    Private Const PART_X95_CARRIER As String = "G192-080-912"
    Private Const PART_DARKFIELD As String = "G192-044-901"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test. The invariant
    ''' culture fixes number formats such as the "." in "$123.5", and the setup calls rebuild the
    ''' start-up tables and default requirements that the dialogs read.
    ''' </summary>
    Public Sub New()
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
        ' the start-up state the dialogs work on (AMain.Old_Main)
        Requirements.SetupImgFormats()
        ValteLixConsts.SetupCofCPresetValues()
        ValteLixConsts.SetupDoFFn()
        ValteLixConsts.SetupMagScaleValues()
        Requirements.ReqsDefault()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Requirements are shared, so they are reset after each test and the next test in the
        ' LensData collection starts from the defaults.
        Requirements.ReqsDefault()
    End Sub

    ''' <summary>
    ''' Lens and parts data are read only when not yet loaded, but the three configurator setup
    ''' calls run on every call.
    ''' </summary>
    Private Shared Sub MagXDataLoad()
        If Lenses.LensNos() = 0 Then
            Lenses.LensDataRead()
        End If
        Assert.True(Lenses.LensNos() > 0, "no lenses read: CCD5*.txt must lie beside the test assembly")
        If Not PartsList.HasPartsList() Then
            PartsList.PartsListDataRead()
            PartsList.PartsListDataReadMivanex()
        End If
        SystemMagXConfiguration.MagX_PartDescDictionarySetup()
        SystemMagXConfiguration.MagX_SetupDrgDims()
        SystemMagXConfiguration.Gr5CATypesAllPartCodeSetDefNew()
    End Sub

    ''' <summary>
    ''' What the main window does after the Setup dialog's OK (frmMain.MagX_Setup), then the search;
    ''' returns the found system of the lens, or -1.
    ''' </summary>
    Private Shared Function SetupAndSearch(ByVal nLens As Integer, ByVal nCameraAdapter As Integer) As Integer
        Dim szMsg As String = ""
        Dim szTitle As String = ""
        ' The trimmed part number is what found systems are matched on below.
        Dim szPartNos As String = Lenses.LensGet(CShort(nLens)).szPartNos.Trim()
        Dim lItem As Integer
        Dim lSystem As Integer

        ' CheckChangeSensorDims must accept the lens and adapter; if it refuses, its message
        ' becomes the failure text.
        Assert.True(SystemMagX.CheckChangeSensorDims(nLens, nCameraAdapter, szMsg, szTitle), szMsg)
        SystemMagX.SetSpecsForMagX(nLens, nCameraAdapter)
        ' SetSpecsForMagX writes the specs the search then uses, so it must come before
        ' SystemsFindBest.
        Systems.SystemsFindBest()
        ' Good systems are numbered as items from 1, and each maps to a system number. The first
        ' system of family MagX with the lens's part number is returned, else -1.
        For lItem = 1 To CInt(Systems.TotalSystemsGood())
            lSystem = Systems.FindSystemForItem(lItem)
            If Systems.GetSysDataLensFamily(lSystem) = ValteLixConsts.CyneTiaLensType.enLT_MagX _
                    And Systems.GetSysDataLensPartNos(lSystem).Trim() = szPartNos Then
                Return lSystem
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The part numbers in the configurator's parts grid, without the spacer and totals rows.
    ''' </summary>
    Private Shared Function PartsShown(ByVal frm As frmMagXConfiguration) As List(Of String)
        Dim lstParts As New List(Of String)
        Dim row As DataGridViewRow
        Dim szPart As String
        For Each row In frm.grdCostsNet.Rows
            ' RES_COLS_MAGX values index the grid directly, with no minus one. Rows whose part
            ' cell is empty, the spacer and totals rows, are skipped.
            szPart = CStr(row.Cells(SystemMagXConfiguration.RES_COLS_MAGX.enCC1_PARTCODE).Value)
            If szPart <> "" Then lstParts.Add(szPart)
        Next
        Return lstParts
    End Function

    ''' <summary>
    ''' Clicks the part's "Download" link in a configurator's parts grid (part number in column
    ''' nColPart, link in nColModel) and returns the file name the download dialog asks the server
    ''' for, joined as frmDownload.StartNextDownload joins it; the dialog is closed before a
    ''' download starts.
    ''' </summary>
    Friend Shared Function ModelFileRequested(ByVal grd As DataGridView, ByVal nColPart As Integer, ByVal nColModel As Integer, ByVal szPart As String) As String
        Dim szFile As String = ""
        ' A Windows Forms timer ticks on the UI thread while the download dialog runs, so its
        ' handler can read the dialog's fields and close it before any download starts.
        Dim tmr As New System.Windows.Forms.Timer
        Dim nRow As Integer

        tmr.Interval = 100
        AddHandler tmr.Tick, Sub(sender As Object, e As EventArgs)
                                 Dim t3DModels() As Models3DMultiple.Model3DInfo
                                 Dim szExt As String
                                 For Each frmOpen As Form In Application.OpenForms
                                     If TypeOf frmOpen Is frmDownload Then
                                         tmr.Stop()
                                         ' m3DModels and mszFileExt are private to frmDownload and
                                         ' are read by reflection; only the first model's file
                                         ' name is used.
                                         t3DModels = CType(GetType(frmDownload).GetField("m3DModels", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).GetValue(frmOpen), Models3DMultiple.Model3DInfo())
                                         szExt = CStr(GetType(frmDownload).GetField("mszFileExt", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).GetValue(frmOpen))
                                         szFile = t3DModels(0).szFile
                                         ' The extension is appended only when the name does not
                                         ' already end with it.
                                         If Not szFile.EndsWith(szExt) Then szFile &= szExt
                                         frmOpen.Close()
                                         Exit For
                                     End If
                                 Next
                             End Sub
        ' The part must be in the grid: the loop stops at the first row whose part cell equals
        ' szPart.
        For nRow = 0 To grd.RowCount - 1
            If CStr(grd.Rows(nRow).Cells(nColPart).Value) = szPart Then Exit For
        Next
        grd.CurrentCell = grd.Rows(nRow).Cells(nColModel)
        tmr.Start()
        ' OnCellClick is protected, so it is invoked by reflection to act as a click on the link
        ' cell. The timer must already be running, since the dialog this opens is closed from its
        ' Tick.
        GetType(DataGridView).GetMethod("OnCellClick", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic) _
            .Invoke(grd, New Object() {New DataGridViewCellEventArgs(nColModel, nRow)})
        ' If no download dialog appeared, szFile is still empty.
        tmr.Dispose()
        Return szFile
    End Function

    <Fact>
    Public Sub SetupOKPutsTheLensAndAdapterInTheRequirements()
        Dim frm As New frmMagXSetup
        Dim nLens As Integer = -1
        Dim nCameraAdapter As Integer = -1
        Dim nLensRow As Integer = -1
        Dim nAdapterRow As Integer = -1
        Dim nAdapterShown As Integer = -1
        Dim exDialog As Exception = Nothing
        Dim tLens As Lenses.LensData
        Dim lSystem As Integer

        MagXDataLoad()
        ' The handler keeps any exception and closes the dialog so that Display returns; the test
        ' then rethrows it with context.
        AddHandler frm.Shown, Sub(sender As Object, e As EventArgs)
                                  Try
                                      Assert.True(frm.lstLens.Items.Count > 0, "no mag.x lens listed (family 4 in CCD53afocal.txt)")
                                      ' OK starts disabled and must be enabled only once both a
                                      ' lens and an adapter are selected.
                                      Assert.False(frm.comOK.Enabled)
                                      ' the last lens, then its last adapter
                                      nLensRow = frm.lstLens.Items.Count - 1
                                      frm.lstLens.SelectedIndex = nLensRow
                                      Assert.True(frm.lstCameraAdapter.Items.Count > 0, "no camera adapter fits " & frm.lstLens.Items(nLensRow).ToString())
                                      nAdapterRow = frm.lstCameraAdapter.Items.Count - 1
                                      frm.lstCameraAdapter.SelectedIndex = nAdapterRow
                                      ' The adapter number for the chosen row is worked out here,
                                      ' from the row and the lens's part number, to compare with
                                      ' what Display returns.
                                      nAdapterShown = SystemMagX.DisplayOrderToCameraAdapter(nAdapterRow, _
                                              Lenses.LensGet(CShort(SystemMagX.DisplayOrderToLens(nLensRow))).szPartNos.Trim())
                                      Assert.True(frm.comOK.Enabled)
                                      frm.comOK.PerformClick()
                                  Catch ex As Exception
                                      exDialog = ex
                                      frm.Close()
                                  End Try
                              End Sub
        ' Display fills nLens and nCameraAdapter, which start at -1, and must return True after
        ' OK.
        Dim bOK As Boolean = frm.Display(nLens, nCameraAdapter)
        If exDialog IsNot Nothing Then Throw New Exception("in the Setup dialog: " & exDialog.Message, exDialog)
        Assert.True(bOK)

        ' the lens and adapter of the rows chosen
        tLens = Lenses.LensGet(CShort(nLens))
        ' The returned lens must be the one behind the chosen row and of family MagX, and the
        ' adapter must fit it.
        Assert.Equal(SystemMagX.DisplayOrderToLens(nLensRow), nLens)
        Assert.Equal(CInt(ValteLixConsts.CyneTiaLensType.enLT_MagX), CInt(tLens.n_LensFamily))
        Assert.Equal(nAdapterShown, nCameraAdapter)
        Assert.True(SystemMagXConfiguration.IsLensOKForCameraAdapter_MagX(nCameraAdapter, tLens.szPartNos.Trim()))

        ' in the requirements, and the results follow
        lSystem = SetupAndSearch(nLens, nCameraAdapter)
        ' After the setup and search, the requirements hold the adapter, spec object type 1 with
        ' the lens's sMagMin, and type 0 with its tAfocal.sFWD, both to 3 decimals.
        Assert.Equal(CInt(nCameraAdapter), CInt(Requirements.ReqsGetLINOCameraAdapter()))
        Assert.Equal(CShort(1), Requirements.ReqsGetSpecObjType())
        Assert.Equal(CDbl(tLens.sMagMin), CDbl(Requirements.ReqsGetSpecObjSize_Mag()), TOL_SPEC)
        Assert.Equal(CShort(0), Requirements.ReqsGetSpecCongType())
        Assert.Equal(CDbl(tLens.tAfocal.sFWD), CDbl(Requirements.ReqsGetSpecCongVal()), TOL_SPEC)
        Assert.True(lSystem > 0, "the search found no system of " & tLens.szPartNos.Trim())
    End Sub

    <Fact>
    Public Sub SetupCancelReturnsFalse()
        Dim frm As New frmMagXSetup
        Dim nLens As Integer = -1
        Dim nCameraAdapter As Integer = -1

        MagXDataLoad()
        AddHandler frm.Shown, Sub(sender As Object, e As EventArgs)
                                  ' A lens is selected first when any is listed, then Cancel is
                                  ' clicked; Display must return False.
                                  If frm.lstLens.Items.Count > 0 Then frm.lstLens.SelectedIndex = 0
                                  frm.comCancel.PerformClick()
                              End Sub
        Assert.False(frm.Display(nLens, nCameraAdapter))
    End Sub

    <Fact>
    Public Sub ConfiguratorOptionInEachGroupChangesThePartsList()
        ' A ListBox that is never shown, used only to get the mag.x lens list in display order.
        Dim lst As New ListBox
        Dim nLens As Integer = -1
        Dim nCameraAdapter As Integer = -1
        Dim nRow As Integer
        Dim nLensRow As Integer
        Dim szPartNos As String
        Dim lSystem As Integer
        Dim frm As frmMagXConfiguration
        Dim exDialog As Exception = Nothing
        Dim aszSteps As New List(Of String)
        Dim bUpdate As Boolean
        Dim szModel As String = ""
        Dim szCAChosen As String = ""
        Dim szCAShown As String = ""

        MagXDataLoad()
        ' A mag.x lens and an adapter with two camera adapter parts at least, so that group 5 has a
        ' choice.
        SystemMagX.FillListMagXLenses(lst)
        Assert.True(lst.Items.Count > 0, "no mag.x lens in the lens data (family 4 in CCD53afocal.txt)")
        ' Takes the first lens in display order that has an adapter type with at least two camera
        ' adapter parts, so group 5 below can switch to another part.
        For nLensRow = 0 To lst.Items.Count - 1
            szPartNos = Lenses.LensGet(CShort(SystemMagX.DisplayOrderToLens(nLensRow))).szPartNos.Trim()
            Dim lstCA As New ListBox
            SystemMagX.FillListMagXCameraAdapter(szPartNos, lstCA)
            For nRow = 0 To lstCA.Items.Count - 1
                If SystemMagXConfiguration.Gr5CATypePartCodesNos(szPartNos, CType(SystemMagX.DisplayOrderToCameraAdapter(nRow, szPartNos), ValteLixConsts.CyneTiaCameraAdapt), True) >= 2 Then
                    nLens = SystemMagX.DisplayOrderToLens(nLensRow)
                    nCameraAdapter = SystemMagX.DisplayOrderToCameraAdapter(nRow, szPartNos)
                    Exit For
                End If
            Next
            If nLens >= 0 Then Exit For
        Next
        Assert.True(nLens >= 0, "no mag.x lens with an adapter type of two camera adapter parts")

        lSystem = SetupAndSearch(nLens, nCameraAdapter)
        Assert.True(lSystem > 0, "the search found no system of the mag.x lens")

        ' A known start: filter-capable base unit, 7 mm fiber adapter, nothing else chosen
        SystemMagXConfiguration.Gr1BaseUnit = PART_BASE_FILTER
        ' The configurator's choices live in shared fields of SystemMagXConfiguration. Setting
        ' them before the form opens gives the known starting list that the DoesNotContain checks
        ' below rely on.
        SystemMagXConfiguration.Gr2LightSourceOption = SystemMagXConfiguration.OrderGr2LightSourceOptions.ORDER_LSOP_0_NONE
        SystemMagXConfiguration.Gr2FiberAdapter = PART_FIBER_ADAPTER_7MM
        SystemMagXConfiguration.Gr3FilterPair = SystemMagXConfiguration.MAGX_FILTERS_POL.FPP0_DD
        SystemMagXConfiguration.Gr4MoverActuator = SystemMagXConfiguration.OrderGr4MoverAct.ORDER_MOVE_ACT_0_NONE
        SystemMagXConfiguration.Gr4MoverAutofocus = SystemMagXConfiguration.OrderGr4MoverAuto.ORDER_MOVE_AUTO_0_NONE
        SystemMagXConfiguration.Gr6MountX95Carrier = False
        SystemMagXConfiguration.Gr6MountAdaptType = SystemMagXConfiguration.OrderGr6MountAdapter.ORDER_MOUNT_a_NONE
        SystemMagXConfiguration.Gr7ItemsUsed(SystemMagXConfiguration.OrderGr7Misc.ORDER_MISC_1_DARKFIELD) = False

        ' as the main window does before opening the configurator
        SystemMagXConfiguration.MX_PartNosTubeLensCurr = Systems.GetSysDataLensPartNos(lSystem)
        ' MX_PartNosTubeLensCurr, set just above from the found system, is what the form opens
        ' with.
        frm = New frmMagXConfiguration
        AddHandler frm.Shown, Sub(sender As Object, e As EventArgs)
                                  Dim lstBefore As List(Of String)
                                  Dim lstAfter As List(Of String)
                                  Dim szCA As String
                                  ' The adapter number is cast to the adapter enum once here, for
                                  ' the group 5 part code lookup.
                                  Dim nCA As ValteLixConsts.CyneTiaCameraAdapt = CType(nCameraAdapter, ValteLixConsts.CyneTiaCameraAdapt)
                                  Try
                                      ' the drawing and the grid with its totals row
                                      Assert.NotNull(frm.picDrawing.Image)
                                      With frm.grdCostsNet
                                          ' Five columns with a link column for the solid model,
                                          ' and the last row, the totals row, offers "All files".
                                          Assert.Equal(5, .ColumnCount)
                                          Assert.IsType(Of DataGridViewLinkColumn)(.Columns(SystemMagXConfiguration.RES_COLS_MAGX.enCC4_SOLIDMODEL))
                                          Assert.Equal("All files", CStr(.Rows(.RowCount - 1).Cells(SystemMagXConfiguration.RES_COLS_MAGX.enCC4_SOLIDMODEL).Value))
                                      End With
                                      lstBefore = PartsShown(frm)
                                      Assert.Contains(PART_BASE_FILTER, lstBefore)
                                      Assert.Contains(PART_FIBER_ADAPTER_7MM, lstBefore)

                                      ' 2 light chain: the other fiber adapter
                                      frm.lstGr2FiberAdapters.SelectedIndex = SystemMagXConfiguration.GetListItemFromPartCodeGr2FiberAdapter(PART_FIBER_ADAPTER_9MM)
                                      ' Each step rereads the grid, and the next step's
                                      ' DoesNotContain uses that latest list.
                                      lstAfter = PartsShown(frm)
                                      Assert.Contains(PART_FIBER_ADAPTER_9MM, lstAfter)
                                      Assert.DoesNotContain(PART_FIBER_ADAPTER_7MM, lstAfter)
                                      aszSteps.Add("2")

                                      ' 3 filters: a pair of polarizing filters
                                      Assert.True(frm.lstGr3FilterPair.Enabled)
                                      Assert.DoesNotContain(PART_FILTER_POLARIZ, lstAfter)
                                      frm.lstGr3FilterPair.SelectedIndex = SystemMagXConfiguration.MAGX_FILTERS_POL.FPP1_PP
                                      lstAfter = PartsShown(frm)
                                      Assert.Contains(PART_FILTER_POLARIZ, lstAfter)
                                      aszSteps.Add("3")

                                      ' 4 movers: the piezo actuator
                                      Assert.True(frm.lstGr4MoverAct.Enabled)
                                      Assert.DoesNotContain(PART_MOVER_PIEZO, lstAfter)
                                      frm.lstGr4MoverAct.SelectedIndex = SystemMagXConfiguration.OrderGr4MoverAct.ORDER_MOVE_ACT_1_PIEZO
                                      lstAfter = PartsShown(frm)
                                      Assert.Contains(PART_MOVER_PIEZO, lstAfter)
                                      ' the autofocus row offers the piezo actuator's autofocus
                                      Assert.StartsWith(PART_AUTOFOCUS_PIEZO, frm.lstGr4MoverAuto.GetItemText(frm.lstGr4MoverAuto.Items(1)))
                                      aszSteps.Add("4")

                                      ' 5 camera adapter: another part of the same adapter type
                                      Assert.True(frm.lstGr5CAOptions.Items.Count >= 2)
                                      ' The other index, 1 if 0 is selected and 0 otherwise, is
                                      ' picked. Its part code is read before the change so the
                                      ' grid can be checked for it afterwards.
                                      szCA = SystemMagXConfiguration.GetPartCodeForListItemGr5CAType(nCA, If(frm.lstGr5CAOptions.SelectedIndex = 0, 1, 0))
                                      Assert.DoesNotContain(szCA, lstAfter)
                                      frm.lstGr5CAOptions.SelectedIndex = If(frm.lstGr5CAOptions.SelectedIndex = 0, 1, 0)
                                      lstAfter = PartsShown(frm)
                                      Assert.Contains(szCA, lstAfter)
                                      ' Kept to compare with what the configurator shows when
                                      ' opened again.
                                      szCAChosen = szCA
                                      ' its 3D model: the name asked of the server is one the stand-in serves
                                      szModel = ModelFileRequested(frm.grdCostsNet, SystemMagXConfiguration.RES_COLS_MAGX.enCC1_PARTCODE, SystemMagXConfiguration.RES_COLS_MAGX.enCC4_SOLIDMODEL, szCA)
                                      ' The requested name must match a file under models3d\magx
                                      ' in the StandInFolder directory.
                                      Assert.True(File.Exists(Path.Combine(Path.Combine(Path.Combine(UpdateAndModelsTests.StandInFolder(), "models3d"), "magx"), szModel)), "the server is asked for " & szModel)
                                      aszSteps.Add("5")

                                      ' 6 mount: the X95 carrier
                                      Assert.DoesNotContain(PART_X95_CARRIER, lstAfter)
                                      frm.chkX95.Checked = True
                                      lstAfter = PartsShown(frm)
                                      Assert.Contains(PART_X95_CARRIER, lstAfter)
                                      aszSteps.Add("6")

                                      ' 7 objective accessories: darkfield
                                      Assert.True(frm.chkDarkfield.Enabled)
                                      Assert.DoesNotContain(PART_DARKFIELD, lstAfter)
                                      frm.chkDarkfield.Checked = True
                                      lstAfter = PartsShown(frm)
                                      Assert.Contains(PART_DARKFIELD, lstAfter)
                                      aszSteps.Add("7")

                                      ' 1 base unit: the standard unit, which takes no filters
                                      frm.lstGr1BaseUnit.SelectedIndex = SystemMagXConfiguration.GetListItemFromPartCodeGr1BaseUnit(PART_BASE_STANDARD)
                                      ' The base unit comes last because the standard unit takes
                                      ' no filters: it drops the polarizing filters chosen in
                                      ' group 3 and disables that list.
                                      lstAfter = PartsShown(frm)
                                      Assert.Contains(PART_BASE_STANDARD, lstAfter)
                                      Assert.DoesNotContain(PART_BASE_FILTER, lstAfter)
                                      Assert.DoesNotContain(PART_FILTER_POLARIZ, lstAfter)
                                      Assert.False(frm.lstGr3FilterPair.Enabled)
                                      aszSteps.Add("1")

                                      Assert.NotNull(frm.picDrawing.Image)
                                      ' Closing through the toolbar button lets Display return the
                                      ' value checked as bUpdate.
                                      frm.tlbbuClose.PerformClick()
                                  Catch ex As Exception
                                      exDialog = ex
                                      frm.Close()
                                  End Try
                              End Sub
        bUpdate = frm.Display(lSystem)
        ' The steps list shows which groups passed before the failure.
        If exDialog IsNot Nothing Then Throw New Exception("in the configurator after groups " & String.Join(",", aszSteps) & ": " & exDialog.Message, exDialog)
        Assert.True(bUpdate)
        ' The base unit chosen last in the dialog stays in the shared field after the dialog
        ' closes.
        Assert.Equal(PART_BASE_STANDARD, SystemMagXConfiguration.Gr1BaseUnit)

        ' opened again, the configurator keeps the camera adapter chosen
        frm = New frmMagXConfiguration
        ' The reopened form's group 5 selection is read back as a part code and compared with the
        ' one chosen before.
        AddHandler frm.Shown, Sub(sender As Object, e As EventArgs)
                                  szCAShown = SystemMagXConfiguration.GetPartCodeForListItemGr5CAType(CType(nCameraAdapter, ValteLixConsts.CyneTiaCameraAdapt), frm.lstGr5CAOptions.SelectedIndex)
                                  frm.tlbbuClose.PerformClick()
                              End Sub
        frm.Display(lSystem)
        Assert.Equal(szCAChosen, szCAShown)
    End Sub

    <Fact>
    Public Sub SplitCostSplitsATabSeparatedLineIntoItsCells()
        ' Four text columns and a link column, the five-column layout indexed 0 to 4 below.
        Dim grd As New DataGridView
        Dim nRow As Short = 0
        Dim szDesc As String
        ' Starts as Nothing; MX_SplitCost creates it, as the length check later shows.
        Dim t3DModels() As Models3DMultiple.Model3DInfo = Nothing
        Dim col3DModels As New Microsoft.VisualBasic.Collection
        Dim nCol As Integer

        ' Without the new-row placeholder, RowCount counts only the rows MX_SplitCost adds.
        grd.AllowUserToAddRows = False
        For nCol = 0 To 3
            grd.Columns.Add("grdcol" & CStr(nCol), "")
        Next
        grd.Columns.Add(New DataGridViewLinkColumn)

        ' a part with a 3D model
        szDesc = "G192-045-000" & vbTab & "Fiber adapter 7 mm" & vbTab & "1x" & vbTab & "$123.5" & vbCrLf
        ' nRow and szDesc go in by reference: nRow rises by one per row added and szDesc is
        ' emptied. The model name is trimmed, and the line's first two fields land swapped, part
        ' code in cell 1 and description in cell 0.
        SystemMagXConfiguration.MX_SplitCost(nRow, grd, szDesc, " G192-045-000_step ", Color.AliceBlue, t3DModels, col3DModels)
        Assert.Equal(CShort(1), nRow)
        Assert.Equal("", szDesc)
        Assert.Equal(1, grd.RowCount)
        With grd.Rows(0)
            Assert.Equal("Fiber adapter 7 mm", CStr(.Cells(0).Value))
            Assert.Equal("G192-045-000", CStr(.Cells(1).Value))
            Assert.Equal("1x", CStr(.Cells(2).Value))
            Assert.Equal("$123.5", CStr(.Cells(3).Value))
            Assert.Equal("Download", CStr(.Cells(4).Value))
            Assert.Equal("G192-045-000_step", CStr(.Cells(4).Tag))
            Assert.Equal(Color.AliceBlue, .DefaultCellStyle.BackColor)
        End With
        ' The model is added once to both the collection and the array, with part name,
        ' description and trimmed file name.
        Assert.Equal(1, col3DModels.Count)
        Assert.Equal(1, t3DModels.Length)
        Assert.Equal("G192-045-000", t3DModels(0).szPartName)
        Assert.Equal("Fiber adapter 7 mm", t3DModels(0).szPartDesc)
        Assert.Equal("G192-045-000_step", t3DModels(0).szFile)

        ' a part without a model: no link, no model entry
        szDesc = "G192-080-000" & vbTab & "Standard base unit" & vbTab & "2x" & vbTab & "$10" & vbCrLf
        ' An empty model name gives an empty link text and tag and adds no model entry.
        SystemMagXConfiguration.MX_SplitCost(nRow, grd, szDesc, "", Color.MintCream, t3DModels, col3DModels)
        Assert.Equal(CShort(2), nRow)
        Assert.Equal("2x", CStr(grd.Rows(1).Cells(2).Value))
        Assert.Equal("$10", CStr(grd.Rows(1).Cells(3).Value))
        Assert.Equal("", CStr(grd.Rows(1).Cells(4).Value))
        Assert.Equal("", CStr(grd.Rows(1).Cells(4).Tag))
        Assert.Equal(1, col3DModels.Count)

        ' the same model again is listed once for the download of all files
        szDesc = "G192-045-000" & vbTab & "Fiber adapter 7 mm" & vbTab & "1x" & vbTab & "$123.5" & vbCrLf
        ' A third row is added, but the model already listed is not added again.
        SystemMagXConfiguration.MX_SplitCost(nRow, grd, szDesc, "G192-045-000_step", Color.AliceBlue, t3DModels, col3DModels)
        Assert.Equal(3, grd.RowCount)
        Assert.Equal(1, col3DModels.Count)
        Assert.Equal(1, t3DModels.Length)

        ' a blank line adds no row
        szDesc = "  "
        ' Whitespace alone adds no row and leaves nRow at 3, though szDesc is still emptied.
        SystemMagXConfiguration.MX_SplitCost(nRow, grd, szDesc, "x", Color.AliceBlue, t3DModels, col3DModels)
        Assert.Equal(CShort(3), nRow)
        Assert.Equal(3, grd.RowCount)
        Assert.Equal("", szDesc)
    End Sub

End Class
