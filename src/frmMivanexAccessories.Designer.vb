<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMivanexAccessories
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
        Me.lblCaption = New System.Windows.Forms.Label
        Me.lblOptions = New System.Windows.Forms.Label
        Me.lstOptions = New System.Windows.Forms.ListBox
        Me.butAdd = New System.Windows.Forms.Button
        Me.butRemove = New System.Windows.Forms.Button
        Me.lblCurrent = New System.Windows.Forms.Label
        Me.lstCurrent = New System.Windows.Forms.ListBox
        Me.butUp = New System.Windows.Forms.Button
        Me.butDown = New System.Windows.Forms.Button
        Me.butHand = New System.Windows.Forms.Button
        Me.butOK = New System.Windows.Forms.Button
        Me.butCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblCaption
        '
        Me.lblCaption.Location = New System.Drawing.Point(12, 9)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(586, 30)
        Me.lblCaption.TabIndex = 0
        '
        'lblOptions
        '
        Me.lblOptions.AutoSize = True
        Me.lblOptions.Location = New System.Drawing.Point(12, 45)
        Me.lblOptions.Name = "lblOptions"
        Me.lblOptions.Size = New System.Drawing.Size(113, 13)
        Me.lblOptions.TabIndex = 1
        Me.lblOptions.Text = "Accessories available"
        '
        'lstOptions
        '
        Me.lstOptions.FormattingEnabled = True
        Me.lstOptions.Location = New System.Drawing.Point(12, 63)
        Me.lstOptions.Name = "lstOptions"
        Me.lstOptions.Size = New System.Drawing.Size(210, 160)
        Me.lstOptions.TabIndex = 2
        '
        'butAdd
        '
        Me.butAdd.Location = New System.Drawing.Point(230, 90)
        Me.butAdd.Name = "butAdd"
        Me.butAdd.Size = New System.Drawing.Size(80, 23)
        Me.butAdd.TabIndex = 3
        Me.butAdd.Text = "Add >"
        Me.butAdd.UseVisualStyleBackColor = True
        '
        'butRemove
        '
        Me.butRemove.Location = New System.Drawing.Point(230, 122)
        Me.butRemove.Name = "butRemove"
        Me.butRemove.Size = New System.Drawing.Size(80, 23)
        Me.butRemove.TabIndex = 4
        Me.butRemove.Text = "< Remove"
        Me.butRemove.UseVisualStyleBackColor = True
        '
        'lblCurrent
        '
        Me.lblCurrent.AutoSize = True
        Me.lblCurrent.Location = New System.Drawing.Point(318, 45)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(139, 13)
        Me.lblCurrent.TabIndex = 5
        Me.lblCurrent.Text = "Fitted, from top to bottom"
        '
        'lstCurrent
        '
        Me.lstCurrent.FormattingEnabled = True
        Me.lstCurrent.Location = New System.Drawing.Point(318, 63)
        Me.lstCurrent.Name = "lstCurrent"
        Me.lstCurrent.Size = New System.Drawing.Size(210, 160)
        Me.lstCurrent.TabIndex = 6
        '
        'butUp
        '
        Me.butUp.Location = New System.Drawing.Point(536, 63)
        Me.butUp.Name = "butUp"
        Me.butUp.Size = New System.Drawing.Size(62, 23)
        Me.butUp.TabIndex = 7
        Me.butUp.Text = "Up"
        Me.butUp.UseVisualStyleBackColor = True
        '
        'butDown
        '
        Me.butDown.Location = New System.Drawing.Point(536, 92)
        Me.butDown.Name = "butDown"
        Me.butDown.Size = New System.Drawing.Size(62, 23)
        Me.butDown.TabIndex = 8
        Me.butDown.Text = "Down"
        Me.butDown.UseVisualStyleBackColor = True
        '
        'butHand
        '
        Me.butHand.Location = New System.Drawing.Point(536, 121)
        Me.butHand.Name = "butHand"
        Me.butHand.Size = New System.Drawing.Size(62, 23)
        Me.butHand.TabIndex = 9
        Me.butHand.Text = "Turn"
        Me.butHand.UseVisualStyleBackColor = True
        '
        'butOK
        '
        Me.butOK.Location = New System.Drawing.Point(442, 235)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(75, 23)
        Me.butOK.TabIndex = 10
        Me.butOK.Text = "OK"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Location = New System.Drawing.Point(523, 235)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 11
        Me.butCancel.Text = "Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'frmMivanexAccessories
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(610, 270)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.lblOptions)
        Me.Controls.Add(Me.lstOptions)
        Me.Controls.Add(Me.butAdd)
        Me.Controls.Add(Me.butRemove)
        Me.Controls.Add(Me.lblCurrent)
        Me.Controls.Add(Me.lstCurrent)
        Me.Controls.Add(Me.butUp)
        Me.Controls.Add(Me.butDown)
        Me.Controls.Add(Me.butHand)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMivanexAccessories"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mivanex accessories"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents lblOptions As System.Windows.Forms.Label
    Friend WithEvents lstOptions As System.Windows.Forms.ListBox
    Friend WithEvents butAdd As System.Windows.Forms.Button
    Friend WithEvents butRemove As System.Windows.Forms.Button
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents lstCurrent As System.Windows.Forms.ListBox
    Friend WithEvents butUp As System.Windows.Forms.Button
    Friend WithEvents butDown As System.Windows.Forms.Button
    Friend WithEvents butHand As System.Windows.Forms.Button
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
End Class
