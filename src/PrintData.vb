' Draws a lens-system quote sheet onto print pages with GDI+ calls, one page for each PrintPage
' event. PrintPagesCurrSystemz is the entry point: it reads the lens family of the chosen system,
' builds a border pen and picks a font name, then draws page one, two or three and sets
' HasMorePages, so only enLT_MagX and enLT_Mivanex systems run to three pages. Each page routine
' draws border, header, body and footer in turn, passing a running vertical offset sY by reference
' so each section starts where the one before it stopped. sY is measured from the margin's top,
' and some sections reset it to a fixed value. All text goes through PrintText, PrintTextIntoBox
' or PrintTable4Col, which build and dispose a font on each call and return a line height that
' callers add to sY to move down a row.
#Region " Option Statements "

Option Explicit On

#End Region

#Region " Imports Statements "

Imports Microsoft.VisualBasic.Compatibility

#End Region

''' <summary>
''' Members are module-level, so the line-height field, the colours and the warning arrays are
''' shared by every page of every print job rather than belonging to one job.
''' </summary>
Module PrintData

#Region " Constants etc "

    Private mszFont As String
    Private msFontSize As Single
    Private msFontSizeH1 As Single
    Private msFontSizeH2 As Single
    Private msFontSizeFoot As Single
    ''' <summary>
    ''' Part-row helpers add this to sY next to their row, most of them before drawing it.
    ''' PrintTable4Col then adds the drawn row's own height, so each such row moves sY by this
    ''' spacing plus one text line.
    ''' </summary>
    Private msLineHght As Single

    ''' <summary>
    ''' Scale that lets TXT_COL2o2_LEFT be written as 2.3 units of it: 2.3 × 100 gives the 230 value
    ''' column used by the specification rows.
    ''' </summary>
    Private Const CNV_TO_INCH As Double = 100
    Private Const GAP_LEFT As Double = 25
    ''' <summary>
    ''' Height of the outlined header box. Print1Header puts the title row a third of the way down
    ''' it (100 / 3 ≈ 33.3) and makes the logo half of it (50) tall.
    ''' </summary>
    Private Const H1_HGT As Double = 100
    ''' <summary>
    ''' Left inset of nearly all first-column text on every page. Print1Header also uses it as the
    ''' logo's top offset and right inset and as the page label's right inset, and Print7Footer uses
    ''' it as the side inset of its message box.
    ''' </summary>
    Private Const H1_TXT_LEFT As Double = 25
    ''' <summary>
    ''' X, measured from the margin's left edge, on which the page-two caption is centred in the
    ''' header.
    ''' </summary>
    Private Const H1_TXT_MID As Double = 300
    Private Const LOGO_RIGHT As Double = 25
    Private Const H2_TXT_LEFT As Double = 25
    ''' <summary>
    ''' Multiplier on a heading's height when moving sY below it, which leaves a quarter line of
    ''' extra space: a heading 20 high moves sY by 25.
    ''' </summary>
    Private Const H2_UNDER_SF As Double = 1.25
    Public Const PRINT_PIC_XY_RATIO As Double = 3
    ''' <summary>
    ''' Fixed height of the parts drawing on page one. The same value is taken off the margin width
    ''' to cap the drawing's width.
    ''' </summary>
    Private Const PIC_HEIGHT As Double = 150
    ''' <summary>
    ''' Height of the footer box at the bottom of every page. Print6Notes ends its notes box this
    ''' far above the margin bottom, so the notes stop at the footer's top edge.
    ''' </summary>
    Private Const FOOT_HGT As Double = 120
    Private Const FOOT_TXT_LEFT As Double = 25
    ''' <summary>
    ''' The specification schematic is 300 wide and ends 10 inside the margin's right edge;
    ''' Print2Specs derives its X from these two values.
    ''' </summary>
    Private Const SCHEM_RIGHT As Double = 10
    Private Const SCHEM_WIDTH As Double = 300
    Private Const TXT_COL1o2_LEFT As Double = 25
    ''' <summary>
    ''' Value column of the two-column specification rows: 2.3 × 100 = 230 from the margin's left
    ''' edge.
    ''' </summary>
    Private Const TXT_COL2o2_LEFT As Double = 2.3 * CNV_TO_INCH
    ''' <summary>
    ''' Second column of the page-two part lists, where quantity and part code are printed.
    ''' </summary>
    Private Const TXT_COL2o2_LEFT_magx As Double = 290
    ''' <summary>
    ''' Columns of PrintTable4Col rows: 25, 200, 400 and 450 from the margin's left edge. The last
    ''' two are only 50 apart, so the third column holds short text such as the "1x" quantity.
    ''' </summary>
    Private Const TXT_COL1o3_LEFT As Double = 25
    Private Const TXT_COL2o3_LEFT As Short = 200
    Private Const TXT_COL3o3_LEFT As Double = 400
    Private Const TXT_COL4o3_LEFT As Double = 450
    ''' <summary>
    ''' Columns of the main enLT_Mivanex parts list on page two: structure at 25, level at 100,
    ''' description at 225 and quantity with code at 450.
    ''' </summary>
    Private Const TXT_COL1oMivanex As Double = 25
    Private Const TXT_COL2oMivanex As Short = 100
    Private Const TXT_COL3oMivanex As Double = 225
    Private Const TXT_COL4oMivanex As Double = 450
    ''' <summary>
    ''' Gap added before each major section heading, and by PrintPage02ConfigMivanexSubHeader before
    ''' each page-two sub-header.
    ''' </summary>
    Private Const SECT_GAP As Double = 45
    ''' <summary>
    ''' Smaller gap between the groups of the enLT_MagX page-two lists.
    ''' </summary>
    Private Const SECT_GAP_P2_MAGX As Double = 15
    Private Const SECT_GAP_P2_MIVANEX As Double = 45
    ''' <summary>
    ''' Gap before the notes heading on page one; PrintPage03MagX also uses it as the drawing's top
    ''' offset.
    ''' </summary>
    Private Const SMALL_GAP As Double = 20
    ''' <summary>
    ''' Heading sizes are the body size plus these: with the 8-point body size set in
    ''' PrintPagesCurrSystemz, titles are 12 point and section headings 10 point.
    ''' </summary>
    Private Const H1_Font_INCR As Short = 4
    Private Const H2_Font_INCR As Short = 2
    Private Const POINTS_PER_INCH As Short = 72
    Private Const NORMAL As Short = 400
    Private Const BOLD As Short = 700
    ''' <summary>
    ''' Quantity text placed in the third column of rows that list one part.
    ''' </summary>
    Private Const ONE_OFF As String = "1x"
    Private Const PAGE_ONE As Integer = 1
    Private Const PAGE_TWO As Integer = 2
    Private Const PAGE_THREE As Integer = 3
    ''' <summary>
    ''' In Print2SpecsSchematic the dotted extension lines start 2.5 above the dimension-arrow row,
    ''' so they cross the arrow heads. The object and image label columns sit 7.5 inside the
    ''' schematic area.
    ''' </summary>
    Private Const SCHEM_BORDER As Double = 2.5
    Private Const SCHEM_BOR_IN_Y As Double = 7.5
    ''' <summary>
    ''' Quantity format for the page-two lists: a count of 1 gives "1x   ", and the trailing spaces
    ''' separate it from the part code appended after it.
    ''' </summary>
    Private Const FMT_QUANT As String = "0x   "

    ''' <summary>
    ''' Opaque accent colour (alpha 255) for the page border pen. The pale tint on the next line
    ''' fills the footer box.
    ''' </summary>
    Private mcolourRalvefen As Color = Color.FromArgb(255, 143, 189, 53)
    Private mcolourRalvefenPale As Color = Color.FromArgb(255, 232, 242, 210)

#End Region

#Region " Enums & Structs & etc "

    ''' <summary>
    ''' One extension-tube row as handed back by SysCaptionExtTubesSorted: caption, length text,
    ''' part numbers and a unit count, which PrintCompExtTubes prints as for example "2x".
    ''' </summary>
    Public Structure ExtTubeDesc

        Public nUnits As Short

        '@ describes ocje
        Public szCapt, _
               szLen, _
               szPartNos, _
               szDrgKey As String

        ''' <summary>
        ''' Clears only the four strings; nUnits keeps whatever value it had.
        ''' </summary>
        Public Sub initialize()
            szCapt = ""
            szDrgKey = ""
            szLen = ""
            szPartNos = ""
        End Sub
    End Structure

    ''' <summary>
    ''' One main-list row for enLT_Mivanex: part code, structure and level.
    ''' </summary>
    Public Structure MivanexPartPrint
        '@--------------------------------------------------------------------------------
        '@<ITEM_CODE_niOITEMCODE>[-<OPTION_CODE_niOOPTIONLEN>]
        '@--------------------------------------------------------------------------------
        Public szPartCode As String, _
               szStructure As String, _
               szLevel As String
        ''' <summary>
        ''' Full row constructor for parts whose structure and level are known. The one-argument
        ''' form below sets only the part code and leaves the other two strings at their default
        ''' value.
        ''' </summary>
        Public Sub New(ByVal iszPartCode As String, ByVal iszStructure As String, ByVal iszLevel As String)
            Me.szPartCode = iszPartCode
            Me.szStructure = iszStructure
            Me.szLevel = iszLevel
        End Sub

        Public Sub New(ByVal iszPartCode As String)
            Me.szPartCode = iszPartCode
        End Sub
    End Structure

    ''' <summary>
    ''' Filled by SelSysData_Configuratorz in Print4DetailsMivanex. The colour arrays hold two
    ''' fore/back pairs.
    ''' </summary>
    Private mszTextVignetWarn(1) As String
    Private mlColorVignetWarn(1, 1) As Color

    ''' <summary>
    ''' Same layout for the image-size warning: two texts and a 2 × 2 colour grid, handed to
    ''' SelSysData_Configuratorz together with the vignette warning arrays.
    ''' </summary>
    Private mszTextImgSizeWarn(1) As String
    Private mlColorImgSizeWarn(1, 1) As Color
    ''' <summary>
    ''' Index values 0 and 1 that name the foreground and background slots of the warning colour
    ''' grids.
    ''' </summary>
    Private Const VIGNET_WARN_COLOR_FORE As Integer = 0 '@ a BRUSH colour
    Private Const VIGNET_WARN_COLOR_BACK As Integer = 1 '@ a BRUSH colour

    Public Enum PrintBitMap
        enPBM_Left
        enPBM_Sym
        enPBM_Right
        enPBM_Box
    End Enum

    ''' <summary>
    ''' Index names for the schematic's X coordinates, ordered left to right: object label, object
    ''' arrow, lens front, flange, lens back, image arrow, image label. Print2SpecsSchematic sizes
    ''' its nCoord array to X_6_IMG_TEXT, so a new member past that one would also need the ReDim
    ''' changed.
    ''' </summary>
    Private Enum SCHX
        X_0_OBJ_TEXT = 0
        X_1_OBJ_LINE = 1
        X_2_LENS_LH = 2
        X_3_LENS_FLANGE = 3
        X_4_LENS_RH = 4
        X_5_IMG_LINE = 5
        X_6_IMG_TEXT = 6
    End Enum

    ''' <summary>
    ''' Index names for the schematic's Y coordinates, ordered top to bottom. The axis is the
    ''' midline, lens top and bottom lie the same distance either side of it, and object top and
    ''' bottom mark the full object height.
    ''' </summary>
    Private Enum SCHY
        Y_0_TOP = 0
        Y_1_DIM = 1
        Y_2_OBJ_TOP = 2
        Y_3_LENS_TOP = 3
        Y_4_AXIS = 4
        Y_5_LENS_BOT = 5
        Y_6_OBJ_BOT = 6
    End Enum

#End Region

#Region " ZZ To be deleted "

    Private Sub zPrintDataGridViewToExcel(ByVal DataGridView1 As DataGridView)

    End Sub

    Private Sub releaseObject(ByVal obj As Object)

        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

#End Region

#Region "PRINT TEXT IN BOX: PrintTextThenBackground"

    ''' <summary>
    ''' Draws text inside a box that shrinks to fit it. The box keeps the text's wrapped height at
    ''' the target width but narrows to the one-line width and is centred when that is narrower. It
    ''' can be bottom-aligned and outlined, and it gets a half-transparent white backing before the
    ''' text goes on top.
    ''' </summary>
    Public Sub PrintTextThenBackground(ByVal objGraphics As Graphics, _
                                   ByVal objFont As System.Drawing.Font, _
                                   ByVal szText As String, _
                                   ByVal rectTrg As Rectangle, _
                                   ByVal stringFormat As StringFormat, _
                                   ByVal bAlignTop As Boolean, _
                                   ByVal bOutlineRect As Boolean, _
                                   ByVal brushForText As Brush)
        Dim rectBox As Rectangle

        Dim brushBack As Brush
        Dim oldCQ As System.Drawing.Drawing2D.CompositingQuality

        Dim nTextWidth As Integer

        ' Inflating by zero returns a copy of rectTrg. Rectangle is a value type, so the edits to
        ' rectBox below leave the caller's rectangle as it was.
        rectBox = Rectangle.Inflate(rectTrg, 0, 0)

        ' Unwrapped measurement: one line, however long the text is; only its width is used.
        Dim objDimensionsOfString As SizeF = objGraphics.MeasureString(szText, objFont)

        ' The height is measured with wrapping at the full target width, so text that needs
        ' several lines keeps the height of all of them even though the width is narrowed below.
        rectBox.Height = CInt(PrintDimsOfTextInRect(objGraphics, objFont, szText, rectTrg.Width).Height)

        ' One-line width plus 1% slack, so the measured text still fits on one line when drawn
        ' into a box exactly that wide.
        nTextWidth = CInt(objDimensionsOfString.Width * 1.01)

        ' Only narrows, never widens. With a 200-wide target at X 0 and a 100-wide text,
        ' nTextWidth is 101 and X moves by (200 − 101) / 2 = 49.5, which CInt rounds to the even
        ' value 50.
        If (rectBox.Width > nTextWidth) Then
            rectBox.X = CInt(rectBox.X + (rectBox.Width - nTextWidth) / 2)
            rectBox.Width = nTextWidth
        End If

        ' When not aligned to the top, the box's bottom edge is put on the target's bottom edge,
        ' so shorter text sits low in the target.
        If (bAlignTop = False) Then
            rectBox.Y = rectTrg.Bottom - rectBox.Height
        End If

        ' The outline is drawn first, so the fill and the text are laid over it.
        If bOutlineRect = True Then
            Dim borderPen As Pen
            borderPen = New Pen(Color.Black, 1)
            objGraphics.DrawRectangle(borderPen, rectBox)
            borderPen.Dispose()
        End If

        ' Alpha 128 out of 255 lets about half of what is already on the page show through the
        ' white backing.
        brushBack = New SolidBrush(Color.FromArgb(128, 255, 255, 255))

        'and draw out the text also This will retrun the DC to an acceptable
        'one so that text is positioned correctly
        oldCQ = objGraphics.CompositingQuality
        ' The previous compositing quality is kept in oldCQ and put back after the text, so later
        ' drawing on the same Graphics is unaffected.
        objGraphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

        'then blend it into the drawn paper:  only for screen outputs!!
        objGraphics.FillRectangle(brushBack, rectBox)

        ' The text is drawn last, inside the narrowed box, using the caller's StringFormat and
        ' brush.
        objGraphics.DrawString(szText, objFont, brushForText, rectBox, stringFormat)

        '@ Reset after q good quality brush variable creation
        objGraphics.CompositingQuality = oldCQ

        brushBack.Dispose()
    End Sub

    ''' <summary>
    ''' Measures text wrapped to the given width; the returned height grows with the number of
    ''' wrapped lines.
    ''' </summary>
    Private Function PrintDimsOfTextInRect(ByVal objGraphics As Graphics, _
                                       ByVal objFont As System.Drawing.Font, _
                                       ByVal szText As String, _
                                       ByVal nTrgWidth As Integer) As SizeF

        Return objGraphics.MeasureString(szText, objFont, nTrgWidth)
    End Function

#End Region

