Imports System.Drawing.Text

''' <summary>
''' Colours whole forms and picks, by form name, which control types get restyled. It also draws
''' list, combo and tab items and builds read-only grids.
''' </summary>
Module FormFormat

#Region "Constants - Enums - Typedefs"

    ''' <summary>
    ''' Each value is an index into a 20-element Boolean array (0 to 19, NoControls = 19). That
    ''' array is built in ExUIUpdt_ReStyleToolstripGrid, ExUIUpdt_ReStyleFormCtrls and
    ''' FormProcessCtrlTypesGet. Index 0, AllControls, is a wildcard that turns on every type. A
    ''' member added after NoControls needs all three array sizes raised, or indexing it throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private Enum enCtrlType
        AllControls = 0
        ctButton
        ctCheckBox
        ctComboBox
        ctDataGridView
        ctGroupBox
        ctLabel
        ctListBox
        ctScrollBarH
        ctScrollBarV
        ctSplitContainer
        ctSplitterPanel
        ctTabControl
        ctTabPage
        ctTableLayoutPanel
        ctTextBox
        ctToolStrip
        ctTrackBar
        ctPanel
        NoControls
    End Enum

#End Region

#Region "Constants - Read Only - Form Names"

    ''' <summary>
    ''' Each name is compared with Form.Name, not the class name, in styleForm and
    ''' format_CtrlTypesToProcess.
    ''' </summary>
    Private Const FORM_NAME_MAIN As String = "frmMain"
    Private Const FORM_NAME_LENSES As String = "frmLenses"
    Private Const FORM_NAME_PARTS As String = "frmParts"
    Private Const FORM_NAME_CAMERAS As String = "frmCamera"
    Private Const FORM_NAME_SETUP_BASIC As String = "frmBasicSetup"
    Private Const FORM_NAME_SETUP_BASIC_LENSES As String = "frmBasicSetupLenses"
    Private Const FORM_NAME_SETUP_BASIC_SENSORS As String = "frmBasicSetupSensors"
    Private Const FORM_NAME_SETUP_STANDARD As String = "frmStandardSetup"
    Private Const FORM_NAME_SETUP_STANDARD_SEARCH As String = "frmStandardSetupSearch"
    Private Const FORM_NAME_SETUP_MAGX As String = "frmMagXSetup"
    Private Const FORM_NAME_SETUP_MIVANEX As String = "frmMivanexSetup"
    Private Const FORM_NAME_CONFIG_MAGX As String = "frmMagXConfiguration"
    Private Const FORM_NAME_CONFIG_MIVANEX As String = "frmMivanexConfiguration"
    Private Const FORM_NAME_CONFIG_MIVANEX_ACCESSORY As String = "frmMivanexAccessories"
    Private Const FORM_NAME_AFOCAL_LIMITS As String = "frmAfocalLimits"
    Private Const FORM_NAME_ABOUT As String = "frmAbout"
    Private Const FORM_NAME_OPTIONS As String = "frmOptions"
    Private Const FORM_NAME_DOWNLOAD As String = "frmDownload"

#End Region

#Region "Constants - Format Settings"

    ''' <summary>
    ''' These are fields, not constants, because Color cannot be a Const. They are Public, so an
    ''' assignment elsewhere changes both the colours used here and the colours that formatButton
    ''' compares against.
    ''' </summary>
    Public EVVOVIA_GREEN As Color = Color.FromArgb(255, 114, 181, 75)
    Public EVVOVIA_GREEN_LITE As Color = Color.FromArgb(255, 220, 236, 210)
    Public EVVOVIA_GREEN_LITE_X As Color = Color.FromArgb(255, 243, 249, 240)

    Private EVVOVIA_GRAY_GRID_ALT As Color = Color.FromArgb(255, 239, 239, 239)


#End Region

#Region "Attributes"

    ' Group of controls to process
    Private mdictCtrlsForForm As New Dictionary(Of String, Boolean())

#End Region

#Region "Refresh UI Display - Restyle Form Controls"

