Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Results grid and drawings"

    ''' <summary>
    ''' Refills the results grid. mbDuringGridFill stops the grid's CellEnter handler from changing
    ''' the selection while rows are added.
    ''' </summary>
    Private Sub SystemsDisplay2008()
        mbDuringGridFill = True
        Systems.SystemsDisplay(grdResNET, True, mbShowColType)
        Systems.SystemsDisplayCaseNone()
        mbDuringGridFill = False
    End Sub

    Private Sub SchematicSelDraw2008(ByVal nSys As Integer)
        Dim rectClient As Rectangle = picSchematic.ClientRectangle
        Dim objGraphics As Graphics

        If rectClient.Width <= 0 Or rectClient.Height <= 0 Then Exit Sub
        Dim objFont As New Font("Arial", 8.0!, FontStyle.Regular)
        Dim objFontHead As New Font("Arial", 8.0!, FontStyle.Bold)
        m_BitmapSch = New Bitmap(rectClient.Width, rectClient.Height)
        objGraphics = Graphics.FromImage(m_BitmapSch)
        objGraphics.Clear(picSchematic.BackColor)
        Systems.SchematicSelDraw(nSys, objGraphics, objFont, objFontHead, Brushes.Black)
        picSchematic.Image = m_BitmapSch

        objGraphics.Dispose()
        objFont.Dispose()
        objFontHead.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the parts of the selected system, scrolled by nScroll, and the same drawing unscrolled
    ''' into picPartsDrgPrint, which the printout copies.
    ''' </summary>
    Private Sub SystemSelSysDraw2008(ByVal nSys As Integer, ByVal pic As PictureBox, ByVal nScroll As Integer, ByVal nScrollH As Integer)
        Dim rectClient As Rectangle = pic.ClientRectangle
        Dim objGraphics As Graphics
        Dim bitmapPrint As Bitmap

        If rectClient.Width <= 0 Or rectClient.Height <= 0 Then Exit Sub
        Dim objFont As New Font("Arial", 7.0!, FontStyle.Regular)
        m_BitmapPartsDrg = New Bitmap(rectClient.Width, rectClient.Height)
        objGraphics = Graphics.FromImage(m_BitmapPartsDrg)
        objGraphics.Clear(Color.White)
        Systems.SystemSelSysDraw(nSys, objGraphics, Brushes.Black, objFont, pic, nScroll, nScrollH)
        pic.Image = m_BitmapPartsDrg
        objGraphics.Dispose()

        bitmapPrint = New Bitmap(PIC_FOR_PRINT_WDTH, PIC_FOR_PRINT_HGT)
        objGraphics = Graphics.FromImage(bitmapPrint)
        objGraphics.Clear(Color.White)
        Systems.SystemSelSysDrawForPrint(nSys, PIC_FOR_PRINT_HGT, objGraphics, Brushes.Black, objFont)
        picPartsDrgPrint.Image = bitmapPrint
        objGraphics.Dispose()
        objFont.Dispose()
    End Sub

    ''' <summary>
    ''' Mivanex systems get the Mivanex field-of-view plot; every other system the standard one.
    ''' </summary>
    Private Sub UpdateGraphicsVignet(ByVal nSys As Integer)
        If nSys > 0 AndAlso Systems.GetSysDataLensFamily(nSys) = CyneTiaLensType.enLT_Mivanex Then
            SystemMivanexVignet.PlotVignet(picVignetTest, m_BitmapVignetTest, False, mnSelectedSys)
        Else
            SystemStandardVignet.PlotVignet(picVignetTest, m_BitmapVignetTest, nSys)
        End If
    End Sub

    ''' <summary>
    ''' The message shown in place of the results while no camera body length is known.
    ''' </summary>
    Private Sub SetupNoCBDTextDraw()
        Const MSG_NO_CBD As String = "No camera body length is set." & vbCrLf & vbCrLf & _
            "The results need the distance from the camera's mount to its sensor. " & _
            "Enter the camera body length for the chosen camera adapter, or pick a camera from the camera list." & _
            vbCrLf & vbCrLf & "Click here to enter the camera body length."
        Dim objGraphics As Graphics
        Dim objFont As New Font("Arial", 11.0!, FontStyle.Bold)
        Dim rectText As Rectangle

        With pctMIDABEX_CBDMsg
            m_BitmapCBD = New Bitmap(.Width, .Height)
            objGraphics = Graphics.FromImage(m_BitmapCBD)
            objGraphics.Clear(Color.LightYellow)
            objGraphics.DrawRectangle(Pens.DarkRed, 0, 0, .Width - 1, .Height - 1)
            rectText = New Rectangle(20, 20, .Width - 40, .Height - 40)
            objGraphics.DrawString(MSG_NO_CBD, objFont, Brushes.DarkRed, rectText)
            .Image = m_BitmapCBD
        End With

        objGraphics.Dispose()
        objFont.Dispose()
    End Sub

    Private Sub CheckResColsChanged(ByVal nIndex As Integer, ByVal nState As CheckState)
        mbShowColType(nIndex) = (nState = CheckState.Checked)

        'refresh data
        SystemsDisplay2008()
        SystemDisplay(True)
    End Sub

