Partial Public Class frmMivanexConfiguration
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ShowDialog blocks until the form closes, so the value returned is whatever mbUpdate holds
    ''' once the user has left the dialog.
    ''' </summary>
    Public Function Display(ByVal lSystem As Long) As Boolean
        mlSystem = lSystem
        Me.ShowDialog()
        Display = mbUpdate
    End Function
    Private Function SMMivanexGet() As Short
        SMMivanexGet = mnState
    End Function
    ''' <summary>
    ''' Only state 1 shows the wait cursor; any other value restores the default cursor.
    ''' </summary>
    Private Sub SMMivanexSet(ByRef nState As Short)
        mnState = nState
        If (mnState = 1) Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
        'STATES AND STATE MACHINE
        'Wait Cursor/True Cursor
    End Sub
    ''' <summary>
    ''' Walks the container tree depth-first and recurses into every control that has children.
    ''' </summary>
    Private Sub ProcessControls(ByVal ctrlContainer As Control)
        Dim ctrlChild As Control

        For Each ctrlChild In ctrlContainer.Controls
            If ctrlChild.HasChildren Then
                'Recursive call for control that
                'has children
                ProcessControls(ctrlChild)
            End If
        Next

    End Sub
    Private Sub ChangeAfterInitialSetup()
        Dim sCaption As String = ""

        ProcessControls(splitLeft.Panel1)

        sCaption = "Mivanex Configurator: " & Systems.GetSysDataLensName(mlSystem)

        If (SystemMivanexSWIR.MivanexSWIROnly = True) Then
            sCaption = sCaption & " - SWIR MODE"
        End If

        Me.Text = sCaption  'Handled in a form specific way so not handled by frmMain_ControlUpdate()

        'Initialise setup from data

        SystemMivanexConfiguration.InitialiseForSys(mlSystem, False)

        'Setup controls
        SetupListsConfigTypesAll()

        SetupCtrlsLightStepper()

        SetupResultsGrid()
        UpdateAfterChgMajor(False)
        '************************
        'Must be after UpdateAfterChgMajor()
        '******************
        TabSelectionINIRead()
    End Sub
    ''' <summary>
    ''' With On Error Resume Next, a failed read or string-to-integer conversion leaves nTabIndex
    ''' unchanged. The result tab can then receive the option tab's index, or 0. An index the tab
    ''' control rejects is skipped, and that tab keeps its current selection.
    ''' </summary>
    Private Sub TabSelectionINIRead()
        Dim nTabIndex As Integer = 0
        Dim sVal As String = "0"

        'Option Tabs
        On Error Resume Next

        nTabIndex = INICode.ReadFromINIString("mivanexConfig", "MivanexConfigFormTabOption", sVal)
        tabOptions.SelectedIndex = nTabIndex

        'Result Tabs
        nTabIndex = INICode.ReadFromINIString("mivanexConfig", "MivanexConfigFormTabRes", sVal)
        tabResults.SelectedIndex = nTabIndex
    End Sub
    ''' <summary>
    ''' Section and key names must match the ones read in TabSelectionINIRead, or the saved
    ''' selection is never restored.
    ''' </summary>
    Private Sub TabSelectionINISave()
        INICode.WriteToINIString("mivanexConfig", "MivanexConfigFormTabOption", CStr(tabOptions.SelectedIndex))
        INICode.WriteToINIString("mivanexConfig", "MivanexConfigFormTabRes", CStr(tabResults.SelectedIndex))
    End Sub
    ''' <summary>
    ''' Unlike the other change handlers, no backup is taken here. Both branches' camera tube items
    ''' are found again because the restored state may differ in either branch.
    ''' </summary>
    Private Sub ChangeByUndo()


        SystemMivanexConfigBackup.SysUndoOne()

        SystemMivanexConfiguration.FindCurrSysItemsCTBr1()
        SystemMivanexConfiguration.FindCurrSysItemsCTBr2()

        UpdateAfterChgMajor(False)

    End Sub
    ''' <summary>
    ''' Same steps as ChangeByUndo, in the opposite direction through the backups.
    ''' </summary>
    Private Sub ChangeByRedo()

        SystemMivanexConfigBackup.SysRedoOne()

        SystemMivanexConfiguration.FindCurrSysItemsCTBr1()
        SystemMivanexConfiguration.FindCurrSysItemsCTBr2()

        UpdateAfterChgMajor(False)

    End Sub
    Private Sub ChangeByNewConfig()

        ' The backup is taken before ConfigMakeNew so that the previous configuration can be
        ' undone.
        SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_NEW)

        'Change the configuration to the new lens selection
        SystemMivanexConfiguration.ConfigMakeNew()
        ' The coaxial light's scheme and item picks start from their defaults, as at start-up.
        SystemMivanexConfigIllum532.ResetMivanexCoaxOptionsToDefault532()

        ' This reinitialises from data for mlSystem after the new configuration is made. Reversing
        ' the two calls would let ConfigMakeNew run on the freshly initialised state.
        SystemMivanexConfiguration.InitialiseForSys(mlSystem, False)

        UpdateAfterChgMajor(False)

    End Sub
    Private Sub ChangeConfigTypeLayout(ByVal nItem As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT)

        ' The backup must come before the assignment so that it holds the old layout.
        Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_LAYOUT)

        'Change the configuration type as required
        SystemMivanexConfiguration.ConfigTypeLayout = nItem

        'Existing configuration will be retained as far as possible
        'Part level 3ZM may not be able to retain part
        '   Need UpdateAfterChgMajor() to handle this automatically

        'Update screen inc all UI for new configuration
        '*** Note this should be blind to config validity
        UpdateCtrlVis()

        ' Part lists are rebuilt before the camera tube items are found for both branches, and
        ' both happen before UpdateCurrSysData and the results.
        UpdateListsPartsSelectionLvl1CA()
        UpdateListsPartsSelectionLvl2CT()
        UpdateListsPartsSelectionLvl3ZM()

        UpdateChkBoxMirrorCubeBr2LR()

        'Close then open left & right parts files
        '**** Can't do this for ZM type changes
        '******************************************
        SystemMivanexConfiguration.FindCurrSysItemsCTBr1()
        SystemMivanexConfiguration.FindCurrSysItemsCTBr2()

        'Update results
        UpdateCurrSysData()
        refreshAuxTabs()
        UpdateResults(False)

    End Sub
    '*Branch 0 is left branch when looking along from Lens to Camera
    '*Branch 1 is right branch when looking ...
    Private Sub ChangeConfigTypeZoom(ByVal nItem As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, ByVal nBranch As Integer)


        '*Backup at time of change
        Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_ZOOM)

        'Change this zoom type...this triggers all other code held in CONFIGURATION property
        SystemMivanexConfiguration.ConfigTypeZoom(nBranch) = nItem

        ' The zoom module types for this branch are rebuilt before the default part numbers are
        ' set for the same branch.
        Call SystemMivanexConfiguration.Lvl3ZMSetupTypesCol(nBranch, True)

        'Update part nos
        Call SystemMivanexConfiguration.Lvl3ZMPartNosSetDef(nBranch)


        ' Only the changed branch is searched again. Branch 0 maps to Br1, and any other value
        ' maps to Br2.
        If (nBranch = 0) Then
            SystemMivanexConfiguration.FindCurrSysItemsCTBr1()
        Else
            SystemMivanexConfiguration.FindCurrSysItemsCTBr2()
        End If

        UpdateListsPartsLvl3ZM()

        'Update listboxes to reflect new setting
        UpdateListsPartsSelectionLvl3ZM()

        'Update current system data items as they depend upon this
        'Need to call this since current system values have been changed
        UpdateCurrSysData()
        refreshAuxTabs()
        UpdateResults(False)

    End Sub
    Private Sub ChangeConfigTypeAnalysis(ByVal nItem As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ANALYSIS)
        SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_ANALYSIS)

        ' Unlike a lighting change, this path does not call UpdateCurrSysData.
        SystemMivanexConfiguration.ASM_AnalyLightControl_AN(nItem, lstConfigTypeAnalysis, lstConfigTypeLighting, lstLvl4LF_Types, chkLvl4LF_RingLight, chkLvl5LL_RingLight)
        refreshAuxTabs()
        UpdateResults(False)
    End Sub
    Private Sub ChangeConfigTypeLighting(ByVal nItem As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING)
        Dim nConfigTypeLightingPrev As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING


        'Get previous value of type lighting to see what has changed for setting backup requirement
        nConfigTypeLightingPrev = SystemMivanexConfiguration.ConfigTypeLighting
        ' The previous lighting type must be read before ASM_AnalyLightControl_LI runs, because
        ' the comparison below reads the new value afterwards.
        SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_LIGHTING)

        'Change lighting type and ensure that all dependent data changes are also handled
        SystemMivanexConfiguration.ASM_AnalyLightControl_LI(nItem, lstConfigTypeAnalysis, lstConfigTypeLighting, lstLvl4LF_Types, chkLvl4LF_RingLight, chkLvl5LL_RingLight)

        'Refresh parts to standards if required
        SystemMivanexConfiguration.SysLightPartsStandardRefresh(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL)
        ' Coaxial and ring standard parts are both refreshed, whatever the new lighting type is.
        SystemMivanexConfiguration.SysLightPartsStandardRefresh(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.RING)

        'Update controls
        refreshAuxTabs()

        'Update current system data items as they lighting config change have 
        'resulted in new lighting demands
        'Need to call this since current system values have been changed
        If (SystemMivanexConfiguration.ConfigTypeLighting = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX) Or _
          (SystemMivanexConfiguration.ConfigTypeLighting = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT) Then
            ' Current system data is recalculated only when lighting crosses between the coax group
            ' (COAX, COAX_AND_RINGLIGHT) and the group without coax (NONE, RINGLIGHT). For example,
            ' COAX to COAX_AND_RINGLIGHT skips it, and NONE to COAX runs it.
            If (nConfigTypeLightingPrev = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.NONE Or _
               nConfigTypeLightingPrev = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT) Then
                '*Update results
                UpdateCurrSysData()
            End If
        ElseIf (SystemMivanexConfiguration.ConfigTypeLighting = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT) Or _
               (SystemMivanexConfiguration.ConfigTypeLighting = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.NONE) Then
            If (nConfigTypeLightingPrev = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX Or _
                nConfigTypeLightingPrev = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT) Then
                UpdateCurrSysData()
            End If
        End If

        UpdateResults(False)

    End Sub
    ''' <summary>
    ''' ChangePartLvl already updates data and results when the part changes, so the returned value
    ''' is not needed here.
    ''' </summary>
    Private Sub ChangePartLvl1CA(ByVal nItem As Integer, ByVal nBranch As Integer)
        If (ChangePartLvl(nItem, nBranch, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER, SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_1CA_PART) = True) Then
        End If
    End Sub
    Private Sub ChangePartLvl2CT(ByVal nItem As Integer, ByVal nBranch As Integer)
        If (ChangePartLvl(nItem, nBranch, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE, SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_2CT_PART) = True) Then
            UpdateResults(False)
        End If
    End Sub
    Private Sub ChangePartLvl3ZM(ByVal nItem As Integer, ByVal nBranch As Integer)
        If (ChangePartLvl(nItem, nBranch, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE, SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_3ZM_PART) = True) Then
            UpdateResults(False)
        End If
    End Sub
    ''' <summary>
    ''' No backup is taken and no check for an unchanged selection is made before the change is
    ''' applied.
    ''' </summary>
    Private Sub ChangePartLvl4LF(ByVal nItem As Integer)
        SystemMivanexConfiguration.ASM_AnalyLightControl_PRT(nItem, lstConfigTypeAnalysis, lstConfigTypeLighting, lstLvl4LF_Types, chkLvl4LF_RingLight, chkLvl5LL_RingLight)

        UpdateCtrlVisAutoFocus()

        refreshAuxTabs()
        UpdateToolbar()
        UpdateResults(False)
    End Sub


    ''' <summary>
    ''' Returns True only when the list item maps to a part code different from the current one. For
    ''' the same code, no backup, update or refresh happens and False is returned.
    ''' </summary>
    Private Function ChangePartLvl(ByVal nItem As Integer, _
                                   ByVal nBranch As Integer, _
                                   ByVal nPartLevel As SystemMivanexConfiguration.MIVANEX_LEVEL, _
                                   ByVal nBkupType As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS) As Boolean
        Dim sPartCode As String

        sPartCode = SystemMivanexConfiguration.GetPartCodeForListItem(nBranch, nPartLevel, nItem)

        If (sPartCode <> SystemMivanexConfiguration.LvlPartNosZ(nBranch, nPartLevel)) Then

            'Make backup copy at time of change
            Call SystemMivanexConfigBackup.SysBackup(nBkupType)

            'Set part to user selection
            Call SystemMivanexConfiguration.LvlPartNosSet(nBranch, nPartLevel, sPartCode)

            'Handle any additional issues such as part description
            Select Case nPartLevel
                Case SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER

                    ' Branch 0 maps to Br1, and any other value maps to Br2.
                    If (nBranch = 0) Then
                        SystemMivanexConfiguration.FindCurrSysItemsCTBr1()
                    Else
                        SystemMivanexConfiguration.FindCurrSysItemsCTBr2()
                    End If

                Case SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE

                    ' The new tube's items are found, so the branch overview shows it, and the tab
                    ' control is refreshed.
                    If (nBranch = 0) Then
                        SystemMivanexConfiguration.FindCurrSysItemsCTBr1()
                    Else
                        SystemMivanexConfiguration.FindCurrSysItemsCTBr2()
                    End If
                    Call refreshTabControl()

            End Select


            'Update current system values
            'Need to call this since current system values have been changed
            Call UpdateCurrSysData()

            'Update results
            UpdateResults(False)

            Return True
        Else
            Return False
        End If
    End Function
    Private Sub ChangeTunableLensFocusModule(ByVal chkState As System.Windows.Forms.CheckState)
        Const MIVANEX_SYSCONFIG_BACKUP_CONFIG_FOCUS_MODULE = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_TUNABLE_LENS_FOCUS_MODULE


        'Make sure there is some change
        '*This added as changing the control triggers manipulator
        '*update if made visible which in turn triggers this routine
        If SystemMivanexConfiguration.TunableLensFocusModule = CnvChkStateToBoolean(chkState) Then
            Exit Sub
        End If

        'Make backup copy at time of change
        Call SystemMivanexConfigBackup.SysBackup(MIVANEX_SYSCONFIG_BACKUP_CONFIG_FOCUS_MODULE)

        'Set part to user selection
        SystemMivanexConfiguration.TunableLensFocusModule = CnvChkStateToBoolean(chkState)

        ' Control visibility is updated before the system controls and the results.
        UpdateCtrlVisCtrl()
        UpdateSysCtrl()

        'Update results
        UpdateResults(False)

    End Sub
End Class