#Region "Refresh... Interface..."

    ''' <summary>
    ''' Styles only the given grid, tool strip and panel. It uses a fresh flag array instead of the
    ''' per-form cache and always sets the form background.
    ''' </summary>
    Private Sub ExUIUpdt_ReStyleToolstripGrid(ByVal frmToStyle As Form, _
                                             ByVal tool As ToolStrip, _
                                             ByVal grid As DataGridView, _
                                             ByVal pnl As Panel)

        Dim bFormat As Boolean()
        bFormat = New Boolean(19) {}

        styleForm(frmToStyle, True)

        bFormat(enCtrlType.AllControls) = False

        bFormat(enCtrlType.ctDataGridView) = True
        bFormat(enCtrlType.ctToolStrip) = True
        bFormat(enCtrlType.ctPanel) = True

        formatDataGridView(grid, bFormat)
        formatToolStrip(tool, bFormat)
        formatPanel(pnl, bFormat)

    End Sub

    ''' <summary>
    ''' Restyles every control on the form whose type is enabled for the form's name. bListOwnerDraw
    ''' affects only list boxes.
    ''' </summary>
    Public Sub ExUIUpdt_ReStyleFormCtrls(ByVal frmToStyle As Form, _
                                         ByVal bBackground As Boolean, _
                            Optional ByVal bListOwnerDraw As Boolean = True)

        ' This method will style the provided form to use a similar color scheme for all seleted controls.

        Dim bFormat As Boolean()
        bFormat = New Boolean(19) {}

        ' The form background is set before any control is touched. Split containers and splitter
        ' panels copy the form colour, and buttons take their border from the nearest opaque
        ' ancestor, so all of them see the new colour.
        styleForm(frmToStyle, bBackground)

        ' Check which control types have to be processed for the form
        bFormat = FormProcessCtrlTypesGet(frmToStyle)

        ' List of controls
        Dim lstControls As New List(Of Control)

        ' Find all the controls on the form
        For Each subControl As Control In frmToStyle.Controls
            ' getAllControls lists each parent before its children, and the loop below keeps that
            ' order. A panel's new BackColor is therefore already set when the buttons inside it
            ' read it. The walk also picks up controls that a library control keeps in its own
            ' Controls collection, such as a SplitContainer's SplitterPanels and a TabControl's
            ' TabPages.
            lstControls = getAllControls(subControl, lstControls)
        Next

        ' ==== Do the control formatting

        For Each ctrl As Control In lstControls

            ' The order of these branches matters. TabPage, SplitterPanel and TableLayoutPanel all
            ' derive from Panel, so the Panel test must stay last or those controls would be
            ' styled as plain panels. Control types with no branch here, and types whose flag is
            ' off, are left as they are.
            If TypeOf ctrl Is Button Then

                ' Format the button
                Dim ctrlButton As Button = CType(ctrl, Button)
                formatButton(ctrlButton, bFormat)

            ElseIf TypeOf ctrl Is CheckBox Then

                ' Format the checkbox
                Dim ctrlCheckbox As CheckBox = CType(ctrl, CheckBox)
                formatCheckBox(ctrlCheckbox, bFormat)

            ElseIf TypeOf ctrl Is ComboBox Then

                ' Format the combobox
                Dim ctrlCombobox As ComboBox = CType(ctrl, ComboBox)
                formatComboBox(ctrlCombobox, bFormat)

            ElseIf TypeOf ctrl Is DataGridView Then

                ' Format the datagidview
                Dim ctrlDataGrid As DataGridView = CType(ctrl, DataGridView)
                formatDataGridView(ctrlDataGrid, bFormat)

            ElseIf TypeOf ctrl Is GroupBox Then

                ' Format the groupbox
                Dim ctrlGroupBox As GroupBox = CType(ctrl, GroupBox)
                formatGroupBox(ctrlGroupBox, bFormat)

            ElseIf TypeOf ctrl Is HScrollBar Then

                ' Format the hscrollbar
                Dim ctrlScrollbarH As HScrollBar = CType(ctrl, HScrollBar)
                formatScrollBarH(ctrlScrollbarH, bFormat)

            ElseIf TypeOf ctrl Is Label Then

                ' Format the label
                Dim ctrlLabel As Label = CType(ctrl, Label)
                formatLabel(ctrlLabel, bFormat)

            ElseIf TypeOf ctrl Is ListBox Then

                ' Format the listbox
                Dim ctrlListBox As ListBox = CType(ctrl, ListBox)
                formatListBox(ctrlListBox, bListOwnerDraw, bFormat)

            ElseIf TypeOf ctrl Is ProgressBar Then

                ' Format the progressbar
                Dim ctrlProgress As ProgressBar = CType(ctrl, ProgressBar)
                formatProgressBar(ctrlProgress, bFormat)

            ElseIf TypeOf ctrl Is SplitContainer Then

                ' Format the splitcontainer
                Dim ctrlSplit As SplitContainer = CType(ctrl, SplitContainer)
                formatSplitContainer(ctrlSplit, frmToStyle, bFormat)

            ElseIf TypeOf ctrl Is SplitterPanel Then

                ' Format the splitterpanel
                Dim ctrlSplitterPanel As SplitterPanel = CType(ctrl, SplitterPanel)
                formatSplitterPanel(ctrlSplitterPanel, frmToStyle, bFormat)

            ElseIf TypeOf ctrl Is TabControl Then

                ' Format the tabcontrol
                Dim ctrlTab As TabControl = CType(ctrl, TabControl)
                formatTabControl(ctrlTab, bFormat)

            ElseIf TypeOf ctrl Is TabPage Then

                ' Format the tabpage
                Dim ctrlTabPage As TabPage = CType(ctrl, TabPage)
                formatTabPage(ctrlTabPage, bFormat)

            ElseIf TypeOf ctrl Is TableLayoutPanel Then

                ' Format the tablelayoutpnael
                Dim ctrlTLP As TableLayoutPanel = CType(ctrl, TableLayoutPanel)
                formatTableLayoutPanel(ctrlTLP, bFormat)

            ElseIf TypeOf ctrl Is TextBox Then

                ' Format the textbox
                Dim ctrlText As TextBox = CType(ctrl, TextBox)
                formatTextBox(ctrlText, bFormat)

            ElseIf TypeOf ctrl Is ToolStrip Then

                ' Format the toolstrip
                Dim ctrlToolstrip As ToolStrip = CType(ctrl, ToolStrip)
                formatToolStrip(ctrlToolstrip, bFormat)

            ElseIf TypeOf ctrl Is TrackBar Then

                ' Format the trackbar
                Dim ctrlTrackbar As TrackBar = CType(ctrl, TrackBar)
                formatTrackBar(ctrlTrackbar, bFormat)

            ElseIf TypeOf ctrl Is VScrollBar Then

                ' Format the vscrollbar
                Dim ctrlScrollbarV As VScrollBar = CType(ctrl, VScrollBar)
                formatScrollBarV(ctrlScrollbarV, bFormat)

            ElseIf TypeOf ctrl Is Panel Then

                ' Format the panel
                Dim ctrlPanel As Panel = CType(ctrl, Panel)
                formatPanel(ctrlPanel, bFormat)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Attach this to a combo box's DrawItem event. formatComboBox sets OwnerDrawFixed, and with no
    ''' DrawItem handler the items are not painted.
    ''' </summary>
    Public Sub ExUIUpdt_OwnerDraw_Combo(ByVal sender As Object, ByVal e As DrawItemEventArgs)

        ' Helper method to style the combobox

        ' Redirect call as do the same display process for Comboboxes
        ExUIUpdt_OwnerDraw_ListBox(sender, e)

    End Sub

    Public Sub ExUIUpdt_OwnerDraw_ListBox(ByVal sender As Object, ByVal e As DrawItemEventArgs)

        ' Owner drawing for listboxes is selected. If so use this event to modify the styling

        ' Ensure index ok
        If (e.Index < 0) Then Exit Sub

        Dim isSelected As Boolean
        isSelected = (e.State And DrawItemState.Selected) = DrawItemState.Selected

        ' Modify the event to change background colour of selected item
        If (isSelected) Then
            ' DrawBackground paints SystemColors.Highlight while the Selected flag is set. The
            ' args are rebuilt with that flag cleared and EVVOVIA_GREEN as the back colour.
            ' isSelected was read first, so the text colour below still follows the real
            ' selection.
            e = New DrawItemEventArgs(e.Graphics, e.Font, e.Bounds, e.Index, _
                                      e.State Xor DrawItemState.Selected, e.ForeColor, EVVOVIA_GREEN)
        End If

        ' Draw the background
        e.DrawBackground()

        Dim strObject As String
        ' sender is read late-bound through Items, which ListBox and ComboBox both expose. This
        ' needs Option Strict Off.
        strObject = sender.Items(e.Index).ToString()

        If (isSelected) Then
            ' GenericTypographic adds no padding, so the text starts at the left edge of the item
            ' bounds. It is drawn from the bounds' corner: GenericTypographic carries LineLimit, which
            ' drops a line taller than the item (ItemHeight 16 with a 17-pixel substitute font).
            e.Graphics.DrawString(strObject, e.Font, System.Drawing.Brushes.White, e.Bounds.Location, StringFormat.GenericTypographic)
        Else
            e.Graphics.DrawString(strObject, e.Font, System.Drawing.Brushes.Black, e.Bounds.Location, StringFormat.GenericTypographic)
        End If

    End Sub

    ''' <summary>
    ''' Called from a TabControl's DrawItem event once for each tab header. formatTabControl only
    ''' sets OwnerDrawFixed, so this handler must be attached separately or the headers are drawn
    ''' without text.
    ''' </summary>
    Public Sub ExUIUpdt_OwnerDraw_TabControl(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        ' NOTE - Calling sender the sender object is the Tab itself

        ' If the tabcontrol is set to be drawn external then we call this generic function to update the sender tabcontrol according to its state.

        Dim selectedTab As System.Windows.Forms.TabControl = CType(sender, TabControl)
        Dim g As Graphics = e.Graphics

        ' Define tab selected boolean
        Dim tabSelected As Boolean
        tabSelected = (e.State And DrawItemState.Selected) = DrawItemState.Selected

        ' Define state, text and background colour
        Dim drawTabState As DrawItemState
        drawTabState = e.State

        Dim co_state_text As Color
        co_state_text = Color.Black

        Dim co_state_background As Color
        co_state_background = Color.White

        If tabSelected Then

            ' Set colors according to state
            drawTabState = e.State Xor DrawItemState.Selected
            co_state_text = EVVOVIA_GREEN
            co_state_background = Color.White

        End If

        ' Drawing the tab area below the tab headers
        Dim tabRectangle As Rectangle
        tabRectangle = selectedTab.ClientRectangle

        Dim brush_bottom As SolidBrush
        brush_bottom = New SolidBrush(EVVOVIA_GREEN)

        Dim nCleanBand_height As Integer
        nCleanBand_height = selectedTab.ItemSize.Height

        ' Skipping one header-row height from the top assumes the tabs run along the top edge. The
        ' whole page area is filled green on every header draw, not only for the tab being drawn.
        tabRectangle.Height -= nCleanBand_height
        tabRectangle.Y += nCleanBand_height

        ' Fill the underside to uniform nominated tabpage style
        e.Graphics.FillRectangle(brush_bottom, tabRectangle)

        ' Set text and text background color
        Dim brush_background As SolidBrush
        brush_background = New SolidBrush(co_state_background)

        Dim brush_text As SolidBrush
        brush_text = New SolidBrush(co_state_text)

        Dim tab_font As Font
        tab_font = selectedTab.Font

        ' rectangle text must be drawn.
        Dim rec_text_back As Rectangle
        rec_text_back = selectedTab.GetTabRect(e.Index)

        If selectedTab.SelectedIndex = e.Index Then
            ' The selected tab's title is drawn 2 points larger in regular style, so 8.25 pt
            ' becomes 10.25 pt. SizeInPoints is used so that a font sized in another unit is still
            ' converted correctly.
            tab_font = New System.Drawing.Font(tab_font.FontFamily, tab_font.SizeInPoints + 2, FontStyle.Regular)
        End If

        ' Define the text drawn background rectangle
        rec_text_back.Inflate(0, 0)

        ' Fill the tabpage title
        g.FillRectangle(brush_text, rec_text_back)

        Dim sf As New StringFormat
        sf.LineAlignment = StringAlignment.Center
        sf.Alignment = StringAlignment.Center

        Dim strTitle As String
        strTitle = selectedTab.TabPages(e.Index).Text

        ' Draw string
        g.DrawString(strTitle, tab_font, brush_background, rec_text_back, sf)

        ' Release the drawing objects created for this header
        If Not (tab_font Is selectedTab.Font) Then tab_font.Dispose()
        sf.Dispose()
        brush_text.Dispose()
        brush_background.Dispose()
        brush_bottom.Dispose()

    End Sub

#End Region

#End Region

#Region "Build Tables and Grids as Lists"

    ''' <summary>
    ''' nCols is the highest column index, not a count. nCols = 3 builds 4 columns, 0 to 3.
    ''' szHeaderCols, nMinWidth, nAlignColHead and nAlign each need at least nCols + 1 entries, or
    ''' the loop throws IndexOutOfRangeException.
    ''' </summary>
    Public Sub ExUIUpdt_GridAsListSetup(ByVal grdAsList As DataGridView, ByVal nRows As Integer, ByVal nCols As Integer, ByVal bRowHeaders As Boolean, _
                                        ByVal szHeaderCols() As String, ByVal nMinWidth() As Integer, ByVal nAlignColHead() As DataGridViewContentAlignment, ByVal nAlign() As DataGridViewContentAlignment, _
                                        ByVal nColHeadHeightPix As Integer)

        ' Given a large number of columns e.g. 10 or more, set up the cols and table layouts to accomodate them

        Dim nColsGrid As Integer
        nColsGrid = nCols + 1

        '  Object attributes
        Dim szFormat As String
        Dim nWidth As Integer
        Dim nAlignmentCtrl As Integer
        Dim nAlignmentCol As Integer
        Dim bFloatPoint As Boolean
        Dim bVisible As Boolean
        Dim bAutoSizeMode As Boolean
        Dim bReadOnly As Boolean
        bFloatPoint = False
        bVisible = False

        ' Font attributes
        Dim szFontName As String
        Dim nFontSize As Integer
        Dim nFontStyle As FontStyle

        szFormat = ""
        szFontName = ""
        nFontSize = 8
        nFontStyle = FontStyle.Regular

        With grdAsList

            ' Set to control row additions and sizing modes and column resizing
            .AllowUserToAddRows = False
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False

            ' Set the column headers
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Font = New Font(.ColumnHeadersDefaultCellStyle.Font.Name, 9, FontStyle.Regular)

            ' Set to full model, where each row defines a record
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' Set row depth (always zero here)
            .RowHeadersVisible = bRowHeaders

            ' Setup table columns
            With .Columns

                ' Clearing first lets this setup run again on the same grid without appending a
                ' second set of columns.
                .Clear()

                ' Column defaults are reset for every column. The data alignment from nAlign then
                ' replaces the default MiddleLeft.
                For j As Integer = 1 To nColsGrid

                    Dim nCol As Integer
                    nCol = j - 1

                    ' Set up column defaults
                    LensesDisplayColDefaults(j, szFormat, nWidth, nAlignmentCtrl, bFloatPoint, bVisible, szFontName, nFontSize, nFontStyle)

                    ' The data alignment is set by the user
                    nAlignmentCtrl = nAlign(nCol)

                    ' Create the grid column
                    .Add(DataGridViewRoutines.DGV_CreateCol(szHeaderCols(nCol), szFormat, nWidth, nAlignmentCtrl, bFloatPoint, bVisible, szFontName, nFontSize, nFontStyle))

                    With .Item(nCol)
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .MinimumWidth = nMinWidth(nCol)
                        .HeaderCell.Style.Alignment = nAlignColHead(nCol)
                    End With

                Next

            End With

            ' Set the height of the column headers
            If Not (nColHeadHeightPix = 0) Then
                ' A zero nColHeadHeightPix leaves the grid's existing header height sizing
                ' unchanged.
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                .ColumnHeadersHeight = nColHeadHeightPix
            End If

            ' Set row header alignment
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight

        End With

    End Sub

    ''' <summary>
    ''' nRowsData and nColsData are highest indexes, not counts. nRowsData = 4 and nColsData = 2
    ''' fill 5 rows of 3 cells from szContents(0..4, 0..2). szContents must be at least that large.
    ''' The grid must already have nColsData + 1 columns from ExUIUpdt_GridAsListSetup, or the loops
    ''' below throw.
    ''' </summary>
    Public Sub ExUIUpdt_GridAsListFill(ByVal grdAsList As DataGridView, ByVal nRowsData As Integer, ByVal nColsData As Integer, ByVal szContents(,) As String)

        ' Initialise the grids according to default settings

        '     Set up the grid format variables
        Dim nColsGrid As Integer
        nColsGrid = nColsData + 1

        '     Set up the grid format variables
        Dim nRowsGrid As Integer
        nRowsGrid = nRowsData + 1

        '     Feed the grid
        Dim aszContents() As Object
        ReDim aszContents(nColsData)

        ' Sorting attributes
        Dim bSort As Boolean
        bSort = False

        ' Font attributes
        Dim szFontName As String
        Dim nFontSize As Integer
        Dim nFontStyle As FontStyle

        szFontName = ""
        nFontSize = 8
        nFontStyle = FontStyle.Regular

        ' =========================================================================================

        ' Populate the grid with dimension info
        With grdAsList

            With .Rows
                ' Clearing first makes each fill replace the previous rows instead of adding to
                ' them.
                .Clear()

                ' Fill the column with the default sorted order
                For m As Integer = 1 To nRowsGrid

                    Dim nRow As Integer
                    nRow = m - 1

                    ' Fill the row
                    .Add()
                    For n As Integer = 1 To nColsGrid
                        Dim nCol As Integer
                        nCol = n - 1
                        aszContents(nCol) = szContents(nRow, nCol)
                    Next

                    With .Item(nRow)
                        .SetValues(aszContents)

                        ' Set access
                        .ReadOnly = True

                    End With

                Next

            End With

            ' Size column width automatically to the width of the contents, the last column fills the grid
            With .Columns
                For i As Integer = 1 To nColsGrid
                    With .Item(i - 1)
                        ' Every column except the last is sized to its contents. The last column
                        ' takes the remaining width, so no blank area is left on the right.
                        If (i < nColsGrid) Then
                            .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                        Else
                            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                        End If
                    End With
                Next
            End With

            ' Resize the columns to match the content
            .AutoResizeColumns()

            ' Controls if the row is highlighted if it is selected
            .CurrentCell = Nothing

        End With

        ' Resize the rows to reflect the number of rows and size of the column headers
        ' Check we are not going to divide by zero
        Dim nHeight As Single
        ' The space under the headers is shared across all rows, with a 16-pixel floor. Example:
        ' grid height 200, header 30 and 5 rows give (200 - 30) / 5 = 34. With 12 rows the result
        ' is 14.17, which is raised to 16, and the rows then scroll.
        nHeight = 16 ' Ensures text in grid data is not cut off badly
        ' nRowsGrid is zero only when nRowsData is -1. In that case no rows exist and the loop
        ' below does nothing.
        If Not (nRowsGrid = 0) Then
            nHeight = CSng((grdAsList.Height - grdAsList.ColumnHeadersHeight) / nRowsGrid)
        End If
        nHeight = Math.Max(16, nHeight)

        For Each row As DataGridViewRow In grdAsList.Rows
            row.Height = CInt(nHeight)
        Next

    End Sub