#End Region

#Region "Flags and entry boxes"

    Private Sub CheckLensFlagChanged(ByVal nFlag As LensFlags, ByVal nState As CheckState)
        If StateMachine.SMGet() = StateMachine.STATE_UPDATE Then Exit Sub
        StateMachine.SMSet(StateMachine.STATE_UPDATE)

        Undo.BackupReqs(22)
        If nFlag = LensFlags.enLFg_06MivanexSWIR Then
            SystemMivanexSWIR.MivanexSWIROnly = (nState = CheckState.Checked)
        Else
            ReqsSetLensFlag(nFlag, nState = CheckState.Checked)
        End If
        UpdateResults()

        StateMachine.SMSet(StateMachine.STATEREADY)
    End Sub

    Private Sub CheckFocusTypeFlagChanged(ByVal nFocusType As CyneTiaFocusType, ByVal nState As CheckState)
        If StateMachine.SMGet() = StateMachine.STATE_UPDATE Then Exit Sub
        StateMachine.SMSet(StateMachine.STATE_UPDATE)

        Undo.BackupReqs(23)
        ReqsSetUseFocusType(nFocusType, nState = CheckState.Checked)
        UpdateResults()

        StateMachine.SMSet(StateMachine.STATEREADY)
    End Sub

    ' Enter and leaving a box both commit it, so each Change routine acts only on a value that differs
    ' from the stored one, and always shows the stored value again.

    Private Sub ChangeProjDesigner()
        INICode.SetProjectDesigner(Trim(txtProjDesigner.Text))
        ShowProjectDesigner()
    End Sub

    Private Sub ChangeProjNotes()
        SetProjectNotes(txtProjNotes.Text)
    End Sub

    Private Sub ChangeSpecCongVal()
        Dim sVal As Single = CSng(Val(txtSpecCongVal.Text))

        If StateMachine.SMGet() = StateMachine.STATE_UPDATE Then Exit Sub
        If sVal > 0 And sVal <> ReqsGetSpecCongVal() Then
            StateMachine.SMSet(StateMachine.STATE_UPDATE)
            Undo.BackupReqs(3)
            ReqsSetSpecCongVal(sVal)
            SliderBkup(3)
            UpdateResults()
            StateMachine.SMSet(StateMachine.STATEREADY)
        End If
        ShowSpecCongVal()
    End Sub

    ''' <summary>
    ''' Object type enSOT_size is a size, shown full but kept as a half size; any other type is a
    ''' magnification.
    ''' </summary>
    Private Sub ChangeSpecObjSizeVal()
        Dim sVal As Single = CSng(Val(txtSpecObjSizeVal.Text))

        If StateMachine.SMGet() = StateMachine.STATE_UPDATE Then Exit Sub
        If ReqsGetSpecObjType() = SpecObjType.enSOT_size Then
            sVal = Calcs.CnvDispSizeToHalfHeight(sVal)
            If sVal > 0 And sVal <> ReqsGetSpecObjSizeVal() Then
                StateMachine.SMSet(StateMachine.STATE_UPDATE)
                Undo.BackupReqs(7)
                ReqsSetSpecObjSizeVal(sVal)
                SliderBkup(7)
                UpdateResults()
                StateMachine.SMSet(StateMachine.STATEREADY)
            End If
        ElseIf sVal <> 0 And sVal <> ReqsGetSpecObjSize_Mag() Then
            StateMachine.SMSet(StateMachine.STATE_UPDATE)
            Undo.BackupReqs(9)
            ReqsSetSpecObjSize_Mag(sVal)
            SliderBkup(9)
            UpdateResults()
            StateMachine.SMSet(StateMachine.STATEREADY)
        End If
        ShowSpecObjSizeVal()
    End Sub

    Private Sub ChangeSpecImgSizeCustHeight()
        ChangeSpecImgSizeCust(SpecImgSizeFieldBasic.enSIFB_HalfHt, txtSpecImgSizeCustHeight)
    End Sub

    Private Sub ChangeSpecImgSizeCustWidth()
        ChangeSpecImgSizeCust(SpecImgSizeFieldBasic.enSIFB_HalfWdth, txtSpecImgSizeCustWidth)
    End Sub

    ''' <summary>
    ''' The custom sensor is entered as full height or width and kept as half sizes; nDim is the
    ''' SpecImgSizeFieldBasic column, height or width.
    ''' </summary>
    Private Sub ChangeSpecImgSizeCust(ByVal nDim As Short, ByVal txtBox As TextBox)
        Dim sVal As Single = Calcs.CnvDispSizeToHalfHeight(CSng(Val(txtBox.Text)))

        If StateMachine.SMGet() = StateMachine.STATE_UPDATE Then Exit Sub
        If sVal > 0 And sVal <> GetSpecImgSizeCustForDisplay(nDim) Then
            StateMachine.SMSet(StateMachine.STATE_UPDATE)
            Undo.BackupReqs(12)
            If nDim = SpecImgSizeFieldBasic.enSIFB_HalfHt Then
                ReqsSetSpecImgSizeCustHeight(sVal)
            Else
                ReqsSetSpecImgSizeCustWidth(sVal)
            End If
            ReqsSetSpecImgSizeDimRefresh()
            UpdateResults()
            StateMachine.SMSet(StateMachine.STATEREADY)
        End If
        SyncCustImgDimCtrls()
    End Sub

    ''' <summary>
    ''' The box shows micrometres; the requirements keep mm.
    ''' </summary>
    Private Sub ChangeSpecCofCCustomVal()
        Dim sVal As Single = CSng(Val(txtSpecCofCCustom.Text) * CNV_UM_to_MM)

        If StateMachine.SMGet() = StateMachine.STATE_UPDATE Then Exit Sub
        If sVal > 0 And sVal <> ReqsGetSpecCircOfConf() Then
            StateMachine.SMSet(StateMachine.STATE_UPDATE)
            Undo.BackupReqs(20)
            ReqsSetSpecCircOfConf(sVal)
            UpdateResults()
            StateMachine.SMSet(StateMachine.STATEREADY)
        End If
        ShowSpecCofCCustom(Me.txtSpecCofCCustom.Enabled)
    End Sub

    Private Sub ChangeCameraBodyCustVal()
        Dim sVal As Single = CSng(Val(txtLINOCameraBodyCustVal.Text))

        If StateMachine.SMGet() = StateMachine.STATE_UPDATE Then Exit Sub
        If sVal >= 0 And sVal <> GetCameraBodyCustLen() Then
            StateMachine.SMSet(StateMachine.STATE_UPDATE)
            Undo.BackupReqs(21)
            SetCameraBodyCustLenVal(sVal)
            SyncCtrlsForCustCameraBody()
            UpdateResults()
            StateMachine.SMSet(StateMachine.STATEREADY)
        End If
        SyncCtrlsForCustCameraBody()
    End Sub

#End Region

#Region "Printing"

    ''' <summary>
    ''' Prints the selected system: the print dialog chooses the printer, then the preview shows the
    ''' pages, from which they print. bFromMain is False when a configurator asks, which then owns
    ''' the dialogs.
    ''' </summary>
    Public Sub Do01Print(ByVal bFromMain As Boolean)
        Dim frmOwner As Form = Me

        If Systems.TotalSystemsGood() = 0 Then Exit Sub
        If Not bFromMain AndAlso Form.ActiveForm IsNot Nothing Then frmOwner = Form.ActiveForm

        SystemSelSysDraw2008(Systems.FindSystemForItem(mnSelectedSys), picPartsDrg, hscrPartsDrg.Value, hscrPartsDrg.Height)
        dlgPrintDialog.Document = prnPrintDocument
        If dlgPrintDialog.ShowDialog(frmOwner) <> DialogResult.OK Then Exit Sub
        dlgPrintPreviewDialog.Document = prnPrintDocument
        dlgPrintPreviewDialog.ShowDialog(frmOwner)
    End Sub

    ''' <summary>
    ''' Each print run, the preview's and the printer's, starts from page 1. The pages of a Mivanex
    ''' system are drawn from the Mivanex configuration, so that is set up for the system first, as
    ''' the request for quotation does.
    ''' </summary>
    Private Sub prnPrintDocument_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles prnPrintDocument.BeginPrint
        Dim nCurrSys As Integer

        mnPageToPrint = 1
        If Systems.TotalSystemsGood() = 0 Then Exit Sub
        nCurrSys = Systems.FindSystemForItem(mnSelectedSys)
        If Systems.GetSysDataLensFamily(nCurrSys) = CyneTiaLensType.enLT_Mivanex Then SystemMivanexConfiguration.InitialiseForSys(nCurrSys, False)
    End Sub

#End Region

#Region "Helpers"

    Private Sub Swap_int(ByRef nA As Short, ByRef nB As Short)
        Dim nTemp As Short = nA
        nA = nB
        nB = nTemp
    End Sub

    Private Sub Swap_sng(ByRef sA As Single, ByRef sB As Single)
        Dim sTemp As Single = sA
        sA = sB
        sB = sTemp
    End Sub

    Private Const CRLFx2 As String = vbCrLf & vbCrLf

#End Region

End Class
