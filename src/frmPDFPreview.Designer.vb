<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmPDFPreview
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
        Me.lblFile = New System.Windows.Forms.Label()
        Me.wbPDF = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'lblFile
        '
        Me.lblFile.AutoEllipsis = True
        Me.lblFile.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lblFile.Size = New System.Drawing.Size(584, 22)
        Me.lblFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'wbPDF
        '
        Me.wbPDF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbPDF.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbPDF.Name = "wbPDF"
        Me.wbPDF.Size = New System.Drawing.Size(584, 640)
        '
        'frmPDFPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 662)
        Me.Controls.Add(Me.wbPDF)
        Me.Controls.Add(Me.lblFile)
        Me.Name = "frmPDFPreview"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Datasheet Preview"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents wbPDF As System.Windows.Forms.WebBrowser
End Class
