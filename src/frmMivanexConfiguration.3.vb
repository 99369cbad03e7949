' Applies single edits from the configuration form's controls to the shared
' SystemMivanexConfiguration state, and rebuilds the parts-list grid from that state. Each Change
' handler follows the same order: convert the control value, record a SysBackup event before the
' stored value is overwritten, write the new value, refresh dependent parts or controls, then call
' UpdateResults(False). Most handlers skip all of this when the new value equals the stored one.
' SetupResultsGrid builds the grid columns once. UpdateResGrid then clears and refills the rows in
' a fixed top-to-bottom order that depends on the layout type, threading one row index and running
' cost and weight values through every row helper down to the totals row.
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms.DataGridView
Imports Models3DMultiple
Partial Public Class frmMivanexConfiguration

    Inherits System.Windows.Forms.Form

#Region "Changing system config detailed data"

    ''' <summary>
    ''' Stores the clamp flag for one branch. Unlike most handlers here, there is no comparison with
    ''' the stored value, so every call records a backup and recomputes the results even when the
    ''' state has not changed.
    ''' </summary>
    Private Sub ChangeCameraTubeClamp(ByVal chkState As CheckState, ByVal nBranch As Integer)

        Dim nEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CAMERA_TUBE_CLAMP
        Dim bState As Boolean

        ' The backup is taken before the assignment, so whatever it captures reflects the
        ' configuration as it was before this edit.
        SystemMivanexConfigBackup.SysBackup(nEvent)

        ' An Indeterminate check box counts as False, because only CheckState.Checked converts to
        ' True.
        bState = CnvChkStateToBoolean(chkState)
        SystemMivanexConfiguration.CameraTubeClamp(nBranch) = bState

        Call UpdateResults(False)

    End Sub

    ''' <summary>
    ''' Sets the mirror cube left/right correction flag and then refreshes its own check box. The
    ''' refresh is needed because the box shown afterwards reflects the stored flag, not just the
    ''' click. There is no equality test, so each call backs up and recalculates.
    ''' </summary>
    Private Sub ChangeMirrorCubeBr2LRCorrection(ByVal nLevel As SystemMivanexConfiguration.MIVANEX_LEVEL, ByVal chkState As CheckState)

        Dim nEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_MIRROR_CUBE_BR2LR
        Dim bLRCorrection As Boolean

        SystemMivanexConfigBackup.SysBackup(nEvent)

        bLRCorrection = CnvChkStateToBoolean(chkState)
        SystemMivanexConfiguration.MirrorCubeBr2LRCorrection = bLRCorrection

        ' The order matters: the check box and the current system data are refreshed from the new
        ' stored value before UpdateResults runs.
        UpdateChkBoxMirrorCubeBr2LR()
        UpdateCurrSysData()
        Call UpdateResults(False)

    End Sub

    ''' <summary>
    ''' Same pattern as the level 2 correction, for the level 5 tip flag, with no check box refresh
    ''' and no equality test.
    ''' </summary>
    Private Sub ChangeMirrorCubeLvl5(ByVal chkState As CheckState)

        Dim nEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_MIRROR_CUBE_LVL5
        Dim bLvl5Tip As Boolean

        SystemMivanexConfigBackup.SysBackup(nEvent)

        bLvl5Tip = CnvChkStateToBoolean(chkState)
        SystemMivanexConfiguration.MirrorCubeLvl5Tip = bLvl5Tip

        UpdateCurrSysData()
        Call UpdateResults(False)

    End Sub

    ''' <summary>
    ''' Changes the source format of one light. It only acts when the format actually differs, so
    ''' choosing the value that is already selected records no backup and triggers no recalculation.
    ''' </summary>
    Private Sub ChangeSysLight_Format(ByVal nIndex As SystemMivanexConfiguration.MIVANEX_SYS_LIGHT_SOURCE_FORMAT, _
                                      ByVal nLight As SystemMivanexConfiguration.MIVANEX_SYS_LIGHT)

        Dim nEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS

        If (SystemMivanexConfiguration.SysLightFormat(nLight) <> nIndex) Then

            nEvent = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT
            SystemMivanexConfigBackup.SysBackup(nEvent)

            SystemMivanexConfiguration.SysLightFormat(nLight) = nIndex
            ' The standard parts for this light are recomputed from the new format before its tab
            ' is redrawn and the results are rebuilt.
            SystemMivanexConfiguration.SysLightPartsStandardRefresh(nLight)

            ' Any light other than COAXIAL, not only RING, falls through to the ring tab refresh.
            If (nLight = SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL) Then
                ' only coax has a coax format
                refreshTabLightCoax()
            Else
                refreshTabLightRing()
            End If
            Call UpdateResults(False)

        End If

    End Sub

    ''' <summary>
    ''' Switches the coaxial 532 scheme. The light is fixed to COAXIAL, so only the coax parts and
    ''' the coax tab are refreshed.
    ''' </summary>
    Private Sub ChangeSysLight_FormatCoax532(ByVal nScheme As SystemMivanexConfiguration.MIVANEX_SYS_LIGHT_SOURCE_FORMAT)

        Dim nEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS
        Dim nLight As SystemMivanexConfiguration.MIVANEX_SYS_LIGHT

        nLight = SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL

        ' The comparison guards against redundant backups when the same scheme is picked again.
        If (SystemMivanexConfiguration.SysLightCoax532Scheme <> nScheme) Then

            nEvent = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT_COAX532
            SystemMivanexConfigBackup.SysBackup(nEvent)

            SystemMivanexConfiguration.SysLightCoax532Scheme = nScheme
            SystemMivanexConfiguration.SysLightPartsStandardRefresh(nLight)

            refreshTabLightCoax()
            Call UpdateResults(False)

        End If

    End Sub

    ''' <summary>
    ''' Changes one item choice inside the current coax 532 scheme. Choices are stored per scheme
    ''' and item, so the same item can hold different choices under different schemes.
    ''' </summary>
    Private Sub ChangeSysLight_CoaxItemChoice532(ByVal nItem As Integer, ByVal nItemChoice As Integer)

        Dim nLight As SystemMivanexConfiguration.MIVANEX_SYS_LIGHT
        Dim nSysLightCoax532Scheme As SystemMivanexConfigIllum532.MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532

        nLight = SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL

        ' The scheme is read from the stored configuration rather than passed in, so the change
        ' always lands in the scheme that is currently active.
        nSysLightCoax532Scheme = SystemMivanexConfiguration.SysLightCoax532Scheme

        ' A choice that IsValidItemChoice532 rejects for this scheme and item is ignored silently:
        ' nothing is backed up, stored or redrawn.
        If SystemMivanexConfigIllum532.IsValidItemChoice532(nSysLightCoax532Scheme, nItem, nItemChoice) Then

            ' Picking the choice that is already stored also does nothing, which avoids an extra
            ' backup entry.
            If (nItemChoice <> SystemMivanexConfiguration.SysLightCoax532ItemChoicesAll(nSysLightCoax532Scheme, nItem)) Then

                ' This uses the same backup event as a scheme change, so item edits and scheme
                ' switches are recorded under one event type.
                SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT_COAX532)

                SystemMivanexConfiguration.SysLightCoax532ItemChoicesAll(nSysLightCoax532Scheme, nItem) = nItemChoice
                SystemMivanexConfiguration.SysLightPartsStandardRefresh(nLight)

                ' Only the edited grid row is redrawn. The reset handler below redraws the whole
                ' grid instead.
                SystemMivanexConfigIllum532.UI_RefreshLightCoaxGrid532OneRow(grdSysLightCoax532, nItem)
                Call UpdateResults(False)

            End If 'bStateChanged

        End If

    End Sub

    ''' <summary>
    ''' Restores all coax 532 options to their defaults. No SysBackup call comes before the reset,
    ''' and no change test is made.
    ''' </summary>
    Private Sub ChangeSysLight_CoaxResetToDefaults()

        Dim nLight As SystemMivanexConfiguration.MIVANEX_SYS_LIGHT

        nLight = SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL

        ' there is no test if  the settings are changed
        ' hope that the user knows what he wants

        SystemMivanexConfigIllum532.ResetMivanexCoaxOptionsToDefault532()

        ' Parts are recomputed after the reset, so the grid and the results read the default
        ' options.
        SystemMivanexConfiguration.SysLightPartsStandardRefresh(nLight)
        ' The whole coax grid is refreshed here, because a reset can change every row at once.
        SystemMivanexConfigIllum532.UI_UpdateCtrlsLightCoaxGrid532(grdSysLightCoax532)
        Call UpdateResults(False)

    End Sub

    ''' <summary>
    ''' Toggles the 90 degree LED prism for the coax light. Coax parts are recomputed, but no tab is
    ''' refreshed.
    ''' </summary>
    Private Sub ChangeSysLight_CoaxLEDPrism(ByVal chkState As CheckState)

        Dim nEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS
        Dim bNewState As Boolean

        bNewState = CnvChkStateToBoolean(chkState)
        If (SystemMivanexConfiguration.SysLightCoaxLEDPrism90 <> bNewState) Then
            nEvent = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT
            SystemMivanexConfigBackup.SysBackup(nEvent)

            SystemMivanexConfiguration.SysLightCoaxLEDPrism90 = bNewState
            SystemMivanexConfiguration.SysLightPartsStandardRefresh(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL)
            Call UpdateResults(False)
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the LED prism handler, for the coax fiber polariser flag.
    ''' </summary>
    Private Sub ChangeSysLight_CoaxFiberPolariser(ByVal chkState As CheckState)

        Dim nEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS
        Dim bNewState As Boolean

        bNewState = CnvChkStateToBoolean(chkState)
        If (SystemMivanexConfiguration.SysLightCoaxFiberPolariser <> bNewState) Then
            nEvent = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT
            SystemMivanexConfigBackup.SysBackup(nEvent)

            SystemMivanexConfiguration.SysLightCoaxFiberPolariser = bNewState
            SystemMivanexConfiguration.SysLightPartsStandardRefresh(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL)
            Call UpdateResults(False)
        End If

    End Sub

    ''' <summary>
    ''' Toggles whether the user supplies the kit for the given light. Unlike the format handlers,
    ''' it refreshes that light's tab but does not call SysLightPartsStandardRefresh.
    ''' </summary>
    Private Sub ChangeSysLight_UserSupplyKit(ByVal chkState As CheckState, ByVal nLight As SystemMivanexConfiguration.MIVANEX_SYS_LIGHT)

        Dim nEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS
        Dim bNewState As Boolean

        bNewState = CnvChkStateToBoolean(chkState)
        If (SystemMivanexConfiguration.SysLightUserSuppliedKit(nLight) <> bNewState) Then

            nEvent = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT
            SystemMivanexConfigBackup.SysBackup(nEvent)

            SystemMivanexConfiguration.SysLightUserSuppliedKit(nLight) = bNewState

            ' Coax redraws the coax tab, and every other light redraws the ring tab.
            If (nLight = SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL) Then
                refreshTabLightCoax()
            Else
                refreshTabLightRing()
            End If
            Call UpdateResults(False)
        End If

    End Sub

    ''' <summary>
    ''' Stores the fiber source index for one light and recomputes its parts. Picking the current
    ''' index does nothing.
    ''' </summary>
    Private Sub ChangeSysLight_FiberSource(ByVal nIndex As Integer, ByVal nLight As SystemMivanexConfiguration.MIVANEX_SYS_LIGHT)

        Dim nEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS

        If (SystemMivanexConfiguration.SysLightFiberSourcez(nLight) <> nIndex) Then

            nEvent = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT
            SystemMivanexConfigBackup.SysBackup(nEvent)

            SystemMivanexConfiguration.SysLightFiberSourcez(nLight) = nIndex
            SystemMivanexConfiguration.SysLightPartsStandardRefresh(nLight)

            Call UpdateResults(False)

        End If

    End Sub

    ''' <summary>
    ''' Changes the control unit. Unlike the power cord handler, it also calls UpdateCtrlVisCtrl
    ''' before the results are rebuilt, so controls that depend on the unit are refreshed first.
    ''' </summary>
    Private Sub ChangeSysCtrl_Unit(ByVal nIndex As SystemMivanexConfiguration.MIVANEX_SYS_CTRL_UNIT)

        Dim nEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS
        If (SystemMivanexConfiguration.SysCtrlUnit <> nIndex) Then

            nEvent = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_CONTROL
            SystemMivanexConfigBackup.SysBackup(nEvent)

            SystemMivanexConfiguration.SysCtrlUnit = nIndex
            UpdateCtrlVisCtrl()

            Call UpdateResults(False)

        End If

    End Sub

    ''' <summary>
    ''' Changes the power cord selection. This uses the same CHANGE_SYS_CONTROL event as the unit
    ''' change.
    ''' </summary>
    Private Sub ChangeSysCtrl_PowerCoord(ByVal nIndex As SystemMivanexConfiguration.MIVANEX_SYS_CTRL_CORD)

        Dim nEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS
        If (SystemMivanexConfiguration.SysCtrlPowerCoord <> nIndex) Then

            nEvent = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_CONTROL
            SystemMivanexConfigBackup.SysBackup(nEvent)

            SystemMivanexConfiguration.SysCtrlPowerCoord = nIndex
            Call UpdateResults(False)

        End If

    End Sub

    ''' <summary>
    ''' Toggles the stand option. It only acts when the flag changes, and it records a
    ''' CHANGE_SYS_MISC event.
    ''' </summary>
    Private Sub ChangeSysMisc_X95Stand(ByVal chkState As CheckState)

        Dim nEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS
        Dim bNewState As Boolean

        bNewState = CnvChkStateToBoolean(chkState)
        If (SystemMivanexConfiguration.SysMiscX95Stand <> bNewState) Then
            nEvent = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_MISC
            SystemMivanexConfigBackup.SysBackup(nEvent)

            SystemMivanexConfiguration.SysMiscX95Stand = bNewState
            Call UpdateResults(False)
        End If

    End Sub

    ' conversions between check states and boolean values
    Private Function CnvChkStateToBoolean(ByVal chkState As CheckState) As Boolean

        ' Checked maps to True. Unchecked and Indeterminate both map to False.
        If chkState = CheckState.Checked Then

            Return True

        End If

        Return False

    End Function

    ''' <summary>
    ''' Reverse conversion. It never yields Indeterminate, so converting a box's state to Boolean
    ''' and back turns Indeterminate into Unchecked.
    ''' </summary>
    Private Function CnvBooleanToChkState(ByVal bVal As Boolean) As CheckState

        If (bVal) Then

            Return CheckState.Checked

        End If

        Return CheckState.Unchecked


    End Function

    ''' <summary>
    ''' Runs the level 4 mirror prism check on branch 0's level 4 accessory list, but only when
    ''' MirrorCubeLvl4AccIsSuitable reports true. The returned list is not stored back here.
    ''' </summary>
    Private Sub CheckAccessoriesLvl4()

        Dim nLevelAccess As SystemMivanexConfiguration.MIVANEX_ACCESS_LIST
        nLevelAccess = SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL4LW

        If (SystemMivanexConfiguration.MirrorCubeLvl4AccIsSuitable()) Then

            ' prism should be included for level 4 accessories if coax/ring
            ' the user also has the ability to not to accept it

            Dim tAccessories As List(Of SystemMivanexConfiguration.MivanexAccessory)
            ' Only branch 0 is checked, because the level 4 list is read from branch 0 here and in
            ' UpdateResGrid.
            Dim nBranch As Integer = 0

            tAccessories = SystemMivanexConfiguration.AccessoryList(nBranch, nLevelAccess)

            Call SystemMivanexConfiguration.AccessoryListChkMirrorPrismOGLvl4(tAccessories)

        End If

    End Sub

    ''' <summary>
    ''' Opens the accessories dialog for one branch and list. It commits the result only when the
    ''' dialog reports a change: it runs the level 4 prism check, backs up, stores the list, and
    ''' refreshes the label, the system data and the results.
    ''' </summary>
    Private Sub ChangeAccessories(ByVal nBranch As Integer, _
                                  ByVal nLevel As SystemMivanexConfiguration.MIVANEX_LEVEL, _
                                  ByVal nLevelAccess As SystemMivanexConfiguration.MIVANEX_ACCESS_LIST, _
                                  ByVal lblToRefresh As Label)

        Dim tOptions As List(Of SystemMivanexConfiguration.MivanexAccessory)
        Dim tCurrent As List(Of SystemMivanexConfiguration.MivanexAccessory)
        Dim nEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS
        Dim bChanged As Boolean
        Dim sCaption As String

        ' Options depend only on the level, while the current list depends on both the branch and
        ' the list kind.
        tOptions = SystemMivanexConfiguration.AccessoryListOptions(nLevel)
        tCurrent = SystemMivanexConfiguration.AccessoryList(nBranch, nLevelAccess)

        sCaption = SystemMivanexConfiguration.AccessoryCaption(nBranch, nLevelAccess)

        bChanged = frmMivanexAccessories.Display(sCaption, _
                                               nLevelAccess, _
                                               tOptions, _
                                               tCurrent)

        ' When the dialog returns False, the stored list is not reassigned and no backup is
        ' recorded.
        If bChanged Then
            ' VB's And does not short-circuit, so MirrorCubeLvl4AccIsSuitable is called even when
            ' the list is not LVL4LW.
            If (nLevelAccess = SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL4LW) _
                And SystemMivanexConfiguration.MirrorCubeLvl4AccIsSuitable() Then
                SystemMivanexConfiguration.AccessoryListChkMirrorPrismOGLvl4(tCurrent)
            End If
            ' the test if the siolation works is done in the dedicated form
            ' this procedure should be limiuted to the changing of one value
            nEvent = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_ACCESSORY_LIST
            ' The backup event comes after the dialog closes but before the stored list is
            ' replaced.
            SystemMivanexConfigBackup.SysBackup(nEvent)

            ' The list is written back after the prism check, so any adjustment that check makes
            ' to tCurrent goes in with it.
            SystemMivanexConfiguration.AccessoryList(nBranch, nLevelAccess) = tCurrent
            ' The label passed in by the caller is refreshed to show the new list for this branch
            ' and list kind.
            Call UpdateAccessories(nBranch, nLevelAccess, lblToRefresh)
            Call UpdateCurrSysData()
            Call UpdateResults(False)

        End If

    End Sub

