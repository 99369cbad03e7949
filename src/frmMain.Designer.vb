Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents imlToolbar As System.Windows.Forms.ImageList
	Public WithEvents picSchematicSimple As System.Windows.Forms.PictureBox
	Public WithEvents picPartsDrgPrint As System.Windows.Forms.PictureBox
	Public WithEvents picSchematicOrig As System.Windows.Forms.PictureBox
	Public WithEvents picLogoPrint As System.Windows.Forms.PictureBox
	Public WithEvents picComp As System.Windows.Forms.PictureBox
	Public WithEvents imlComps As System.Windows.Forms.ImageList
	Public WithEvents chkResShowCols As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
	Public WithEvents fraTab As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
	Public WithEvents lbl As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblCyneTia As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblRESOpt As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblSpec As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
#End Region 
End Class
