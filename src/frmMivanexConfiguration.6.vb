' Event handlers for the Mivanex configuration form: each one passes a user action on a list,
' check box, label, grid, toolbar button or the drawing to a Change routine or helper, so the form
' carries almost no logic of its own. Handlers that change the configuration share one guard: they
' return at once while SMMivanexGet() is 1, set it to 1 around the change and set it back to 0
' afterwards. Any of these handlers raised while a change is running is therefore ignored. The
' parts grid starts 3D model downloads, clicks on the drawing go through
' SystemMivanexConfiguration.DiagHitCheckButton and then redraw, and owner-draw handlers give the
' lists and combo a shared look.
Partial Public Class frmMivanexConfiguration
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Results grid columns by position: the grid's column index is cast straight to this enum, so
    ''' the members run from 0 to 9 and RC9_SOLIDMODEL means column 9. Inserting or reordering
    ''' members moves which column starts a model download.
    ''' </summary>
    Private Enum RES_COLS_MIVANEX
        RC1_SECTION
        RC2_MODULE
        RC3_COMPONENT
        RC3_PIC
        RC5_PART_NUM
        RC6_Qty
        RC7_Price
        RC8_Weight
        RC9_Length
        RC9_SOLIDMODEL
    End Enum
 

    'OptlbBankChange ***************** BOTH BRANCHES CODES ***************************************************
    Private Sub lblLvl2CT_AccessBrJoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLvl2CT_AccessBrJoint.Click
        ' Guarded like every configuration handler: events raised while another change is running
        ' return here. The camera tube joint label always uses branch 0 with the below-split list.
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ChangeAccessories(0, MIVANEX_LEVEL.LVL2_CAMERA_TUBE, MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW, lblLvl2CT_AccessBrJoint)
        SMMivanexSet(0)
    End Sub


    ' lvl3 Zoom Module Events
    Private Sub lstLvl3ZT_TypesBr1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLvl3ZM_TypesBr1.SelectedIndexChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' Branch 1 is passed as 0 and branch 2 as 1, so the second argument is a zero-based branch
        ' index.
        ChangePartLvl3ZM(Me.lstLvl3ZM_TypesBr1.SelectedIndex, 0)
        SMMivanexSet(0)
    End Sub

    Private Sub lstLvl3ZM_TypesBr2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLvl3ZM_TypesBr2.SelectedIndexChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ChangePartLvl3ZM(Me.lstLvl3ZM_TypesBr2.SelectedIndex, 1)
        SMMivanexSet(0)
    End Sub

    Private Sub llbLvl3ZM_AccessBr1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLvl3ZM_AccessBr1.Click
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' The zoom module branch labels share the above-split accessory list and differ only in
        ' branch index, 0 or 1, and in the label that is passed in.
        ChangeAccessories(0, MIVANEX_LEVEL.LVL3_ZOOM_MODULE, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, lblLvl3ZM_AccessBr1)
        SMMivanexSet(0)
    End Sub

    Private Sub llbLvl3ZM_AccessBr2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLvl3ZM_AccessBr2.Click
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ChangeAccessories(1, MIVANEX_LEVEL.LVL3_ZOOM_MODULE, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, lblLvl3ZM_AccessBr2)
        SMMivanexSet(0)
    End Sub

    Private Sub chkLvl3ZM_AccessMirrorCubeLR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLvl3ZM_AccessMirrorCubeLR.CheckedChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' The check state is passed as it is, so an indeterminate state reaches
        ' ChangeMirrorCubeBr2LRCorrection along with Checked and Unchecked.
        ChangeMirrorCubeBr2LRCorrection(MIVANEX_LEVEL.LVL3_ZOOM_MODULE, chkLvl3ZM_AccessMirrorCubeLR.CheckState)
        SMMivanexSet(0)
    End Sub

    Private Sub lblLvl3ZM_AccessBrJoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLvl3ZM_AccessBrJoint.Click
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' The joint label uses the below-split list rather than the above-split list used for each
        ' branch, and always branch 0.
        ChangeAccessories(0, MIVANEX_LEVEL.LVL3_ZOOM_MODULE, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW, lblLvl3ZM_AccessBrJoint)
        SMMivanexSet(0)
    End Sub

    ' 4th Lens level Events

    Private Sub chkLvl4LF_Autofocus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLvl4LF_TunableLensFocusModule.CheckedChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' The tunable lens focus module check box drives this change; the handler name refers to
        ' autofocus, but it is wired to chkLvl4LF_TunableLensFocusModule.
        ChangeTunableLensFocusModule(chkLvl4LF_TunableLensFocusModule.CheckState)
        SMMivanexSet(0)

    End Sub

    Private Sub comLvl4LF_TunableLensFocusModule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comLvl4LF_TunableLensFocusModule.Click
        Dim lsName As String
        ' The document name is fixed, so this button always opens the same file whatever is
        ' selected. It reads the configuration without changing it, so it is not guarded.
        lsName = "35-03-50-000 OUTLINE"
        LensPDFLoad(lsName, "Mivanex brochure for the tunable lens focus module PDF:")
    End Sub

    Private Sub lstLvl4LF_Types_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLvl4LF_Types.SelectedIndexChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' The raw list index is passed on, so -1 reaches ChangePartLvl4LF if the selection is
        ' cleared.
        ChangePartLvl4LF(lstLvl4LF_Types.SelectedIndex)
        SMMivanexSet(0)

    End Sub

    Private Sub lblLvl4LF_Access_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLvl4LF_Access.Click
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' The lower module uses only branch 0 and its own accessory list.
        ChangeAccessories(0, MIVANEX_LEVEL.LVL4_LOWER_MODULE, MIVANEX_ACCESS_LIST.LVL4LW, lblLvl4LF_Access)
        SMMivanexSet(0)
    End Sub

    ' lens level 5
    Private Sub lstLvl5LL_Types_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLvl5LL_Types.SelectedIndexChanged

    End Sub

    Private Sub lblLvl5LL_Access_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLvl5LL_Access.Click
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' The lower lens level also has a single branch, so the branch index is always 0.
        ChangeAccessories(0, MIVANEX_LEVEL.LVL5_LOWER_LENS, MIVANEX_ACCESS_LIST.LVL5LL, lblLvl5LL_Access)
        SMMivanexSet(0)
    End Sub

    Private Sub chkLvl5LL_MirrorCube_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLvl5LL_MirrorCube.CheckedChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ChangeMirrorCubeLvl5(chkLvl5LL_MirrorCube.CheckState)
        SMMivanexSet(0)
    End Sub

    ' Toolbar Events
    Private Sub tlbbuViewPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuViewPDF.Click
        ' Uses the three-argument LensPDFLoad overload with the brochure name held by
        ' SystemMivanexConfiguration, unlike the two-argument call used for the focus module
        ' document.
        LensPDFLoad(SystemMivanexConfiguration.PDFBrochureMivanex, 5, "Mivanex brochure PDF:")
    End Sub

    Private Sub tlbbuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuClose.Click
        Me.Close()
    End Sub

    Private Sub tlbbuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuPrint.Click
        ' Printing and quoting are handled by the main form; both calls pass False.
        My.Forms.frmMain.Do01Print(False)
    End Sub

    Private Sub tlbbuQuote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuQuote.Click
        My.Forms.frmMain.EmailRFQ(False)
    End Sub

    Private Sub tlbbuExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuExcel.Click
        ' The export gets the current system, the parts grid as shown, the currency symbol and
        ' whether costs are present, so it matches what the grid displays.
        ExcelExport.ExportDataGridViewToExcel_Mivanex(mlSystem, grdPartsList, RelCostMivanex.GetCurrSymbMivanex(), RelCostMivanex.HasCostsMivanex())
    End Sub

    Private Sub tlbbuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuUndo.Click
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' Undo, redo and new configuration are guarded like the other edits, so controls refreshed
        ' while the stored state is applied do not start edits of their own.
        ChangeByUndo()
        SMMivanexSet(0)
    End Sub

    Private Sub tlbbuRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuRedo.Click
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ChangeByRedo()
        SMMivanexSet(0)
    End Sub

    Private Sub tlbbuNewConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuNewConfig.Click
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ChangeByNewConfig()
        SMMivanexSet(0)
    End Sub

    ' Parts list Events
    Private Sub grdPartsList_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPartsList.CellClick
        Dim liCol As RES_COLS_MIVANEX
        Dim liRow As Integer
        Dim lsPartCode As String = ""
        ' Element 2 of the local path array is read once, before the clicked column is checked,
        ' even when no download follows.
        Dim lsLocalPath As String = CStr(Models3DMultiple.Model3DFilePathLocal()(2))

        With grdPartsList
            liRow = .CurrentCell.RowIndex
            liRow = .CurrentCell.RowIndex
            ' The column index is mapped through RES_COLS_MIVANEX, so only column 9
            ' (RC9_SOLIDMODEL) acts and clicks in other columns do nothing.
            liCol = CType(.CurrentCell.ColumnIndex, RES_COLS_MIVANEX)

            ' Every row but the last is a part row. For a grid of 5 rows, RowCount - 1 is 4, so
            ' rows 0 to 3 download a single model and row 4 offers all models.
            If liRow < .RowCount - 1 Then
                Select Case liCol
                    Case RES_COLS_MIVANEX.RC9_SOLIDMODEL
                        ' The part code is read from the clicked cell's Tag, so each solid model
                        ' cell needs its part code stored there when the grid is filled.
                        lsPartCode = CStr(.CurrentCell.Tag)
                        Models3DMultiple.Model3DDownloadDialog(Models3DMultiple.Model3DFilePathRemoteMivanex(), lsLocalPath, Models3DMultiple.enFile3DFamily.f2_MIVANEX, "", Model3DGetSingleMivanex(lsPartCode), " for Mivanex system")
                End Select
            Else
                Select Case liCol
                    Case RES_COLS_MIVANEX.RC9_SOLIDMODEL
                        ' The last row asks Model3DGetAllMivanex for every model instead of
                        ' looking up one part code.
                        Models3DMultiple.Model3DDownloadDialog(Models3DMultiple.Model3DFilePathRemoteMivanex(), lsLocalPath, Models3DMultiple.enFile3DFamily.f2_MIVANEX, "", Model3DGetAllMivanex(), " for Mivanex system")
                End Select
            End If
        End With
    End Sub

    Private Sub grdPartsList_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdPartsList.SelectionChanged
        ' Any selection is cleared as soon as it is made, so grid cells never show as selected.
        ' CurrentCell is left in place, so CellClick can still read the row and column.
        grdPartsList.ClearSelection()
    End Sub

    ' Drawing Events
    Private Sub picDrawing_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDrawing.MouseUp
        ' Right-button releases are ignored, so only other buttons are hit tested against the
        ' drawing.
        If e.Button = MouseButtons.Right Then Exit Sub
        ' Redraws only when the click hit a drawing button; clicks elsewhere on the picture change
        ' nothing.
        If SystemMivanexConfiguration.DiagHitCheckButton(e.X, e.Y) Then UpdateResults(True)
    End Sub

    Private Sub picDrawing_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picDrawing.Resize

    End Sub

    Private Sub picDrawing_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picDrawing.SizeChanged
        ' The drawing and results are rebuilt on every size change so the diagram fits the new
        ' picture size.
        UpdateResults(True)
    End Sub

    ' System Lighting Events
    Private Sub lstSysLight_FormatCoax532_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSysLight_FormatCoax532.SelectedIndexChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' List index 0 maps to no light and 1 to LED; any other index, including -1 when nothing
        ' is selected, maps to halogen fiber.
        Select Case lstSysLight_FormatCoax532.SelectedIndex
            Case 0
                ChangeSysLight_FormatCoax532(MIVANEX_SYS_LIGHT_SOURCE_FORMAT.NONE)
            Case 1
                ChangeSysLight_FormatCoax532(MIVANEX_SYS_LIGHT_SOURCE_FORMAT.LED)
            Case Else
                ChangeSysLight_FormatCoax532(MIVANEX_SYS_LIGHT_SOURCE_FORMAT.HALOGEN_FIBER)
        End Select
        SMMivanexSet(0)
    End Sub

    Private Sub grdSysLightCoax532_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSysLightCoax532.CellClick
        Dim liRow, liCol As Integer
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        liRow = e.RowIndex
        ' The first grid column holds no choice: clicking it gives -1 here and is skipped, as is a
        ' header row whose RowIndex is -1. Clicking row 2, column 3 calls
        ' ChangeSysLight_CoaxItemChoice532(2, 2).
        liCol = e.ColumnIndex - 1
        If liRow >= 0 And liCol >= 0 Then
            ChangeSysLight_CoaxItemChoice532(liRow, liCol)
            ' Moving the current cell to column 0 raises CellEnter, but the guard is still 1, so
            ' that handler returns without repeating the choice.
            grdSysLightCoax532.CurrentCell = grdSysLightCoax532(0, liRow)
            With grdSysLightCoax532
                ' The selection colors are set only after a valid choice, so the chosen row is
                ' highlighted in the light green style with black text.
                .DefaultCellStyle.SelectionBackColor = FormFormat.EVVOVIA_GREEN_LITE_X
                .DefaultCellStyle.SelectionForeColor = Color.Black
            End With
        End If
        SMMivanexSet(0)
    End Sub

    Private Sub grdSysLightCoax532_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSysLightCoax532.CellEnter
        Dim liRow, liCol As Integer
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        liRow = e.RowIndex
        liCol = e.ColumnIndex - 1
        ' Makes the same choice as CellClick when a cell is entered by other means, such as the
        ' keyboard, but leaves the current cell and colors unchanged.
        If liRow >= 0 And liCol >= 0 Then ChangeSysLight_CoaxItemChoice532(liRow, liCol)
        SMMivanexSet(0)
    End Sub

    Private Sub comSysLightCoax532_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comSysLightCoax532.Click
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' Returns the coaxial light choices to their defaults in one guarded step.
        ChangeSysLight_CoaxResetToDefaults()
        SMMivanexSet(0)
    End Sub

    Private Sub lstSysLightRing_Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSysLight_FormatRing.SelectedIndexChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' The ring list has no "none" entry: index 0 is LED and 1 is halogen fiber, unlike the
        ' coaxial list. Any other index, including -1, sends nothing on but still passes through
        ' the guard.
        Select Case lstSysLight_FormatRing.SelectedIndex
            Case 0
                ChangeSysLight_Format(MIVANEX_SYS_LIGHT_SOURCE_FORMAT.LED, MIVANEX_SYS_LIGHT.RING)
            Case 1
                ChangeSysLight_Format(MIVANEX_SYS_LIGHT_SOURCE_FORMAT.HALOGEN_FIBER, MIVANEX_SYS_LIGHT.RING)
        End Select
        SMMivanexSet(0)
    End Sub

    Private Sub chkSysLight_UserSuppliedKitRing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSysLight_UserSuppliedKitRing.CheckedChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ChangeSysLight_UserSupplyKit(chkSysLight_UserSuppliedKitRing.CheckState, MIVANEX_SYS_LIGHT.RING)
        SMMivanexSet(0)
    End Sub

    Private Sub lstSysLight_FiberSourceRing_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSysLight_FiberSourceRing.SelectedIndexChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' The fiber source index is passed on unmapped, so the list's item order has to match what
        ' ChangeSysLight_FiberSource expects.
        ChangeSysLight_FiberSource(lstSysLight_FiberSourceRing.SelectedIndex, MIVANEX_SYS_LIGHT.RING)
        SMMivanexSet(0)
    End Sub

    ' System Control Events
    Private Sub lstSysCtrlUnit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSysCtrlUnit.SelectedIndexChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' The list index is cast straight to the enum, so item order in the list must match the
        ' order of MIVANEX_SYS_CTRL_UNIT.
        ChangeSysCtrl_Unit(CType(lstSysCtrlUnit.SelectedIndex, MIVANEX_SYS_CTRL_UNIT))
        SMMivanexSet(0)
    End Sub

    Private Sub lstSysCtrlPowerCord_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSysCtrlPowerCord.SelectedIndexChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' Same rule as for the control unit: list order must match MIVANEX_SYS_CTRL_CORD.
        ChangeSysCtrl_PowerCoord(CType(lstSysCtrlPowerCord.SelectedIndex, MIVANEX_SYS_CTRL_CORD))
        SMMivanexSet(0)
    End Sub

    Private Sub lstSysCtrlUnit_Zoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSysCtrlUnit_Zoom.SelectedIndexChanged

    End Sub

    Private Sub cmbDrgShowInSpread_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDrgShowInSpread.SelectedIndexChanged
        Dim leShow As SystemMivanexConfiguration.DrgShowCompsInSpread
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' The combo index is cast to DrgShowCompsInSpread, so the combo's item order must match
        ' that enum.
        leShow = CType(cmbDrgShowInSpread.SelectedIndex, SystemMivanexConfiguration.DrgShowCompsInSpread)
        ' Only a real change is stored; choosing the current value again skips the costly grid
        ' rebuild. When stored, the grid is set up again and then refilled.
        If leShow <> SystemMivanexConfiguration.CompDrgShowInSpreadGet() Then
            SystemMivanexConfiguration.CompDrgShowInSpreadSet(CType(cmbDrgShowInSpread.SelectedIndex, SystemMivanexConfiguration.DrgShowCompsInSpread))
            SetupResultsGrid()
            UpdateResGrid()
        End If
        SMMivanexSet(0)
    End Sub

    Private Sub lstSysCtrlPowerCord_Zoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSysCtrlPowerCord_Zoom.SelectedIndexChanged

    End Sub

    ' System Misc Events
    Private Sub chkSysMisc_X95Stand_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSysMisc_X95Stand.CheckedChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' The check state is passed unchanged, as with the other check-box handlers.
        ChangeSysMisc_X95Stand(chkSysMisc_X95Stand.CheckState)
        SMMivanexSet(0)
    End Sub

    Private Sub tlbTools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbTools.Click
        ' Passes the main form, 0 and this form to Customisation.DemoModeCenterChild.
        Customisation.DemoModeCenterChild(My.Forms.frmMain, 0, Me)
    End Sub

    ' Owner draw Events
    Private Sub lstBoxesExcelUI_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstLvl1CA_TypesBr1.DrawItem, lstLvl1CA_TypesBr2.DrawItem, lstLvl2CT_TypesBr2.DrawItem, lstConfigTypeZM_Br1.DrawItem, lstConfigTypeZM_Br2.DrawItem, lstLvl3ZM_TypesBr2.DrawItem, lstLvl3ZM_TypesBr1.DrawItem, lstLvl4LF_Types.DrawItem, lstLvl5LL_Types.DrawItem, lstLvl2CT_TypesBr1.DrawItem, lstConfigTypeLighting.DrawItem, lstConfigTypeLayout.DrawItem, lstConfigTypeAnalysis.DrawItem, lstSysCtrlUnit.DrawItem, lstSysCtrlUnit_Zoom.DrawItem, lstSysCtrlPowerCord.DrawItem, lstSysCtrlPowerCord_Zoom.DrawItem, lstSysLight_FormatRing.DrawItem, lstSysLight_FiberSourceRing.DrawItem, lstSysLight_FormatCoax532.DrawItem
        ' One shared routine draws every list named in the Handles clause, so a new list only gets
        ' this style once it is added there.
        FormFormat.ExUIUpdt_OwnerDraw_ListBox(sender, e)
    End Sub

    Private Sub cmbosExcelUI_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbDrgShowInSpread.DrawItem
        ' The combo uses the matching combo routine so it looks the same as the owner-drawn lists.
        FormFormat.ExUIUpdt_OwnerDraw_Combo(sender, e)
    End Sub

End Class
