''' <summary>
''' Modal dialog for setting up one standard lens ("for one lens"): the lens, its camera
''' adapter, the magnification (retro if the lens can be reversed) and, optionally, a sensor other
''' than the main window's. The choices live in SystemStandardSetup; the caller applies them with
''' SLS_SetSpecsForStandardLenses when Display returns True.
''' </summary>
Public Class frmStandardSetup

    Private mbUpdate As Boolean = False     ' T if OK pressed
    ''' <summary>
    ''' Set while the form fills or syncs its controls, so the handlers the syncs raise return at once.
    ''' </summary>
    Private mbBusy As Boolean = False
    Private m_BitmapPlot As Bitmap          ' Bitmap for the mag/FWD plot

    ''' <summary>
    ''' SLS_FindStandardLensesALL may run only once per session (it never clears its collections),
    ''' so the first Load runs it, with the rest of the module's one-time set-up.
    ''' </summary>
    Private Shared mbStandardLensesFound As Boolean = False

    Public Function Display() As Boolean
        Me.ShowDialog()
        Return mbUpdate
    End Function

#Region " Sync controls to SystemStandardSetup "

    ''' <summary>
    ''' Rebuilds the adapter list for the current lens; that may change the current adapter when
    ''' the old one does not fit the lens.
    ''' </summary>
    Private Sub SetupCamAdapterList()
        SLS_FillListCameraAdapterForLens(lstCamAdapters)
        SLS_SyncListCameraAdapterForLens(lstCamAdapters)
    End Sub

    Private Sub SyncCtrls()
        SLS_SyncLensInfo(lblLensCurr)
        SLS_SyncMag(txtMag)
        SLS_SyncFWD(lblFWDVal, lblFWDValFinal)
        SLS_SyncRetro(chkRetro, lblRetro)
        SLS_SyncKeepMagInRange(chkKeepMagInRange)
        SLS_SyncUseCurrSensor(chkUseCurrSensor)
        SLS_SyncUseCurrSensorPnl(pnlSensor)
        ' The combo's items are in display order, not in SpecImgSize order. With camera data in
        ' use the size comes from the camera, as on the main window.
        cmbSpecImgSize.SelectedIndex = SensorItemToDisplayOrder(ReqsGetSpecImgSizeTypeSLS())
        cmbSpecImgSize.Enabled = Not ReqsGetCD_ActivateCameraDataOptionsSLS()
        ' The custom sensor's full height and width are shown with "Custom" only; the module keeps
        ' half sizes, as the main window's requirements do.
        pnlSensorCust.Visible = (ReqsGetSpecImgSizeTypeSLS() = SpecImgSize.enSIS_a_Cust)
        txtSpecImgSizeCustHeight.Text = Format(CnvHalfHeightToDispSize(GetSpecImgSizeCustForDisplaySLS(SpecImgSizeFieldBasic.enSIFB_HalfHt)), "0.0#mm")
        txtSpecImgSizeCustWidth.Text = Format(CnvHalfHeightToDispSize(GetSpecImgSizeCustForDisplaySLS(SpecImgSizeFieldBasic.enSIFB_HalfWdth)), "0.0#mm")
        txtCameraBodyCustLen.Text = VB6.Format(GetCameraBodyCustLenSLS(), "0.0#mm")
        cmbShowCurves.SelectedIndex = SLS_ShowCurvesOptionsGet()
        PlotMagFWDStandard.PlotStandardMagFWD(picStandardMagFWD, m_BitmapPlot)
    End Sub

    ''' <summary>
    ''' Takes the typed magnification ("-0.5x" reads as -0.5); keeping it in the lens range may
    ''' move it to a limit. Zero or an unchanged value only shows the current one again.
    ''' </summary>
    Private Sub ChangeMag()
        Dim sVal As Single = CSng(Val(txtMag.Text))

        If mbBusy Then Exit Sub
        mbBusy = True
        If sVal <> 0 And sVal <> SLS_MagGet() Then
            SLS_MagSet(sVal)
            SLS_CheckMagWasInRange(False, False)
        End If
        SyncCtrls()
        mbBusy = False
    End Sub

    ''' <summary>
    ''' Takes a typed custom sensor height or width (full size) or camera body depth, as the main
    ''' window's boxes do; a value that is no number or not above zero is refused, and the box
    ''' shows the kept value again.
    ''' </summary>
    Private Sub ChangeCustVal(ByVal txt As TextBox)
        Dim sVal As Single = CSng(Val(txt.Text))

        If mbBusy Then Exit Sub
        mbBusy = True
        If sVal > 0 Then
            If txt Is txtCameraBodyCustLen Then
                SetCameraBodyCustLenSLS(sVal)
            ElseIf txt Is txtSpecImgSizeCustHeight Then
                ReqsSetSpecImgSizeCustHeightSLS(CnvDispSizeToHalfHeight(sVal))
            Else
                ReqsSetSpecImgSizeCustWidthSLS(CnvDispSizeToHalfHeight(sVal))
            End If
        End If
        SyncCtrls()
        mbBusy = False
    End Sub

#End Region

