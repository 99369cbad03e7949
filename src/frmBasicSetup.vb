''' <summary>
''' Modal dialog "setup from basics": the free working distance, the object size and the
''' sensor of a standard lens search. It opens on the current requirements and edits the state in
''' SystemStandardBasic; the caller applies it with BLS_SetSpecsForStandardLenses when Display
''' returns True.
''' </summary>
Public Class frmBasicSetup

    Private mbUpdate As Boolean = False     ' T if OK pressed
    ''' <summary>
    ''' Set while the form fills or syncs its controls, so the handlers the syncs raise return at once.
    ''' </summary>
    Private mbBusy As Boolean = False

    Public Function Display() As Boolean
        Me.ShowDialog()
        Return mbUpdate
    End Function

#Region " Sync controls to SystemStandardBasic "

    ''' <summary>
    ''' As on the main window: the custom sizes can be edited only for a custom sensor, the height
    ''' not for a line sensor, and a line sensor has no object size dimension.
    ''' </summary>
    Private Sub SyncCtrls()
        Dim bCust As Boolean

        txtWorkDist.Text = Format(BLS_WorkDist, "0.0#")
        txtObjSize.Text = Format(BLS_ObjSize, "0.0#")
        cmbObjSizeDim.SelectedIndex = BLS_ObjSizeDim
        cmbObjSizeDim.Enabled = Not BLS_ImgLineSensor
        ' The combo's items are in display order, not in SpecImgSize order.
        cmbSpecImgSize.SelectedIndex = SensorItemToDisplayOrder(BLS_ImgSizeType)
        chkLineSensor.Checked = BLS_ImgLineSensor
        txtImgHeightCust.Text = Format(BLS_ImgHeightCust, "0.0##")
        txtImgWidthCust.Text = Format(BLS_ImgWidthCust, "0.0##")

        bCust = (BLS_ImgSizeType = SpecImgSize.enSIS_a_Cust)
        pnlSensorCust.Enabled = bCust
        txtImgHeightCust.Enabled = Not BLS_ImgLineSensor
        lblCaptionHeightCust.Enabled = Not BLS_ImgLineSensor
    End Sub

    ''' <summary>
    ''' Takes the typed sizes; as on the main window, a value that is not above zero keeps the old one.
    ''' </summary>
    Private Sub ChangeValues()
        Dim sVal As Single

        sVal = CSng(Val(txtWorkDist.Text))
        If sVal > 0 Then BLS_WorkDist = sVal
        sVal = CSng(Val(txtObjSize.Text))
        If sVal > 0 Then BLS_ObjSize = sVal
        sVal = CSng(Val(txtImgHeightCust.Text))
        If sVal > 0 Then BLS_ImgHeightCust = sVal
        sVal = CSng(Val(txtImgWidthCust.Text))
        If sVal > 0 Then BLS_ImgWidthCust = sVal
    End Sub

#End Region

#Region " Button and GUI events "

    Private Sub frmBasicSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim c As New CSApplication

        c.FormPosnGet(Me, False)
        Icon = frmMain.Icon
        FormFormat.ExUIUpdt_ReStyleFormCtrls(Me, True, True)

        mbBusy = True
        BLS_ReqsGet()
        ValteLixConsts.FillComboSpecObjSizeDim(cmbObjSizeDim)
        ValteLixConsts.FillComboSpecImgSize(cmbSpecImgSize, BLS_ImgSizeType)
        SyncCtrls()
        mbBusy = False
    End Sub

    Private Sub frmBasicSetup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Dim c As New CSApplication
        c.FormPosnSave(Me, False, 0)
    End Sub

    Private Sub comOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOK.Click
        ChangeValues()
        mbUpdate = True
        Me.Close()
    End Sub

    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click
        mbUpdate = False
        Me.Close()
    End Sub

    Private Sub cmbObjSizeDim_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbObjSizeDim.SelectedIndexChanged
        If mbBusy Then Exit Sub
        ' Items 0 to 2 are the SpecObjSizeDim values.
        BLS_ObjSizeDim = cmbObjSizeDim.SelectedIndex
    End Sub

    Private Sub cmbSpecImgSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSpecImgSize.SelectedIndexChanged
        If mbBusy Then Exit Sub
        mbBusy = True
        ChangeValues()
        ' SelectedIndex is the display order; the sensor item is stored. As on the main window, a
        ' standard sensor sets the line sensor flag and Custom keeps it.
        BLS_ImgSizeType = ValteLixConsts.SensorDisplayOrderToSensorItem(cmbSpecImgSize.SelectedIndex)
        If BLS_ImgSizeType <> SpecImgSize.enSIS_a_Cust Then
            BLS_ImgLineSensor = ValteLixConsts.IsStandardSensorLinear(BLS_ImgSizeType)
        End If
        SyncCtrls()
        mbBusy = False
    End Sub

    Private Sub chkLineSensor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLineSensor.CheckedChanged
        If mbBusy Then Exit Sub
        mbBusy = True
        ChangeValues()
        BLS_ImgLineSensor = chkLineSensor.Checked
        SyncCtrls()
        mbBusy = False
    End Sub

    Private Sub cmbBoxes_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbObjSizeDim.DrawItem, cmbSpecImgSize.DrawItem
        FormFormat.ExUIUpdt_OwnerDraw_Combo(sender, e)
    End Sub

#End Region

End Class
