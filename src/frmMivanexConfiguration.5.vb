' Drives the configuration form's display. On load it restores the form's position and runs the
' initial setup with the busy flag set. On close it saves the position and the selected tab, then
' clears the undo/redo backup store. Setup routines fill the list boxes from the shared
' configuration, and the matching Update routines copy stored values back into the controls as
' selected indices, check states, captions, layout and visibility. Each control handler with a
' body checks the busy flag from SMMivanexGet and sets it to 1 while it passes the new value and
' branch index (0 or 1) to a Change routine, then sets it back to 0, so changes made by the
' refresh code are not taken as new input.
Imports System.Math
Imports System.Resources

Imports VectorMath
Imports CamTxtExtract

Partial Public Class frmMivanexConfiguration
    Inherits System.Windows.Forms.Form

#Region "Window events & other intialisation code"

#Region "Form Initialise, close, distory etc"
    ''' <summary>
    ''' Runs after the form has closed. The window position and selected tab are written for the
    ''' next run before the backup store is emptied, so no backup entries from this session stay
    ''' held once the form is gone.
    ''' </summary>
    Private Sub frmMivanexConfiguration_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'Save current form for next run
        Dim oApp = New CSApplication
        oApp.FormPosnSave(Me, False, 0)
        TabSelectionINISave()

        'Ensure all memory in config backup is also cleared
        SystemMivanexConfigBackup.SysBackupClearAll()
    End Sub

    ''' <summary>
    ''' The order matters. Position and styling come first. Then the busy flag is set to 1 before
    ''' ChangeAfterInitialSetup, so any SelectedIndexChanged or CheckedChanged events raised while
    ''' the controls are filled are ignored by the handlers below. The flag is cleared only after
    ''' setup, so that user input is acted on from then on.
    ''' </summary>
    Private Sub frmMivanexConfiguration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Restore position
        Dim oApp = New CSApplication
        oApp.FormPosnGet(Me, False)

        'Display in correct style
        Me.Icon = frmMain.Icon
        FormFormat.ExUIUpdt_ReStyleFormCtrls(Me, True, True)

        'Set Currently being Dealt with status
        SMMivanexSet(1)

        ChangeAfterInitialSetup()

        'Can clear initialising (Wont be able to in a subrountine call to set up from file system)
        SMMivanexSet(0)
    End Sub
    Private Sub frmMivanexConfiguration_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

#End Region


#Region "UI Updates from Functions"

    ''' <summary>
    ''' Each mirror surface flips the image, so only the parity of the count matters: 0, 2 or 4
    ''' surfaces give "Image not reversed" in green, and 1 or 3 give "Image reversed" in red.
    ''' szDEbug is passed by reference straight to MirrorSurfacesCount, so whatever that call writes
    ''' into it reaches the caller.
    ''' </summary>
    Private Sub UpdateCurrSysDataImgHandedness(ByVal nBranch As Integer, ByRef lblImg As Label, ByRef szDEbug As String)
        Dim nNoMirrors As Integer
        Dim nCol As Drawing.Color
        Dim szNoReverse As String

        'how many mirrors is it
        nNoMirrors = SystemMivanexConfiguration.MirrorSurfacesCount(nBranch, szDEbug)
        If ((nNoMirrors Mod 2) = 0) Then
            szNoReverse = "Image not reversed"
            nCol = Drawing.Color.Green
        Else
            szNoReverse = "Image reversed"
            nCol = Drawing.Color.Red
        End If
        With lblImg
            .ForeColor = nCol
            .Text = szNoReverse
        End With
    End Sub
#End Region


#Region "Ctrl Setup Functions"
    ''' <summary>
    ''' Fills the lighting and stepper controls: the coaxial grid layout, the two note texts, the
    ''' ring fibre source list, and the unit and power cord lists for the focus and zoom
    ''' controllers. The Update routines that later set SelectedIndex on these lists need them
    ''' filled first.
    ''' </summary>
    Private Sub SetupCtrlsLightStepper()

        'Coaaxil
        SystemMivanexConfigIllum532.UI_SetupCtrlsLightCoaxGrid532(grdSysLightCoax532)

        'Ring
        Dim szLightNote As String
        szLightNote = "We list Ralvefen lighting elements - basic modules that work "
        szLightNote = szLightNote & "for the most general usage. "
        szLightNote = szLightNote & "Note that you can supply your own alternatives & "
        szLightNote = szLightNote & "so we so are happy to provide mounting information. "
        szLightNote = szLightNote & "This is because lighting can be the hardest part of the optical system and every application is different."
        lblSysLight_NoteCoax.Text = "However, we are happy to supply mounting information for customers that want to have something more specific for their application.  This is because lighting can be the hardest part of the optical system and every application is different."
        lblSysLight_NoteRing.Text = szLightNote
        SystemMivanexConfiguration.SetupCtrlsLightRing(lstSysLight_FiberSourceRing)

        'Setup steppers
        SystemMivanexConfiguration.SetupCtrlsSteppers( _
            lstSysCtrlUnit, lstSysCtrlPowerCord, _
            lstSysCtrlUnit_Zoom, lstSysCtrlPowerCord_Zoom)
    End Sub
#End Region


    ''' <summary>
    ''' Fills the five configuration type lists. Both zoom lists are filled by the same routine, so
    ''' branch 1 and branch 2 offer the same choices. Must run before
    ''' UpdateListsConfigTypesAllSelection, because setting SelectedIndex beyond a list's item count
    ''' throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub SetupListsConfigTypesAll()
        SystemMivanexConfiguration.SetupListConfigTypeLayout(lstConfigTypeLayout)
        SystemMivanexConfiguration.SetupListConfigTypeZoom(lstConfigTypeZM_Br1)
        SystemMivanexConfiguration.SetupListConfigTypeZoom(lstConfigTypeZM_Br2)
        CheckAccessoriesLvl4()
        SystemMivanexConfiguration.SetupListConfigTypeAnalysis(lstConfigTypeAnalysis)
        SystemMivanexConfiguration.SetupListConfigTypeLight(lstConfigTypeLighting)

        ' The stored drawing display choice is used directly as a combo box index, so it has to be
        ' a valid position in cmbDrgShowInSpread's items, or -1 for none.
        cmbDrgShowInSpread.SelectedIndex = SystemMivanexConfiguration.CompDrgShowInSpreadGet
    End Sub
    ''' <summary>
    ''' Copies the stored configuration choices into the lists as selected indices: one list per
    ''' level and one zoom list per branch (index 0 and 1). Each assignment raises
    ''' SelectedIndexChanged when the index differs, so callers need the busy flag at 1 or the
    ''' handlers would resubmit the value as a user change.
    ''' </summary>
    Private Sub UpdateListsConfigTypesAllSelection()
        'Update config (1 for each level)
        lstConfigTypeLayout.SelectedIndex = SystemMivanexConfiguration.ConfigTypeLayout
        lstConfigTypeAnalysis.SelectedIndex = SystemMivanexConfiguration.ConfigTypeAnalysis
        lstConfigTypeZM_Br1.SelectedIndex = SystemMivanexConfiguration.ConfigTypeZoom(0)
        lstConfigTypeZM_Br2.SelectedIndex = SystemMivanexConfiguration.ConfigTypeZoom(1)
        lstConfigTypeLighting.SelectedIndex = SystemMivanexConfiguration.ConfigTypeLighting

    End Sub


    ''' <summary>
    ''' Refills the part lists for every level. Levels 1 and 2 use one routine for both branches
    ''' with no branch argument. Level 3 goes through UpdateListsPartsLvl3ZM, which passes the
    ''' branch index, so the zoom module lists can differ per branch. Levels 4 and 5 have a single
    ''' list each.
    ''' </summary>
    Private Sub UpdateListsPartsAll()
        SystemMivanexConfiguration.SetupListBoxLvl1CA(lstLvl1CA_TypesBr1)
        SystemMivanexConfiguration.SetupListBoxLvl1CA(lstLvl1CA_TypesBr2)
        SystemMivanexConfiguration.SetupListBoxLvl2CT(lstLvl2CT_TypesBr1)
        SystemMivanexConfiguration.SetupListBoxLvl2CT(lstLvl2CT_TypesBr2)
        UpdateListsPartsLvl3ZM()
        SystemMivanexConfiguration.SetupListBoxLvl4LF(lstLvl4LF_Types)
        SystemMivanexConfiguration.SetupListBoxLvl5LL(lstLvl5LL_Types)
    End Sub
    ''' <summary>
    ''' Branch 1's list is filled with index 0 and branch 2's with index 1, matching the branch
    ''' numbering used by every LvlPartNosListItem call below.
    ''' </summary>
    Private Sub UpdateListsPartsLvl3ZM()
        SystemMivanexConfiguration.SetupListBoxLvl3ZM(lstLvl3ZM_TypesBr1, 0)
        SystemMivanexConfiguration.SetupListBoxLvl3ZM(lstLvl3ZM_TypesBr2, 1)
    End Sub

    ''' <summary>
    ''' Selects the current part in each level's list and syncs the related check boxes. It should
    ''' follow UpdateListsPartsAll so that the indices exist in the refilled lists.
    ''' </summary>
    Private Sub UpdateListsPartsSelectionAll()
        UpdateListsPartsSelectionLvl1CA()
        UpdateListsPartsSelectionLvl2CT()
        UpdateListsPartsSelectionLvl3ZM()
        'Get the mirror cube branch correction sorted, so coming out of the mirror cube on the LH branch comes out from the correct side
        UpdateChkBoxMirrorCubeBr2LR()
        UpdateListsPartsSelectionLvl4LFM()
        UpdateListsPartsSelectionLvl5LL()
    End Sub
    ''' <summary>
    ''' LvlPartNosListItem takes the branch (0 for Br1, 1 for Br2) and the level. Its result is used
    ''' as a list index, so it must follow the item order the Setup routine used for that list.
    ''' </summary>
    Private Sub UpdateListsPartsSelectionLvl1CA()

        lstLvl1CA_TypesBr1.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem( _
            0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER)

        lstLvl1CA_TypesBr2.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem( _
             1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER)
    End Sub
    Private Sub UpdateListsPartsSelectionLvl2CT()
        lstLvl2CT_TypesBr1.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem( _
           0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE)

        lstLvl2CT_TypesBr2.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem( _
           1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE)


        ' The stored clamp flag for each branch becomes the CheckState of its own clamp box,
        ' branch 0 to Br1 and branch 1 to Br2.
        chkLvl2CT_ClampBr1.CheckState = CnvBooleanToChkState(SystemMivanexConfiguration.CameraTubeClamp(0))
        chkLvl2CT_ClampBr2.CheckState = CnvBooleanToChkState(SystemMivanexConfiguration.CameraTubeClamp(1))
    End Sub
    Private Sub UpdateListsPartsSelectionLvl3ZM()
        lstLvl3ZM_TypesBr1.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
        lstLvl3ZM_TypesBr2.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem(1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
    End Sub
    Private Sub UpdateListsPartsSelectionLvl4LFM()
        ' Levels 4 and 5 have one list each and always read branch 0.
        lstLvl4LF_Types.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL4_LOWER_MODULE)

        ' The tunable lens box is recomputed each time the level 4 list is refreshed, so its
        ' enabled and check state follow the current lower module selection.
        UpdateCtrlStateTunableLensFocusModule()
    End Sub
    Private Sub UpdateListsPartsSelectionLvl5LL()
        lstLvl5LL_Types.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL5_LOWER_LENS)

        chkLvl5LL_MirrorCube.CheckState = CnvBooleanToChkState(SystemMivanexConfiguration.MirrorCubeLvl5Tip)
    End Sub
    ''' <summary>
    ''' One stored flag drives two check boxes, one on the level 2 panel and one on the level 3
    ''' panel, so both always show the same state. In the three layouts UpdateCtrlVis handles, at
    ''' most one of them is visible: level 2 for OCT1_DUAL_IN_LVL2CT, level 3 for
    ''' OCT2_DUAL_IN_LVL3ZM, neither for OCT0_SINGLE.
    ''' </summary>
    Private Sub UpdateChkBoxMirrorCubeBr2LR()
        Dim bMirrorCubeBr2LR As Boolean
        Dim nCheckState As System.Windows.Forms.CheckState

        nCheckState = CheckState.Checked
        bMirrorCubeBr2LR = SystemMivanexConfiguration.MirrorCubeBr2LRCorrection
        'Can occur anywhere so BUT ONLY WANT TO DO AT ONCE
        'Set up checbox without an event being fired
        If bMirrorCubeBr2LR = False Then
            nCheckState = CheckState.Unchecked
        End If

        'Update the chk state only
        chkLvl2CT_AccessMirrorCubeLR.CheckState = nCheckState
        chkLvl3ZM_AccessMirrorCubeLR.CheckState = nCheckState
    End Sub

    ''' <summary>
    ''' Builds the stepper caption and standard parts text from three stored values: the number of
    ''' controller units, the number of zoom steppers, and whether a focus stepper exists. With one
    ''' unit, the zoom count picks the wording. With more than one unit, a fixed two-unit text is
    ''' used. For example, 1 unit, 1 zoom stepper and focus gives the focus adapter line followed by
    ''' "Unit controls a zoom and a focus stepper".
    ''' </summary>
    Private Sub UpdateSysCtrl()
        Dim nCtrl As Integer, nCtrlZoom As Integer
        Dim szStdParts As String
        Dim bHasFocus As Boolean

        'Caption (gen1 & gen2 should be the same, so can use gen1 only)
        nCtrl = SystemMivanexConfiguration.SysCtrlUnitsNos
        nCtrlZoom = SystemMivanexConfiguration.SysCtrlStepperZoomNos
        bHasFocus = SystemMivanexConfiguration.HasSysGotCtrlFocus


        If nCtrl > 0 Then
            'Add controller part no if req.
            szStdParts = ""
            ' The focus adapter line is written first and ends with vbNewLine, so the unit
            ' description appended with &= below lands on the next line.
            If bHasFocus = True Then
                'Need a focus adapter
                szStdParts = "Controller adapter for focus modules " & Customisation.CustomPartNos_UIOnly("35-05-99-000") & vbNewLine
            End If

            'List others
            If nCtrl = 1 Then
                'Summary
                lblSysCtrlCaption.Text = "Stepper controller:"

                'List any zoom steppers (must be either 1: ie focus only or 1: zoom and focus only, as only 1 unit)
                Select Case nCtrlZoom
                    ' A zoom count outside 0 to 2 matches no case. The text then holds only the
                    ' adapter line, or stays empty when there is no focus stepper.
                    Case 0
                        szStdParts &= "Unit controls focus stepper only"
                    Case 1
                        ' With one zoom stepper, the focus flag decides whether the single unit
                        ' also drives focus.
                        If bHasFocus = True Then
                            'Zoom & focus
                            szStdParts &= "Unit controls a zoom and a focus stepper"
                        Else
                            szStdParts &= "Unit controls one zoom stepper only"
                        End If
                    Case 2
                        'Zoom & focus
                        szStdParts &= "Unit controls two zoom steppers"
                End Select

            Else
                'Summary
                lblSysCtrlCaption.Text = "Stepper controllers:"

                ' With more than one unit, this text is fixed and ignores nCtrlZoom. Only the
                ' adapter line before it depends on bHasFocus.
                szStdParts &= "Unit 1 controls two zoom steppers" & vbNewLine & "Unit 2 controls focus stepper only"
            End If

            lblSysCtrlStandard.Text = szStdParts

        Else
            'Modules don'y need steppers
            lblSysCtrlCaption.Text = "No stepper controllers required"
            ' Emptying the parts text keeps a stale list from showing after the unit count drops
            ' to zero.
            lblSysCtrlStandard.Text = ""
        End If

        'General set up (copied from chk box print)
        'Control unit itself
        lstSysCtrlUnit.SelectedIndex = SystemMivanexConfiguration.SysCtrlUnit
        '2 Cont 1 Zoom 1 Focus only: 1 Control unit 1 powercord if req.
        lstSysCtrlPowerCord.SelectedIndex = SystemMivanexConfiguration.SysCtrlPowerCoord
    End Sub

    ''' <summary>
    ''' Maps the stored coax scheme to a fixed list position: LASER_5MW to 0,
    ''' LASER_STD_FIBRE_ADVANCED to 1, COAXIAL_MODULE_SOURCE_INCLUDED to 2. Any other value sets -1,
    ''' which clears the selection. The list's item order must follow this mapping.
    ''' </summary>
    Private Sub UpdateSysLightCoax()
        'Selected choice
        Select Case SystemMivanexConfiguration.SysLightCoax532Scheme
            Case SystemMivanexConfigIllum532.MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.LASER_5MW
                lstSysLight_FormatCoax532.SelectedIndex = 0
            Case SystemMivanexConfigIllum532.MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.LASER_STD_FIBRE_ADVANCED
                lstSysLight_FormatCoax532.SelectedIndex = 1
            Case SystemMivanexConfigIllum532.MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.COAXIAL_MODULE_SOURCE_INCLUDED
                lstSysLight_FormatCoax532.SelectedIndex = 2
            Case Else
                lstSysLight_FormatCoax532.SelectedIndex = -1  'None
        End Select

        'Setup grid (MUST be AFTER define format box as used for grid updates)
        SystemMivanexConfigIllum532.UI_UpdateCtrlsLightCoaxGrid532(grdSysLightCoax532)
    End Sub

    ''' <summary>
    ''' Lists the standard ring light parts one per line: the description, two spaces, then the part
    ''' number passed through CustomPartNos_UIOnly. The description is looked up with the raw
    ''' number, and only the displayed number is customised.
    ''' </summary>
    Private Sub UpdateSysLightRing()
        Dim nPart As Integer
        Dim nFocusModules As Integer
        Dim szPartNo As String
        Dim szPartNoC As String
        Dim szStdParts As String
        Dim llItm As List(Of String)


        'Standard parts
        llItm = SystemMivanexConfiguration.SysLightPartsStandardGet(MIVANEX_SYS_LIGHT.RING)
        ' nFocusModules holds the last index, Count - 1. An empty parts list makes the loop run 0
        ' To -1, zero times, leaving the label blank.
        nFocusModules = llItm.Count - 1
        szStdParts = ""
        szPartNo = ""
        szPartNoC = ""
        For nPart = 0 To nFocusModules
            szPartNo = llItm.Item(nPart)
            szPartNoC = Customisation.CustomPartNos_UIOnly(szPartNo)
            szStdParts = szStdParts & SystemMivanexConfiguration.Mivanex_PartDesc(szPartNo) & "  " & szPartNoC & vbNewLine
        Next nPart
        With lblSysLight_StandardPartsRing
            .Text = szStdParts
        End With

        'The ring light is composed of ....
        'Selected choice
        Select Case SystemMivanexConfiguration.SysLightFormat(MIVANEX_SYS_LIGHT.RING)
            ' LIGHTING_RING maps to position 0 and LIGHTING_RING_FRONTLIGHT to 1. Any other format
            ' clears the selection with -1.
            Case SystemMivanexConfiguration.MIVANEX_SYS_LIGHT_SOURCE_FORMAT.LIGHTING_RING
                lstSysLight_FormatRing.SelectedIndex = 0

            Case SystemMivanexConfiguration.MIVANEX_SYS_LIGHT_SOURCE_FORMAT.LIGHTING_RING_FRONTLIGHT
                lstSysLight_FormatRing.SelectedIndex = 1
            Case Else
                lstSysLight_FormatRing.SelectedIndex = -1  'None
        End Select

        ' The stored fibre source value is used directly as the list index. The user kit flag is
        ' converted to a CheckState.
        lstSysLight_FiberSourceRing.SelectedIndex = SystemMivanexConfiguration.SysLightFiberSourcez(MIVANEX_SYS_LIGHT.RING)
        chkSysLight_UserSuppliedKitRing.CheckState = CnvBooleanToChkState(SystemMivanexConfiguration.SysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.RING))
    End Sub


#Region "Ctrl Visible Enable colour Setup etc"
    ''' <summary>
    ''' Sets the layout and visibility of the level panels and result labels from the current layout
    ''' type. The three flags start True, so a layout value matching no case keeps the two-column
    ''' view with branch 2 items shown. OCT0_SINGLE collapses the second column of levels 1 to 3 and
    ''' hides all branch 2 items. OCT1 shows two columns on levels 1 and 2 with the level 2 access
    ''' controls. OCT2 shows two columns on levels 1 to 3 with the level 3 splitter, joint and
    ''' mirror cube items.
    ''' </summary>
    Private Sub UpdateCtrlVis()
        Dim bShowLay2Cols As Boolean
        Dim bShowBr2AccessCtrls As Boolean
        Dim bShowBr2Images As Boolean

        'Lay out CTRL LOCATIONS
        bShowLay2Cols = True
        bShowBr2AccessCtrls = True
        bShowBr2Images = True
        'Make invlaid sleection inaccessible
        lstLvl2CT_TypesBr1.Enabled = False
        lstLvl5LL_Types.Enabled = False

        'Default visible/enabled
        '   Access ctrls
        '   Show Br2 imges (in opticon config)
        UpdateCtrlVisAutoFocus()

        'Mirror cube for lower total distance correction
        If CurrLowerLensType() = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope Then
            ' With microscope objectives as the lower lens, the mirror cube box is hidden. For
            ' other lenses, it shows only when HasLowerLensWDForMirrorCube accepts the branch 0
            ' level 5 part number.
            chkLvl5LL_MirrorCube.Visible = False
        Else
            Dim szPartNo As String
            szPartNo = SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL5_LOWER_LENS)
            chkLvl5LL_MirrorCube.Visible = HasLowerLensWDForMirrorCube(szPartNo)
        End If

        'Current config type
        Select Case ConfigTypeLayout()
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE
                UpdateCtrlVisTabPnlLay(tabLayPnlLvl3ZM, False)
                UpdateCtrlVisTabPnlLay(tabLayPnlLvl2CT, False)
                UpdateCtrlVisTabPnlLay(tabLayPnlLvl1CA, False)
                bShowLay2Cols = False
                bShowBr2AccessCtrls = False
                bShowBr2Images = False
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                UpdateCtrlVisTabPnlLay(tabLayPnlLvl1CA, True)
                UpdateCtrlVisTabPnlLay(tabLayPnlLvl2CT, True)
                UpdateCtrlVisTabPnlLay(tabLayPnlLvl3ZM, False)
                bShowBr2AccessCtrls = True
                bShowBr2Images = False
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                UpdateCtrlVisTabPnlLay(tabLayPnlLvl1CA, True)
                UpdateCtrlVisTabPnlLay(tabLayPnlLvl2CT, True)
                UpdateCtrlVisTabPnlLay(tabLayPnlLvl3ZM, True)
                bShowBr2AccessCtrls = False
                bShowBr2Images = True
        End Select

        ' The level 2 splitter label is hidden in every layout, whereas the level 3 one follows
        ' bShowBr2Images.
        lblLvl2CT_AccessSplitter.Visible = False
        'Access ctrls
        lblLvl2CT_AccessBrJoint.Visible = bShowBr2AccessCtrls
        chkLvl2CT_AccessMirrorCubeLR.Visible = bShowBr2AccessCtrls

        lblLvl3ZM_AccessSplitter.Visible = bShowBr2Images
        lblLvl3ZM_AccessBrJoint.Visible = bShowBr2Images
        chkLvl3ZM_AccessMirrorCubeLR.Visible = bShowBr2Images

        'Make br2 settings similar
        lblSelSystemOverallBr2.Visible = bShowLay2Cols
        lblSelSystemBr2.Visible = bShowLay2Cols

        ' Both branches share one font: 7 point in the two-column layout and 8 point when branch 1
        ' spans the panel. The font name and style are kept from lblSelSystemOverallBr1.
        Dim szFontName As String, nFontSize As Single
        'Get font to make bold for selected branch
        'ReSize font sizes of labels for overall info as dealing with larger image info
        'General resize
        If bShowLay2Cols = True Then
            'Main controls
            tabLayPnlSelSystem.SetColumn(lblSelSystemOverallBr1, 0)
            ' Two-column mode: the overall and branch 1 labels take one column each. The result
            ' labels span two columns, so the matching branch 2 labels fit beside them.
            tabLayPnlSelSystem.SetColumnSpan(lblSelSystemOverallBr1, 1)
            tabLayPnlSelSystem.SetColumn(lblSelSystemBr1, 1)
            tabLayPnlSelSystem.SetColumnSpan(lblSelSystemBr1, 1)
            'Set up resultys ctrls & fonts sizing
            'resolution/speed (takes over 2 col widths to allow detail)
            tabLayPnlSelSystem.SetColumnSpan(lblSelSystemVignetBr1, 2)
            lblSelSystemVignetBr2.Visible = True
            tabLayPnlSelSystem.SetColumnSpan(lblSelSystemImgSizeBr1, 2)
            lblSelSystemImgSizeBr2.Visible = True
            tabLayPnlSelSystem.SetColumnSpan(lblSelSystemImageRevBr1, 2)
            lblSelSystemImageRevBr2.Visible = True

            'Set up font
            With lblSelSystemOverallBr1
                szFontName = .Font.Name
                nFontSize = 7
            End With
        Else

            'Now the other system info
            'Main controls
            tabLayPnlSelSystem.SetColumn(lblSelSystemOverallBr1, 0)
            ' Single-column mode: each span doubles, to 2 and 4, filling the width left by the
            ' hidden branch 2 labels, and lblSelSystemBr1 moves to column 2.
            tabLayPnlSelSystem.SetColumnSpan(lblSelSystemOverallBr1, 2)
            tabLayPnlSelSystem.SetColumn(lblSelSystemBr1, 2)
            tabLayPnlSelSystem.SetColumnSpan(lblSelSystemBr1, 2)
            'Set up resultys ctrls & fonts sizing
            'resolution/speed (takes over 2 col widths to allow detail)
            tabLayPnlSelSystem.SetColumnSpan(lblSelSystemVignetBr1, 4)
            lblSelSystemVignetBr2.Visible = False
            tabLayPnlSelSystem.SetColumnSpan(lblSelSystemImgSizeBr1, 4)
            lblSelSystemImgSizeBr2.Visible = False
            tabLayPnlSelSystem.SetColumnSpan(lblSelSystemImageRevBr1, 4)
            lblSelSystemImageRevBr2.Visible = False

            'Set up font
            With lblSelSystemOverallBr1
                szFontName = .Font.Name
                nFontSize = 8
            End With

        End If

        Dim nfnt As Font
        ' One Font object is built and assigned to all four labels, so they share the same
        ' instance.
        nfnt = New Font(szFontName, nFontSize, lblSelSystemOverallBr1.Font.Style)
        lblSelSystemOverallBr1.Font = nfnt
        lblSelSystemBr1.Font = nfnt
        lblSelSystemOverallBr2.Font = nfnt
        lblSelSystemBr2.Font = nfnt

        'Now set all back tabs to mivanex green
        tabLayPnlLvl1CA.BackColor = MIVANEX_GREEN
        tabLayPnlLvl2CT.BackColor = MIVANEX_GREEN
        tabLayPnlLvl3ZM.BackColor = MIVANEX_GREEN
        tabLayPnlLvl4LF.BackColor = MIVANEX_GREEN
        tabLayPnlLvl5LL.BackColor = MIVANEX_GREEN
        tabLayPnlSysLightCoax.BackColor = MIVANEX_GREEN
        tabLayPnlSysLightRing.BackColor = MIVANEX_GREEN
        tabLayPnlSysCtrl.BackColor = MIVANEX_GREEN
        tabLayPnlSysMisc.BackColor = MIVANEX_GREEN

    End Sub
    ''' <summary>
    ''' There are three outcomes. When the system supports the tunable lens module, the box is
    ''' enabled and checked or unchecked from the stored choice. Otherwise it is disabled and set to
    ''' Indeterminate, so an unavailable option shows as neither chosen nor refused.
    ''' </summary>
    Private Sub UpdateCtrlStateTunableLensFocusModule()
        Dim nCheckState As System.Windows.Forms.CheckState
        Dim bEnabled As Boolean
        nCheckState = Windows.Forms.CheckState.Checked
        bEnabled = True

        'See if disabled
        If DoesSysSupportTunableLensFocusModule() = True Then
            'Control has a fx type - so want to allow autofocus
            If TunableLensFocusModule() = True Then
                nCheckState = CheckState.Checked
            Else
                nCheckState = CheckState.Unchecked
            End If
        Else
            bEnabled = False
            nCheckState = CheckState.Indeterminate
        End If

        With chkLvl4LF_TunableLensFocusModule
            .Enabled = bEnabled
            .CheckState = nCheckState
        End With
    End Sub

    Private Sub UpdateCtrlVisAutoFocus()
        ' UpdateCtrlVis reaches the tunable lens box through this call, so both paths apply the
        ' same rules.
        UpdateCtrlStateTunableLensFocusModule()
    End Sub
    ''' <summary>
    ''' Shows the stepper controls only when at least one controller unit is needed, and the power
    ''' cord list only when the chosen unit is INC_POWER. With zero units, the caption and parts
    ''' text are replaced and all stepper lists are hidden. This caption differs from the one
    ''' UpdateSysCtrl sets, so whichever runs last decides the text.
    ''' </summary>
    Private Sub UpdateCtrlVisCtrl()
        Dim nCtrl As Integer
        'Caption (gen1 & gen2 should be the same, so can use gen1 only)
        nCtrl = SystemMivanexConfiguration.SysCtrlUnitsNos

        If nCtrl > 0 Then
            '   Standard parts win
            lblSysCtrlStandard.Visible = True
            lstSysCtrlUnit.Visible = True
            '   Add in powercord if enabled
            If SysCtrlUnit() = MIVANEX_SYS_CTRL_UNIT.INC_POWER Then
                lstSysCtrlPowerCord.Visible = True
            Else
                lstSysCtrlPowerCord.Visible = False
            End If
        Else
            'Modules don'y need steppers
            lblSysCtrlCaption.Text = "No steppers to control"
            lblSysCtrlStandard.Visible = False
            lblSysCtrlStandard.Text = ""
            lstSysCtrlUnit.Visible = False
            lstSysCtrlPowerCord.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Lighting without coax (NONE, RINGLIGHT) disables the coax panel and hides its format list
    ''' and grid. Every other lighting type enables the panel.
    ''' </summary>
    Private Sub UpdateCtrlVisSysLightCoax()
        ' bShowFormatOpts starts True, so any lighting type not listed in the case keeps the
        ' format list and grid visible.
        Dim bShowFormatOpts As Boolean
        bShowFormatOpts = True

        Select Case ConfigTypeLighting()
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.NONE, _
                SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
                bShowFormatOpts = False
                tabLayPnlSysLightCoax.Enabled = False
            Case Else
                tabLayPnlSysLightCoax.Enabled = True
        End Select

        'Hide format opts
        lstSysLight_FormatCoax532.Visible = bShowFormatOpts
        grdSysLightCoax532.Visible = bShowFormatOpts
    End Sub
    ''' <summary>
    ''' Two separate choices shape the ring panel. The lighting type enables or disables the panel
    ''' and the kit option. The ring subset decides which lists show: RING_ONLY hides the format
    ''' list, the fibre subsets show the fibre source, and RING_AND_COAX_CUBE_ONLY hides the format
    ''' list but shows the fibre source. The front subsets, and any unlisted subset, keep the
    ''' defaults: format shown, fibre hidden.
    ''' </summary>
    Private Sub UpdateCtrlVisSysLightRing()
        Dim bShowFormatOpts As Boolean
        Dim bShowFiber As Boolean, bShowKitOption As Boolean
        Dim bUserSuppliedKit As Boolean

        bShowFormatOpts = True
        bShowFiber = False

        'Reset for next config types
        bShowKitOption = True

        ' Lighting without a ring light (NONE, COAX) disables the ring panel and hides the
        ' user-supplied kit option and its note.
        Select Case ConfigTypeLighting()
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.NONE, _
                SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                bShowKitOption = False
                tabLayPnlSysLightRing.Enabled = False
            Case Else
                tabLayPnlSysLightRing.Enabled = True
        End Select

        'Format options
        chkSysLight_UserSuppliedKitRing.Visible = bShowKitOption
        lblSysLight_NoteRing.Visible = bShowKitOption

        'Each format details
        Select Case SysLightSubset(MIVANEX_SYS_LIGHT.RING)
            Case MIVANEX_SYS_LIGHT_SUBSET.RING_ONLY
                'Format
                bShowFormatOpts = False
                'Standard parts summary

            Case MIVANEX_SYS_LIGHT_SUBSET.RING_AND_FIBER_ONLY, _
                 MIVANEX_SYS_LIGHT_SUBSET.RING_AND_FIBER_AND_INTERFACE
                bShowFiber = True
                'General show fibr opts
            Case MIVANEX_SYS_LIGHT_SUBSET.RING_AND_FRONT_ONLY, _
                 MIVANEX_SYS_LIGHT_SUBSET.RING_AND_FRONT_AND_INTERFACE
            Case MIVANEX_SYS_LIGHT_SUBSET.RING_AND_COAX_CUBE_ONLY
                bShowFormatOpts = False
                bShowFiber = True
                'General show fibr opts
        End Select

        'Hide lights
        lstSysLight_FormatRing.Visible = bShowFormatOpts
        ' Visibility comes from the subset, while the enabled state set below comes from the user
        ' kit flag. A user-supplied kit disables, but does not hide, the format list, fibre list
        ' and standard parts label, so the standard choices stay readable but cannot be changed.
        lstSysLight_FiberSourceRing.Visible = bShowFiber

        'Now take care of user defined part nos
        bUserSuppliedKit = SysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.RING)
        'If user defined kit then disable these options & clearly mark standard parts as not applic.
        lstSysLight_FormatRing.Enabled = (bUserSuppliedKit = False)
        lstSysLight_FiberSourceRing.Enabled = (bUserSuppliedKit = False)
        lblSysLight_StandardPartsRing.Enabled = (bUserSuppliedKit = False)
    End Sub

    ''' <summary>
    ''' Shows or collapses the second column of a level panel. True sets column 0's width to 50 and
    ''' column 1 to 50 percent. False sets column 0 to 100 and column 1 to an absolute 0 pixels,
    ''' hiding it. Only column 1's SizeType is switched; column 0 keeps the type set in the
    ''' designer, and its 50 and 100 are read in that type.
    ''' </summary>
    Private Sub UpdateCtrlVisTabPnlLay(ByVal tabLayPnl As TableLayoutPanel, ByVal bShowCol1 As Boolean)
        If bShowCol1 = True Then
            tabLayPnl.ColumnStyles(0).Width = 50
            With tabLayPnl.ColumnStyles(1)
                .SizeType = SizeType.Percent
                .Width = 50
            End With
        Else
            tabLayPnl.ColumnStyles(0).Width = 100
            With tabLayPnl.ColumnStyles(1)
                .SizeType = SizeType.Absolute
                .Width = 0
            End With

        End If
    End Sub
#End Region

#Region "UI Updates For Form"
    Private Sub UpdateCaption()

    End Sub
    ''' <summary>
    ''' Each button is enabled only when its history in the backup store holds an entry, and its
    ''' tooltip is then taken from the backup. When the history is empty, the button is just
    ''' disabled and its old tooltip text stays. bRedo is True when the redo count is zero.
    ''' </summary>
    Private Sub UpdateToolbar()
        Dim bGreyUndo As Boolean, bRedo As Boolean

        'Undo/redo inactive if none ready
        bGreyUndo = SystemMivanexConfigBackup.CountInUndo = 0
        If bGreyUndo = True Then
            tlbbuUndo.Enabled = False
        Else
            With tlbbuUndo
                .Enabled = True
                .ToolTipText = SystemMivanexConfigBackup.ToolTipForUndo
            End With
        End If
        bRedo = SystemMivanexConfigBackup.CountInRedo = 0
        If bRedo = True Then
            tlbbuRedo.Enabled = False
        Else
            With tlbbuRedo
                .Enabled = True
                .ToolTipText = SystemMivanexConfigBackup.ToolTipForRedo
            End With
        End If

    End Sub
    ''' <summary>
    ''' With bGraphicsOnly True, the caption, toolbar and result grid are skipped and only the
    ''' drawing is refreshed. The system drawing into picDrawing is redone in both cases.
    ''' </summary>
    Private Sub UpdateResults(Optional ByVal bGraphicsOnly As Boolean = False)
        If bGraphicsOnly = False Then
            UpdateCaption()
            UpdateToolbar()
            UpdateResGrid()
        End If

        '4 drawings required
        '   1 of selected part
        '   1 of chosen system picking up on currently selected branch params
        Mivanex_DrawSystem(mlSystem, picDrawing, m_BitmapPartsDrg)
    End Sub