#Region " PRINT PAGES for this SYSTEM "

    ''' <summary>
    ''' Called once per PrintPage event. nPageToPrint names the page to draw and goes up by one at
    ''' the end of every call, so a job must start it at 1 and pass the same variable to each event.
    ''' Page one is drawn for every family; pages two and three have cases only for enLT_MagX and
    ''' enLT_Mivanex.
    ''' </summary>
    Public Sub PrintPagesCurrSystemz(ByVal e As Printing.PrintPageEventArgs, ByRef lSystem As Integer, ByRef nPageToPrint As Integer)

        Dim objGraphics As Graphics
        Dim rectMargin As Rectangle

        Dim szFontName As String
        Dim sFontSize As Single
        Dim penBorder As Pen

        Dim bMorePages As Boolean

        Dim szPageNos As String

        Dim nLensType As CyneTiaLensType

        ' All drawing goes to the event's Graphics; the margin bounds become the frame that every
        ' position below is offset from.
        objGraphics = e.Graphics

        rectMargin = e.MarginBounds

        '@ SETUP font information etc
        szFontName = "Arial"
        ' Body text size in points; headings add H1_Font_INCR or H2_Font_INCR to it.
        sFontSize = 8
        ' Starting value only: PenBorderSetup replaces it with a new pen through its ByRef
        ' parameter, and that new pen is the one disposed after the page.
        penBorder = Pens.AliceBlue
        ' Stays False unless the family is one of the two three-page types, which decides
        ' HasMorePages after page one.
        bMorePages = False

        szPageNos = ""
        ' Only enLT_MagX and enLT_Mivanex systems get three pages and a "Page n of 3" label. Every
        ' other family prints page one only, with no page label.
        nLensType = CType(GetSysDataLensFamily(lSystem), CyneTiaLensType)
        Select Case nLensType
            Case CyneTiaLensType.enLT_MagX, CyneTiaLensType.enLT_Mivanex
                bMorePages = True
                szPageNos = "Page " & CStr(nPageToPrint) & " of 3" 'TOTAL_PAGES
        End Select

        ' Both must run before any page routine: the pen goes to every border, header and footer
        ' drawing, and the font name to every text call.
        PenBorderSetup(penBorder)
        FontSetup(szFontName, sFontSize)

        ' Each case draws its page and then disposes the pen made by PenBorderSetup for this
        ' event; the next event builds a new one.
        Select Case nPageToPrint
            Case 1
                PrintPage01Main(objGraphics, rectMargin, lSystem, nLensType, szFontName, sFontSize, penBorder, szPageNos)
                PenDispose(penBorder)
                ' HasMorePages True makes the print document raise another PrintPage event, which
                ' arrives with nPageToPrint already at 2.
                If bMorePages = False Then
                    e.HasMorePages = False
                Else
                    e.HasMorePages = True
                End If

            Case 2
                Select Case nLensType
                    Case CyneTiaLensType.enLT_MagX
                        PrintPage02MagX(objGraphics, rectMargin, lSystem, szFontName, sFontSize, penBorder, szPageNos)
                        PenDispose(penBorder)
                        e.HasMorePages = True

                    Case CyneTiaLensType.enLT_Mivanex
                        PrintPage02Mivanex(objGraphics, rectMargin, lSystem, szFontName, sFontSize, penBorder, szPageNos)
                        PenDispose(penBorder)
                        e.HasMorePages = True
                End Select

            Case 3
                Select Case nLensType
                    Case CyneTiaLensType.enLT_MagX
                        PrintPage03MagX(objGraphics, rectMargin, lSystem, szFontName, sFontSize, penBorder, szPageNos)
                        PenDispose(penBorder)
                        ' Page three ends the job for both three-page families.
                        e.HasMorePages = False

                    Case CyneTiaLensType.enLT_Mivanex
                        PrintPage03Mivanex(objGraphics, rectMargin, lSystem, szFontName, sFontSize, penBorder, szPageNos)
                        PenDispose(penBorder)
                        e.HasMorePages = False
                End Select
        End Select

        ' Runs after every page, the last one included, so the value left behind is one past the
        ' final page and a new job needs it reset to 1.
        nPageToPrint += 1

    End Sub

    ''' <summary>
    ''' Replaces the caller's pen with a new 3-wide pen in the accent colour. Bevel joins cut the
    ''' outer corners of the thick border rectangle diagonally.
    ''' </summary>
    Private Sub PenBorderSetup(ByRef penBorder As Pen)
        penBorder = New Pen(mcolourRalvefen, 3)
        penBorder.LineJoin = Drawing2D.LineJoin.Bevel
    End Sub

    ''' <summary>
    ''' Switches the font name to the alternative face only when that face is installed. A GDI+ Font
    ''' built from a family name that is not installed falls back to another family, so its Name no
    ''' longer matches the one requested. sFontSize is passed ByVal, so the 8 set here sizes only
    ''' the test font.
    ''' </summary>
    Private Sub FontSetup(ByRef szFontName As String, ByVal sFontSize As Single)

        Dim szFontNameTest As String
        Dim fontTest As Font

        szFontNameTest = "Lucida Sans"
        sFontSize = 8
        fontTest = New Font(szFontNameTest, sFontSize, FontStyle.Regular, GraphicsUnit.Pixel)

        If fontTest.Name = szFontNameTest Then
            szFontName = szFontNameTest
        End If
        ' The test font is needed only for its Name and is released straight away.
        fontTest.Dispose()
    End Sub

    ''' <summary>
    ''' Disposes the pen built by PenBorderSetup once a page has finished drawing with it.
    ''' </summary>
    Private Sub PenDispose(ByRef borderPen As Pen)
        borderPen.Dispose()
    End Sub


#Region " PAGE UP "

    ''' <summary>
    ''' Page one for every family: border, header, specifications with schematic, proposed-system
    ''' details, project notes and footer, in that order, because each section reads and advances
    ''' the shared sY.
    ''' </summary>
    Private Sub PrintPage01Main(ByVal objGraphics As Graphics, _
                              ByVal rectMargin As Rectangle, _
                              ByRef lSystem As Integer, _
                              ByVal nLensType As CyneTiaLensType, _
                              ByVal szFontName As String, _
                              ByVal sFontSize As Single, _
                              ByVal penBorder As Pen, _
                              ByVal szPageNos As String)
        Dim sY As Single

        ' sY is an offset from the margin's top. Print1Header advances it, then Print2Specs sets
        ' it to 120 regardless of that value.
        sY = 0

        ' The border is drawn first, so every later drawing lies on top of it.
        Print0Border(objGraphics, rectMargin, penBorder)
        Print1Header(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY, 1, szPageNos, nLensType)

        Print2Specs(objGraphics, penBorder, rectMargin, szFontName, sFontSize, sY, nLensType)

        ' Details start SECT_GAP below the row where Print2Specs left sY.
        Print4Details(objGraphics, penBorder, rectMargin, szFontName, sFontSize, sY, lSystem, nLensType)

        If nLensType = CyneTiaLensType.enLT_Mivanex Then
            Print6Notes(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem, True)
        Else
            Print6Notes(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem, False)
        End If
        ' The footer is drawn last and places itself from the margin's bottom, not from sY.
        Print7Footer(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY)

    End Sub

    ''' <summary>
    ''' Page two for enLT_MagX: border, header with the page-two caption, the grouped part lists,
    ''' then the footer.
    ''' </summary>
    Private Sub PrintPage02MagX(ByVal objGraphics As Graphics, _
                          ByVal rectMargin As Rectangle, _
                          ByRef lSystem As Integer, _
                          ByVal szFontName As String, _
                          ByVal sFontSize As Single, _
                          ByVal penBorder As Pen, _
                          ByVal szPageNos As String)
        Dim sY As Single

        sY = 0

        Print0Border(objGraphics, rectMargin, penBorder)
        Print1Header(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY, 2, szPageNos, CyneTiaLensType.enLT_MagX)

        ' Sets sY to a fixed 120 itself, so the value Print1Header leaves is not used for the
        ' lists.
        PrintPage02ConfigMagX(objGraphics, rectMargin, lSystem, szFontName, sFontSize, sY)

        Print7Footer(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY)

    End Sub

    ''' <summary>
    ''' Page three for enLT_MagX: after the header, the system drawing starts SMALL_GAP below the
    ''' margin top and the footer is drawn after it.
    ''' </summary>
    Private Sub PrintPage03MagX(ByVal objGraphics As Graphics, _
                          ByVal rectMargin As Rectangle, _
                          ByRef lSystem As Integer, _
                          ByVal szFontName As String, _
                          ByVal sFontSize As Single, _
                          ByVal penBorder As Pen, _
                          ByVal szPageNos As String)
        Dim sY As Single
        Dim lY As Integer

        sY = 0

        Print0Border(objGraphics, rectMargin, penBorder)
        Print1Header(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY, 3, szPageNos, CyneTiaLensType.enLT_MagX)

        ' lY is an absolute page Y, the margin top plus SMALL_GAP, unlike the margin-relative sY
        ' used elsewhere.
        lY = CInt(rectMargin.Top + SMALL_GAP)
        MagX_PrintDrawSystem(objGraphics, _
                             penBorder, _
                             rectMargin, _
                             lSystem, _
                             lY, _
                             120, _
                             25)
        Print7Footer(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY)

    End Sub

    ''' <summary>
    ''' Page two for enLT_Mivanex: the grouped part lists start from the sY that Print1Header
    ''' leaves, one SECT_GAP lower.
    ''' </summary>
    Private Sub PrintPage02Mivanex(ByVal objGraphics As Graphics, _
                          ByVal rectMargin As Rectangle, _
                          ByRef lSystem As Integer, _
                          ByVal szFontName As String, _
                          ByVal sFontSize As Single, _
                          ByVal penBorder As Pen, _
                          ByVal szPageNos As String)
        Dim sY As Single

        sY = 0

        Print0Border(objGraphics, rectMargin, penBorder)
        Print1Header(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY, 2, szPageNos, CyneTiaLensType.enLT_Mivanex)

        ' The lists begin at sY as left by the header, since the first sub-header adds SECT_GAP to
        ' it.
        PrintPage02ConfigMivanex(objGraphics, rectMargin, lSystem, szFontName, sFontSize, sY)

        Print7Footer(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY)

    End Sub

    ''' <summary>
    ''' Page three for enLT_Mivanex: header, the system drawing over the whole margin area, then the
    ''' footer.
    ''' </summary>
    Private Sub PrintPage03Mivanex(ByVal objGraphics As Graphics, _
                          ByVal rectMargin As Rectangle, _
                          ByRef lSystem As Integer, _
                          ByVal szFontName As String, _
                          ByVal sFontSize As Single, _
                          ByVal penBorder As Pen, _
                          ByVal szPageNos As String)
        Dim sY As Single

        sY = 0

        Print0Border(objGraphics, rectMargin, penBorder)
        Print1Header(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY, 3, szPageNos, CyneTiaLensType.enLT_Mivanex)

        PrintPage03ConfigMivanex(objGraphics, rectMargin, lSystem, szFontName, sFontSize, sY)

        Print7Footer(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY)

    End Sub

#End Region

#End Region

#Region " PRINT PAGES: PART 1 : OVERALL BODY "

    ''' <summary>
    ''' Outlines the whole margin rectangle with the page's border pen.
    ''' </summary>
    Private Sub Print0Border(ByVal objGraphics As Graphics, _
                             ByVal rectMargin As Rectangle, _
                             ByVal penBorder As Pen)


        objGraphics.DrawRectangle(penBorder, rectMargin)   '@  whole:  Rectangle(567, 85, 595, 842))   '@ 8.5x11 paper
    End Sub

#Region " HEADER "

    ''' <summary>
    ''' Draws the header box and its contents: title with version, a centred caption on page two,
    ''' date and time, a designer line when one is set, the logo at the right, and the page label on
    ''' the designer row at the right. sY is left on the designer row, below the date line.
    ''' </summary>
    Private Sub Print1Header(ByVal objGraphics As Graphics, _
                             ByVal rectMargin As Rectangle, _
                             ByVal szFontName As String, _
                             ByVal sFontSize As Single, _
                             ByVal penBorder As Pen, _
                             ByRef sY As Single, _
                             ByVal nPage As Integer, _
                             ByVal szPageNos As String, _
                             ByVal nLensType As CyneTiaLensType)

        ' CSApplication supplies the version text appended to the title.
        Dim objSys As New CSApplication

        Dim sX, sPicY As Single
        Dim lH1Hgt, lH2Hgt As Integer

        Dim nFontStyle As FontStyle = FontStyle.Regular
        Dim rectLargestHeader As Rectangle

        ' The header box spans the full margin width and is 100 high, starting at the margin top.
        rectLargestHeader = rectMargin
        rectLargestHeader.Height = H1_HGT


        ' Outlined with the same border pen as the page.
        PrintRect(objGraphics, rectLargestHeader, penBorder)

        ' Logo top: 25 below the sY passed in, which the page routines set to 0.
        sPicY = CSng(sY + H1_TXT_LEFT)

        ' The title row starts a third of the box down: from 0, sY becomes 33.33.
        sY += H1_HGT / 3

        ' sX holds a Y value here, the title row, and the page-two caption reuses it so both lie
        ' on one row.
        sX = sY

        '@ Print SUBSECTION 1 = BLUE company NAME
        lH1Hgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize + H1_Font_INCR, FontStyle.Bold, H1_TXT_LEFT, CInt(sX), StringAlignment.Near, "ValteLix " & objSys.Version)

        ' Only page two gets a centred caption naming the family's configuration data; any family
        ' other than the two cases gets an empty caption.
        If nPage = 2 Then
            Dim szCSVCode As String = ""
            Select Case nLensType
                Case CyneTiaLensType.enLT_MagX
                    szCSVCode = "mag.X configuration data"

                Case CyneTiaLensType.enLT_Mivanex
                    szCSVCode = "Mivanex configuration data"

            End Select
            PrintText(objGraphics, rectMargin, szFontName, sFontSize + H1_Font_INCR, FontStyle.Bold, H1_TXT_MID, CInt(sX), StringAlignment.Center, szCSVCode)
        End If

        ' Uses the VB6 compatibility Format: dddd and mmmm give full weekday and month names, mm
        ' after hh gives minutes, and AM/PM selects a 12-hour clock.
        Dim szDateTime As String = VB6.Format(Now(), "dddd, mmmm dd, yyyy hh:mm AM/PM")
        ' Adds the title's returned height plus 0.2. PrintText rounds the Y with CInt, so
        ' fractions add up: 33.33 + 22 + 0.2 = 55.53 puts the date row at 56.
        sY += lH1Hgt + 0.2
        lH2Hgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize, FontStyle.Regular, H1_TXT_LEFT, CInt(sY), StringAlignment.Near, szDateTime)

        ' sY now points at the row below the date. The designer line, if any, is drawn there
        ' without moving sY further.
        sY += lH2Hgt + 0.2
        ' GetProjectDesigner is called once for the blank test and again for the text.
        If Trim(GetProjectDesigner()) <> "" Then
            szDateTime = "Designer: " & GetProjectDesigner()
            PrintText(objGraphics, rectMargin, szFontName, sFontSize, FontStyle.Regular, H1_TXT_LEFT, CInt(sY), StringAlignment.Near, szDateTime)
        End If


        Dim rectPic As Rectangle
        Dim sX2 As Single
        Dim sBorderPageX As Single

        ' Keeps the designer row's Y so the page label can share that row at the right.
        sX2 = sY    '@store 
        rectPic = rectMargin
        With frmMain.picLogoPrint
            ' Logo height is half the header box; width follows the control's width-to-height
            ' ratio, so a 200 × 50 control gives a 200 × 50 logo and a 100 × 50 control a 100 × 50
            ' one.
            rectPic.Height = CInt(H1_HGT / 2)
            rectPic.Width = CInt(rectPic.Height * .Width / .Height)
        End With
        ' Right-aligns the logo 25 inside the margin's right edge.
        rectPic.X = CInt(rectPic.X + (rectMargin.Width - rectPic.Width - H1_TXT_LEFT))
        ' Y is the margin top plus sPicY, 25 below the header's top edge.
        rectPic.Y = CInt(rectPic.Y + sPicY)
        objGraphics.DrawImage(frmMain.picLogoPrint.Image, rectPic)

        '@ Page nos to right of border
        If Trim(szPageNos) <> "" Then
            ' With Far alignment PrintText ends the text at this X, so the label's right edge lies
            ' 25 inside the margin.
            sBorderPageX = CSng(rectMargin.Width - H1_TXT_LEFT)
            PrintText(objGraphics, _
                      rectMargin, _
                      szFontName, _
                      sFontSize, _
                      nFontStyle, _
                      CInt(sBorderPageX), _
                      CInt(sX2), _
                      StringAlignment.Far, _
                      szPageNos)
        End If

    End Sub

#End Region

