<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBasicSetup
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
        Me.lblCaptionWorkDist = New System.Windows.Forms.Label
        Me.txtWorkDist = New System.Windows.Forms.TextBox
        Me.lblCaptionObjSize = New System.Windows.Forms.Label
        Me.txtObjSize = New System.Windows.Forms.TextBox
        Me.cmbObjSizeDim = New System.Windows.Forms.ComboBox
        Me.lblCaptionSensor = New System.Windows.Forms.Label
        Me.cmbSpecImgSize = New System.Windows.Forms.ComboBox
        Me.pnlSensorCust = New System.Windows.Forms.Panel
        Me.chkLineSensor = New System.Windows.Forms.CheckBox
        Me.lblCaptionHeightCust = New System.Windows.Forms.Label
        Me.txtImgHeightCust = New System.Windows.Forms.TextBox
        Me.lblCaptionWidthCust = New System.Windows.Forms.Label
        Me.txtImgWidthCust = New System.Windows.Forms.TextBox
        Me.tabLayPnlButtons = New System.Windows.Forms.TableLayoutPanel
        Me.comOK = New System.Windows.Forms.Button
        Me.comCancel = New System.Windows.Forms.Button
        Me.pnlSensorCust.SuspendLayout()
        Me.tabLayPnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCaptionWorkDist
        '
        Me.lblCaptionWorkDist.Location = New System.Drawing.Point(12, 15)
        Me.lblCaptionWorkDist.Name = "lblCaptionWorkDist"
        Me.lblCaptionWorkDist.Size = New System.Drawing.Size(170, 16)
        Me.lblCaptionWorkDist.TabIndex = 0
        Me.lblCaptionWorkDist.Text = "Free working distance (mm)"
        '
        'txtWorkDist
        '
        Me.txtWorkDist.Location = New System.Drawing.Point(190, 12)
        Me.txtWorkDist.Name = "txtWorkDist"
        Me.txtWorkDist.Size = New System.Drawing.Size(80, 20)
        Me.txtWorkDist.TabIndex = 1
        '
        'lblCaptionObjSize
        '
        Me.lblCaptionObjSize.Location = New System.Drawing.Point(12, 45)
        Me.lblCaptionObjSize.Name = "lblCaptionObjSize"
        Me.lblCaptionObjSize.Size = New System.Drawing.Size(170, 16)
        Me.lblCaptionObjSize.TabIndex = 2
        Me.lblCaptionObjSize.Text = "Object size (mm)"
        '
        'txtObjSize
        '
        Me.txtObjSize.Location = New System.Drawing.Point(190, 42)
        Me.txtObjSize.Name = "txtObjSize"
        Me.txtObjSize.Size = New System.Drawing.Size(80, 20)
        Me.txtObjSize.TabIndex = 3
        '
        'cmbObjSizeDim
        '
        Me.cmbObjSizeDim.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbObjSizeDim.FormattingEnabled = True
        Me.cmbObjSizeDim.Location = New System.Drawing.Point(276, 42)
        Me.cmbObjSizeDim.Name = "cmbObjSizeDim"
        Me.cmbObjSizeDim.Size = New System.Drawing.Size(92, 21)
        Me.cmbObjSizeDim.TabIndex = 4
        '
        'lblCaptionSensor
        '
        Me.lblCaptionSensor.Location = New System.Drawing.Point(12, 77)
        Me.lblCaptionSensor.Name = "lblCaptionSensor"
        Me.lblCaptionSensor.Size = New System.Drawing.Size(170, 16)
        Me.lblCaptionSensor.TabIndex = 5
        Me.lblCaptionSensor.Text = "Sensor"
        '
        'cmbSpecImgSize
        '
        Me.cmbSpecImgSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpecImgSize.FormattingEnabled = True
        Me.cmbSpecImgSize.Location = New System.Drawing.Point(190, 74)
        Me.cmbSpecImgSize.Name = "cmbSpecImgSize"
        Me.cmbSpecImgSize.Size = New System.Drawing.Size(178, 21)
        Me.cmbSpecImgSize.TabIndex = 6
        '
        'pnlSensorCust
        '
        Me.pnlSensorCust.Controls.Add(Me.chkLineSensor)
        Me.pnlSensorCust.Controls.Add(Me.lblCaptionHeightCust)
        Me.pnlSensorCust.Controls.Add(Me.txtImgHeightCust)
        Me.pnlSensorCust.Controls.Add(Me.lblCaptionWidthCust)
        Me.pnlSensorCust.Controls.Add(Me.txtImgWidthCust)
        Me.pnlSensorCust.Location = New System.Drawing.Point(12, 104)
        Me.pnlSensorCust.Name = "pnlSensorCust"
        Me.pnlSensorCust.Size = New System.Drawing.Size(356, 90)
        Me.pnlSensorCust.TabIndex = 7
        '
        'chkLineSensor
        '
        Me.chkLineSensor.AutoSize = True
        Me.chkLineSensor.Location = New System.Drawing.Point(0, 4)
        Me.chkLineSensor.Name = "chkLineSensor"
        Me.chkLineSensor.TabIndex = 0
        Me.chkLineSensor.Text = "Line sensor"
        '
        'lblCaptionHeightCust
        '
        Me.lblCaptionHeightCust.Location = New System.Drawing.Point(0, 33)
        Me.lblCaptionHeightCust.Name = "lblCaptionHeightCust"
        Me.lblCaptionHeightCust.Size = New System.Drawing.Size(170, 16)
        Me.lblCaptionHeightCust.TabIndex = 1
        Me.lblCaptionHeightCust.Text = "Custom sensor height (mm)"
        '
        'txtImgHeightCust
        '
        Me.txtImgHeightCust.Location = New System.Drawing.Point(178, 30)
        Me.txtImgHeightCust.Name = "txtImgHeightCust"
        Me.txtImgHeightCust.Size = New System.Drawing.Size(80, 20)
        Me.txtImgHeightCust.TabIndex = 2
        '
        'lblCaptionWidthCust
        '
        Me.lblCaptionWidthCust.Location = New System.Drawing.Point(0, 63)
        Me.lblCaptionWidthCust.Name = "lblCaptionWidthCust"
        Me.lblCaptionWidthCust.Size = New System.Drawing.Size(170, 16)
        Me.lblCaptionWidthCust.TabIndex = 3
        Me.lblCaptionWidthCust.Text = "Custom sensor width (mm)"
        '
        'txtImgWidthCust
        '
        Me.txtImgWidthCust.Location = New System.Drawing.Point(178, 60)
        Me.txtImgWidthCust.Name = "txtImgWidthCust"
        Me.txtImgWidthCust.Size = New System.Drawing.Size(80, 20)
        Me.txtImgWidthCust.TabIndex = 4
        '
        'tabLayPnlButtons
        '
        Me.tabLayPnlButtons.BackColor = System.Drawing.Color.Transparent
        Me.tabLayPnlButtons.ColumnCount = 2
        Me.tabLayPnlButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlButtons.Controls.Add(Me.comOK, 0, 0)
        Me.tabLayPnlButtons.Controls.Add(Me.comCancel, 1, 0)
        Me.tabLayPnlButtons.Location = New System.Drawing.Point(195, 208)
        Me.tabLayPnlButtons.Name = "tabLayPnlButtons"
        Me.tabLayPnlButtons.RowCount = 1
        Me.tabLayPnlButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlButtons.Size = New System.Drawing.Size(173, 38)
        Me.tabLayPnlButtons.TabIndex = 8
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
        'frmBasicSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(380, 254)
        Me.Controls.Add(Me.lblCaptionWorkDist)
        Me.Controls.Add(Me.txtWorkDist)
        Me.Controls.Add(Me.lblCaptionObjSize)
        Me.Controls.Add(Me.txtObjSize)
        Me.Controls.Add(Me.cmbObjSizeDim)
        Me.Controls.Add(Me.lblCaptionSensor)
        Me.Controls.Add(Me.cmbSpecImgSize)
        Me.Controls.Add(Me.pnlSensorCust)
        Me.Controls.Add(Me.tabLayPnlButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBasicSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SETUP Specifications: from basics"
        Me.pnlSensorCust.ResumeLayout(False)
        Me.pnlSensorCust.PerformLayout()
        Me.tabLayPnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCaptionWorkDist As System.Windows.Forms.Label
    Friend WithEvents txtWorkDist As System.Windows.Forms.TextBox
    Friend WithEvents lblCaptionObjSize As System.Windows.Forms.Label
    Friend WithEvents txtObjSize As System.Windows.Forms.TextBox
    Friend WithEvents cmbObjSizeDim As System.Windows.Forms.ComboBox
    Friend WithEvents lblCaptionSensor As System.Windows.Forms.Label
    Friend WithEvents cmbSpecImgSize As System.Windows.Forms.ComboBox
    Friend WithEvents pnlSensorCust As System.Windows.Forms.Panel
    Friend WithEvents chkLineSensor As System.Windows.Forms.CheckBox
    Friend WithEvents lblCaptionHeightCust As System.Windows.Forms.Label
    Friend WithEvents txtImgHeightCust As System.Windows.Forms.TextBox
    Friend WithEvents lblCaptionWidthCust As System.Windows.Forms.Label
    Friend WithEvents txtImgWidthCust As System.Windows.Forms.TextBox
    Friend WithEvents tabLayPnlButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comOK As System.Windows.Forms.Button
    Friend WithEvents comCancel As System.Windows.Forms.Button
End Class
