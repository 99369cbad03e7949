<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAfocalLimits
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

    'NOTE: This procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAfocalLimits))
        Me.hlpProv = New System.Windows.Forms.HelpProvider
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbAfocalMaxNos = New System.Windows.Forms.ComboBox
        Me.cmbLimMagPercent = New System.Windows.Forms.ComboBox
        Me.cmbLimFWDMin = New System.Windows.Forms.ComboBox
        Me.cmbLimFWDMax = New System.Windows.Forms.ComboBox
        Me.cmbLimFWDType = New System.Windows.Forms.ComboBox
        Me.comOK = New System.Windows.Forms.Button
        Me.lstResCurrSys = New System.Windows.Forms.ListBox
        Me.chkAfocalMaxNosMivanex = New System.Windows.Forms.CheckBox
        Me.cmbMivanexSensorSizeScaling = New System.Windows.Forms.ComboBox
        Me.picFWDvMag = New System.Windows.Forms.PictureBox
        Me.lblCaption2 = New System.Windows.Forms.Label
        Me.pctLogoMagX = New System.Windows.Forms.PictureBox
        Me.pctLogoMivanexFusion = New System.Windows.Forms.PictureBox
        Me.lblDesc = New System.Windows.Forms.Label
        Me.lblLimMaxNos = New System.Windows.Forms.Label
        Me.lblLimMagPercent = New System.Windows.Forms.Label
        Me.lblLimFWDmin = New System.Windows.Forms.Label
        Me.lblLimFWDmax = New System.Windows.Forms.Label
        Me.lblLimFWDType = New System.Windows.Forms.Label
        Me.comCancel = New System.Windows.Forms.Button
        Me.lblResCurrLimits = New System.Windows.Forms.Label
        Me.lblMivanexSensorSizeScaling = New System.Windows.Forms.Label
        Me.pnlFooter = New System.Windows.Forms.Panel
        CType(Me.picFWDvMag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctLogoMagX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctLogoMivanexFusion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'hlpProv
        '
        Me.hlpProv.HelpNamespace = "ValteLix.chm"
        '
        'cmbAfocalMaxNos
        '
        Me.cmbAfocalMaxNos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbAfocalMaxNos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAfocalMaxNos.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAfocalMaxNos.FormattingEnabled = True
        Me.cmbAfocalMaxNos.Location = New System.Drawing.Point(265, 329)
        Me.cmbAfocalMaxNos.Name = "cmbAfocalMaxNos"
        Me.cmbAfocalMaxNos.Size = New System.Drawing.Size(95, 22)
        Me.cmbAfocalMaxNos.TabIndex = 85
        Me.ToolTip1.SetToolTip(Me.cmbAfocalMaxNos, "Maximum number of afocal solutions to be displayed")
        '
        'cmbLimMagPercent
        '
        Me.cmbLimMagPercent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbLimMagPercent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLimMagPercent.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLimMagPercent.FormattingEnabled = True
        Me.cmbLimMagPercent.Location = New System.Drawing.Point(131, 329)
        Me.cmbLimMagPercent.Name = "cmbLimMagPercent"
        Me.cmbLimMagPercent.Size = New System.Drawing.Size(95, 22)
        Me.cmbLimMagPercent.TabIndex = 89
        Me.ToolTip1.SetToolTip(Me.cmbLimMagPercent, "Acceptable percent variation about the specified magnification")
        '
        'cmbLimFWDMin
        '
        Me.cmbLimFWDMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbLimFWDMin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLimFWDMin.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLimFWDMin.FormattingEnabled = True
        Me.cmbLimFWDMin.Location = New System.Drawing.Point(12, 387)
        Me.cmbLimFWDMin.Name = "cmbLimFWDMin"
        Me.cmbLimFWDMin.Size = New System.Drawing.Size(95, 22)
        Me.cmbLimFWDMin.TabIndex = 91
        Me.ToolTip1.SetToolTip(Me.cmbLimFWDMin, "Minimum acceptable offset from specified FWD")
        '
        'cmbLimFWDMax
        '
        Me.cmbLimFWDMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbLimFWDMax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLimFWDMax.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLimFWDMax.FormattingEnabled = True
        Me.cmbLimFWDMax.Location = New System.Drawing.Point(12, 441)
        Me.cmbLimFWDMax.Name = "cmbLimFWDMax"
        Me.cmbLimFWDMax.Size = New System.Drawing.Size(95, 22)
        Me.cmbLimFWDMax.TabIndex = 93
        Me.ToolTip1.SetToolTip(Me.cmbLimFWDMax, "Minimum acceptable offset from specified FWD")
        '
        'cmbLimFWDType
        '
        Me.cmbLimFWDType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbLimFWDType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLimFWDType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLimFWDType.FormattingEnabled = True
        Me.cmbLimFWDType.Items.AddRange(New Object() {"Use data file values", "Limits in mm", "Limits in %"})
        Me.cmbLimFWDType.Location = New System.Drawing.Point(12, 329)
        Me.cmbLimFWDType.Name = "cmbLimFWDType"
        Me.cmbLimFWDType.Size = New System.Drawing.Size(95, 22)
        Me.cmbLimFWDType.TabIndex = 95
        Me.ToolTip1.SetToolTip(Me.cmbLimFWDType, "Types of limits on FWD")
        '
        'comOK
        '
        Me.comOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comOK.Enabled = False
        Me.comOK.Location = New System.Drawing.Point(253, 47)
        Me.comOK.Name = "comOK"
        Me.comOK.Size = New System.Drawing.Size(95, 27)
        Me.comOK.TabIndex = 97
        Me.comOK.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.comOK, "Press OK and ValteLix will setup" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " conditions to ensure that the selected" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "optics combination will appear as" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "a solution in the main program")
        '
        'lstResCurrSys
        '
        Me.lstResCurrSys.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstResCurrSys.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstResCurrSys.FormattingEnabled = True
        Me.lstResCurrSys.Location = New System.Drawing.Point(265, 360)
        Me.lstResCurrSys.Name = "lstResCurrSys"
        Me.lstResCurrSys.Size = New System.Drawing.Size(196, 106)
        Me.lstResCurrSys.TabIndex = 100
        Me.ToolTip1.SetToolTip(Me.lstResCurrSys, "List of possible systems within current limits [ignoring camera adapter]")
        '
        'chkAfocalMaxNosMivanex
        '
        Me.chkAfocalMaxNosMivanex.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAfocalMaxNosMivanex.AutoSize = True
        Me.chkAfocalMaxNosMivanex.BackColor = System.Drawing.Color.Transparent
        Me.chkAfocalMaxNosMivanex.Location = New System.Drawing.Point(374, 325)
        Me.chkAfocalMaxNosMivanex.Name = "chkAfocalMaxNosMivanex"
        Me.chkAfocalMaxNosMivanex.Size = New System.Drawing.Size(87, 30)
        Me.chkAfocalMaxNosMivanex.TabIndex = 101
        Me.chkAfocalMaxNosMivanex.Text = "Optems only " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "are limited"
        Me.ToolTip1.SetToolTip(Me.chkAfocalMaxNosMivanex, "Applies maximum number limit to Optems only. mag.x are unlimited.")
        Me.chkAfocalMaxNosMivanex.UseVisualStyleBackColor = False
        '
        'cmbMivanexSensorSizeScaling
        '
        Me.cmbMivanexSensorSizeScaling.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbMivanexSensorSizeScaling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMivanexSensorSizeScaling.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMivanexSensorSizeScaling.FormattingEnabled = True
        Me.cmbMivanexSensorSizeScaling.Items.AddRange(New Object() {"5%", "10%", "15% [default]", "20%", "25%", "30%", "35%", "40%", "45%", "50%"})
        Me.cmbMivanexSensorSizeScaling.Location = New System.Drawing.Point(131, 441)
        Me.cmbMivanexSensorSizeScaling.Name = "cmbMivanexSensorSizeScaling"
        Me.cmbMivanexSensorSizeScaling.Size = New System.Drawing.Size(95, 22)
        Me.cmbMivanexSensorSizeScaling.TabIndex = 102
        Me.ToolTip1.SetToolTip(Me.cmbMivanexSensorSizeScaling, "scaling factor for design image size")
        '
        'picFWDvMag
        '
        Me.picFWDvMag.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picFWDvMag.BackColor = System.Drawing.Color.White
        Me.picFWDvMag.Location = New System.Drawing.Point(10, 41)
        Me.picFWDvMag.Name = "picFWDvMag"
        Me.picFWDvMag.Size = New System.Drawing.Size(453, 257)
        Me.picFWDvMag.TabIndex = 87
        Me.picFWDvMag.TabStop = False
        '
        'lblCaption2
        '
        Me.lblCaption2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCaption2.BackColor = System.Drawing.Color.Transparent
        Me.lblCaption2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaption2.ForeColor = System.Drawing.Color.Silver
        Me.lblCaption2.Location = New System.Drawing.Point(254, 10)
        Me.lblCaption2.Name = "lblCaption2"
        Me.lblCaption2.Size = New System.Drawing.Size(194, 34)
        Me.lblCaption2.TabIndex = 83
        Me.lblCaption2.Text = "Press OK to save options for afocal search constraints"
        '
        'pctLogoMagX
        '
        Me.pctLogoMagX.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pctLogoMagX.BackgroundImage = CType(resources.GetObject("pctLogoMagX.BackgroundImage"), System.Drawing.Image)
        Me.pctLogoMagX.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pctLogoMagX.Location = New System.Drawing.Point(15, 6)
        Me.pctLogoMagX.Name = "pctLogoMagX"
        Me.pctLogoMagX.Size = New System.Drawing.Size(99, 27)
        Me.pctLogoMagX.TabIndex = 82
        Me.pctLogoMagX.TabStop = False
        '
        'pctLogoMivanexFusion
        '
        Me.pctLogoMivanexFusion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pctLogoMivanexFusion.BackgroundImage = CType(resources.GetObject("pctLogoMivanexFusion.BackgroundImage"), System.Drawing.Image)
        Me.pctLogoMivanexFusion.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pctLogoMivanexFusion.Location = New System.Drawing.Point(15, 34)
        Me.pctLogoMivanexFusion.Name = "pctLogoMivanexFusion"
        Me.pctLogoMivanexFusion.Size = New System.Drawing.Size(99, 40)
        Me.pctLogoMivanexFusion.TabIndex = 84
        Me.pctLogoMivanexFusion.TabStop = False
        '
        'lblDesc
        '
        Me.lblDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDesc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.Location = New System.Drawing.Point(10, 5)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(451, 33)
        Me.lblDesc.TabIndex = 86
        Me.lblDesc.Text = "If conditions are right, there can be many Mivanex and mag.X solutions.  In this di" & _
            "alog you can limit the number of solutions:"
        '
        'lblLimMaxNos
        '
        Me.lblLimMaxNos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLimMaxNos.BackColor = System.Drawing.Color.Transparent
        Me.lblLimMaxNos.Location = New System.Drawing.Point(265, 313)
        Me.lblLimMaxNos.Name = "lblLimMaxNos"
        Me.lblLimMaxNos.Size = New System.Drawing.Size(160, 13)
        Me.lblLimMaxNos.TabIndex = 88
        Me.lblLimMaxNos.Text = "Max mag.x/Mivanex solutions:"
        '
        'lblLimMagPercent
        '
        Me.lblLimMagPercent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLimMagPercent.Location = New System.Drawing.Point(131, 313)
        Me.lblLimMagPercent.Name = "lblLimMagPercent"
        Me.lblLimMagPercent.Size = New System.Drawing.Size(105, 13)
        Me.lblLimMagPercent.TabIndex = 90
        Me.lblLimMagPercent.Text = "Magnification limit:"
        '
        'lblLimFWDmin
        '
        Me.lblLimFWDmin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLimFWDmin.AutoSize = True
        Me.lblLimFWDmin.Location = New System.Drawing.Point(12, 371)
        Me.lblLimFWDmin.Name = "lblLimFWDmin"
        Me.lblLimFWDmin.Size = New System.Drawing.Size(83, 13)
        Me.lblLimFWDmin.TabIndex = 92
        Me.lblLimFWDmin.Text = "FWD lower limit:"
        '
        'lblLimFWDmax
        '
        Me.lblLimFWDmax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLimFWDmax.AutoSize = True
        Me.lblLimFWDmax.Location = New System.Drawing.Point(12, 425)
        Me.lblLimFWDmax.Name = "lblLimFWDmax"
        Me.lblLimFWDmax.Size = New System.Drawing.Size(85, 13)
        Me.lblLimFWDmax.TabIndex = 94
        Me.lblLimFWDmax.Text = "FWD upper limit:"
        '
        'lblLimFWDType
        '
        Me.lblLimFWDType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLimFWDType.AutoSize = True
        Me.lblLimFWDType.Location = New System.Drawing.Point(12, 313)
        Me.lblLimFWDType.Name = "lblLimFWDType"
        Me.lblLimFWDType.Size = New System.Drawing.Size(92, 13)
        Me.lblLimFWDType.TabIndex = 96
        Me.lblLimFWDType.Text = "FWD limit options:"
        '
        'comCancel
        '
        Me.comCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comCancel.Location = New System.Drawing.Point(371, 47)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Size = New System.Drawing.Size(95, 27)
        Me.comCancel.TabIndex = 98
        Me.comCancel.Text = "&Cancel"
        '
        'lblResCurrLimits
        '
        Me.lblResCurrLimits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblResCurrLimits.BackColor = System.Drawing.Color.White
        Me.lblResCurrLimits.Location = New System.Drawing.Point(113, 360)
        Me.lblResCurrLimits.Name = "lblResCurrLimits"
        Me.lblResCurrLimits.Size = New System.Drawing.Size(146, 50)
        Me.lblResCurrLimits.TabIndex = 99
        Me.lblResCurrLimits.Text = "Current Limits" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FWD: 32 - 150mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mag: 4x - 6x"
        Me.lblResCurrLimits.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMivanexSensorSizeScaling
        '
        Me.lblMivanexSensorSizeScaling.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMivanexSensorSizeScaling.AutoSize = True
        Me.lblMivanexSensorSizeScaling.Location = New System.Drawing.Point(131, 425)
        Me.lblMivanexSensorSizeScaling.Name = "lblMivanexSensorSizeScaling"
        Me.lblMivanexSensorSizeScaling.Size = New System.Drawing.Size(129, 13)
        Me.lblMivanexSensorSizeScaling.TabIndex = 103
        Me.lblMivanexSensorSizeScaling.Text = "Mivanex image size scaling:"
        '
        'pnlFooter
        '
        Me.pnlFooter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFooter.BackColor = System.Drawing.SystemColors.Control
        Me.pnlFooter.Controls.Add(Me.pctLogoMagX)
        Me.pnlFooter.Controls.Add(Me.pctLogoMivanexFusion)
        Me.pnlFooter.Controls.Add(Me.comOK)
        Me.pnlFooter.Controls.Add(Me.comCancel)
        Me.pnlFooter.Controls.Add(Me.lblCaption2)
        Me.pnlFooter.Location = New System.Drawing.Point(-1, 481)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(474, 84)
        Me.pnlFooter.TabIndex = 104
        '
        'frmAfocalLimits
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(473, 560)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.lblMivanexSensorSizeScaling)
        Me.Controls.Add(Me.cmbMivanexSensorSizeScaling)
        Me.Controls.Add(Me.chkAfocalMaxNosMivanex)
        Me.Controls.Add(Me.lstResCurrSys)
        Me.Controls.Add(Me.lblResCurrLimits)
        Me.Controls.Add(Me.lblLimFWDType)
        Me.Controls.Add(Me.cmbLimFWDType)
        Me.Controls.Add(Me.lblLimFWDmax)
        Me.Controls.Add(Me.cmbLimFWDMax)
        Me.Controls.Add(Me.lblLimFWDmin)
        Me.Controls.Add(Me.cmbLimFWDMin)
        Me.Controls.Add(Me.lblLimMagPercent)
        Me.Controls.Add(Me.cmbLimMagPercent)
        Me.Controls.Add(Me.lblLimMaxNos)
        Me.Controls.Add(Me.picFWDvMag)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.cmbAfocalMaxNos)
        Me.hlpProv.SetHelpKeyword(Me, "magxOptemslimitingsolutionnumber.htm")
        Me.hlpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(485, 590)
        Me.Name = "frmAfocalLimits"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "AfocalLimit"
        Me.Text = "Limits on mag.X/Mivanex solutions"
        CType(Me.picFWDvMag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctLogoMagX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctLogoMivanexFusion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFooter.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblCaption2 As System.Windows.Forms.Label
    Friend WithEvents pctLogoMagX As System.Windows.Forms.PictureBox
    Friend WithEvents pctLogoMivanexFusion As System.Windows.Forms.PictureBox
    Friend WithEvents cmbAfocalMaxNos As System.Windows.Forms.ComboBox
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents picFWDvMag As System.Windows.Forms.PictureBox
    Friend WithEvents lblLimMaxNos As System.Windows.Forms.Label
    Friend WithEvents lblLimMagPercent As System.Windows.Forms.Label
    Friend WithEvents cmbLimMagPercent As System.Windows.Forms.ComboBox
    Friend WithEvents lblLimFWDmin As System.Windows.Forms.Label
    Friend WithEvents cmbLimFWDMin As System.Windows.Forms.ComboBox
    Friend WithEvents lblLimFWDmax As System.Windows.Forms.Label
    Friend WithEvents cmbLimFWDMax As System.Windows.Forms.ComboBox
    Friend WithEvents lblLimFWDType As System.Windows.Forms.Label
    Friend WithEvents cmbLimFWDType As System.Windows.Forms.ComboBox
    Friend WithEvents comCancel As System.Windows.Forms.Button
    Friend WithEvents comOK As System.Windows.Forms.Button
    Friend WithEvents lblResCurrLimits As System.Windows.Forms.Label
    Friend WithEvents lstResCurrSys As System.Windows.Forms.ListBox
    Friend WithEvents chkAfocalMaxNosMivanex As System.Windows.Forms.CheckBox
    Friend WithEvents lblMivanexSensorSizeScaling As System.Windows.Forms.Label
    Friend WithEvents cmbMivanexSensorSizeScaling As System.Windows.Forms.ComboBox
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
End Class