#Region " SPECIFICATIONS "

    ''' <summary>
    ''' Prints the specifications block on page one: a heading, the schematic at the right, then
    ''' label and value rows for working distance, object size or magnification, sensor, adapter
    ''' and, except for enLT_Mivanex, CBD. sY is left on the last row printed, not below it.
    ''' </summary>
    Private Sub Print2Specs(ByVal objGraphics As Graphics, _
                            ByVal objPen As Pen, _
                            ByVal rectMargin As Rectangle, _
                            ByVal szFontName As String, _
                            ByVal sFontSize As Single, _
                            ByRef sY As Single, _
                            ByVal nLensType As CyneTiaLensType)

        Dim sSizeDisp As Single

        Dim lTestHgt As Integer
        Dim sBodyPad As Single
        Dim szText As String

        Dim nFontStyle As FontStyle = FontStyle.Regular
        Dim sX As Single
        Dim szSpecSpecDim As String = ""

        Dim szSpecImgSize As String = ""

        Dim szFormUp As String = ""

        Dim rectSchematic As Rectangle

        ' Absolute offset from the margin top, below the 100-high header; whatever Print1Header
        ' left in sY is discarded.
        sY = 120  '@ point below 1 line in header

        '@ Print SUBSECTION 2A = headline ONLY!   @ appears to overlap BODY TEXT!!
        lTestHgt = PrintText(objGraphics, _
                             rectMargin, _
                             szFontName, _
                             sFontSize + H2_Font_INCR, _
                             FontStyle.Bold, _
                             H1_TXT_LEFT, _
                             CInt(sY), _
                             StringAlignment.Near, _
                             "Specifications")

        ' sX again stores a Y: the heading row, which becomes the schematic's top edge.
        sX = sY    '@ store for later: 
        rectSchematic = rectMargin
        ' Right-aligns the 300-wide schematic 10 inside the margin: margin X 50 and width 700 give
        ' X 50 + 700 − 310 = 440.
        rectSchematic.X = CInt(rectSchematic.X + (rectMargin.Width - SCHEM_WIDTH - SCHEM_RIGHT))
        rectSchematic.Y = CInt(rectMargin.Top + sX)
        rectSchematic.Width = CInt(SCHEM_WIDTH)

        Dim objPBSimple As PictureBox = frmMain.picSchematicSimple

        ' Height follows the aspect ratio of the on-screen schematic control: a 300 × 150 control
        ' gives 150, which enLT_Mivanex then reduces to 120.
        rectSchematic.Height = CInt(rectSchematic.Width * objPBSimple.Height / objPBSimple.Width)

        objPBSimple = Nothing

        '@ Scale for Mivanex
        If nLensType = CyneTiaLensType.enLT_Mivanex Then
            ' enLT_Mivanex schematics are drawn at four fifths of that height.
            rectSchematic.Height = CInt(rectSchematic.Height * 4 / 5)
        End If

        ' Drawn before the text rows, which run down the left part of the same area.
        Print2SpecsSchematic(objGraphics, rectSchematic, nLensType)

        ' The first data row sits 1.25 heading heights below the heading.
        sY += lTestHgt * H2_UNDER_SF '1.25 multiplier so gaps a bit larger

        '@--------------------------------------------------------------------------------
        '@ Requirements specifications:  mag/sys, object, gap, image, adapter
        '@--------------------------------------------------------------------------------

        '@ ALT --------------------------------------------------------------------------
        If ReqsGetSpecCongType() = SpecCong.enSC_FrontWD Then
            ' The suffix after the setting name is F.W.D for the front setting and T.W.D. for any
            ' other.
            szFormUp = "F.W.D"
        Else
            szFormUp = "T.W.D."
        End If
        ' lTestHgt from this first regular-size row becomes the step for every following row, so
        ' all rows are spaced alike.
        lTestHgt = PrintText(objGraphics, _
                    rectMargin, _
                    szFontName, _
                    sFontSize, _
                    nFontStyle, _
                    H1_TXT_LEFT, _
                    CInt(sY), _
                    StringAlignment.Near, _
                    GetNameSpecObjCong(ReqsGetSpecCongType()) & " - " & szFormUp)

        ' Value column at 230: the distance with one decimal and "mm", for example 120 prints
        ' "120.0mm".
        PrintText(objGraphics, _
                  rectMargin, _
                  szFontName, _
                  sFontSize, _
                  nFontStyle, _
                  TXT_COL2o2_LEFT, _
                  CInt(sY), _
                  StringAlignment.Near, _
                  VB6.Format(ReqsGetSpecCongVal(), "0.0") & "mm")

        ' Moves one row down; the object row below uses the same step whichever branch prints it.
        sY += lTestHgt

        '@ obj size ----------------------------------------------------------------------
        If ReqsGetSpecObjType() = SpecObjType.enSO_Size Then

            '@ CHOICE 1:  size
            szSpecSpecDim = GetNameSpecObjSizeDim(ReqsGetSpecObjSizeDim())

            ' The stored requirement value is converted with CnvHalfHeightToDispSize before it is
            ' shown.
            sSizeDisp = Calcs.CnvHalfHeightToDispSize(ReqsGetSpecObjSizeVal())

            PrintText(objGraphics, _
                      rectMargin, _
                      szFontName, _
                      sFontSize, _
                      nFontStyle, _
                      H1_TXT_LEFT, _
                      CInt(sY), _
                      StringAlignment.Near, _
                      "Object " & szSpecSpecDim)

            PrintText(objGraphics, _
                      rectMargin, _
                      szFontName, _
                      sFontSize, _
                      nFontStyle, _
                      TXT_COL2o2_LEFT, _
                      CInt(sY), _
                      StringAlignment.Near, _
                      VB6.Format(sSizeDisp, "0.0") & "mm")


        Else
            '@ CHOICE 2:  magnification
            szSpecSpecDim = Print2Secs_MagSizeDim()


            PrintText(objGraphics, _
                      rectMargin, _
                      szFontName, _
                      sFontSize, _
                      nFontStyle, _
                      H1_TXT_LEFT, _
                      CInt(sY), _
                      StringAlignment.Near, _
                      szSpecSpecDim)

            '@ COLUMN 2
            Const FMT As String = "0.00###x"
            ' FMT gives two to five decimals and then a literal x: 0.5 prints "0.50x" and 0.123456
            ' prints "0.12346x".
            PrintText(objGraphics, _
                      rectMargin, _
                      szFontName, _
                      sFontSize, _
                      nFontStyle, _
                      TXT_COL2o2_LEFT, _
                      CInt(sY), _
                      StringAlignment.Near, _
                      VB6.Format(ReqsGetSpecObjSize_Mag, _
                                 FMT))
        End If

        ' sY moves by the first row's height whichever branch printed.
        sY += lTestHgt

        '@ sensor size & adapter --------------------------------------------------------
        getSensorDims(sSizeDisp, sBodyPad)

        '@ Sensor
        If ReqsGetSpecImgSizeType() <> SpecImgSize.enSIS_a_Cust Then

            '@ CHOICE 1a:  sensor
            PrintText(objGraphics, _
                      rectMargin, _
                      szFontName, _
                      sFontSize, _
                      nFontStyle, _
                      H1_TXT_LEFT, _
                      CInt(sY), _
                      StringAlignment.Near, _
                      "Sensor (" & GetNameSpecImgSize(ReqsGetSpecImgSizeType()) & ")")

            ' Both area-sensor branches print the two sizes from getSensorDims as "first x second
            ' mm": 4.8 and 6.4 give "4.8x6.4mm", the x in "0.0x" being a literal character.
            PrintText(objGraphics, _
                      rectMargin, _
                      szFontName, _
                      sFontSize, _
                      nFontStyle, _
                      TXT_COL2o2_LEFT, _
                      CInt(sY), _
                      StringAlignment.Near, _
                      VB6.Format(sSizeDisp, "0.0x") & VB6.Format(sBodyPad, "0.0") & "mm")

        ElseIf Not ReqsGetSpecImgIsLineScan() Then
            '@ CHOICE 1b:  sensor
            PrintText(objGraphics, _
                      rectMargin, _
                      szFontName, _
                      sFontSize, _
                      nFontStyle, _
                      H1_TXT_LEFT, _
                      CInt(sY), _
                      StringAlignment.Near, _
                      "Sensor (" & GetNameSpecImgSize(ReqsGetSpecImgSizeType()) & ")")

            PrintText(objGraphics, _
                      rectMargin, _
                      szFontName, _
                      sFontSize, _
                      nFontStyle, _
                      TXT_COL2o2_LEFT, _
                      CInt(sY), _
                      StringAlignment.Near, _
                      VB6.Format(sSizeDisp, "0.0x") & VB6.Format(sBodyPad, "0.0") & "mm")
        Else
            '@ LINE SENSOR size and line rate, NOT used for lens calcs

            PrintText(objGraphics, _
                      rectMargin, _
                      szFontName, _
                      sFontSize, _
                      nFontStyle, _
                      H1_TXT_LEFT, _
                      CInt(sY), _
                      StringAlignment.Near, _
                      "LineSensor ")

            ' For a line sensor getSensorDims has put the width into sSizeDisp, so only one size
            ' is printed.
            PrintText(objGraphics, _
                      rectMargin, _
                      szFontName, _
                      sFontSize, _
                      nFontStyle, _
                      TXT_COL2o2_LEFT, _
                      CInt(sY), _
                      StringAlignment.Near, _
                      VB6.Format(sSizeDisp, "0.0") & "mm")

        End If

        ' From here each row adds the shared step before printing.
        sY += lTestHgt

        ' The label gains a pointer to page two for enLT_Mivanex, whose value cell is emptied
        ' below.
        szText = "Adapter"
        If nLensType = CyneTiaLensType.enLT_Mivanex Then
            szText += " Mivanex: see page 2"
        End If
        PrintText(objGraphics, _
                  rectMargin, _
                  szFontName, _
                  sFontSize, _
                  nFontStyle, _
                  H1_TXT_LEFT, _
                  CInt(sY), _
                  StringAlignment.Near, _
                  szText)
        ' Name of the adapter chosen in the requirements, printed in the value column.
        szText = GetCameraAdapterName(ReqsGetLINOCameraAdapter())

        ' enLT_Mivanex systems leave the adapter value blank and point to page two.
        If nLensType = CyneTiaLensType.enLT_Mivanex Then
            szText = ""
        End If
        PrintText(objGraphics, _
            rectMargin, _
            szFontName, _
            sFontSize, _
            nFontStyle, _
            TXT_COL2o2_LEFT, _
            CInt(sY), _
            StringAlignment.Near, _
            szText)

        ' enLT_Mivanex systems print no CBD row.
        If nLensType <> CyneTiaLensType.enLT_Mivanex Then

            ' sY moves before this row, so after Print2Specs it points at the last row printed;
            ' Print4Details adds SECT_GAP before its own heading.
            sY += lTestHgt
            PrintText(objGraphics, _
                rectMargin, _
                szFontName, _
                sFontSize, _
                nFontStyle, _
                H1_TXT_LEFT, _
                CInt(sY), _
                StringAlignment.Near, "CBD")


            ' Body length with one decimal, for example 17.5 prints "17.5mm".
            PrintText(objGraphics, _
                rectMargin, _
                szFontName, _
                sFontSize, _
                nFontStyle, _
                TXT_COL2o2_LEFT, _
                CInt(sY), _
                StringAlignment.Near, _
                VB6.Format(GetCameraBodyLen(), "0.0") & "mm")
        End If


    End Sub

    ''' <summary>
    ''' Builds the magnification label from the object's size dimension; a line-scan sensor always
    ''' uses the width dimension, whatever the requirement holds.
    ''' </summary>
    Private Function Print2Secs_MagSizeDim() As String
        Dim nSpecObjSizeDim As SpecObjSizeDim

        nSpecObjSizeDim = CType(ReqsGetSpecObjSizeDim(), SpecObjSizeDim)

        '@ 2D mag line sensor
        If ReqsGetSpecImgIsLineScan() Then
            nSpecObjSizeDim = SpecObjSizeDim.enSOS_width
        End If

        Return "Magnification (" & GetNameSpecObjSizeDim(nSpecObjSizeDim) & ")"

    End Function

    ''' <summary>
    ''' Draws the working-distance schematic into the given rectangle: dimension labels and arrows
    ''' across the top, object and image arrows on each side, dotted leaders, an optical axis, grey
    ''' rays, and three lens boxes. All positions come from two coordinate tables filled from the
    ''' rectangle and one measured label, so the drawing scales with the rectangle.
    ''' </summary>
    Private Sub Print2SpecsSchematic(ByVal objGraphics As Graphics, _
                            ByVal rectSchematic As Rectangle, _
                            ByVal nLensType As CyneTiaLensType)

        '@--------------------------------------------------------------------------------
        '@ design elements on page two
        '@--------------------------------------------------------------------------------
        Dim darkColor As Color
        Dim nSchY, nIncr, nPropGap, nBoxHgt, nArrBoxY As Integer
        Dim nGreyWidth As Integer

        Dim nCoord() As Integer  '@ schematic X coordinate index
        Dim nFrontWid, nMidX, nMidWid, nBackWid As Integer
        Dim nSOLB() As Integer '@ schematic Y coordinate index
        Dim nSideHgt, nMidHgt, nObjWidth, nBoxLensTotWid, nBoxLensWid, yDimTextTop As Integer

        Dim fontSchem As Font
        ' Starts 3 wide in black; it is set to 2 wide with round joins before the lens boxes, the
        ' only shapes drawn with it.
        Dim schemPen As New Pen(Color.Black, 3)

        ' Arrays sized by each enum's last member, giving seven X slots and seven Y slots.
        ReDim nCoord(SCHX.X_6_IMG_TEXT)
        ReDim nSOLB(SCHY.Y_6_OBJ_BOT)

        ' fontSchem is used only to measure the " Object " label; the labels themselves are drawn
        ' by PrintTextIntoBox in a fixed family at the same size.
        fontSchem = New Font(FontForDrg(), _
                             7, _
                             FontStyle.Regular)

        Dim rectLensFront, rectLensMid, rectLensBack, rectMargin, rectText As Rectangle

        '@ ===============================================================================
        '@ PART A.  dimensions for W.D. & F.F.D.   
        '@ ===============================================================================
        Dim sizeWD As SizeF = objGraphics.MeasureString(" Object ", _
                                                        fontSchem)

        ' Everything is laid out inside a 2-unit inset on each side of the schematic rectangle.
        rectMargin = Rectangle.Inflate(rectSchematic, _
                                       -2, _
                                       -2)

        ' Drawing height left after two text rows, one for the dimension label and one for its
        ' arrow: a 146-high inset area with 12-high text leaves 122.
        nSchY = CInt(rectMargin.Height - 2 * sizeWD.Height)
        ' Half of that lies each side of the axis: 61. The lens box half-height is two thirds of
        ' it (41), nIncr one third (20), and the side boxes' half-height nArrBoxY a quarter of
        ' nSchY, CInt(30.5), which rounds to even as 30.
        nPropGap = CInt(0.5 * nSchY)
        nIncr = CInt(nPropGap * 1 / 3)
        nBoxHgt = CInt(nPropGap * 2 / 3)
        nArrBoxY = CInt(0.25 * nSchY)

        '@ ---------------------------------------------------------------------------------
        '@ BOX X COORDS
        '@ ---------------------------------------------------------------------------------
        nCoord(SCHX.X_0_OBJ_TEXT) = CInt(rectMargin.Left + SCHEM_BOR_IN_Y)
        ' Label columns sit 7.5 inside the inset area. CInt rounds halves to even, so with an
        ' inset area from X 2 to 298 they land on 10 and 290.
        nCoord(SCHX.X_6_IMG_TEXT) = CInt(rectMargin.Right - SCHEM_BOR_IN_Y)
        nObjWidth = nCoord(SCHX.X_6_IMG_TEXT) - nCoord(SCHX.X_0_OBJ_TEXT)

        ' Arrow columns are one " Object " width in from the label columns, leaving room for the
        ' labels. With a 40-wide label: 50 and 250.
        nCoord(SCHX.X_1_OBJ_LINE) = CInt(nCoord(SCHX.X_0_OBJ_TEXT) + sizeWD.Width)
        nCoord(SCHX.X_5_IMG_LINE) = CInt(nCoord(SCHX.X_6_IMG_TEXT) - sizeWD.Width)
        nBoxLensTotWid = nCoord(SCHX.X_5_IMG_LINE) - nCoord(SCHX.X_1_OBJ_LINE)

        ' Lens front and back each sit two fifths of the 200 span in from the arrows: 130 and 170,
        ' leaving a lens block 40 wide.
        nCoord(SCHX.X_2_LENS_LH) = CInt(nCoord(SCHX.X_1_OBJ_LINE) + nBoxLensTotWid * 2 / 5)
        nCoord(SCHX.X_4_LENS_RH) = CInt(nCoord(SCHX.X_5_IMG_LINE) - nBoxLensTotWid * 2 / 5)
        nBoxLensWid = nCoord(SCHX.X_4_LENS_RH) - nCoord(SCHX.X_2_LENS_LH)

        ' The flange lies three quarters across the lens block: 130 + 30 = 160, so front-to-flange
        ' is 30 and flange-to-back is 10.
        nCoord(SCHX.X_3_LENS_FLANGE) = CInt(nCoord(SCHX.X_2_LENS_LH) + nBoxLensWid * 3 / 4)

        '@ ---------------------------------------------------------------------------------
        '@ BOX Y COORDS
        '@ ---------------------------------------------------------------------------------
        nSOLB(SCHY.Y_0_TOP) = rectMargin.Top
        nSOLB(SCHY.Y_1_DIM) = CInt(nSOLB(SCHY.Y_0_TOP) + sizeWD.Height)
        nSOLB(SCHY.Y_2_OBJ_TOP) = CInt(nSOLB(SCHY.Y_1_DIM) + sizeWD.Height)
        ' The axis is set before the lens rows because both of them are derived from it.
        nSOLB(SCHY.Y_4_AXIS) = nSOLB(SCHY.Y_2_OBJ_TOP) + nPropGap
        nSOLB(SCHY.Y_3_LENS_TOP) = nSOLB(SCHY.Y_4_AXIS) - nBoxHgt
        nSOLB(SCHY.Y_5_LENS_BOT) = nSOLB(SCHY.Y_4_AXIS) + nBoxHgt
        nSOLB(SCHY.Y_6_OBJ_BOT) = nSOLB(SCHY.Y_4_AXIS) + nPropGap

        '@ --------------------------------------------------------------------------------
        '@ Object to front of Lens: text + arrow + dotted borders
        '@ --------------------------------------------------------------------------------
        rectText = New Rectangle(nCoord(SCHX.X_1_OBJ_LINE), _
                                 nSOLB(SCHY.Y_0_TOP), _
                                 nCoord(SCHX.X_2_LENS_LH) - nCoord(SCHX.X_1_OBJ_LINE), _
                                 nSOLB(SCHY.Y_1_DIM))

        ' Centres the working-distance label over the span from the object arrow to the lens
        ' front.
        PrintTextIntoBox(objGraphics, _
                         rectText, _
                         "Arial", _
                         7, _
                         FontStyle.Regular, _
                         StringAlignment.Center, _
                         "F.W.D")

        ' Double-headed dimension arrow along the dimension row, from the object arrow to the lens
        ' front.
        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_1_OBJ_LINE), _
                       nSOLB(SCHY.Y_1_DIM), _
                       nCoord(SCHX.X_2_LENS_LH), _
                       nSOLB(SCHY.Y_1_DIM), _
                       Drawing2D.LineCap.ArrowAnchor, _
                       Drawing2D.LineCap.ArrowAnchor, _
                       Drawing2D.DashStyle.Solid, _
                       Color.Black, _
                       2)

        ' Dotted leaders from the object label column to the object arrow at the object's top; the
        ' next call does the same at its bottom.
        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_0_OBJ_TEXT), _
                       nSOLB(SCHY.Y_2_OBJ_TOP), _
                       nCoord(SCHX.X_1_OBJ_LINE), _
                       nSOLB(SCHY.Y_2_OBJ_TOP), _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.DashStyle.Dot, _
                       Color.Black, _
                       1)

        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_0_OBJ_TEXT), _
                       nSOLB(SCHY.Y_6_OBJ_BOT), _
                       nCoord(SCHX.X_1_OBJ_LINE), _
                       nSOLB(SCHY.Y_6_OBJ_BOT), _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.DashStyle.Dot, _
                       Color.Black, _
                       1)

        '@ --------------------------------------------------------------------------------
        '@ Flange to image: text + arrow + dotted borders
        '@ --------------------------------------------------------------------------------
        rectText = New Rectangle(nCoord(SCHX.X_3_LENS_FLANGE), _
                                 nSOLB(SCHY.Y_0_TOP), _
                                 nCoord(SCHX.X_5_IMG_LINE) - nCoord(SCHX.X_3_LENS_FLANGE), _
                                 nSOLB(SCHY.Y_1_DIM))

        ' Centres the flange-distance label over the span from the flange to the image arrow.
        PrintTextIntoBox(objGraphics, _
                         rectText, _
                         "Arial", _
                         7, _
                         FontStyle.Regular, _
                         StringAlignment.Center, _
                         "F.F.D")

        ' Double-headed dimension arrow from the flange to the image arrow along the dimension
        ' row.
        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_3_LENS_FLANGE), _
                       nSOLB(SCHY.Y_1_DIM), _
                       nCoord(SCHX.X_5_IMG_LINE), _
                       nSOLB(SCHY.Y_1_DIM), _
                       Drawing2D.LineCap.ArrowAnchor, _
                       Drawing2D.LineCap.ArrowAnchor, _
                       Drawing2D.DashStyle.Solid, _
                       Color.Black, _
                       2)

        ' Dotted leaders on the image side mirror the object-side ones, at the object top and
        ' bottom rows.
        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_5_IMG_LINE), _
                       nSOLB(SCHY.Y_2_OBJ_TOP), _
                       nCoord(SCHX.X_6_IMG_TEXT), _
                       nSOLB(SCHY.Y_2_OBJ_TOP), _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.DashStyle.Dot, _
                       Color.Black, _
                       1)

        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_5_IMG_LINE), _
                       nSOLB(SCHY.Y_6_OBJ_BOT), _
                       nCoord(SCHX.X_6_IMG_TEXT), _
                       nSOLB(SCHY.Y_6_OBJ_BOT), _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.DashStyle.Dot, _
                       Color.Black, _
                       1)

        '@--------------------------------------------------------------------------------
        '@ optical axis
        '@--------------------------------------------------------------------------------
        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_1_OBJ_LINE), _
                       nSOLB(SCHY.Y_4_AXIS), _
                       nCoord(SCHX.X_5_IMG_LINE), _
                       nSOLB(SCHY.Y_4_AXIS), _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.DashStyle.Dash, _
                       Color.Black, _
                       1)

        '@--------------------------------------------------------------------------------
        '@ DIMENSION  TEXT: object & image
        '@-------------------------------------------------------------------------------- 
        yDimTextTop = CInt(nSOLB(SCHY.Y_4_AXIS) - sizeWD.Height / 2)

        ' The label box starts half a text height above the axis, so "Object" and "Image" sit
        ' centred on it; Object is aligned Near in the left label column, Image Far in the right
        ' one.
        rectText = New Rectangle(nCoord(SCHX.X_0_OBJ_TEXT), _
                                 yDimTextTop, _
                                 nCoord(SCHX.X_1_OBJ_LINE) - nCoord(SCHX.X_0_OBJ_TEXT), _
                                 yDimTextTop)

        PrintTextIntoBox(objGraphics, _
                         rectText, _
                         "Arial", _
                         7, _
                         FontStyle.Regular, _
                         StringAlignment.Near, _
                         "Object")

        rectText = New Rectangle(nCoord(SCHX.X_5_IMG_LINE), _
                                 yDimTextTop, _
                                 nCoord(SCHX.X_6_IMG_TEXT) - nCoord(SCHX.X_5_IMG_LINE), _
                                 yDimTextTop)

        PrintTextIntoBox(objGraphics, _
                         rectText, _
                         "Arial", _
                         7, _
                         FontStyle.Regular, _
                         StringAlignment.Far, _
                         "Image")

        '@--------------------------------------------------------------------------------
        '@ OBJECT side: dotted pointers + object arrow
        '@-------------------------------------------------------------------------------- 
        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_0_OBJ_TEXT), _
                       nSOLB(SCHY.Y_2_OBJ_TOP), _
                       nCoord(SCHX.X_0_OBJ_TEXT), _
                       nSOLB(SCHY.Y_3_LENS_TOP) + nIncr, _
                       Drawing2D.LineCap.ArrowAnchor, _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.DashStyle.Dot, _
                       Color.Black, _
                       1)

        ' Dotted arrows run from the object's top and bottom edges toward the axis, stopping nIncr
        ' short of the lens rows: in the example, 26 to 66 and 148 to 108. The arrow head is the
        ' start cap, so it points at the object edge.
        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_0_OBJ_TEXT), _
                       nSOLB(SCHY.Y_6_OBJ_BOT), _
                       nCoord(SCHX.X_0_OBJ_TEXT), _
                       nSOLB(SCHY.Y_5_LENS_BOT) - nIncr, _
                       Drawing2D.LineCap.ArrowAnchor, _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.DashStyle.Dot, _
                       Color.Black, _
                       1)

        ' Solid double arrow over the full object height at the object line; the image side below
        ' gets the same arrow.
        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_1_OBJ_LINE), _
                       nSOLB(SCHY.Y_2_OBJ_TOP), _
                       nCoord(SCHX.X_1_OBJ_LINE), _
                       nSOLB(SCHY.Y_6_OBJ_BOT), _
                       Drawing2D.LineCap.ArrowAnchor, _
                       Drawing2D.LineCap.ArrowAnchor, _
                       Drawing2D.DashStyle.Solid, _
                       Color.Black, _
                       2)

        '@--------------------------------------------------------------------------------
        '@ IMAGE side: image arrow + dotted pointers
        '@--------------------------------------------------------------------------------
        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_5_IMG_LINE), _
                       nSOLB(SCHY.Y_2_OBJ_TOP), _
                       nCoord(SCHX.X_5_IMG_LINE), _
                       nSOLB(SCHY.Y_6_OBJ_BOT), _
                       Drawing2D.LineCap.ArrowAnchor, _
                       Drawing2D.LineCap.ArrowAnchor, _
                       Drawing2D.DashStyle.Solid, _
                       Color.Black, _
                       2)

        ' Image-side dotted arrows match the object side, at the image label column.
        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_6_IMG_TEXT), _
                       nSOLB(SCHY.Y_2_OBJ_TOP), _
                       nCoord(SCHX.X_6_IMG_TEXT), _
                       nSOLB(SCHY.Y_3_LENS_TOP) + nIncr, _
                       Drawing2D.LineCap.ArrowAnchor, _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.DashStyle.Dot, _
                       Color.Black, _
                       1)

        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_6_IMG_TEXT), _
                       nSOLB(SCHY.Y_6_OBJ_BOT), _
                       nCoord(SCHX.X_6_IMG_TEXT), _
                       nSOLB(SCHY.Y_5_LENS_BOT) - nIncr, _
                       Drawing2D.LineCap.ArrowAnchor, _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.DashStyle.Dot, _
                       Color.Black, _
                       1)

        '@--------------------------------------------------------------------------------
        '@ VERTICAL dotted extension lines below the dimension arrows
        '@--------------------------------------------------------------------------------
        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_1_OBJ_LINE), _
                       CInt(nSOLB(SCHY.Y_1_DIM) - SCHEM_BORDER), _
                       nCoord(SCHX.X_1_OBJ_LINE), _
                       nSOLB(SCHY.Y_2_OBJ_TOP), _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.DashStyle.Dot, _
                       Color.Black, _
                       1)

        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_2_LENS_LH), _
                       CInt(nSOLB(SCHY.Y_1_DIM) - SCHEM_BORDER), _
                       nCoord(SCHX.X_2_LENS_LH), _
                       nSOLB(SCHY.Y_3_LENS_TOP), _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.DashStyle.Dot, _
                       Color.Black, _
                       1)

        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_3_LENS_FLANGE), _
                       CInt(nSOLB(SCHY.Y_1_DIM) - SCHEM_BORDER), _
                       nCoord(SCHX.X_3_LENS_FLANGE), _
                       nSOLB(SCHY.Y_3_LENS_TOP), _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.DashStyle.Dot, _
                       Color.Black, _
                       1)

        PrintLineEC(objGraphics, _
                       nCoord(SCHX.X_5_IMG_LINE), _
                       CInt(nSOLB(SCHY.Y_1_DIM) - SCHEM_BORDER), _
                       nCoord(SCHX.X_5_IMG_LINE), _
                       nSOLB(SCHY.Y_2_OBJ_TOP), _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.LineCap.NoAnchor, _
                       Drawing2D.DashStyle.Dot, _
                       Color.Black, _
                       1)

        '@--------------------------------------------------------------------------------
        '@ grey ray lines object -> lens -> image
        '@--------------------------------------------------------------------------------
        nGreyWidth = 1
        ' Grey rays keep the black dimension lines distinct from the optical paths.
        darkColor = Color.Gray

        ' Grey rays converge from the object's top and bottom to the lens front on the axis, and
        ' the two later ones spread from the lens back on the axis to the image's top and bottom.
        PrintLineEC(objGraphics, _
                             nCoord(SCHX.X_1_OBJ_LINE), _
                             nSOLB(SCHY.Y_2_OBJ_TOP), _
                             nCoord(SCHX.X_2_LENS_LH), _
                             nSOLB(SCHY.Y_4_AXIS), _
                             Drawing2D.LineCap.NoAnchor, _
                             Drawing2D.LineCap.NoAnchor, _
                             Drawing2D.DashStyle.Solid, _
                             darkColor, _
                             nGreyWidth)

        PrintLineEC(objGraphics, _
                             nCoord(SCHX.X_1_OBJ_LINE), _
                             nSOLB(SCHY.Y_6_OBJ_BOT), _
                             nCoord(SCHX.X_2_LENS_LH), _
                             nSOLB(SCHY.Y_4_AXIS), _
                             Drawing2D.LineCap.NoAnchor, _
                             Drawing2D.LineCap.NoAnchor, _
                             Drawing2D.DashStyle.Solid, _
                             darkColor, _
                             nGreyWidth)

        PrintLineEC(objGraphics, _
                             nCoord(SCHX.X_4_LENS_RH), _
                             nSOLB(SCHY.Y_4_AXIS), _
                             nCoord(SCHX.X_5_IMG_LINE), _
                             nSOLB(SCHY.Y_2_OBJ_TOP), _
                             Drawing2D.LineCap.NoAnchor, _
                             Drawing2D.LineCap.NoAnchor, _
                             Drawing2D.DashStyle.Solid, _
                             darkColor, _
                             nGreyWidth)

        PrintLineEC(objGraphics, _
                             nCoord(SCHX.X_4_LENS_RH), _
                             nSOLB(SCHY.Y_4_AXIS), _
                             nCoord(SCHX.X_5_IMG_LINE), _
                             nSOLB(SCHY.Y_6_OBJ_BOT), _
                             Drawing2D.LineCap.NoAnchor, _
                             Drawing2D.LineCap.NoAnchor, _
                             Drawing2D.DashStyle.Solid, _
                             darkColor, _
                             nGreyWidth)

        '@--------------------------------------------------------------------------------
        '@ LENS SECTION BOXES: front, middle (to flange) & back
        '@-------------------------------------------------------------------------------- 
        schemPen.LineJoin = Drawing2D.LineJoin.Round
        ' Lens boxes are outlined 2 wide with round corners.
        schemPen.Width = 2

        nMidX = nCoord(SCHX.X_2_LENS_LH)
        nMidWid = nCoord(SCHX.X_3_LENS_FLANGE) - nCoord(SCHX.X_2_LENS_LH)
        nBackWid = nCoord(SCHX.X_4_LENS_RH) - nCoord(SCHX.X_3_LENS_FLANGE)
        ' The front box copies the back box's width, flange to lens back; in the example both are
        ' 10.
        nFrontWid = nBackWid
        nMidHgt = nSOLB(SCHY.Y_5_LENS_BOT) - nSOLB(SCHY.Y_3_LENS_TOP)
        ' Side boxes are half as tall as the object span (2 × 30 = 60) and centred on the axis,
        ' while the middle box spans lens top to lens bottom (82).
        nSideHgt = 2 * nArrBoxY

        rectLensFront = New Rectangle(nCoord(SCHX.X_2_LENS_LH), _
                         nSOLB(SCHY.Y_4_AXIS) - nArrBoxY, _
                         nFrontWid, _
                         nSideHgt)

        ' For enLT_MagX and enLT_Mivanex the middle box starts where the front box ends: 140,
        ' width 20. For other families it starts at the lens front (130, width 30) and, being
        ' filled after the front box, covers it.
        If nLensType = CyneTiaLensType.enLT_Mivanex Or nLensType = CyneTiaLensType.enLT_MagX Then
            nMidX = nMidX + nFrontWid
            nMidWid = nMidWid - nFrontWid
        End If

        rectLensMid = New Rectangle(nMidX, _
                         nSOLB(SCHY.Y_3_LENS_TOP), _
                         nMidWid, _
                         nMidHgt)

        rectLensBack = New Rectangle(nCoord(SCHX.X_3_LENS_FLANGE), _
                         nSOLB(SCHY.Y_4_AXIS) - nArrBoxY, _
                         nBackWid, _
                         nSideHgt)

        ' Filled and outlined in front, middle, back order, so a later box covers an earlier one
        ' where they overlap.
        PrintRectFill(objGraphics, _
                      rectLensFront, _
                      schemPen, _
                      Brushes.Bisque)

        PrintRectFill(objGraphics, _
                      rectLensMid, _
                      schemPen, _
                      Brushes.Bisque)

        PrintRectFill(objGraphics, _
                      rectLensBack, _
                      schemPen, _
                      Brushes.Bisque)

        ' Both were made in this call and are released here; the text drawing used its own fonts.
        schemPen.Dispose()
        fontSchem.Dispose()

    End Sub

#End Region

#Region " Standard "

    ''' <summary>
    ''' Draws one line with its own pen, caps and dash style. The pen is made and disposed on each
    ''' call, so no pen settings carry over from one line to the next.
    ''' </summary>
    Private Sub PrintLineEC(ByVal objGraphics As Graphics, _
                            ByVal nX1 As Integer, _
                            ByVal nY1 As Integer, _
                            ByVal nX2 As Integer, _
                            ByVal nY2 As Integer, _
                            ByVal lineCapA As System.Drawing.Drawing2D.LineCap, _
                            ByVal lineCapB As System.Drawing.Drawing2D.LineCap, _
                            ByVal dash As System.Drawing.Drawing2D.DashStyle, _
                            ByVal colour As Color, _
                            ByVal nWidth As Integer)

        '@----------------------------------------------------------------------------
        '@ DRAWS a line with a shape adjustment to the beginning of the line
        '@ ---------------------------------------------------------------------------

        Dim greyishPen As New Pen(colour, nWidth)

        greyishPen.StartCap = lineCapA
        greyishPen.EndCap = lineCapB
        greyishPen.DashStyle = dash

        objGraphics.DrawLine(greyishPen, _
                             nX1, nY1, nX2, nY2)
        greyishPen.Dispose()

    End Sub

    ''' <summary>
    ''' Returns two display sizes for the sensor, standard or custom alike: an area sensor gives
    ''' height then width, e.g. 4.8 and 6.4 for 1/2 inch; a line sensor gives its width, with sDim2
    ''' set to 0.
    ''' </summary>
    Public Sub getSensorDims(ByRef sDim As Single, _
                             ByRef sDim2 As Single, _
                             ByVal nReqsGetSpecImgSizeType As Integer, _
                             ByVal bReqsGetSpecImgSizeLineSensor As Boolean)

        ' Standard types read both fields of the size table for that type; each passes through
        ' CnvHalfHeightToDispSize before being returned.
        If nReqsGetSpecImgSizeType <> SpecImgSize.enSIS_a_Cust Then
            '@ get standard size here:  the actual one proposed by GetSysDataSensList etc is not relevant - only the actual proposed lens focal length is relevant
            sDim = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeStandardForDisplay(nReqsGetSpecImgSizeType, _
                                                                                     ValteLixConsts.SpecImgSizeFieldBasic.enSIFB_HalfHt))
            sDim2 = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeStandardForDisplay(nReqsGetSpecImgSizeType, _
                                                                                     ValteLixConsts.SpecImgSizeFieldBasic.enSIFB_HalfWdth))
            ' A line sensor keeps only the width: it moves into sDim and sDim2 becomes 0.
            If bReqsGetSpecImgSizeLineSensor Then
                sDim = sDim2
                sDim2 = 0
            End If
        Else
            ' Custom sizes come from the custom size record instead of the table, with the same
            ' height-then-width order for area sensors.
            If Not bReqsGetSpecImgSizeLineSensor Then
                '@ GET ROW
                sDim = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeCustForDisplay(CShort(ValteLixConsts.SpecImgSizeFieldBasic.enSIFB_HalfHt)))
                sDim2 = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeCustForDisplay(CShort(ValteLixConsts.SpecImgSizeFieldBasic.enSIFB_HalfWdth)))
            Else
                sDim = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeCustForDisplay(CShort(ValteLixConsts.SpecImgSizeFieldBasic.enSIFB_HalfWdth)))
                sDim2 = 0 '@ GET LINE SCAN LINE!
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same result as the overload above, but the image-size type and line-scan flag are read from
    ''' the current requirements instead of being passed in; Print2Specs uses this form.
    ''' </summary>
    Public Sub getSensorDims(ByRef sDim As Single, _
                             ByRef sDim2 As Single)

        If ReqsGetSpecImgSizeType() <> SpecImgSize.enSIS_a_Cust Then
            '@ get standard size here:  the actual one proposed by GetSysDataSensList etc is not relevant - only the actual proposed lens focal length is relevant
            sDim = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeStandardForDisplay(ReqsGetSpecImgSizeType(), _
                                                                                     ValteLixConsts.SpecImgSizeFieldBasic.enSIFB_HalfHt))
            sDim2 = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeStandardForDisplay(ReqsGetSpecImgSizeType(), _
                                                                                     ValteLixConsts.SpecImgSizeFieldBasic.enSIFB_HalfWdth))
            ' The line-scan test is made after both standard sizes are read, so the width is
            ' available to move into sDim.
            If ReqsGetSpecImgIsLineScan() Then
                sDim = sDim2
                sDim2 = 0
            End If
        Else
            If Not ReqsGetSpecImgIsLineScan() Then
                '@ GET ROW
                sDim = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeCustForDisplay(CShort(ValteLixConsts.SpecImgSizeFieldBasic.enSIFB_HalfHt)))
                sDim2 = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeCustForDisplay(CShort(ValteLixConsts.SpecImgSizeFieldBasic.enSIFB_HalfWdth)))
            Else
                sDim = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeCustForDisplay(CShort(ValteLixConsts.SpecImgSizeFieldBasic.enSIFB_HalfWdth)))
                sDim2 = 0 '@ GET LINE SCAN LINE!
            End If
        End If
    End Sub

