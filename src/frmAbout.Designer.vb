<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.lblText1 = New System.Windows.Forms.Label()
        Me.lblText2 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lbllnk4Video = New System.Windows.Forms.LinkLabel()
        Me.lbllnk3Web = New System.Windows.Forms.LinkLabel()
        Me.lbllnk2Email = New System.Windows.Forms.LinkLabel()
        Me.lbl4Video = New System.Windows.Forms.Label()
        Me.lbl3Web = New System.Windows.Forms.Label()
        Me.lbl2Email = New System.Windows.Forms.Label()
        Me.lbl5Copyright = New System.Windows.Forms.Label()
        Me.lbllnk1Tel = New System.Windows.Forms.LinkLabel()
        Me.lbl1Tel = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(445, 346)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(76, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 1
        Me.OK_Button.Text = "OK"
        '
        'lblText1
        '
        Me.lblText1.BackColor = System.Drawing.Color.Transparent
        Me.lblText1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText1.ForeColor = System.Drawing.Color.White
        Me.lblText1.Location = New System.Drawing.Point(1, 198)
        Me.lblText1.Name = "lblText1"
        Me.lblText1.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblText1.Size = New System.Drawing.Size(284, 127)
        Me.lblText1.TabIndex = 1
        Me.lblText1.Text = "Label1"
        '
        'lblText2
        '
        Me.lblText2.BackColor = System.Drawing.Color.Transparent
        Me.lblText2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText2.ForeColor = System.Drawing.Color.Black
        Me.lblText2.Location = New System.Drawing.Point(291, 198)
        Me.lblText2.Name = "lblText2"
        Me.lblText2.Size = New System.Drawing.Size(306, 127)
        Me.lblText2.TabIndex = 2
        Me.lblText2.Text = "Label2"
        Me.lblText2.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.White
        Me.lblVersion.Location = New System.Drawing.Point(194, 116)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(145, 29)
        Me.lblVersion.TabIndex = 3
        Me.lblVersion.Text = "Label1"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCopyright
        '
        Me.lblCopyright.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.ForeColor = System.Drawing.Color.White
        Me.lblCopyright.Location = New System.Drawing.Point(236, 365)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(200, 13)
        Me.lblCopyright.TabIndex = 6
        Me.lblCopyright.Text = "Copyright © Evvovia Technologies Corp"
        Me.lblCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCopyright.Visible = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 85.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.lbllnk4Video, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lbllnk3Web, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lbllnk2Email, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lbl4Video, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lbl3Web, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lbl2Email, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lbl5Copyright, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.lbllnk1Tel, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lbl1Tel, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(280, 202)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 6
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(279, 148)
        Me.TableLayoutPanel2.TabIndex = 7
        '
        'lbllnk4Video
        '
        Me.lbllnk4Video.Location = New System.Drawing.Point(88, 84)
        Me.lbllnk4Video.Name = "lbllnk4Video"
        Me.lbllnk4Video.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.lbllnk4Video.Size = New System.Drawing.Size(188, 27)
        Me.lbllnk4Video.TabIndex = 9
        Me.lbllnk4Video.TabStop = True
        Me.lbllnk4Video.Text = "www.lensvendor.example"
        '
        'lbllnk3Web
        '
        Me.lbllnk3Web.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbllnk3Web.AutoEllipsis = True
        Me.lbllnk3Web.Location = New System.Drawing.Point(88, 44)
        Me.lbllnk3Web.Margin = New System.Windows.Forms.Padding(3, 0, 3, 10)
        Me.lbllnk3Web.Name = "lbllnk3Web"
        Me.lbllnk3Web.Size = New System.Drawing.Size(188, 30)
        Me.lbllnk3Web.TabIndex = 8
        Me.lbllnk3Web.TabStop = True
        Me.lbllnk3Web.Text = "www.me.com"
        '
        'lbllnk2Email
        '
        Me.lbllnk2Email.Location = New System.Drawing.Point(88, 17)
        Me.lbllnk2Email.Name = "lbllnk2Email"
        Me.lbllnk2Email.Size = New System.Drawing.Size(188, 27)
        Me.lbllnk2Email.TabIndex = 7
        Me.lbllnk2Email.TabStop = True
        Me.lbllnk2Email.Text = "me@my.com"
        '
        'lbl4Video
        '
        Me.lbl4Video.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl4Video.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl4Video.Location = New System.Drawing.Point(3, 84)
        Me.lbl4Video.Name = "lbl4Video"
        Me.lbl4Video.Size = New System.Drawing.Size(79, 27)
        Me.lbl4Video.TabIndex = 3
        Me.lbl4Video.Text = "Video tutorials:"
        '
        'lbl3Web
        '
        Me.lbl3Web.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl3Web.Location = New System.Drawing.Point(3, 44)
        Me.lbl3Web.Name = "lbl3Web"
        Me.lbl3Web.Size = New System.Drawing.Size(79, 27)
        Me.lbl3Web.TabIndex = 2
        Me.lbl3Web.Text = "Web:"
        '
        'lbl2Email
        '
        Me.lbl2Email.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl2Email.Location = New System.Drawing.Point(3, 17)
        Me.lbl2Email.Name = "lbl2Email"
        Me.lbl2Email.Size = New System.Drawing.Size(79, 27)
        Me.lbl2Email.TabIndex = 1
        Me.lbl2Email.Text = "Email:"
        '
        'lbl5Copyright
        '
        Me.lbl5Copyright.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.SetColumnSpan(Me.lbl5Copyright, 2)
        Me.lbl5Copyright.Location = New System.Drawing.Point(3, 111)
        Me.lbl5Copyright.Name = "lbl5Copyright"
        Me.lbl5Copyright.Size = New System.Drawing.Size(273, 27)
        Me.lbl5Copyright.TabIndex = 4
        Me.lbl5Copyright.Text = "Copyright:"
        '
        'lbllnk1Tel
        '
        Me.lbllnk1Tel.Location = New System.Drawing.Point(88, 0)
        Me.lbllnk1Tel.Name = "lbllnk1Tel"
        Me.lbllnk1Tel.Size = New System.Drawing.Size(188, 17)
        Me.lbllnk1Tel.TabIndex = 5
        Me.lbllnk1Tel.TabStop = True
        Me.lbllnk1Tel.Text = "01632 960123"
        Me.lbllnk1Tel.Visible = False
        '
        'lbl1Tel
        '
        Me.lbl1Tel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl1Tel.Location = New System.Drawing.Point(3, 0)
        Me.lbl1Tel.Name = "lbl1Tel"
        Me.lbl1Tel.Size = New System.Drawing.Size(79, 17)
        Me.lbl1Tel.TabIndex = 0
        Me.lbl1Tel.Text = "Tel: "
        Me.lbl1Tel.Visible = False
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(598, 382)
        Me.ControlBox = False
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblText2)
        Me.Controls.Add(Me.lblText1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents lblText1 As System.Windows.Forms.Label
    Friend WithEvents lblText2 As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl4Video As System.Windows.Forms.Label
    Friend WithEvents lbl3Web As System.Windows.Forms.Label
    Friend WithEvents lbl2Email As System.Windows.Forms.Label
    Friend WithEvents lbl1Tel As System.Windows.Forms.Label
    Friend WithEvents lbl5Copyright As System.Windows.Forms.Label
    Friend WithEvents lbllnk1Tel As System.Windows.Forms.LinkLabel
    Friend WithEvents lbllnk4Video As System.Windows.Forms.LinkLabel
    Friend WithEvents lbllnk3Web As System.Windows.Forms.LinkLabel
    Friend WithEvents lbllnk2Email As System.Windows.Forms.LinkLabel
End Class