#End Region

#Region "Format Column Defaults"

    ''' <summary>
    ''' Every output except nWidth is reset on each call, so nothing carries over from the previous
    ''' column. nWidth keeps the caller's value.
    ''' </summary>
    Private Sub LensesDisplayColDefaults(ByVal nCol As Integer, ByRef szFormat As String, ByRef nWidth As Integer, ByRef nAlignment As Integer, _
                                          ByRef bFloatPoint As Boolean, ByRef bVisible As Boolean, _
                                          ByRef szFontName As String, ByRef nFontsize As Integer, ByRef nFontStyle As FontStyle)

        ' Defines the defaults for the data display columns

        bVisible = True

        nAlignment = DataGridViewContentAlignment.MiddleLeft
        bFloatPoint = False
        szFormat = ""

        ' This setting assumes that the grid control does not set the size of these objects and only overrides these properties if necessary
        szFontName = "Arial"
        nFontsize = 8
        nFontStyle = FontStyle.Regular

    End Sub

#End Region

#Region "Style Form"

    ''' <summary>
    ''' Only the form's BackColor changes, and only when bBackground is True. The key is Form.Name,
    ''' so renaming a form in the designer moves it to the SteelBlue default.
    ''' </summary>
    Private Sub styleForm(ByVal frmToStyle As Form, ByVal bBackground As Boolean)

        ' Return the form to style
        Dim frm As Form
        frm = frmToStyle

        ' 1. First set the appearance of the full form
        If (bBackground) Then

            Select Case getFormKey(frmToStyle)

                Case FORM_NAME_MAIN
                    '='################################################################
                    '= MAIN FORM
                    '=================================================================
                    frm.BackColor = Color.White

                Case FORM_NAME_AFOCAL_LIMITS
                    '='################################################################
                    '= FORMAT AFOCAL LIMITS FORM
                    '=================================================================
                    frm.BackColor = EVVOVIA_GREEN_LITE

                Case FORM_NAME_SETUP_BASIC, FORM_NAME_SETUP_BASIC_LENSES, FORM_NAME_SETUP_BASIC_SENSORS
                    '='################################################################
                    '= FORMAT BASIC SETUP FORMS
                    '=================================================================
                    frm.BackColor = EVVOVIA_GREEN_LITE

                Case FORM_NAME_SETUP_STANDARD, FORM_NAME_SETUP_STANDARD_SEARCH
                    '='################################################################
                    '= FORMAT STANDARD SETUP FORMS
                    '=================================================================
                    frm.BackColor = EVVOVIA_GREEN_LITE

                Case FORM_NAME_SETUP_MAGX, FORM_NAME_SETUP_MIVANEX, FORM_NAME_CONFIG_MAGX, FORM_NAME_CONFIG_MIVANEX
                    '='################################################################
                    '= FORMAT ADDITIONAL SETUP FORMS and MIVANEX or MAGX CONFIGURATION FORMS
                    '=================================================================
                    frm.BackColor = EVVOVIA_GREEN_LITE

                Case FORM_NAME_CONFIG_MIVANEX_ACCESSORY
                    '='################################################################
                    '= FORMAT MIVANEX ACCESSORY FORM
                    '=================================================================
                    frm.BackColor = EVVOVIA_GREEN_LITE

                Case FORM_NAME_LENSES, FORM_NAME_PARTS, FORM_NAME_CAMERAS
                    '='################################################################
                    '= LENS or PARTS LIST FORMS
                    '=================================================================
                    frm.BackColor = EVVOVIA_GREEN_LITE_X

                Case FORM_NAME_ABOUT, FORM_NAME_OPTIONS, FORM_NAME_DOWNLOAD
                    '='################################################################
                    '= FORMAT HELP AND HELP ABOUT FORMS
                    '=================================================================
                    frm.BackColor = EVVOVIA_GREEN_LITE

                Case Else
                    '='################################################################
                    '= DEFAULT - FORMAT ALL OTHER FORMS 
                    '=================================================================
                    frm.BackColor = Color.SteelBlue

            End Select

        End If

    End Sub

    Private Function getFormKey(ByVal frm As Form) As String

        ' The form name is a suitable key
        Dim szKey As String
        szKey = frm.Name

        ' Return the form key
        Return szKey

    End Function