#End Region

#End Region

#Region " PRINT BODY PART of PAGE 2 "


    ''' <summary>
    ''' Adds SECT_GAP and prints a regular-weight heading of the company name followed by " Options"
    ''' at section-heading size. sY is left on the heading row.
    ''' </summary>
    Private Sub Print3Options(ByVal objGraphics As Graphics, _
                              ByVal rectMargin As Rectangle, _
                              ByVal szFontName As String, _
                              ByVal sFontSize As Single, _
                              ByRef sY As Single, _
                              ByRef lSystem As Integer)
        '@--------------------------------------------------------------------------------
        '@ OPTIONS
        '@--------------------------------------------------------------------------------

        Dim nFontStyle As FontStyle = FontStyle.Regular

        sY += SECT_GAP

        PrintText(objGraphics, _
                  rectMargin, _
                  szFontName, _
                  sFontSize + H2_Font_INCR, _
                  nFontStyle, _
                  H1_TXT_LEFT, _
                  CInt(sY), _
                  StringAlignment.Near, _
                  CompanyName() & " Options")

    End Sub

    ''' <summary>
    ''' Prints the "Proposed System" heading and the parts list on page one. For families other than
    ''' enLT_Mivanex it also prints the parts drawing, vignette summary and measured distances. For
    ''' enLT_Mivanex it prints the configuration table instead.
    ''' </summary>
    Private Sub Print4Details(ByVal objGraphics As Graphics, _
                              ByVal penBorder As Pen, _
                              ByVal rectMargin As Rectangle, _
                              ByVal szFontName As String, _
                              ByVal sFontSize As Single, _
                              ByRef sY As Single, _
                              ByRef lSystem As Integer, _
                              ByVal nLensType As CyneTiaLensType)

        Dim nTableHgt As Integer
        Dim nFontStyle As FontStyle = FontStyle.Regular

        ' Looked up once and handed to the lens, retro ring and lens adapter rows; the other
        ' part-row helpers look up what they need themselves.
        Dim szLensName As String = GetDataActual(lSystem, DE.enNDE_L)
        Dim szLensPartNos As String = GetSysDataLensPartNos(lSystem)
        Dim nAdapterType As Short = GetSysDataCameraAdaptType(lSystem)
        ' The focus type decides which order and set of part rows are printed below.
        Dim nFocusType As Short = GetSysDataFocusType(lSystem)

        '@ OPTIONS
        sY += SECT_GAP

        ' The heading text ends with the object size dimension in lower case, so the reader sees
        ' which dimension the proposal was matched on.
        Dim szText As String = "Proposed System [object/image "
        If nLensType = CyneTiaLensType.enLT_Mivanex Then
            szText = "Proposed Mivanex System [object/image "
        End If
        ' Font style 1 is FontStyle.Bold. nTableHgt, the heading's height, is used later as the
        ' spacing unit around the parts drawing.
        nTableHgt = PrintText(objGraphics, _
                              rectMargin, _
                              szFontName, _
                              sFontSize + H2_Font_INCR, _
                              1, _
                              H1_TXT_LEFT, _
                              CInt(sY), _
                              StringAlignment.Near, _
                              szText & LCase(GetNameSpecObjSizeDim(ReqsGetSpecObjSizeDim())) & " matched to specs]")

        ' The first part row sits 1.25 heading heights below the heading.
        sY += nTableHgt * H2_UNDER_SF  '@ 1.25 line gap!

        '@--------------------------------------------------------------------------------
        '@ PART LIST - scheme (not details) 
        '@-------------------------------------------------------------------------------- 

        PrintPrismAdapter(objGraphics, _
                          rectMargin, _
                          szFontName, _
                          sFontSize, _
                          sY, _
                          lSystem)

        '@--------------------------------------------------------------------------------
        '@ --- Lens 
        '@--------------------------------------------------------------------------------
        PrintLens(objGraphics, _
                  rectMargin, _
                  szFontName, _
                  sFontSize, _
                  sY, _
                  lSystem, _
                  nLensType, _
                  szLensName)

        '@--------------------------------------------------------------------------------
        '@ --- Any Retro Ring 
        '@--------------------------------------------------------------------------------
        PrintRetroRing(objGraphics, _
                  rectMargin, _
                  szFontName, _
                  sFontSize, _
                  szLensPartNos, _
                  sY, _
                  lSystem)

        '@--------------------------------------------------------------------------------
        '@ --- Lens Adapter (available for the four different focus types) 'MV52imf
        '@--------------------------------------------------------------------------------
        PrintLensAdaptor_MV52imf(objGraphics, _
                                 rectMargin, _
                                 szFontName, _
                                 sFontSize, _
                                 sY, _
                                 lSystem, _
                                 nLensType, _
                                 nFocusType, _
                                 szLensName, _
                                 szLensPartNos)

        '@--------------------------------------------------------------------------------
        '@ EXTENDS _MANY_ only, not M72, M90, M95:  draws a line
        '@--------------------------------------------------------------------------------
        If Not IsM72M90M95ForModularSmartFocus(nFocusType) Then
            '@--------------------------------------------------------------------------------
            '@ --- Counter Ring 
            '@--------------------------------------------------------------------------------
            PrintCounterRing(objGraphics, _
                      rectMargin, _
                      szFontName, _
                      sFontSize, _
                      sY, _
                      lSystem)

            '@--------------------------------------------------------------------------------
            '@ --- 6xExtension Tubes 
            '@--------------------------------------------------------------------------------
            PrintCompExtTubes(objGraphics, _
                              rectMargin, _
                              szFontName, _
                              sFontSize, _
                              sY, _
                              lSystem)

            '@--------------------------------------------------------------------------------
            '@ --- Focuser 
            '@--------------------------------------------------------------------------------
            PrintCompFocuser_MV52imf(objGraphics, _
                                     rectMargin, _
                                     szFontName, _
                                     sFontSize, _
                                     sY, _
                                     lSystem)

            '@--------------------------------------------------------------------------------
            '@ --- Camera Adapter Adapter (will be more than one type later!!
            '@--------------------------------------------------------------------------------
            PrintCameraAdapterAdapter(objGraphics, _
                                      rectMargin, _
                                      szFontName, _
                                      sFontSize, _
                                      sY, _
                                      lSystem)

            '@--------------------------------------------------------------------------------
            '@ --- Camera Adapter
            '@--------------------------------------------------------------------------------
            Select Case nLensType
                ' Systems of types enLT_MagX and enLT_Mivanex get no camera-adapter row in this
                ' branch. In the other branch the camera adapter is always attempted, the counter
                ' ring is left out, and the extension tubes come last.
                Case CyneTiaLensType.enLT_MagX, CyneTiaLensType.enLT_Mivanex
                    '@ Don't add!

                Case Else
                    ' Reached for families other than enLT_MagX and enLT_Mivanex when
                    ' IsM72M90M95ForModularSmartFocus returned False for the focus type.
                    PrintCameraAdapter_MV52imf(objGraphics, _
                                               rectMargin, _
                                               szFontName, _
                                               sFontSize, _
                                               sY, _
                                               lSystem)
            End Select

        Else

            '@--------------------------------------------------------------------------------
            '@ --- Focuser 
            '@--------------------------------------------------------------------------------
            PrintCompFocuser_MV52imf(objGraphics, _
                                     rectMargin, _
                                     szFontName, _
                                     sFontSize, _
                                     sY, _
                                     lSystem)

            '@--------------------------------------------------------------------------------
            '@ --- Camera Adapter Adapter (will be more than one type later!!
            '@--------------------------------------------------------------------------------
            PrintCameraAdapterAdapter(objGraphics, _
                                      rectMargin, _
                                      szFontName, _
                                      sFontSize, _
                                      sY, _
                                      lSystem)

            '@--------------------------------------------------------------------------------
            '@ --- Camera Adapter
            '@--------------------------------------------------------------------------------
            PrintCameraAdapter_MV52imf(objGraphics, _
                                       rectMargin, _
                                       szFontName, _
                                       sFontSize, _
                                       sY, _
                                       lSystem)


            '@--------------------------------------------------------------------------------
            '@ EXTENDS _MANY_ only, not M72, M90, M95:  draws a line
            '@--------------------------------------------------------------------------------
            PrintCompExtTubes(objGraphics, _
                              rectMargin, _
                              szFontName, _
                              sFontSize, _
                              sY, _
                              lSystem)
            '@--------------------------------------------------------------------------------
        End If

        '@--------------------------------------------------------------------------------
        '@ --- Camera
        '@--------------------------------------------------------------------------------
        PrintCamera(objGraphics, _
                  rectMargin, _
                  szFontName, _
                  sFontSize, _
                  sY, _
                  lSystem)

        '@ -----------------------------------------------------------
        '@ --- Pentax x2 rings 
        '@ -----------------------------------------------------------
        PrintCompPentaxRingsInfo(objGraphics, _
                                 rectMargin, _
                                 szFontName, _
                                 sFontSize, _
                                 sY, _
                                 lSystem)
        '@--------------------------------------------------------------------------------

        If nLensType <> CyneTiaLensType.enLT_Mivanex Then

            ' For families other than enLT_Mivanex, the drawing starts one heading line below the
            ' parts list.
            sY += nTableHgt '@ this caused 2cd line to b gone

            ' Drawing block for families other than enLT_Mivanex; sY has just moved one heading
            ' height below the last part row.
            Dim rectPic As Rectangle
            Dim sPicWidth As Single
            Dim sPicRatio As Single

            ' A copy of the margin rectangle, so X and Y start at the margin's corner and the
            ' offsets below are added to them.
            rectPic = rectMargin

            ' The width cap leaves PIC_HEIGHT of the margin width free to the right: a 700-wide
            ' margin gives at most 550.
            sPicWidth = CSng(rectMargin.Width - PIC_HEIGHT)
            With frmMain.picPartsDrgPrint
                ' Aspect ratio of the main form's parts-drawing control.
                sPicRatio = CSng(.Width / .Height)
            End With

            ' Fixed height of 150; the width is derived from it.
            rectPic.Height = PIC_HEIGHT
            '@ make it wider than much more than 2/3 of page width?
            rectPic.Width = CInt(rectPic.Height * sPicRatio)

            ' A capped drawing moves only 5 in from the margin (25 / 5), using more of the width.
            ' Ratio 4 gives 600, capped to 550 at X + 5; ratio 2 gives 300 at X + 25.
            If rectPic.Width > sPicWidth Then
                rectPic.Width = CInt(sPicWidth)
                rectPic.X = CInt(rectPic.X + H1_TXT_LEFT / 5)
            Else
                rectPic.X = CInt(rectPic.X + H1_TXT_LEFT)
            End If
            ' The drawing's top is the margin top plus sY.
            rectPic.Y = CInt(rectPic.Y + sY)

            objGraphics.DrawImage(frmMain.picPartsDrgPrint.Image, rectPic)
            '@ UNDO the bit at the very beginning of the display routine
            sY -= nTableHgt * 0.5

            '@ summary        
            SystemStandardVignet.PlotVignetInPrintout(objGraphics, rectMargin, rectPic, sY, lSystem)

            ' Starting from S, the sY before the drawing block, the drawing's top is S + h and sY
            ' ends at S + 150 + 2h, one heading height below the drawing's bottom, provided the
            ' vignette plot leaves sY as it was.
            sY += rectPic.Height + nTableHgt * 1.5
        Else
            ' enLT_Mivanex systems print no drawing, only one line of spacing.
            sY += nTableHgt
        End If

#Region " Checks for  2 rings standard  "
        '@ -----------------------------------------------------------
        '@ Lens back to plane of EFL [zoom]
        '@ -----------------------------------------------------------
        Dim szCol2 As String = ""
        ' szCol2 and szCol3 stay empty for the measured-value rows below, so each prints a label
        ' in column one and a value in column four at 450.
        Dim szCol3 As String = ""
        Dim szCol4 As String

        ' None of these value rows print for enLT_Mivanex, whose tables follow at the end instead.
        If nLensType <> CyneTiaLensType.enLT_Mivanex Then

            szText = "EFL [actual]"

            ' "0.0#mm" gives one or two decimals: 12.3 prints "12.3mm" and 12.34 prints "12.34mm".
            szCol4 = VB6.Format(GetDataActual(lSystem, DE.enNDE_DM), "0.0#mm")

            ' Font style 0 is FontStyle.Regular; PrintTable4Col moves sY down by the row height
            ' afterwards.
            PrintTable4Col(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           0, _
                           sY, _
                           szText, _
                           szCol2, _
                           szCol3, _
                           szCol4)
        End If

        '@ -----------------------------------------------------------
        '@ Zoom 
        '@ -----------------------------------------------------------
        If nLensType <> CyneTiaLensType.enLT_Mivanex Then

            ' Labels from GetNameSpecObjCong for the setting values 0 and 1, the lookup the
            ' specifications block uses for the selected setting, each with its actual value.
            szText = GetNameSpecObjCong(0) & " [actual] "

            szCol3 = ""
            ' szCol3 is cleared again before each row so nothing shows in the quantity column.
            szCol4 = VB6.Format(GetDataActual(lSystem, DE.enNDE_ZOOM), "0.0#mm")

            PrintTable4Col(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           0, _
                           sY, _
                           szText, _
                           szCol2, _
                           szCol3, _
                           szCol4)

            szText = GetNameSpecObjCong(1) & " [actual] "
            szCol3 = ""
            szCol4 = VB6.Format(GetDataActual(lSystem, DE.enNDE_ZOOM_PXS), "0.0#mm")

            PrintTable4Col(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           0, _
                           sY, _
                           szText, _
                           szCol2, _
                           szCol3, _
                           szCol4)

            If nLensType <> CyneTiaLensType.enLT_MagX Then
                '@ Don't add!
            End If
        End If


        '@ -----------------------------------------------------------
        '@ Dimensions
        '@ -----------------------------------------------------------
        If nLensType <> CyneTiaLensType.enLT_Mivanex Then

            ' Flange distance row, same layout and format as the rows above.
            szText = "Flange Focal Distance - F.F.D. [actual] "

            PrintTable4Col(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           0, _
                           sY, _
                           szText, _
                           szCol2, _
                           szCol3, _
                           VB6.Format(GetDataActual(lSystem, DE.enNDE_D_F), "0.0#mm"))
        End If

        If nLensType <> CyneTiaLensType.enLT_Mivanex Then

            ' Lens-front to camera-front distance, printed in column four like the others.
            szText = "Lens Front to Camera Front Distance"

            PrintTable4Col(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           0, _
                           sY, _
                           szText, _
                           szCol2, _
                           szCol3, _
                           VB6.Format(GetDataActual(lSystem, DE.enNDE_DB), "0.0#mm"))
        End If

        If nLensType <> CyneTiaLensType.enLT_Mivanex Then

            Dim szAbb As String = ""
            Dim szCol1a As String = ""

            Dim szCol_2 As String = ""
            Dim szCol_3 As String = ""

            Dim szCol_O As String = ""
            Dim szCol_i As String = ""
            Dim szCol_M As String = ""
            Dim szCol_Fn As String = ""

            ' The eight strings passed here are printed after the call as three rows: szAbb with
            ' szCol1a in column four, szCol_2 with szCol_3, then szCol_O, szCol_i, szCol_M and
            ' szCol_Fn across all four columns.
            SchematicSelDataForPrintout(lSystem, szAbb, szCol1a, _
                                           szCol_2, szCol_3, _
                                           szCol_O, szCol_i, _
                                           szCol_M, szCol_Fn)

            PrintTable4Col(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           0, _
                           sY, _
                           szAbb, _
                           szCol2, _
                           szCol3, _
                           szCol1a)

            PrintTable4Col(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           0, _
                           sY, _
                           szCol_2, _
                           szCol2, _
                           szCol3, _
                           szCol_3)

            ' FontStyle.Regular here has the same value as the 0 passed on the rows above.
            PrintTable4Col(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           FontStyle.Regular, _
                           sY, _
                           szCol_O, _
                           szCol_i, _
                           szCol_M, _
                           szCol_Fn)
        End If

#End Region

        ' The enLT_Mivanex tables start at the sY left by the single line of spacing above, since
        ' all the measured-value rows were skipped.
        If nLensType = CyneTiaLensType.enLT_Mivanex Then
            Print4DetailsMivanex(objGraphics, _
                  rectMargin, _
                  szFontName, _
                  sFontSize, _
                  sY, _
                  lSystem)
        End If

    End Sub

    ''' <summary>
    ''' Prints the enLT_Mivanex configuration summary and the field-of-view table, then places
    ''' vignette markers on the FOV cells.
    ''' </summary>
    Private Sub Print4DetailsMivanex(ByVal objGraphics As Graphics, _
                              ByVal rectMargin As Rectangle, _
                              ByVal szFontName As String, _
                              ByVal sFontSize As Single, _
                              ByRef sY As Single, _
                              ByRef lSystem As Integer)


        ' Its size is replaced by the array that SelSysData_Configuratorz returns; indexes 0 to 3
        ' are printed.
        Dim szColC(4) As String


        szColC = SystemMivanex.SelSysData_Configuratorz(lSystem, _
                                                mszTextVignetWarn, _
                                                mlColorVignetWarn, _
                                                mszTextImgSizeWarn, _
                                                mlColorImgSizeWarn)

        ' True prints the layout title above the summary columns.
        PrintTable4ColMivanex(objGraphics, _
                      rectMargin, _
                      szFontName, _
                      sFontSize, _
                      FontStyle.Regular, _
                      sY, _
                      szColC(0), _
                      szColC(1), _
                      szColC(2), _
                      szColC(3), _
                      True)

        Dim szDataFov(,) As String
        Dim BackColorFov(,) As Color

        ' FOV cell texts and background colours, indexed by sensor row and column; row 0 is
        ' printed here.
        SystemMivanex.SelSysDataConfigFOV(szDataFov, BackColorFov)

        ' Receives the highlight rectangles of the FOV columns, slots 0 to 3, so the vignette plot
        ' can place its markers over them.
        Dim rectTableFOVTextPosn(3) As Rectangle

        ' Sensor row 0 also prints the section title and the "[Selected Sensor]" column.
        PrintTable4ColMivanexFov(objGraphics, _
                      rectMargin, _
                      rectTableFOVTextPosn, _
                      szFontName, _
                      sFontSize, _
                      FontStyle.Regular, _
                      sY, _
                      0, _
                      szDataFov, _
                      BackColorFov)

        ' Runs after the table so the rectangles it reads have been filled.
        SystemMivanexVignet.PlotVignetInPrintout(objGraphics, rectMargin, _
                                      rectTableFOVTextPosn, _
                                      sY, _
                                      lSystem)


    End Sub

#Region " CAMERA "

    ''' <summary>
    ''' Prints one adapter-adapter row when ReqsUseLINOCameraAdaptAdapter allows it: either a
    ''' catalogue part, re-captioned as a focus clamp adapter for certain lens and focus
    ''' combinations, or a user-supplied custom adapter with its length.
    ''' </summary>
    Private Sub PrintCameraAdapterAdapter(ByVal objGraphics As Graphics, _
                         ByVal rectMargin As Rectangle, _
                         ByVal szFontName As String, _
                         ByVal sFontSize As Single, _
                         ByRef sY As Single, _
                         ByRef lSystem As Integer)

        '==========================================
        '@ CAMERA ADAPTER ADAPTER (mag.x = PxS adapter + camera flange) ?
        '==========================================
        Dim nFontStyle As FontStyle = FontStyle.Regular
        Dim nLensType, nAdapterType, nFocusType As Short

        Dim szCol1, szCol2 As String

        nLensType = GetSysDataLensFamily(lSystem)
        nFocusType = GetSysDataFocusType(lSystem)
        nAdapterType = GetSysDataCameraAdaptType(lSystem)

        Dim bUserSuppliedCamAdapt As Boolean

        ' The custom-adapter flag both feeds the requirement test and selects which kind of row is
        ' printed.
        bUserSuppliedCamAdapt = GetSysDataHasCustomCameraAdaptorAdaptor(lSystem)

