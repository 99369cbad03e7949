<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMagXConfiguration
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tlbTools = New System.Windows.Forms.ToolStrip()
        Me.tlbbuPrint = New System.Windows.Forms.ToolStripButton()
        Me.tlbbuQuote = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbbuClose = New System.Windows.Forms.ToolStripButton()
        Me.splitLeft = New System.Windows.Forms.SplitContainer()
        Me.lblGr1 = New System.Windows.Forms.Label()
        Me.lstGr1BaseUnit = New System.Windows.Forms.ListBox()
        Me.lblGr2 = New System.Windows.Forms.Label()
        Me.lstGr2LightSourceOptions = New System.Windows.Forms.ListBox()
        Me.chkGr2_0LightSource = New System.Windows.Forms.CheckBox()
        Me.chkGr2_1FiberGuide = New System.Windows.Forms.CheckBox()
        Me.chkGr2_2FiberAdapter = New System.Windows.Forms.CheckBox()
        Me.lstGr2FiberAdapters = New System.Windows.Forms.ListBox()
        Me.chkGr2_3IllumTube = New System.Windows.Forms.CheckBox()
        Me.lstGr2IllumenTube = New System.Windows.Forms.ListBox()
        Me.lblGr3 = New System.Windows.Forms.Label()
        Me.lstGr3FilterPair = New System.Windows.Forms.ListBox()
        Me.lblGr4 = New System.Windows.Forms.Label()
        Me.lstGr4MoverAct = New System.Windows.Forms.ListBox()
        Me.lstGr4MoverAuto = New System.Windows.Forms.ListBox()
        Me.lblGr5 = New System.Windows.Forms.Label()
        Me.lstGr5CAOptions = New System.Windows.Forms.ListBox()
        Me.lblGr6 = New System.Windows.Forms.Label()
        Me.chkX95 = New System.Windows.Forms.CheckBox()
        Me.lstGr6Mount = New System.Windows.Forms.ListBox()
        Me.lblGr7 = New System.Windows.Forms.Label()
        Me.chkDarkfield = New System.Windows.Forms.CheckBox()
        Me.chkDIC = New System.Windows.Forms.CheckBox()
        Me.chkPiezo = New System.Windows.Forms.CheckBox()
        Me.chkX95MountDA = New System.Windows.Forms.CheckBox()
        Me.splitRight = New System.Windows.Forms.SplitContainer()
        Me.picDrawing = New System.Windows.Forms.PictureBox()
        Me.grdCostsNet = New System.Windows.Forms.DataGridView()
        Me.tlbTools.SuspendLayout()
        Me.splitLeft.Panel1.SuspendLayout()
        Me.splitLeft.Panel2.SuspendLayout()
        Me.splitLeft.SuspendLayout()
        Me.splitRight.Panel1.SuspendLayout()
        Me.splitRight.Panel2.SuspendLayout()
        Me.splitRight.SuspendLayout()
        CType(Me.picDrawing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCostsNet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlbTools
        '
        Me.tlbTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbbuPrint, Me.tlbbuQuote, Me.ToolStripSeparator1, Me.tlbbuClose})
        Me.tlbTools.Location = New System.Drawing.Point(0, 0)
        Me.tlbTools.Name = "tlbTools"
        Me.tlbTools.Size = New System.Drawing.Size(1000, 25)
        Me.tlbTools.TabIndex = 0
        Me.tlbTools.Text = "ToolStrip1"
        '
        'tlbbuPrint
        '
        Me.tlbbuPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tlbbuPrint.Name = "tlbbuPrint"
        Me.tlbbuPrint.Size = New System.Drawing.Size(36, 22)
        Me.tlbbuPrint.Text = "Print"
        Me.tlbbuPrint.ToolTipText = "Print the selected system with its parts list"
        '
        'tlbbuQuote
        '
        Me.tlbbuQuote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tlbbuQuote.Name = "tlbbuQuote"
        Me.tlbbuQuote.Size = New System.Drawing.Size(42, 22)
        Me.tlbbuQuote.Text = "Quote"
        Me.tlbbuQuote.ToolTipText = "E-mail a request for quotation of this system"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tlbbuClose
        '
        Me.tlbbuClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tlbbuClose.Name = "tlbbuClose"
        Me.tlbbuClose.Size = New System.Drawing.Size(40, 22)
        Me.tlbbuClose.Text = "Close"
        '
        'splitLeft
        '
        Me.splitLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitLeft.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splitLeft.Location = New System.Drawing.Point(0, 25)
        Me.splitLeft.Name = "splitLeft"
        '
        'splitLeft.Panel1
        '
        Me.splitLeft.Panel1.AutoScroll = True
        Me.splitLeft.Panel1.Controls.Add(Me.chkX95MountDA)
        Me.splitLeft.Panel1.Controls.Add(Me.chkPiezo)
        Me.splitLeft.Panel1.Controls.Add(Me.chkDIC)
        Me.splitLeft.Panel1.Controls.Add(Me.chkDarkfield)
        Me.splitLeft.Panel1.Controls.Add(Me.lblGr7)
        Me.splitLeft.Panel1.Controls.Add(Me.lstGr6Mount)
        Me.splitLeft.Panel1.Controls.Add(Me.chkX95)
        Me.splitLeft.Panel1.Controls.Add(Me.lblGr6)
        Me.splitLeft.Panel1.Controls.Add(Me.lstGr5CAOptions)
        Me.splitLeft.Panel1.Controls.Add(Me.lblGr5)
        Me.splitLeft.Panel1.Controls.Add(Me.lstGr4MoverAuto)
        Me.splitLeft.Panel1.Controls.Add(Me.lstGr4MoverAct)
        Me.splitLeft.Panel1.Controls.Add(Me.lblGr4)
        Me.splitLeft.Panel1.Controls.Add(Me.lstGr3FilterPair)
        Me.splitLeft.Panel1.Controls.Add(Me.lblGr3)
        Me.splitLeft.Panel1.Controls.Add(Me.lstGr2IllumenTube)
        Me.splitLeft.Panel1.Controls.Add(Me.chkGr2_3IllumTube)
        Me.splitLeft.Panel1.Controls.Add(Me.lstGr2FiberAdapters)
        Me.splitLeft.Panel1.Controls.Add(Me.chkGr2_2FiberAdapter)
        Me.splitLeft.Panel1.Controls.Add(Me.chkGr2_1FiberGuide)
        Me.splitLeft.Panel1.Controls.Add(Me.chkGr2_0LightSource)
        Me.splitLeft.Panel1.Controls.Add(Me.lstGr2LightSourceOptions)
        Me.splitLeft.Panel1.Controls.Add(Me.lblGr2)
        Me.splitLeft.Panel1.Controls.Add(Me.lstGr1BaseUnit)
        Me.splitLeft.Panel1.Controls.Add(Me.lblGr1)
        '
        'splitLeft.Panel2
        '
        Me.splitLeft.Panel2.Controls.Add(Me.splitRight)
        Me.splitLeft.Size = New System.Drawing.Size(1000, 675)
        Me.splitLeft.SplitterDistance = 440
        Me.splitLeft.TabIndex = 1
        '
        'lblGr1
        '
        Me.lblGr1.AutoSize = True
        Me.lblGr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGr1.Location = New System.Drawing.Point(8, 6)
        Me.lblGr1.Name = "lblGr1"
        Me.lblGr1.Size = New System.Drawing.Size(150, 13)
        Me.lblGr1.TabIndex = 0
        Me.lblGr1.Text = "1   Base unit"
        '
        'lstGr1BaseUnit
        '
        Me.lstGr1BaseUnit.FormattingEnabled = True
        Me.lstGr1BaseUnit.IntegralHeight = False
        Me.lstGr1BaseUnit.Location = New System.Drawing.Point(8, 24)
        Me.lstGr1BaseUnit.Name = "lstGr1BaseUnit"
        Me.lstGr1BaseUnit.Size = New System.Drawing.Size(390, 82)
        Me.lstGr1BaseUnit.TabIndex = 1
        '
        'lblGr2
        '
        Me.lblGr2.AutoSize = True
        Me.lblGr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGr2.Location = New System.Drawing.Point(8, 112)
        Me.lblGr2.Name = "lblGr2"
        Me.lblGr2.Size = New System.Drawing.Size(150, 13)
        Me.lblGr2.TabIndex = 2
        Me.lblGr2.Text = "2   Light chain"
        '
        'lstGr2LightSourceOptions
        '
        Me.lstGr2LightSourceOptions.FormattingEnabled = True
        Me.lstGr2LightSourceOptions.IntegralHeight = False
        Me.lstGr2LightSourceOptions.Location = New System.Drawing.Point(8, 130)
        Me.lstGr2LightSourceOptions.Name = "lstGr2LightSourceOptions"
        Me.lstGr2LightSourceOptions.Size = New System.Drawing.Size(390, 30)
        Me.lstGr2LightSourceOptions.TabIndex = 3
        '
        'chkGr2_0LightSource
        '
        Me.chkGr2_0LightSource.AutoSize = True
        Me.chkGr2_0LightSource.Location = New System.Drawing.Point(8, 166)
        Me.chkGr2_0LightSource.Name = "chkGr2_0LightSource"
        Me.chkGr2_0LightSource.Size = New System.Drawing.Size(390, 17)
        Me.chkGr2_0LightSource.TabIndex = 4
        Me.chkGr2_0LightSource.Text = "Light source"
        Me.chkGr2_0LightSource.UseVisualStyleBackColor = True
        Me.chkGr2_0LightSource.Visible = False
        '
        'chkGr2_1FiberGuide
        '
        Me.chkGr2_1FiberGuide.AutoSize = True
        Me.chkGr2_1FiberGuide.Location = New System.Drawing.Point(8, 166)
        Me.chkGr2_1FiberGuide.Name = "chkGr2_1FiberGuide"
        Me.chkGr2_1FiberGuide.Size = New System.Drawing.Size(390, 17)
        Me.chkGr2_1FiberGuide.TabIndex = 5
        Me.chkGr2_1FiberGuide.Text = "Fiber guide"
        Me.chkGr2_1FiberGuide.UseVisualStyleBackColor = True
        Me.chkGr2_1FiberGuide.Visible = False
        '
        'chkGr2_2FiberAdapter
        '
        Me.chkGr2_2FiberAdapter.AutoSize = True
        Me.chkGr2_2FiberAdapter.Location = New System.Drawing.Point(8, 166)
        Me.chkGr2_2FiberAdapter.Name = "chkGr2_2FiberAdapter"
        Me.chkGr2_2FiberAdapter.Size = New System.Drawing.Size(390, 17)
        Me.chkGr2_2FiberAdapter.TabIndex = 6
        Me.chkGr2_2FiberAdapter.Text = "Fiber Adapter..."
        Me.chkGr2_2FiberAdapter.UseVisualStyleBackColor = True
        '
        'lstGr2FiberAdapters
        '
        Me.lstGr2FiberAdapters.FormattingEnabled = True
        Me.lstGr2FiberAdapters.IntegralHeight = False
        Me.lstGr2FiberAdapters.Location = New System.Drawing.Point(8, 187)
        Me.lstGr2FiberAdapters.Name = "lstGr2FiberAdapters"
        Me.lstGr2FiberAdapters.Size = New System.Drawing.Size(390, 30)
        Me.lstGr2FiberAdapters.TabIndex = 7
        '
        'chkGr2_3IllumTube
        '
        Me.chkGr2_3IllumTube.AutoSize = True
        Me.chkGr2_3IllumTube.Location = New System.Drawing.Point(8, 223)
        Me.chkGr2_3IllumTube.Name = "chkGr2_3IllumTube"
        Me.chkGr2_3IllumTube.Size = New System.Drawing.Size(390, 17)
        Me.chkGr2_3IllumTube.TabIndex = 8
        Me.chkGr2_3IllumTube.Text = "Illumination Tube..."
        Me.chkGr2_3IllumTube.UseVisualStyleBackColor = True
        '
        'lstGr2IllumenTube
        '
        Me.lstGr2IllumenTube.FormattingEnabled = True
        Me.lstGr2IllumenTube.IntegralHeight = False
        Me.lstGr2IllumenTube.Location = New System.Drawing.Point(8, 244)
        Me.lstGr2IllumenTube.Name = "lstGr2IllumenTube"
        Me.lstGr2IllumenTube.Size = New System.Drawing.Size(390, 30)
        Me.lstGr2IllumenTube.TabIndex = 9
        '
        'lblGr3
        '
        Me.lblGr3.AutoSize = True
        Me.lblGr3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGr3.Location = New System.Drawing.Point(8, 280)
        Me.lblGr3.Name = "lblGr3"
        Me.lblGr3.Size = New System.Drawing.Size(150, 13)
        Me.lblGr3.TabIndex = 10
        Me.lblGr3.Text = "3   Filters"
        '
        'lstGr3FilterPair
        '
        Me.lstGr3FilterPair.FormattingEnabled = True
        Me.lstGr3FilterPair.IntegralHeight = False
        Me.lstGr3FilterPair.Location = New System.Drawing.Point(8, 298)
        Me.lstGr3FilterPair.Name = "lstGr3FilterPair"
        Me.lstGr3FilterPair.Size = New System.Drawing.Size(390, 43)
        Me.lstGr3FilterPair.TabIndex = 11
        '
        'lblGr4
        '
        Me.lblGr4.AutoSize = True
        Me.lblGr4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGr4.Location = New System.Drawing.Point(8, 347)
        Me.lblGr4.Name = "lblGr4"
        Me.lblGr4.Size = New System.Drawing.Size(150, 13)
        Me.lblGr4.TabIndex = 12
        Me.lblGr4.Text = "4   Objective movers"
        '
        'lstGr4MoverAct
        '
        Me.lstGr4MoverAct.FormattingEnabled = True
        Me.lstGr4MoverAct.IntegralHeight = False
        Me.lstGr4MoverAct.Location = New System.Drawing.Point(8, 365)
        Me.lstGr4MoverAct.Name = "lstGr4MoverAct"
        Me.lstGr4MoverAct.Size = New System.Drawing.Size(390, 43)
        Me.lstGr4MoverAct.TabIndex = 13
        '
        'lstGr4MoverAuto
        '
        Me.lstGr4MoverAuto.FormattingEnabled = True
        Me.lstGr4MoverAuto.IntegralHeight = False
        Me.lstGr4MoverAuto.Location = New System.Drawing.Point(8, 414)
        Me.lstGr4MoverAuto.Name = "lstGr4MoverAuto"
        Me.lstGr4MoverAuto.Size = New System.Drawing.Size(390, 30)
        Me.lstGr4MoverAuto.TabIndex = 14
        '
        'lblGr5
        '
        Me.lblGr5.AutoSize = True
        Me.lblGr5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGr5.Location = New System.Drawing.Point(8, 450)
        Me.lblGr5.Name = "lblGr5"
        Me.lblGr5.Size = New System.Drawing.Size(150, 13)
        Me.lblGr5.TabIndex = 15
        Me.lblGr5.Text = "5   Camera adapter"
        '
        'lstGr5CAOptions
        '
        Me.lstGr5CAOptions.FormattingEnabled = True
        Me.lstGr5CAOptions.IntegralHeight = False
        Me.lstGr5CAOptions.Location = New System.Drawing.Point(8, 468)
        Me.lstGr5CAOptions.Name = "lstGr5CAOptions"
        Me.lstGr5CAOptions.Size = New System.Drawing.Size(390, 95)
        Me.lstGr5CAOptions.TabIndex = 16
        '
        'lblGr6
        '
        Me.lblGr6.AutoSize = True
        Me.lblGr6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGr6.Location = New System.Drawing.Point(8, 569)
        Me.lblGr6.Name = "lblGr6"
        Me.lblGr6.Size = New System.Drawing.Size(150, 13)
        Me.lblGr6.TabIndex = 17
        Me.lblGr6.Text = "6   Mount"
        '
        'chkX95
        '
        Me.chkX95.AutoSize = True
        Me.chkX95.Location = New System.Drawing.Point(8, 587)
        Me.chkX95.Name = "chkX95"
        Me.chkX95.Size = New System.Drawing.Size(390, 17)
        Me.chkX95.TabIndex = 18
        Me.chkX95.Text = "X95 Carrier"
        Me.chkX95.UseVisualStyleBackColor = True
        '
        'lstGr6Mount
        '
        Me.lstGr6Mount.FormattingEnabled = True
        Me.lstGr6Mount.IntegralHeight = False
        Me.lstGr6Mount.Location = New System.Drawing.Point(8, 608)
        Me.lstGr6Mount.Name = "lstGr6Mount"
        Me.lstGr6Mount.Size = New System.Drawing.Size(390, 43)
        Me.lstGr6Mount.TabIndex = 19
        '
        'lblGr7
        '
        Me.lblGr7.AutoSize = True
        Me.lblGr7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGr7.Location = New System.Drawing.Point(8, 657)
        Me.lblGr7.Name = "lblGr7"
        Me.lblGr7.Size = New System.Drawing.Size(150, 13)
        Me.lblGr7.TabIndex = 20
        Me.lblGr7.Text = "7   Objective accessories"
        '
        'chkDarkfield
        '
        Me.chkDarkfield.AutoSize = True
        Me.chkDarkfield.Location = New System.Drawing.Point(8, 675)
        Me.chkDarkfield.Name = "chkDarkfield"
        Me.chkDarkfield.Size = New System.Drawing.Size(390, 17)
        Me.chkDarkfield.TabIndex = 21
        Me.chkDarkfield.Text = "Darkfield"
        Me.chkDarkfield.UseVisualStyleBackColor = True
        '
        'chkDIC
        '
        Me.chkDIC.AutoSize = True
        Me.chkDIC.Location = New System.Drawing.Point(8, 696)
        Me.chkDIC.Name = "chkDIC"
        Me.chkDIC.Size = New System.Drawing.Size(390, 17)
        Me.chkDIC.TabIndex = 22
        Me.chkDIC.Text = "DIC"
        Me.chkDIC.UseVisualStyleBackColor = True
        '
        'chkPiezo
        '
        Me.chkPiezo.AutoSize = True
        Me.chkPiezo.Location = New System.Drawing.Point(8, 717)
        Me.chkPiezo.Name = "chkPiezo"
        Me.chkPiezo.Size = New System.Drawing.Size(390, 17)
        Me.chkPiezo.TabIndex = 23
        Me.chkPiezo.Text = "Piezo-Unit"
        Me.chkPiezo.UseVisualStyleBackColor = True
        Me.chkPiezo.Visible = False
        '
        'chkX95MountDA
        '
        Me.chkX95MountDA.AutoSize = True
        Me.chkX95MountDA.Location = New System.Drawing.Point(8, 717)
        Me.chkX95MountDA.Name = "chkX95MountDA"
        Me.chkX95MountDA.Size = New System.Drawing.Size(390, 17)
        Me.chkX95MountDA.TabIndex = 24
        Me.chkX95MountDA.Text = "Mount for Direct Adapter"
        Me.chkX95MountDA.UseVisualStyleBackColor = True
        Me.chkX95MountDA.Visible = False
        '
        'splitRight
        '
        Me.splitRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitRight.Location = New System.Drawing.Point(0, 0)
        Me.splitRight.Name = "splitRight"
        Me.splitRight.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitRight.Panel1
        '
        Me.splitRight.Panel1.Controls.Add(Me.picDrawing)
        '
        'splitRight.Panel2
        '
        Me.splitRight.Panel2.Controls.Add(Me.grdCostsNet)
        Me.splitRight.Size = New System.Drawing.Size(556, 675)
        Me.splitRight.SplitterDistance = 360
        Me.splitRight.TabIndex = 0
        '
        'picDrawing
        '
        Me.picDrawing.BackColor = System.Drawing.Color.White
        Me.picDrawing.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picDrawing.Location = New System.Drawing.Point(0, 0)
        Me.picDrawing.Name = "picDrawing"
        Me.picDrawing.Size = New System.Drawing.Size(556, 360)
        Me.picDrawing.TabIndex = 0
        Me.picDrawing.TabStop = False
        '
        'grdCostsNet
        '
        Me.grdCostsNet.AllowUserToAddRows = False
        Me.grdCostsNet.AllowUserToDeleteRows = False
        Me.grdCostsNet.AllowUserToResizeRows = False
        Me.grdCostsNet.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCostsNet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCostsNet.Location = New System.Drawing.Point(0, 0)
        Me.grdCostsNet.MultiSelect = False
        Me.grdCostsNet.Name = "grdCostsNet"
        Me.grdCostsNet.ReadOnly = True
        Me.grdCostsNet.RowHeadersVisible = False
        Me.grdCostsNet.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdCostsNet.Size = New System.Drawing.Size(556, 311)
        Me.grdCostsNet.TabIndex = 0
        '
        'frmMagXConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.splitLeft)
        Me.Controls.Add(Me.tlbTools)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmMagXConfiguration"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "mag.x Configurator"
        Me.tlbTools.ResumeLayout(False)
        Me.tlbTools.PerformLayout()
        Me.splitLeft.Panel1.ResumeLayout(False)
        Me.splitLeft.Panel1.PerformLayout()
        Me.splitLeft.Panel2.ResumeLayout(False)
        Me.splitLeft.ResumeLayout(False)
        Me.splitRight.Panel1.ResumeLayout(False)
        Me.splitRight.Panel2.ResumeLayout(False)
        Me.splitRight.ResumeLayout(False)
        CType(Me.picDrawing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCostsNet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlbTools As System.Windows.Forms.ToolStrip
    Friend WithEvents tlbbuPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbbuQuote As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbbuClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents splitLeft As System.Windows.Forms.SplitContainer
    Friend WithEvents lblGr1 As System.Windows.Forms.Label
    Friend WithEvents lstGr1BaseUnit As System.Windows.Forms.ListBox
    Friend WithEvents lblGr2 As System.Windows.Forms.Label
    Friend WithEvents lstGr2LightSourceOptions As System.Windows.Forms.ListBox
    Friend WithEvents chkGr2_0LightSource As System.Windows.Forms.CheckBox
    Friend WithEvents chkGr2_1FiberGuide As System.Windows.Forms.CheckBox
    Friend WithEvents chkGr2_2FiberAdapter As System.Windows.Forms.CheckBox
    Friend WithEvents lstGr2FiberAdapters As System.Windows.Forms.ListBox
    Friend WithEvents chkGr2_3IllumTube As System.Windows.Forms.CheckBox
    Friend WithEvents lstGr2IllumenTube As System.Windows.Forms.ListBox
    Friend WithEvents lblGr3 As System.Windows.Forms.Label
    Friend WithEvents lstGr3FilterPair As System.Windows.Forms.ListBox
    Friend WithEvents lblGr4 As System.Windows.Forms.Label
    Friend WithEvents lstGr4MoverAct As System.Windows.Forms.ListBox
    Friend WithEvents lstGr4MoverAuto As System.Windows.Forms.ListBox
    Friend WithEvents lblGr5 As System.Windows.Forms.Label
    Friend WithEvents lstGr5CAOptions As System.Windows.Forms.ListBox
    Friend WithEvents lblGr6 As System.Windows.Forms.Label
    Friend WithEvents chkX95 As System.Windows.Forms.CheckBox
    Friend WithEvents lstGr6Mount As System.Windows.Forms.ListBox
    Friend WithEvents lblGr7 As System.Windows.Forms.Label
    Friend WithEvents chkDarkfield As System.Windows.Forms.CheckBox
    Friend WithEvents chkDIC As System.Windows.Forms.CheckBox
    Friend WithEvents chkPiezo As System.Windows.Forms.CheckBox
    Friend WithEvents chkX95MountDA As System.Windows.Forms.CheckBox
    Friend WithEvents splitRight As System.Windows.Forms.SplitContainer
    Friend WithEvents picDrawing As System.Windows.Forms.PictureBox
    Friend WithEvents grdCostsNet As System.Windows.Forms.DataGridView
End Class