#End Region

#Region "Style Control"

#Region "Styling Support - Form Control Types for Format"

    ''' <summary>
    ''' Results are cached by Form.Name for the life of the process. The first call fixes the set
    ''' for that name, and every form with that name shares one array. The cached array itself is
    ''' returned, so a caller that changes an element changes it for all later restyles of that form
    ''' name. Example: frmLenses gives True at 2, 4, 16 and 18 (check box, grid, tool strip, panel)
    ''' and False everywhere else.
    ''' </summary>
    Private Function FormProcessCtrlTypesGet(ByVal frmToProcess As Form) As Boolean()

        ' If the frmToProcess boolean array has already been defined then return the earlier stored boolean array
        If (mdictCtrlsForForm.ContainsKey(frmToProcess.Name)) Then
            Return mdictCtrlsForForm(frmToProcess.Name)
        End If

        ' Otherwise we have to set up the array for the first time

        ' Create the Enum array to indicate the control types on the form to process
        Dim eCtrl As enCtrlType()
        eCtrl = format_CtrlTypesToProcess(frmToProcess)

        ' Crate the Boolean array to respond if the control type is to be processed. We use a Boolean array as this array can vary for each form
        Dim bCtrl As Boolean()
        bCtrl = New Boolean(19) {} 'The count is set at 20, but could be as large as the maximum enumerated value

        ' Run the loop from zero to get all, otherwise from 1 to maximum enumeration value to skip
        bCtrl(enCtrlType.AllControls) = CBool(False)

        ' Set the compiled elements of the eCtrl array to True in the bCtrl array
        For j As Integer = 0 To (eCtrl.Count - 1)
            bCtrl(CInt(eCtrl(j))) = True
        Next

        ' Add the Boolean array to the dictionary
        mdictCtrlsForForm.Add(frmToProcess.Name, bCtrl)

        ' Return the element
        Return mdictCtrlsForForm(frmToProcess.Name)

    End Function

    ''' <summary>
    ''' An AllControls entry turns on every type, so the main form, frmMagXSetup and any unlisted
    ''' form get every control restyled. Text boxes, group boxes, tab controls, tab pages, track
    ''' bars and scroll bars appear in no explicit list, so they are styled only on those forms.
    ''' </summary>
    Private Function format_CtrlTypesToProcess(ByVal frmToProcess As Form) As enCtrlType()

        ' Gets the array of control types to process for the given form

        Dim szFormKey As String
        szFormKey = getFormKey(frmToProcess)

        Select Case szFormKey

            Case FORM_NAME_MAIN
                '='################################################################
                '= FORMAT MAIN FORM
                '=================================================================

                Dim eCtrl(0) As enCtrlType
                eCtrl(0) = enCtrlType.AllControls
                Return eCtrl

            Case FORM_NAME_LENSES, FORM_NAME_PARTS, FORM_NAME_CAMERAS
                '='################################################################
                '= FORMAT LIST FORMS
                '=================================================================

                Dim eCtrl(3) As enCtrlType
                eCtrl(0) = enCtrlType.ctCheckBox
                eCtrl(1) = enCtrlType.ctDataGridView
                eCtrl(2) = enCtrlType.ctToolStrip
                eCtrl(3) = enCtrlType.ctPanel
                Return eCtrl

            Case FORM_NAME_SETUP_BASIC
                '='################################################################
                '= FORMAT BASIC SETUP FORM
                '=================================================================

                Dim eCtrl(6) As enCtrlType
                eCtrl(0) = enCtrlType.ctButton
                eCtrl(1) = enCtrlType.ctCheckBox
                eCtrl(2) = enCtrlType.ctComboBox
                eCtrl(3) = enCtrlType.ctLabel
                eCtrl(4) = enCtrlType.ctListBox
                eCtrl(5) = enCtrlType.ctTableLayoutPanel
                eCtrl(6) = enCtrlType.ctPanel
                Return eCtrl

            Case FORM_NAME_SETUP_BASIC_LENSES, FORM_NAME_SETUP_BASIC_SENSORS
                '='################################################################
                '= FORMAT BASIC SETUP FORMS - LENSES/SENSORS
                '=================================================================

                Dim eCtrl(3) As enCtrlType
                eCtrl(0) = enCtrlType.ctButton
                eCtrl(1) = enCtrlType.ctDataGridView
                eCtrl(2) = enCtrlType.ctLabel
                eCtrl(3) = enCtrlType.ctTableLayoutPanel
                Return eCtrl

            Case FORM_NAME_SETUP_STANDARD
                '='################################################################
                '= FORMAT STANDARD SETUP FORM
                '=================================================================

                Dim eCtrl(6) As enCtrlType
                eCtrl(0) = enCtrlType.ctButton
                eCtrl(1) = enCtrlType.ctCheckBox
                eCtrl(2) = enCtrlType.ctComboBox
                eCtrl(3) = enCtrlType.ctLabel
                eCtrl(4) = enCtrlType.ctListBox
                eCtrl(5) = enCtrlType.ctTableLayoutPanel
                eCtrl(6) = enCtrlType.ctPanel
                Return eCtrl

            Case FORM_NAME_SETUP_MAGX
                '='################################################################
                '= FORMAT ADDITIONAL SETUP FORMS
                '=================================================================

                Dim eCtrl(0) As enCtrlType
                eCtrl(0) = enCtrlType.AllControls
                Return eCtrl

            Case FORM_NAME_SETUP_MIVANEX
                '='################################################################
                '= FORMAT ADDITIONAL SETUP FORMS
                '=================================================================

                Dim eCtrl(8) As enCtrlType
                eCtrl(0) = enCtrlType.ctButton
                eCtrl(1) = enCtrlType.ctCheckBox
                eCtrl(2) = enCtrlType.ctComboBox
                eCtrl(3) = enCtrlType.ctDataGridView
                eCtrl(4) = enCtrlType.ctListBox
                eCtrl(5) = enCtrlType.ctSplitContainer
                eCtrl(6) = enCtrlType.ctSplitterPanel
                eCtrl(7) = enCtrlType.ctToolStrip
                eCtrl(8) = enCtrlType.ctPanel
                Return eCtrl

            Case FORM_NAME_CONFIG_MAGX, FORM_NAME_CONFIG_MIVANEX
                '='################################################################
                '= FORMAT BASIC MIVANEX and MAGX CONFIGURATION FORMS
                '=================================================================

                Dim eCtrl(7) As enCtrlType
                eCtrl(0) = enCtrlType.ctCheckBox
                eCtrl(1) = enCtrlType.ctComboBox
                eCtrl(2) = enCtrlType.ctDataGridView
                eCtrl(3) = enCtrlType.ctListBox
                eCtrl(4) = enCtrlType.ctSplitContainer
                eCtrl(5) = enCtrlType.ctSplitterPanel
                eCtrl(6) = enCtrlType.ctToolStrip
                eCtrl(7) = enCtrlType.ctPanel
                Return eCtrl

            Case FORM_NAME_CONFIG_MIVANEX_ACCESSORY
                '='################################################################
                '= FORMAT ACCESSORIES SELECTION FORM
                '=================================================================

                Dim eCtrl(3) As enCtrlType
                eCtrl(0) = enCtrlType.ctButton
                eCtrl(1) = enCtrlType.ctDataGridView
                eCtrl(2) = enCtrlType.ctListBox
                eCtrl(3) = enCtrlType.ctTableLayoutPanel
                Return eCtrl

            Case FORM_NAME_AFOCAL_LIMITS
                '='################################################################
                '= FORMAT AFOCAL LIMITS SELECTION FORM
                '=================================================================

                Dim eCtrl(4) As enCtrlType
                eCtrl(0) = enCtrlType.ctButton
                eCtrl(1) = enCtrlType.ctCheckBox
                eCtrl(2) = enCtrlType.ctComboBox
                eCtrl(3) = enCtrlType.ctLabel
                eCtrl(4) = enCtrlType.ctPanel
                Return eCtrl

            Case Else
                '='################################################################
                '= DEFAULT - FORMAT ALL OTHER FORMS 
                '=================================================================

                Dim eCtrl(0) As enCtrlType
                eCtrl(0) = enCtrlType.AllControls
                Return eCtrl

        End Select

    End Function

    ''' <summary>
    ''' bCtrlsToProcess is indexed by enum value, so it must have at least 20 entries. Entry 0
    ''' overrides every other flag.
    ''' </summary>
    Private Function ChkProcessCtrlType(ByVal ctrlType As enCtrlType, ByVal bCtrlsToProcess() As Boolean) As Boolean

        ' Check if all control processing enabled
        If (bCtrlsToProcess(enCtrlType.AllControls)) Then
            Return True
        End If

        ' If just a single control process is needed
        If (bCtrlsToProcess(ctrlType)) Then
            Return True
        End If

        Return False

    End Function

