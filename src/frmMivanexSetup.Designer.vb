<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMivanexSetup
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMivanexSetup))
        Me.hlpProv = New System.Windows.Forms.HelpProvider
        Me.lstTypeColLowerLensClass = New System.Windows.Forms.ListBox
        Me.lstTypeRowCameraTubeClass = New System.Windows.Forms.ListBox
        Me.lblCaptionTypeRow = New System.Windows.Forms.Label
        Me.lblCaptionTypeCol = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkDispB05 = New System.Windows.Forms.CheckBox
        Me.chkDispB04 = New System.Windows.Forms.CheckBox
        Me.chkDispB03 = New System.Windows.Forms.CheckBox
        Me.chkDispB02 = New System.Windows.Forms.CheckBox
        Me.chkDispB01 = New System.Windows.Forms.CheckBox
        Me.lstGridDisplayZoomType = New System.Windows.Forms.ListBox
        Me.chkDispA05 = New System.Windows.Forms.CheckBox
        Me.chkDispA01 = New System.Windows.Forms.CheckBox
        Me.chkDispA04 = New System.Windows.Forms.CheckBox
        Me.chkDispA02 = New System.Windows.Forms.CheckBox
        Me.chkDispA03 = New System.Windows.Forms.CheckBox
        Me.chkShowHideSelSys = New System.Windows.Forms.CheckBox
        Me.chkShowHideGridOptions = New System.Windows.Forms.CheckBox
        Me.chkBoxShowChart = New System.Windows.Forms.CheckBox
        Me.chkBoxShowStandardSensors = New System.Windows.Forms.CheckBox
        Me.comOK = New System.Windows.Forms.Button
        Me.pnlOptionsGen = New System.Windows.Forms.Panel
        Me.tabLayPnlBand = New System.Windows.Forms.TableLayoutPanel
        Me.lblCameraAdapter = New System.Windows.Forms.Label
        Me.lstCameraAdapter = New System.Windows.Forms.ListBox
        Me.lblCameraAdapterNote = New System.Windows.Forms.Label
        Me.lblObjSizeDim = New System.Windows.Forms.Label
        Me.lstObjSizeDim = New System.Windows.Forms.ListBox
        Me.tabSelections = New System.Windows.Forms.TabControl
        Me.tabPageLists = New System.Windows.Forms.TabPage
        Me.tabLayPnlLists = New System.Windows.Forms.TableLayoutPanel
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstCameraTubes = New System.Windows.Forms.ListBox
        Me.lstLowerLenses = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabLayPnlListsPics = New System.Windows.Forms.TableLayoutPanel
        Me.picFWDvMag = New System.Windows.Forms.PictureBox
        Me.tabLayPnlListsPicsVig = New System.Windows.Forms.TableLayoutPanel
        Me.picVignet = New System.Windows.Forms.PictureBox
        Me.tbarVignet = New System.Windows.Forms.TrackBar
        Me.tabPageChart = New System.Windows.Forms.TabPage
        Me.tabLayPnlChart = New System.Windows.Forms.TableLayoutPanel
        Me.lblChartCaption = New System.Windows.Forms.Label
        Me.pnlOptionsChart = New System.Windows.Forms.Panel
        Me.lblCaptionGridOptions = New System.Windows.Forms.Label
        Me.grdLensCombo = New System.Windows.Forms.DataGridView
        Me.col1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdSelSystem = New System.Windows.Forms.DataGridView
        Me.colSelSys0 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSelSys1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSelSys2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSelSys3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.contextMenuStripPicFWDvMag = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.picVignetAdv = New System.Windows.Forms.PictureBox
        Me.tabLayPnlFooter = New System.Windows.Forms.TableLayoutPanel
        Me.pctLogoMivanexFusion = New System.Windows.Forms.PictureBox
        Me.lblHint = New System.Windows.Forms.Label
        Me.tabLayPnlButtons = New System.Windows.Forms.TableLayoutPanel
        Me.comCancel = New System.Windows.Forms.Button
        Me.tabLayPnlListsPicsVigAdv = New System.Windows.Forms.TableLayoutPanel
        Me.tbarVignetAdv = New System.Windows.Forms.TrackBar
        Me.pnlOptionsGen.SuspendLayout()
        Me.tabLayPnlBand.SuspendLayout()
        Me.tabSelections.SuspendLayout()
        Me.tabPageLists.SuspendLayout()
        Me.tabLayPnlLists.SuspendLayout()
        Me.tabLayPnlListsPics.SuspendLayout()
        CType(Me.picFWDvMag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLayPnlListsPicsVig.SuspendLayout()
        CType(Me.picVignet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbarVignet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageChart.SuspendLayout()
        Me.tabLayPnlChart.SuspendLayout()
        Me.pnlOptionsChart.SuspendLayout()
        CType(Me.grdLensCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSelSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVignetAdv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLayPnlFooter.SuspendLayout()
        CType(Me.pctLogoMivanexFusion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLayPnlButtons.SuspendLayout()
        Me.tabLayPnlListsPicsVigAdv.SuspendLayout()
        CType(Me.tbarVignetAdv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'hlpProv
        '
        Me.hlpProv.HelpNamespace = "ValteLix.chm"
        '
        'lstTypeColLowerLensClass
        '
        Me.lstTypeColLowerLensClass.BackColor = System.Drawing.SystemColors.Window
        Me.lstTypeColLowerLensClass.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstTypeColLowerLensClass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTypeColLowerLensClass.FormattingEnabled = True
        Me.lstTypeColLowerLensClass.ItemHeight = 16
        Me.lstTypeColLowerLensClass.Items.AddRange(New Object() {"Standard lower lenses [0.4x to 4x]", "Microscope objectives [2x to 50x]"})
        Me.lstTypeColLowerLensClass.Location = New System.Drawing.Point(307, 24)
        Me.lstTypeColLowerLensClass.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lstTypeColLowerLensClass.Name = "lstTypeColLowerLensClass"
        Me.lstTypeColLowerLensClass.Size = New System.Drawing.Size(279, 32)
        Me.lstTypeColLowerLensClass.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.lstTypeColLowerLensClass, "Select lower lens [objective]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " type to display in spreads" & _
                "heet columns")
        '
        'lstTypeRowCameraTubeClass
        '
        Me.lstTypeRowCameraTubeClass.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstTypeRowCameraTubeClass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTypeRowCameraTubeClass.FormattingEnabled = True
        Me.lstTypeRowCameraTubeClass.ItemHeight = 16
        Me.lstTypeRowCameraTubeClass.Items.AddRange(New Object() {"Standard camera tubes [0.4x to 1x]", "Mini camera tubes [0.8x to 3x]"})
        Me.lstTypeRowCameraTubeClass.Location = New System.Drawing.Point(14, 24)
        Me.lstTypeRowCameraTubeClass.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lstTypeRowCameraTubeClass.Name = "lstTypeRowCameraTubeClass"
        Me.lstTypeRowCameraTubeClass.Size = New System.Drawing.Size(279, 32)
        Me.lstTypeRowCameraTubeClass.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.lstTypeRowCameraTubeClass, "Select camera tube type to display in spreadsheet rows")
        '
        'lblCaptionTypeRow
        '
        Me.lblCaptionTypeRow.AutoSize = True
        Me.lblCaptionTypeRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionTypeRow.Location = New System.Drawing.Point(14, 6)
        Me.lblCaptionTypeRow.Name = "lblCaptionTypeRow"
        Me.lblCaptionTypeRow.Size = New System.Drawing.Size(141, 16)
        Me.lblCaptionTypeRow.TabIndex = 84
        Me.lblCaptionTypeRow.Text = "Camera tube classes: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblCaptionTypeCol
        '
        Me.lblCaptionTypeCol.AutoSize = True
        Me.lblCaptionTypeCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionTypeCol.Location = New System.Drawing.Point(307, 6)
        Me.lblCaptionTypeCol.Margin = New System.Windows.Forms.Padding(2, 0, 3, 0)
        Me.lblCaptionTypeCol.Name = "lblCaptionTypeCol"
        Me.lblCaptionTypeCol.Size = New System.Drawing.Size(149, 16)
        Me.lblCaptionTypeCol.TabIndex = 85
        Me.lblCaptionTypeCol.Text = "Objective lens classes: "
        '
        'chkDispB05
        '
        Me.chkDispB05.AccessibleName = "chkDispA01"
        Me.chkDispB05.BackColor = System.Drawing.Color.Transparent
        Me.chkDispB05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispB05.Location = New System.Drawing.Point(481, 54)
        Me.chkDispB05.Name = "chkDispB05"
        Me.chkDispB05.Size = New System.Drawing.Size(98, 22)
        Me.chkDispB05.TabIndex = 99
        Me.chkDispB05.Text = "Sensor FOV"
        Me.ToolTip1.SetToolTip(Me.chkDispB05, "Show sensor FOV [in obj space] for each lens combination")
        Me.chkDispB05.UseVisualStyleBackColor = False
        '
        'chkDispB04
        '
        Me.chkDispB04.AccessibleName = "chkDispA01"
        Me.chkDispB04.BackColor = System.Drawing.Color.Transparent
        Me.chkDispB04.Location = New System.Drawing.Point(392, 53)
        Me.chkDispB04.Name = "chkDispB04"
        Me.chkDispB04.Size = New System.Drawing.Size(83, 22)
        Me.chkDispB04.TabIndex = 98
        Me.chkDispB04.Text = "DOF"
        Me.ToolTip1.SetToolTip(Me.chkDispB04, "Show depth of field for each lens combination")
        Me.chkDispB04.UseVisualStyleBackColor = False
        '
        'chkDispB03
        '
        Me.chkDispB03.AccessibleName = "chkDispA01"
        Me.chkDispB03.BackColor = System.Drawing.Color.Transparent
        Me.chkDispB03.Location = New System.Drawing.Point(303, 53)
        Me.chkDispB03.Name = "chkDispB03"
        Me.chkDispB03.Size = New System.Drawing.Size(83, 22)
        Me.chkDispB03.TabIndex = 97
        Me.chkDispB03.Text = "Mag"
        Me.ToolTip1.SetToolTip(Me.chkDispB03, "Show system magnification for each lens combination" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.chkDispB03.UseVisualStyleBackColor = False
        '
        'chkDispB02
        '
        Me.chkDispB02.AccessibleName = "chkDispA01"
        Me.chkDispB02.BackColor = System.Drawing.Color.Transparent
        Me.chkDispB02.Location = New System.Drawing.Point(214, 53)
        Me.chkDispB02.Name = "chkDispB02"
        Me.chkDispB02.Size = New System.Drawing.Size(83, 22)
        Me.chkDispB02.TabIndex = 96
        Me.chkDispB02.Text = "Res"
        Me.ToolTip1.SetToolTip(Me.chkDispB02, "Show resolution for each lens combination")
        Me.chkDispB02.UseVisualStyleBackColor = False
        '
        'chkDispB01
        '
        Me.chkDispB01.AccessibleName = ""
        Me.chkDispB01.BackColor = System.Drawing.Color.Transparent
        Me.chkDispB01.Location = New System.Drawing.Point(125, 52)
        Me.chkDispB01.Name = "chkDispB01"
        Me.chkDispB01.Size = New System.Drawing.Size(83, 24)
        Me.chkDispB01.TabIndex = 95
        Me.chkDispB01.Text = "NA"
        Me.ToolTip1.SetToolTip(Me.chkDispB01, "Show numerical aperture for each lens " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "combination")
        Me.chkDispB01.UseVisualStyleBackColor = False
        '
        'lstGridDisplayZoomType
        '
        Me.lstGridDisplayZoomType.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstGridDisplayZoomType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstGridDisplayZoomType.FormattingEnabled = True
        Me.lstGridDisplayZoomType.ItemHeight = 16
        Me.lstGridDisplayZoomType.Items.AddRange(New Object() {"Fixed", "Zoom 7:1", "Zoom 12.5:1"})
        Me.lstGridDisplayZoomType.Location = New System.Drawing.Point(14, 24)
        Me.lstGridDisplayZoomType.Name = "lstGridDisplayZoomType"
        Me.lstGridDisplayZoomType.Size = New System.Drawing.Size(86, 48)
        Me.lstGridDisplayZoomType.TabIndex = 89
        Me.ToolTip1.SetToolTip(Me.lstGridDisplayZoomType, "Select zoom configuration for spreadsheet data")
        '
        'chkDispA05
        '
        Me.chkDispA05.AccessibleName = "chkDispA01"
        Me.chkDispA05.BackColor = System.Drawing.Color.Transparent
        Me.chkDispA05.Location = New System.Drawing.Point(481, 26)
        Me.chkDispA05.Name = "chkDispA05"
        Me.chkDispA05.Size = New System.Drawing.Size(98, 22)
        Me.chkDispA05.TabIndex = 94
        Me.chkDispA05.Text = "Max Fov Coax"
        Me.ToolTip1.SetToolTip(Me.chkDispA05, "Show max FOV with coaxial illumination in column header")
        Me.chkDispA05.UseVisualStyleBackColor = False
        '
        'chkDispA01
        '
        Me.chkDispA01.AccessibleName = ""
        Me.chkDispA01.BackColor = System.Drawing.Color.Transparent
        Me.chkDispA01.Location = New System.Drawing.Point(125, 24)
        Me.chkDispA01.Name = "chkDispA01"
        Me.chkDispA01.Size = New System.Drawing.Size(83, 24)
        Me.chkDispA01.TabIndex = 90
        Me.chkDispA01.Text = "Part number"
        Me.ToolTip1.SetToolTip(Me.chkDispA01, "Show part number in row & column headers")
        Me.chkDispA01.UseVisualStyleBackColor = False
        '
        'chkDispA04
        '
        Me.chkDispA04.AccessibleName = "chkDispA01"
        Me.chkDispA04.BackColor = System.Drawing.Color.Transparent
        Me.chkDispA04.Location = New System.Drawing.Point(392, 25)
        Me.chkDispA04.Name = "chkDispA04"
        Me.chkDispA04.Size = New System.Drawing.Size(83, 22)
        Me.chkDispA04.TabIndex = 93
        Me.chkDispA04.Text = "Max FOV"
        Me.ToolTip1.SetToolTip(Me.chkDispA04, "Show maximum field of view [object] in column header")
        Me.chkDispA04.UseVisualStyleBackColor = False
        '
        'chkDispA02
        '
        Me.chkDispA02.AccessibleName = "chkDispA01"
        Me.chkDispA02.BackColor = System.Drawing.Color.Transparent
        Me.chkDispA02.Location = New System.Drawing.Point(214, 25)
        Me.chkDispA02.Name = "chkDispA02"
        Me.chkDispA02.Size = New System.Drawing.Size(83, 22)
        Me.chkDispA02.TabIndex = 91
        Me.chkDispA02.Text = "Work dist"
        Me.ToolTip1.SetToolTip(Me.chkDispA02, "Show working distance in column header")
        Me.chkDispA02.UseVisualStyleBackColor = False
        '
        'chkDispA03
        '
        Me.chkDispA03.AccessibleName = "chkDispA01"
        Me.chkDispA03.BackColor = System.Drawing.Color.Transparent
        Me.chkDispA03.Location = New System.Drawing.Point(303, 25)
        Me.chkDispA03.Name = "chkDispA03"
        Me.chkDispA03.Size = New System.Drawing.Size(83, 22)
        Me.chkDispA03.TabIndex = 92
        Me.chkDispA03.Text = "EFL"
        Me.ToolTip1.SetToolTip(Me.chkDispA03, "Show effective focal length in column & row headers")
        Me.chkDispA03.UseVisualStyleBackColor = False
        '
        'chkShowHideSelSys
        '
        Me.chkShowHideSelSys.AccessibleName = ""
        Me.chkShowHideSelSys.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowHideSelSys.BackColor = System.Drawing.Color.Transparent
        Me.chkShowHideSelSys.Location = New System.Drawing.Point(555, 2)
        Me.chkShowHideSelSys.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.chkShowHideSelSys.Name = "chkShowHideSelSys"
        Me.chkShowHideSelSys.Size = New System.Drawing.Size(242, 43)
        Me.chkShowHideSelSys.TabIndex = 1
        Me.chkShowHideSelSys.Text = "Show selected system data"
        Me.ToolTip1.SetToolTip(Me.chkShowHideSelSys, "Show/hide panel showing all data " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for selected lens combination")
        Me.chkShowHideSelSys.UseVisualStyleBackColor = False
        Me.chkShowHideSelSys.Visible = False
        '
        'chkShowHideGridOptions
        '
        Me.chkShowHideGridOptions.AccessibleName = ""
        Me.chkShowHideGridOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowHideGridOptions.BackColor = System.Drawing.Color.Transparent
        Me.chkShowHideGridOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowHideGridOptions.Location = New System.Drawing.Point(345, 2)
        Me.chkShowHideGridOptions.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.chkShowHideGridOptions.Name = "chkShowHideGridOptions"
        Me.chkShowHideGridOptions.Size = New System.Drawing.Size(200, 43)
        Me.chkShowHideGridOptions.TabIndex = 0
        Me.chkShowHideGridOptions.Text = "Show chart options"
        Me.ToolTip1.SetToolTip(Me.chkShowHideGridOptions, "Show/hide panel with spread " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sheet display options" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.chkShowHideGridOptions.UseVisualStyleBackColor = False
        '
        'chkBoxShowChart
        '
        Me.chkBoxShowChart.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkBoxShowChart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBoxShowChart.Location = New System.Drawing.Point(333, 4)
        Me.chkBoxShowChart.Name = "chkBoxShowChart"
        Me.chkBoxShowChart.Size = New System.Drawing.Size(114, 37)
        Me.chkBoxShowChart.TabIndex = 8
        Me.chkBoxShowChart.Text = "Show chart [advanced]"
        Me.ToolTip1.SetToolTip(Me.chkBoxShowChart, "Alternative to Camera tube & Lower lens lists")
        Me.chkBoxShowChart.UseVisualStyleBackColor = True
        '
        'chkBoxShowStandardSensors
        '
        Me.chkBoxShowStandardSensors.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkBoxShowStandardSensors.Location = New System.Drawing.Point(598, 3)
        Me.chkBoxShowStandardSensors.Name = "chkBoxShowStandardSensors"
        Me.chkBoxShowStandardSensors.Size = New System.Drawing.Size(106, 40)
        Me.chkBoxShowStandardSensors.TabIndex = 108
        Me.chkBoxShowStandardSensors.Text = "Standard sensors FOV's"
        Me.ToolTip1.SetToolTip(Me.chkBoxShowStandardSensors, "List Mivanex FOV values for standard sensors")
        Me.chkBoxShowStandardSensors.UseVisualStyleBackColor = True
        '
        'comOK
        '
        Me.comOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comOK.Enabled = False
        Me.comOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.comOK.Location = New System.Drawing.Point(5, 8)
        Me.comOK.Name = "comOK"
        Me.comOK.Size = New System.Drawing.Size(75, 27)
        Me.comOK.TabIndex = 23
        Me.comOK.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.comOK, "Press OK and ValteLix will setup" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "conditions to ensure that the sele" & _
                "cted" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "optics combination will appear as" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "a " & _
                "solution in the main program")
        '
        'pnlOptionsGen
        '
        Me.pnlOptionsGen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlOptionsGen.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.pnlOptionsGen.BackgroundImage = CType(resources.GetObject("pnlOptionsGen.BackgroundImage"), System.Drawing.Image)
        Me.pnlOptionsGen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pnlOptionsGen.Controls.Add(Me.lblCaptionTypeRow)
        Me.pnlOptionsGen.Controls.Add(Me.lstTypeColLowerLensClass)
        Me.pnlOptionsGen.Controls.Add(Me.lstTypeRowCameraTubeClass)
        Me.pnlOptionsGen.Controls.Add(Me.lblCaptionTypeCol)
        Me.pnlOptionsGen.Location = New System.Drawing.Point(0, 0)
        Me.pnlOptionsGen.Name = "pnlOptionsGen"
        Me.pnlOptionsGen.Padding = New System.Windows.Forms.Padding(11, 0, 0, 0)
        Me.pnlOptionsGen.Size = New System.Drawing.Size(605, 66)
        Me.pnlOptionsGen.TabIndex = 100
        '
        'tabLayPnlBand
        '
        Me.tabLayPnlBand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlBand.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.tabLayPnlBand.ColumnCount = 7
        Me.tabLayPnlBand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.tabLayPnlBand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.tabLayPnlBand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.tabLayPnlBand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tabLayPnlBand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tabLayPnlBand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.tabLayPnlBand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabLayPnlBand.Controls.Add(Me.chkBoxShowStandardSensors, 6, 0)
        Me.tabLayPnlBand.Controls.Add(Me.lblCameraAdapter, 0, 0)
        Me.tabLayPnlBand.Controls.Add(Me.lstCameraAdapter, 1, 0)
        Me.tabLayPnlBand.Controls.Add(Me.chkBoxShowChart, 3, 0)
        Me.tabLayPnlBand.Controls.Add(Me.lblCameraAdapterNote, 2, 0)
        Me.tabLayPnlBand.Controls.Add(Me.lblObjSizeDim, 4, 0)
        Me.tabLayPnlBand.Controls.Add(Me.lstObjSizeDim, 5, 0)
        Me.tabLayPnlBand.Location = New System.Drawing.Point(0, 595)
        Me.tabLayPnlBand.Name = "tabLayPnlBand"
        Me.tabLayPnlBand.RowCount = 1
        Me.tabLayPnlBand.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlBand.Size = New System.Drawing.Size(605, 46)
        Me.tabLayPnlBand.TabIndex = 103
        '
        'lblCameraAdapter
        '
        Me.lblCameraAdapter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCameraAdapter.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCameraAdapter.Location = New System.Drawing.Point(11, 0)
        Me.lblCameraAdapter.Margin = New System.Windows.Forms.Padding(11, 0, 0, 0)
        Me.lblCameraAdapter.Name = "lblCameraAdapter"
        Me.lblCameraAdapter.Size = New System.Drawing.Size(119, 46)
        Me.lblCameraAdapter.TabIndex = 4
        Me.lblCameraAdapter.Text = "Camera adapter:"
        Me.lblCameraAdapter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstCameraAdapter
        '
        Me.lstCameraAdapter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lstCameraAdapter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCameraAdapter.FormattingEnabled = True
        Me.lstCameraAdapter.ItemHeight = 16
        Me.lstCameraAdapter.Items.AddRange(New Object() {"C-Mount", "F-Mount"})
        Me.lstCameraAdapter.Location = New System.Drawing.Point(133, 5)
        Me.lstCameraAdapter.Name = "lstCameraAdapter"
        Me.lstCameraAdapter.Size = New System.Drawing.Size(64, 36)
        Me.lstCameraAdapter.TabIndex = 7
        '
        'lblCameraAdapterNote
        '
        Me.lblCameraAdapterNote.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCameraAdapterNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCameraAdapterNote.Location = New System.Drawing.Point(203, 0)
        Me.lblCameraAdapterNote.Name = "lblCameraAdapterNote"
        Me.lblCameraAdapterNote.Size = New System.Drawing.Size(124, 46)
        Me.lblCameraAdapterNote.TabIndex = 6
        Me.lblCameraAdapterNote.Text = "other camera adapters are available in the Mivanex configurator"
        Me.lblCameraAdapterNote.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblObjSizeDim
        '
        Me.lblObjSizeDim.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblObjSizeDim.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObjSizeDim.Location = New System.Drawing.Point(453, 0)
        Me.lblObjSizeDim.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblObjSizeDim.Name = "lblObjSizeDim"
        Me.lblObjSizeDim.Size = New System.Drawing.Size(77, 46)
        Me.lblObjSizeDim.TabIndex = 10
        Me.lblObjSizeDim.Text = "FOV key dimension:"
        Me.lblObjSizeDim.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstObjSizeDim
        '
        Me.lstObjSizeDim.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstObjSizeDim.FormattingEnabled = True
        Me.lstObjSizeDim.Items.AddRange(New Object() {"height", "width", "diagonal"})
        Me.lstObjSizeDim.Location = New System.Drawing.Point(533, 1)
        Me.lstObjSizeDim.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.lstObjSizeDim.Name = "lstObjSizeDim"
        Me.lstObjSizeDim.Size = New System.Drawing.Size(57, 43)
        Me.lstObjSizeDim.TabIndex = 9
        '
        'tabSelections
        '
        Me.tabSelections.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabSelections.Controls.Add(Me.tabPageLists)
        Me.tabSelections.Controls.Add(Me.tabPageChart)
        Me.tabSelections.ItemSize = New System.Drawing.Size(30, 18)
        Me.tabSelections.Location = New System.Drawing.Point(-4, 69)
        Me.tabSelections.Margin = New System.Windows.Forms.Padding(0)
        Me.tabSelections.Name = "tabSelections"
        Me.tabSelections.Padding = New System.Drawing.Point(0, 0)
        Me.tabSelections.SelectedIndex = 0
        Me.tabSelections.Size = New System.Drawing.Size(758, 339)
        Me.tabSelections.TabIndex = 105
        '
        'tabPageLists
        '
        Me.tabPageLists.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.tabPageLists.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.tabPageLists.Controls.Add(Me.tabLayPnlLists)
        Me.tabPageLists.Location = New System.Drawing.Point(4, 22)
        Me.tabPageLists.Margin = New System.Windows.Forms.Padding(0)
        Me.tabPageLists.Name = "tabPageLists"
        Me.tabPageLists.Size = New System.Drawing.Size(750, 313)
        Me.tabPageLists.TabIndex = 1
        Me.tabPageLists.Text = "Simple Lists Selection"
        Me.tabPageLists.UseVisualStyleBackColor = True
        '
        'tabLayPnlLists
        '
        Me.tabLayPnlLists.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlLists.ColumnCount = 3
        Me.tabLayPnlLists.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.tabLayPnlLists.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.tabLayPnlLists.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabLayPnlLists.Controls.Add(Me.Label2, 1, 0)
        Me.tabLayPnlLists.Controls.Add(Me.lstCameraTubes, 0, 1)
        Me.tabLayPnlLists.Controls.Add(Me.lstLowerLenses, 1, 1)
        Me.tabLayPnlLists.Controls.Add(Me.Label1, 0, 0)
        Me.tabLayPnlLists.Controls.Add(Me.tabLayPnlListsPics, 0, 2)
        Me.tabLayPnlLists.Location = New System.Drawing.Point(0, 0)
        Me.tabLayPnlLists.Margin = New System.Windows.Forms.Padding(0)
        Me.tabLayPnlLists.Name = "tabLayPnlLists"
        Me.tabLayPnlLists.RowCount = 3
        Me.tabLayPnlLists.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlLists.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlLists.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlLists.Size = New System.Drawing.Size(605, 318)
        Me.tabLayPnlLists.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(308, 5)
        Me.Label2.Margin = New System.Windows.Forms.Padding(8, 5, 3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(268, 13)
        Me.Label2.TabIndex = 86
        Me.Label2.Text = "Lower lens choices:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstCameraTubes
        '
        Me.lstCameraTubes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstCameraTubes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstCameraTubes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCameraTubes.FormattingEnabled = True
        Me.lstCameraTubes.Items.AddRange(New Object() {"CT 0.4x", "CT 0.5x", "CT 0.6x", "CT 0.8x", "CT 1.0x"})
        Me.lstCameraTubes.Location = New System.Drawing.Point(14, 24)
        Me.lstCameraTubes.Margin = New System.Windows.Forms.Padding(14, 3, 7, 5)
        Me.lstCameraTubes.Name = "lstCameraTubes"
        Me.lstCameraTubes.Size = New System.Drawing.Size(279, 130)
        Me.lstCameraTubes.TabIndex = 0
        '
        'lstLowerLenses
        '
        Me.lstLowerLenses.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLowerLenses.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstLowerLenses.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLowerLenses.FormattingEnabled = True
        Me.lstLowerLenses.Items.AddRange(New Object() {"2x M Plan Apo", "5x M Plan Apo", "10x M Plan Apo", "20x M Plan Apo", "50x M Plan Apo", "5x Hi-Res", "10x Hi-Res", "20x Hi-Res"})
        Me.lstLowerLenses.Location = New System.Drawing.Point(308, 24)
        Me.lstLowerLenses.Margin = New System.Windows.Forms.Padding(7, 3, 15, 5)
        Me.lstLowerLenses.Name = "lstLowerLenses"
        Me.lstLowerLenses.Size = New System.Drawing.Size(277, 130)
        Me.lstLowerLenses.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(13, 5, 3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(252, 13)
        Me.Label1.TabIndex = 85
        Me.Label1.Text = "Camera tube choices:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabLayPnlListsPics
        '
        Me.tabLayPnlListsPics.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlListsPics.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tabLayPnlListsPics.ColumnCount = 3
        Me.tabLayPnlLists.SetColumnSpan(Me.tabLayPnlListsPics, 3)
        Me.tabLayPnlListsPics.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tabLayPnlListsPics.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tabLayPnlListsPics.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tabLayPnlListsPics.Controls.Add(Me.picFWDvMag, 0, 0)
        Me.tabLayPnlListsPics.Controls.Add(Me.tabLayPnlListsPicsVig, 2, 0)
        Me.tabLayPnlListsPics.Location = New System.Drawing.Point(0, 162)
        Me.tabLayPnlListsPics.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.tabLayPnlListsPics.Name = "tabLayPnlListsPics"
        Me.tabLayPnlListsPics.RowCount = 2
        Me.tabLayPnlListsPics.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlListsPics.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tabLayPnlListsPics.Size = New System.Drawing.Size(605, 153)
        Me.tabLayPnlListsPics.TabIndex = 88
        '
        'picFWDvMag
        '
        Me.picFWDvMag.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picFWDvMag.BackColor = System.Drawing.Color.White
        Me.tabLayPnlListsPics.SetColumnSpan(Me.picFWDvMag, 2)
        Me.picFWDvMag.Location = New System.Drawing.Point(14, 3)
        Me.picFWDvMag.Margin = New System.Windows.Forms.Padding(14, 3, 2, 8)
        Me.picFWDvMag.Name = "picFWDvMag"
        Me.tabLayPnlListsPics.SetRowSpan(Me.picFWDvMag, 2)
        Me.picFWDvMag.Size = New System.Drawing.Size(386, 142)
        Me.picFWDvMag.TabIndex = 88
        Me.picFWDvMag.TabStop = False
        '
        'tabLayPnlListsPicsVig
        '
        Me.tabLayPnlListsPicsVig.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlListsPicsVig.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tabLayPnlListsPicsVig.BackColor = System.Drawing.Color.Transparent
        Me.tabLayPnlListsPicsVig.ColumnCount = 2
        Me.tabLayPnlListsPicsVig.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlListsPicsVig.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlListsPicsVig.Controls.Add(Me.picVignet, 0, 0)
        Me.tabLayPnlListsPicsVig.Controls.Add(Me.tbarVignet, 1, 0)
        Me.tabLayPnlListsPicsVig.Location = New System.Drawing.Point(405, 3)
        Me.tabLayPnlListsPicsVig.Margin = New System.Windows.Forms.Padding(3, 3, 19, 8)
        Me.tabLayPnlListsPicsVig.Name = "tabLayPnlListsPicsVig"
        Me.tabLayPnlListsPicsVig.RowCount = 1
        Me.tabLayPnlListsPics.SetRowSpan(Me.tabLayPnlListsPicsVig, 2)
        Me.tabLayPnlListsPicsVig.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlListsPicsVig.Size = New System.Drawing.Size(181, 142)
        Me.tabLayPnlListsPicsVig.TabIndex = 91
        '
        'picVignet
        '
        Me.picVignet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picVignet.BackColor = System.Drawing.Color.White
        Me.picVignet.Location = New System.Drawing.Point(0, 0)
        Me.picVignet.Margin = New System.Windows.Forms.Padding(0)
        Me.picVignet.Name = "picVignet"
        Me.picVignet.Size = New System.Drawing.Size(161, 142)
        Me.picVignet.TabIndex = 89
        Me.picVignet.TabStop = False
        '
        'tbarVignet
        '
        Me.tbarVignet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbarVignet.AutoSize = False
        Me.tbarVignet.BackColor = System.Drawing.Color.MintCream
        Me.tbarVignet.Location = New System.Drawing.Point(161, 0)
        Me.tbarVignet.Margin = New System.Windows.Forms.Padding(0)
        Me.tbarVignet.Maximum = 100
        Me.tbarVignet.Minimum = -100
        Me.tbarVignet.Name = "tbarVignet"
        Me.tbarVignet.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbarVignet.Size = New System.Drawing.Size(20, 142)
        Me.tbarVignet.TabIndex = 90
        Me.tbarVignet.TickFrequency = 10
        Me.tbarVignet.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'tabPageChart
        '
        Me.tabPageChart.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.tabPageChart.Controls.Add(Me.tabLayPnlChart)
        Me.tabPageChart.Controls.Add(Me.pnlOptionsChart)
        Me.tabPageChart.Controls.Add(Me.grdLensCombo)
        Me.tabPageChart.Location = New System.Drawing.Point(4, 22)
        Me.tabPageChart.Margin = New System.Windows.Forms.Padding(0)
        Me.tabPageChart.Name = "tabPageChart"
        Me.tabPageChart.Size = New System.Drawing.Size(750, 313)
        Me.tabPageChart.TabIndex = 0
        Me.tabPageChart.Text = "Advanced Chart Selection"
        Me.tabPageChart.UseVisualStyleBackColor = True
        '
        'tabLayPnlChart
        '
        Me.tabLayPnlChart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlChart.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.tabLayPnlChart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.tabLayPnlChart.ColumnCount = 4
        Me.tabLayPnlChart.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 340.0!))
        Me.tabLayPnlChart.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 210.0!))
        Me.tabLayPnlChart.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabLayPnlChart.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabLayPnlChart.Controls.Add(Me.chkShowHideGridOptions, 1, 0)
        Me.tabLayPnlChart.Controls.Add(Me.lblChartCaption, 0, 0)
        Me.tabLayPnlChart.Controls.Add(Me.chkShowHideSelSys, 3, 0)
        Me.tabLayPnlChart.Location = New System.Drawing.Point(-3, 0)
        Me.tabLayPnlChart.Name = "tabLayPnlChart"
        Me.tabLayPnlChart.RowCount = 1
        Me.tabLayPnlChart.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlChart.Size = New System.Drawing.Size(692, 47)
        Me.tabLayPnlChart.TabIndex = 106
        '
        'lblChartCaption
        '
        Me.lblChartCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.lblChartCaption.BackColor = System.Drawing.Color.Transparent
        Me.lblChartCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChartCaption.Location = New System.Drawing.Point(14, 0)
        Me.lblChartCaption.Margin = New System.Windows.Forms.Padding(11, 0, 3, 0)
        Me.lblChartCaption.Name = "lblChartCaption"
        Me.lblChartCaption.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.lblChartCaption.Size = New System.Drawing.Size(320, 47)
        Me.lblChartCaption.TabIndex = 93
        Me.lblChartCaption.Text = "Chart 1A: Fixed mag with lower lenses && mini camera tubes"
        Me.lblChartCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlOptionsChart
        '
        Me.pnlOptionsChart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlOptionsChart.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.pnlOptionsChart.Controls.Add(Me.chkDispB05)
        Me.pnlOptionsChart.Controls.Add(Me.chkDispB04)
        Me.pnlOptionsChart.Controls.Add(Me.chkDispB03)
        Me.pnlOptionsChart.Controls.Add(Me.chkDispB02)
        Me.pnlOptionsChart.Controls.Add(Me.lblCaptionGridOptions)
        Me.pnlOptionsChart.Controls.Add(Me.chkDispB01)
        Me.pnlOptionsChart.Controls.Add(Me.lstGridDisplayZoomType)
        Me.pnlOptionsChart.Controls.Add(Me.chkDispA05)
        Me.pnlOptionsChart.Controls.Add(Me.chkDispA01)
        Me.pnlOptionsChart.Controls.Add(Me.chkDispA04)
        Me.pnlOptionsChart.Controls.Add(Me.chkDispA02)
        Me.pnlOptionsChart.Controls.Add(Me.chkDispA03)
        Me.pnlOptionsChart.Location = New System.Drawing.Point(0, 47)
        Me.pnlOptionsChart.Name = "pnlOptionsChart"
        Me.pnlOptionsChart.Size = New System.Drawing.Size(685, 85)
        Me.pnlOptionsChart.TabIndex = 105
        '
        'lblCaptionGridOptions
        '
        Me.lblCaptionGridOptions.AutoSize = True
        Me.lblCaptionGridOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionGridOptions.Location = New System.Drawing.Point(12, 5)
        Me.lblCaptionGridOptions.Name = "lblCaptionGridOptions"
        Me.lblCaptionGridOptions.Size = New System.Drawing.Size(254, 16)
        Me.lblCaptionGridOptions.TabIndex = 100
        Me.lblCaptionGridOptions.Text = "Display options for spreadsheet contents:"
        '
        'grdLensCombo
        '
        Me.grdLensCombo.AllowUserToAddRows = False
        Me.grdLensCombo.AllowUserToDeleteRows = False
        Me.grdLensCombo.AllowUserToResizeColumns = False
        Me.grdLensCombo.AllowUserToResizeRows = False
        Me.grdLensCombo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdLensCombo.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdLensCombo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdLensCombo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdLensCombo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col1, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6})
        Me.grdLensCombo.Location = New System.Drawing.Point(0, 132)
        Me.grdLensCombo.MultiSelect = False
        Me.grdLensCombo.Name = "grdLensCombo"
        Me.grdLensCombo.ReadOnly = True
        Me.grdLensCombo.Size = New System.Drawing.Size(683, 159)
        Me.grdLensCombo.TabIndex = 21
        '
        'col1
        '
        Me.col1.HeaderText = "Column1"
        Me.col1.Name = "col1"
        Me.col1.ReadOnly = True
        Me.col1.Width = 50
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column2"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 50
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column3"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column4"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column5"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column6"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        '
        'Column6
        '
        Me.Column6.HeaderText = "Column7"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        '
        'grdSelSystem
        '
        Me.grdSelSystem.AllowUserToAddRows = False
        Me.grdSelSystem.AllowUserToDeleteRows = False
        Me.grdSelSystem.AllowUserToResizeColumns = False
        Me.grdSelSystem.AllowUserToResizeRows = False
        Me.grdSelSystem.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.grdSelSystem.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdSelSystem.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdSelSystem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSelSystem.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelSys0, Me.colSelSys1, Me.colSelSys2, Me.colSelSys3})
        Me.grdSelSystem.Location = New System.Drawing.Point(4, 404)
        Me.grdSelSystem.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.grdSelSystem.MultiSelect = False
        Me.grdSelSystem.Name = "grdSelSystem"
        Me.grdSelSystem.ReadOnly = True
        Me.grdSelSystem.RowHeadersVisible = False
        Me.grdSelSystem.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdSelSystem.Size = New System.Drawing.Size(586, 178)
        Me.grdSelSystem.TabIndex = 106
        '
        'colSelSys0
        '
        Me.colSelSys0.HeaderText = "SYSTEM OVERVIEW"
        Me.colSelSys0.Name = "colSelSys0"
        Me.colSelSys0.ReadOnly = True
        Me.colSelSys0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSelSys0.Width = 145
        '
        'colSelSys1
        '
        Me.colSelSys1.HeaderText = "FIXED MAG CONFIG"
        Me.colSelSys1.Name = "colSelSys1"
        Me.colSelSys1.ReadOnly = True
        Me.colSelSys1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSelSys1.Width = 145
        '
        'colSelSys2
        '
        Me.colSelSys2.HeaderText = "ZOOM 7 TO 1"
        Me.colSelSys2.Name = "colSelSys2"
        Me.colSelSys2.ReadOnly = True
        Me.colSelSys2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSelSys2.Width = 145
        '
        'colSelSys3
        '
        Me.colSelSys3.HeaderText = "ZOOM 12.5 TO 1"
        Me.colSelSys3.Name = "colSelSys3"
        Me.colSelSys3.ReadOnly = True
        Me.colSelSys3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSelSys3.Width = 144
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(183, 22)
        Me.ToolStripMenuItem1.Text = "ToolStripMenuItem1"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(183, 22)
        Me.ToolStripMenuItem2.Text = "ToolStripMenuItem2"
        '
        'contextMenuStripPicFWDvMag
        '
        Me.contextMenuStripPicFWDvMag.Name = "contextMenuStripPicFWDvMag"
        Me.contextMenuStripPicFWDvMag.Size = New System.Drawing.Size(61, 4)
        '
        'picVignetAdv
        '
        Me.picVignetAdv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picVignetAdv.BackColor = System.Drawing.Color.White
        Me.picVignetAdv.Location = New System.Drawing.Point(0, 0)
        Me.picVignetAdv.Margin = New System.Windows.Forms.Padding(0)
        Me.picVignetAdv.Name = "picVignetAdv"
        Me.picVignetAdv.Size = New System.Drawing.Size(206, 180)
        Me.picVignetAdv.TabIndex = 107
        Me.picVignetAdv.TabStop = False
        '
        'tabLayPnlFooter
        '
        Me.tabLayPnlFooter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlFooter.ColumnCount = 3
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 185.0!))
        Me.tabLayPnlFooter.Controls.Add(Me.pctLogoMivanexFusion, 0, 0)
        Me.tabLayPnlFooter.Controls.Add(Me.lblHint, 1, 0)
        Me.tabLayPnlFooter.Controls.Add(Me.tabLayPnlButtons, 2, 0)
        Me.tabLayPnlFooter.Location = New System.Drawing.Point(0, 642)
        Me.tabLayPnlFooter.Name = "tabLayPnlFooter"
        Me.tabLayPnlFooter.RowCount = 1
        Me.tabLayPnlFooter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlFooter.Size = New System.Drawing.Size(602, 50)
        Me.tabLayPnlFooter.TabIndex = 108
        '
        'pctLogoMivanexFusion
        '
        Me.pctLogoMivanexFusion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pctLogoMivanexFusion.BackgroundImage = CType(resources.GetObject("pctLogoMivanexFusion.BackgroundImage"), System.Drawing.Image)
        Me.pctLogoMivanexFusion.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pctLogoMivanexFusion.Location = New System.Drawing.Point(5, 4)
        Me.pctLogoMivanexFusion.Name = "pctLogoMivanexFusion"
        Me.pctLogoMivanexFusion.Size = New System.Drawing.Size(99, 41)
        Me.pctLogoMivanexFusion.TabIndex = 110
        Me.pctLogoMivanexFusion.TabStop = False
        '
        'lblHint
        '
        Me.lblHint.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblHint.BackColor = System.Drawing.Color.Transparent
        Me.lblHint.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHint.Location = New System.Drawing.Point(113, 12)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(301, 26)
        Me.lblHint.TabIndex = 80
        Me.lblHint.Text = "To choose an MIVANEX lower lens and camera tube" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "simply click o" & _
            "n a cell in the chart"
        Me.lblHint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabLayPnlButtons
        '
        Me.tabLayPnlButtons.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.tabLayPnlButtons.BackColor = System.Drawing.Color.Transparent
        Me.tabLayPnlButtons.ColumnCount = 2
        Me.tabLayPnlButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlButtons.Controls.Add(Me.comOK, 0, 0)
        Me.tabLayPnlButtons.Controls.Add(Me.comCancel, 1, 0)
        Me.tabLayPnlButtons.Location = New System.Drawing.Point(426, 3)
        Me.tabLayPnlButtons.Name = "tabLayPnlButtons"
        Me.tabLayPnlButtons.RowCount = 1
        Me.tabLayPnlButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlButtons.Size = New System.Drawing.Size(173, 44)
        Me.tabLayPnlButtons.TabIndex = 79
        '
        'comCancel
        '
        Me.comCancel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.comCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comCancel.Location = New System.Drawing.Point(98, 8)
        Me.comCancel.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Size = New System.Drawing.Size(75, 27)
        Me.comCancel.TabIndex = 24
        Me.comCancel.Text = "&Cancel"
        '
        'tabLayPnlListsPicsVigAdv
        '
        Me.tabLayPnlListsPicsVigAdv.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.tabLayPnlListsPicsVigAdv.BackColor = System.Drawing.Color.Transparent
        Me.tabLayPnlListsPicsVigAdv.ColumnCount = 2
        Me.tabLayPnlListsPicsVigAdv.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlListsPicsVigAdv.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlListsPicsVigAdv.Controls.Add(Me.tbarVignetAdv, 1, 0)
        Me.tabLayPnlListsPicsVigAdv.Controls.Add(Me.picVignetAdv, 0, 0)
        Me.tabLayPnlListsPicsVigAdv.Location = New System.Drawing.Point(305, 404)
        Me.tabLayPnlListsPicsVigAdv.Margin = New System.Windows.Forms.Padding(0)
        Me.tabLayPnlListsPicsVigAdv.Name = "tabLayPnlListsPicsVigAdv"
        Me.tabLayPnlListsPicsVigAdv.RowCount = 1
        Me.tabLayPnlListsPicsVigAdv.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlListsPicsVigAdv.Size = New System.Drawing.Size(226, 180)
        Me.tabLayPnlListsPicsVigAdv.TabIndex = 109
        '
        'tbarVignetAdv
        '
        Me.tbarVignetAdv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.tbarVignetAdv.AutoSize = False
        Me.tbarVignetAdv.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tbarVignetAdv.Location = New System.Drawing.Point(206, 0)
        Me.tbarVignetAdv.Margin = New System.Windows.Forms.Padding(0)
        Me.tbarVignetAdv.Maximum = 100
        Me.tbarVignetAdv.Minimum = -100
        Me.tbarVignetAdv.Name = "tbarVignetAdv"
        Me.tbarVignetAdv.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbarVignetAdv.Size = New System.Drawing.Size(20, 180)
        Me.tbarVignetAdv.TabIndex = 91
        Me.tbarVignetAdv.TickFrequency = 10
        Me.tbarVignetAdv.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'frmMivanexSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(605, 693)
        Me.Controls.Add(Me.tabLayPnlListsPicsVigAdv)
        Me.Controls.Add(Me.tabLayPnlFooter)
        Me.Controls.Add(Me.grdSelSystem)
        Me.Controls.Add(Me.tabSelections)
        Me.Controls.Add(Me.tabLayPnlBand)
        Me.Controls.Add(Me.pnlOptionsGen)
        Me.hlpProv.SetHelpKeyword(Me, "setupsimpleUI")
        Me.hlpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(615, 731)
        Me.Name = "frmMivanexSetup"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "SETUP Specifications: MIVANEX"
        Me.pnlOptionsGen.ResumeLayout(False)
        Me.pnlOptionsGen.PerformLayout()
        Me.tabLayPnlBand.ResumeLayout(False)
        Me.tabSelections.ResumeLayout(False)
        Me.tabPageLists.ResumeLayout(False)
        Me.tabLayPnlLists.ResumeLayout(False)
        Me.tabLayPnlListsPics.ResumeLayout(False)
        CType(Me.picFWDvMag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLayPnlListsPicsVig.ResumeLayout(False)
        CType(Me.picVignet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbarVignet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageChart.ResumeLayout(False)
        Me.tabLayPnlChart.ResumeLayout(False)
        Me.pnlOptionsChart.ResumeLayout(False)
        Me.pnlOptionsChart.PerformLayout()
        CType(Me.grdLensCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSelSystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVignetAdv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLayPnlFooter.ResumeLayout(False)
        CType(Me.pctLogoMivanexFusion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLayPnlButtons.ResumeLayout(False)
        Me.tabLayPnlListsPicsVigAdv.ResumeLayout(False)
        CType(Me.tbarVignetAdv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents lstTypeColLowerLensClass As System.Windows.Forms.ListBox
    Friend WithEvents lstTypeRowCameraTubeClass As System.Windows.Forms.ListBox
    Friend WithEvents lblCaptionTypeRow As System.Windows.Forms.Label
    Friend WithEvents lblCaptionTypeCol As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlOptionsGen As System.Windows.Forms.Panel
    Friend WithEvents tabLayPnlBand As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblCameraAdapter As System.Windows.Forms.Label
    Friend WithEvents lblCameraAdapterNote As System.Windows.Forms.Label
    Friend WithEvents lstCameraAdapter As System.Windows.Forms.ListBox
    Friend WithEvents tabSelections As System.Windows.Forms.TabControl
    Friend WithEvents tabPageChart As System.Windows.Forms.TabPage
    Friend WithEvents tabPageLists As System.Windows.Forms.TabPage
    Friend WithEvents grdLensCombo As System.Windows.Forms.DataGridView
    Friend WithEvents tabLayPnlLists As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lstLowerLenses As System.Windows.Forms.ListBox
    Friend WithEvents lstCameraTubes As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlOptionsChart As System.Windows.Forms.Panel
    Friend WithEvents chkDispB05 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispB04 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispB03 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispB02 As System.Windows.Forms.CheckBox
    Friend WithEvents lblCaptionGridOptions As System.Windows.Forms.Label
    Friend WithEvents chkDispB01 As System.Windows.Forms.CheckBox
    Friend WithEvents lstGridDisplayZoomType As System.Windows.Forms.ListBox
    Friend WithEvents chkDispA05 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispA01 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispA04 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispA02 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispA03 As System.Windows.Forms.CheckBox
    Friend WithEvents tabLayPnlChart As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkShowHideSelSys As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowHideGridOptions As System.Windows.Forms.CheckBox
    Friend WithEvents lblChartCaption As System.Windows.Forms.Label
    Friend WithEvents chkBoxShowChart As System.Windows.Forms.CheckBox
    Friend WithEvents grdSelSystem As System.Windows.Forms.DataGridView
    Friend WithEvents colSelSys0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSelSys1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSelSys2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSelSys3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextMenuStripPicFWDvMag As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tabLayPnlListsPics As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picFWDvMag As System.Windows.Forms.PictureBox
    Friend WithEvents picVignet As System.Windows.Forms.PictureBox
    Friend WithEvents lstObjSizeDim As System.Windows.Forms.ListBox
    Friend WithEvents lblObjSizeDim As System.Windows.Forms.Label
    Friend WithEvents col1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents picVignetAdv As System.Windows.Forms.PictureBox
    Friend WithEvents chkBoxShowStandardSensors As System.Windows.Forms.CheckBox
    Friend WithEvents tabLayPnlFooter As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabLayPnlButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comOK As System.Windows.Forms.Button
    Friend WithEvents comCancel As System.Windows.Forms.Button
    Friend WithEvents pctLogoMivanexFusion As System.Windows.Forms.PictureBox
    Friend WithEvents lblHint As System.Windows.Forms.Label
    Friend WithEvents tbarVignet As System.Windows.Forms.TrackBar
    Friend WithEvents tabLayPnlListsPicsVig As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabLayPnlListsPicsVigAdv As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tbarVignetAdv As System.Windows.Forms.TrackBar
End Class
