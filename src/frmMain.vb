#Region "Imported Namespaces"
Imports System.Windows.Forms.FolderBrowserDialog
Imports System.Windows.Forms.PrintDialog
Imports System.Drawing.Printing

#End Region

#Region "frmMain"


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	''' <summary>
	''' DebuggerNonUserCode makes the debugger step over this constructor and, by default, not stop
	''' inside it.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		' MyBase.New must stay first. Field initializers such as mcCMD, mcFileMenu, mcPrinter and
		' the flags set to False run right after it and before InitializeComponent, so none of
		' them can read a designer control.
		MyBase.New()
		InitializeComponent()
	End Sub

	''' <summary>
	''' Dispose can run more than once, so each step here must tolerate repeat calls.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is False when called from the finalizer. Other managed objects may already be
		' finalized then, so the component container is released only on an explicit Dispose.
		If Disposing Then
			' components is created only when the designer adds a component that needs a
			' container, so it can be Nothing here.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' This runs on both paths so the base form always releases its window handle, even when
		' components was Nothing.
		MyBase.Dispose(Disposing)
	End Sub

		'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' This and the dialogs below are Public rather than Friend, so code outside the assembly that
	''' holds the form can reach them.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public dlgFileOpen As System.Windows.Forms.OpenFileDialog
    Public dlgFileSave As System.Windows.Forms.SaveFileDialog
    Public cmdFontDialog As System.Windows.Forms.FontDialog
    Public cmdFilePrintColor As System.Windows.Forms.ColorDialog
    Public dlgPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents tabSetupNET As System.Windows.Forms.TabControl
    Friend WithEvents tabSetupPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tabSetupPage2 As System.Windows.Forms.TabPage
    Friend WithEvents tabDrgsNet As System.Windows.Forms.TabControl
    Friend WithEvents tabDrgPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tabDrgPage2 As System.Windows.Forms.TabPage
    Friend WithEvents tabDrgPage3 As System.Windows.Forms.TabPage
    Friend WithEvents picSchematic As System.Windows.Forms.PictureBox
    Friend WithEvents fraDataOne As System.Windows.Forms.Panel
    Friend WithEvents lblDataOne As System.Windows.Forms.Label
    Friend WithEvents picPartsDrg As System.Windows.Forms.PictureBox
    Friend WithEvents fraNotes As System.Windows.Forms.Panel
    Friend WithEvents txtProjNotes As System.Windows.Forms.TextBox
    Friend WithEvents tlbTools As System.Windows.Forms.ToolStrip
    Friend WithEvents tlbbuPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbbuUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbbuRecall As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbbuOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbbuSaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbbuViewPDF As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbbuViewLenses As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsSep6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbbuAbout As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbbuHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsSep7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbbuEnd As System.Windows.Forms.ToolStripButton
    Friend WithEvents grdCostsNET As System.Windows.Forms.DataGridView
    Friend WithEvents hscrPartsDrg As System.Windows.Forms.HScrollBar
    Friend WithEvents _lblSpec_0 As System.Windows.Forms.Label
    Friend WithEvents _lblSpec_1 As System.Windows.Forms.Label
    Friend WithEvents _lblSpec_4 As System.Windows.Forms.Label
    Friend WithEvents _lblSpec_2 As System.Windows.Forms.Label
    Friend WithEvents cmbSpecImgSideCtrl54 As System.Windows.Forms.ComboBox
#End Region

#Region "ValteLix Variables"

    Private m_BitmapSch As Bitmap
    Private m_BitmapPartsDrg As Bitmap
    Private m_BitmapCBD As Bitmap

    Private m_BitmapVignetTest As Bitmap

    '--- Change so only one print page options used for all printing 
    ' - prints these names at top of page also
    Friend WithEvents m_PrintDoc As System.Drawing.Printing.PrintDocument

#End Region

#Region "ValteLix Global Variables"

    Private mbDuringLoad As Boolean = False
    Private mbDuringGridFill As Boolean = False

    ''' <summary>
    ''' A Short selection index allows values up to 32767.
    ''' </summary>
    Private mnSelectedSys As Short

    ''' <summary>
    ''' The (3) is an upper bound, so this holds four flags, indices 0 to 3. Dim at class level
    ''' makes the field Private.
    ''' </summary>
    Dim mbShowColType(3) As Boolean                                   '- show or hide all levels in resolt grid
    Dim mbShowCostGrd As Boolean
    Private mcCMD As New CCommonDialog
    Private mcFileMenu As New CFileMenu

    Private mcPrinter As New cPrinterAPI                                  '- printer utility

    '- Currently only use everything in float form
    ' - taken from bkup vers and shown in proper unit format
    Dim msSpecCongRefVal As Single
    Dim msSpecCongRefValBkup As Single
    ''' <summary>
    ''' TrackBar.Value is an Integer, and this slider copy is a Short. Storing a value above 32767
    ''' into it raises an OverflowException.
    ''' </summary>
    Dim mnSpecCongSldVal As Short
    Dim mnSpecCongSldValBkup As Short

    ''' <summary>
    ''' In VB the bound in (1) is the upper index, so each of these arrays holds two values, at
    ''' indices 0 and 1.
    ''' </summary>
    Dim msSpecObjSizeRefVal(1) As Single
    Dim msSpecObjSizeRefValBkup(1) As Single
    ''' <summary>
    ''' The slider copies use the same index as msSpecObjSizeRefVal, 0 or 1. The 16-bit limit from
    ''' the single slider value applies to each element.
    ''' </summary>
    Dim mnSpecObjSizeSldVal(1) As Short
    Dim mnSpecObjSizeSldValBkup(1) As Short

    '- Variable tracks visibility of main user interface sections (spec, spreadsheet, etc.)
    '- all visibility tracking done here at main level
    Private mbHideSpecs As Boolean
    Private mbHideSpread As Boolean
    Private mbHideSysTab As Boolean

    '--- Globals, set during go-systems and read elsewhere
    Private mszSelectedSysCode As String = ""                   ' the literal system code selected
    Private mszSelectedSysCodeShort As String = ""      ' short code part of sys code (no;but spec doesn't have suffix;shows: 1043 in 1043CUS0)
    Private mchildFrmPreviewPDF As frmPDFPreview               ' for PDF reader of QC drgs - form


    ' Flag showing if picturebox for drgs (pre-print work) or the full pdf window is active
    Private mbShowPreview As Boolean = False                 ' app drg render into window or pdf doc for preview

    ' Simple printing variable 
    Private mnPageToPrint As Integer                            ' For multi-page printing: cycles thru pages

    ''' <summary>
    ''' The print picture is 825 wide by 275 high, a fixed 3:1 ratio. Changing one constant without
    ''' the other changes the shape of the printed area.
    ''' </summary>
    Private Const PIC_FOR_PRINT_HGT As Short = 275         ' hgt of picurebox 
    Private Const PIC_FOR_PRINT_WDTH As Short = 825

    '- 6/2/08: Video mode globals 
    Friend mnVideoState As Short = 0
    ''' <summary>
    ''' A Const with no access modifier in a class is Private. It is an Integer so it can be
    ''' compared directly with key code values.
    ''' </summary>
    Const DEMO_MODE_KEY As Integer = 113                       ' vk_f2

#End Region


End Class

#End Region