#End Region

#Region "Control Style - Buttons"

    ''' <summary>
    ''' The border colour follows the nearest opaque ancestor. A parent colour that matches none of
    ''' the cases leaves the border colour as it was.
    ''' </summary>
    Private Sub formatButton(ByRef ctrl As Button, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctButton, bCtrlsToProcess)) Then Exit Sub
        Dim szName As String
        szName = ctrl.Name

        ' Get the parent control background color
        Dim co_parent As Color
        co_parent = formatButtonBackColor(ctrl)

        With ctrl

            ' Configure attributes for MIVANEX style
            .FlatStyle = FlatStyle.Flat
            .FlatAppearance.BorderSize = 2

            ' Set the border color according to the parent color, otherwise red
            Select Case co_parent

                Case Color.Transparent

                    ' If the button is not contained on the form surface then return the color as the light style grey
                    If ctrl.Tag = "MV5.3ExcelUI" Then
                        .FlatAppearance.BorderColor = EVVOVIA_GREEN_LITE
                        ' Otherwise just set to red so to see change
                    Else
                        .FlatAppearance.BorderColor = Color.Red
                    End If

                ' Select Case uses Color equality, which also compares whether a colour is named
                ' or known. A parent set to a named colour does not match a FromArgb colour with
                ' the same ARGB value.
                Case EVVOVIA_GREEN_LITE
                    ' Evvovia Green
                    .FlatAppearance.BorderColor = SystemMivanexConfiguration.MIVANEX_GREEN

                Case EVVOVIA_GREEN_LITE_X
                    ' Evvovia Green - Light X
                    .FlatAppearance.BorderColor = EVVOVIA_GREEN_LITE

            End Select

            ' Set mouse click and down actions
            .FlatAppearance.MouseOverBackColor = SystemMivanexConfiguration.MIVANEX_GREEN
            .FlatAppearance.MouseDownBackColor = SystemMivanexConfiguration.MIVANEX_BLUE

            ' This override runs after the colour mapping, so it wins for this one button. Moving
            ' it above the Select Case would let the mapping overwrite its border colour.
            If szName = "comCameraData" Then
                .FlatAppearance.BorderSize = 1
                .FlatAppearance.BorderColor = EVVOVIA_GREEN_LITE
                .FlatAppearance.MouseOverBackColor = SystemMivanexConfiguration.MIVANEX_GREEN
            End If

        End With

    End Sub

    ''' <summary>
    ''' Walks up while BackColor is Transparent. A control with no BackColor of its own reports its
    ''' parent's, so the walk returns the colour actually shown. The button must have a parent, or
    ''' reading BackColor throws NullReferenceException. A Form does not accept Color.Transparent,
    ''' so on a form the walk stops at the form at the latest.
    ''' </summary>
    Private Function formatButtonBackColor(ByRef ctrl As Button) As Color

        Dim co_parent As Color
        Dim ctrlParent As Control

        With ctrl

            ' Return the button parent control background color
            ctrlParent = .Parent
            co_parent = ctrlParent.BackColor
            While (co_parent = Color.Transparent)
                ctrlParent = ctrlParent.Parent
                co_parent = ctrlParent.BackColor
            End While

        End With

        Return co_parent

    End Function

