''' <summary>
''' mag.x configurator: the options of one mag.x system in groups 1 to 7, its drawing and its
''' parts and cost grid with the 3D model links. The options live in SystemMagXConfiguration; each
''' change sets the module property, syncs the lists with the rules for the base unit, redraws and
''' refills the grid. Display returns True once an option has been changed.
''' </summary>
Friend Class frmMagXConfiguration

    ''' <summary>
    ''' True until Load has filled the form, so that the picture's resizing while the form is built
    ''' draws nothing before a system is known.
    ''' </summary>
    Private mbDuringLoad As Boolean = True
    Private mbUpdate As Boolean = False     ' T if an option was changed
    Private mnState As Short = 0            ' 1 while a change is being dealt with
    Private mlSystem As Long
    Private m_BitmapPartsDrg As Bitmap
    Private mt3DModels() As Models3DMultiple.Model3DInfo
    ''' <summary>
    ''' Keyed by model file; a Microsoft.VisualBasic.Collection, so it indexes from 1.
    ''' </summary>
    Private mcol3DModels As New Collection

    ''' <summary>
    ''' ShowDialog blocks until the form closes, so the value returned is whatever mbUpdate holds
    ''' once the user has left the dialog. The caller has set MX_PartNosTubeLensCurr for lSystem.
    ''' </summary>
    Public Function Display(ByVal lSystem As Long) As Boolean
        mlSystem = lSystem
        mbDuringLoad = True
        mbUpdate = False
        Me.ShowDialog()
        Display = mbUpdate
    End Function

#Region "State"

    Private Function SMMagXGet() As Short
        SMMagXGet = mnState
    End Function

    ''' <summary>
    ''' Only state 1 shows the wait cursor; any other value restores the default cursor.
    ''' </summary>
    Private Sub SMMagXSet(ByRef nState As Short)
        mnState = nState
        If (mnState = 1) Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

#End Region

