<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownload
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
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.comCancel = New System.Windows.Forms.Button()
        Me.comStart = New System.Windows.Forms.Button()
        Me.lst3DItems = New System.Windows.Forms.ListBox()
        Me.prgFilesTotal = New System.Windows.Forms.ProgressBar()
        Me.prgFileOneFrac = New System.Windows.Forms.ProgressBar()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.lblCurrDownloadResults = New System.Windows.Forms.Label()
        Me.lstProblemFiles = New System.Windows.Forms.ListBox()
        Me.lblProblemFiles = New System.Windows.Forms.Label()
        Me.lblCurrDownloadFolder = New System.Windows.Forms.Label()
        Me.butCurrFolder = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblCurrError = New System.Windows.Forms.Label()
        Me.lblPathRemote = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.comCancel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.comStart, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(203, 430)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(200, 37)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'comCancel
        '
        Me.comCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comCancel.Location = New System.Drawing.Point(113, 5)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Size = New System.Drawing.Size(73, 27)
        Me.comCancel.TabIndex = 1
        Me.comCancel.Text = "&Cancel"
        '
        'comStart
        '
        Me.comStart.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comStart.Location = New System.Drawing.Point(13, 5)
        Me.comStart.Name = "comStart"
        Me.comStart.Size = New System.Drawing.Size(73, 27)
        Me.comStart.TabIndex = 2
        Me.comStart.Text = "&Start"
        '
        'lst3DItems
        '
        Me.lst3DItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lst3DItems.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lst3DItems.FormattingEnabled = True
        Me.lst3DItems.Location = New System.Drawing.Point(24, 30)
        Me.lst3DItems.Name = "lst3DItems"
        Me.lst3DItems.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lst3DItems.Size = New System.Drawing.Size(366, 130)
        Me.lst3DItems.TabIndex = 3
        '
        'prgFilesTotal
        '
        Me.prgFilesTotal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgFilesTotal.Location = New System.Drawing.Point(24, 289)
        Me.prgFilesTotal.Name = "prgFilesTotal"
        Me.prgFilesTotal.Size = New System.Drawing.Size(366, 23)
        Me.prgFilesTotal.TabIndex = 4
        '
        'prgFileOneFrac
        '
        Me.prgFileOneFrac.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgFileOneFrac.Location = New System.Drawing.Point(24, 262)
        Me.prgFileOneFrac.Name = "prgFileOneFrac"
        Me.prgFileOneFrac.Size = New System.Drawing.Size(366, 23)
        Me.prgFileOneFrac.TabIndex = 5
        '
        'lblCaption
        '
        Me.lblCaption.AutoSize = True
        Me.lblCaption.Location = New System.Drawing.Point(21, 14)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(121, 13)
        Me.lblCaption.TabIndex = 6
        Me.lblCaption.Text = "Files ready to download:"
        '
        'lblCurrDownloadResults
        '
        Me.lblCurrDownloadResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCurrDownloadResults.BackColor = System.Drawing.Color.White
        Me.lblCurrDownloadResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrDownloadResults.Location = New System.Drawing.Point(24, 228)
        Me.lblCurrDownloadResults.Name = "lblCurrDownloadResults"
        Me.lblCurrDownloadResults.Size = New System.Drawing.Size(366, 24)
        Me.lblCurrDownloadResults.TabIndex = 7
        Me.lblCurrDownloadResults.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstProblemFiles
        '
        Me.lstProblemFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstProblemFiles.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstProblemFiles.FormattingEnabled = True
        Me.lstProblemFiles.Location = New System.Drawing.Point(25, 337)
        Me.lstProblemFiles.Name = "lstProblemFiles"
        Me.lstProblemFiles.Size = New System.Drawing.Size(365, 78)
        Me.lstProblemFiles.TabIndex = 8
        '
        'lblProblemFiles
        '
        Me.lblProblemFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProblemFiles.AutoSize = True
        Me.lblProblemFiles.Location = New System.Drawing.Point(21, 321)
        Me.lblProblemFiles.Name = "lblProblemFiles"
        Me.lblProblemFiles.Size = New System.Drawing.Size(120, 13)
        Me.lblProblemFiles.TabIndex = 9
        Me.lblProblemFiles.Text = "Files failed to download:"
        Me.lblProblemFiles.Visible = False
        '
        'lblCurrDownloadFolder
        '
        Me.lblCurrDownloadFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCurrDownloadFolder.BackColor = System.Drawing.Color.White
        Me.lblCurrDownloadFolder.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCurrDownloadFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrDownloadFolder.Location = New System.Drawing.Point(25, 196)
        Me.lblCurrDownloadFolder.Name = "lblCurrDownloadFolder"
        Me.lblCurrDownloadFolder.Size = New System.Drawing.Size(330, 24)
        Me.lblCurrDownloadFolder.TabIndex = 10
        Me.lblCurrDownloadFolder.Text = "Download folder on PC"
        '
        'butCurrFolder
        '
        Me.butCurrFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCurrFolder.Location = New System.Drawing.Point(360, 197)
        Me.butCurrFolder.Name = "butCurrFolder"
        Me.butCurrFolder.Size = New System.Drawing.Size(30, 23)
        Me.butCurrFolder.TabIndex = 0
        Me.butCurrFolder.Text = "..."
        Me.ToolTip1.SetToolTip(Me.butCurrFolder, "Change download folder")
        Me.butCurrFolder.UseVisualStyleBackColor = True
        '
        'lblCurrError
        '
        Me.lblCurrError.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrError.Location = New System.Drawing.Point(25, 426)
        Me.lblCurrError.Name = "lblCurrError"
        Me.lblCurrError.Size = New System.Drawing.Size(160, 40)
        Me.lblCurrError.TabIndex = 11
        Me.lblCurrError.Text = "error code [if any]"
        Me.lblCurrError.Visible = False
        '
        'lblPathRemote
        '
        Me.lblPathRemote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPathRemote.BackColor = System.Drawing.Color.White
        Me.lblPathRemote.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPathRemote.Location = New System.Drawing.Point(24, 163)
        Me.lblPathRemote.Name = "lblPathRemote"
        Me.lblPathRemote.Size = New System.Drawing.Size(366, 22)
        Me.lblPathRemote.TabIndex = 12
        Me.lblPathRemote.Text = "remote file path"
        Me.lblPathRemote.Visible = False
        '
        'frmDownload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(415, 479)
        Me.Controls.Add(Me.lblPathRemote)
        Me.Controls.Add(Me.lblCurrError)
        Me.Controls.Add(Me.butCurrFolder)
        Me.Controls.Add(Me.lblCurrDownloadFolder)
        Me.Controls.Add(Me.lblProblemFiles)
        Me.Controls.Add(Me.lstProblemFiles)
        Me.Controls.Add(Me.lblCurrDownloadResults)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.prgFileOneFrac)
        Me.Controls.Add(Me.prgFilesTotal)
        Me.Controls.Add(Me.lst3DItems)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDownload"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Download 3D CAD files"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comCancel As System.Windows.Forms.Button
    Friend WithEvents comStart As System.Windows.Forms.Button
    Friend WithEvents lst3DItems As System.Windows.Forms.ListBox
    Friend WithEvents prgFilesTotal As System.Windows.Forms.ProgressBar
    Friend WithEvents prgFileOneFrac As System.Windows.Forms.ProgressBar
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents lblCurrDownloadResults As System.Windows.Forms.Label
    Friend WithEvents lstProblemFiles As System.Windows.Forms.ListBox
    Friend WithEvents lblProblemFiles As System.Windows.Forms.Label
    Friend WithEvents lblCurrDownloadFolder As System.Windows.Forms.Label
    Friend WithEvents butCurrFolder As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblCurrError As System.Windows.Forms.Label
    Friend WithEvents lblPathRemote As System.Windows.Forms.Label
End Class