#End Region

#Region "Ctrl events"
    ''' <summary>
    ''' The state flag from SMMivanexGet works as a re-entrancy guard for every control handler
    ''' below. While it is 1, the change was caused by code rather than the user, so the event is
    ''' ignored. Setting SelectedIndex or CheckState from code raises these events again. Without
    ''' the guard, each refresh would feed its own values back as new user changes.
    ''' </summary>
    Private Sub lstConfigTypeLayout_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstConfigTypeLayout.SelectedIndexChanged
        If SMMivanexGet() = 1 Then
            'Already being dealt with
        Else
            SMMivanexSet(1)
            ChangeConfigTypeLayout(lstConfigTypeLayout.SelectedIndex)
            SMMivanexSet(0)
        End If
    End Sub
    ''' <summary>
    ''' Branch 1's zoom list passes branch index 0; the Br2 handler below passes 1.
    ''' </summary>
    Private Sub lstConfigTypeZM_Br1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstConfigTypeZM_Br1.SelectedIndexChanged
        If SMMivanexGet() = 1 Then
            'Already being dealt with
        Else
            SMMivanexSet(1)
            ChangeConfigTypeZoom(lstConfigTypeZM_Br1.SelectedIndex, 0)
            SMMivanexSet(0)
        End If
    End Sub
    Private Sub lstConfigTypeZM_Br2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstConfigTypeZM_Br2.SelectedIndexChanged
        If SMMivanexGet() = 1 Then
            'Already being dealt with
        Else
            SMMivanexSet(1)
            ChangeConfigTypeZoom(lstConfigTypeZM_Br2.SelectedIndex, 1)
            SMMivanexSet(0)
        End If
    End Sub
    Private Sub lstConfigTypeAnalysis_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstConfigTypeAnalysis.SelectedIndexChanged
        If SMMivanexGet() = 1 Then
            'Already being dealt with
        Else
            SMMivanexSet(1)
            ChangeConfigTypeAnalysis(lstConfigTypeAnalysis.SelectedIndex)
            SMMivanexSet(0)
        End If
    End Sub
    Private Sub lstConfigTypeLighting_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstConfigTypeLighting.SelectedIndexChanged
        If SMMivanexGet() = 1 Then
            'Already being dealt with
        Else
            SMMivanexSet(1)
            ChangeConfigTypeLighting(lstConfigTypeLighting.SelectedIndex)
            SMMivanexSet(0)
        End If
    End Sub
    ''' <summary>
    ''' The camera adapter lists follow the same branch numbering: Br1 passes 0 and Br2 passes 1.
    ''' </summary>
    Private Sub lstLvl1CA_TypesBr1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLvl1CA_TypesBr1.SelectedIndexChanged
        If SMMivanexGet() = 1 Then
            'Already being dealt with
        Else
            SMMivanexSet(1)
            ChangePartLvl1CA(lstLvl1CA_TypesBr1.SelectedIndex, 0)
            SMMivanexSet(0)
        End If
    End Sub
    Private Sub lstLvl1CA_TypesBr2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLvl1CA_TypesBr2.SelectedIndexChanged
        If SMMivanexGet() = 1 Then
            'Already being dealt with
        Else
            SMMivanexSet(1)
            ChangePartLvl1CA(lstLvl1CA_TypesBr2.SelectedIndex, 1)
            SMMivanexSet(0)
        End If
    End Sub
    Private Sub lstLvl2CT_TypesBr1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' The branch 2 camera tube selection passes branch index 1. The branch 1 list is disabled by
    ''' UpdateCtrlVis.
    ''' </summary>
    Private Sub lstLvl2CT_TypesBr2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLvl2CT_TypesBr2.SelectedIndexChanged
        If SMMivanexGet() = 1 Then
            'Already being dealt with
        Else
            SMMivanexSet(1)
            ChangePartLvl2CT(lstLvl2CT_TypesBr2.SelectedIndex, 1)
            SMMivanexSet(0)
        End If
    End Sub
    ''' <summary>
    ''' The full CheckState, not a Boolean, is passed on with branch 0; the Br2 handler passes
    ''' branch 1.
    ''' </summary>
    Private Sub chkLvl2CT_ClampBr1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLvl2CT_ClampBr1.CheckedChanged
        If SMMivanexGet() = 1 Then
            'Already being dealt with
        Else
            SMMivanexSet(1)
            ChangeCameraTubeClamp(chkLvl2CT_ClampBr1.CheckState, 0)
            SMMivanexSet(0)
        End If
    End Sub
    Private Sub chkLvl2CT_ClampBr2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLvl2CT_ClampBr2.CheckedChanged
        If SMMivanexGet() = 1 Then
            'Already being dealt with
        Else
            SMMivanexSet(1)
            ChangeCameraTubeClamp(chkLvl2CT_ClampBr2.CheckState, 1)
            SMMivanexSet(0)
        End If
    End Sub
    ''' <summary>
    ''' A click asks ChangeAccessories to act on the LVL2CT_SPL_ABOVE accessory of level 2 for
    ''' branch 0, and passes the clicked label along with it. The Br2 label does the same for branch
    ''' 1.
    ''' </summary>
    Private Sub lblLvl2CT_AccessBr1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblLvl2CT_AccessBr1.Click
        If SMMivanexGet() = 1 Then
            'Already being dealt with
        Else
            SMMivanexSet(1)
            ChangeAccessories(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, lblLvl2CT_AccessBr1)
            SMMivanexSet(0)
        End If
    End Sub
    Private Sub lblLvl2CT_AccessBr2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblLvl2CT_AccessBr2.Click
        If SMMivanexGet() = 1 Then
            'Already being dealt with
        Else
            SMMivanexSet(1)
            ChangeAccessories(1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, lblLvl2CT_AccessBr2)
            SMMivanexSet(0)
        End If
    End Sub
    ''' <summary>
    ''' Passes LVL2_CAMERA_TUBE as the level with the new CheckState. UpdateChkBoxMirrorCubeBr2LR
    ''' copies the stored flag to both the level 2 and level 3 boxes.
    ''' </summary>
    Private Sub chkLvl2CT_AccessMirrorCubeLR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLvl2CT_AccessMirrorCubeLR.CheckedChanged
        If SMMivanexGet() = 1 Then
            'Already being dealt with
        Else
            SMMivanexSet(1)
            ChangeMirrorCubeBr2LRCorrection(SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE, chkLvl2CT_AccessMirrorCubeLR.CheckState)
            SMMivanexSet(0)
        End If
    End Sub
#End Region

#End Region

End Class
