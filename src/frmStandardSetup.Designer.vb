<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStandardSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCaptionLenses = New System.Windows.Forms.Label
        Me.lstLenses = New System.Windows.Forms.ListBox
        Me.lblCaptionCamAdapters = New System.Windows.Forms.Label
        Me.lstCamAdapters = New System.Windows.Forms.ListBox
        Me.lblTitleLensesSel = New System.Windows.Forms.Label
        Me.lstLensesSel = New System.Windows.Forms.ListBox
        Me.lblLensCurr = New System.Windows.Forms.Label
        Me.picStandardMagFWD = New System.Windows.Forms.PictureBox
        Me.lblCaptionMag = New System.Windows.Forms.Label
        Me.txtMag = New System.Windows.Forms.TextBox
        Me.chkKeepMagInRange = New System.Windows.Forms.CheckBox
        Me.chkRetro = New System.Windows.Forms.CheckBox
        Me.lblRetro = New System.Windows.Forms.Label
        Me.lblFWDVal = New System.Windows.Forms.Label
        Me.lblFWDValFinal = New System.Windows.Forms.Label
        Me.chkUseCurrSensor = New System.Windows.Forms.CheckBox
        Me.pnlSensor = New System.Windows.Forms.Panel
        Me.lblCaptionSensor = New System.Windows.Forms.Label
        Me.cmbSpecImgSize = New System.Windows.Forms.ComboBox
        Me.pnlSensorCust = New System.Windows.Forms.Panel
        Me.lblSpecImgSizeCustHeight = New System.Windows.Forms.Label
        Me.txtSpecImgSizeCustHeight = New System.Windows.Forms.TextBox
        Me.lblSpecImgSizeCustWidth = New System.Windows.Forms.Label
        Me.txtSpecImgSizeCustWidth = New System.Windows.Forms.TextBox
        Me.lblCaptionCamBody = New System.Windows.Forms.Label
        Me.txtCameraBodyCustLen = New System.Windows.Forms.TextBox
        Me.lblCaptionShowCurves = New System.Windows.Forms.Label
        Me.cmbShowCurves = New System.Windows.Forms.ComboBox
        Me.tabLayPnlButtons = New System.Windows.Forms.TableLayoutPanel
        Me.comOK = New System.Windows.Forms.Button
        Me.comCancel = New System.Windows.Forms.Button
        CType(Me.picStandardMagFWD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSensor.SuspendLayout()
        Me.pnlSensorCust.SuspendLayout()
        Me.tabLayPnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCaptionLenses
        '
        Me.lblCaptionLenses.Location = New System.Drawing.Point(8, 8)
        Me.lblCaptionLenses.Name = "lblCaptionLenses"
        Me.lblCaptionLenses.Size = New System.Drawing.Size(230, 16)
        Me.lblCaptionLenses.TabIndex = 0
        Me.lblCaptionLenses.Text = "Standard lens"
        '
        'lstLenses
        '
        Me.lstLenses.FormattingEnabled = True
        Me.lstLenses.IntegralHeight = False
        Me.lstLenses.Location = New System.Drawing.Point(8, 26)
        Me.lstLenses.Name = "lstLenses"
        Me.lstLenses.Size = New System.Drawing.Size(230, 238)
        Me.lstLenses.TabIndex = 1
        '
        'lblCaptionCamAdapters
        '
        Me.lblCaptionCamAdapters.Location = New System.Drawing.Point(8, 272)
        Me.lblCaptionCamAdapters.Name = "lblCaptionCamAdapters"
        Me.lblCaptionCamAdapters.Size = New System.Drawing.Size(230, 16)
        Me.lblCaptionCamAdapters.TabIndex = 2
        Me.lblCaptionCamAdapters.Text = "Camera adapter"
        '
        'lstCamAdapters
        '
        Me.lstCamAdapters.FormattingEnabled = True
        Me.lstCamAdapters.IntegralHeight = False
        Me.lstCamAdapters.Location = New System.Drawing.Point(8, 290)
        Me.lstCamAdapters.Name = "lstCamAdapters"
        Me.lstCamAdapters.Size = New System.Drawing.Size(230, 82)
        Me.lstCamAdapters.TabIndex = 3
        '
        'lblTitleLensesSel
        '
        Me.lblTitleLensesSel.Location = New System.Drawing.Point(8, 380)
        Me.lblTitleLensesSel.Name = "lblTitleLensesSel"
        Me.lblTitleLensesSel.Size = New System.Drawing.Size(230, 16)
        Me.lblTitleLensesSel.TabIndex = 4
        Me.lblTitleLensesSel.Text = "Lenses shown in FWD/Mag plot"
        '
        'lstLensesSel
        '
        Me.lstLensesSel.FormattingEnabled = True
        Me.lstLensesSel.IntegralHeight = False
        Me.lstLensesSel.Location = New System.Drawing.Point(8, 398)
        Me.lstLensesSel.Name = "lstLensesSel"
        Me.lstLensesSel.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstLensesSel.Size = New System.Drawing.Size(230, 134)
        Me.lstLensesSel.TabIndex = 5
        '
        'lblLensCurr
        '
        Me.lblLensCurr.Location = New System.Drawing.Point(246, 8)
        Me.lblLensCurr.Name = "lblLensCurr"
        Me.lblLensCurr.Size = New System.Drawing.Size(506, 48)
        Me.lblLensCurr.TabIndex = 6
        '
        'picStandardMagFWD
        '
        Me.picStandardMagFWD.BackColor = System.Drawing.Color.White
        Me.picStandardMagFWD.Location = New System.Drawing.Point(246, 60)
        Me.picStandardMagFWD.Name = "picStandardMagFWD"
        Me.picStandardMagFWD.Size = New System.Drawing.Size(506, 300)
        Me.picStandardMagFWD.TabIndex = 7
        Me.picStandardMagFWD.TabStop = False
        '
        'lblCaptionMag
        '
        Me.lblCaptionMag.Location = New System.Drawing.Point(246, 372)
        Me.lblCaptionMag.Name = "lblCaptionMag"
        Me.lblCaptionMag.Size = New System.Drawing.Size(90, 16)
        Me.lblCaptionMag.TabIndex = 8
        Me.lblCaptionMag.Text = "Magnification"
        '
        'txtMag
        '
        Me.txtMag.Location = New System.Drawing.Point(340, 370)
        Me.txtMag.Name = "txtMag"
        Me.txtMag.Size = New System.Drawing.Size(90, 20)
        Me.txtMag.TabIndex = 9
        '
        'chkKeepMagInRange
        '
        Me.chkKeepMagInRange.AutoSize = True
        Me.chkKeepMagInRange.Location = New System.Drawing.Point(444, 372)
        Me.chkKeepMagInRange.Name = "chkKeepMagInRange"
        Me.chkKeepMagInRange.TabIndex = 10
        Me.chkKeepMagInRange.Text = "Keep within the lens's range"
        '
        'chkRetro
        '
        Me.chkRetro.AutoSize = True
        Me.chkRetro.Location = New System.Drawing.Point(246, 398)
        Me.chkRetro.Name = "chkRetro"
        Me.chkRetro.TabIndex = 11
        Me.chkRetro.Text = "Retro"
        '
        'lblRetro
        '
        Me.lblRetro.Location = New System.Drawing.Point(340, 400)
        Me.lblRetro.Name = "lblRetro"
        Me.lblRetro.Size = New System.Drawing.Size(412, 16)
        Me.lblRetro.TabIndex = 12
        Me.lblRetro.Text = "The lens turned round (only lenses that allow it)"
        '
        'lblFWDVal
        '
        Me.lblFWDVal.Location = New System.Drawing.Point(246, 424)
        Me.lblFWDVal.Name = "lblFWDVal"
        Me.lblFWDVal.Size = New System.Drawing.Size(506, 30)
        Me.lblFWDVal.TabIndex = 13
        '
        'lblFWDValFinal
        '
        Me.lblFWDValFinal.Location = New System.Drawing.Point(246, 456)
        Me.lblFWDValFinal.Name = "lblFWDValFinal"
        Me.lblFWDValFinal.Size = New System.Drawing.Size(506, 16)
        Me.lblFWDValFinal.TabIndex = 14
        '
        'chkUseCurrSensor
        '
        Me.chkUseCurrSensor.AutoSize = True
        Me.chkUseCurrSensor.Location = New System.Drawing.Point(246, 480)
        Me.chkUseCurrSensor.Name = "chkUseCurrSensor"
        Me.chkUseCurrSensor.TabIndex = 15
        Me.chkUseCurrSensor.Text = "Use the sensor of the main window"
        '
        'pnlSensor
        '
        Me.pnlSensor.Controls.Add(Me.lblCaptionSensor)
        Me.pnlSensor.Controls.Add(Me.cmbSpecImgSize)
        Me.pnlSensor.Controls.Add(Me.pnlSensorCust)
        Me.pnlSensor.Location = New System.Drawing.Point(246, 502)
        Me.pnlSensor.Name = "pnlSensor"
        Me.pnlSensor.Size = New System.Drawing.Size(506, 30)
        Me.pnlSensor.TabIndex = 16
        '
        'lblCaptionSensor
        '
        Me.lblCaptionSensor.Location = New System.Drawing.Point(3, 7)
        Me.lblCaptionSensor.Name = "lblCaptionSensor"
        Me.lblCaptionSensor.Size = New System.Drawing.Size(60, 16)
        Me.lblCaptionSensor.TabIndex = 0
        Me.lblCaptionSensor.Text = "Sensor"
        '
        'cmbSpecImgSize
        '
        Me.cmbSpecImgSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpecImgSize.FormattingEnabled = True
        Me.cmbSpecImgSize.Location = New System.Drawing.Point(66, 4)
        Me.cmbSpecImgSize.Name = "cmbSpecImgSize"
        Me.cmbSpecImgSize.Size = New System.Drawing.Size(180, 21)
        Me.cmbSpecImgSize.TabIndex = 1
        '
        'pnlSensorCust
        '
        Me.pnlSensorCust.Controls.Add(Me.lblSpecImgSizeCustHeight)
        Me.pnlSensorCust.Controls.Add(Me.txtSpecImgSizeCustHeight)
        Me.pnlSensorCust.Controls.Add(Me.lblSpecImgSizeCustWidth)
        Me.pnlSensorCust.Controls.Add(Me.txtSpecImgSizeCustWidth)
        Me.pnlSensorCust.Location = New System.Drawing.Point(250, 0)
        Me.pnlSensorCust.Name = "pnlSensorCust"
        Me.pnlSensorCust.Size = New System.Drawing.Size(256, 30)
        Me.pnlSensorCust.TabIndex = 2
        '
        'lblSpecImgSizeCustHeight
        '
        Me.lblSpecImgSizeCustHeight.Location = New System.Drawing.Point(3, 7)
        Me.lblSpecImgSizeCustHeight.Name = "lblSpecImgSizeCustHeight"
        Me.lblSpecImgSizeCustHeight.Size = New System.Drawing.Size(40, 16)
        Me.lblSpecImgSizeCustHeight.TabIndex = 0
        Me.lblSpecImgSizeCustHeight.Text = "Height"
        '
        'txtSpecImgSizeCustHeight
        '
        Me.txtSpecImgSizeCustHeight.Location = New System.Drawing.Point(45, 4)
        Me.txtSpecImgSizeCustHeight.Name = "txtSpecImgSizeCustHeight"
        Me.txtSpecImgSizeCustHeight.Size = New System.Drawing.Size(60, 20)
        Me.txtSpecImgSizeCustHeight.TabIndex = 1
        '
        'lblSpecImgSizeCustWidth
        '
        Me.lblSpecImgSizeCustWidth.Location = New System.Drawing.Point(122, 7)
        Me.lblSpecImgSizeCustWidth.Name = "lblSpecImgSizeCustWidth"
        Me.lblSpecImgSizeCustWidth.Size = New System.Drawing.Size(40, 16)
        Me.lblSpecImgSizeCustWidth.TabIndex = 2
        Me.lblSpecImgSizeCustWidth.Text = "Width"
        '
        'txtSpecImgSizeCustWidth
        '
        Me.txtSpecImgSizeCustWidth.Location = New System.Drawing.Point(164, 4)
        Me.txtSpecImgSizeCustWidth.Name = "txtSpecImgSizeCustWidth"
        Me.txtSpecImgSizeCustWidth.Size = New System.Drawing.Size(60, 20)
        Me.txtSpecImgSizeCustWidth.TabIndex = 3
        '
        'lblCaptionCamBody
        '
        Me.lblCaptionCamBody.Location = New System.Drawing.Point(246, 552)
        Me.lblCaptionCamBody.Name = "lblCaptionCamBody"
        Me.lblCaptionCamBody.Size = New System.Drawing.Size(110, 16)
        Me.lblCaptionCamBody.TabIndex = 17
        Me.lblCaptionCamBody.Text = "Camera body depth"
        '
        'txtCameraBodyCustLen
        '
        Me.txtCameraBodyCustLen.Location = New System.Drawing.Point(360, 549)
        Me.txtCameraBodyCustLen.Name = "txtCameraBodyCustLen"
        Me.txtCameraBodyCustLen.Size = New System.Drawing.Size(70, 20)
        Me.txtCameraBodyCustLen.TabIndex = 18
        '
        'lblCaptionShowCurves
        '
        Me.lblCaptionShowCurves.Location = New System.Drawing.Point(8, 540)
        Me.lblCaptionShowCurves.Name = "lblCaptionShowCurves"
        Me.lblCaptionShowCurves.Size = New System.Drawing.Size(230, 16)
        Me.lblCaptionShowCurves.TabIndex = 19
        Me.lblCaptionShowCurves.Text = "Other lenses' curves in the plot"
        '
        'cmbShowCurves
        '
        Me.cmbShowCurves.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShowCurves.FormattingEnabled = True
        Me.cmbShowCurves.Items.AddRange(New Object() {"Labelled by name", "Labelled by number", "Not shown"})
        Me.cmbShowCurves.Location = New System.Drawing.Point(8, 558)
        Me.cmbShowCurves.Name = "cmbShowCurves"
        Me.cmbShowCurves.Size = New System.Drawing.Size(230, 21)
        Me.cmbShowCurves.TabIndex = 20
        '
        'tabLayPnlButtons
        '
        Me.tabLayPnlButtons.BackColor = System.Drawing.Color.Transparent
        Me.tabLayPnlButtons.ColumnCount = 2
        Me.tabLayPnlButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlButtons.Controls.Add(Me.comOK, 0, 0)
        Me.tabLayPnlButtons.Controls.Add(Me.comCancel, 1, 0)
        Me.tabLayPnlButtons.Location = New System.Drawing.Point(579, 540)
        Me.tabLayPnlButtons.Name = "tabLayPnlButtons"
        Me.tabLayPnlButtons.RowCount = 1
        Me.tabLayPnlButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlButtons.Size = New System.Drawing.Size(173, 38)
        Me.tabLayPnlButtons.TabIndex = 21
        '
        'comOK
        '
        Me.comOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.comOK.Location = New System.Drawing.Point(5, 5)
        Me.comOK.Name = "comOK"
        Me.comOK.Size = New System.Drawing.Size(75, 27)
        Me.comOK.TabIndex = 0
        Me.comOK.Text = "&OK"
        '
        'comCancel
        '
        Me.comCancel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.comCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comCancel.Location = New System.Drawing.Point(98, 5)
        Me.comCancel.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Size = New System.Drawing.Size(75, 27)
        Me.comCancel.TabIndex = 1
        Me.comCancel.Text = "&Cancel"
        '
        'frmStandardSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 584)
        Me.Controls.Add(Me.lblCaptionLenses)
        Me.Controls.Add(Me.lstLenses)
        Me.Controls.Add(Me.lblCaptionCamAdapters)
        Me.Controls.Add(Me.lstCamAdapters)
        Me.Controls.Add(Me.lblTitleLensesSel)
        Me.Controls.Add(Me.lstLensesSel)
        Me.Controls.Add(Me.lblLensCurr)
        Me.Controls.Add(Me.picStandardMagFWD)
        Me.Controls.Add(Me.lblCaptionMag)
        Me.Controls.Add(Me.txtMag)
        Me.Controls.Add(Me.chkKeepMagInRange)
        Me.Controls.Add(Me.chkRetro)
        Me.Controls.Add(Me.lblRetro)
        Me.Controls.Add(Me.lblFWDVal)
        Me.Controls.Add(Me.lblFWDValFinal)
        Me.Controls.Add(Me.chkUseCurrSensor)
        Me.Controls.Add(Me.pnlSensor)
        Me.Controls.Add(Me.lblCaptionCamBody)
        Me.Controls.Add(Me.txtCameraBodyCustLen)
        Me.Controls.Add(Me.lblCaptionShowCurves)
        Me.Controls.Add(Me.cmbShowCurves)
        Me.Controls.Add(Me.tabLayPnlButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStandardSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SETUP Specifications: standard lens"
        CType(Me.picStandardMagFWD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSensorCust.ResumeLayout(False)
        Me.pnlSensorCust.PerformLayout()
        Me.pnlSensor.ResumeLayout(False)
        Me.tabLayPnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCaptionLenses As System.Windows.Forms.Label
    Friend WithEvents lstLenses As System.Windows.Forms.ListBox
    Friend WithEvents lblCaptionCamAdapters As System.Windows.Forms.Label
    Friend WithEvents lstCamAdapters As System.Windows.Forms.ListBox
    Friend WithEvents lblTitleLensesSel As System.Windows.Forms.Label
    Friend WithEvents lstLensesSel As System.Windows.Forms.ListBox
    Friend WithEvents lblLensCurr As System.Windows.Forms.Label
    Friend WithEvents picStandardMagFWD As System.Windows.Forms.PictureBox
    Friend WithEvents lblCaptionMag As System.Windows.Forms.Label
    Friend WithEvents txtMag As System.Windows.Forms.TextBox
    Friend WithEvents chkKeepMagInRange As System.Windows.Forms.CheckBox
    Friend WithEvents chkRetro As System.Windows.Forms.CheckBox
    Friend WithEvents lblRetro As System.Windows.Forms.Label
    Friend WithEvents lblFWDVal As System.Windows.Forms.Label
    Friend WithEvents lblFWDValFinal As System.Windows.Forms.Label
    Friend WithEvents chkUseCurrSensor As System.Windows.Forms.CheckBox
    Friend WithEvents pnlSensor As System.Windows.Forms.Panel
    Friend WithEvents lblCaptionSensor As System.Windows.Forms.Label
    Friend WithEvents cmbSpecImgSize As System.Windows.Forms.ComboBox
    Friend WithEvents pnlSensorCust As System.Windows.Forms.Panel
    Friend WithEvents lblSpecImgSizeCustHeight As System.Windows.Forms.Label
    Friend WithEvents txtSpecImgSizeCustHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblSpecImgSizeCustWidth As System.Windows.Forms.Label
    Friend WithEvents txtSpecImgSizeCustWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblCaptionCamBody As System.Windows.Forms.Label
    Friend WithEvents txtCameraBodyCustLen As System.Windows.Forms.TextBox
    Friend WithEvents lblCaptionShowCurves As System.Windows.Forms.Label
    Friend WithEvents cmbShowCurves As System.Windows.Forms.ComboBox
    Friend WithEvents tabLayPnlButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comOK As System.Windows.Forms.Button
    Friend WithEvents comCancel As System.Windows.Forms.Button
End Class
