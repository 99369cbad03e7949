Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
	
	Private Sub _chkResShowCols_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _chkResShowCols_2.CheckedChanged
		Dim Index As Integer = 2
		CheckResColsChanged(Index, _chkResShowCols_2.CheckState)
	End Sub
	Private Sub _chkResShowCols_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _chkResShowCols_3.CheckedChanged
		Dim Index As Integer = 3
		CheckResColsChanged(Index, _chkResShowCols_3.CheckState)
	End Sub
	
	Private Sub cmbSpecImgSideCtrl54_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSpecImgSideCtrl54.SelectedIndexChanged
		Dim lNewState As Short
		
		' While the state read by SMGet is 1, this handler and the others that check it return at
		' once. Each handler sets it to 1 before it changes anything, so the SyncLists, SyncCtrls
		' and SyncCombo calls below can set control values without starting another handler. Every
		' path after SMSet(1) must reach SMSet(0), or all later changes are ignored at this check.
		If (SMGet() = 1) Then Exit Sub
		lNewState = 1
		SMSet(lNewState)
		
		' NB 20/9/06 Only have single item here now. Was 53, now saving as 54.
		lNewState = 14
		' The undo snapshot must be taken before any Reqs setter runs, so that undo brings back
		' the value from before this change. The number passed is a state code for BackupReqs and
		' is kept as it stands.
		BackupReqs(lNewState)
		
		With cmbSpecImgSideCtrl54
			' Index 0 turns the camera data options off. Any other index turns them on, but no
			' camera data is loaded here.
			If (.SelectedIndex = 0) Then
				ReqsSetCD_ActivateCameraDataOptions(False)
			Else
				ReqsSetCD_ActivateCameraDataOptions(True)
			End If
		End With
		
		SyncLists()
		SyncCtrls()
		UpdateResults()
		
		lNewState = 0
		SMSet(lNewState)
	End Sub
	
	Private Sub cmbCameraType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCameraType.SelectedIndexChanged
		Dim lNewState As Short
		
		If (SMGet() = 1) Then Exit Sub
		lNewState = 1
		SMSet(lNewState)
		
		' NB 20/9/06 Only have single item here now. Was 53, now saving as 54.
		lNewState = 14
		BackupReqs(lNewState)
			
		With cmbCameraType
			' Index 0 turns the camera data options off. Any other index turns them on and loads
			' camera data for that list position.
			If (.SelectedIndex = 0) Then
				ReqsSetCD_ActivateCameraDataOptions(False)
			Else
				ReqsSetCD_ActivateCameraDataOptions(True)
				SetCameraDataFromList(.SelectedIndex)
			End If
		End With
		
		SyncLists()
		SyncCtrls()
		UpdateResults()
		
		lNewState = 0
		SMSet(lNewState)
	End Sub
	Private Sub cmbResOptDoFFn_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbResOptDoFFn.SelectedIndexChanged
		'   ****************************************************************************
		'   * Date: April 1998
		'   * Desc: Not used. No index
		'   *
		'   ****************************************************************************
		
		Dim lNewState As Short
		
		If (SMGet() = 1) Then Exit Sub
		lNewState = 1
		SMSet(lNewState)
		
		lNewState = 26
		BackupReqs(lNewState)
		
		With cmbResOptDoFFn
			' The SelectedIndex is stored as is, so the order of the list items is the stored
			' value.
			ReqsSetResOptDoFFn(.SelectedIndex)
		End With
		
		UpdateResults()
		
		lNewState = 0
		SMSet(lNewState)
	End Sub
	
	Private Sub cmbResOptNosSolnsExtra_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbResOptNosSolnsExtra.SelectedIndexChanged
		'   ****************************************************************************
		'   * Date: April 1998
		'   * Desc: NB this is not in Lens Selector so would only be used
		'   *       with GetRFQ
		'   *
		'   * Mods: 23/9/02 Moved NosSolnsTault and NosSolns to GlobObj
		'   *       24/2/03 Moved back to GlobSys
		'   *
		'   ****************************************************************************
		
		Dim lNewState As Short
		
		If (SMGet() = 1) Then Exit Sub
		lNewState = 1
		SMSet(lNewState)
		
		lNewState = 30
		BackupReqs(lNewState)
		
		With cmbResOptNosSolnsExtra
			' ItemData is stored rather than the index, so list order can change without changing
			' saved values.
			ReqsSetResOptNosSolnExtra(VB6.GetItemData(cmbResOptNosSolnsExtra, .SelectedIndex))
		End With
		
		UpdateResults()
		
		lNewState = 0
		SMSet(lNewState)
	End Sub
	
	Private Sub cmbResOptMagScale_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbResOptMagScale.SelectedIndexChanged
		'   ****************************************************************************
		'   * Date: April 1998
		'   *
		'   * Mods: 24/9/98 Added
		'   *       22/2/00 Sortedout got[ito position
		'   *
		'   ****************************************************************************
		
		Dim lNewState As Short
		
		If (SMGet() = 1) Then Exit Sub
		lNewState = 1
		SMSet(lNewState)
		
		lNewState = 29
		BackupReqs(lNewState)
		
		Dim fMagScaleTemp As Single
		With cmbResOptMagScale
			' The list index is turned into a scale factor by MagScaleValue, and the factor is
			' stored rather than the index.
			fMagScaleTemp = MagScaleValue(.SelectedIndex)
			ReqsSetResOptMagScale(fMagScaleTemp)
		End With
		
		SyncWarnings()
		UpdateResults()
		
		lNewState = 0
		SMSet(lNewState)
	End Sub
	
	Private Sub cmbResOptEFL_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbResOptEFL.SelectedIndexChanged
		'   ****************************************************************************
		'   * Date: Aug 1997
		'   *
		'   ****************************************************************************
		
		Dim lNewState As Short
		
		If (SMGet() = 1) Then Exit Sub
		lNewState = 1
		SMSet(lNewState)
		
		lNewState = 28
		BackupReqs(lNewState)
		
		With cmbResOptEFL
			ReqsSetResOptEFL(VB6.GetItemData(cmbResOptEFL, .SelectedIndex))
		End With
		UpdateResults()
		
		lNewState = 0
		SMSet(lNewState)
	End Sub
	
	Private Sub chkResOptHEFLOffset_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResOptHEFLOffset.CheckedChanged
		'   *******************************************************************************
		'   * Date: 27/08/2003
		'   * Desc: Place in undo stack
		' * can save to ini,etc
		'   *******************************************************************************
		
		Dim lNewState As Short
		
		If (SMGet() = 1) Then Exit Sub
		lNewState = 1
		SMSet(lNewState)
		
		lNewState = 28
		' This uses the same state code as cmbResOptEFL.
		BackupReqs(lNewState)
		
		If (chkResOptHEFLOffset.CheckState = System.Windows.Forms.CheckState.Checked) Then
			ReqsSetResOptEFLOffset(True)
		Else
			ReqsSetResOptEFLOffset(False)
		End If
		
		UpdateResults()
		
		lNewState = 0
		SMSet(lNewState)
	End Sub
	
	Private Sub cmbSpecCofC_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSpecCofC.SelectedIndexChanged
		'   ****************************************************************************
		'   * Date: Aug 1997
		'   *
		'   * Mods: March 1999
		'   *       7.1.0 2/5/04 properly handles user defined size
		'
		'   ****************************************************************************
		
		Dim lNewState As Short
		
		If (SMGet() = 1) Then Exit Sub
		
		' Ensures that nothing else runs in background
		lNewState = 1
		SMSet(lNewState)
		
		' Back up for undo
		lNewState = 13
		BackupReqs(lNewState)
		
		With cmbSpecCofC
			Dim nCofCItem As Short
			nCofCItem = .SelectedIndex
			' 2. Custom size
			If (nCofCItem > 0) Then
				' 1. Is just some number. Could be 200, 300, 400
				Dim nCofCItemForPresets As Short = nCofCItem - 1
				
				Dim fCofCNew As Single = CofCPresetValue(nCofCItemForPresets)
				' Save to global variable
				ReqsSetSpecCircOfConf(fCofCNew)
				    
				' Disable box
				Me.txtSpecCofCCustom.Enabled = False
				ShowSpecCofCCustom(False)
				
			Else
				Me.txtSpecCofCCustom.Enabled = True
				ShowSpecCofCCustom(True)
			End If
		End With
		
		' Update everything
		UpdateResults()
		
		' Make sure won,t do anything else
		lNewState = 0
		SMSet(lNewState)
	End Sub
	Private Sub cmbSpecCong_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSpecCong.SelectedIndexChanged
		'   ****************************************************************************
		'   * Date: Aug 1997
		'   *
		'   * Mods: 9/2/00
		'   *       22/2/00 Fixed mistake...forgot about last minute change 9/2/00
		'
		'   ****************************************************************************
		
		Dim lNewState As Short
		
		If (SMGet() = 1) Then Exit Sub
		lNewState = 1
		SMSet(lNewState)
		
		lNewState = 2
		BackupReqs(lNewState)
		With cmbSpecCong
			ReqsSetSpecCongType(VB6.GetItemData(cmbSpecCong, .SelectedIndex))
		End With
		ShowSpecCongVal()
		
		' Update tooltip on BFL
		' 7.1.1 27/5/04
		SyncSpecCongToolTip()
		
		UpdateResults()
		lNewState = 0
		SMSet(lNewState)
	End Sub
	
	Private Sub cmbSpecImgSize_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSpecImgSize.SelectedIndexChanged
		Dim lNewState As Short
		Dim mbrSpecImgSizeLineSensor As Boolean
		
		If (SMGet() = 1) Then Exit Sub
		
		' Back up and set undo state
		lNewState = 1
		SMSet(lNewState)
		lNewState = 11
		BackupReqs(lNewState)
		
		With cmbSpecImgSize
			Dim nSensorTypeItemNo As Integer = .SelectedIndex ' is display order
			' SelectedIndex is the display order and is converted to the sensor item before it is
			' stored. The two numberings differ, so the index must never be stored directly.
			Dim nSensorTypeItemPlusOne As Integer = ValteLixConsts.SensorDisplayOrderToSensorItem(nSensorTypeItemNo)
			
			ReqsSetSpecImgSizeTypeVal(nSensorTypeItemPlusOne)
			
			' 2.3 NB Just do it here. Not worth making subroutines
			mbrSpecImgSizeLineSensor = ValteLixConsts.IsStandardSensorLinear(nSensorTypeItemPlusOne)
			' Item 0 leaves the stored line-sensor flag as it was. The flag worked out here still
			' drives the object-size default below.
			If nSensorTypeItemPlusOne <> 0 Then ReqsSetSpecImgSizeLineSensor(mbrSpecImgSizeLineSensor)
		End With
		
		' 3. Object Size
		' Make sure something in object size box if swapping between line sensor,
		' standard and custom
		SyncCustImgDimCtrls()
		If (mbrSpecImgSizeLineSensor) Then
			' A line sensor needs an object-size dimension. If none is set, it becomes 1 and the
			' combo is resynced while the state is still 1, so this handler does not run again.
			If ReqsGetSpecObjSizeDim() = 0 Then
				lNewState = 1
				ReqsSetSpecObjSizeDim(lNewState)
				SyncCombo(cmbSpecObjSizeDim, ReqsGetSpecObjSizeDim())
			End If
		End If
		
		UpdateResults()
		
		lNewState = 0
		SMSet(lNewState)
	End Sub
	
	Private Sub cmbSpecObjSizeDim_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSpecObjSizeDim.SelectedIndexChanged
		'   ****************************************************************************
		'   * Date: Aug 1997
		'   *
		'   * Mods: 3/3/99,98,6/8/98
		'   *       23/11/01 Fixed bug where diameter makes it size by width.
		'   *
		'   ****************************************************************************
		
		Dim lNewState As Short
		
		If (SMGet() = 1) Then Exit Sub
		lNewState = 1
		SMSet(lNewState)
		
		lNewState = 6
		BackupReqs(lNewState)
		
		With cmbSpecObjSizeDim
			ReqsSetSpecObjSizeDim(VB6.GetItemData(cmbSpecObjSizeDim, .SelectedIndex))
		End With
		
		' Get image size to regenerate box height
		ReqsSetSpecImgSizeDimRefresh()
		
		UpdateResults()
		lNewState = 0
		SMSet(lNewState)
	End Sub
	Private Sub cmbSpecObjType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSpecObjType.SelectedIndexChanged
		'   ****************************************************************************
		'   * Date: Aug 1997
		'   *
		'   * Mods: 23/1/99
		'   *
		'   ****************************************************************************
		
		Dim lNewState As Short
		
		If (SMGet() = 1) Then Exit Sub
		lNewState = 1
		SMSet(lNewState)
		
		' 6/4/05 Prevents crash if do series of acts.
		lNewState = 5
		BackupReqs(lNewState)
		
		With cmbSpecObjType
			ReqsSetSpecObjType(VB6.GetItemData(Me.cmbSpecObjType, .SelectedIndex))
		End With
		
		' The slider backup code 5 matches the BackupReqs code used above.
		SliderBkup(5)
		
		ShowSpecObjSizeVal()
		UpdateResults()
		lNewState = 0
		SMSet(lNewState)
	End Sub
	
	Private Sub comCostsShow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		'   *******************************************************************************
		'   * Date: 29/5/04
		'   * Desc: Show or hide cost detailed grid
		'   *
		'   *******************************************************************************
		
		lblDataOne_Click(Me.lblDataOne, New System.EventArgs())
	End Sub
	
	''' <summary>
	''' The state is held at 1 until after UpdateResults. If it returned to 0 earlier, the control
	''' syncs would fire handlers partway through the reset.
	''' </summary>
	Private Sub comDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		'   *******************************************************************************
		'   * Date: Aug 2000
		'   * Desc: Sets all requirements back to defaults
		'   *
		'   * Mods: 15/11/01 Moved sm go to 0 till the end, otherwise PSD doesn,t get done.
		'   *
		'   *******************************************************************************
		Dim lNewState As Short
		
		
		lNewState = 1
		SMSet(lNewState)
		
		lNewState = 36
		BackupReqs(lNewState)
		
		' Set
		Call ReqsDefault()
		
		' Now reset controls
		SyncLists()
		SyncCtrls()
		
		UpdateResults()
		
		
		lNewState = 0
		SMSet(lNewState)
	End Sub
	
	Private Sub comEmail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim objEmail As New CEMail
		
		Call objEmail.OpenEmail("sales@lensmaker.example")
	End Sub
	Private Sub frmMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
	End Sub
	
	Private Sub frmMain_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
	End Sub
	
	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim AppObj As CSApplication
		Dim AppObjTemp As CSApplication
		Dim szFilePath As String = ""
		
		' sets the global variable to true, stops update of
		' tables etc, and ensures that don,t save to ini
		mbDuringLoad = True
		
		' 6/4/05 set up auto format on font, etc
		FormFormat.ExUIUpdt_ReStyleFormCtrls(Me, True, True)
		
		' KeyPreview lets the form see key events before the focused control does, so the
		' demo-mode handlers get keys typed anywhere on the form.
		KeyPreview = True
		AddHandler Me.KeyDown, AddressOf DemoModeKeyDownHandler
		AddHandler Me.KeyUp, AddressOf DemoModeKeyUpHandler
		
		' command line==path if opened directly by other app
		Old_Main(szFilePath)
		
		AppObj = New CSApplication
		
		' The first undo snapshot is taken after Old_Main, so it holds the requirements as loaded
		' rather than the defaults.
		BackupReqs(1)
		
		AppObj.FormPosnGet(Me, False)
		
		' Get screen config
		INIShowHideRead(mbShowColType)
		INIUIChoicesRead(mbShowCostGrd)
		
		' 5.4.0 8/4/10
		' this shows tabs, etc in the right place
		If ShowGridCosts() Then
			Me.grdCostsNET.Visible = True
			Me.chkSummaryShow.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		
		' 5.2.0 7/5/09
		' Stores part nos before screen fill or other parts change causes
		' = part nos to be lost
		INIPartNosUSARead()
		
		' 23/4/16 added these
		CustomisationDataRead()
		CustomisationPartNosRead()
		
		' 6.0.2 Choose initial file list for Midabex users
		mcFileMenu.GetFilesFromINI()
		mcFileMenu.MenuSetup(Me.tlbsplOpen)
		
		Me.Text = AppObj.FormCaption() & " - Lens Selector "
		
		' 28/10/14 shows version number in Help About
		AppObjTemp = New CSApplication
		' A separate CSApplication instance supplies the version text.
		tsmiHelp_About.Text = "About ValteLix " & AppObjTemp.Version
		
		' The state is held at 1 while lists, controls and combos are filled. The SelectedIndex
		' changes this causes then return at their guards instead of backing up and recalculating.
		SMSet(1)
		
		Call SetupNoCAWarning()
		Call FillLists()
		Call SystemDisplayHeaders(Me.grdResNET)
		' 5.0 22/8/08
		' Ver4 only until the HQ check box initialised
		' ver 4 moved this right down so that no crash
		Call SyncCtrls()
		
		' 5.3.1 9/7/09 reduces flicker in grid
		Call SyncMenus()
		
		' Update tooltip on BFL
		' 7.1.1 27/5/04
		Call SyncSpecCongToolTip()
		
		' this just sets the comboboxes, etc. Does it for only
		' one camera type.
		SyncComboCamera(Me.cmbCameraType, GetCD_PartNos())
		
		Call SyncWarnings()
		
		Me.lblResOptMagScale.Text = MagnificationTextWarnAll()
		
		SliderBkup(1)
		
		'  ***************************  COST GRAH SETUP  **************************
		' 6.0.2 22/3/06
		Call CostGridSetup(Me.grdCostsNET)
		
		Me.cmbSummarySolidModel.SelectedIndex = 0
		
		' 27/4/16 sets logo pics on printing and main form
		LoadCustLogo(Me.picLogoMain, Me.picLogoPrint, Me.ToolTip1)
		Me.picLogoMain.Cursor = Windows.Forms.Cursors.Hand
		
		Call UpdateResults()
		' 6.2 16/5/07
		tlsSep3Standard.Visible = True ' Before dropdown to clean up tool bar
		tlbdropbuSetupStandard.Visible = True
		
		' 6 Basic turn-off
		' 6.3.0 4/8/10
		toolStripMenuStandardBasic.Visible = HiddenSystemBasicShow()
		
		' 29/4/16 Configures the mag.X menu option
		tlbdropbuSystemMagX.Visible = CustCanUseLensFamily(CyneTiaLensType.enLT_MagX)
		tlsSep5.Visible = CustCanUseLensFamily(CyneTiaLensType.enLT_MagX)
		
		' 7.1.3 23/3/05
		tlbdropbuSystemMivanex.Visible = CustCanUseLensFamily(CyneTiaLensType.enLT_Mivanex)
		tlsSep6.Visible = CustCanUseLensFamily(CyneTiaLensType.enLT_Mivanex)
		
		' 7.1.3 6/6/05
		With mcCMD
			Call .SetDialogFileSave(Me.dlgFileSave)
			Call .SetDialogFileOpen(Me.dlgFileOpen)
			Call .SetDialogFolder(Me.folderBrowserDialog)
		End With
		
		' Show title of any file loaded during loading
		If (szFilePath <> "") Then
			ShowFileTitle(szFilePath)
		End If
		
		
		mbDuringLoad = False
		gbFrmAllLoaded = True
		
		' Handlers respond to the user only from this point on.
		SMSet(0)
		Me.TopMost = True
		Me.tmrOnTop.Enabled = True
	End Sub
	
	Private Sub frmMain_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
		' *************************************************************************
		' * Date: Jan 98
		' *
		' * Mods: 31/10/98
		' *
		' ********************************************************************************
		
		Dim Button As Short = CShort(eventArgs.Button \ &H100000)
		Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys \ &H10000)
		Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
	End Sub
	
	Private Sub frmMain_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		
		Dim AppObj As New CSApplication
		
		' Settings, layout and part numbers are saved only when the user closes the form or
		' Application.Exit is called. Closing from Task Manager or through the owner form saves
		' nothing.
		Select Case UnloadMode
			Case System.Windows.Forms.CloseReason.UserClosing, System.Windows.Forms.CloseReason.ApplicationExitCall
				
				
				'   * Saves the current project settings to an ini file
				Call INIReqsSave()
				INIShowHideSave(mbShowColType)
				
				' 5.2.0 7/5/09
				' Stores part nos before screen fill or other parts change causes
				' = part nos to be lost
				INIPartNosUSASave()
				
				' 5.4.0 8/4/10
				' this shows tabs, etc in the right place
				INIUIChoicesSave((Me.tabSetupNET.SelectedIndex), (Me.tabDrgsNet.SelectedIndex), mbShowCostGrd)
				
				' Doesn,t work if AutoScaleMode=asLayout
				AppObj.FormPosnSave(Me, True, Me.tabSetupNET.SelectedIndex)
				
				' This forces termination of any hidden forms
				End
				
			Case System.Windows.Forms.CloseReason.TaskManagerClosing
			Case System.Windows.Forms.CloseReason.FormOwnerClosing
		End Select
		
		' Cancel is written back unchanged, so this handler never blocks a close.
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub frmMain_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
		'   ****************************************************************************
		'       *  Date: Sept 1998
		'       *
		'       *  Mods: 10/2/99
		'       *        26/10/04 solves movement problems
		'       *        5.3.1 6/7/09 on first call
		'       ****************************************************************************
		
		
        Dim mnToolBarHeight As Integer
        Dim mnTabSetupWidth As Integer
        Dim mnHeight2 As Integer
        Dim mnHeight As Integer

        Dim mnLeft1 As Integer
        Dim mnTop2 As Integer
        Dim mnMargin As Integer
        Dim mnWidth2 As Integer
        Dim mnWidth1 As Integer
        Dim mnLeftMargin As Integer
        Dim mnTabDrgsWidth As Integer
        Dim mnTabDrgsHeight As Integer


        Dim tpTabDrgsPage As New System.Windows.Forms.TabPage

        ' A minimised form has a zero-size client area, and the sizes below would go negative.
        If (Me.WindowState = System.Windows.Forms.FormWindowState.Minimized) Then Exit Sub

        ' TOOL BAR
        mnToolBarHeight = Me.tlbTools.Height
        mnHeight2 = mnToolBarHeight + 10


        ' ******************************  TAB SETUP ****************************

        ' 1. SETUP TABS
        With Me.tabSetupNET
            ' Make 10 below toolbar
            .Top = (mnToolBarHeight + 10)
            .Left = 10

            ' Must have this here or get crash on setting up
            Dim mnFormArea As System.Drawing.Rectangle = Me.ClientRectangle()
            ' Fix for cmb box crash on non XP laptop
            mnHeight = (mnFormArea.Height - mnToolBarHeight - 20)
            .Height = mnHeight
            ' nb that height is set after width
            mnTabSetupWidth = .Width


        End With

        '******************************   SYSTEM AND COMMENTS TAB *********************************
        ' hardcode to draw it correctly - can,t draw if window size is less than 700!
        ' Put here as terminating code
        If (mbDuringLoad And CameraData.TotalCameras() = 0) Then
            Me.comCameraData.Visible = False
            Me.cmbCameraType.Visible = False
        End If

        ' Logos Main version
        With Me.picLogoMain
        End With

        If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then

            If Me.Height > 0 Then
                ' 7.0.2 15/3/07 extension for higher screens

                If (Me.Height < Me.MinimumSize.Height) Then
                    Me.picLogoMain.Visible = False
                Else
                    Me.picLogoMain.Visible = True
                End If

                Me.tlbLblLogo.Visible = Not Me.picLogoMain.Visible
            End If
        End If

        ' Resizes printing
        With Me.picPartsDrgPrint
            ' The print drawing keeps a fixed size, whatever the window size.
            .Top = 0
            .Left = 0
            .Height = 275
            .Width = 825
        End With

        ' ******************************  RESULTS GRID  ****************************
        ' Results and summary
        With Me
            ' The results width is the client width less the setup tab and three gaps of 10 (left,
            ' middle and right). A client width of 1200 with a setup tab 400 wide gives 770.
            mnWidth1 = (.ClientRectangle.Width - 10 - Me.tabSetupNET.Width - 10 - 10)
            mnLeft1 = (Me.tabSetupNET.Left + mnTabSetupWidth + 10)
        End With

        ' TOP: RESULTS AREA
        ' 1. GRID
        With Me.grdResNET
            .Top = mnHeight2
            ' The grid ends 10 above the drawings tab.
            mnMargin = (mnHeight - Me.tabDrgsNet.Height - 10)
            .Width = mnWidth1
            .Height = mnMargin
            .Left = (10 + mnTabSetupWidth + 10)
        End With

        ' MIDABEX CBD message
        With Me.pctMIDABEX_CBDMsg
            .Top = (Me.grdResNET.Top + 20 + 2)
            ' Centred horizontally over the results grid, 22 below its top.
            .Left = CInt(Me.grdResNET.Left + (mnWidth1 / 2) - (.Width / 2))
        End With

        ' No good results warning
        With Me.lblNoGoodResults
            ' Make it pretty wide, behind drawing, but this shows up first (on end)
            .Width = mnWidth1 - 100
            .Left = 10 + mnTabSetupWidth + 10 + 50
            .Height = 175
            .Top = (mnHeight2 + 100)
        End With

        With Me.butSendEmail
            ' Once parented to the label, Top and Left are measured inside the label. This puts
            ' the button 10 above the label's bottom edge, centred.
            .Parent = Me.lblNoGoodResults
            .Top = (Me.lblNoGoodResults.Height - .Height - 10)
            .Left = CInt((Me.lblNoGoodResults.Width / 2) - (.Width / 2))
        End With

        ' GET TABS TO GO RIGHT SIZE
        ' 2/3/00
        ' find width of parent tab box
        mnLeftMargin = 5
        With Me.tabDrgsNet
            ' The bottom of the drawings tab lines up with the bottom of the setup tab, because
            ' both end at mnHeight2 + mnHeight.
            .Top = (mnHeight2 + mnHeight - .Height)
            .Left = (10 + mnTabSetupWidth + 10)
            .Width = mnWidth1

            ' Ver 4 Starts here
            ' Have to make all tabs? To get them to go right
            ' 2/3/00 why not just use parent? 5/2/02 Makes things worse of course
            ' Careful here because tab pages are biggish versions of real when  made
            ' If not get compile error (syntax error)!!
            tpTabDrgsPage = .TabPages.Item(.SelectedIndex)
        End With

        ' 2/3/00
        ' Puts height and width into pic boxes to get them to make the draw correctly.
        With tpTabDrgsPage
            ' -20 this the top toolbar absed on 1/4 twip grid
            ' 2/3/00
            ' SmallDrgs set on lose focus
            mnTabDrgsHeight = (.Height - 10)
            mnTop2 = mnLeftMargin
            mnTabDrgsWidth = (.Width - 10)
        End With
        ' Ver 4 Ends here. Note this correctly draws the shapes on the screen


        ' SCHEMATIC
        ' 2. DRAWINGS AREA
        With Me.picSchematic
            .Left = mnTop2
            .Top = mnLeftMargin
            .Height = mnTabDrgsHeight
            .Width = mnTabDrgsWidth
        End With

        ' TEXT BOXES!
        ' 2/3/00
        With Me.fraNotes
            .Left = mnTop2
            .Top = mnLeftMargin
            .Height = mnTabDrgsHeight
            .Width = mnTabDrgsWidth
        End With

        With Me.txtProjNotes
            .Width = (mnTabDrgsWidth - .Left)
            .Height = (mnTabDrgsHeight - .Top)
        End With


        ' 6.4.1 1/6/11
        ' PARTS DRAWING
        '************************************************************************
        ' 1/12/03 4/2/03 MOVED TO GO WITH TOP HEIGHT BIT
        ' ONLY MINUS WIDTH OF RES GRID IF COSTS ON
        ' 7.0.2 16/3/07 Removed tlbMain.Height because moving out of tb

        ' see what cost columns available
        If (ShowGridCosts()) Then
            mnWidth2 = RelCost.GridCostWidthTotal() + 5
        Else
            mnWidth2 = 0
        End If
        '*************************************************************************


        ' Two part drawing
        mnHeight = (mnTabDrgsHeight - 36 - 5)

        With Me.picPartsDrg
            ' made /3 to put more lower focus
            .Left = mnTop2
            ' 7.0.2 16/3/07 Can see parts drawing bigger
            .Width = (mnTabDrgsWidth - mnWidth2)
            .Top = mnLeftMargin
            .Height = mnHeight
        End With

        ' shrink grid and 1sr tab to allow calc box to fit in.
        ' Where drawings are
        ' 9/4/04
        ' reorder costs
        With Me.grdCostsNET
            .Width = RelCost.GridCostWidthTotal()
            .Left = (mnTop2 + ((mnTabDrgsWidth - mnWidth2) + 5))
            ' Made /3 move down covered system drawing
            .Top = mnLeftMargin
            .Height = mnHeight
            ' 6.5 8/4/08
            .Visible = ShowGridCosts()
        End With

        ' SCROLL BOR
        ' made + 500 to drawing ex
        With Me.hscrPartsDrg
            .Left = mnTop2
            ' The scroll bar sits along the bottom edge of the parts drawing and has the same
            ' width.
            .Top = (mnLeftMargin + mnHeight - .Height)
            .Width = (mnTabDrgsWidth - mnWidth2)
        End With

        With Me.fraDataOne
            .Top = (mnLeftMargin + mnHeight)
            .Width = mnTabDrgsWidth
            .Left = mnTop2
            .Height = 45
        End With

        ' 2. DATA TEXT AND BUTTONS UNDERNEATH
        ' Ver 4 So can draw text correctly
        ' 9/2/00 If moved scroll at al, get return code
        ' 5.0 9/4/08 Needs this for reduced flicker
        With Me.lblDataOne
            .Top = 0
            .Width = mnTabDrgsWidth
            .Left = 0
            .Height = 45
        End With

        With Me.butEmailRFQ
            .Left = mnTabDrgsWidth - .Width
        End With

        ' 20/4/16 PDF preview checkbox positionng fix
        With Me.chkPDFPreview
            ' Right-aligned, with an inset equal to chkSummaryShow's X position.
            .Left = mnTabDrgsWidth - Me.chkPDFPreview.Width - Me.chkSummaryShow.Location.X
        End With
    End Sub
	
	Private Sub frmMain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
	End Sub
	
	Private Sub grdResNET_SelectALens(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdResNET.CellEnter
		' makes a row selected by a cell click
		' change header row as well
		Dim mnSystemItemNo As Integer
		
		' 2/6/17 bug causing crash on second click on grid
		' 5.0 23/7/08 prevents problems with double fill
		If mbDuringGridFill Then
			Exit Sub
		End If
		
		' Selects item
		' This sets off system display event as well...
		If e.RowIndex > -1 Then
			
			' 5.0 PUTS THING BELOW (CODE SO ~~!)
			mnSelectedSys = CShort(e.RowIndex - 2 + 1)
			If mnSelectedSys > 0 Then
				mnSystemItemNo = FindSystemForItem(mnSelectedSys)
				mszSelectedSysCode = GetSystemCode(mnSystemItemNo)
				mszSelectedSysCodeShort = GetSystemCodeShort(mnSystemItemNo)
			End If
			SystemDisplay(False)
		End If
	End Sub
	
	Private Sub grdResNET_RowHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdResNET.RowHeaderMouseClick
		' makes a row selected by a cell click
		' change header row as well
		Dim mnSystemItemNo As Integer
		
		' Selects item
		' This sets off system display event as well...
		If e.RowIndex > -1 Then
			
			' 5.0 PUTS THING BELOW (CODE SO ~~!)
			mnSelectedSys = CShort(e.RowIndex - 2 + 1)
			If mnSelectedSys > 0 Then
				mnSystemItemNo = FindSystemForItem(mnSelectedSys)
				mszSelectedSysCode = GetSystemCode(mnSystemItemNo)
				mszSelectedSysCodeShort = GetSystemCodeShort(mnSystemItemNo)
			End If
			
			SystemDisplay(False)
		End If
	End Sub
	
	Private Sub grdResNET_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdResNET.CellMouseClick
		If (e.Button <> Windows.Forms.MouseButtons.Right) OrElse e.RowIndex < 0 Then Exit Sub
		' This uses the same RowIndex - 1 mapping as the selection handlers. A right-click opens a
		' configurator only on the row that is already selected, and only for the mag.X and Mivanex
		' families. Other families do nothing.
		Dim lSystemItemNo As Integer = e.RowIndex - 2 + 1
		
		If mnSelectedSys = lSystemItemNo Then
			Dim lIndex As Integer = FindSystemForItem(lSystemItemNo)
			Select Case GetSysDataLensFamily(lIndex)
				Case CyneTiaLensType.enLT_MagX
					MagX_Configure()
				Case CyneTiaLensType.enLT_Mivanex
					Mivanex_Configure()
			End Select
		End If
	End Sub
	
	Private Sub grdResNET_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdResNET.MouseClick
	End Sub
	
	Private Sub hscrPartsDrg_Change_Renamed(ByVal newScrollValue As Integer)
		' draws from scroll bar outside scroll bar itself
		' Scroll bar should really be invisible.
		' to speed up
		' 6.6.0 22/12/14 stops thing crashing
		Dim nSystemItemNo As Integer
		'*****************************************
		With Me.grdResNET
			' only if system selected
			If TotalSystemsGood() > 0 Then
				nSystemItemNo = FindSystemForItem(mnSelectedSys)
			Else
				Exit Sub
			End If
		End With
        '*******************************************

        ' 2D SIDE BOX and SYSTEM DRAWING
        ' 6.5 17/5/05
        SystemSelSysDraw2008(nSystemItemNo, Me.picPartsDrg, Me.hscrPartsDrg.Value, Me.hscrPartsDrg.Height)
    End Sub
	
	Private Sub hscrPartsDrg_Scroll_Renamed(ByVal newScrollValue As Integer)
		' draws from scroll bar outside scroll bar itself
		' Scroll bar should really be invisible.
		' to speed up
		' 6.6.0 22/12/14 stops thing crashing
		Dim nSystemItemNo As Integer
		'*****************************************
		With Me.grdResNET
			' only if system selected
			If TotalSystemsGood() > 0 Then
				nSystemItemNo = FindSystemForItem(mnSelectedSys)
			Else
				Exit Sub
			End If
		End With
        '*******************************************

        ' 2D SIDE BOX and SYSTEM DRAWING
        ' 6.5 17/5/05
        SystemSelSysDraw2008(nSystemItemNo, Me.picPartsDrg, Me.hscrPartsDrg.Value, Me.hscrPartsDrg.Height)
    End Sub
	
    Private Sub hscrPartsDrg_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles hscrPartsDrg.Scroll
        ' most responsive way of dealing with horzontal scroll
        Select Case eventArgs.Type
            Case Windows.Forms.ScrollEventType.ThumbTrack
                hscrPartsDrg_Scroll_Renamed(eventArgs.NewValue)
            Case Windows.Forms.ScrollEventType.EndScroll
                hscrPartsDrg_Change_Renamed(eventArgs.NewValue)
        End Select

    End Sub
	
	Private Sub hscrPartsDrg_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hscrPartsDrg.ValueChanged
		Dim nSystemItemNo As Integer
		With Me.grdResNET
			' only if system selected
			If TotalSystemsGood() > 0 Then
				nSystemItemNo = FindSystemForItem(mnSelectedSys)
			Else
				Exit Sub
			End If
		End With
		
		SystemSelSysDraw2008(nSystemItemNo, Me.picPartsDrg, Me.hscrPartsDrg.Value, Me.hscrPartsDrg.Height)
	End Sub
	
	Private Sub lblDataOne_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblDataOne.Click
		'   ******************************************************************************
		'   * Date: Nov 98
		'   * Desc: 10/2/99,
		'   *
		'   * Mods: 23/2/00 hides lblDataOne if no systems displayed
		'   *       11/12/03 Does what you expect now!
		'   ******************************************************************************
	End Sub
	
	Private Sub lstLINOCameraAdapter_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstLINOCameraAdapter.SelectedIndexChanged
		'   *******************************************************************************
		'   * Date: 27/8/03
		'   * Desc: Codes to taken Item No back to display order
		'   *
		'   * Mods: 5.4.0 18/4/11
		'   *******************************************************************************
		
		Dim lNewState As Short
		Dim nCustLensItemNoDC As Integer
		Dim nCustLensItemNo As Integer
		
		If (SMGet() = 1) Then Exit Sub
		lNewState = 1
		SMSet(lNewState)
		
		lNewState = 19
		BackupReqs(lNewState)
		
		With lstLINOCameraAdapter
			nCustLensItemNoDC = .SelectedIndex
            nCustLensItemNo = CADisplayOrderToAdapter(nCustLensItemNoDC)
			
			' Must do integer first so value passed is same on both sides
			lNewState = nCustLensItemNo
			ReqsSetLINOCameraAdapter(lNewState)
			nCustLensItemNo = lNewState
		End With
        ' Reset special lens values to zero
        Select Case ReqsGetLINOCameraAdapter()
            ' Adapters 0, 1 and 8 keep the custom camera-body length. Every other adapter resets
            ' it to 0, except in debug mode.
            Case 0, 1
                ' No reset

            Case 8
                ' No reset

            Case Else
                ' Reset only if not debug mode
                If Not IsInDebugMode() Then
                    ' Reset
                    Dim fNil As Single = 0
                    SetCameraBodyCustLenVal(fNil)
                End If
        End Select
        SyncCtrlsForCustCameraBody()
		
		
		UpdateResults()
		
		lNewState = 0
		SMSet(lNewState)
	End Sub
	
	Private Sub Logo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tlbLblLogo.Click
		UrlMidabexMV()
	End Sub
	
	' My Subs ************************************************************
	
	
	Private Sub AfocalLimitsSetup()
		'   *******************************************************************************
		'   * Date: 23/9/02
		'   * Desc: Sets set up plot for afocal.
		'   *
		'   * Mods: 10/3/04 friend sub
		'   *
		'   *******************************************************************************
		Dim lNewState As Short
		
		' If the limits dialog is cancelled, this returns before the guard, and no undo entry is
		' made.
		If Not frmAfocalLimits.Display(getResTheoryMag(), getResTheoryFWD()) Then
			Exit Sub
		End If
		
		If (SMGet() = 1) Then Exit Sub
		lNewState = 1
		SMSet(lNewState)
		
		lNewState = 31
		BackupReqs(lNewState)
		
		' TYPE OF FILTERING
		PlotMagFWDAfocal.LimValuesTempApply()
		
		SyncWarnings()
		' Need to tell what has actually
		' 15/2/00 changed to allow for multi sol particularly for estimated sizes
		UpdateResults()
		
		lNewState = 0
		SMSet(lNewState)
	End Sub
	
	Private Sub MagX_Setup()
		'   ****************************************************************************
		'   *  Date: April 2014
		'   *
		'   ****************************************************************************
		Dim lNewState As Short
		
		Dim frmMX As New frmMagXSetup
		Dim nCustomTube As Integer
		Dim nCustomCamera As Integer
		' The dialog and the sensor check run before the guard and the backup. Cancelling at
		' either point leaves no undo entry and leaves the state unchanged.
		If Not frmMX.Display(nCustomCamera, nCustomTube) Then Exit Sub
		frmMX = Nothing
		
		Dim szTextTube As String = ""
		Dim szTextCamera As String = ""
		
		' Check if changing the camera means incompatible sensor.
		If Not CheckChangeSensorDims(nCustomCamera, nCustomTube, szTextTube, szTextCamera) Then
			Exit Sub
		End If
		
		If (SMGet() = 1) Then Exit Sub
		lNewState = 1
		SMSet(lNewState)
		
		' assume all custom once have bought:- no standard
		' does a backup for undo
		' 6.8.2 7/9/12
		lNewState = 15
		BackupReqs(lNewState)
		
		SetSpecsForMagX(nCustomCamera, nCustomTube)
		SyncLists()
		SyncCtrls()
		SyncWarnings()
		
		SliderBkup(34)
		
		UpdateResults()
		
		lNewState = 0
		SMSet(lNewState)
	End Sub
	
	Private Sub MagX_Configure()
        '   ****************************************************************************
        '   *  Mods: 11/12/05 Added global parts list
        '   *
        '   ****************************************************************************

        Dim nSysItem As Long
        If TotalSystemsGood() > 0 Then
            nSysItem = FindSystemForItem(mnSelectedSys)
            If GetSysDataLensFamily(nSysItem) = CyneTiaLensType.enLT_MagX Then
                ' The lens part numbers are stored in mx_PartNosTubeLensCurr before the
                ' configurator opens. The right-hand display is rebuilt only if the dialog returns
                ' True.
                Dim szPartNo As String = GetSysDataLensPartNos(nSysItem)
                mx_PartNosTubeLensCurr = szPartNo
                If frmMagXConfiguration.Display(nSysItem) Then
                    ' Regenerate just display side cos if change part no
                    SystemDisplay(True)
                End If
                Exit Sub
            End If
        End If

        ' Say use result window.
        MsgBox("mag.X system configurator only available for mag.X solutions!", MsgBoxStyle.Information)

    End Sub
    Private Sub Mivanex_Setup()
        '   ****************************************************************************
        '   *  Date: 6/12/04
        '   *
        '   ****************************************************************************
        Dim brDisplayOK As Boolean
        Dim lNewState As Short

        Dim frmOP As New frmMivanexSetup
        Dim nSysConfig As Integer
        ' Ok if can't find ones
        brDisplayOK = frmOP.Display(nSysConfig)
        frmOP = Nothing
        If Not brDisplayOK Then Exit Sub

        ' Check that a camera adapter is defined
        If SystemMivanex.CameraAdapterGet() = SystemMivanex.MIVANEX_SETUP_CAM_ADAPTERS.CA0_UNDEFINED Then
            Exit Sub
        End If

        If (SMGet() = 1) Then Exit Sub
        lNewState = 1
        SMSet(lNewState)

        ' 6.8.2 7/9/12
        lNewState = 16
        BackupReqs(lNewState)

        SetSpecsForMivanex(nSysConfig)

        SyncLists()
        SyncCtrls()
        SyncWarnings()

        SliderBkup(34)

        UpdateResults()

        lNewState = 0
        SMSet(lNewState)
    End Sub

End Class