#End Region

#Region "Control Style - Checkbox"

    Private Sub formatCheckBox(ByRef ctrl As CheckBox, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctCheckBox, bCtrlsToProcess)) Then Exit Sub

        ' Common style
        With ctrl

            .BackColor = Color.Transparent
            .FlatStyle = FlatStyle.System
            .FlatAppearance.BorderSize = 2
            .FlatAppearance.BorderColor = EVVOVIA_GREEN_LITE
            .FlatAppearance.MouseOverBackColor = Color.OrangeRed
            .FlatAppearance.MouseDownBackColor = SystemMivanexConfiguration.MIVANEX_BLUE

        End With

        changeFont(ctrl)

    End Sub

#End Region

#Region "Control Style - Comboboxes"

    Private Sub formatComboBox(ByRef ctrl As ComboBox, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctComboBox, bCtrlsToProcess)) Then Exit Sub

        ' Common style
        With ctrl

            ' OwnerDrawFixed leaves item painting to the DrawItem event. The combo box needs
            ' ExUIUpdt_OwnerDraw_Combo or another handler attached, or its items show blank.
            .DrawMode = DrawMode.OwnerDrawFixed
            .FlatStyle = FlatStyle.Popup
            .ForeColor = Color.Black

        End With

        changeFont(ctrl)

    End Sub