#Region "ACCR_LINO PART : needing an adapter"

        Dim szPartNosSVO As String = ""

        If ReqsUseLINOCameraAdaptAdapter(nLensType, _
                                         bUserSuppliedCamAdapt, _
                                         nAdapterType, _
                                         nFocusType) Then
            '==========================
            '@ COMPONENTS
            '@ 1st BLOCK
            '==========================

            Dim szPartNos As String

            ' Catalogue path: the part number comes from the same four values the requirement test
            ' used.
            If bUserSuppliedCamAdapt = False Then
                szCol1 = "Adapter Adapter"
                szCol2 = ""
                szPartNos = GetCameraAdapterAdapterPartNos( _
                                                           nLensType, _
                                                           bUserSuppliedCamAdapt, _
                                                           nAdapterType, _
                                                           nFocusType)
                ' CustomPartNos_UIOnly turns the part number into the form shown in the fourth
                ' column; the raw number is used only for that call.
                szPartNosSVO = CustomPartNos_UIOnly(szPartNos)

                Dim szPartNos2 As String = GetSysDataLensPartNos(lSystem)

                ' The caption changes when IsdFineHRM_FocusClampCombo54 accepts the focus type
                ' with the lens part numbers; the part number stays the same.
                If IsdFineHRM_FocusClampCombo54(nFocusType, szPartNos2) Then
                    szCol1 = "Focus Clamp Adapter"
                End If
            Else
                ' Custom path: column two shows the length, so 12.5 gives "Length is 12.5mm", and
                ' the fixed "User Supplied!" text replaces a part number.
                szCol1 = "Custom Adapter"
                Dim sCustomLen As Single = GetSysDataCustomCameraAdaptorAdaptorLen(lSystem)
                szCol2 = "Length is " & Format(sCustomLen, "0.0#") & "mm"
                szPartNos = "User Supplied!"
                szPartNosSVO = szPartNos
            End If

            ' The row spacing is added before the row; PrintTable4Col adds the row height after
            ' it.
            sY += msLineHght

            PrintTable4Col(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           nFontStyle, _
                           sY, _
                           szCol1, szCol2, ONE_OFF, szPartNosSVO)


        End If

#End Region

    End Sub

    ''' <summary>
    ''' Prints the camera row from the camera data: maker plus " Camera", model name, "1x" and part
    ''' numbers.
    ''' </summary>
    Private Sub PrintCamera(ByVal objGraphics As Graphics, _
                            ByVal rectMargin As Rectangle, _
                            ByVal szFontName As String, _
                            ByVal sFontSize As Single, _
                            ByRef sY As Single, _
                            ByRef lSystem As Integer)

        '@ --- Camera
        '@--------------------------------------------------------------------------------
        Dim nFontStyle As FontStyle = FontStyle.Regular
        Dim szCol1, szCol2, szCol3 As String

        ' Nothing is printed, and sY does not move, unless camera data is in use.
        If ReqsGetCD_UseCameraData() Then

            szCol1 = GetCD_Maker() & " Camera"
            szCol2 = GetCD_CameraName()
            szCol3 = GetCD_PartNos() '@ NOT supplied by us

            sY += msLineHght

            PrintTable4Col(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           nFontStyle, _
                           sY, _
                           szCol1, _
                           szCol2, ONE_OFF, szCol3)
        End If


    End Sub

    ''' <summary>
    ''' Prints the camera-adapter row when required. For enLT_MagX and enLT_Mivanex the adapter length
    ''' is added in brackets, for example "[12.5mm]".
    ''' </summary>
    Private Sub PrintCameraAdapter_MV52imf(ByVal objGraphics As Graphics, _
                          ByVal rectMargin As Rectangle, _
                          ByVal szFontName As String, _
                          ByVal sFontSize As Single, _
                          ByRef sY As Single, _
                          ByRef lSystem As Integer)

        '@==========================================
        '@ CAMERA ADAPTER (mag.x = PxS adapter) 
        '@==========================================
        Dim nFontStyle As FontStyle = FontStyle.Regular
        Dim nLensType, nAdapterType, nFocusType As Short

        Dim sAdapterLens As Single = 0

        Dim szPartNosSVO As String = ""
        Dim szCol1, szCol2, szLensPartNos As String

        nLensType = GetSysDataLensFamily(lSystem)
        nFocusType = GetSysDataFocusType(lSystem)
        nAdapterType = GetSysDataCameraAdaptType(lSystem)

        szLensPartNos = GetSysDataLensPartNos(lSystem)

#Region "MV52imf"

        ' Row printed only when ReqsUseLINOCameraAdapt_MV52imf accepts the family, focus type,
        ' adapter type and lens part numbers.
        If Requirements.ReqsUseLINOCameraAdapt_MV52imf(nLensType, _
                                               nFocusType, _
                                               nAdapterType, _
                                               szLensPartNos) = True Then
            '==========================
            '@ COMPONENTS
            '@ 1st BLOCK
            '==========================

            Dim szPartNos As String
            Dim nReqsGetLINOCameraAdapter As Short

            szCol1 = "Camera Adapter"
            ' The adapter chosen in the requirements gives both the name in column two and the
            ' part-number lookup below.
            nReqsGetLINOCameraAdapter = Requirements.ReqsGetLINOCameraAdapter()

            szCol2 = GetCameraAdapterName(nReqsGetLINOCameraAdapter)
            Select Case nLensType
                Case CyneTiaLensType.enLT_MagX, CyneTiaLensType.enLT_Mivanex
                    ' The bracketed length comes from the custom adapter-adapter length, formatted
                    ' "0.0#": 12.5 gives " [12.5mm]".
                    sAdapterLens = GetSysDataCustomCameraAdaptorAdaptorLen(lSystem)
                    szCol2 &= " [" & Format(sAdapterLens, "0.0#") & "mm]"
            End Select

            ' Part numbers depend on the system, family, chosen adapter and focus type; column
            ' four shows their display form.
            szPartNos = GetCameraAdapterPartNos(lSystem, nLensType, Requirements.ReqsGetLINOCameraAdapter(), nFocusType)
            szPartNosSVO = CustomPartNos_UIOnly(szPartNos)

            sY += msLineHght

            PrintTable4Col(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           nFontStyle, _
                           sY, _
                           szCol1, szCol2, ONE_OFF, szPartNosSVO)

        End If

#End Region

    End Sub

#End Region

