<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLenses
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
        Dim DataGridViewCellStyleLenses As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tlbTools = New System.Windows.Forms.ToolStrip
        Me.tlbLblLensFamily = New System.Windows.Forms.ToolStripLabel
        Me.tlbCmbLensFamily = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbLblLensTypesStd = New System.Windows.Forms.ToolStripLabel
        Me.tlbCmbLensTypesStd = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbbuClose = New System.Windows.Forms.ToolStripButton
        Me.grdLensesNET = New System.Windows.Forms.DataGridView
        Me.tlbTools.SuspendLayout()
        CType(Me.grdLensesNET, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlbTools
        '
        Me.tlbTools.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.tlbTools.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlbTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbLblLensFamily, Me.tlbCmbLensFamily, Me.ToolStripSeparator1, Me.tlbLblLensTypesStd, Me.tlbCmbLensTypesStd, Me.ToolStripSeparator2, Me.tlbbuClose})
        Me.tlbTools.Location = New System.Drawing.Point(0, 0)
        Me.tlbTools.Name = "tlbTools"
        Me.tlbTools.Size = New System.Drawing.Size(900, 28)
        Me.tlbTools.TabIndex = 0
        '
        'tlbLblLensFamily
        '
        Me.tlbLblLensFamily.Name = "tlbLblLensFamily"
        Me.tlbLblLensFamily.Text = "Family:"
        '
        'tlbCmbLensFamily
        '
        Me.tlbCmbLensFamily.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The list position is the Lenses.LensDisplayType value.
        Me.tlbCmbLensFamily.Items.AddRange(New Object() {"All lenses", "Standard lenses", "mag.x", "Mivanex"})
        Me.tlbCmbLensFamily.Name = "tlbCmbLensFamily"
        Me.tlbCmbLensFamily.Size = New System.Drawing.Size(130, 28)
        Me.tlbCmbLensFamily.ToolTipText = "Show the lenses of one family"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'tlbLblLensTypesStd
        '
        Me.tlbLblLensTypesStd.Name = "tlbLblLensTypesStd"
        Me.tlbLblLensTypesStd.Text = "Type:"
        '
        'tlbCmbLensTypesStd
        '
        Me.tlbCmbLensTypesStd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tlbCmbLensTypesStd.Name = "tlbCmbLensTypesStd"
        Me.tlbCmbLensTypesStd.Size = New System.Drawing.Size(130, 28)
        Me.tlbCmbLensTypesStd.ToolTipText = "Show one type of standard lens"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'tlbbuClose
        '
        Me.tlbbuClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tlbbuClose.Name = "tlbbuClose"
        Me.tlbbuClose.Text = "&Close"
        '
        'grdLensesNET
        '
        DataGridViewCellStyleLenses.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.grdLensesNET.AlternatingRowsDefaultCellStyle = DataGridViewCellStyleLenses
        Me.grdLensesNET.AllowUserToAddRows = False
        Me.grdLensesNET.AllowUserToDeleteRows = False
        Me.grdLensesNET.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdLensesNET.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdLensesNET.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdLensesNET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdLensesNET.Location = New System.Drawing.Point(0, 28)
        Me.grdLensesNET.Name = "grdLensesNET"
        Me.grdLensesNET.ReadOnly = True
        Me.grdLensesNET.Size = New System.Drawing.Size(900, 472)
        Me.grdLensesNET.TabIndex = 1
        '
        'frmLenses
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 500)
        Me.Controls.Add(Me.grdLensesNET)
        Me.Controls.Add(Me.tlbTools)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 300)
        Me.Name = "frmLenses"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ValteLix: Lens List"
        Me.tlbTools.ResumeLayout(False)
        Me.tlbTools.PerformLayout()
        CType(Me.grdLensesNET, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlbTools As System.Windows.Forms.ToolStrip
    Friend WithEvents tlbLblLensFamily As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlbCmbLensFamily As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbLblLensTypesStd As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlbCmbLensTypesStd As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbbuClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents grdLensesNET As System.Windows.Forms.DataGridView
End Class
