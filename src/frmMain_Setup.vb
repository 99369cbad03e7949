' Connects the main form's controls to the rest of the program. Spec text boxes and sliders commit
' edited requirements, toolbar and drop-down items dispatch to command routines, and grid and
' checkbox events drive 3D model downloads, lens filters and the PDF preview. A slider edit that
' changes a requirement follows one path: undo backup of the old value, store the new value
' through Requirements, slider backup, then recompute results. Handlers that change several
' controls set the StateMachine to the update state first, so events raised by their own changes
' return at once, and reset it afterwards. The PDF preview form is created when first needed, held
' in one field beside a show flag, and released when cleared. F2 cycles the form through five
' presentation layouts.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Variable and controls Declarations"

    ''' <summary>
    ''' These text boxes are declared WithEvents so that the Handles clauses on their Enter, KeyDown
    ''' and Leave handlers below can bind to them.
    ''' </summary>
    Public WithEvents txtSpecCongVal As System.Windows.Forms.TextBox
    Public WithEvents txtSpecObjSizeVal As System.Windows.Forms.TextBox
    Public WithEvents picLogoMain As System.Windows.Forms.PictureBox

#End Region

    ''' <summary>
    ''' Opens the configurator only when the selected solution is in the Mivanex family, and redraws
    ''' the system if it reports a change. Otherwise it tells the user to pick an Mivanex solution
    ''' when the list has one, or offers to change the specs to produce one.
    ''' </summary>
    Private Sub Mivanex_Configure()
        Dim nCurrSys As Long
        Dim sMsg As String
        Dim nI As Integer

        ' With no good systems there is nothing selected to configure, so control falls through to
        ' the messages below.
        If Systems.TotalSystemsGood() > 0 Then
            ' mnSelectedSys is the selected list item; FindSystemForItem maps it to the system
            ' index used by the Systems data getters.
            nCurrSys = Systems.FindSystemForItem(mnSelectedSys)
            If Systems.GetSysDataLensFamily(nCurrSys) = CyneTiaLensType.enLT_Mivanex Then
                ' Show the frmMivanexConfigurator...
                If frmMivanexConfiguration.Display(nCurrSys) Then SystemDisplay(True)
                ' Returns whether or not anything changed, so the "not available" messages are
                ' shown only when the selected system is not in the family.
                Exit Sub
            End If
        End If

        sMsg = "Mivanex system configurator only available for Mivanex solutions!"
        ' The first message is only informational when the list already holds a family solution;
        ' the user just has to select it.
        If Systems.AnySolutionsMivanex(nI) Then
            sMsg = sMsg & CRLFx2 & "Select one from the main list and try again"
            MsgBox(sMsg, vbInformation)
            Exit Sub
        End If

        sMsg = sMsg & CRLFx2 & "Do you want to change specs to ensure an Mivanex Solution now?"
        ' Only a Yes answer runs Mivanex_Setup, which is the same routine reached from the first
        ' item of the Mivanex drop-down.
        If MsgBox(sMsg, vbYesNo + vbInformation) = vbYes Then Mivanex_Setup()
    End Sub


#Region "Parameter/Spec Controls"

    Private Sub txtLINOCameraBodyCustVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLINOCameraBodyCustVal.Enter
        ' Selecting all the text on entry lets a typed value replace the old one instead of being
        ' appended to it.
        DataEntry.TextSelectAll(Me.txtLINOCameraBodyCustVal)
    End Sub

    Private Sub txtLINOCameraBodyCustVal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtLINOCameraBodyCustVal.KeyDown
        ' KeyCode holds the key without its modifier bits, so Enter matches whether or not Shift,
        ' Ctrl or Alt is held.
        Dim nKeyCode As Short = eventArgs.KeyCode
        ' The Keys modifier flags are Shift &H10000, Control &H20000 and Alt &H40000, so integer
        ' division by &H10000 gives a 1/2/4 bit mask; for example Ctrl+Shift+Enter gives 3.
        Dim nShift As Short = eventArgs.KeyData \ &H10000


        Select Case nKeyCode
            Case Keys.Enter
                ' Enter commits the value at once without moving focus; leaving the box commits it
                ' again through the Leave handler, so the change routine has to cope with the same
                ' value arriving twice.
                ChangeCameraBodyCustVal()
        End Select
    End Sub

    Private Sub txtLINOCameraBodyCustVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLINOCameraBodyCustVal.Leave
        ChangeCameraBodyCustVal()
    End Sub

    Private Sub txtProjDesigner_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtProjDesigner.KeyDown
        Dim nKeyCode As Short = eventArgs.KeyCode

        Select Case nKeyCode
            Case Keys.Enter
                ChangeProjDesigner()
        End Select
    End Sub
    ''' <summary>
    ''' Handles both Leave and LostFocus, so one focus change can run ChangeProjDesigner more than
    ''' once.
    ''' </summary>
    Private Sub txtProjDesigner_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProjDesigner.Leave, txtProjDesigner.LostFocus
        ChangeProjDesigner()
    End Sub

    Private Sub txtProjNotes_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtProjNotes.KeyDown
        Dim nKeyCode As Short = eventArgs.KeyCode

        Select Case nKeyCode
            Case Keys.Enter
                ' The designer and notes boxes have no Enter handler, so their existing text is
                ' not selected on entry.
                ChangeProjNotes()
        End Select
    End Sub

    Private Sub txtProjNotes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProjNotes.Leave
        ChangeProjNotes()
    End Sub

    Private Sub txtSpecCongVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecCongVal.Enter
        DataEntry.TextSelectAll(Me.txtSpecCongVal)
    End Sub

    Private Sub txtSpecCongVal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSpecCongVal.KeyDown
        Dim nKeyCode As Short = eventArgs.KeyCode
        Dim nShift As Short = eventArgs.KeyData \ &H10000

        Select Case nKeyCode
            Case Keys.Enter
                ' Enter and Leave both commit the congruence value through ChangeSpecCongVal, the
                ' same as the other spec boxes in this region.
                ChangeSpecCongVal()

        End Select
    End Sub

    Private Sub txtSpecCongVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecCongVal.Leave
        ChangeSpecCongVal()
    End Sub

    Private Sub txtSpecImgSizeCustHeight_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecImgSizeCustHeight.Enter
        DataEntry.TextSelectAll(Me.txtSpecImgSizeCustHeight)
    End Sub

    Private Sub txtSpecImgSizeCustHeight_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSpecImgSizeCustHeight.KeyDown
        Dim nKeyCode As Short = eventArgs.KeyCode
        Dim nShift As Short = eventArgs.KeyData \ &H10000

        Select Case nKeyCode
            Case Keys.Enter
                ' Height and width of the custom image size each have their own commit routine, so
                ' one can be edited without touching the other.
                ChangeSpecImgSizeCustHeight()

        End Select
    End Sub

    Private Sub txtSpecImgSizeCustHeight_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecImgSizeCustHeight.Leave
        ChangeSpecImgSizeCustHeight()
    End Sub


    Private Sub txtSpecImgSizeCustWidth_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecImgSizeCustWidth.Enter
        DataEntry.TextSelectAll(Me.txtSpecImgSizeCustWidth)
    End Sub

    Private Sub txtSpecImgSizeCustWidth_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSpecImgSizeCustWidth.KeyDown
        Dim nKeyCode As Short = eventArgs.KeyCode
        Dim nShift As Short = eventArgs.KeyData \ &H10000

        Select Case nKeyCode
            Case Keys.Enter
                ChangeSpecImgSizeCustWidth()

        End Select
    End Sub
    Private Sub txtSpecImgSizeCustWidth_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecImgSizeCustWidth.Leave
        ChangeSpecImgSizeCustWidth()
    End Sub


    Private Sub txtSpecObjSizeVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecObjSizeVal.Enter
        DataEntry.TextSelectAll(Me.txtSpecObjSizeVal)
    End Sub

    Private Sub txtSpecObjSizeVal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSpecObjSizeVal.KeyDown
        Dim nKeyCode As Short = eventArgs.KeyCode
        Dim nShift As Short = eventArgs.KeyData \ &H10000

        Select Case nKeyCode
            Case Keys.Enter
                ' Typed values go through ChangeSpecObjSizeVal; slider moves go through
                ' tbarSpecObjSize_ValueChanged below.
                ChangeSpecObjSizeVal()
        End Select
    End Sub

    Private Sub txtSpecObjSizeVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecObjSizeVal.Leave
        ChangeSpecObjSizeVal()
    End Sub

    Private Sub txtSpecCofCCustom_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecCofCCustom.Enter
        DataEntry.TextSelectAll(Me.txtSpecCofCCustom)
    End Sub

    Private Sub txtSpecCofCCustom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSpecCofCCustom.KeyDown
        Dim nKeyCode As Short = eventArgs.KeyCode
        Dim nShift As Short = eventArgs.KeyData \ &H10000

        Select Case nKeyCode
            Case Keys.Enter
                ' The handler names say CofCCustom but the commit routine is
                ' ChangeSpecCofCCustomVal.
                ChangeSpecCofCCustomVal()
        End Select
    End Sub

    Private Sub txtSpecCofCCustom_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecCofCCustom.Leave
        ChangeSpecCofCCustomVal()
    End Sub
#End Region ' Parameter/Spec Controls

#Region "Toolbar Buttons/Tools Menu"

    Private Sub tlbbuEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuEnd.Click
        ' Closing the main form goes through its normal closing events, so any close-time handling
        ' runs the same as for the window's close button.
        Me.Close()
    End Sub

    Private Sub tlbbuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuPrint.Click
        ' Do01Print is called with True here; the number pages passed to the print document come
        ' from mnPageToPrint in PrintDocument_PrintPage.
        Do01Print(True)
    End Sub

    Private Sub tlbbuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuUndo.Click
        Do02Undo()
    End Sub

    Private Sub tlbbuRecall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuRecall.Click
        Do03Recall()
    End Sub

    Private Sub tlbbuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuNew.Click
        Do04New()
    End Sub

    Private Sub tlbbuSetupStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuSetupStandard.Click
        Standard_SetupSingleLens()
    End Sub

    ''' <summary>
    ''' ButtonClick fires only for the main part of the split button; items in its drop-down go
    ''' through tlbsplOpen_Click.
    ''' </summary>
    Private Sub tlbsplOpen_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbsplOpen.ButtonClick
        Do04Open()
    End Sub


    ''' <summary>
    ''' Has no Handles clause, so it runs only for items it is attached to by AddHandler; for a
    ''' ToolStripItem sender, ToString returns the item's Text, which is passed on to
    ''' Do04OpenFromMenu.
    ''' </summary>
    Public Sub tlbsplOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sProjFilename As String
        sProjFilename = ""
        Do04OpenFromMenu(sender.ToString)

    End Sub

    Private Sub tlbbuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuOpen.Click
    End Sub

    Private Sub tlbbuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuSaveAs.Click
        Do05SaveAs()
    End Sub

    ''' <summary>
    ''' Shows the preview if it is hidden, or refreshes it if it is already shown.
    ''' </summary>
    Private Sub tlbbuViewPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuViewPDF.Click
        ' Show the pdf of the current system's drawings...
        If StateMachine.SMGet() = StateMachine.STATE_UPDATE Then Exit Sub

        StateMachine.SMSet(StateMachine.STATE_UPDATE)
        If Not mbShowPreview Then
            mbShowPreview = True
            CurrSysPDFPreviewDisplay()
            ' Setting Checked raises chkPDFPreview_CheckedChanged, which returns at once because
            ' the state is still update, so the preview is not displayed twice.
            Me.chkPDFPreview.Checked = True
        Else
            CurrSysPDFPreviewDisplay()
        End If
        ' The state is reset to 0 here, whereas the other handlers in this file reset it to
        ' STATEREADY.
        StateMachine.SMSet(0)
    End Sub


    Private Sub tlbbuViewLenses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuViewLenses.Click
        Do07ViewLenses()
    End Sub

    Private Sub tlbbuViewParts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuViewParts.Click
        Do07ViewParts()
    End Sub

    Private Sub tlbbuViewCameras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuViewCameras.Click
        Do07ViewCameras_MV54()
    End Sub

    Private Sub tlbbuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuHelp.Click
        Do08Help()
    End Sub

    Private Sub tlbbuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuAbout.Click
        Do09About()
    End Sub
    Private Sub tlbbuUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuUpdate.Click
        VersionCheck.CheckForNewerVersion()
    End Sub

    Private Sub tlbbuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuOptions.Click
        Do11Options()
    End Sub

    Private Sub PrintDocument_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles prnPrintDocument.PrintPage
        Dim nCurrSys As Integer
        Dim grd As DataGridView = Me.grdResNET
        ' With no good systems the handler leaves without drawing, and e.HasMorePages keeps its
        ' default of False, so the print job ends.
        If Systems.TotalSystemsGood() > 0 Then
            nCurrSys = Systems.FindSystemForItem(mnSelectedSys)
        Else
            Exit Sub
        End If
        grd = Nothing
        ' PrintPagesCurrSystemz receives the page event, the system index and the page counter, so
        ' paging across several pages is done there.
        PrintData.PrintPagesCurrSystemz(e, nCurrSys, mnPageToPrint)
    End Sub

    Private Sub comCameraData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCameraData.Click
    End Sub

#End Region ' TOOLBAR BUTTONS

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Scroll only previews the slider position in the text box; the requirement itself is stored
    ''' in the ValueChanged handler.
    ''' </summary>
    Private Sub tbarSpecObjSize_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarSpecObjSize.Scroll
        If StateMachine.SMGet() = StateMachine.STATE_UPDATE Then Exit Sub

        Dim sNewVal As String
        Dim sRefVal As Single
        Dim fxln As Single
        Dim fSize As Single

        ' The reference value is kept per object type, so size and magnification sliders each
        ' scale from their own base.
        sRefVal = msSpecObjSizeRefVal(Requirements.ReqsGetSpecObjType())
        With Me.tbarSpecObjSize
            If Requirements.ReqsGetSpecObjType() = SpecObjType.enSOT_size Then
                ' Each slider step is 5% of the reference: with a reference of 10 and slider value
                ' 4 the result is 10 + 4 × 0.05 × 10 = 12, and value −2 gives 9.
                fxln = CType(sRefVal + .Value * 0.05 * sRefVal, Single)
                ' In size mode the slider value is converted to the display size before
                ' formatting, so the box shows the converted value in mm and not the slider-based
                ' value.
                fSize = Calcs.CnvHalfHeightToDispSize(fxln)
                sNewVal = VB6.Format(fSize, "0.0#mm")
            Else
                fSize = CType(sRefVal + .Value * 0.05 * sRefVal, Single)
                ' In magnification mode the value needs no conversion and is shown with an "x"
                ' suffix and up to five decimals.
                sNewVal = VB6.Format(fSize, "0.0####x")
            End If
        End With

        Me.txtSpecObjSizeVal.Text = sNewVal

    End Sub

    ''' <summary>
    ''' Commits a slider move: takes an undo backup, stores the new value and recomputes, but only
    ''' when the value really differs from what Requirements holds.
    ''' </summary>
    Private Sub tbarSpecObjSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarSpecObjSize.ValueChanged
        Dim nBackupType As Short
        Dim fExistingVal As Single
        Dim fTempVal As Single
        Dim sRefVal As Single

        ' Returns when another handler is mid-update, for example when that handler moves the
        ' slider itself; setting the update state next keeps the events raised inside this handler
        ' from coming back in.
        If StateMachine.SMGet() = StateMachine.STATE_UPDATE Then Exit Sub
        StateMachine.SMSet(StateMachine.STATE_UPDATE)
        sRefVal = msSpecObjSizeRefVal(Requirements.ReqsGetSpecObjType())
        With Me.tbarSpecObjSize
            ' Same 5%-of-reference step as in the Scroll handler, but with no display conversion,
            ' so in size mode the stored value is in the same units as the slider value.
            fTempVal = CType(sRefVal + .Value * 0.05 * sRefVal, Single)
        End With
        If Requirements.ReqsGetSpecObjType() = SpecObjType.enSOT_size Then
            fExistingVal = Requirements.ReqsGetSpecObjSizeVal()
        Else
            fExistingVal = Requirements.ReqsGetSpecObjSize_Mag()
        End If

        ' Comparing with the stored value avoids undo entries and recomputation when ValueChanged
        ' fires without a real change.
        If fTempVal <> fExistingVal Then
            If Requirements.ReqsGetSpecObjType() = SpecObjType.enSOT_size Then
                nBackupType = 8
                ' The backup is taken before the setter so the undo entry holds the old value; the
                ' same backup code is passed to both BackupReqs and SliderBkup.
                Undo.BackupReqs(nBackupType)
                Requirements.ReqsSetSpecObjSizeVal(fTempVal)
                nBackupType = 8
                SliderBkup(nBackupType)
            Else
                nBackupType = 10
                Undo.BackupReqs(nBackupType)
                Requirements.ReqsSetSpecObjSize_Mag(fTempVal)
                nBackupType = 10
                SliderBkup(nBackupType)
            End If

            UpdateResults()
        End If

        ' Runs on every non-guarded call, so the text box is rewritten from the stored requirement
        ' even when nothing changed, replacing any preview left by Scroll.
        ShowSpecObjSizeVal()
        StateMachine.SMSet(StateMachine.STATEREADY)
    End Sub

    Private Sub tbarSpecCongVal_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarSpecCongVal.Scroll
        If StateMachine.SMGet() = StateMachine.STATE_UPDATE Then Exit Sub

        Dim sNewVal As String
        Dim fNewVal As Single

        With Me.tbarSpecCongVal
            ' Congruence uses a single reference value; for example a reference of 2 and slider
            ' value 10 gives 2 + 10 × 0.05 × 2 = 3.00mm.
            fNewVal = CType(msSpecCongRefVal + .Value * 0.05 * msSpecCongRefVal, Single)
        End With
        sNewVal = VB6.Format(fNewVal, "0.0#mm")
        Me.txtSpecCongVal.Text = sNewVal

    End Sub

    Private Sub tbarSpecCongVal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarSpecCongVal.ValueChanged
        Dim nBackupType As Short
        Dim fNewVal As Single
        Dim fExistingVal As Single

        If StateMachine.SMGet() = StateMachine.STATE_UPDATE Then Exit Sub
        StateMachine.SMSet(StateMachine.STATE_UPDATE)
        With Me.tbarSpecCongVal
            fNewVal = CType(msSpecCongRefVal + .Value * 0.05 * msSpecCongRefVal, Single)
        End With
        fExistingVal = Requirements.ReqsGetSpecCongVal()
        ' As with object size, only a real change makes an undo backup (code 4), stores the value
        ' and recomputes results.
        If fNewVal <> fExistingVal Then
            nBackupType = 4
            Undo.BackupReqs(nBackupType)
            Requirements.ReqsSetSpecCongVal(fNewVal)
            nBackupType = 4
            SliderBkup(nBackupType)
            UpdateResults()
        End If
        ' Resets the text box to the stored value before the state returns to ready.
        ShowSpecCongVal()
        StateMachine.SMSet(StateMachine.STATEREADY)
    End Sub

#Region "Costs and Drawings"

    ''' <summary>
    ''' The message asks for the camera body length, so a click shows the specification page and puts
    ''' the cursor in the body length box.
    ''' </summary>
    Private Sub pctMIDABEX_CBDMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctMIDABEX_CBDMsg.Click
        Me.tabSetupNET.SelectedTab = Me.tabSetupPage1
        Me.txtLINOCameraBodyCustVal.Focus()
    End Sub

    Private Sub grdCostsNET_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCostsNET.CellClick
        Dim nRow, nCol As Integer
        Dim sDefaultSWFileName As String = ""
        Dim s3DFileLocalPath As String
        Dim s3DFileRemotePath As String
        Dim grd As DataGridView

        ' Clicks during form load are ignored because the grid is still being filled.
        If mbDuringLoad Then Exit Sub

        s3DFileLocalPath = Models3DMultiple.Model3DFilePathLocal()
        s3DFileRemotePath = Models3DMultiple.Model3DFilePathRemoteStandard()
        grd = Me.grdCostsNET
        ' Uses the grid's current cell rather than e, which is the same cell after a click.
        nRow = grd.CurrentCell.RowIndex
        ' Rows below the last two act per row and the last two rows download everything: with
        ' RowCount 10, rows 0–7 handle single models and rows 8 and 9 download all.
        If nRow < grd.RowCount - 2 Then
            nCol = grd.CurrentCell.ColumnIndex
            Select Case nCol
                Case 4
                    ' The cell's Tag holds the default model file name for that row; only column 4
                    ' reacts.
                    sDefaultSWFileName = CStr(grd.CurrentCell.Tag)
                    Models3DMultiple.Model3DDownloadDialog(s3DFileRemotePath, s3DFileLocalPath, _
                        Models3DMultiple.enFile3DFamily.f0_STANDARD, ".zip", _
                        RelCost.Model3DGetStandardSingle(sDefaultSWFileName), "")
                Case Else
            End Select

        Else
            Models3DMultiple.Model3DDownloadDialog(s3DFileRemotePath, s3DFileLocalPath, _
                Models3DMultiple.enFile3DFamily.f0_STANDARD, ".zip", _
                RelCost.Model3DGetStandardAll(), "")

        End If
        grd = Nothing
    End Sub

    Private Sub chkSummaryShow_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSummaryShow.CheckStateChanged
        If mbDuringLoad Then Exit Sub

        ' Flips the flag on each state change instead of reading the box, so the flag and the box
        ' must start in step.
        mbShowCostGrd = Not mbShowCostGrd
        Me.cmbSummarySolidModel.Visible = mbShowCostGrd
        ' Calling the resize handler directly re-runs the layout so the cost grid area is shown or
        ' hidden at once.
        frmMain_Resize(Me, New System.EventArgs)
    End Sub

    Private Sub cmbSummarySolidModel_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSummarySolidModel.SelectedIndexChanged
        Dim nCurrSys As Integer
        Dim grd As DataGridView

        If mbDuringLoad Then Exit Sub

        ' The combo's index is passed directly as the 3D model type, so the item order must match
        ' the values ModelType3DSet expects.
        Models3DSingle.ModelType3DSet(cmbSummarySolidModel.SelectedIndex)
        If Systems.TotalSystemsGood() > 0 Then
            ' When there are no good systems nCurrSys stays 0 and the grid is filled for system 0.
            nCurrSys = Systems.FindSystemForItem(mnSelectedSys)
        End If
        grd = grdCostsNET
        ' The grid is passed through a local variable and assigned back after the fill.
        RelCost.CostGridFill_MV52imf(grd, nCurrSys)
        grdCostsNET = grd

    End Sub

    Private Sub butSendEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSendEmail.Click
        Dim subj As String
        Dim bodMsg As String

        subj = "Enquiry about custom Machine Vision Lens"
        bodMsg = ""

        ' The body is built in order: a standard header, a request line, the current requirements,
        ' a note that no standard solution was found, then a standard footer.
        bodMsg = WebEmail.Email_Head("custom system discussion:")
        bodMsg = bodMsg & "We would like to discuss a custom lens solution for the following requirements:" & vbCrLf

        ' Requirements are formatted for the CCD focusing lens type whatever the current selection
        ' is.
        bodMsg = bodMsg & WebEmail.Email_CurrReqs(ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing) & vbCrLf

        bodMsg = bodMsg & "[ValteLix having found no standard lens solution with the lenses in the current database]" & vbCrLf
        bodMsg = bodMsg & WebEmail.Email_Tail()

        WebEmail.EmailEnquiry(subj, bodMsg)


    End Sub

    Private Sub butEmailRFQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butEmailRFQ.Click, tlbbuQuote.Click
        ' The RFQ button and the toolbar quote button share this handler.
        EmailRFQ(True)
    End Sub

#End Region ' COSTS AND DRAWINGS

#Region "Res Grids"
    Private Sub chkResLensFlag_Standard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_Standard.CheckedChanged
        ' Each lens-flag box passes its own flag and check state to CheckLensFlagChanged; the
        ' later handlers read the state from sender, which is the same box.
        CheckLensFlagChanged(ValteLixConsts.LensFlags.enLFg_00Standard, Me.chkResLensFlag_Standard.CheckState)
    End Sub

    Private Sub chkResLensFlag_NIR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_NIR.CheckedChanged
        CheckLensFlagChanged(ValteLixConsts.LensFlags.enLFg_01NIR, Me.chkResLensFlag_NIR.CheckState)
    End Sub

    Private Sub chkResLensFlag_Prism_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_Prism.CheckedChanged
        CheckLensFlagChanged(ValteLixConsts.LensFlags.enLFg_02Prism, Me.chkResLensFlag_Prism.CheckState)
    End Sub

    Private Sub chkResLensFlag_Redundant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_Redundant.CheckedChanged
        CheckLensFlagChanged(ValteLixConsts.LensFlags.enLFg_03Redundant, Me.chkResLensFlag_Redundant.CheckState)
    End Sub

    Private Sub chkResLensFlag_Metal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_Metal.CheckedChanged
        CheckLensFlagChanged(ValteLixConsts.LensFlags.enLFg_04Metal, CType(sender, CheckBox).CheckState)
    End Sub

    Private Sub chkResLensFlag_Azimuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_Azimuth.CheckedChanged
        CheckLensFlagChanged(ValteLixConsts.LensFlags.enLFg_05Azimuth, CType(sender, CheckBox).CheckState)
    End Sub

    Private Sub chkResLensFlag_MivanexSWIR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_MivanexSWIR.CheckedChanged
        CheckLensFlagChanged(ValteLixConsts.LensFlags.enLFg_06MivanexSWIR, CType(sender, CheckBox).CheckState)
    End Sub

    Private Sub chkResLensFlag_YYY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_YYY.CheckedChanged
        CheckLensFlagChanged(ValteLixConsts.LensFlags.enLFg_07spare2, CType(sender, CheckBox).CheckState)
    End Sub

    Private Sub chkResFocusTypeFlag_FocusUnit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResFocusTypeFlag_FocusUnit.CheckedChanged
        ' Focus type flags use a separate routine from the lens flags.
        CheckFocusTypeFlagChanged(ValteLixConsts.CyneTiaFocusType.enFT_FocusUnit, chkResFocusTypeFlag_FocusUnit.CheckState)
    End Sub
#End Region

#Region "VersionChecks etc"

    Private Sub tmrOnTop_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrOnTop.Tick
        ' Disabling the timer first makes it fire only once, after which the form stops staying on
        ' top.
        tmrOnTop.Enabled = False
        Me.TopMost = False
    End Sub
#End Region ' VERSION CHECK ETC

    Private Sub tlbdropbuSetupStandard_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbdropbuSetupStandard.DropDownItemClicked
        ' Items are matched by position in the drop-down, so reordering them changes which routine
        ' runs.
        Select Case tlbdropbuSetupStandard.DropDownItems.IndexOf(e.ClickedItem)
            Case 0
                Standard_SetupBasic()

            Case 1
                Standard_SetupSingleLens()

            ' Any other index does nothing.
            Case Else

        End Select

    End Sub

    Private Sub tlbdropbuSystemMagX_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbdropbuSystemMagX.DropDownItemClicked
        Select Case tlbdropbuSystemMagX.DropDownItems.IndexOf(e.ClickedItem)
            Case 0
                MagX_Setup()

            Case 1
                MagX_Configure()

            Case Else
                ' Any item after the second runs the afocal limits setup.
                AfocalLimitsSetup()

        End Select

    End Sub

    Private Sub tlbdropbuSystemMivanex_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbdropbuSystemMivanex.DropDownItemClicked
        Select Case tlbdropbuSystemMivanex.DropDownItems.IndexOf(e.ClickedItem)
            Case 0
                Mivanex_Setup()

            Case 1
                Mivanex_Configure()

            Case Else
                ' As in the magnification drop-down, every item past index 1 opens the afocal
                ' limits setup.
                AfocalLimitsSetup()

        End Select

    End Sub

    Private Sub tlbdropbuHelp_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbdropbuHelp.DropDownItemClicked
        Select Case tlbdropbuHelp.DropDownItems.IndexOf(e.ClickedItem)
            Case 0 ' "Help"
                Do08Help()

            Case 1 '"Options"
                Do11Options()

            ' Indexes 2 and 4 do nothing.
            Case 2

            Case 3
                VersionCheck.CheckForNewerVersion()

            Case 4

            Case 5
                Do09About()
        End Select

    End Sub

    Private Sub picPartsDrg_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPartsDrg.MouseDown

    End Sub

    Private Sub chkPDFPreview_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPDFPreview.CheckedChanged

        ' Returns during an update, which lets other handlers set Checked without this one opening
        ' or closing the preview.
        If StateMachine.SMGet() = StateMachine.STATE_UPDATE Then Exit Sub
        StateMachine.SMSet(StateMachine.STATE_UPDATE)
        ' The show flag is taken from the box, so toggling it either displays the preview or
        ' closes it.
        If chkPDFPreview.Checked Then mbShowPreview = True Else mbShowPreview = False
        If mbShowPreview Then
            CurrSysPDFPreviewDisplay()
        Else
            CurrSysPDFPreviewClear()
        End If
        StateMachine.SMSet(StateMachine.STATEREADY)

    End Sub

    Private Sub CurrSysPDFPreviewDisplay()
        Dim nCurrSys As Long
        Dim sFile As String
        Dim sLensName As String
        Dim nLensFamily As Short

        ' Needs both a selected list item (1 or more) and at least one good system; otherwise
        ' nothing is shown and mbShowPreview is left unchanged.
        If mnSelectedSys >= 1 And Systems.TotalSystemsGood() > 0 Then
            nCurrSys = 0
            nCurrSys = Systems.FindSystemForItem(mnSelectedSys)
            mbShowPreview = True
            ' The preview form is created only when no instance is held, so repeated calls reuse
            ' the same window.
            If mchildFrmPreviewPDF Is Nothing Then mchildFrmPreviewPDF = New frmPDFPreview()
            sFile = Systems.GetSysDataLensPartNos(nCurrSys)
            sLensName = Systems.GetSysDataLensName(nCurrSys)
            nLensFamily = Systems.GetSysDataLensFamily(nCurrSys)

            ' The lens part number string is passed as both of the first two arguments.
            mchildFrmPreviewPDF.Display(sFile, sFile, sLensName, nLensFamily, Me)
        End If
    End Sub

    Private Sub CurrSysPDFPreviewClear()
        If Not mchildFrmPreviewPDF Is Nothing Then
            ' The form is closed and its reference dropped, so the next display creates a new
            ' instance.
            mchildFrmPreviewPDF.Close()
            mchildFrmPreviewPDF = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Unlike CurrSysPDFPreviewDisplay, this does nothing unless the preview is already switched
    ''' on.
    ''' </summary>
    Private Sub CurrSysPDFPreviewRefresh() ' Typically when a selection changes or when the PDF changes...
        Dim nCurrSys As Long
        Dim sFile As String
        Dim sLensName As String
        Dim nLensFamily As Short

        If mbShowPreview Then
            If mnSelectedSys >= 1 And Systems.TotalSystemsGood() > 0 Then
                nCurrSys = Systems.FindSystemForItem(mnSelectedSys)
                sFile = Systems.GetSysDataLensPartNos(nCurrSys)
                sLensName = Systems.GetSysDataLensName(nCurrSys)
                nLensFamily = Systems.GetSysDataLensFamily(nCurrSys)
                If mchildFrmPreviewPDF Is Nothing Then mchildFrmPreviewPDF = New frmPDFPreview()
                mchildFrmPreviewPDF.Display(sFile, sFile, sLensName, nLensFamily, Me)
            Else

                ' With no valid selection an existing preview is sent empty names and family −1;
                ' no new form is created for this.
                If Not mchildFrmPreviewPDF Is Nothing Then mchildFrmPreviewPDF.Display("", "", "", -1, Me)
            End If
        End If
    End Sub

    Public Sub PreviewClosed()
        '  Close pdfs...
        chkPDFPreview.Checked = False
        mbShowPreview = False
        mchildFrmPreviewPDF = Nothing
    End Sub

    Private Sub tlbTools_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbTools.ItemClicked

    End Sub

    Private Sub tlbTools_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tlbTools.MouseDown
    End Sub


    ''' <summary>
    ''' F2 is acted on at key-up, and the key press is suppressed so it does not reach the focused
    ''' control.
    ''' </summary>
    Private Sub DemoModeKeyUpHandler(ByVal o As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F2 Then
            e.SuppressKeyPress = True
            DemoModeChange()
        End If
    End Sub

    Private Sub DemoModeKeyDownHandler(ByVal o As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F2 Then
            ' Suppressing F2 on key-down too keeps both halves of the key stroke away from the
            ' control.
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Each call moves to the next of five layouts; the flags start at their default true or
    ''' white/black values and each case turns off only what it hides.
    ''' </summary>
    Private Sub DemoModeChange()
        Dim ButtonEnable As Boolean = True
        Dim GridResVisible As Boolean = True
        Dim GridDrgsVisible As Boolean = True
        Dim tlbButVisible As Boolean = True

        Dim ColOdd As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 255, 255, 235)
        Dim ColEven As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 245, 245, 245)
        Dim csOdd, csEven As DataGridViewCellStyle
        Dim ColBack As System.Drawing.Color = System.Drawing.Color.White
        Dim ColBackOdd As System.Drawing.Color = ColOdd
        Dim ColFore As System.Drawing.Color = System.Drawing.Color.Black
        Dim ColForeOdd As System.Drawing.Color = System.Drawing.Color.White

        ' Cycles 0 → 1 → 2 → 3 → 4 → 0; for example a state of 4 becomes (4 + 1) Mod 5 = 0.
        mnVideoState = (mnVideoState + 1) Mod 5

        Select Case mnVideoState
            Case 0 ' Restore defaults... - unlikely to be used!
                ' DeselectTab makes the tab following the given index current, so this moves away
                ' from tab 1.
                tabSetupNET.DeselectTab(1) ' System Spec/Magx tab
                tabDrgsNet.DeselectTab(1)
                tabDrgsNet.DeselectTab(2)
            Case 1 'Only the Tables Showing 
                GridResVisible = False
                GridDrgsVisible = False
                tlbButVisible = False
                tabSetupNET.DeselectTab(1) ' System Spec/Magx tab
            Case 2 ' Only PDF's showing
                ButtonEnable = False
                GridDrgsVisible = False
                tlbButVisible = False
            Case 3 ' Only Solid Models showing
                tabSetupNET.DeselectTab(0) ' System Spec tab
                GridDrgsVisible = False
                tlbButVisible = False
            Case 4 'desaturated colors 
                ButtonEnable = False
                ' Foreground becomes a semi-transparent grey (alpha 200) for the desaturated look.
                ColFore = System.Drawing.Color.FromArgb(200, 150, 150, 150)
                ColBack = ColEven
                ColBackOdd = ColEven
                ColForeOdd = System.Drawing.SystemColors.MenuHighlight
                tlbButVisible = False

        End Select

        ' The flags are applied only after the Select, so each layout sets all four areas.
        tabSetupNET.Enabled = ButtonEnable
        picLogoMain.Visible = ButtonEnable
        grdResNET.Visible = GridResVisible
        tabDrgsNet.Visible = GridDrgsVisible

        For Each butt As ToolStripItem In tlbTools.Items
            butt.Enabled = tlbButVisible
            ' The update, logo and open items keep their visibility in every layout; only their
            ' enabled state follows the flag.
            If butt Is tlbbuUpdate Or butt Is tlbLblLogo Or butt Is tlbbuOpen Then
            Else
                butt.Visible = tlbButVisible
            End If
        Next

        ' New style objects are built on each call and assigned to the grid.
        csOdd = New DataGridViewCellStyle()
        csEven = New DataGridViewCellStyle()

        Dim grd As DataGridView
        grd = grdResNET
        With grd
            .ForeColor = ColFore

            csOdd.BackColor = ColBack
            ' csOdd gets ColBack and becomes the default row style; csEven gets ColBackOdd and
            ' becomes the alternating row style.
            .RowsDefaultCellStyle = csOdd
            csEven.BackColor = ColBackOdd
            .AlternatingRowsDefaultCellStyle = csEven


        End With

        grd = Nothing
        ' Every layout resets the window to the same fixed size.
        Me.Width = 1038
        Me.Height = 824
    End Sub

    Private Sub tabDrgsNet_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles tabDrgsNet.DrawItem
        ' Both tab controls and the listed list boxes and combos delegate drawing to FormFormat,
        ' so their look is set in one place.
        FormFormat.ExUIUpdt_OwnerDraw_TabControl(sender, e)
    End Sub

    Private Sub tabSetupNET_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles tabSetupNET.DrawItem
        FormFormat.ExUIUpdt_OwnerDraw_TabControl(sender, e)
    End Sub

    Private Sub lstBoxesExcelUI_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstLINOCameraAdapter.DrawItem
        FormFormat.ExUIUpdt_OwnerDraw_ListBox(sender, e)
    End Sub

    Private Sub cmbosExcelUI_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbSummarySolidModel.DrawItem, cmbResOptDoFFn.DrawItem, cmbSpecCofC.DrawItem, _
        cmbSpecObjType.DrawItem, cmbSpecObjSizeDim.DrawItem, cmbSpecCong.DrawItem, cmbSpecImgSize.DrawItem, cmbSpecImgSideCtrl54.DrawItem, _
        cmbCameraType.DrawItem, cmbResOptNosSolnsExtra.DrawItem, cmbResOptMagScale.DrawItem, cmbResOptEFL.DrawItem
        FormFormat.ExUIUpdt_OwnerDraw_Combo(sender, e)
    End Sub

    Private Sub picLogoMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLogoMain.Click
        ' Outside debug mode the logo click does nothing.
        If Not AMain.IsInDebugMode() Then Exit Sub
        ' Toggles a PartsList flag and recomputes, so the results show at once the effect of the
        ' flag's new value.
        PartsList.FClampHRBigCA = Not PartsList.FClampHRBigCA
        UpdateResults()
    End Sub

End Class