#Region " FOCUS "

    ''' <summary>
    ''' Prints the lens row. For enLT_MagX and enLT_Mivanex it adds a row pointing to page two.
    ''' </summary>
    Private Sub PrintLens(ByVal objGraphics As Graphics, _
                          ByVal rectMargin As Rectangle, _
                          ByVal szFontName As String, _
                          ByVal sFontSize As Single, _
                          ByRef sY As Single, _
                          ByRef lSystem As Integer, _
                          ByVal nLensType As Integer, _
                          ByVal szLensName As String)
        '@--------------------------------------------------------------------------------
        '@ --- Lens
        '@--------------------------------------------------------------------------------


        PrintTable4Col(objGraphics, _
                       rectMargin, _
                       szFontName, _
                       sFontSize, _
                       0, _
                       sY, _
                       CompanyName() & " Lens", _
                       szLensName, _
                       ONE_OFF, _
                       SystemDisplayPartCodeLocalised(lSystem))
        '@--------------------------------------------------------------------------------
        '@ Resume: next page pointers
        '--------------------------------------------------------------------------------

        Select Case nLensType
            ' The pointer row sits one msLineHght lower and fills only column one; its leading
            ' spaces indent it under the lens caption.
            Case CyneTiaLensType.enLT_MagX
                sY += msLineHght
                Dim szTmp As String = "        [mag.x system configuration detailed on next page]"
                PrintTable4Col(objGraphics, _
                               rectMargin, _
                               szFontName, _
                               sFontSize, _
                               0, _
                               sY, _
                               szTmp, _
                               "", _
                               "", _
                               "")

            Case CyneTiaLensType.enLT_Mivanex
                sY += msLineHght
                Dim szTmp As String = "        [Mivanex system configuration detailed on next page]"
                PrintTable4Col(objGraphics, _
                               rectMargin, _
                               szFontName, _
                               sFontSize, _
                               0, _
                               sY, _
                               szTmp, _
                               "", _
                               "", _
                               "")
        End Select


    End Sub

#Region " MV52imf : for eg MV52IMF24M "

    ''' <summary>
    ''' Prints the lens-adapter row when ReqsUseLINOLensAdapt_MV52imf allows it, marking V-groove
    ''' adapters in column two. Unlike most part rows it adds no msLineHght before the row.
    ''' </summary>
    Private Sub PrintLensAdaptor_MV52imf(ByVal objGraphics As Graphics, _
                          ByVal rectMargin As Rectangle, _
                          ByVal szFontName As String, _
                          ByVal sFontSize As Single, _
                          ByRef sY As Single, _
                          ByRef lSystem As Integer, _
                          ByVal nLensType As Integer, _
                          ByVal nFocusType As Integer, _
                          ByVal szLensName As String, _
                          ByVal szLensPartNos As String)

        Dim bIsReversed As Boolean
        Dim szText As String
        Dim szCol2 As String = ""

        ' Reversed mounting feeds both the requirement test and the V-groove test.
        bIsReversed = Systems.IsSystemReversed(lSystem)

#Region "ADDON PART : needing an adapter"

        '@----------------------------------------------------------------------------
        '@  Criteria to use
        '@----------------------------------------------------------------------------
        szText = "Lens Adapter"

        Dim szCol3, szCol4 As String

        szCol3 = ""
        szCol4 = ""

        If Requirements.ReqsUseLINOLensAdapt_MV52imf(nLensType, _
                                               nFocusType, _
                                               szLensName, _
                                               szLensPartNos, _
                                               bIsReversed) = True Then

            ' Column two stays empty unless IsLensUseVGrooveAdaptorforModFocus_MV52imf accepts the
            ' lens part numbers with the reversal flag.
            If IsLensUseVGrooveAdaptorforModFocus_MV52imf(szLensPartNos, bIsReversed) Then
                szCol2 = "V-Groove"
            End If

            ' Part numbers come from Systems.SysCaptionLensAdapterPartNos; column four prints
            ' their display form.
            szCol3 = Systems.SysCaptionLensAdapterPartNos(lSystem)
            szCol4 = CustomPartNos_UIOnly(szCol3)

            PrintTable4Col(objGraphics, _
                                rectMargin, _
                                szFontName, _
                                sFontSize, _
                                0, _
                                sY, _
                                szText, _
                                szCol2, _
                                ONE_OFF, _
                                szCol4)
        End If

#End Region

    End Sub

#End Region
#End Region

    ''' <summary>
    ''' Prints the prism-module row, the first row of the parts list, when the system has one.
    ''' Column one shows szPartNos as GetSysPrismModulePartNos leaves it, and the spacing is added
    ''' after the row rather than before.
    ''' </summary>
    Private Sub PrintPrismAdapter(ByVal objGraphics As Graphics, _
                          ByVal rectMargin As Rectangle, _
                          ByVal szFontName As String, _
                          ByVal sFontSize As Single, _
                          ByRef sY As Single, _
                          ByRef lSystem As Integer)
        '==========================================
        '@ Prism 
        '@==========================================

        Dim szPartNos As String

        Dim szCol1, szCol2, szCol3 As String

        szCol1 = ""
        szPartNos = ""
        szCol2 = ""
        szCol3 = ""

#Region "Prism unit: general for all"

        ' Without a prism module nothing is printed and sY is unchanged.
        If GetSysHasPrismModule(lSystem) Then
            szCol2 = GetSysPrismModulePartNos(lSystem, szPartNos)
            szCol3 = CustomPartNos_UIOnly(szCol2)

            PrintTable4Col(objGraphics, _
                                rectMargin, _
                                szFontName, _
                                sFontSize, _
                                0, _
                                sY, _
                                szPartNos, _
                                szCol1, _
                                ONE_OFF, _
                                szCol3)
            sY += msLineHght
        End If

#End Region

    End Sub


#Region " COMPONENT ADDONS "

#Region " SENSOR: process image "

    ''' <summary>
    ''' Prints the counter-ring row when ReqsUseLINOCounterRing accepts the lens family and focus
    ''' type.
    ''' </summary>
    Private Sub PrintCounterRing(ByVal objGraphics As Graphics, _
                      ByVal rectMargin As Rectangle, _
                      ByVal szFontName As String, _
                      ByVal sFontSize As Single, _
                      ByRef sY As Single, _
                      ByRef lSystem As Integer)
        '==========================================
        '@ COUNTER RING 
        '@==========================================
        Dim nFontStyle As FontStyle = FontStyle.Regular

        Dim nLensType, nFocusType As Short

        Dim szCol1, szCol2 As String
        Dim szCol3 As String = ""

        nLensType = GetSysDataLensFamily(lSystem)
        nFocusType = GetSysDataFocusType(lSystem)

        If ReqsUseLINOCounterRing(nLensType, nFocusType) Then
            '@ APPARENTLY with only some lenses and for M42 cameras - not m75/m90
            '@ 4 x C strips needed to make ring at S52 or M44 wide, M52 full frame:
            '@ also for extending lens when extension ring is reversed (not used)
            '@ Only for M42 male, so needed with MV's 
            szCol1 = "Counter Ring"
            ' Part numbers depend only on family and focus type; column two stays empty.
            szCol2 = GetCounterRingPartNos(nLensType, nFocusType)
            szCol3 = CustomPartNos_UIOnly(szCol2)

            sY += msLineHght

            PrintTable4Col(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           nFontStyle, _
                           sY, _
                           szCol1, _
                           "", ONE_OFF, szCol3)

        End If

    End Sub

    ''' <summary>
    ''' Prints a retro-ring row only for reversed systems whose lens part number has one.
    ''' </summary>
    Private Sub PrintRetroRing(ByVal objGraphics As Graphics, _
                          ByVal rectMargin As Rectangle, _
                          ByVal szFontName As String, _
                          ByVal sFontSize As Single, _
                          ByRef szLensPartNos As String, _
                          ByRef sY As Single, _
                          ByRef lSystem As Integer)
        '@==========================================
        '@@ RETRO RING n/a for parts up to 660mm focal
        '@==========================================
        Dim szCol3 As String = ""

        Dim nFontStyle As FontStyle = FontStyle.Regular
        Dim szCol1, szCol2 As String

        '@ ONLY VALID IF REVERSED!!
        If Systems.IsSystemReversed(lSystem) Then

            ' LensHasRetroRing decides from the lens part number alone; the ring part number is
            ' derived from it as well.
            If ValteLixConsts.LensHasRetroRing(szLensPartNos) Then
                szCol1 = "Retro Ring"
                szCol2 = GetRetroRingPartNos(szLensPartNos)
                '@ For UI ONLY
                szCol3 = CustomPartNos_UIOnly(szCol2)

                sY += msLineHght

                PrintTable4Col(objGraphics, _
                               rectMargin, _
                               szFontName, _
                               sFontSize, _
                               nFontStyle, _
                               sY, _
                               szCol1, _
                               "", ONE_OFF, szCol3)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Prints one row per tube type after SysCaptionExtTubesSorted has filled nUnits and
    ''' arrExtTubes. Rows read indexes 1 to nUnits, so index 0 is never printed and a count of 0
    ''' prints nothing.
    ''' </summary>
    Private Sub PrintCompExtTubes(ByVal objGraphics As Graphics, _
                          ByVal rectMargin As Rectangle, _
                          ByVal szFontName As String, _
                          ByVal sFontSize As Single, _
                          ByRef sY As Single, _
                          ByRef lSystem As Integer)
        '==========================================
        '@ EXTENSION TUBES ALL FOCAL LENGTHS = OCJE-A-D + M10
        '@==========================================
        Dim nUnits, nFunctionReturn, nLensType, _
                nAdapterType, nFocusType As Short

        '@ Print out the extension tubes                        
        Dim arrExtTubes(1) As ExtTubeDesc

        Dim szCap1, szCap2, szCap3 As String

        szCap1 = ""
        szCap2 = ""
        szCap3 = ""

        Dim nFontStyle As FontStyle = FontStyle.Regular


        nLensType = GetSysDataLensFamily(lSystem)
        nFocusType = GetSysDataFocusType(lSystem)
        nAdapterType = GetSysDataCameraAdaptType(lSystem)

        nFunctionReturn = SysExtTubeNos(lSystem)

        '@ Print OCJE-A-D+PENTAX, not standard flange length of ~45.5mm
        '@ = first line
        SysCaptionExtTubesSorted(lSystem, nUnits, arrExtTubes)

        ' Each row: caption, length text, unit count as "0x" (3 gives "3x") and the part number's
        ' display form, one msLineHght below the previous row.
        For nIndex As Short = 1 To nUnits

            sY += msLineHght

            With arrExtTubes(nIndex)
                szCap1 = .szCapt
                szCap2 = .szPartNos
                szCap3 = CustomPartNos_UIOnly(szCap2)

                PrintTable4Col(objGraphics, _
                               rectMargin, _
                               szFontName, _
                               sFontSize, _
                               nFontStyle, _
                               sY, _
                               szCap1, _
                               .szLen, VB6.Format(.nUnits, "0x"), szCap3)

            End With
        Next nIndex

    End Sub

    ''' <summary>
    ''' When the system uses external rings, prints a fixed notice in column two only, one
    ''' msLineHght below the previous row.
    ''' </summary>
    Private Sub PrintCompPentaxRingsInfo(ByVal objGraphics As Graphics, _
                 ByVal rectMargin As Rectangle, _
                 ByVal szFontName As String, _
                 ByVal sFontSize As Single, _
                 ByRef sY As Single, _
                 ByVal lSystem As Integer)

        If GetSysHasPentaxExtRings(lSystem) Then
            sY += msLineHght

            Dim szText As String = "NB Extension RINGS are NOT supplied by Ralvefen"

            PrintTable4Col(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           0, _
                           sY, _
                           "", _
                           szText, "", "")
        End If
    End Sub
    '@--------------------------------------------------------------------------------
    '@        
    '@--------------------------------------------------------------------------------
    Private Sub PrintCompFocuser_MV52imf(ByVal objGraphics As Graphics, _
                                         ByVal rectMargin As Rectangle, _
                                         ByVal szFontName As String, _
                                         ByVal sFontSize As Single, _
                                         ByRef sY As Single, _
                                         ByRef lSystem As Integer)
        '@==========================================
        '@ FOCUSER + PartNos
        '@==========================================
        Dim nLensType, nFocusType As Short

        Dim szCol1 As String
        Dim szCol2 As String
        Dim szCol3 As String = ""
        Dim szCol4 As String = ""
        Dim nFontStyle As FontStyle = FontStyle.Regular
        Dim szLensPartNos As String

        szCol1 = "Focuser"
        szCol2 = ""
        szLensPartNos = GetSysDataLensPartNos(lSystem)
        nLensType = GetSysDataLensFamily(lSystem)
        nFocusType = GetSysDataFocusType(lSystem)

        ' Row printed only when ReqsUseLINOFocuser_MV52imf accepts the family, focus type and lens
        ' part numbers; SysCaptionFocuserPartNos then supplies column two and the part number in
        ' szCol3.
        If Requirements.ReqsUseLINOFocuser_MV52imf(nLensType, _
                                                    nFocusType, _
                                                    szLensPartNos) = True Then

            sY += msLineHght

            SysCaptionFocuserPartNos(lSystem, nLensType, nFocusType, szCol2, szCol3)

            ' Column four shows the display form of the part number, not the raw value in szCol3.
            szCol4 = CustomPartNos_UIOnly(szCol3)

            PrintTable4Col(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           nFontStyle, _
                           sY, _
                           szCol1, _
                           szCol2, _
                            ONE_OFF, _
                           szCol4)
        End If

    End Sub

#End Region

#Region " PRINT TABLE NFCOLS & TEXT "

    ''' <summary>
    ''' Prints one four-column row at X 25, 200, 400 and 450 in a single font and moves sY down by
    ''' one line. Every column is drawn even when its text is empty.
    ''' </summary>
    Private Sub PrintTable4Col(ByVal objGraphics As Graphics, _
                                        ByVal rectMargin As Rectangle, _
                                        ByVal szFontName As String, _
                                        ByVal sFontSize As Single, _
                                        ByVal nFontweight As FontStyle, _
                                        ByRef sY As Single, _
                                        ByRef szCol1 As String, _
                                        ByRef szCol2 As String, _
                                        ByRef szCol3 As String, _
                                        ByRef szCol4 As String)

        Dim lSpLineHgt As Integer

        ' PrintText's height depends only on the font, so the first column's value serves for the
        ' whole row.
        lSpLineHgt = PrintText(objGraphics, _
                               rectMargin, _
                               szFontName, _
                               sFontSize, _
                               nFontweight, _
                               TXT_COL1o3_LEFT, _
                               CInt(sY), _
                               StringAlignment.Near, _
                               szCol1)

        PrintText(objGraphics, _
                  rectMargin, _
                  szFontName, _
                  sFontSize, _
                  nFontweight, _
                  TXT_COL2o3_LEFT, _
                  CInt(sY), _
                  StringAlignment.Near, _
                  szCol2)

        PrintText(objGraphics, _
                   rectMargin, _
                   szFontName, _
                   sFontSize, _
                   nFontweight, _
                   TXT_COL3o3_LEFT, _
                   CInt(sY), _
                   StringAlignment.Near, _
                   szCol3)

        PrintText(objGraphics, _
                   rectMargin, _
                   szFontName, _
                   sFontSize, _
                   nFontweight, _
                   TXT_COL4o3_LEFT, _
                   CInt(sY), _
                   StringAlignment.Near, _
                   szCol4)

        ' Rows stack with no extra gap; callers add msLineHght or section gaps themselves.
        sY += lSpLineHgt

    End Sub

    ''' <summary>
    ''' Prints the four-column enLT_Mivanex summary with an optional layout title. The number of
    ''' columns shown depends on the configured layout.
    ''' </summary>
    Private Sub PrintTable4ColMivanex(ByVal objGraphics As Graphics, _
                      ByVal rectMargin As Rectangle, _
                      ByVal szFontName As String, _
                      ByVal sFontSize As Single, _
                      ByVal nFontweight As FontStyle, _
                      ByRef sY As Single, _
                      ByRef szCol1 As String, _
                      ByRef szCol2 As String, _
                      ByRef szCol3 As String, _
                      ByRef szCol4 As String, _
                      ByVal bSummaryData As Boolean)

        ' Used only to measure the line height, 1.2 times the font height at the size passed in.
        Dim font1 As New Font(szFontName, sFontSize, nFontweight)
        Dim brushText As Brush

        brushText = Brushes.Black
        '@ calc height of text line
        Dim lTxtHgt As Integer = CInt(font1.GetHeight * 1.2)

        Dim lTxtStartX As Single = 25
        Dim lColWidth1 As Single
        Dim backColor As Color

        ' Column width is half the margin width less 25 on each side, halved again for the dual
        ' layout. A 650-wide margin gives 300 single, with columns at 25 and 325, or 150 dual,
        ' with columns at 25, 175, 325 and 475.
        lColWidth1 = (rectMargin.Width - (25 * 2)) / 2
        backColor = Color.White

        ' Columns are drawn one size smaller than the size used for lTxtHgt, so each line gets
        ' extra room.
        sFontSize -= 1
        Dim bDualChannel As Boolean

        If SystemMivanexConfiguration.ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            lColWidth1 /= 2
        End If
        bDualChannel = False

        If bSummaryData Then
            Dim szText As String = ""
            If SystemMivanexConfiguration.ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
                szText = "Single Channel Layout"
            Else
                szText = "Dual Channel Layout"
                ' In the dual layout bDualChannel turns on colon splitting for columns 1 and 3
                ' only; columns 2 and 4 keep their text as given.
                If bSummaryData Then
                    bDualChannel = True
                End If
            End If
            ' Centred at 25 plus a third of the margin width: about 242 for a 650-wide margin.
            PrintText(objGraphics, _
                    rectMargin, _
                    szFontName, _
                    sFontSize + 2, _
                    FontStyle.Bold, _
                    CInt(lTxtStartX + (rectMargin.Width / 3)), _
                    CInt(sY), _
                    StringAlignment.Center, _
                    szText)

            ' The title takes one and a half line heights.
            sY += lTxtHgt * 1.5
        End If


        '@ +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '@ TABLE - HORIZONTAL ROW CONTAINING DIFFERING HGT LINES + VERTICAL SORT
        '@ +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++        
        Dim nLinesText As Integer
        Dim nLinesTextMax As Integer

#Region " col 1 "

        PrintTable4ColMivanexOne(objGraphics, _
                       rectMargin, _
                       szFontName, _
                       sFontSize, _
                       nFontweight, _
                       lTxtStartX, _
                       sY, _
                       lColWidth1, _
                       szCol1, _
                       backColor, _
                       nLinesText, _
                       lTxtHgt, 0, bDualChannel)

        ' The tallest column sets the row height, since columns can wrap to different line counts.
        nLinesTextMax = nLinesText
#End Region

        lTxtStartX += lColWidth1

#Region " col 2 "
        PrintTable4ColMivanexOne(objGraphics, _
                       rectMargin, _
                       szFontName, _
                       sFontSize, _
                       nFontweight, _
                       lTxtStartX, _
                       sY, _
                       lColWidth1, _
                       szCol2, _
                       backColor, _
                       nLinesText, _
                       lTxtHgt, 0, False)

        nLinesTextMax = Math.Max(nLinesTextMax, nLinesText)
#End Region
        ' Columns 3 and 4 are printed only in the dual layout; in the single layout szCol3 and
        ' szCol4 are not shown.
        If SystemMivanexConfiguration.ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            lTxtStartX += lColWidth1

#Region " col 3 "
            PrintTable4ColMivanexOne(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           nFontweight, _
                           lTxtStartX, _
                           sY, _
                           lColWidth1, _
                           szCol3, _
                           backColor, _
                           nLinesText, _
                           lTxtHgt, 0, bDualChannel)

            nLinesTextMax = Math.Max(nLinesTextMax, nLinesText)
#End Region

            lTxtStartX += lColWidth1

#Region " col 4 "
            PrintTable4ColMivanexOne(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           nFontweight, _
                           lTxtStartX, _
                           sY, _
                           lColWidth1, _
                           szCol4, _
                           backColor, _
                           nLinesText, _
                           lTxtHgt, 0, False)

            nLinesTextMax = Math.Max(nLinesTextMax, nLinesText)
