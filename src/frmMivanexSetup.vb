Option Explicit On

Imports ValteLix.ValteLixConsts
Imports ValteLix.SystemMivanexConfiguration
Imports ValteLix.SystemMivanex

''' <summary>
''' Modal dialog for choosing a camera tube and lower lens from two lists or from the combination
''' grid. Display returns whether OK was pressed, along with the chosen system.
''' </summary>
Public Class frmMivanexSetup

    ' --- State management ---
    Private mbDuringLoad As Boolean = False
    Private mbUpdate As Boolean = False     ' T if parameters set

    ' --- Module level vars ---
    Private mtAfocalLimits As PlotMagFWDAfocal.AfocalConstraints
    Private m_BitmapPartsDrg As Bitmap      ' Bitmap for graphics
    Private m_BitmapVignet As Bitmap        ' Bitmap for "vignetting graphic"

    ' --- Constants: ---
    Private Const NO_SEL As Integer = -2 ' No selection [can't use -1]
    ' --- Variables [declared @ module level] ---
    Private mnMivanexLens As Integer = NO_SEL
    ''' <summary>
    ''' Grid column 0 is not a lower lens, so lens index = column index - 1.
    ''' </summary>
    Private Const UNIT_COL_OFFSET = 1

    ' --- State management ---
    ' --------------------------------------------------------------------------
    ' --- State management: additional explanation ---
    ' See also http://www.codeproject.com/KB/vb/timers.aspx
    ' -------------------------------------------------------------------------- 
    Private mnState As Short = 0
    Private Function SMMivanexGet() As Short
        SMMivanexGet = mnState
    End Function
    ''' <summary>
    ''' Busy flag for the whole form. While it is 1, every guarded handler returns at once, so
    ''' SelectedIndex, CheckState, CurrentCell and trackbar Value set from code never re-enter their
    ''' own handlers. Each caller that sets 1 must set 0 on every exit path, or the form stops
    ''' reacting to input. Any value other than 1 restores the default cursor.
    ''' </summary>
    Private Sub SMMivanexSet(ByRef nState As Short)
        mnState = nState
        If mnState = 1 Then
            Cursor.Current = Cursors.WaitCursor
        Else
            Cursor.Current = Cursors.Default
        End If
    End Sub
    Private mbFirstSetup As Boolean = True

    ' --- Other variables ---
    Private mbShowStandardSensors As Boolean = False
    Private msFWDTarg As Single
    Private msMagTarg As Single

    ' --- Module Level Constants ---
    Private Const TAB_LISTS As Integer = 0
    Private Const TAB_CHART As Integer = 1
    
    ' -------------------------- Display data ---
    Public Function Display(ByRef nMivanexLens As Integer) As Boolean
        ' mbDuringLoad must be True before ShowDialog so Load makes its one-time layout moves. The
        ' lens is copied out only after the dialog closes. Closing with the window box leaves
        ' mbUpdate and mnMivanexLens as they already were.
        mbDuringLoad = True
        ' Snapshot of the plot limits. Right-clicking the plot and accepting new limits refreshes
        ' it.
        mtAfocalLimits = PlotMagFWDAfocal.LimValues
        Me.ShowDialog()
        nMivanexLens = mnMivanexLens
        Return mbUpdate
    End Function
    ''' <summary>
    ''' Applies a selection picked on the magnification/FWD plot. nHitItem indexes the last
    ''' hit-check results: 0 for a single hit, the menu position otherwise. Class types are set and
    ''' their lists synced before the row and column indices, because SetupCTList and SetupLLList
    ''' rebuild the items for the current class and then select the stored index. The grid is
    ''' refilled before SyncGrdSelection so the target cell exists. The busy state is set here
    ''' because the callers do not set it.
    ''' </summary>
    Private Sub ChangeCurrSelViaGraph(ByVal nHitItem As Integer)
        Dim sname As String = ""
        SMMivanexSet(1)
        Dim nSelRowCamT As Integer
        Dim nSelColLL As Integer
        Dim nTypeRowCT As SystemMivanex.MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nTypeColLL As SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        PlotMagFWDAfocal.PlotHitCheckResItemParts(nHitItem, sname, nSelRowCamT, nTypeRowCT, nSelColLL, nTypeColLL)
        TypeRowCamTubeSet(nTypeRowCT)
        SyncListCameraTubeClass()
        SelCompRowCTSet(nSelRowCamT)
        SetupCTList()
        TypeColLensLowerSet(nTypeColLL)
        SyncListLowerLensClass()
        SelCompColLLSet(nSelColLL)
        SetupLLList()
        ShowChartCaption()
        SetupFillDataGrid()
        ShowCurrSysData()
        SyncGrdSelection()
        SMMivanexSet(0)

    End Sub



    ' --- Sync form controls to underlying parameters ---
    Private Sub ShowHidePanels()
        '''' show or hide the panels
        ''' This can only be done nicely if the tablayout is set to autmatic sizing.
        ''' Otherwise you expose a part of the tableLayoutPanel if you make the contained panels invisible!!

        If mbDuringLoad Then ' change anchor & position of some panels to achieve required behaviour
            'move the tabselection control to the bottom of the panel
            Dim ntabselectionHeight As Integer
            ' Runs only while loading, because Height grows on every call. With the designer
            ' sizes, Top = 66 - 18 - 6 = 42 and Height grows by 24. The tab headers then sit under
            ' pnlOptionsGen, which is brought to the front, so the page shown is chosen through
            ' chkBoxShowChart instead.
            ntabselectionHeight = tabSelections.ItemSize.Height + 6
            With tabSelections
                .Top = pnlOptionsGen.Height - tabSelections.ItemSize.Height - 6
                .Height += ntabselectionHeight
            End With
            pnlOptionsGen.BringToFront()
        End If


        'store old graph vars
        Dim nPnlChartHeight As Integer = tabPageChart.Height
        Dim nPnlOptionsHeight As Integer = pnlOptionsChart.Height
        Dim nPnlOptionsTop As Integer = pnlOptionsChart.Top

        'calculate new grdLensCombo position and size

        If ShowHideOptionsGet() Then
            pnlOptionsChart.Visible = True
            nPnlOptionsTop = pnlOptionsChart.Top + nPnlOptionsHeight
        Else
            pnlOptionsChart.Visible = False
            nPnlOptionsTop = pnlOptionsChart.Top
        End If
        ' The grid starts below the options panel when it is shown (47 + 85 = 132 with designer
        ' sizes), or at the panel's top when hidden, and fills the rest of the page. A 313-pixel
        ' page gives a height of 181 or 266.
        Dim nPnlChartHeightAdj As Integer = nPnlChartHeight - nPnlOptionsTop
        ' end panel visiblity code
        With grdLensCombo
            .Top = nPnlOptionsTop
            .Height = nPnlChartHeightAdj
        End With

    End Sub

    Private Sub SyncLensLists()
        SyncListCameraTubeClass()
        SyncListLowerLensClass()
        ' -- "Grid display" group ---
        lstGridDisplayZoomType.SelectedIndex = (CInt(ConfigTypeMagGet()))
        ' "a" column display group:
        SyncChkBox(MIVANEX_SETUP_DISPLAY_DATA.A01_PARTNOS, chkDispA01)
        SyncChkBox(MIVANEX_SETUP_DISPLAY_DATA.A02_WD, chkDispA02)
        SyncChkBox(MIVANEX_SETUP_DISPLAY_DATA.A03_EFL, chkDispA03)
        SyncChkBox(MIVANEX_SETUP_DISPLAY_DATA.A04_MAX_FOV_OBJ, chkDispA04)
        SyncChkBox(MIVANEX_SETUP_DISPLAY_DATA.A05_MAX_FOV_OBJ_COAX, chkDispA05)
        ' "b" column display group:
        SyncChkBox(MIVANEX_SETUP_DISPLAY_DATA.B01_NA, chkDispB01)
        SyncChkBox(MIVANEX_SETUP_DISPLAY_DATA.B02_RES, chkDispB02)
        SyncChkBox(MIVANEX_SETUP_DISPLAY_DATA.B03_MAG, chkDispB03)
        SyncChkBox(MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT, chkDispB04)
        SyncChkBox(MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE, chkDispB05)
        ' Show controls group:
        SyncChkBox(ShowHideOptionsGet(), chkShowHideGridOptions)
        SyncChkBox(ShowHideSelDataGet(), chkShowHideSelSys)
    End Sub

    Private Sub SyncObjSizeDimList()
        ' Objective size presetting in the combobox lstObjSizeDim 
        ' DO not show this part for line scan systems, as we muct leave all available FOV's visible.
        Dim doShow As Boolean
        If Not ReqsGetSpecImgIsLineScan() Then  ' show the part for standard area scan systems
            doShow = True
            With lstObjSizeDim
                ' Items height, width and diagonal must stay in SpecObjSizeDim order, since index
                ' and enum value are used interchangeably here and in
                ' lstObjSizeDim_SelectedIndexChanged.
                .SelectedIndex = CInt(SystemMivanex.ObjSizeDimTypeGet())
            End With
        Else
            doShow = False
        End If
        lstObjSizeDim.Visible = doShow
        lblObjSizeDim.Visible = doShow
    End Sub
    Private Sub SyncCameraAdapterList()
        With lstCameraAdapter
            If CameraAdapterGet() = MIVANEX_SETUP_CAM_ADAPTERS.CA0_UNDEFINED Then
                .SelectedIndex = -1
                comOK.Enabled = False
            Else
                Dim nInd As Integer
                ' The list has no entry for CA0_UNDEFINED, so list index = adapter value - 1.
                ' lstCameraAdapter_SelectedIndexChanged adds the 1 back. OK stays disabled until
                ' an adapter is defined.
                nInd = CInt(CameraAdapterGet()) - 1
                .SelectedIndex = nInd
                comOK.Enabled = True
            End If
        End With
    End Sub
    Private Sub SyncChkBox(ByVal bCheck As Boolean, ByVal chkBox As CheckBox)
        If (bCheck) Then
            chkBox.CheckState = CheckState.Checked
        Else
            chkBox.CheckState = CheckState.Unchecked
        End If
    End Sub
    Private Sub SyncChkBox(ByVal nOption As MIVANEX_SETUP_DISPLAY_DATA, ByVal chkBox As CheckBox)
        If (DisplayDataTypeGet(nOption)) Then
            chkBox.CheckState = CheckState.Checked
        Else
            chkBox.CheckState = CheckState.Unchecked
        End If
    End Sub
    Private Sub SetupCTList()
        UpdateListCameraTubes(lstCameraTubes)
        SyncListCameraTube()
    End Sub
    Private Sub SetupLLList()
        UpdateListLowerLenses(lstLowerLenses)
        SyncListLowerLens()
    End Sub
    Private Sub SetupFillDataGrid()
        ' Fill data grid: advanced graph selection
        If MivanexSWIRHasLowerLenses() Then
            ' Without lower lenses the grid keeps its previous contents.
            GridLensComboSetupColHeaders(grdLensCombo)
            GridLensComboSetupRowContent(grdLensCombo)
            SyncGrdSelection() ' should not be necessary, but appears to be
        End If
    End Sub
    Private Sub ShowCurrSysData()
        ' Fill data grid: Selested system
        ' Fill data grid: advanced graph selection

        If MivanexSWIRHasLowerLenses() Then
            GridSelSysSetupRowsContent(grdSelSystem, mbFirstSetup, mbShowStandardSensors, msMagTarg, msFWDTarg)
            'Plot gfx 
            PlotMagFWDAfocal.PlotAfocalMagFWD(picFWDvMag, m_BitmapPartsDrg, msMagTarg, msFWDTarg, mtAfocalLimits)
            PlotVignetting()
            ' Later calls pass False. Only the standard-sensor toggle sets it back to True.
            mbFirstSetup = False
        End If
    End Sub

    Private Sub ShowChartCaption()
        lblChartCaption.Text = ChartCaption
    End Sub
    ' ------------------------------ List control ---
    Private Sub ChangeListSelCameraTube(ByVal nSelItem As Integer)

        SelCompRowCTSet(nSelItem)
        ShowCurrSysData()
        SyncGrdSelection()

    End Sub
    Private Sub ChangeListSelLowerLens(ByVal nSelItem As Integer)

        SelCompColLLSet(nSelItem)
        ShowCurrSysData()
        SyncGrdSelection()

    End Sub
    Private Sub SyncListCameraTubeClass()
        With lstTypeRowCameraTubeClass
            .SelectedIndex = CInt(TypeRowCamTubeGet())
        End With
    End Sub
    Private Sub SyncListCameraTube()
        ' Sets current active selection
        Dim nSelCT As Integer
        nSelCT = SelCompRowCTGet()

        lstCameraTubes.SelectedIndex = nSelCT

    End Sub
    Private Sub SyncListLowerLensClass()
        With lstTypeColLowerLensClass
            .SelectedIndex = CInt(TypeColLensLowerGet())
        End With
    End Sub
    Private Sub SyncListLowerLens()
        ' Sets current active selection
        Dim nSelLL As Integer
        nSelLL = SelCompColLLGet()
        ' Stop possible error if selection is empty
        If lstLowerLenses.Items.Count = 0 Then
            Exit Sub

        End If

        ' Setting SelectedIndex here does not run lstLowerLens_SelectedIndexChanged, because every
        ' caller holds the busy state.
        lstLowerLenses.SelectedIndex = nSelLL

    End Sub

    ' ---------------------------------- Grid ---
    ' --- Sync data grid readout via list selection ---
    Private Sub SyncAdvancedGridVis()
        If ShowAdvancedGridGet Then
            chkBoxShowChart.CheckState = CheckState.Checked

            ' Set chart control to "expanded" mode
            tabSelections.SelectedIndex = TAB_CHART
            lblHint.Visible = True

            'set to left edge of client
            grdSelSystem.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            grdSelSystem.Left = 0
            'set to right of SelSys
            tabLayPnlListsPicsVigAdv.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            tabLayPnlListsPicsVigAdv.Left = grdSelSystem.Right + 2

        Else
            chkBoxShowChart.CheckState = CheckState.Unchecked


            tabSelections.SelectedIndex = TAB_LISTS
            lblHint.Visible = False

            'set centre
            grdSelSystem.Anchor = AnchorStyles.Bottom
            ' / gives a fraction, which is rounded when assigned. With the designer sizes, 605 / 2
            ' - 586 / 2 = 9.5, stored as 10.
            grdSelSystem.Left = (Me.ClientSize.Width / 2) - (grdSelSystem.Width / 2) + 0
            tabLayPnlListsPicsVigAdv.Anchor = AnchorStyles.Bottom

        End If

        ' The overview grid starts 3 pixels above the bottom of tabSelections and fills down to
        ' the band. PlotVignetting copies its height to the vignetting pane, so this must run
        ' before PlotVignetting.
        grdSelSystem.Top = tabSelections.Top + tabSelections.Height - 3
        grdSelSystem.Height = tabLayPnlBand.Top - grdSelSystem.Top

        SetHelpTopic()
    End Sub
    Private Sub SetHelpTopic()
        Dim stmp As String
        If Not ShowAdvancedGridGet() Then ' simple UI view
            stmp = "setupsimpleUI"
        Else                            ' advanced UI view
            stmp = "setupadvancedUI"
        End If
        ' The keyword names a page inside ValteLix.chm, hence the .htm suffix. It replaces the
        ' designer keyword during Load.
        stmp = stmp & ".htm"
        hlpProv.SetHelpKeyword(Me, stmp)
    End Sub

    ''' <summary>
    ''' Moves the grid's current cell to the stored camera tube row and lower lens column. The
    ''' column is the stored lens index plus 1, the same offset as UNIT_COL_OFFSET in the cell
    ''' handlers, so both must change together. Setting CurrentCell raises CellEnter, which returns
    ''' at once because every caller runs with the busy state set.
    ''' </summary>
    Private Sub SyncGrdSelection()
        ' Find grid reference [col & row]
        Dim colNo As Integer = SelCompColLLGet() + 1
        Dim rowNo As Integer = SelCompRowCTGet()
        ' Any error in this assignment is skipped and the current cell stays where it was. That
        ' covers a row or column outside the current grid after a class change, and an empty grid.
        On Error Resume Next 'KLUDGE because this routine crashes when called via Toolstrip resize event
        grdLensCombo.CurrentCell = grdLensCombo.Item(colNo, rowNo)
    End Sub
    ' --- Response to changes in display options, but not the most efficient method
    Private Sub GridDisplayOptionChanged(ByVal nOption As MIVANEX_SETUP_DISPLAY_DATA, _
        ByVal chkState As CheckState)

        If chkState = CheckState.Checked Then
            DisplayDataTypeSet(nOption, True)
        Else
            DisplayDataTypeSet(nOption, False)
        End If
        SetupFillDataGrid()

    End Sub
    Private Sub PlotVignetting()

        Dim bShowVigBeamFill As Boolean = False
        ' sMagSys is at the "centre of the beam/vignetting plot in the origin of the picture box
        ' calculate heights of picVignet and Beam
        ' This should be more elegant, but doing these calculations once, outside Bezierplot is more efficient.
        tabLayPnlListsPicsVigAdv.Height = grdSelSystem.Height

        If Not ShowAdvancedGridGet Then
            SystemMivanexVignet.PlotVignet(picVignet, m_BitmapVignet, True, 0)
            bShowVigBeamFill = False

        Else
            SystemMivanexVignet.PlotVignet(picVignetAdv, m_BitmapVignet, True, 0)
            bShowVigBeamFill = True
        End If
        ' The advanced pane is visible only in chart mode. In list mode the plot goes to picVignet
        ' on the lists tab.
        tabLayPnlListsPicsVigAdv.Visible = bShowVigBeamFill

        ' Enable/disable the trackbars
        If SystemMivanexVignet.vigUsrZoomType = MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
            ' Trackbars are shown only for zoom configurations, never for FIXED.
            tbarVignet.Visible = False
            tbarVignetAdv.Visible = False
        Else
            tbarVignet.Visible = True
            tbarVignetAdv.Visible = True
        End If


    End Sub
    Private Sub vigUsrZoomMagTBarValueMatch(ByVal tbarVig As TrackBar)
        ' No need to check whether value changes, because OnValueChanged is fired
        Dim f As Single = SystemMivanexVignet.vigUsrZoomMagFac
        With tbarVig
            ' Maps the factor 0..1 onto Minimum..Maximum, e.g. 0.25 gives -100 + 0.25 * 200 = -50.
            ' The factor must stay within 0..1, since a Value outside the trackbar range throws.
            ' Every caller holds the busy state, so the ValueChanged raised here returns at once.
            .Value = CInt(.Minimum + f * (.Maximum - .Minimum))
        End With
    End Sub

   
    Private Sub vigUsrZoomMagTBarValueMatchAll()
        ' Match both trackbars
        vigUsrZoomMagTBarValueMatch(tbarVignetAdv)
        vigUsrZoomMagTBarValueMatch(tbarVignet)
    End Sub

    ' -------------------------------- Form control ---
    Private Sub frmMivanexSetup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
        Handles MyBase.FormClosed
        ' Runs for OK, Cancel and the close box alike, so the position and setup settings are
        ' saved whichever way the dialog ends.
        Dim c As New CSApplication
        c.FormPosnSave(Me, False, 0)

        INIMivanexSetupSave()

    End Sub
    Private Sub frmMivanexSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load
        ' Lists etc. set at design time, via grdMivanexSetup --- 

        ' --- Set screen position ---
        Dim c As New CSApplication
        c.FormPosnGet(Me, False)

        INIMivanexSetupRead()

        ' Set form icon (so niot generic VB icon in taskbar):
        Icon = ValteLix.frmMain.Icon
        ' Format form controls to Excel style
        FormFormat.ExUIUpdt_ReStyleFormCtrls(Me, True, True)

        Dim bAllowMicroscope As Boolean
        ' From here to SMMivanexSet(0) the busy state stays 1, so the lists and checkboxes set
        ' below do not run their handlers.
        If (SMMivanexGet() = 1) Then Exit Sub
        SMMivanexSet(1)
        bAllowMicroscope = True
        ' -----
        ' --- Determine form title ---
        ' -----
        Text = "SETUP Specifications: MIVANEX"
        If SystemMivanexSWIR.MivanexSWIROnly Then
            If Not MivanexSWIRHasLowerLensesMicro() Then
                ' Change the current type to the only available if it's not already
                ' This prevents the possibility of not showing a current selection in SWIR
                If TypeColLensLowerGet() = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope Then

                    TypeColLensLowerSet(MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesStandard)
                End If
                'There are no micorscope lenses valid for SWIR
                bAllowMicroscope = False
            End If
            Text = Text & " - SWIR MODE"
        End If
        ' With SWIR only and no microscope lenses, the class list is disabled so the microscope
        ' class cannot be chosen again.
        lstTypeColLowerLensClass.Enabled = bAllowMicroscope

        ' Layout comes before ShowCurrSysData, because PlotVignetting there takes its pane height
        ' from grdSelSystem as placed here.
        SyncAdvancedGridVis()
        ShowHidePanels()

        SyncLensLists()
        ShowChartCaption()
        SetupFillDataGrid()
        SetupCTList()
        SetupLLList()
        ShowCurrSysData()
        SyncObjSizeDimList()
        SyncCameraAdapterList()

        ' The trackbars are matched last, after PlotVignetting has shown or hidden them.
        vigUsrZoomMagTBarValueMatchAll()

        ' ----->-----
        ' Finish up setting necessary settings for control
        ' -----<-----
        mbDuringLoad = False
        SMMivanexSet(0)
    End Sub
    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles comCancel.Click
        mbUpdate = False
        mnMivanexLens = NO_SEL
        Me.Close()

    End Sub

    Private Sub comOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOK.Click
        mbUpdate = True
        mnMivanexLens = SelSysSeqNos
        Me.Close()

    End Sub

    ' --- Grid handlers ---
    Private Sub grdLensCombo_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdLensCombo.CellClick
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' E ROW = COL LL = TYPE ROW or SELROW = cam tube list row number
        ' F COLUMN = COL
        Dim nSelRow, nSelCol As Integer
        ' col no + 1 = Column selected in the data grid or sequence no. in Combinations
        ' row no 0  = row selected in the data grid - signifies: highlighted list row selection
        ' 
        ' We need to get its reference into
        ' mnLensCombo:
        ' Row num in GridLensCombo = num of camera tubes of type in typeListCameraTube

        nSelRow = e.RowIndex
        ' Column 0 is not a lens, so subtracting UNIT_COL_OFFSET gives the lens index, e.g. column
        ' 3 gives lens 2. A header click gives row -1 or column -1 and falls to the resync branch,
        ' which puts the highlight back on the stored selection.
        nSelCol = e.ColumnIndex - UNIT_COL_OFFSET
        If nSelRow >= 0 And nSelCol >= 0 Then
            ' Record as currently selected item
            SelCompRowCTSet(nSelRow)
            SelCompColLLSet(nSelCol)

            ShowCurrSysData()

            SyncListCameraTube()
            SyncListLowerLens()

        Else
            ' Resync chart with stored data: eg initial startup
            SyncGrdSelection()

        End If


        SMMivanexSet(0)
    End Sub
    Private Sub grdLensCombo_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdLensCombo.CellEnter
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        Dim nSelRow, nSelCol As Integer

        nSelRow = e.RowIndex
        ' Same mapping as CellClick. CellEnter also fires on keyboard moves, so arrow keys change
        ' the selection too.
        nSelCol = e.ColumnIndex - UNIT_COL_OFFSET
        If nSelRow >= 0 And nSelCol >= 0 Then
            ' Record as currently selected item
            SelCompRowCTSet(nSelRow)
            SelCompColLLSet(nSelCol)

            ShowCurrSysData()

            SyncListCameraTube()
            SyncListLowerLens()

        Else
            ' Resync chart with stored data: eg initial startup
            SyncGrdSelection()

        End If


        SMMivanexSet(0)
    End Sub
    Private Sub grdSelSystem_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSelSystem.SelectionChanged
        ' We definitly do not want to allow this event to be intitiated by the user
        grdSelSystem.ClearSelection()
    End Sub


    ' --- Mivanex type code: none ---
    Private Sub lstTypeRowCameraTube_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTypeRowCameraTubeClass.SelectedIndexChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' The list index is cast straight to the enum, so the designer item order must match
        ' MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.
        TypeRowCamTubeSet(CType(lstTypeRowCameraTubeClass.SelectedIndex, MIVANEX_SETUP_TYPE_ROW_CAM_TUBE))

        ShowChartCaption()
        SetupFillDataGrid()
        SetupCTList()
        ShowCurrSysData()

        SMMivanexSet(0)
    End Sub
    Private Sub lstTypeColLowerLens_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTypeColLowerLensClass.SelectedIndexChanged

        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' The list index is cast straight to the enum, so the designer item order must match
        ' MIVANEX_SETUP_TYPE_COL_LENS_LOWER.
        TypeColLensLowerSet(CType(lstTypeColLowerLensClass.SelectedIndex, MIVANEX_SETUP_TYPE_COL_LENS_LOWER))

        ShowChartCaption()
        SetupFillDataGrid()
        SetupLLList()
        ShowCurrSysData()

        SMMivanexSet(0)
    End Sub
    ' --- Grid display group ---
    Private Sub lstGridDisplayZoomType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGridDisplayZoomType.SelectedIndexChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ' Items Fixed, Zoom 7:1 and Zoom 12.5:1 must stay in MIVANEX_CONFIG_TYPE_ZOOM order.
        ' SyncLensLists uses the same mapping.
        ConfigTypeMagSet(CType(lstGridDisplayZoomType.SelectedIndex, MIVANEX_CONFIG_TYPE_ZOOM))

        ShowChartCaption()
        SetupFillDataGrid()
        SMMivanexSet(0)
    End Sub
    Private Sub lstObjSizeDim_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstObjSizeDim.SelectedIndexChanged
        ' Changes the size of all FOV from height to width to average diagonal.
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        Dim nObjReqsSizeDim As SpecObjSizeDim
        nObjReqsSizeDim = CType(lstObjSizeDim.SelectedIndex, SpecObjSizeDim)
        SystemMivanex.ObjSizeDimTypeSet(nObjReqsSizeDim)
        SetupFillDataGrid()
        ShowCurrSysData()
        SMMivanexSet(0)

    End Sub
    Private Sub lstCameraAdapter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCameraAdapter.SelectedIndexChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        Dim nSelValue As SystemMivanex.MIVANEX_SETUP_CAM_ADAPTERS
        ' Index 0 = first item = undefined
        nSelValue = CType((lstCameraAdapter.SelectedIndex + 1), MIVANEX_SETUP_CAM_ADAPTERS)
        CameraAdapterSet(nSelValue)
        comOK.Enabled = True
        SMMivanexSet(0)
    End Sub

    ' --- Grid display options : "a" columns  ---
    Private Sub chkDispA01_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDispA01.CheckedChanged

        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        GridDisplayOptionChanged(MIVANEX_SETUP_DISPLAY_DATA.A01_PARTNOS, chkDispA01.CheckState)
        SMMivanexSet(0)

    End Sub
    Private Sub chkDispA02_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles chkDispA02.CheckedChanged

        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        GridDisplayOptionChanged(MIVANEX_SETUP_DISPLAY_DATA.A02_WD, chkDispA02.CheckState)
        SMMivanexSet(0)

    End Sub
    Private Sub chkDispA03_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDispA03.CheckedChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        GridDisplayOptionChanged(MIVANEX_SETUP_DISPLAY_DATA.A03_EFL, chkDispA03.CheckState)
        SMMivanexSet(0)
    End Sub
    Private Sub chkDispA04_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDispA04.CheckedChanged

        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        GridDisplayOptionChanged(MIVANEX_SETUP_DISPLAY_DATA.A04_MAX_FOV_OBJ, chkDispA04.CheckState)
        SMMivanexSet(0)

    End Sub
    Private Sub chkDispA05_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDispA05.CheckedChanged

        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        GridDisplayOptionChanged(MIVANEX_SETUP_DISPLAY_DATA.A05_MAX_FOV_OBJ_COAX, chkDispA05.CheckState)
        SMMivanexSet(0)

    End Sub

    ' --- Grid display options : "b" columns  ---
    Private Sub chkDispB01_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDispB01.CheckedChanged

        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        GridDisplayOptionChanged(MIVANEX_SETUP_DISPLAY_DATA.B01_NA, chkDispB01.CheckState)
        SMMivanexSet(0)

    End Sub
    Private Sub chkDispB02_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles chkDispB02.CheckedChanged

        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)

        GridDisplayOptionChanged(MIVANEX_SETUP_DISPLAY_DATA.B02_RES, chkDispB02.CheckState)
        SMMivanexSet(0)

    End Sub
    Private Sub chkDispB03_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles chkDispB03.CheckedChanged

        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)

        GridDisplayOptionChanged(MIVANEX_SETUP_DISPLAY_DATA.B03_MAG, chkDispB03.CheckState)
        SMMivanexSet(0)

    End Sub
    Private Sub chkDispB04_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles chkDispB04.CheckedChanged

        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)

        GridDisplayOptionChanged(MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT, chkDispB04.CheckState)
        SMMivanexSet(0)

    End Sub
    Private Sub chkDispB05_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDispB05.CheckedChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        GridDisplayOptionChanged(MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE, chkDispB05.CheckState)
        SMMivanexSet(0)
    End Sub
    Private Sub comPanelOptionsShowHide_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        'Just toggle show status
        ShowHideOptionsSet(Not ShowHideOptionsGet())
        ShowHidePanels()
        SMMivanexSet(0)

    End Sub

    Private Sub chkShowHideGridOptions_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowHideGridOptions.CheckedChanged

        If SMMivanexGet() = 1 Then Exit Sub
        ' Toggles the stored flag instead of reading CheckState. The two agree because
        ' SyncLensLists sets the box from the same flag while busy.
        SMMivanexSet(1)
        'Just toggle show status
        ShowHideOptionsSet(Not ShowHideOptionsGet())
        ShowHidePanels()
        SMMivanexSet(0)

    End Sub

    Private Sub chkShowHideSelSys_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowHideSelSys.CheckedChanged

        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        'Just toggle show status
        ShowHideSelDataSet(Not ShowHideSelDataGet())
        ShowHidePanels()
        SMMivanexSet(0)

    End Sub

    ' --- List control ---
    Private Sub lstLowerLens_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLowerLenses.SelectedIndexChanged

        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ChangeListSelLowerLens(lstLowerLenses.SelectedIndex)
        SMMivanexSet(0)

    End Sub
    Private Sub lstCameraTube_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCameraTubes.SelectedIndexChanged

        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        ChangeListSelCameraTube(lstCameraTubes.SelectedIndex)
        SMMivanexSet(0)

    End Sub
    Private Sub chkBoxShowChart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBoxShowChart.CheckedChanged

        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)
        If chkBoxShowChart.CheckState = CheckState.Checked Then
            ShowAdvancedGridSet(True)
        Else
            ShowAdvancedGridSet(False)
        End If
        SyncAdvancedGridVis()
        If Not ShowAdvancedGridGet() Then
            ' List mode refreshes the data and both plots. Chart mode only replots vignetting into
            ' the pane SyncAdvancedGridVis has just placed.
            ShowCurrSysData()
        Else
            PlotVignetting()

        End If
        SMMivanexSet(0)

    End Sub

    Private Sub chkBoxShowStandardSensors_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBoxShowStandardSensors.CheckedChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)

        ' Toggled instead of read from the box. They agree because the box starts unchecked and is
        ' never set from code.
        mbShowStandardSensors = Not mbShowStandardSensors
        ' True for one call so GridSelSysSetupRowsContent takes its first-setup path for the
        ' toggled sensor rows.
        mbFirstSetup = True
        GridSelSysSetupRowsContent(grdSelSystem, mbFirstSetup, mbShowStandardSensors, msMagTarg, msFWDTarg)
        mbFirstSetup = False

        SMMivanexSet(0)
    End Sub

    ' --------------------------------------- drawin FWD vs mag plot ---
    Private Sub picFWDvMag_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picFWDvMag.MouseUp
        Dim nLensesHit As Integer
        Dim sMagCl As Single
        Dim sFWDCl As Single
        Dim nHitChk As Integer

        If (e.Button = MouseButtons.Right) Then
            ' --- open dialog to change limit values ---
            Dim bOK As Boolean
            bOK = frmAfocalLimits.Display(msMagTarg, msFWDTarg)
            If bOK Then
                PlotMagFWDAfocal.LimValuesTempApply()
                mtAfocalLimits = PlotMagFWDAfocal.LimValues

            End If
            ' Redrawn whether or not new limits were accepted.
            PlotMagFWDAfocal.PlotAfocalMagFWD(picFWDvMag, m_BitmapPartsDrg, msMagTarg, msFWDTarg, mtAfocalLimits)

        Else
            ' --- Code: Select resoltion chart point [hit test] ---
            ' --- Did point hit a resolution chart item name text? ---
            Dim kHitChk As Boolean = PlotMagFWDAfocal.PlotHitCheckButtons(e.X, e.Y)
            If kHitChk Then
                ' Force redraw - e.g. display changed to "selected"
                PlotMagFWDAfocal.PlotAfocalMagFWD(picFWDvMag, _
                    m_BitmapPartsDrg, msMagTarg, msFWDTarg, mtAfocalLimits _
                    )
            Else
                ' --- Did point hit a result point? ---
                nLensesHit = 0
                PlotMagFWDAfocal.PlotHitCheckSystems(e.X, e.Y, ValteLixConsts.CyneTiaLensType.enLT_Mivanex, _
                    sMagCl, sFWDCl, nLensesHit)
                nHitChk = nLensesHit
                ' A single hit is item 0 of the hit results. Several hits open a menu to choose
                ' from.
                If nHitChk = 1 Then ' If unique item is selected
                    ChangeCurrSelViaGraph(0)
                ElseIf nHitChk > 1 Then
                    PrepPopupMenuLenses(nLensesHit, e.X, e.Y, sMagCl, sFWDCl)

                Else
                    ' None selected
                End If
            End If
        End If


    End Sub
    Private Sub picVignet_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picVignet.DoubleClick, picVignetAdv.DoubleClick
        'Optimize the Magnification Zoom factor
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)

        If SystemMivanexVignet.vigUsrZoomMagFacOptimiz Then
            PlotVignetting()
            vigUsrZoomMagTBarValueMatchAll()
        End If
        SMMivanexSet(0)
    End Sub

    Private Sub picVignet_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picVignet.MouseUp, picVignetAdv.MouseUp
        ' Doesn'r work too well, hence tbarVignet
        Dim bUpDwn As Boolean

        If (e.Button = MouseButtons.Right) Then

        Else
            ' --- Did point hit a resolution chart item name text? ---
            Dim kHitChk As Boolean = SystemMivanexVignet.PlotHitCheckButtons(e.X, e.Y)
            If kHitChk Then
                ' Force redraw - e.g. display changed to "selected"
                PlotVignetting()
            Else
                ' Determine which side the user clicked
                bUpDwn = e.X > 100 ' point
                If bUpDwn Then
                    ' Do nuffing
                Else
                    If SystemMivanexConfiguration.ConfigTypeZoom(0) <> MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then

                    End If
                End If

            End If
        End If


    End Sub

    ' --- Popup menu ---
    Private Sub PrepPopupMenuLenses(ByVal nLensesHit As Integer, ByVal nX As Integer, ByVal nY As Integer, ByVal sMagCl As Single, ByVal sFWDCl As Single)
        Dim tMenuObj As ToolStripControlHost

        'Clear the menu item collection
        contextMenuStripPicFWDvMag.Items.Clear()
        ' && shows as one & because a Label treats a single & as a mnemonic marker.
        Dim szTitle As String = "OPTEMS WITH VALUES NEAR:" & vbCrLf & "     MAG=" & Format(sMagCl, "0.0x") & _
                "  &&  FWD=" & Format(sFWDCl, "0mm")


        ' 9pt does not work for ItalicBold
        Dim szFont As String, nFont As Integer
        With contextMenuStripPicFWDvMag
            szFont = .Font.Name
            ' Stored in an Integer, so the size is rounded to whole points.
            nFont = .Font.Size
        End With

        'Create a Label for the title at the top of the of the ToolStripMenu
        Dim lTitle As New Label
        'get the text and set the font for the label
        lTitle.Text = szTitle

        'create a tool trip control host
        tMenuObj = New ToolStripControlHost(lTitle)
        'Turn off Tiles backcolor
        tMenuObj.BackColor = Color.Transparent
        With tMenuObj.Control
        End With

        tMenuObj.Font = New Font(szFont, nFont, FontStyle.Italic)

        contextMenuStripPicFWDvMag.Items.Add(tMenuObj)

        ' --- Create items to be selected ---
        Dim szName As String = ""
        Dim nitem As Integer

        For nitem = 0 To nLensesHit - 1
            szName = PlotMagFWDAfocal.PlotHitCheckResItemNameFWD(nitem)
            contextMenuStripPicFWDvMag.Items.Add(PopupMenuLensItem(nitem, szName))
        Next

        ' Connect menu to obj
        picFWDvMag.ContextMenuStrip = contextMenuStripPicFWDvMag

        Dim cms As ContextMenuStrip = contextMenuStripPicFWDvMag
        ' Item 0 is the title label, so item 1 is the first lens. This menu is built only for two
        ' or more hits, so item 1 exists.
        cms.Items(1).Select()
        cms.DropShadowEnabled = True
        cms.ShowCheckMargin = False
        cms.ShowImageMargin = False

        cms.Show(picFWDvMag, nX + 5, nY + 5)

    End Sub
    Private Function PopupMenuLensItem(ByVal nItem As Integer, ByVal szName As String) As ToolStripMenuItem

        ' --- Replaces code to spin frm to Nth shape, and call the OnDblClick routine ---
        ' Clean up shape name.
        szName = szName.Replace("CTm", "MiniCT")
        Dim szText As String = (nItem + 1) & ": " & szName

        Return New ToolStripMenuItem(szText, Nothing, AddressOf PopupMenuLensItemClick)

    End Function
    Private Sub PopupMenuLensItemClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Code to spin frm to Nth shape, and call the OnDblClick routine
        Dim szResText As String = sender.ToString.Trim
        Dim szSplits() As String = szResText.Split(New Char() {" "c})
        Dim szItem As String = szSplits(0).Replace(":", "").Trim

        ' Recovers the hit index from the menu text built by PopupMenuLensItem, e.g. "3: name"
        ' gives "3" and then index 2. That "N: " prefix is the only link between a menu item and
        ' its hit result, so both methods must keep the format.
        Dim nitem As Integer = CInt(szItem) - 1
        ChangeCurrSelViaGraph(nitem)
    End Sub

    Private Sub frmMivanexSetup_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        ' Both plots are redrawn because the anchored picture boxes change size with the form.
        PlotMagFWDAfocal.PlotAfocalMagFWD(picFWDvMag, m_BitmapPartsDrg, msMagTarg, msFWDTarg, mtAfocalLimits)
        ' Redraw the vignetting part
        PlotVignetting()
    End Sub

    Private Sub pnlOptionsGen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlOptionsGen.Click
        'Move the parent window to 0,0 to enable for demo screenshots
        Customisation.DemoModeCenterChild(frmMain, 0, Me)
    End Sub

    Private Sub tbarVignetAdv_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbarVignet.Scroll, tbarVignetAdv.Scroll
        'Hum...there is a problem with the scroll event not firing. 
        If SMMivanexGet() = 1 Then Exit Sub

    End Sub
    Private Sub tbarVignetAdv_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarVignet.ValueChanged, tbarVignetAdv.ValueChanged
        If SMMivanexGet() = 1 Then Exit Sub
        SMMivanexSet(1)

        Dim f As Single = vigUsrZoomMagTBarValueRead(sender)
        ' Only set if changed
        If f <> SystemMivanexVignet.vigUsrZoomMagFac Then
            SystemMivanexVignet.vigUsrZoomMagFac = f
            PlotVignetting()

            ' Match the other tbar
            If sender.Equals(tbarVignet) Then
                ' The other trackbar is moved while the busy state is still 1, so its ValueChanged
                ' does not redraw a second time.
                vigUsrZoomMagTBarValueMatch(tbarVignetAdv)
            Else
                vigUsrZoomMagTBarValueMatch(tbarVignet)
            End If
        End If

        SMMivanexSet(0)
    End Sub

    ' Return value of zoom Mag from trackbar value => same as SM is SHOWN for Mivanex:
    ' mfacusrzoom = 1 => the SM is optmistically set for best beam coverage for an image with a diagonal equal to that of the sensor
    Private Function vigUsrZoomMagTBarValueRead(ByVal tbarVig As TrackBar) As Single
        Dim f As Single = 0
        With tbarVig
            ' / is floating-point division in VB, so the result keeps its fraction, e.g. Value 50
            ' gives (50 + 100) / 200 = 0.75. Integer division would give only 0 or 1. This is the
            ' inverse of vigUsrZoomMagTBarValueMatch, up to rounding Value to a whole step.
            f = (.Value - .Minimum) / (.Maximum - .Minimum)
        End With
        Return f
    End Function
    Private Sub lstBoxesExcelUI_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstTypeRowCameraTubeClass.DrawItem, lstTypeColLowerLensClass.DrawItem, lstCameraAdapter.DrawItem, lstObjSizeDim.DrawItem, lstCameraTubes.DrawItem, lstGridDisplayZoomType.DrawItem, lstLowerLenses.DrawItem
        FormFormat.ExUIUpdt_OwnerDraw_ListBox(sender, e)
    End Sub


    Private Sub picVignetAdv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picVignetAdv.Click

    End Sub

    Private Sub grdLensCombo_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdLensCombo.CellContentClick

    End Sub
End Class