#End Region

#Region "Control Style - GridViews"

    Private Sub formatDataGridView(ByRef ctrl As DataGridView, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctDataGridView, bCtrlsToProcess)) Then Exit Sub

        ' Set the borders
        Dim bFlatCell As Boolean
        ' Cell borders are removed except on grdLensCombo and grdPartsList, which keep theirs.
        bFlatCell = True

        ' Overrides for individual control style for specific cases
        If (ctrl.Name = "grdLensCombo") Or (ctrl.Name = "grdPartsList") Then bFlatCell = False

        With ctrl

            ' 2018.07.23 - Harmonise background color of all datagridviews
            .BackgroundColor = EVVOVIA_GREEN_LITE_X
            .DefaultCellStyle.BackColor = EVVOVIA_GREEN_LITE_X

            ' Default cells are light green and alternate rows white, which gives the striped list
            ' look.
            .AlternatingRowsDefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.SelectionBackColor = EVVOVIA_GREEN
            .RowHeadersDefaultCellStyle.SelectionBackColor = EVVOVIA_GREEN

            ' Remove horizontal or vertical border for cell cases
            If bFlatCell Then .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BorderStyle = BorderStyle.None
            ' Header cell colours set on this grid only show while visual styles are off for the
            ' headers.
            ctrl.EnableHeadersVisualStyles = False
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None

        End With

        changeFont(ctrl)

    End Sub

#End Region

#Region "Control Style - GroupBox"

    Private Sub formatGroupBox(ByRef ctrl As GroupBox, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctGroupBox, bCtrlsToProcess)) Then Exit Sub

        With ctrl
            .BackColor = defColourCtrls(ctrl)
        End With

        changeFont(ctrl)

    End Sub

#End Region

#Region "Control Style - Labels"

    Private Sub formatLabel(ByRef ctrl As Label, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctLabel, bCtrlsToProcess)) Then Exit Sub

        ' Common style
        With ctrl
            .BackColor = Color.Transparent
        End With

        changeFont(ctrl)

    End Sub

#End Region

#Region "Control Style - Listboxes"

    Private Sub formatListBox(ByRef ctrl As ListBox, ByVal bListOwnerDraw As Boolean, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctListBox, bCtrlsToProcess)) Then Exit Sub

        ' Common style
        ' NOTE LISTBOX OWNERDRAW IS SET ON A CASE BY CASE BASIS
        With ctrl

            ' Owner drawing is optional because it needs a DrawItem handler, such as
            ' ExUIUpdt_OwnerDraw_ListBox, on that list box. Without one the items show blank.
            If bListOwnerDraw Then .DrawMode = DrawMode.OwnerDrawFixed
            .BorderStyle = BorderStyle.None
            .BackColor = defColourCtrlListBoxes(ctrl)

        End With

        changeFont(ctrl)

    End Sub

#End Region

#Region "Control Style - Panels"

    Private Sub formatPanel(ByRef ctrl As Panel, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctPanel, bCtrlsToProcess)) Then Exit Sub

        With ctrl
            Select Case ctrl.Name
                ' pnlFooter always gets the lightest green, whatever its current colour.
                Case "pnlFooter"
                    .BackColor = EVVOVIA_GREEN_LITE_X
                Case Else
                    .BackColor = defColourCtrls(ctrl)
            End Select
        End With

    End Sub

#End Region

#Region "Control Style - Progressbars"

    Private Sub formatProgressBar(ByRef ctrl As ProgressBar, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctScrollBarH, bCtrlsToProcess)) Then Exit Sub

        ' Common style
        With ctrl

            .Style = ProgressBarStyle.Continuous

        End With

    End Sub

#End Region

#Region "Control Style - Scrollbars"

    Private Sub formatScrollBarH(ByRef ctrl As HScrollBar, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctScrollBarH, bCtrlsToProcess)) Then Exit Sub

        ' Common style
        With ctrl
            .BackColor = SystemMivanexConfiguration.MIVANEX_GREEN
        End With

    End Sub

    Private Sub formatScrollBarV(ByRef ctrl As VScrollBar, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctScrollBarV, bCtrlsToProcess)) Then Exit Sub

        ' Common style
        With ctrl
            .BackColor = defColourCtrls(ctrl)
        End With

    End Sub

#End Region