#End Region
        End If

        ' sY moves by the tallest column's line count times lTxtHgt: columns of 4, 6, 3 and 5
        ' lines at 16 units move sY by 96.
        sY += lTxtHgt * nLinesTextMax

        font1.Dispose()

    End Sub

    ''' <summary>
    ''' Prints one sensor row of the field-of-view table: a label column, one or two value columns
    ''' with coloured highlight blocks, and for row 0 also a title and a "[Selected Sensor]" column.
    ''' Each column's highlight rectangle is stored in rectTableFOVTextPosn for the vignette plot.
    ''' </summary>
    Private Sub PrintTable4ColMivanexFov(ByVal objGraphics As Graphics, _
                      ByVal rectMargin As Rectangle, _
                       ByRef rectTableFOVTextPosn() As Rectangle, _
                      ByVal szFontName As String, _
                      ByVal sFontSize As Single, _
                      ByVal nFontweight As FontStyle, _
                      ByRef sY As Single, _
                      ByVal nSensor As Integer, _
                      ByVal szDataFov(,) As String, _
                      ByVal backColorFov(,) As Color)

        Dim font1 As New Font(szFontName, sFontSize, nFontweight)
        Dim brushText As Brush

        brushText = Brushes.Black
        '@ calc height of text line
        Dim nTxtHgt As Integer = CInt(font1.GetHeight * 1.2)
        Dim nTxxWidthMax As Integer

        ' Highlight width for the value columns: the measured width of row 0's second cell plus
        ' 2%, so every sensor row uses the same width.
        nTxxWidthMax = CInt(TextRenderer.MeasureText(szDataFov(0, 1), font1).Width * 1.02)

        Dim rectTemp As Rectangle

        Dim sX As Single = 25
        Dim sColWidth As Single

        sColWidth = (rectMargin.Width - (25 * 2)) / 2

        ' Rows other than sensor 0 are drawn one size smaller; the line height was already fixed
        ' at the full size.
        If nSensor <> 0 Then
            sFontSize -= 1
        End If

        If SystemMivanexConfiguration.ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            sColWidth /= 2
        End If

        Dim bDualChannel As Boolean = False

        Dim backColor As Color = Color.White


#Region "Title"

        ' Only row 0 prints the section title, so later rows follow straight under it.
        If nSensor = 0 Then
            Dim szText As String = ""
            szText = "Field of view information"

            If SystemMivanexConfiguration.ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            Else
            End If

            PrintText(objGraphics, _
                      rectMargin, _
                      szFontName, _
                      sFontSize + 2, _
                      FontStyle.Bold, _
                      CInt(sX + (rectMargin.Width / 3)), _
                      CInt(sY), _
                      StringAlignment.Center, _
                      szText)

            sY += nTxtHgt * 1.5 '@ 2xline space after header line!
        End If
#End Region


#Region " columns "

        '@ *********************************************************
        '@ HORIZONTAL ROW TO TABLE CONTAINING DIFFERING HGT LINES 
        '@ DELIVERS VERTICAL SORTING TO COLUMNS
        '@ *********************************************************
        Dim nLinesText As Integer
        Dim nLinesTextMax As Integer

#Region " col 1 "
        '@------------------------------------------------------------------------------
        rectTemp = PrintTable4ColMivanexOne(objGraphics, _
                       rectMargin, _
                       szFontName, _
                       sFontSize, _
                       nFontweight, _
                       sX, _
                       sY, _
                       sColWidth, _
                       szDataFov(nSensor, 0), _
                       backColor, _
                       nLinesText, _
                       nTxtHgt, _
                       0, _
                       False)

        ' Slot 0 gets the label column's rectangle; the label column passes 0 as width, so its
        ' block is 10 wide and filled white.
        rectTableFOVTextPosn(0) = rectTemp
        nLinesTextMax = nLinesText

#End Region

        sX += sColWidth

#Region " col 2 "

        ' The value column uses the cell's own background colour, which PrintTable4ColMivanexOne
        ' fills as a block nTxxWidthMax wide.
        rectTemp = PrintTable4ColMivanexOne(objGraphics, _
                       rectMargin, _
                       szFontName, _
                       sFontSize, _
                       nFontweight, _
                       sX, _
                       sY, _
                       sColWidth, _
                       szDataFov(nSensor, 1), _
                       backColorFov(nSensor, 1), _
                       nLinesText, _
                       nTxtHgt, nTxxWidthMax, False)

        rectTableFOVTextPosn(1) = rectTemp
        nLinesTextMax = Math.Max(nLinesTextMax, nLinesText)

#End Region

        If SystemMivanexConfiguration.ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            sX += sColWidth

#Region " col 3 "

            ' The third column exists only in the dual layout; the final True is the bPrint
            ' argument.
            rectTemp = PrintTable4ColMivanexOne(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           nFontweight, _
                           sX, _
                           sY, _
                           sColWidth, _
                           szDataFov(nSensor, 2), _
                           backColorFov(nSensor, 2), _
                           nLinesText, _
                           nTxtHgt, nTxxWidthMax, False, True)

            rectTableFOVTextPosn(2) = rectTemp
            nLinesTextMax = Math.Max(nLinesTextMax, nLinesText)

#End Region
        End If

        If nSensor = 0 Then
#Region " Include SENSOR specification "

            ' The sensor column moves one column width on in the dual layout and half a width in
            ' the single layout. With a 650-wide margin it lands at 475 in both: 25 + 300 + 150,
            ' or 25 + 150 × 3.
            If SystemMivanexConfiguration.ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
                sX += sColWidth
            Else
                sX += sColWidth / 2
            End If

            rectTemp = PrintTable4ColMivanexOne(objGraphics, _
                           rectMargin, _
                           szFontName, _
                           sFontSize, _
                           nFontweight, _
                           sX, _
                           sY, _
                           sColWidth, _
                           "[Selected Sensor]", _
                           backColor, _
                           nLinesText, _
                           nTxtHgt, 0, False)
            rectTableFOVTextPosn(3) = rectTemp
            ' Row 0 leaves a quarter line below the tallest column; other rows move a quarter line
            ' less than their line count: 3 lines at 16 units give 52 and 44.
            sY += nTxtHgt * (nLinesTextMax + 0.25)

#End Region

        Else

            sY += nTxtHgt * (nLinesTextMax - 0.25)

        End If

#End Region

        font1.Dispose()

    End Sub

    ''' <summary>
    ''' Draws one table cell. It splits the text on carriage returns to count lines, fills a
    ''' highlight block at the cell's top-left corner, draws the text wrapped into the column box,
    ''' and returns the block's rectangle in page coordinates. nLinesInText hands the line count
    ''' back for the row height.
    ''' </summary>
    Private Function PrintTable4ColMivanexOne(ByVal objGraphics As Graphics, _
                      ByVal rectMargin As Rectangle, _
                      ByVal szFontName As String, _
                      ByVal sFontSize As Single, _
                      ByVal nFontweight As FontStyle, _
                      ByVal sX As Single, _
                      ByRef sY As Single, _
                      ByVal sColWidth As Single, _
                      ByVal szCol As String, _
                      ByVal backColor As Color, _
                      ByRef nLinesInText As Integer, _
                      ByVal lTxtHgt As Integer, _
                      ByVal lTxtWidthMax As Integer, _
                      ByVal bColonSplit As Boolean, Optional ByVal bPrint As Boolean = False) As Rectangle

        '@ ==============================================================================
        '@ same routine used to set up size of RECT AND TO PRINT IT => some
        '@ duplication, not used for these ADDITIONS: but for aubsequent creation of text
        '@ + absolute >>relative offsets
        '@ ==============================================================================
        Dim rectMaxText As Rectangle = New Rectangle(0, 0, 0, 0)
        Dim rectReturn As Rectangle = New Rectangle(0, 0, 0, 0)
        Dim brushBack As Drawing2D.LinearGradientBrush
        Dim arrayText() As String

        ' "FOV: 10mm" becomes "FOV" and "10mm" on two lines, while "WD: " is hidden by the
        ' temporary "WD " swap and stays on one line.
        If bColonSplit Then
            szCol = szCol.Replace("WD:", "WD ")
            szCol = szCol.Replace(": ", vbCrLf)
            szCol = szCol.Replace("WD ", "WD:")
        End If

        ' CChar(vbCrLf) takes the carriage return only. The count is parts minus one, so it equals
        ' the number of lines only when every line, the last included, ends with CR LF: "A", CR
        ' LF, "B", CR LF splits into 3 parts and counts 2.
        arrayText = szCol.Split(CChar(vbCrLf))
        nLinesInText = arrayText.Length - 1

        ' The cell box is in page coordinates: margin position plus sX and sY, one column wide and
        ' lines times line height tall.
        rectMaxText.Y = CInt(rectMaxText.Y + (rectMargin.Y + sY))
        rectMaxText.X = CInt(rectMaxText.X + (rectMargin.X + sX))
        rectMaxText.Width = CInt(sColWidth)
        rectMaxText.Height = nLinesInText * lTxtHgt

        ' A width of 0 gets a block 10 wide.
        If lTxtWidthMax = 0 Then lTxtWidthMax = 10
        ' Text without a carriage return counts 0 lines, draws no block and returns the zero-size
        ' rectangle set above.
        If nLinesInText > 0 Then


            '@ INTENTIONALLY wrong: for moving vignet squares
            rectReturn = New Rectangle(rectMaxText.X, rectMaxText.Y, lTxtWidthMax, rectMaxText.Height)
            '@..............................................................

            brushBack = New Drawing2D.LinearGradientBrush(rectReturn, _
                                                backColor, _
                                                backColor, _
                                                Drawing2D.LinearGradientMode.Horizontal)
            ' Both gradient colours are the same, so the block is a flat fill of backColor.
            PrintRectFill(objGraphics, rectReturn, brushBack)
            brushBack.Dispose()
        End If


        ' Text is drawn after the block, so it stays visible on top of the colour.
        PrintTextIntoBox(objGraphics, _
                         rectMaxText, _
                         szFontName, _
                         sFontSize, _
                         nFontweight, _
                         StringAlignment.Near, szCol)

        '@ Return first line rect
        Return rectReturn
    End Function

#End Region


#Region " BODY: NOTES "

    ''' <summary>
    ''' Prints the "Project Notes" heading SMALL_GAP below sY and fills the space from there down to
    ''' the footer's top with the main form's notes text, wrapped and inset 25 on each side.
    ''' </summary>
    Private Sub Print6Notes(ByVal objGraphics As Graphics, _
                        ByVal rectMargin As Rectangle, _
                        ByVal szFontName As String, _
                        ByVal sFontSize As Single, _
                        ByRef sY As Single, _
                        ByRef lSystem As Integer, _
                        ByVal bMivanexGap As Boolean)
        '@--------------------------------------------------------------------------------
        '@ NOTES
        '@--------------------------------------------------------------------------------

        Dim lTxtHgt As Integer

        Dim nFontStyle As FontStyle = FontStyle.Regular
        If Not bMivanexGap Then
            sY += SMALL_GAP
        Else
            sY += SMALL_GAP
        End If

        lTxtHgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize + H2_Font_INCR, FontStyle.Bold, H1_TXT_LEFT, CInt(sY), StringAlignment.Near, "Project Notes")
        ' sY moves below the heading; the notes box starts there.
        sY += lTxtHgt


        Dim sBorder As Single = 25
        Dim rectNotes As Rectangle = rectMargin
        rectNotes.Y = CInt(rectNotes.Y + sY)
        rectNotes.X = CInt(rectNotes.X + sBorder)
        rectNotes.Width = CInt(rectNotes.Width - 2 * sBorder)  '@ right margin to account for box  
        ' The height runs down to the footer: with a 900-high margin, sY 600 and the 120 footer,
        ' the box is 180 high and ends at the footer's top.
        rectNotes.Height = CInt(rectNotes.Height - (sY + FOOT_HGT))
        ' Notes wrap inside the box; any text beyond its height is not shown on the page.
        PrintTextIntoBox(objGraphics, rectNotes, szFontName, sFontSize, nFontStyle, StringAlignment.Near, frmMain.txtProjNotes.Text)

    End Sub

#End Region

#Region " FOOTER "

    ''' <summary>
    ''' Draws the footer box across the margin bottom, then the address and contact lines and a
    ''' message box. It sets sY from the footer's position, so the incoming value is overwritten.
    ''' </summary>
    Private Sub Print7Footer(ByVal objGraphics As Graphics, _
                            ByVal rectMargin As Rectangle, _
                            ByVal szFontName As String, _
                            ByVal sFontSize As Single, _
                            ByVal penBorder As Pen, _
                            ByRef sY As Single)

        Dim lTxtHgt As Integer
        Dim nFontStyle As FontStyle = FontStyle.Regular

        '@ BOXES
        Dim rectFoot As Rectangle = rectMargin
        rectFoot.Height = FOOT_HGT
        ' Bottom-aligned: margin top plus height minus 120.
        rectFoot.Y = CInt(rectMargin.Top + rectMargin.Height - rectFoot.Height)

        ' Both gradient colours are the pale tint, so the footer is a flat fill.
        Dim brushFill As New Drawing2D.LinearGradientBrush(rectFoot, _
                                                           mcolourRalvefenPale, _
                                                           mcolourRalvefenPale, _
                                                           Drawing2D.LinearGradientMode.BackwardDiagonal)
        PrintRectFill(objGraphics, rectFoot, brushFill)
        brushFill.Dispose()

        ' Outlined after the fill, so the border stays visible.
        PrintRect(objGraphics, rectFoot, penBorder)

        Const SECT_1_2_GAP As Single = 12 '@ 12pix space below region 1 text block

        Dim rectContact As Rectangle
        Dim szText As String

        '@ REGION 1:  design + contactdetails
        sY = rectFoot.Y - rectMargin.Top + SECT_1_2_GAP

        ' The footer texts come from CustomForPrintGet, keyed by CustomData values, not from this
        ' module.
        szText = CustomForPrintGet(CustomData.CD_CustPrintCompanyAddr)
        lTxtHgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontStyle, H1_TXT_LEFT, CInt(sY), StringAlignment.Near, szText) '@  base address etc
        sY += lTxtHgt
        szText = CustomForPrintGet(CustomData.CD_CustPrintContact)

        PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontStyle, H1_TXT_LEFT, CInt(sY), StringAlignment.Near, szText)

        ' The message box starts 12 plus two line heights below the footer top, just under the
        ' contact line: with 16-high lines that is 44, leaving 76 of the 120.
        Dim sSectGap As Integer = CInt(SECT_1_2_GAP + (lTxtHgt * 2))

        '@ REGION 2:  
        rectContact = rectFoot
        ' The message box is inset 25 on each side, like the text lines above it.
        rectContact.Width = CInt(rectContact.Width - 2 * H1_TXT_LEFT)
        rectContact.Height = CInt(rectContact.Height - sSectGap)
        rectContact.X = CInt(rectContact.X + H1_TXT_LEFT)
        rectContact.Y = CInt(rectContact.Y + sSectGap)

        szText = CustomForPrintGet(CustomData.CD_CustPrintMessage)
        PrintTextIntoBox(objGraphics, rectContact, szFontName, sFontSize, nFontStyle, StringAlignment.Near, szText)
    End Sub


#End Region

#Region " PAGE 2 MIVANEX "

    ''' <summary>
    ''' Builds page two for enLT_Mivanex: the main optics list, then the lighting kits, stepper
    ''' control and miscellaneous items. Each block is optional and starts with its own sub-header.
    ''' </summary>
    Private Sub PrintPage02ConfigMivanex(ByVal objGraphics As Graphics, _
                                            ByVal rectMargin As Rectangle, _
                                            ByRef lSystem As Integer, _
                                            ByVal szFontName As String, _
                                            ByVal sFontSize As Single, _
                                            ByRef sY As Single)

        Dim lTxtHgt As Integer
        Dim nFontStyle As FontStyle = FontStyle.Regular

        '.... ------------------------------------------------------------------
        '@ Start With separate array holding BODY ONLY
        '.... ------------------------------------------------------------------
        Dim szCaptionReq As String

        ' Caption depends on the layout: single layout, or any other layout labelled as dual.
        Select Case SystemMivanexConfiguration.ConfigTypeLayout

            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE
                szCaptionReq = "Mivanex system optics"

            Case Else : szCaptionReq = "Mivanex system optics: dual FOV"

        End Select
        ' SWIR-only mode is flagged in the first caption as well as on each affected part row.
        If SystemMivanexSWIR.MivanexSWIROnly Then
            szCaptionReq &= " [SWIR Mode]"
        End If

        ' The sub-header sets lTxtHgt, and the list then starts 1.25 of that height lower, so each
        ' list must follow its own sub-header.
        PrintPage02ConfigMivanexSubHeader(objGraphics, rectMargin, szFontName, sFontSize, sY, lTxtHgt, szCaptionReq)

        ' The main list is printed on every enLT_Mivanex page two, with quantity 1 on each row.
        PrintPage02ConfigMivanexListPartsMain(objGraphics, rectMargin, szFontName, sFontSize, nFontStyle, sY, lTxtHgt, SystemMivanexConfiguration.SysOptoMechPartsGetAll, 1)

        ' Each lighting kit is listed only when the system has lighting and that kit is not user
        ' supplied; VB's And evaluates both sides.
        If SystemMivanexConfiguration.HasSysGotLighting() And Not SystemMivanexConfiguration.SysLightUserSuppliedKit(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL) Then
            PrintPage02ConfigMivanexSubHeader(objGraphics, rectMargin, szFontName, sFontSize, sY, lTxtHgt, "Coaxial Illumination sub-system")
            PrintPage02ConfigMivanexList(objGraphics, rectMargin, szFontName, sFontSize, nFontStyle, sY, lTxtHgt, SystemMivanexConfiguration.SysLightPartsAllGet(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL), 1)
        End If

        If SystemMivanexConfiguration.HasSysGotLighting() And Not SystemMivanexConfiguration.SysLightUserSuppliedKit(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.RING) Then
            PrintPage02ConfigMivanexSubHeader(objGraphics, rectMargin, _
                                       szFontName, _
                                       sFontSize, _
                                       sY, _
                                       lTxtHgt, _
                                       "Ring Illumination sub-system")
            PrintPage02ConfigMivanexList(objGraphics, rectMargin, _
                                       szFontName, _
                                       sFontSize, _
                                       nFontStyle, _
                                       sY, _
                                       lTxtHgt, _
                                       SystemMivanexConfiguration.SysLightPartsAllGet(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.RING), 1)
        End If

        ' The control block prints its own sub-header and may print nothing at all.
        PrintPage02ConfigMivanexCtrl(objGraphics, rectMargin, lSystem, szFontName, sFontSize, sY, lTxtHgt, nFontStyle)

        ' Miscellaneous items follow last, only when the configuration has any.
        If SystemMivanexConfiguration.HasSysGotMisc Then
            PrintPage02ConfigMivanexSubHeader(objGraphics, rectMargin, szFontName, sFontSize, sY, lTxtHgt, "Miscellaneous items")
            PrintPage02ConfigMivanexList(objGraphics, rectMargin, _
                                       szFontName, _
                                       sFontSize, _
                                       nFontStyle, _
                                       sY, _
                                       lTxtHgt, _
                                       SystemMivanexConfiguration.SysMiscPartsAllGet(), 1)
        End If
    End Sub

    ''' <summary>
    ''' Lists the stepper-control parts fetched by SysCtrlPartsAllGet under one sub-header. With no
    ''' controllers it returns before printing anything. lTxtHgt is ByVal here, so the heights
    ''' changed inside do not reach the caller.
    ''' </summary>
    Private Sub PrintPage02ConfigMivanexCtrl(ByVal objGraphics As Graphics, _
                                            ByVal rectMargin As Rectangle, _
                                            ByRef lSystem As Integer, _
                                            ByVal szFontName As String, _
                                            ByVal sFontSize As Single, _
                                            ByRef sY As Single, _
                                            ByVal lTxtHgt As Integer, _
                                            ByVal nFontWeight As FontStyle)
        Dim bDominoBus As Boolean
        Dim nNoStepperCtrls As Integer

        Dim nHubType As Integer
        Dim listBusItemParts As New List(Of String)
        Dim listMechItemParts As New List(Of String)

        SystemMivanexConfiguration.SysCtrlPartsAllGet(listBusItemParts, listMechItemParts, bDominoBus, nNoStepperCtrls)

        Dim szCaptionReq As String = ""

        ' The controller count becomes the bus-part quantity: 1 gives "1x" and 2 gives "2x"; any
        ' other non-zero count leaves nHubType at 0.
        Select Case nNoStepperCtrls
            Case 0
                Exit Sub
            Case 1
                nHubType = 1
            Case 2
                nHubType = 2
        End Select

        PrintPage02ConfigMivanexSubHeader(objGraphics, rectMargin, _
                                        szFontName, _
                                        sFontSize, _
                                        sY, _
                                        lTxtHgt, _
                                        "Stepper control sub-system")

        ' When the bus flag is set, the mechanical parts print first at quantity 1.
        If bDominoBus Then
            PrintPage02ConfigMivanexList(objGraphics, rectMargin, _
                                       szFontName, _
                                       sFontSize, _
                                       nFontWeight, _
                                       sY, _
                                       lTxtHgt, _
                                       listMechItemParts, 1) '@ always 1 bus
        End If

        ' The bus parts always print. After a mechanical list they start 1.25 row heights lower,
        ' since lTxtHgt then holds that list's last row height.
        PrintPage02ConfigMivanexList(objGraphics, rectMargin, _
                                       szFontName, _
                                       sFontSize, _
                                       nFontWeight, _
                                       sY, _
                                       lTxtHgt, _
                                       listBusItemParts, nHubType)

    End Sub