#End Region

#Region "Result grid"

    ''' <summary>
    ''' Rebuilds the parts-list columns from scratch, with one column per RES_COLS_MIVANEX value
    ''' from RC1_SECTION to RC9_SOLIDMODEL. The picture value gets an image column, the solid model
    ''' value gets a link column, and every other value gets a plain text column.
    ''' </summary>
    Private Sub SetupResultsGrid()
        ' The last enum value to get a column. The loop below runs through it inclusively.
        Const MAXCOL As Integer = RES_COLS_MIVANEX.RC9_SOLIDMODEL

        Dim ndx As RES_COLS_MIVANEX
        Dim sCol As String
        Dim sHdr As String

        With grdPartsList

            ' Defines parameters on the result grid

            With .DefaultCellStyle
                ' 8.0! is a Single literal for an 8 point font in the grid's font family.
                .Font = New System.Drawing.Font(FontMV.FontForGrid(), 8.0!)
            End With
            ' With no user-added row, the last row is always a real data row. MakeGap relies on
            ' this when it uses RowCount - 1.
            .AllowUserToAddRows = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .RowHeadersVisible = False
            ' Wrapping, together with AllCells row sizing, lets a row grow tall enough to show
            ' multi-line text and pictures.
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

            Dim ccolMivanexActual As DataGridViewColumnCollection = .Columns

            ' deletes the collumns that were secified during design time
            ccolMivanexActual.Clear()

            For ndx = RES_COLS_MIVANEX.RC1_SECTION To MAXCOL

                ' The name is only used for the plain text columns. The image and link columns are
                ' added without a name.
                sCol = "grdcol" & CStr(ndx)
                sHdr = SetupResultsGridHeader(ndx)

                ' Image column for pictures. Its width follows the cell contents.
                If ndx = RES_COLS_MIVANEX.RC3_PIC Then

                    Dim imgColumn As New DataGridViewImageColumn()

                    imgColumn.HeaderText = sHdr
                    imgColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    ccolMivanexActual.Add(imgColumn)

                ElseIf ndx = RES_COLS_MIVANEX.RC9_SOLIDMODEL Then

                    ' Link column for 3D models. The selection colour is set so that selected link
                    ' cells keep a light background.
                    Dim link3DModel As DataGridViewLinkColumn = New DataGridViewLinkColumn()

                    With link3DModel
                        ' This header is set directly, so it does not use the "3DModel" text that
                        ' SetupResultsGridHeader returns for this value.
                        .HeaderText = "3DModels"
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .DefaultCellStyle.SelectionBackColor = Azure
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 100
                    End With
                    ' add spreadsheet column
                    ccolMivanexActual.Add(link3DModel)

                Else

                    ' Adding by name and header creates a text column.
                    ccolMivanexActual.Add(sCol, sHdr)

                    ' Columns are looked up by enum value, so the RES_COLS_MIVANEX values must
                    ' equal the column positions. The grid is cleared first and one column is
                    ' added per value in order, so RC1_SECTION has to be 0 and the values up to
                    ' RC9_SOLIDMODEL must have no gaps. Otherwise Item(ndx) gets the wrong column
                    ' or fails.
                    With ccolMivanexActual.Item(ndx)

                        ' The numeric columns are right-aligned with fixed widths. Section is bold
                        ' and centred, and the rest are centred.
                        Select Case ndx

                            Case RES_COLS_MIVANEX.RC1_SECTION

                                ' the first column in the arrangement
                                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                                .DefaultCellStyle.Font = New Font(FontMV.FontForGrid(), 8, FontStyle.Bold)

                            Case RES_COLS_MIVANEX.RC6_Qty

                                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                                .Width = 20

                            Case RES_COLS_MIVANEX.RC7_Price

                                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                                .Width = 65

                            Case RES_COLS_MIVANEX.RC8_Weight

                                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                                .Width = 75

                            Case RES_COLS_MIVANEX.RC9_Length

                                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                                .Width = 65

                            Case Else

                                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                        End Select ' Select Case ndx

                        ' all columns not sortable
                        .SortMode = DataGridViewColumnSortMode.NotSortable

                    End With ' (ccolMivanexActual.Item(ndx))

                End If ' non spreadsheet
            Next ndx

        End With ' (grdPartsList)

    End Sub

    ''' <summary>
    ''' Maps a column enum value to its header text. Any value not listed gets an empty header.
    ''' </summary>
    Private Function SetupResultsGridHeader(ByVal nCol As RES_COLS_MIVANEX) As String

        Select Case nCol
            Case RES_COLS_MIVANEX.RC1_SECTION
                Return "Section"

            Case RES_COLS_MIVANEX.RC2_MODULE
                Return "Module"

            Case RES_COLS_MIVANEX.RC3_COMPONENT
                Return "Component"

            Case RES_COLS_MIVANEX.RC5_PART_NUM
                Return "Part number"

            Case RES_COLS_MIVANEX.RC3_PIC
                Return "Graphic"

            Case RES_COLS_MIVANEX.RC6_Qty
                Return "x"

            Case RES_COLS_MIVANEX.RC7_Price
                Return "Cost"

            Case RES_COLS_MIVANEX.RC8_Weight
                Return "Weight"

            Case RES_COLS_MIVANEX.RC9_Length
                Return "In system length"

            Case RES_COLS_MIVANEX.RC9_SOLIDMODEL
                Return "3DModel"

            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Clears the parts grid and refills it row by row from the current configuration. The rows the
    ''' helpers add appear in the order they are called here. nRowNdx, dCost, dWeight and the two 3D
    ''' model flags are passed through every helper and end in UpdateResGridCostTotal.
    ''' </summary>
    Private Sub UpdateResGrid()

        Dim dCost, dWeight As Single
        Dim nStandCol As SystemMivanexConfiguration.MIVANEX_LEVEL
        Dim Col_Level1, Col_Level2, Col_Level3, Col_Sys_Illum As Color
        Dim Col_Coax, Col_Ring, Col_SysCtrl, Col_SysMiscStand, Col_Dark As System.Drawing.Color
        Dim nConfigLayoutType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT

        ' The layout type decides which branch rows are written before the rows shared by all
        ' layouts.
        nConfigLayoutType = SystemMivanexConfiguration.ConfigTypeLayout

        ' Cost and weight start at zero and are handed to each row helper before the totals row
        ' uses them.
        dCost = 0.0
        dWeight = 0.0
        nStandCol = SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE

        Col_Level1 = SystemMivanexConfiguration.MIVANEX_GREEN_LITE
        Col_Level2 = SystemMivanexConfiguration.MIVANEX_BLUE_LITE
        Col_Level3 = SystemMivanexConfiguration.MIVANEX_PINK_LITE
        Col_Sys_Illum = PapayaWhip
        Col_Ring = NavajoWhite
        Col_SysCtrl = LightSalmon
        Col_Coax = Salmon
        Col_SysMiscStand = DarkSalmon
        Col_Dark = Black

        ' clear the models out
        mcol3DModels.Clear()

        ' ReDim without Preserve discards the previous entries and leaves a single default element
        ' at index 0.
        ReDim mt3DModels(0)

        ' Both 3D model flags start False and are passed to the main item helpers and finally to
        ' the totals row.
        Dim bModel3DListFull As Boolean = False
        Dim bModel3DListEmpty As Boolean = False

        Dim bZoomModuleInDisp0 As Boolean
        Dim bZoomModuleInDisp1 As Boolean

        ' The zoom module row is written per branch only when the configuration reports it shown
        ' for that branch (0 or 1).
        bZoomModuleInDisp0 = SystemMivanexConfiguration.DoesSysShowBasicZoomModuleInDisplay(0)
        bZoomModuleInDisp1 = SystemMivanexConfiguration.DoesSysShowBasicZoomModuleInDisplay(1)

        Dim rowsAll As DataGridViewRowCollection = grdPartsList.Rows
        Dim nRowNdx As Integer

        ' All rows are removed first, so each call rebuilds the grid from nothing.
        rowsAll.Clear()

        ' A layout value not covered below adds no branch rows, and only the shared rows from the
        ' autofocus onward follow.
        Select Case nConfigLayoutType

            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE

                ' Single layout: branch 0 only, in green, from camera adapter down through the
                ' level 3 accessories above the splitter.
                UpdateResGridMainItem(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER, Col_Level1, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

                UpdateResGridMainItem(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE, Col_Level1, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

                UpdateResGridCameraClamp(grdPartsList, nRowNdx, 0, Col_Level1, dCost, dWeight)
                UpdateResGridAccessories(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, Col_Level1, dCost, dWeight)

                If bZoomModuleInDisp0 Then

                    UpdateResGridMainItem(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE, Col_Level1, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

                End If

                UpdateResGridAccessories(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, Col_Level1, dCost, dWeight)

            ' Dual at the camera tube: both branches get adapter, tube, clamp and level 2
            ' accessories. The mirror cube, the beam splitter and the below-splitter accessories
            ' follow, then the single zoom module of branch 0.
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT

                UpdateResGridMainItem(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER, Col_Level1, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

                UpdateResGridMainItem(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE, Col_Level1, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

                UpdateResGridCameraClamp(grdPartsList, nRowNdx, 0, Col_Level1, dCost, dWeight)
                UpdateResGridAccessories(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, Col_Level1, dCost, dWeight)

                UpdateResGridMainItem(grdPartsList, nRowNdx, 1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER, Col_Level2, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

                UpdateResGridMainItem(grdPartsList, nRowNdx, 1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE, Col_Level2, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

                UpdateResGridCameraClamp(grdPartsList, nRowNdx, 1, Col_Level2, dCost, dWeight)
                UpdateResGridAccessories(grdPartsList, nRowNdx, 1, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, Col_Level2, dCost, dWeight)

                ' Mirror cube correction and beam splitter rows come after both branches and use
                ' the branch 1 and splitter colours.
                UpdateResGridMirrorCubeLRCorrect(grdPartsList, nRowNdx, Col_Level2, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

                UpdateResGridBeamSplitter(grdPartsList, nRowNdx, Col_Level3, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

                ' The below-splitter list is read from branch 0.
                UpdateResGridAccessories(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW, Col_Level1, dCost, dWeight)

                If bZoomModuleInDisp0 Then

                    UpdateResGridMainItem(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE, Col_Level1, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

                End If
                UpdateResGridAccessories(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, Col_Level1, dCost, dWeight)

            ' Dual at the zoom module: each branch runs from adapter through its own zoom module
            ' and level 3 accessories before the shared splitter rows.
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM

                'first camera adapter
                UpdateResGridMainItem(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER, Col_Level1, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)
                'first camera tube
                UpdateResGridMainItem(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE, Col_Level1, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)
                'first camera tube clamp
                UpdateResGridCameraClamp(grdPartsList, nRowNdx, 0, Col_Level1, dCost, dWeight)
                'first level 2 accessories
                UpdateResGridAccessories(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, Col_Level1, dCost, dWeight)
                'first zoom module (if any)
                If bZoomModuleInDisp0 Then
                    UpdateResGridMainItem(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE, Col_Level1, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)
                End If
                'first level 3 accessories (if any)
                UpdateResGridAccessories(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, Col_Level1, dCost, dWeight)

                'now second camera adapter
                UpdateResGridMainItem(grdPartsList, nRowNdx, 1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER, Col_Level2, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)
                'second camera tube
                UpdateResGridMainItem(grdPartsList, nRowNdx, 1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE, Col_Level2, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)
                'second camera tube clamp
                UpdateResGridCameraClamp(grdPartsList, nRowNdx, 1, Col_Level2, dCost, dWeight)
                'second level 2 accessories
                UpdateResGridAccessories(grdPartsList, nRowNdx, 1, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, Col_Level2, dCost, dWeight)
                'second zoom module (if any)
                If bZoomModuleInDisp1 Then
                    UpdateResGridMainItem(grdPartsList, nRowNdx, 1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE, Col_Level2, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)
                End If
                'second level 3 accessories (if any)
                UpdateResGridAccessories(grdPartsList, nRowNdx, 1, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, Col_Level2, dCost, dWeight)

                ' As in the other dual layout, the mirror cube and beam splitter rows follow both
                ' branches.
                UpdateResGridMirrorCubeLRCorrect(grdPartsList, nRowNdx, Col_Level2, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

                UpdateResGridBeamSplitter(grdPartsList, nRowNdx, Col_Level3, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

                ' Here the below-splitter list is the level 3 one, again taken from branch 0.
                UpdateResGridAccessories(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW, Col_Level1, dCost, dWeight)

        End Select

        ' Rows from here on are shared by every layout and always use branch 0 where a branch is
        ' given.
        UpdateResGridAutoFocus(grdPartsList, nRowNdx, 0, Col_Level1, dCost, dWeight)

        UpdateResGridMainItem(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL4_LOWER_MODULE, Col_Level1, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

        UpdateResGridAccessories(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL4LW, Col_Level1, dCost, dWeight)

        UpdateResGridObjAdapter(grdPartsList, nRowNdx, 0, Col_Level1, dCost, dWeight)

        UpdateResGridMainItem(grdPartsList, nRowNdx, 0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL5_LOWER_LENS, Col_Level1, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

        UpdateResGridMirrorCubeLvl5Tip(grdPartsList, nRowNdx, Col_Level1, dCost, dWeight)

        ' updates all the light sources
        UpdateResGridSysLighting(grdPartsList, nRowNdx, Col_Sys_Illum, dCost, dWeight, SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL)
        ' The coax light goes first and the ring light second, each with its own row colour.
        UpdateResGridSysLighting(grdPartsList, nRowNdx, Col_Ring, dCost, dWeight, SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.RING)

        UpdateResGridSysCtrl(grdPartsList, nRowNdx, Col_SysCtrl, dCost, dWeight)
        UpdateResGridSysMisc(grdPartsList, nRowNdx, Col_SysMiscStand, dCost, dWeight)

        ' The totals row is last, so it receives the cost and weight after every other helper has
        ' run.
        UpdateResGridCostTotal(grdPartsList, nRowNdx, Col_Dark, dCost, dWeight, bModel3DListFull, bModel3DListEmpty)

        rowsAll = Nothing

        With grdPartsList

            If SystemMivanexConfiguration.ConfigTypeLayout = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then

                ' for a single config the text is single line
                ' so no need to expand

                .Columns(RES_COLS_MIVANEX.RC1_SECTION).Visible = True

            Else

                ' for a double config the text is double line
                ' 120219 make this all linear

                .Columns(RES_COLS_MIVANEX.RC1_SECTION).Visible = True

            End If

            ' VB compares left to right, so this reads (setting = NO_PICS) = False. With NO_PICS
            ' the column is hidden, and any other setting shows it.
            .Columns(RES_COLS_MIVANEX.RC3_PIC).Visible = (SystemMivanexConfiguration.CompDrgShowInSpreadGet = SystemMivanexConfiguration.DrgShowCompsInSpread.NO_PICS = False)

            ' The cost column is shown only when HasCostsMivanex is True.
            .Columns(RES_COLS_MIVANEX.RC7_Price).Visible = (RelCostMivanex.HasCostsMivanex = True)

        End With

    End Sub

    ''' <summary>
    ''' Appends a blank 5 pixel spacer row to the parts grid.
    ''' </summary>
    Private Sub MakeGap()

        Dim crows As DataGridViewRowCollection = grdPartsList.Rows

        ' With AllowUserToAddRows off, the new row is the last one, at index RowCount - 1.
        crows.Add()
        ' Auto sizing is switched off while the height is set, since in AllCells mode the grid
        ' sizes rows itself.
        grdPartsList.AutoSizeRowsMode = _
            DataGridViewAutoSizeRowsMode.None

        With grdPartsList.Rows(grdPartsList.RowCount - 1)

            .Height = 5

        End With

        ' AllCells sizing is restored so that later rows grow to fit their content again.
        grdPartsList.AutoSizeRowsMode = _
            DataGridViewAutoSizeRowsMode.AllCells

    End Sub

#End Region

End Class