#Region "Setup"

    ''' <summary>
    ''' Fills the option lists and captions once per opening. The camera adapter subset is that of
    ''' the system's tube lens and the current adapter; the adapter chosen before stays chosen. The
    ''' DIC option is withdrawn (MAGX_DIC_TO_BE_HIDDEN), so its box is hidden and no DIC part is left
    ''' in the configuration.
    ''' </summary>
    Private Sub SetupCtrlsAll()
        Dim szCACurr As String

        SystemMagXConfiguration.SetupCtrlsGr1ListBaseUnits(lstGr1BaseUnit)
        SystemMagXConfiguration.SetupCtrlsGr2LightChainSource(lstGr2FiberAdapters, lstGr2IllumenTube, lstGr2LightSourceOptions, _
                chkGr2_0LightSource, chkGr2_1FiberGuide, chkGr2_2FiberAdapter, chkGr2_3IllumTube)
        SystemMagXConfiguration.SetupCtrlsGr3ListFilters(lstGr3FilterPair)
        SystemMagXConfiguration.SetupCtrlsGr4ListMoverAct(lstGr4MoverAct)
        szCACurr = SystemMagXConfiguration.Gr5CATypePartCodeSelected(Requirements.ReqsGetLINOCameraAdapter())
        SystemMagXConfiguration.Gr5CASubsetPrep(mlSystem)
        SystemMagXConfiguration.Gr5CATypePartCodeSet(Requirements.ReqsGetLINOCameraAdapter(), szCACurr)
        SystemMagXConfiguration.SetupCtrlsGr5ListCAOptions(lstGr5CAOptions)
        SystemMagXConfiguration.SetupCtrlsGr6X95Carrier(chkX95)
        SystemMagXConfiguration.SetupCtrlsGr7Misc(chkPiezo, chkDarkfield, chkDIC, chkX95, chkX95MountDA)

        chkDIC.Visible = Not SystemMagXConfiguration.MAGX_DIC_TO_BE_HIDDEN
        If SystemMagXConfiguration.MAGX_DIC_TO_BE_HIDDEN Then
            SystemMagXConfiguration.Gr7ItemsUsed(SystemMagXConfiguration.OrderGr7Misc.ORDER_MISC_2_DIC) = False
        End If
    End Sub

    ''' <summary>
    ''' Columns, headers and widths come from the module (RES_COLS_MAGX order). The 3D model column
    ''' is a link column, which the totals row needs. The cost column has width 0 when there are no
    ''' costs, and is then hidden.
    ''' </summary>
    Private Sub SetupResultsGrid()
        Dim nCol As Short
        Dim nWidth As Integer
        Dim colLink As DataGridViewLinkColumn

        With grdCostsNet
            .Columns.Clear()
            For nCol = SystemMagXConfiguration.RES_COLS_MAGX.enCC0_COMPONENT To SystemMagXConfiguration.RES_COLS_MAGX.enCC4_SOLIDMODEL
                If nCol = SystemMagXConfiguration.RES_COLS_MAGX.enCC4_SOLIDMODEL Then
                    colLink = New DataGridViewLinkColumn
                    colLink.HeaderText = SystemMagXConfiguration.MX_PartsGridHeader(nCol)
                    .Columns.Add(colLink)
                Else
                    .Columns.Add("grdcol" & CStr(nCol), SystemMagXConfiguration.MX_PartsGridHeader(nCol))
                End If
                nWidth = SystemMagXConfiguration.MX_GridPartsColWidth(nCol)
                With .Columns(nCol)
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    If nWidth > 0 Then
                        .Width = nWidth
                    Else
                        .Visible = False
                    End If
                End With
            Next nCol
        End With
    End Sub

#End Region

#Region "UI updates"

    ''' <summary>
    ''' Shows the module's options in the controls and enables each group as the base unit allows.
    ''' The mount and autofocus lists are built again because their rows depend on the base unit
    ''' and the actuator. Run with the state at 1, so that the selections made here are not taken
    ''' as user changes.
    ''' </summary>
    Private Sub UpdateCtrls()
        Dim szBaseUnit As String = SystemMagXConfiguration.Gr1BaseUnit
        Dim bLightChain As Boolean = SystemMagXConfiguration.RuleBaseUnitAllowLightChain(szBaseUnit)
        Dim bFiberOnly As Boolean
        Dim nCA As CyneTiaCameraAdapt = CType(Requirements.ReqsGetLINOCameraAdapter(), CyneTiaCameraAdapt)
        Dim bAllowDICLensOK As Boolean

        '*** Gr1 base unit
        lstGr1BaseUnit.SelectedIndex = SystemMagXConfiguration.GetListItemFromPartCodeGr1BaseUnit(szBaseUnit)

        '*** Gr2 light chain; the light source list holds the options in their enum order
        bFiberOnly = (SystemMagXConfiguration.Gr2LightSourceOption = SystemMagXConfiguration.OrderGr2LightSourceOptions.ORDER_LSOP_1_FIBER_ONLY)
        If SystemMagXConfiguration.Gr2LightSourceOption < lstGr2LightSourceOptions.Items.Count Then
            lstGr2LightSourceOptions.SelectedIndex = SystemMagXConfiguration.Gr2LightSourceOption
        End If
        lstGr2FiberAdapters.SelectedIndex = SystemMagXConfiguration.GetListItemFromPartCodeGr2FiberAdapter(SystemMagXConfiguration.Gr2FiberAdapter)
        lstGr2IllumenTube.SelectedIndex = SystemMagXConfiguration.GetListItemFromPartCodeGr2IllumenTube(SystemMagXConfiguration.Gr2IllumenTube)
        UpdateChkGr2(chkGr2_0LightSource, SystemMagXConfiguration.OrderGr2LightChain.ORDER_LS_0_SOURCE)
        UpdateChkGr2(chkGr2_1FiberGuide, SystemMagXConfiguration.OrderGr2LightChain.ORDER_LS_1_FIBERGUIDE)
        UpdateChkGr2(chkGr2_2FiberAdapter, SystemMagXConfiguration.OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE)
        UpdateChkGr2(chkGr2_3IllumTube, SystemMagXConfiguration.OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE)
        lstGr2LightSourceOptions.Enabled = bLightChain
        lstGr2FiberAdapters.Enabled = bLightChain And Not bFiberOnly
        lstGr2IllumenTube.Enabled = bLightChain And Not bFiberOnly _
                                    And SystemMagXConfiguration.RuleBaseUnitAllowIllumTubeInLightChain(szBaseUnit)

        '*** Gr3 filters: list row = filter pair
        lstGr3FilterPair.SelectedIndex = SystemMagXConfiguration.Gr3FilterPair
        lstGr3FilterPair.Enabled = SystemMagXConfiguration.RuleBaseUnitAllowFilterPair(szBaseUnit)

        '*** Gr4 movers: list row = actuator, autofocus
        lstGr4MoverAct.SelectedIndex = SystemMagXConfiguration.Gr4MoverActuator
        lstGr4MoverAct.Enabled = SystemMagXConfiguration.RuleBaseUnitAllowGr4MoverAct(szBaseUnit)
        SystemMagXConfiguration.SetupCtrlsGr4ListMoverAuto(lstGr4MoverAuto)
        lstGr4MoverAuto.SelectedIndex = SystemMagXConfiguration.Gr4MoverAutofocus
        lstGr4MoverAuto.Enabled = SystemMagXConfiguration.RuleBaseUnitGr4AutoIsSelectable()

        '*** Gr5 camera adapter of the current adapter type
        lstGr5CAOptions.SelectedIndex = SystemMagXConfiguration.GetListItemFromPartCodeGr5CAType(nCA, SystemMagXConfiguration.Gr5CATypePartCodeSelected(nCA))

        '*** Gr6 mount
        chkX95.Checked = SystemMagXConfiguration.Gr6MountX95Carrier
        SystemMagXConfiguration.SetupCtrlsGr6ListMount(lstGr6Mount)
        lstGr6Mount.SelectedIndex = SystemMagXConfiguration.Gr6Mount_RowForType(SystemMagXConfiguration.Gr6MountAdaptType)

        '*** Gr7 objective accessories
        chkDarkfield.Checked = SystemMagXConfiguration.Gr7ItemsUsed(SystemMagXConfiguration.OrderGr7Misc.ORDER_MISC_1_DARKFIELD)
        chkDarkfield.Enabled = SystemMagXConfiguration.RuleBaseUnitAllowGr7DarkField(szBaseUnit)
        chkDIC.Checked = SystemMagXConfiguration.Gr7ItemsUsed(SystemMagXConfiguration.OrderGr7Misc.ORDER_MISC_2_DIC)
        chkDIC.Enabled = SystemMagXConfiguration.RuleBaseUnitAllowGr7DIC(szBaseUnit, mlSystem, bAllowDICLensOK)
    End Sub

    ''' <summary>
    ''' Compulsory light chain items always read as used and cannot be switched off.
    ''' </summary>
    Private Sub UpdateChkGr2(ByVal chkItem As CheckBox, ByVal nItem As SystemMagXConfiguration.OrderGr2LightChain)
        chkItem.Checked = SystemMagXConfiguration.Gr2ItemsUsed(nItem)
        chkItem.Enabled = Not SystemMagXConfiguration.Gr2ItemCompulsary(nItem)
    End Sub

    ''' <summary>
    ''' Fills the grid from scratch in the module's order: camera adapter to objective, light chain,
    ''' filters, X95 mount, then the spacer and totals rows. The 3D model list is rebuilt with it.
    ''' </summary>
    Private Sub UpdateResGrid()
        Dim nRow As Short = 0
        Dim sCostCuml As Single = 0
        Dim szDesc As String = ""

        mcol3DModels.Clear()
        ReDim mt3DModels(0)

        SystemMagXConfiguration.MX_GridPartsCAToObj(mlSystem, grdCostsNet, nRow, sCostCuml, szDesc, mt3DModels, mcol3DModels)
        SystemMagXConfiguration.MX_GridPartsGr2LightChain(mlSystem, grdCostsNet, nRow, sCostCuml, szDesc, mt3DModels, mcol3DModels)
        SystemMagXConfiguration.MX_GridPartsGr3FilterPair(mlSystem, grdCostsNet, nRow, sCostCuml, szDesc, mt3DModels, mcol3DModels)
        SystemMagXConfiguration.MX_GridPartsGr6X95(mlSystem, grdCostsNet, nRow, sCostCuml, szDesc, mt3DModels, mcol3DModels)
        SystemMagXConfiguration.MX_GridPartsTotals(mlSystem, nRow, grdCostsNet, sCostCuml)
    End Sub

    ''' <summary>
    ''' When bGraphicsOnly is True only the drawing is made again, at the picture's current size.
    ''' </summary>
    Private Sub UpdateResults(Optional ByVal bGraphicsOnly As Boolean = False)
        If bGraphicsOnly = False Then
            UpdateResGrid()
        End If
        SystemMagXConfiguration.MagX_DrawSystem(mlSystem, picDrawing, m_BitmapPartsDrg)
    End Sub

    ''' <summary>
    ''' After a change to an option: controls, drawing and grid follow, and the caller is told.
    ''' </summary>
    Private Sub UpdateAfterChange()
        UpdateCtrls()
        UpdateResults()
        mbUpdate = True
    End Sub

