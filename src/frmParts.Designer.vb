<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParts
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
        Dim DataGridViewCellStyleParts As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tlbTools = New System.Windows.Forms.ToolStrip
        Me.tlbLblPartTypes = New System.Windows.Forms.ToolStripLabel
        Me.tlbCmbPartTypes = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbbuViewPDF = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbbuClose = New System.Windows.Forms.ToolStripButton
        Me.grdPartsList = New System.Windows.Forms.DataGridView
        Me.tlbTools.SuspendLayout()
        CType(Me.grdPartsList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlbTools
        '
        Me.tlbTools.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.tlbTools.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlbTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbLblPartTypes, Me.tlbCmbPartTypes, Me.ToolStripSeparator1, Me.tlbbuViewPDF, Me.ToolStripSeparator2, Me.tlbbuClose})
        Me.tlbTools.Location = New System.Drawing.Point(0, 0)
        Me.tlbTools.Name = "tlbTools"
        Me.tlbTools.Size = New System.Drawing.Size(800, 28)
        Me.tlbTools.TabIndex = 0
        '
        'tlbLblPartTypes
        '
        Me.tlbLblPartTypes.Name = "tlbLblPartTypes"
        Me.tlbLblPartTypes.Text = "Type:"
        '
        'tlbCmbPartTypes
        '
        Me.tlbCmbPartTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The list position is the PartsList.PartListTypes value.
        Me.tlbCmbPartTypes.Items.AddRange(New Object() {"All accessories", "Standard", "mag.x", "Mivanex"})
        Me.tlbCmbPartTypes.Name = "tlbCmbPartTypes"
        Me.tlbCmbPartTypes.Size = New System.Drawing.Size(130, 28)
        Me.tlbCmbPartTypes.ToolTipText = "Show the accessories of one product line"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'tlbbuViewPDF
        '
        Me.tlbbuViewPDF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tlbbuViewPDF.Name = "tlbbuViewPDF"
        Me.tlbbuViewPDF.Text = "&Load PDF"
        Me.tlbbuViewPDF.ToolTipText = "Load the pdf for the current accessory"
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
        'grdPartsList
        '
        DataGridViewCellStyleParts.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.grdPartsList.AlternatingRowsDefaultCellStyle = DataGridViewCellStyleParts
        Me.grdPartsList.AllowUserToAddRows = False
        Me.grdPartsList.AllowUserToDeleteRows = False
        Me.grdPartsList.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdPartsList.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdPartsList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPartsList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPartsList.Location = New System.Drawing.Point(0, 28)
        Me.grdPartsList.Name = "grdPartsList"
        Me.grdPartsList.ReadOnly = True
        Me.grdPartsList.Size = New System.Drawing.Size(800, 422)
        Me.grdPartsList.TabIndex = 1
        '
        'frmParts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.grdPartsList)
        Me.Controls.Add(Me.tlbTools)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 300)
        Me.Name = "frmParts"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ValteLix: Accessories"
        Me.tlbTools.ResumeLayout(False)
        Me.tlbTools.PerformLayout()
        CType(Me.grdPartsList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlbTools As System.Windows.Forms.ToolStrip
    Friend WithEvents tlbLblPartTypes As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlbCmbPartTypes As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbbuViewPDF As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbbuClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents grdPartsList As System.Windows.Forms.DataGridView
End Class
