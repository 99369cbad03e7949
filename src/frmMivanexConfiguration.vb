' Declares the parts of a Windows Forms configuration form: its controls, its working state,
' unit-conversion constants, a constructor and disposal. The constructor runs InitializeComponent
' so the controls exist before other members use them. Dispose releases the components container
' and then the base Form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMivanexConfiguration
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with a Handles clause receive these controls' events. Friend makes
    ''' the fields reachable from any code in the same assembly.
    ''' </summary>
    Friend WithEvents chkSysMisc_X95Stand As System.Windows.Forms.CheckBox
    Friend WithEvents lblSysMiscCaption As System.Windows.Forms.Label
    Friend WithEvents tlbbuQuote As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbbuExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabOptionsSysLightRing As System.Windows.Forms.TabPage
    Friend WithEvents tabLayPnlSysLightRing As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkSysLight_UserSuppliedKitRing As System.Windows.Forms.CheckBox
    Friend WithEvents lblSysLight_NoteRing As System.Windows.Forms.Label
    Friend WithEvents lstSysLight_FormatRing As System.Windows.Forms.ListBox
    Friend WithEvents lstSysLight_FiberSourceRing As System.Windows.Forms.ListBox
    Friend WithEvents lblSysLight_StandardPartsRing As System.Windows.Forms.Label
    Friend WithEvents chkLvl4LF_TunableLensFocusModule As System.Windows.Forms.CheckBox
    Friend WithEvents lblLvl2CT_TubeClampNotes As System.Windows.Forms.Label
    Friend WithEvents tlbbuNewConfig As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmbDrgShowInSpread As System.Windows.Forms.ComboBox
    Friend WithEvents comLvl4LF_TunableLensFocusModule As System.Windows.Forms.Button
    Friend WithEvents lblSelSystemVignetBr1 As System.Windows.Forms.Label
    Friend WithEvents lblSelSystemVignetBr2 As System.Windows.Forms.Label
    Friend WithEvents lblSelSystemImageRevBr1 As System.Windows.Forms.Label
    Friend WithEvents lblSelSystemImgSizeBr1 As System.Windows.Forms.Label
    Friend WithEvents lblSelSystemImgSizeBr2 As System.Windows.Forms.Label
    Friend WithEvents lstSysLight_FormatCoax532 As System.Windows.Forms.ListBox
    Friend WithEvents grdSysLightCoax532 As System.Windows.Forms.DataGridView
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Option1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents comSysLightCoax532 As System.Windows.Forms.Button

    Private mbUpdate As Boolean = False
    Private mnState As Short = 0              ' define open
    Private mlSystem As Long
    Private m_BitmapPartsDrg As Bitmap
    ''' <summary>
    ''' This is a dynamic array with no size, so it stays Nothing until a ReDim or an assignment
    ''' gives it elements.
    ''' </summary>
    Private mt3DModels() As Models3DMultiple.Model3DInfo
    ''' <summary>
    ''' The Collection is created along with the form, so it is never Nothing; a VB Collection is
    ''' indexed from 1.
    ''' </summary>
    Private mcol3DModels As New Collection

    ' local constants that meant to improve code readability
    Private Const QUANT_1X As Integer = 1
    Private Const QUANT_2X As Integer = 2
    ''' <summary>
    ''' Multiplying grams by this gives ounces, e.g. 100 g × 0.03527399 ≈ 3.53 oz.
    ''' </summary>
    Private Const GRAM_TO_OZ As Single = 0.03527399F
    ''' <summary>
    ''' 0.0625 is 1/16, so 48 oz × 0.0625 = 3 lb; LB_TO_OZ reverses it, 3 lb × 16 = 48 oz.
    ''' </summary>
    Private Const OZ_TO_LB As Single = 0.0625
    Private Const LB_TO_OZ As Single = 16

    '10-3-13: Extract local constants for vignetting colors.
    Private Const VIGNET_WARN_COLOR_FORE As Integer = 0        ' array index
    Private Const VIGNET_WARN_COLOR_BACK As Integer = 1        ' array index

    Private Const UPDATE_GRAPHICS_ONLY As Boolean = True

    ''' <summary>
    ''' InitializeComponent must run first, since the WithEvents control fields are Nothing until it
    ''' creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form dispose even if components.Dispose throws.
        Try
            ' When disposing is False, the call comes from finalization and the managed container
            ' is not touched; components is Nothing when no component was added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