#Region " Button and GUI events "

    Private Sub frmStandardSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim c As New CSApplication

        c.FormPosnGet(Me, False)
        Icon = frmMain.Icon
        FormFormat.ExUIUpdt_ReStyleFormCtrls(Me, True, True)

        mbBusy = True
        ' The lens list must exist before the settings are read: they name the current lens by its
        ' part number. ReqsDefaultSLS makes the module's own sensor and camera before the settings
        ' fill them.
        If Not mbStandardLensesFound Then
            SLS_FindStandardLensesALL()
            SLS_FindStandardLensesSel()
            ReqsDefaultSLS()
            mbStandardLensesFound = True
        End If
        INIStandardLensSetupRead()

        SLS_FillListStandardLensesALL(lstLenses)
        SLS_FillListStandardLensesSEL(lstLensesSel, lblTitleLensesSel)
        SetupCamAdapterList()
        ' The current sensor list is the module's, not the main window's.
        ValteLixConsts.FillComboSpecImgSize(cmbSpecImgSize, ReqsGetSpecImgSizeTypeSLS())
        SyncCtrls()
        mbBusy = False
    End Sub

    Private Sub frmStandardSetup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Runs for OK, Cancel and the close box alike.
        Dim c As New CSApplication
        c.FormPosnSave(Me, False, 0)

        INIStandardLensSetupSave()
    End Sub

    Private Sub comOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOK.Click
        ' A magnification typed without leaving the box is taken too.
        ChangeMag()
        mbUpdate = True
        Me.Close()
    End Sub

    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click
        mbUpdate = False
        Me.Close()
    End Sub

    Private Sub lstLenses_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLenses.SelectedIndexChanged
        If mbBusy Then Exit Sub
        mbBusy = True
        SLS_CurrLensSet(lstLenses.SelectedIndex)
        SetupCamAdapterList()
        ' The magnification is moved into the new lens's range (if so set) and its FWD worked out.
        SLS_CheckMagWasInRange(False, False)
        SyncCtrls()
        mbBusy = False
    End Sub

    Private Sub lstCamAdapters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCamAdapters.SelectedIndexChanged
        Dim nItem As Short

        If mbBusy Then Exit Sub
        nItem = CShort(lstCamAdapters.SelectedIndex)
        ReqsSetLINOCameraAdapterSLS(nItem)
    End Sub

    Private Sub txtMag_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMag.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChangeMag()
        End If
    End Sub

    Private Sub txtMag_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMag.Leave
        ChangeMag()
    End Sub

    Private Sub chkRetro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRetro.CheckedChanged
        If mbBusy Then Exit Sub
        mbBusy = True
        SLS_RetroSet(chkRetro.Checked)
        ' Turning the lens round inverts its magnification (m to 1/m) at the same conjugates.
        SLS_CheckMagWasInRange(True, False)
        SyncCtrls()
        mbBusy = False
    End Sub

    Private Sub chkKeepMagInRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepMagInRange.CheckedChanged
        If mbBusy Then Exit Sub
        mbBusy = True
        SLS_KeepMagInRangeSet(chkKeepMagInRange.Checked)
        SLS_CheckMagWasInRange(False, False)
        SyncCtrls()
        mbBusy = False
    End Sub

    Private Sub chkUseCurrSensor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseCurrSensor.CheckedChanged
        If mbBusy Then Exit Sub
        mbBusy = True
        SLS_UseCurrSensorDataMainFormSet(chkUseCurrSensor.Checked)
        ' The adapter may come from the camera data of the sensor now in use.
        SLS_SyncListCameraAdapterForLens(lstCamAdapters)
        SyncCtrls()
        mbBusy = False
    End Sub

    Private Sub cmbSpecImgSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSpecImgSize.SelectedIndexChanged
        Dim nSensorItem As Short
        Dim bLine As Boolean

        If mbBusy Then Exit Sub
        mbBusy = True
        ' SelectedIndex is the display order; the sensor item is stored. As on the main window, a
        ' standard sensor sets the line sensor flag and Custom keeps it.
        nSensorItem = ValteLixConsts.SensorDisplayOrderToSensorItem(cmbSpecImgSize.SelectedIndex)
        If nSensorItem <> SpecImgSize.enSIS_a_Cust Then
            bLine = ValteLixConsts.IsStandardSensorLinear(nSensorItem)
            ReqsSetSpecImgSizeLineSensorSLS(bLine)
        End If
        ReqsSetSpecImgSizeTypeValSLS(nSensorItem)
        SyncCtrls()
        mbBusy = False
    End Sub

    Private Sub txtCust_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSpecImgSizeCustHeight.KeyDown, txtSpecImgSizeCustWidth.KeyDown, txtCameraBodyCustLen.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChangeCustVal(CType(sender, TextBox))
        End If
    End Sub

    Private Sub txtCust_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpecImgSizeCustHeight.Leave, txtSpecImgSizeCustWidth.Leave, txtCameraBodyCustLen.Leave
        ChangeCustVal(CType(sender, TextBox))
    End Sub

    Private Sub cmbShowCurves_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbShowCurves.SelectedIndexChanged
        If mbBusy Then Exit Sub
        mbBusy = True
        SLS_ShowCurvesOptionsSet(CType(cmbShowCurves.SelectedIndex, ShowCurvesOptions))
        ' The list of the plotted lenses numbers them when the curves are labelled by number.
        SLS_FillListStandardLensesSEL(lstLensesSel, lblTitleLensesSel)
        SyncCtrls()
        mbBusy = False
    End Sub

    Private Sub lstBoxes_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstLenses.DrawItem, lstLensesSel.DrawItem, lstCamAdapters.DrawItem
        FormFormat.ExUIUpdt_OwnerDraw_ListBox(sender, e)
    End Sub

    Private Sub cmbSpecImgSize_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbSpecImgSize.DrawItem, cmbShowCurves.DrawItem
        FormFormat.ExUIUpdt_OwnerDraw_Combo(sender, e)
    End Sub

#End Region

End Class
