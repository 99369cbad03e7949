<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMagXSetup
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
        Me.lblLens = New System.Windows.Forms.Label()
        Me.lstLens = New System.Windows.Forms.ListBox()
        Me.lblCameraAdapter = New System.Windows.Forms.Label()
        Me.lstCameraAdapter = New System.Windows.Forms.ListBox()
        Me.comOK = New System.Windows.Forms.Button()
        Me.comCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLens
        '
        Me.lblLens.AutoSize = True
        Me.lblLens.Location = New System.Drawing.Point(12, 9)
        Me.lblLens.Name = "lblLens"
        Me.lblLens.Size = New System.Drawing.Size(163, 13)
        Me.lblLens.TabIndex = 0
        Me.lblLens.Text = "mag.x lens (objective / tube lens):"
        '
        'lstLens
        '
        Me.lstLens.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLens.FormattingEnabled = True
        Me.lstLens.IntegralHeight = False
        Me.lstLens.ItemHeight = 14
        Me.lstLens.Location = New System.Drawing.Point(12, 28)
        Me.lstLens.Name = "lstLens"
        Me.lstLens.Size = New System.Drawing.Size(660, 130)
        Me.lstLens.TabIndex = 1
        '
        'lblCameraAdapter
        '
        Me.lblCameraAdapter.AutoSize = True
        Me.lblCameraAdapter.Location = New System.Drawing.Point(12, 167)
        Me.lblCameraAdapter.Name = "lblCameraAdapter"
        Me.lblCameraAdapter.Size = New System.Drawing.Size(220, 13)
        Me.lblCameraAdapter.TabIndex = 2
        Me.lblCameraAdapter.Text = "Camera adapter (those that fit the lens):"
        '
        'lstCameraAdapter
        '
        Me.lstCameraAdapter.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCameraAdapter.FormattingEnabled = True
        Me.lstCameraAdapter.IntegralHeight = False
        Me.lstCameraAdapter.ItemHeight = 14
        Me.lstCameraAdapter.Location = New System.Drawing.Point(12, 186)
        Me.lstCameraAdapter.Name = "lstCameraAdapter"
        Me.lstCameraAdapter.Size = New System.Drawing.Size(660, 130)
        Me.lstCameraAdapter.TabIndex = 3
        '
        'comOK
        '
        Me.comOK.Enabled = False
        Me.comOK.Location = New System.Drawing.Point(516, 328)
        Me.comOK.Name = "comOK"
        Me.comOK.Size = New System.Drawing.Size(75, 27)
        Me.comOK.TabIndex = 4
        Me.comOK.Text = "&OK"
        Me.comOK.UseVisualStyleBackColor = True
        '
        'comCancel
        '
        Me.comCancel.Location = New System.Drawing.Point(597, 328)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Size = New System.Drawing.Size(75, 27)
        Me.comCancel.TabIndex = 5
        Me.comCancel.Text = "&Cancel"
        Me.comCancel.UseVisualStyleBackColor = True
        '
        'frmMagXSetup
        '
        Me.AcceptButton = Me.comOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.comCancel
        Me.ClientSize = New System.Drawing.Size(684, 367)
        Me.Controls.Add(Me.comCancel)
        Me.Controls.Add(Me.comOK)
        Me.Controls.Add(Me.lstCameraAdapter)
        Me.Controls.Add(Me.lblCameraAdapter)
        Me.Controls.Add(Me.lstLens)
        Me.Controls.Add(Me.lblLens)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMagXSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SETUP Specifications: mag.x"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLens As System.Windows.Forms.Label
    Friend WithEvents lstLens As System.Windows.Forms.ListBox
    Friend WithEvents lblCameraAdapter As System.Windows.Forms.Label
    Friend WithEvents lstCameraAdapter As System.Windows.Forms.ListBox
    Friend WithEvents comOK As System.Windows.Forms.Button
    Friend WithEvents comCancel As System.Windows.Forms.Button
End Class