#End Region

#Region " PAGE 3 MIVANEX "

    ''' <summary>
    ''' Page three for enLT_Mivanex: the system drawing fills a copy of the margin rectangle.
    ''' </summary>
    Private Sub PrintPage03ConfigMivanex(ByVal objGraphics As Graphics, _
                                          ByVal rectMargin As Rectangle, _
                                          ByRef lSystem As Integer, _
                                          ByVal szFontName As String, _
                                          ByVal sFontSize As Single, _
                                          ByRef sY As Single)

        ' A separate Rectangle value for the drawing routine, matching the margin rectangle.
        Dim rectLocal As New Rectangle(rectMargin.X, rectMargin.Y, rectMargin.Width, rectMargin.Height)

        SystemMivanexConfiguration.Mivanex_PrintDrawSystem(objGraphics, rectLocal, lSystem, 100, 120, 20)

    End Sub

#End Region

#Region "PRINT SUBHEADER "

    ''' <summary>
    ''' Adds SECT_GAP and prints a bold caption two sizes up. The caption's height comes back in
    ''' lTxtHgt, but sY stays on the caption row for the list to move past.
    ''' </summary>
    Private Sub PrintPage02ConfigMivanexSubHeader(ByVal objGraphics As Graphics, _
                                                ByVal rectMargin As Rectangle, _
                                                ByVal szFontName As String, _
                                                ByVal sFontSize As Single, _
                                                ByRef sY As Single, _
                                                ByRef lTxtHgt As Integer, _
                                                ByVal szCaption As String)

        sY += SECT_GAP  '@ 2 lines gap

        lTxtHgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize + 2, FontStyle.Bold, H1_TXT_LEFT, CInt(sY), StringAlignment.Near, szCaption)

    End Sub

#End Region

#Region " PRINT LINE FOR PART "

    ''' <summary>
    ''' Prints one row per part code: description at 25, then quantity and display code at 290,
    ''' moving down by the description's height. A code of exactly two spaces marks a row without a
    ''' part; it shows the description and display code but no quantity.
    ''' </summary>
    Private Sub PrintPage02ConfigMivanexList(ByVal objGraphics As Graphics, _
                                            ByVal rectMargin As Rectangle, _
                                            ByVal szFontName As String, _
                                            ByVal sFontSize As Single, _
                                            ByVal nFontWeight As Integer, _
                                            ByRef sY As Single, _
                                            ByRef lTxtHgt As Integer, _
                                            ByVal tList As List(Of String), _
                                            ByVal nQuantity As Integer)

        Dim szText As String = ""
        ' One quantity string for every row: 1 gives "1x   ".
        Dim szTextQty As String = Format(nQuantity, FMT_QUANT)
        Dim szPartCode, szPartDesc As String

        ' The first row sits 1.25 heading heights below the sub-header.
        sY += lTxtHgt * H2_UNDER_SF

        For n As Integer = 0 To (tList.Count - 1)

            '@ CONFIGURE to to have 3 4-cols then the cost breakdown:
            szPartCode = tList.Item(n)
            '@ device code
            szText = CustomPartNos_UIOnly(szPartCode)

            ' The description is looked up from the raw code, not from its display form.
            szPartDesc = SystemMivanexConfiguration.Mivanex_PartDesc(szPartCode)

            lTxtHgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize, _
                    nFontWeight, H1_TXT_LEFT, CInt(sY), StringAlignment.Near, szPartDesc)

            ' Only real codes get the quantity in front of their display form.
            If szPartCode <> "  " Then
                szText = szTextQty & szText
            Else
                '@ NO PART described
            End If

            PrintText(objGraphics, rectMargin, szFontName, sFontSize, _
                      nFontWeight, TXT_COL2o2_LEFT_magx, CInt(sY), StringAlignment.Near, szText)

            sY += lTxtHgt

        Next n

    End Sub

    ''' <summary>
    ''' Prints the main enLT_Mivanex parts list in four columns, at 25, 100, 225 and 450: structure,
    ''' level, description, and quantity with code.
    ''' </summary>
    Private Sub PrintPage02ConfigMivanexListPartsMain(ByVal objGraphics As Graphics, _
                                            ByVal rectMargin As Rectangle, _
                                            ByVal szFontName As String, _
                                            ByVal sFontSize As Single, _
                                            ByVal nFontWeight As Integer, _
                                            ByRef sY As Single, _
                                            ByRef lTxtHgt As Integer, _
                                            ByVal tList As List(Of MivanexPartPrint), _
                                            ByVal nQuantity As Integer)

        Dim szText As String = ""
        Dim szTextQty As String = Format(nQuantity, FMT_QUANT)
        Dim szPartCode, szPartDesc As String

        sY += lTxtHgt * H2_UNDER_SF

        For n As Integer = 0 To (tList.Count - 1)

            ' Structure and level text come straight from the row, in the first two columns.
            With tList.Item(n)
                PrintText(objGraphics, _
                        rectMargin, _
                        szFontName, _
                        sFontSize, _
                        nFontWeight, _
                        TXT_COL1oMivanex, _
                        CInt(sY), _
                        StringAlignment.Near, _
                        .szStructure)
                PrintText(objGraphics, _
                        rectMargin, _
                        szFontName, _
                        sFontSize, _
                        nFontWeight, _
                        TXT_COL2oMivanex, _
                        CInt(sY), _
                        StringAlignment.Near, _
                        .szLevel)
            End With

            '@ CONFIGURE to to have 3 4-cols then the cost breakdown:
            szPartCode = tList.Item(n).szPartCode
            '@ device code + SWIR
            szText = CustomPartNos_UIOnly(szPartCode)

            ' The description is printed at 225, and its line height sets the step to the next
            ' row.
            szPartDesc = SystemMivanexConfiguration.Mivanex_PartDesc(szPartCode)

            lTxtHgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize, _
                                     nFontWeight, TXT_COL3oMivanex, CInt(sY), StringAlignment.Near, szPartDesc)

            ' A code of two spaces keeps just the display text from CustomPartNos_UIOnly, with no
            ' quantity or tag.
            If szPartCode <> "  " Then

                Dim szPartCodeBypass As String = szText
                Dim szSWIRExtra As String = ""

                ' In SWIR-only mode, compatible parts show the alternate code in place of the
                ' display form and are tagged SWIR, and visible-only parts keep their code and are
                ' tagged VISIBLE; other statuses get no tag. Trim drops the trailing spaces:
                ' quantity 1 and code ABC give "1x   ABC  SWIR".
                If SystemMivanexSWIR.MivanexSWIROnly Then
                    Select Case SystemMivanexSWIR.MivanexSWIRCompStatus(szPartCode)
                        Case SystemMivanexSWIR.MivanexCompSVIRStatus.OCSSVS_1_SWIR_COMPATIBLE
                            szPartCodeBypass = SystemMivanexSWIR.MivanexSWIRPartCodeAlt(szPartCode, False)
                            szSWIRExtra = "  SWIR "

                        Case SystemMivanexSWIR.MivanexCompSVIRStatus.OCSSVS_2_VIS_COMP
                            szSWIRExtra = "  VISIBLE "

                    End Select
                End If
                szText = Trim(szTextQty & szPartCodeBypass & szSWIRExtra)

            End If

            PrintText(objGraphics, rectMargin, szFontName, sFontSize, _
                      nFontWeight, TXT_COL4oMivanex, CInt(sY), StringAlignment.Near, szText)

            sY += lTxtHgt

        Next n

    End Sub

#End Region
#End Region
#End Region

#Region " MAGX "

    ''' <summary>
    ''' Prints up to three groups of name and part-number rows for enLT_MagX page two. Key
    ''' optomechanics always print; the light chain and filter units print only when their fill
    ''' functions return True. The arrays are reset before each fill.
    ''' </summary>
    Private Sub PrintPage02ConfigMagX(ByVal objGraphics As Graphics, _
                            ByVal rectMargin As Rectangle, _
                            ByRef lSystem As Integer, _
                            ByVal szFontName As String, _
                            ByVal sFontSize As Single, _
                            ByRef sY As Single)

        Dim szCostTotalSectorFormatThou As String = ""

        Dim lTxtHgt As Integer
        Dim nFontStyle As FontStyle = FontStyle.Regular

        Dim szPartNos(0), szItemName(0) As String
        Dim sCost(0) As Single

        Dim nTemp As Integer
        Dim nNos As Integer

        ' The arrays are reset before the first fill as well as between groups.
        PrintPage02PrepArrays(szPartNos, szItemName, sCost)
        '@ ----------------------------------------------------------------------
        '@ Start With separate array holding MAG.X data
        '@ ----------------------------------------------------------------------
        PrintMagX_CAToObj(lSystem, szPartNos, szItemName, sCost)
        ' Absolute offset below the header, as on page one.
        sY = 120  '@ point below 1 line in header
        lTxtHgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize + H2_Font_INCR, FontStyle.Bold, H1_TXT_LEFT, CInt(sY), StringAlignment.Near, "mag.x key optomechanics")
        sY += lTxtHgt * H2_UNDER_SF '1.25 multiplier so gaps a bit larger

        nTemp = 0
        ' UBound gives the last index, so the loop prints indexes 0 to UBound inclusive, one row
        ' per item.
        nNos = UBound(szItemName)

        Do While nTemp <= nNos

            lTxtHgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontStyle, H1_TXT_LEFT, CInt(sY), StringAlignment.Near, szItemName(nTemp))

            ' Part numbers go in the second column at 290, on the same row as the name.
            PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontStyle, TXT_COL2o2_LEFT_magx, CInt(sY), StringAlignment.Near, szPartNos(nTemp))

            sY += lTxtHgt

            nTemp += 1

        Loop

        '@--------------------------------------------------------------------------------
        PrintPage02PrepArrays(szPartNos, szItemName, sCost)

        ' The heading and rows are skipped entirely when the fill function returns False.
        If PrintMagX_Gr2LightChain(lSystem, szPartNos, szItemName, sCost) Then
            ' Groups after the first are set apart by SECT_GAP_P2_MAGX (15), smaller than
            ' SECT_GAP.
            sY += SECT_GAP_P2_MAGX
            '@  CIRCLES
            lTxtHgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize + H2_Font_INCR, FontStyle.Bold, H1_TXT_LEFT, CInt(sY), StringAlignment.Near, "mag.x light chain")

            sY += lTxtHgt * H2_UNDER_SF '1.25 multiplier so gaps a bit larger
            nNos = UBound(szItemName)

            nTemp = 0
            Do While nTemp <= nNos

                lTxtHgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontStyle, H1_TXT_LEFT, CInt(sY), StringAlignment.Near, szItemName(nTemp))
                PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontStyle, TXT_COL2o2_LEFT_magx, CInt(sY), StringAlignment.Near, szPartNos(nTemp))

                sY += lTxtHgt
                nTemp += 1

            Loop
        End If

        '@--------------------------------------------------------------------------------

        PrintPage02PrepArrays(szPartNos, szItemName, sCost)

        ' Filter units follow the same pattern as the light chain.
        If PrintMagX_Gr3FilterPair(lSystem, szPartNos, szItemName, sCost) = True Then
            sY += SECT_GAP_P2_MAGX
            lTxtHgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize + H2_Font_INCR, FontStyle.Bold, H1_TXT_LEFT, CInt(sY), StringAlignment.Near, "mag.x filter unit[s]")

            sY += lTxtHgt * H2_UNDER_SF '1.25 multiplier so gaps a bit larger
            nNos = UBound(szItemName)

            nTemp = 0
            Do While nTemp <= nNos

                lTxtHgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontStyle, H1_TXT_LEFT, CInt(sY), StringAlignment.Near, szItemName(nTemp))
                PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontStyle, TXT_COL2o2_LEFT_magx, CInt(sY), StringAlignment.Near, szPartNos(nTemp))

                sY += lTxtHgt
                nTemp += 1

            Loop
        End If

    End Sub

    ''' <summary>
    ''' ReDim without Preserve leaves each array with one empty element, so the next fill starts
    ''' clean and rows from the previous group cannot be printed again.
    ''' </summary>
    Private Sub PrintPage02PrepArrays(ByRef szPartNos() As String, _
                                   ByRef szItemName() As String, _
                                   ByRef sCost() As Single)

        ReDim szPartNos(0)
        ReDim szItemName(0)
        ReDim sCost(0)
    End Sub

#End Region

#Region " mini - parallel API print functions "

    '@ aDEPRECATE
    Private Sub PrintResStringAPI(ByRef cPrinter As cPrinterAPI, _
                                  ByRef sX As Single, _
                                  ByRef sY As Single, _
                                  ByRef sztext As String)

        cPrinter.PrintText(sztext, sX, sY)

    End Sub

#End Region

#Region " mini - Rect functions  "

    ''' <summary>
    ''' Outlines a rectangle with the caller's pen; the pen belongs to the caller and is not
    ''' disposed here.
    ''' </summary>
    Private Sub PrintRect(ByVal objGraphics As Graphics, _
                           ByVal rectBox As Rectangle, _
                           ByVal penBorder As Pen)

        objGraphics.DrawRectangle(penBorder, rectBox)
    End Sub

    ''' <summary>
    ''' Fills with the caller's brush; the caller disposes it when it created one.
    ''' </summary>
    Private Sub PrintRectFill(ByVal objGraphics As Graphics, _
                               ByVal rectBox As Rectangle, _
                               ByVal brushToFill As Brush)

        objGraphics.FillRectangle(brushToFill, rectBox)
    End Sub

    ''' <summary>
    ''' Fill first, then outline, so the border stays visible over the fill.
    ''' </summary>
    Private Sub PrintRectFill(ByVal objGraphics As Graphics, _
                               ByVal rectBox As Rectangle, _
                               ByVal penBorder As Pen, _
                               ByVal brushToFill As Brush)
        objGraphics.FillRectangle(brushToFill, rectBox)
        objGraphics.DrawRectangle(penBorder, rectBox)
    End Sub

#End Region

#Region " mini - text functions "

#Region "PRINT TEXT: PrintText"

    ''' <summary>
    ''' Draws one line of text in a 600-wide box placed by alignment and returns the box height, 1.2
    ''' times the font's line height; callers add that to sY to move down a row. X and Y are offsets
    ''' from the margin's top-left corner.
    ''' </summary>
    Private Function PrintText(ByVal objGraphics As Graphics, _
                               ByVal rectMargin As Rectangle, _
                               ByVal szFontName As String, _
                               ByVal sFontSize As Single, _
                               ByVal nFontWeight As FontStyle, _
                               ByVal lXCurr As Integer, _
                               ByVal lYCurr As Integer, _
                               ByVal lAlignment As StringAlignment, _
                               ByVal szText As String) As Integer

        '@ ==============================================================================
        '@      text is placed relative to the X coordinate by its alignment
        '@ ==============================================================================
        Dim lTxtHgt As Integer
        Dim foreBrush As Brush
        Dim objFont As System.Drawing.Font
        Dim rectText As New Rectangle
        Dim stringFormat As StringFormat

        objFont = New System.Drawing.Font(szFontName, sFontSize, nFontWeight)
        ' A stock brush, so it is not disposed here.
        foreBrush = Brushes.Black

        Dim nTrgWidth As Integer
        stringFormat = New StringFormat

        ' Fixed box width: text longer than 600 wraps inside a box only about one line tall.
        nTrgWidth = 600
        ' The height depends only on the font, so every call with the same font returns the same
        ' step: a GetHeight of 12.4 gives CInt(14.88) = 15.
        lTxtHgt = CInt(objFont.GetHeight * 1.2)

        Select Case lAlignment

            ' Far: the box ends at X, so X 625 gives a box from margin left + 25 to margin left +
            ' 625, with the text flush to its right edge.
            Case StringAlignment.Far

                rectText = New Rectangle(rectMargin.Left + lXCurr - nTrgWidth, _
                                          rectMargin.Top + lYCurr, _
                                          nTrgWidth, _
                                          lTxtHgt)

            ' Center: the box is centred on X, 300 being half its width.
            Case StringAlignment.Center

                rectText = New Rectangle(CInt(rectMargin.Left + lXCurr - nTrgWidth / 2), _
                                                    rectMargin.Top + lYCurr, _
                                                    nTrgWidth, _
                                                    lTxtHgt)

            ' Near: the box starts at X and runs 600 to the right.
            Case StringAlignment.Near

                rectText = New Rectangle(rectMargin.Left + lXCurr, _
                                         rectMargin.Top + lYCurr, _
                                         nTrgWidth, _
                                         lTxtHgt)

        End Select

        stringFormat.Alignment = lAlignment
        objGraphics.DrawString(szText, _
                               objFont, _
                               foreBrush, _
                               rectText, _
                               stringFormat)
        ' Format and font are made for each call and released here.
        stringFormat.Dispose()
        objFont.Dispose()

        Return lTxtHgt
    End Function

    ''' <summary>
    ''' Draws text wrapped inside the caller's box with the given alignment. The return value is a
    ''' one-line height, whatever the number of lines drawn.
    ''' </summary>
    Private Function PrintTextIntoBox(ByVal objGraphics As Graphics, _
                         ByVal rectBoxText As Rectangle, _
                         ByVal szFontName As String, _
                         ByVal sFontSize As Single, _
                         ByVal nFontWeight As FontStyle, _
                         ByVal lAlignment As StringAlignment, _
                         ByVal szText As String) As Integer

        '@ ==============================================================================
        '@      text is drawn into the given box with the given alignment
        '@ ==============================================================================
        Dim lTxtHgt As Integer

        Dim foreBrush As Brush
        Dim objFont As System.Drawing.Font
        Dim stringFormat As StringFormat

        objFont = New System.Drawing.Font(szFontName, sFontSize, nFontWeight)
        foreBrush = Brushes.Black

        stringFormat = New StringFormat
        lTxtHgt = CInt(objFont.GetHeight * 1.2)

        stringFormat.Alignment = lAlignment

        objGraphics.DrawString(szText, _
                 objFont, _
                 foreBrush, _
                 rectBoxText, _
                 stringFormat)
        stringFormat.Dispose()
        objFont.Dispose()

        Return lTxtHgt
    End Function

#End Region

#End Region

End Module
