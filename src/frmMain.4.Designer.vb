Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkResOptHEFLOffset As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkPDFPreview As System.Windows.Forms.CheckBox
    Friend WithEvents tlsSep3Standard As System.Windows.Forms.ToolStripSeparator
    Public WithEvents chkResLensFlag_YYY As System.Windows.Forms.CheckBox
    Public WithEvents chkResLensFlag_MivanexSWIR As System.Windows.Forms.CheckBox
    Public WithEvents chkResLensFlag_Azimuth As System.Windows.Forms.CheckBox
    Public WithEvents chkResLensFlag_Metal As System.Windows.Forms.CheckBox
    Friend WithEvents tlbbuSetupStandard As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbdropbuSetupStandard As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents toolStripMenuStandardBasic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripMenuStandardSingle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents folderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tlbbuOptions As System.Windows.Forms.ToolStripButton
    Friend WithEvents picVignetTest As System.Windows.Forms.PictureBox
    Friend WithEvents tlbdropbuHelp As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tlsSep6a As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiHelp_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHelp_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHelp_Update As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHelp_Options As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlResDOF As System.Windows.Forms.Panel

    Public WithEvents _lbl_1 As System.Windows.Forms.Label

    Friend WithEvents txtSpecCofCCustom As System.Windows.Forms.TextBox
    Friend WithEvents lblSpecCofC As System.Windows.Forms.Label
    Public WithEvents cmbResOptDoFFn As System.Windows.Forms.ComboBox
    Public WithEvents cmbSpecCofC As System.Windows.Forms.ComboBox
    Public WithEvents _lbl_2 As System.Windows.Forms.Label
    Public WithEvents _lbl_0 As System.Windows.Forms.Label
    Public WithEvents lbl_pnlResDOF As System.Windows.Forms.Label
    Friend WithEvents tlbbuViewCameras As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlSpecImgSideCtrls As System.Windows.Forms.Panel
    Friend WithEvents pnlLINOCameraBodyCust As System.Windows.Forms.Panel
    Public WithEvents txtLINOCameraBodyCustVal As System.Windows.Forms.TextBox
    Public WithEvents lbl_LINOCameraBodyCust As System.Windows.Forms.Label
    Friend WithEvents pnlSpecImgSizeCustom As System.Windows.Forms.Panel
    Public WithEvents lbl_fraSpecImgSizeCustom As System.Windows.Forms.Label
    Public WithEvents lblSpecImgSizeCustWidth_ As System.Windows.Forms.Label
    Public WithEvents lblSpecImgSizeCustHeight_ As System.Windows.Forms.Label
    Public WithEvents txtSpecImgSizeCustWidth As System.Windows.Forms.TextBox
    Public WithEvents chkSpecImgSizeLineSensor As System.Windows.Forms.CheckBox
    Public WithEvents txtSpecImgSizeCustHeight As System.Windows.Forms.TextBox
    Public WithEvents lblSpecImgSizeCustWidth As System.Windows.Forms.Label
    Public WithEvents lblSpecImgSizeCustHeight As System.Windows.Forms.Label
    Public WithEvents lstLINOCameraAdapter As System.Windows.Forms.ListBox
End Class
