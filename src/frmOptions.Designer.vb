<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.lblINIPath = New System.Windows.Forms.Label
        Me.txtINIPath = New System.Windows.Forms.TextBox
        Me.btnINIPathBrowse = New System.Windows.Forms.Button
        Me.lblModel3DPath = New System.Windows.Forms.Label
        Me.txtModel3DPath = New System.Windows.Forms.TextBox
        Me.btnModel3DPathBrowse = New System.Windows.Forms.Button
        Me.lblCameraCSVPath = New System.Windows.Forms.Label
        Me.txtCameraCSVPath = New System.Windows.Forms.TextBox
        Me.btnCameraCSVPathBrowse = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblINIPath
        '
        Me.lblINIPath.AutoSize = True
        Me.lblINIPath.Location = New System.Drawing.Point(12, 12)
        Me.lblINIPath.Name = "lblINIPath"
        Me.lblINIPath.TabIndex = 0
        Me.lblINIPath.Text = "Settings (INI) file folder:"
        '
        'txtINIPath
        '
        Me.txtINIPath.Location = New System.Drawing.Point(12, 30)
        Me.txtINIPath.Name = "txtINIPath"
        Me.txtINIPath.Size = New System.Drawing.Size(440, 20)
        Me.txtINIPath.TabIndex = 1
        '
        'btnINIPathBrowse
        '
        Me.btnINIPathBrowse.Location = New System.Drawing.Point(460, 28)
        Me.btnINIPathBrowse.Name = "btnINIPathBrowse"
        Me.btnINIPathBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnINIPathBrowse.TabIndex = 2
        Me.btnINIPathBrowse.Text = "Browse..."
        '
        'lblModel3DPath
        '
        Me.lblModel3DPath.AutoSize = True
        Me.lblModel3DPath.Location = New System.Drawing.Point(12, 62)
        Me.lblModel3DPath.Name = "lblModel3DPath"
        Me.lblModel3DPath.TabIndex = 3
        Me.lblModel3DPath.Text = "3D model download folder:"
        '
        'txtModel3DPath
        '
        Me.txtModel3DPath.Location = New System.Drawing.Point(12, 80)
        Me.txtModel3DPath.Name = "txtModel3DPath"
        Me.txtModel3DPath.Size = New System.Drawing.Size(440, 20)
        Me.txtModel3DPath.TabIndex = 4
        '
        'btnModel3DPathBrowse
        '
        Me.btnModel3DPathBrowse.Location = New System.Drawing.Point(460, 78)
        Me.btnModel3DPathBrowse.Name = "btnModel3DPathBrowse"
        Me.btnModel3DPathBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnModel3DPathBrowse.TabIndex = 5
        Me.btnModel3DPathBrowse.Text = "Browse..."
        '
        'lblCameraCSVPath
        '
        Me.lblCameraCSVPath.AutoSize = True
        Me.lblCameraCSVPath.Location = New System.Drawing.Point(12, 112)
        Me.lblCameraCSVPath.Name = "lblCameraCSVPath"
        Me.lblCameraCSVPath.TabIndex = 6
        Me.lblCameraCSVPath.Text = "Camera data (CSV) folder:"
        '
        'txtCameraCSVPath
        '
        Me.txtCameraCSVPath.Location = New System.Drawing.Point(12, 130)
        Me.txtCameraCSVPath.Name = "txtCameraCSVPath"
        Me.txtCameraCSVPath.Size = New System.Drawing.Size(440, 20)
        Me.txtCameraCSVPath.TabIndex = 7
        '
        'btnCameraCSVPathBrowse
        '
        Me.btnCameraCSVPathBrowse.Location = New System.Drawing.Point(460, 128)
        Me.btnCameraCSVPathBrowse.Name = "btnCameraCSVPathBrowse"
        Me.btnCameraCSVPathBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnCameraCSVPathBrowse.TabIndex = 8
        Me.btnCameraCSVPathBrowse.Text = "Browse..."
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(379, 170)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(460, 170)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(547, 205)
        Me.Controls.Add(Me.lblINIPath)
        Me.Controls.Add(Me.txtINIPath)
        Me.Controls.Add(Me.btnINIPathBrowse)
        Me.Controls.Add(Me.lblModel3DPath)
        Me.Controls.Add(Me.txtModel3DPath)
        Me.Controls.Add(Me.btnModel3DPathBrowse)
        Me.Controls.Add(Me.lblCameraCSVPath)
        Me.Controls.Add(Me.txtCameraCSVPath)
        Me.Controls.Add(Me.btnCameraCSVPathBrowse)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ValteLix: Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblINIPath As System.Windows.Forms.Label
    Friend WithEvents txtINIPath As System.Windows.Forms.TextBox
    Friend WithEvents btnINIPathBrowse As System.Windows.Forms.Button
    Friend WithEvents lblModel3DPath As System.Windows.Forms.Label
    Friend WithEvents txtModel3DPath As System.Windows.Forms.TextBox
    Friend WithEvents btnModel3DPathBrowse As System.Windows.Forms.Button
    Friend WithEvents lblCameraCSVPath As System.Windows.Forms.Label
    Friend WithEvents txtCameraCSVPath As System.Windows.Forms.TextBox
    Friend WithEvents btnCameraCSVPathBrowse As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