#End Region

#Region "Form events"

    ''' <summary>
    ''' The state is held at 1 for the whole initial fill, so the selections made there are not
    ''' taken as user changes.
    ''' </summary>
    Private Sub frmMagXConfiguration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oApp As New CSApplication
        oApp.FormPosnGet(Me, False)

        Me.Icon = frmMain.Icon
        FormFormat.ExUIUpdt_ReStyleFormCtrls(Me, True, True)

        SMMagXSet(1)
        Me.Text = "mag.x Configurator: " & Systems.GetSysDataLensName(mlSystem)
        SetupCtrlsAll()
        SetupResultsGrid()
        UpdateCtrls()
        mbDuringLoad = False
        UpdateResults()
        SMMagXSet(0)
    End Sub

    Private Sub frmMagXConfiguration_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim oApp As New CSApplication
        oApp.FormPosnSave(Me, False, 0)
    End Sub

#End Region

#Region "Ctrl events"

    ' Gr1 base unit
    Private Sub lstGr1BaseUnit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGr1BaseUnit.SelectedIndexChanged
        If SMMagXGet() = 1 Then Exit Sub
        SMMagXSet(1)
        SystemMagXConfiguration.Gr1BaseUnit = SystemMagXConfiguration.GetPartCodeForListItemGr1BaseUnit(lstGr1BaseUnit.SelectedIndex)
        UpdateAfterChange()
        SMMagXSet(0)
    End Sub

    ' Gr2 light chain
    Private Sub lstGr2LightSourceOptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGr2LightSourceOptions.SelectedIndexChanged
        If SMMagXGet() = 1 Then Exit Sub
        SMMagXSet(1)
        SystemMagXConfiguration.Gr2LightSourceOption = CType(lstGr2LightSourceOptions.SelectedIndex, SystemMagXConfiguration.OrderGr2LightSourceOptions)
        UpdateAfterChange()
        SMMagXSet(0)
    End Sub

    Private Sub lstGr2FiberAdapters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGr2FiberAdapters.SelectedIndexChanged
        If SMMagXGet() = 1 Then Exit Sub
        SMMagXSet(1)
        SystemMagXConfiguration.Gr2FiberAdapter = SystemMagXConfiguration.GetPartCodeForListItemGr2FiberAdapter(lstGr2FiberAdapters.SelectedIndex)
        UpdateAfterChange()
        SMMagXSet(0)
    End Sub

    Private Sub lstGr2IllumenTube_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGr2IllumenTube.SelectedIndexChanged
        If SMMagXGet() = 1 Then Exit Sub
        SMMagXSet(1)
        SystemMagXConfiguration.Gr2IllumenTube = SystemMagXConfiguration.GetPartCodeForListItemGr2IllumenTube(lstGr2IllumenTube.SelectedIndex)
        UpdateAfterChange()
        SMMagXSet(0)
    End Sub

    ''' <summary>
    ''' The check boxes are light chain items 0 to 3, in their order; compulsory items ignore the
    ''' change and are shown checked again.
    ''' </summary>
    Private Sub chkGr2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGr2_0LightSource.CheckedChanged, chkGr2_1FiberGuide.CheckedChanged, chkGr2_2FiberAdapter.CheckedChanged, chkGr2_3IllumTube.CheckedChanged
        Dim nItem As SystemMagXConfiguration.OrderGr2LightChain
        If SMMagXGet() = 1 Then Exit Sub
        SMMagXSet(1)
        If sender Is chkGr2_0LightSource Then
            nItem = SystemMagXConfiguration.OrderGr2LightChain.ORDER_LS_0_SOURCE
        ElseIf sender Is chkGr2_1FiberGuide Then
            nItem = SystemMagXConfiguration.OrderGr2LightChain.ORDER_LS_1_FIBERGUIDE
        ElseIf sender Is chkGr2_2FiberAdapter Then
            nItem = SystemMagXConfiguration.OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE
        Else
            nItem = SystemMagXConfiguration.OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE
        End If
        SystemMagXConfiguration.Gr2ItemsUsed(nItem) = CType(sender, CheckBox).Checked
        UpdateAfterChange()
        SMMagXSet(0)
    End Sub

    ' Gr3 filters
    Private Sub lstGr3FilterPair_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGr3FilterPair.SelectedIndexChanged
        If SMMagXGet() = 1 Then Exit Sub
        SMMagXSet(1)
        SystemMagXConfiguration.Gr3FilterPair = CType(lstGr3FilterPair.SelectedIndex, SystemMagXConfiguration.MAGX_FILTERS_POL)
        UpdateAfterChange()
        SMMagXSet(0)
    End Sub

    ' Gr4 movers
    Private Sub lstGr4MoverAct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGr4MoverAct.SelectedIndexChanged
        If SMMagXGet() = 1 Then Exit Sub
        SMMagXSet(1)
        SystemMagXConfiguration.Gr4MoverActuator = CType(lstGr4MoverAct.SelectedIndex, SystemMagXConfiguration.OrderGr4MoverAct)
        UpdateAfterChange()
        SMMagXSet(0)
    End Sub

    Private Sub lstGr4MoverAuto_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGr4MoverAuto.SelectedIndexChanged
        If SMMagXGet() = 1 Then Exit Sub
        SMMagXSet(1)
        SystemMagXConfiguration.Gr4MoverAutofocus = CType(lstGr4MoverAuto.SelectedIndex, SystemMagXConfiguration.OrderGr4MoverAuto)
        UpdateAfterChange()
        SMMagXSet(0)
    End Sub

    ' Gr5 camera adapter
    Private Sub lstGr5CAOptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGr5CAOptions.SelectedIndexChanged
        Dim nCA As CyneTiaCameraAdapt
        If SMMagXGet() = 1 Then Exit Sub
        SMMagXSet(1)
        nCA = CType(Requirements.ReqsGetLINOCameraAdapter(), CyneTiaCameraAdapt)
        SystemMagXConfiguration.Gr5CATypePartCodeSet(nCA, SystemMagXConfiguration.GetPartCodeForListItemGr5CAType(nCA, lstGr5CAOptions.SelectedIndex))
        UpdateAfterChange()
        SMMagXSet(0)
    End Sub

    ' Gr6 mount
    Private Sub chkX95_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkX95.CheckedChanged
        If SMMagXGet() = 1 Then Exit Sub
        SMMagXSet(1)
        SystemMagXConfiguration.Gr6MountX95Carrier = chkX95.Checked
        UpdateAfterChange()
        SMMagXSet(0)
    End Sub

    Private Sub lstGr6Mount_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGr6Mount.SelectedIndexChanged
        If SMMagXGet() = 1 Then Exit Sub
        SMMagXSet(1)
        SystemMagXConfiguration.Gr6MountAdaptType = SystemMagXConfiguration.Gr6Mount_TypeForRow(lstGr6Mount.SelectedIndex)
        UpdateAfterChange()
        SMMagXSet(0)
    End Sub

    ' Gr7 objective accessories
    Private Sub chkDarkfield_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDarkfield.CheckedChanged
        If SMMagXGet() = 1 Then Exit Sub
        SMMagXSet(1)
        SystemMagXConfiguration.Gr7ItemsUsed(SystemMagXConfiguration.OrderGr7Misc.ORDER_MISC_1_DARKFIELD) = chkDarkfield.Checked
        UpdateAfterChange()
        SMMagXSet(0)
    End Sub

    Private Sub chkDIC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDIC.CheckedChanged
        If SMMagXGet() = 1 Then Exit Sub
        SMMagXSet(1)
        SystemMagXConfiguration.Gr7ItemsUsed(SystemMagXConfiguration.OrderGr7Misc.ORDER_MISC_2_DIC) = chkDIC.Checked
        UpdateAfterChange()
        SMMagXSet(0)
    End Sub

    ' Toolbar Events
    Private Sub tlbbuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuPrint.Click
        My.Forms.frmMain.Do01Print(False)
    End Sub

    Private Sub tlbbuQuote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuQuote.Click
        My.Forms.frmMain.EmailRFQ(False)
    End Sub

    Private Sub tlbbuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuClose.Click
        Me.Close()
    End Sub

    ' Parts list Events
    ''' <summary>
    ''' A click on a part's "Download" link offers that part's 3D model; on the totals row's "All
    ''' files" link, every model of the system.
    ''' </summary>
    Private Sub grdCostsNet_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCostsNet.CellClick
        Dim szModel As String

        If e.RowIndex < 0 Or e.ColumnIndex <> SystemMagXConfiguration.RES_COLS_MAGX.enCC4_SOLIDMODEL Then Exit Sub

        With grdCostsNet
            If e.RowIndex = .RowCount - 1 Then
                If mcol3DModels.Count > 0 Then
                    Models3DMultiple.Model3DDownloadDialog(Models3DMultiple.Model3DFilePathRemoteMagX(), Models3DMultiple.Model3DFilePathLocal(), _
                            Models3DMultiple.enFile3DFamily.f1_MAGX, ".zip", mt3DModels, " for mag.x system")
                End If
            Else
                szModel = CStr(.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag)
                If szModel <> "" Then
                    Models3DMultiple.Model3DDownloadDialog(Models3DMultiple.Model3DFilePathRemoteMagX(), Models3DMultiple.Model3DFilePathLocal(), _
                            Models3DMultiple.enFile3DFamily.f1_MAGX, ".zip", Models3DSingle.Model3DGetSingle(mt3DModels, szModel), " for mag.x part")
                End If
            End If
        End With
    End Sub

    ' Drawing Events
    Private Sub picDrawing_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles picDrawing.SizeChanged
        ' The drawing is fitted to the picture, so it is made again at the new size.
        If mbDuringLoad Then Exit Sub
        UpdateResults(True)
    End Sub

    ' Owner draw Events: the restyle makes the lists owner-drawn
    Private Sub lstBoxesExcelUI_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstGr1BaseUnit.DrawItem, lstGr2LightSourceOptions.DrawItem, lstGr2FiberAdapters.DrawItem, lstGr2IllumenTube.DrawItem, lstGr3FilterPair.DrawItem, lstGr4MoverAct.DrawItem, lstGr4MoverAuto.DrawItem, lstGr5CAOptions.DrawItem, lstGr6Mount.DrawItem
        FormFormat.ExUIUpdt_OwnerDraw_ListBox(sender, e)
    End Sub

#End Region

End Class