#Region "Control Style - SplitContainers"

    Private Sub formatSplitContainer(ByRef ctrl As SplitContainer, ByVal frmParent As Form, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctSplitContainer, bCtrlsToProcess)) Then Exit Sub

        ' Set the splitter background color to be same as form
        With ctrl
            ' Copies the form colour, so this depends on styleForm having run first.
            .BackColor = frmParent.BackColor
        End With

    End Sub

    Private Sub formatSplitterPanel(ByRef ctrl As SplitterPanel, ByVal frmParent As Form, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctSplitterPanel, bCtrlsToProcess)) Then Exit Sub

        ' Set the splitter background color to be same as form
        With ctrl
            .BackColor = frmParent.BackColor
        End With

    End Sub

#End Region

#Region "Control Style - Tabs and Tabpages"

    Private Sub formatTabControl(ByRef ctrl As TabControl, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctTabControl, bCtrlsToProcess)) Then Exit Sub

        With ctrl
            .DrawMode = TabDrawMode.OwnerDrawFixed
        End With

    End Sub

    Private Sub formatTabPage(ByRef ctrl As TabPage, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctTabPage, bCtrlsToProcess)) Then Exit Sub

        With ctrl
            .BackColor = defColourCtrls(ctrl)
        End With

    End Sub

#End Region

#Region "Control Style - TableLayoutPanels"

    Private Sub formatTableLayoutPanel(ByRef ctrl As TableLayoutPanel, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctTableLayoutPanel, bCtrlsToProcess)) Then Exit Sub

        ' Common style - try to style the background
        With ctrl
            Select Case ctrl.Name
                ' tabLayPnlFooter always gets the lightest green, whatever its current colour.
                Case "tabLayPnlFooter"
                    .BackColor = EVVOVIA_GREEN_LITE_X
                Case Else
                    .BackColor = defColourCtrls(ctrl)
            End Select
        End With

    End Sub

#End Region

#Region "Control Style - Textboxes"

    Private Sub formatTextBox(ByRef ctrl As TextBox, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctTextBox, bCtrlsToProcess)) Then Exit Sub
        ' Common style
        With ctrl

            .BorderStyle = BorderStyle.Fixed3D
            .BackColor = defColourCtrls(ctrl)

        End With
        changeFont(ctrl)

    End Sub

#End Region

#Region "Control Style - ToolStrip"

    Private Sub formatToolStrip(ByRef ctrl As ToolStrip, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctToolStrip, bCtrlsToProcess)) Then Exit Sub

        ' Common style
        With ctrl

            .BackColor = EVVOVIA_GREEN_LITE
            .ForeColor = Color.Black

        End With

        changeFont(ctrl)

    End Sub

#End Region

#Region "Control Style - Trackbar"

    Private Sub formatTrackBar(ByRef ctrl As TrackBar, ByVal bCtrlsToProcess() As Boolean)

        If Not (ChkProcessCtrlType(enCtrlType.ctTrackBar, bCtrlsToProcess)) Then Exit Sub

        ' Common style
        With ctrl
            .TickStyle = TickStyle.None
        End With

        changeFont(ctrl)

    End Sub

#End Region

#Region "Functions - Defined by Style for Background Colour"

    ''' <summary>
    ''' Four existing colours are kept and everything else becomes white. Matching uses Color
    ''' equality, so a colour built with FromArgb does not match a system or named colour with the
    ''' same ARGB value.
    ''' </summary>
    Private Function defColourCtrls(ByVal ctrl As Control) As Color

        ' With.BackColor
        Select Case True

            Case ctrl.BackColor = SystemColors.GradientInactiveCaption
                Return ctrl.BackColor

            Case ctrl.BackColor = SystemColors.GradientActiveCaption
                Return ctrl.BackColor

            Case ctrl.BackColor = Color.Transparent
                Return ctrl.BackColor

            Case ctrl.BackColor = SystemMivanexConfiguration.MIVANEX_GREEN
                Return ctrl.BackColor

            Case Else
                Return Color.White

        End Select

    End Function

    Private Function defColourCtrlListBoxes(ByVal lstBox As ListBox) As Color

        ' 2018.10.31 Very strange errors have been seen with this routine. Google searches show that others have found some "Bad Image"
        ' type errors are possibly being caused by Anti-virus software. We have now beefed up the checks for valid colour types, but the problem is just being
        ' masked. For now code has been added to always check that a suitable color is available.

        ' Logic currently set to:
        ' -- If colour is already set as white anywhere in the project then always return white.
        ' -- Otherwise return the current colour - should be fine!

        If (lstBox.BackColor = Color.White) Then
            Return Color.White
        Else
            Return lstBox.BackColor
        End If

        On Error Resume Next

        ' With.BackColor
        Select Case lstBox.BackColor

            Case SystemColors.GradientInactiveCaption
                Return Color.White

            Case SystemColors.GradientActiveCaption
                Return lstBox.BackColor

            Case Color.Transparent
                Return lstBox.BackColor

            Case SystemMivanexConfiguration.MIVANEX_GREEN
                Return lstBox.BackColor

            Case Else
                Return Color.White

        End Select

    End Function

    ''' <summary>
    ''' Returns EVVOVIA_GREEN_LITE_X on every call, because the Select Case has only the one branch.
    ''' </summary>
    Private Function defColourFormBack() As Color

        ' Always assume that form background will be white unless otherwise decided
        Select Case True

            Case Else
                Return EVVOVIA_GREEN_LITE_X

        End Select

    End Function

    Private Sub changeFont(ByRef ctrl As Control)

        ' Define the control font size
        Dim nFontSize As Integer
        nFontSize = CInt(ctrl.Font.Size)

    End Sub

#End Region

#Region "Globals - List of All Controls on the Form "

    ''' <summary>
    ''' Controls already in the list are skipped for two reasons. Each child is added both in this
    ''' loop and again at the start of its own recursive call. The caller also passes the same list
    ''' for every top-level control. Contains is a linear search, so the cost grows with the square
    ''' of the control count. The list passed in is filled in place and returned.
    ''' </summary>
    Private Function getAllControls(ByRef mainControl As Control, ByRef allControls As List(Of Control)) As List(Of Control)

        ' Find all controls used by the form and add them to the all controls class

        ' Add to the list if it is not already present
        If Not allControls.Contains(mainControl) Then allControls.Add(mainControl)

        ' Add all children
        If (mainControl.HasChildren) Then

            For Each ctrl As Control In mainControl.Controls

                ' Add to the list if it is not already present
                If Not allControls.Contains(ctrl) Then allControls.Add(ctrl)

                If (ctrl.HasChildren) Then
                    getAllControls(ctrl, allControls)
                End If

            Next

        End If

        ' Return all controls if they exist
        Return allControls

    End Function

#End Region

#End Region

End Module
