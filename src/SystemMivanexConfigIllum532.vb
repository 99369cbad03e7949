''' <summary>
''' Holds three coax light-source chains (LED, fiber, custom), each a fixed list of items with
''' numbered part choices, and keeps the chosen scheme and each item's choice in sync with a
''' settings string and a DataGridView. InitMivanexLightOptionsCoax532 must run first: it fills
''' mtCoaxOptions and mdictINI, which every other routine reads, then applies default choices.
''' iniItemsMake writes the scheme plus every item of all three chains as "code:choice" pairs.
''' INIDataDecodeSysLight532 turns each code back into a scheme and item through mdictINI. The grid
''' routines draw one row per item of the current scheme and one cell per choice.
''' </summary>
Module SystemMivanexConfigIllum532
    Public Enum MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532
        C532a_LED = 0
        C532b_FIBER
        C532c_CUSTOM
        ' Names the coax tab uses; the value is the row of lstSysLight_FormatCoax532.
        LASER_5MW = C532a_LED
        LASER_STD_FIBRE_ADVANCED = C532b_FIBER
        COAXIAL_MODULE_SOURCE_INCLUDED = C532c_CUSTOM
    End Enum

    Public Const INI_MIVANEX_SYS_LIGHT_COAX_532 As String = "mivanexSysLightCoax532"
    ''' <summary>
    ''' Choices are compared against this value, and a choice index is never below zero, so an item
    ''' with no "none" option always counts as a fitted part.
    ''' </summary>
    Private Const NO_NONE_ITEM = -1             ' "posn" of the "none" choice for items that have no "none" option
    ''' <summary>
    ''' One row of a chain: caption, number of choices, default choice index, index of the "None"
    ''' choice, part codes in choice order, and the short code used in the settings string.
    ''' </summary>
    Private Structure CoaxItem
        Public szCaption As String
        Public nItemChoicesNos As Integer
        Public nPosnDefault As Integer
        Public nPosnNone As Integer                     ' -1 if NOT applicable...
        Public szParts() As String
        Public szINIcode As String

        Public Sub New(ByVal szCapt As String, ByVal nLen As Integer, nPsDef As Integer, nPsNone As Integer, ByVal szPartsIn As String(), ByVal szINI As String)
            szCaption = szCapt
            nItemChoicesNos = nLen
            nPosnDefault = nPsDef
            nPosnNone = nPsNone
            ' The ReDim'd array is replaced on the next line, so szParts ends up as the array
            ' passed in and its length comes from the split part list; range checks elsewhere use
            ' nItemChoicesNos instead.
            ReDim szParts(nLen)
            szParts = szPartsIn
            szINIcode = szINI
        End Sub

    End Structure

    ''' <summary>
    ''' Per-scheme table: the item rows, the last item index (count minus one), the largest choice
    ''' count of any item, and the grid option-column width worked out from that count.
    ''' </summary>
    Private Structure CoaxItemsz
        Public tCoaxOptions() As CoaxItem
        Public nItemsInScheme0 As Integer               ' overall length of scheme
        Public nItemChoicesMax As Integer               ' MAX length of "also rans"... in parts pairs, and display...
        Public nColWidth As Integer                     ' Display column width, for each branch...
    End Structure

    ''' <summary>
    ''' Option columns 1 to 4 show choice indexes 0 to 3 (choice = column - 1).
    ''' </summary>
    Private Enum COAX_OPTIONS_COLS                      ' grid columns...
        RC0_PART_TYPE = 0
        RC1_OPTION_1
        RC2_OPTION_2
        RC3_OPTION_3
        RC4_OPTION_4
        RC5_CHOICES_LIST
    End Enum

    ''' <summary>
    ''' One entry per scheme, indexed by MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532 (0 LED, 1 fiber, 2
    ''' custom).
    ''' </summary>
    Private mtCoaxOptions(2) As CoaxItemsz
    ''' <summary>
    ''' Maps each item's short code to a two-character string: first character is the scheme index,
    ''' second is the item index, e.g. "230FA" gives "12", which is scheme 1 item 2.
    ''' </summary>
    Private mdictINI As New Dictionary(Of String, String)           ' for my ini shortcuts...

    Private Const SCHEME_CODE As String = "Scheme:"

    ''' <summary>
    ''' Returns the settings string built by iniItemsMake from the current scheme and all item
    ''' choices.
    ''' </summary>
    Public Function INIDataMakeSysLight532() As String
        Dim szDataLightCoax532 As String

        szDataLightCoax532 = iniItemsMake()

        Return szDataLightCoax532
    End Function

    ''' <summary>
    ''' Reads a string of the form "[Scheme:n]code:choice,code:choice,..." and sets the scheme, then
    ''' each item choice whose code and range check out.
    ''' </summary>
    Public Sub INIDataDecodeSysLight532(ByVal szDataLightCoax532 As String)
        Dim szItemsAll As String
        Dim szItems() As String
        Dim szItemCode As String
        Dim szItemCodeDetails() As String
        Dim nScheme As MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532
        Dim nItem As Integer
        Dim nBranchLenMAX As Integer
        Dim nBranchMax As Integer
        Dim nItemPosn As Integer
        Dim nItemChoice As Integer
        Dim nChoicesMax As Integer
        Dim tCoaxOptions0 As CoaxItemsz
        Dim i As Integer
        Dim j As Integer

        ' With "[" removed and a split on "]", part 0 is "Scheme:n" and part 1 is the item list.
        szDataLightCoax532 = szDataLightCoax532.Replace("[", "")
        szItemCodeDetails = szDataLightCoax532.Split("]")
        szItemCode = szItemCodeDetails(0).Replace(SCHEME_CODE, "")
        On Error GoTo errorHandler
        ' Implicit string-to-number conversion; a non-numeric scheme raises an error, which jumps
        ' to errorHandler and leaves all settings as they were.
        nScheme = szItemCode
        If nScheme < 0 Or nScheme > 2 Then Exit Sub
        ' The scheme is stored before any item is read, so it stays set even if a later item
        ' fails.
        SysLightCoax532Scheme = nScheme

        ' Accepts "/" as well as "," between items, so both separators split the same way.
        szItemsAll = szItemCodeDetails(1).Replace("/", ",")
        ' skipItem and errorHandler mark the same place at the end, so an error in any item ends
        ' the decode, keeping the items already stored.
        On Error GoTo skipItem
        szItems = szItemsAll.Split(",")
        nBranchMax = szItems.Length - 1
        For i = 0 To nBranchMax
            szItemCodeDetails = szItems(i).Split(":")
            szItemCode = szItemCodeDetails(0)
            ' Codes not in mdictINI are passed over. Example "220LH:1": the dictionary gives "11",
            ' so j = 1 and nItemPosn = 1; the fiber lamphouse has 2 choices, max 1, so choice 1 is
            ' stored.
            If getItemPosn(szItemCode, j, nItemPosn) Then               ' "j" is nScheme (or nBranch)...
                If j < 0 Or j > 2 Then Exit Sub
                tCoaxOptions0 = mtCoaxOptions(j)
                nBranchLenMAX = tCoaxOptions0.nItemsInScheme0
                ' An out-of-range scheme, item or choice stops the whole decode rather than
                ' skipping one entry.
                If nItemPosn < 0 Or nItemPosn > nBranchLenMAX Then Exit Sub
                ' A pair without ":" has no index 1; that error also ends the decode.
                nItemChoice = szItemCodeDetails(1)
                nChoicesMax = tCoaxOptions0.tCoaxOptions(nItemPosn).nItemChoicesNos - 1
                If nItemChoice < 0 Or nItemChoice > nChoicesMax Then Exit Sub
                SysLightCoax532ItemChoice(j, nItemPosn) = nItemChoice               ' j is branch btw 0, 1, 2
            End If
        Next i
        Exit Sub

skipItem:
errorHandler:
    End Sub

    ''' <summary>
    ''' Splits the two-character dictionary value into scheme (first digit) and item (last digit),
    ''' so it only handles single-digit indexes. Returns False for an unknown code and leaves both
    ''' ByRef values untouched.
    ''' </summary>
    Private Function getItemPosn(ByVal szINI As String, ByRef nScheme As MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532, ByRef nItem As Integer) As Boolean
        Dim nDictPosn As String

        If mdictINI.ContainsKey(szINI) Then
            nDictPosn = mdictINI.Item(szINI)
            nScheme = Left(nDictPosn, 1)
            nItem = Right(nDictPosn, 1)
            getItemPosn = True
        Else
            getItemPosn = False
        End If
    End Function

    ''' <summary>
    ''' Reads the older comma-separated form: field 0 source code, fields 1 to 3 booleans for fiber
    ''' B, fiber A and LED, then optionally field 4 custom and field 5 source type. It maps these
    ''' onto the scheme and a few fiber item choices.
    ''' </summary>
    Public Sub INIDataDecodeSysLightPRE532(ByVal szDataLightCoaxPre532 As String)
        Dim bFiberB As Boolean                          ' raw bool
        Dim bFiberA As Boolean                          ' raw bool
        Dim bLED As Boolean
        Dim bCustom As Boolean
        Dim nItem As Integer
        Dim nScheme As MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532
        Dim nSourceCode As MIVANEX_SYS_FIBRE_SOURCE
        Dim szSourcesList() As String
        Dim nSourceType As Integer

        szSourcesList = szDataLightCoaxPre532.Split(",")
        nSourceCode = CInt(szSourcesList(0))
        ' String-to-Boolean conversions, so each field must be text Boolean conversion accepts,
        ' such as "True" or a number.
        bFiberB = szSourcesList(1)
        bFiberA = szSourcesList(2)
        bLED = szSourcesList(3)
        If szSourcesList.Count > 4 Then
            bCustom = szSourcesList(4)
            If szSourcesList(5).Trim <> "" Then
                nSourceType = szSourcesList(5)
                ' Source types 0 and 1 keep their value and 2 or above become 1; a blank type
                ' falls back to 1 if LED is set, else 0.
                If nSourceType < 2 Then
                    nItem = nSourceType
                Else
                    nItem = 1           ' for CL
                End If
            Else
                If bLED Then
                    nItem = 1
                Else
                    nItem = 0
                End If
            End If
        Else
            bCustom = False
            If bLED Then
                nItem = 1
            Else
                nItem = 0
            End If
        End If

        ' Resets the scheme to LED and every item to its default before the old data is applied.
        initDefaultTypeChoices()
        If bCustom Then
            SysLightCoax532Scheme = MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532c_CUSTOM
        Else
            ' nItem 0 or 1 selects fiber; a negative source type matches no case and leaves the
            ' LED scheme set by initDefaultTypeChoices.
            Select Case nItem
                Case 0, 1
                    SysLightCoax532Scheme = MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532b_FIBER
                Case 3
                    SysLightCoax532Scheme = MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532a_LED
                Case 2
                    SysLightCoax532Scheme = MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532c_CUSTOM
            End Select
        End If

        nScheme = MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532b_FIBER
        ' Only the fiber scheme takes item choices from the old data; LED and custom keep their
        ' defaults.
        If SysLightCoax532Scheme <> nScheme Then Exit Sub

        Dim nItemPosn As Integer
        ' Fiber item 0 is the Halo Illuminator: nItem 0 picks its first part, any other value its
        ' second.
        nItemPosn = 0           ' HI
        If nItem = 0 Then
            SysLightCoax532ItemChoice(nScheme, nItemPosn) = 0
        Else
            SysLightCoax532ItemChoice(nScheme, nItemPosn) = 1
        End If

        ' Fiber item 4 is the Right Angle, whose default is choice 1 (None); fiber B set switches
        ' it to choice 0, the part itself.
        If bFiberB Then
            nItemPosn = 4
            SysLightCoax532ItemChoice(nScheme, nItemPosn) = 0
        End If


    End Sub

    ''' <summary>
    ''' True when nItem is a valid item index of the scheme and nItemChoice lies in 0 to
    ''' nItemChoicesNos - 1. nScheme must be 0 to 2, since it indexes mtCoaxOptions without a check.
    ''' </summary>
    Public Function IsValidItemChoice532(ByVal nScheme As MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532, ByVal nItem As Integer, ByVal nItemChoice As Integer) As Boolean
        Dim tCoaxOptions As CoaxItemsz                              ' local table copy, for readability
        Dim nBranchLenMAX As Integer
        Dim nChoicesMax As Integer

        tCoaxOptions = mtCoaxOptions(nScheme)
        nBranchLenMAX = mtCoaxOptions(nScheme).nItemsInScheme0
        If nItem < 0 Or nItem > nBranchLenMAX Then Return False

        nChoicesMax = tCoaxOptions.tCoaxOptions(nItem).nItemChoicesNos - 1

        If nItemChoice < 0 Or nItemChoice > nChoicesMax Then Return False
        IsValidItemChoice532 = True             ' all OK...
    End Function

    ''' <summary>
    ''' Appends to the given list, without clearing it, the part code chosen for each item of the
    ''' scheme, skipping items set to their "None" choice. Example with LED defaults (0, 1, 0): item
    ''' 0 adds its only part, item 1 is on None and is skipped, item 2 adds its first part, so two
    ''' codes are added.
    ''' </summary>
    Public Sub SysLightPartsCoax532Extract(ByVal nScheme As MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532, ByVal nSysLightCoax532ItemChoices(,) As Integer, ByRef tListPartNamesToDisplay As List(Of String))
        Dim tCoaxOptions As CoaxItemsz                                                              ' local table copy, for readability
        Dim nBranchLenMAX As Integer
        Dim nItemSelected As Integer                                                                ' user selection of item (eg in LED branch, item 2 is  polarising filter)

        tCoaxOptions = mtCoaxOptions(nScheme)
        nBranchLenMAX = mtCoaxOptions(nScheme).nItemsInScheme0
        For nRowPosn = 0 To nBranchLenMAX
            nItemSelected = nSysLightCoax532ItemChoices(nScheme, nRowPosn)                          ' set by user, UI - grid
            If nItemSelected <> tCoaxOptions.tCoaxOptions(nRowPosn).nPosnNone Then                  ' "none" choice means user supplied...
                With tListPartNamesToDisplay
                    .Add(tCoaxOptions.tCoaxOptions(nRowPosn).szParts(nItemSelected))                ' parts selected by user via UI
                End With
            End If
        Next nRowPosn

    End Sub

#Region "Update controls"
    ''' <summary>
    ''' Redraws the four option cells of one row for the current scheme; the caption cell is left
    ''' alone.
    ''' </summary>
    Public Sub UI_RefreshLightCoaxGrid532OneRow(ByVal grdSysLightCoax532 As DataGridView, ByVal nRow As Integer)
        Dim curScheme As MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532
        Dim nCol As COAX_OPTIONS_COLS

        curScheme = SysLightCoax532Scheme
        For nCol = COAX_OPTIONS_COLS.RC1_OPTION_1 To COAX_OPTIONS_COLS.RC4_OPTION_4
            ui_UpdateGridCellOption(grdSysLightCoax532, curScheme, nRow, nCol)
        Next nCol
    End Sub

    ''' <summary>
    ''' Clears all rows and rebuilds one row per item of the current scheme (indexes 0 to
    ''' nItemsInScheme0), then fills its option cells.
    ''' </summary>
    Public Sub UI_UpdateCtrlsLightCoaxGrid532(ByVal grdSysLightCoax532 As DataGridView)
        Dim nCol As COAX_OPTIONS_COLS
        Dim nRow As Integer
        Dim curScheme As MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532
        Dim nSchemeNos As Integer

        curScheme = SysLightCoax532Scheme
        nSchemeNos = mtCoaxOptions(curScheme).nItemsInScheme0

        With grdSysLightCoax532.Rows
            .Clear()
            For nRow = 0 To nSchemeNos
                ui_UpdateGridNewRow(grdSysLightCoax532, curScheme, nRow)
                For nCol = COAX_OPTIONS_COLS.RC1_OPTION_1 To COAX_OPTIONS_COLS.RC4_OPTION_4
                    ui_UpdateGridCellOption(grdSysLightCoax532, curScheme, nRow, nCol)
                Next nCol

            Next nRow

        End With
        grdSysLightCoax532.AutoSize = True
    End Sub

    ''' <summary>
    ''' Builds the columns and sets the option-column width for every scheme. Needs
    ''' InitMivanexLightOptionsCoax532 first, since the width divides by nItemChoicesMax.
    ''' </summary>
    Public Sub UI_SetupCtrlsLightCoaxGrid532(ByVal grdSysLightCoax532 As DataGridView)
        Dim nScheme As Integer

        Dim nCol As COAX_OPTIONS_COLS
        Dim nColChoices As Integer = COAX_OPTIONS_COLS.RC4_OPTION_4
        Dim sGridHeader As String
        Dim sGridColName As String
        Dim dgCellFontGrid As Font = grdSysLightCoax532.Font
        Dim nSchemeMax As Integer = SysLightCoax532Scheme
        Dim nGridWidth As Integer = grdSysLightCoax532.Width

        For nScheme = 0 To 2
            ' 90 is the caption column width. Example: a grid 452 wide gives (452 - 92) / 2 = 180
            ' for LED (2 choices max) and (452 - 92) / 4 = 90 for fiber and custom.
            mtCoaxOptions(nScheme).nColWidth = CInt((nGridWidth - 90 - 2) / mtCoaxOptions(nScheme).nItemChoicesMax)
        Next

        ' set scheme...
        nScheme = SysLightCoax532Scheme

        With grdSysLightCoax532
            ' Option cells use a 7-point version of the grid font.
            dgCellFontGrid = New Font(.Font.Name, 7, .Font.Style)
            .AllowUserToAddRows = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .RowHeadersVisible = False

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            With .Columns
                .Clear()
                ' The loop stops at RC4_OPTION_4, so it makes five columns: the caption column and
                ' four option columns.
                For nCol = COAX_OPTIONS_COLS.RC0_PART_TYPE To nColChoices
                    sGridColName = "grdcol" & nCol
                    sGridHeader = setupResultsGridHeader(nCol)
                    If nCol <> COAX_OPTIONS_COLS.RC5_CHOICES_LIST Then
                        .Add(sGridColName, sGridHeader)
                    Else        ' populated by grid row...
                    End If
                    ' Columns are added in order after Clear, so the column index equals nCol.
                    With .Item(nCol)

                        Select Case nCol

                            Case COAX_OPTIONS_COLS.RC0_PART_TYPE                            ' "Part" or scheme name
                                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                                .Width = 90

                            Case COAX_OPTIONS_COLS.RC1_OPTION_1 To COAX_OPTIONS_COLS.RC4_OPTION_4
                                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                                .DefaultCellStyle.Font = dgCellFontGrid
                                ' Width uses the current scheme; ui_UpdateGridCellOption sets it
                                ' again for whichever scheme it draws.
                                .Width = mtCoaxOptions(nScheme).nColWidth

                            Case Else
                                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        End Select
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .ReadOnly = True
                    End With

                Next nCol
            End With

        End With
    End Sub
#End Region

    ''' <summary>
    ''' The chains must be built before initDefaultTypeChoices, which reads each item's nPosnDefault
    ''' from mtCoaxOptions.
    ''' </summary>
    Public Sub InitMivanexLightOptionsCoax532()
        ' set of coax light sources: LED, fiber and custom branches...
        Call initLightSrcChainLED()             ' load LED illuminator etc.
        Call initLightSrcChainFibre()           ' FO input
        Call initLightSrcChainCustom()
        Call initDefaultTypeChoices()
    End Sub

    ''' <summary>
    ''' Sets the scheme back to LED and every item of all three chains to its default choice.
    ''' </summary>
    Public Sub ResetMivanexCoaxOptionsToDefault532()
        Call initDefaultTypeChoices()
    End Sub

#Region "Create Settings String Load"
    ''' <summary>
    ''' Writes the scheme and then every item of all three chains, not just the current one, as one
    ''' flat comma-separated list. With defaults it gives
    ''' "[Scheme:0]110LI:0,120RA:1,130PO:0,210HI:0,220LH:0,230FA:0,240FB:0,250RA:1,260HI:0,310LA:1,320FA:3,330RA:1,340PO:1".
    ''' </summary>
    Private Function iniItemsMake() As String
        Dim nItemPosn As Integer
        Dim nItemChoice As Integer
        Dim nBranchLenMAX As Integer
        Dim nBranch As MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532
        Dim nSchemeMax As MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532
        Dim szData As String = ""

        szData = "[Scheme:" & CInt(SysLightCoax532Scheme) & "]"
        nSchemeMax = MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532c_CUSTOM
        For nBranch = 0 To nSchemeMax             ' loop thru LED, Fiber, Custom..
            nBranchLenMAX = mtCoaxOptions(nBranch).nItemsInScheme0
            For nItemPosn = 0 To nBranchLenMAX      ' part items, thru seq for each chain (eg LH, polariser in custom branch...) 
                nItemChoice = SysLightCoax532ItemChoice(nBranch, nItemPosn)
                szData = szData & iniItem(mtCoaxOptions(nBranch).tCoaxOptions(nItemPosn).szINIcode, nItemChoice)      ' eg "110LI:0"
                If nItemPosn < nBranchLenMAX Then szData = szData & ","         ' format "110LI:0,120RA:1,..."
            Next
            If nBranch < nSchemeMax Then szData = szData & ","                  ' delimit each branch
        Next

        Return szData
    End Function

    ''' <summary>
    ''' Forms one "code:choice" pair, e.g. "120RA:1".
    ''' </summary>
    Private Function iniItem(ByVal szINICode As String, ByVal nItemChoice As Integer) As String
        Dim szItemData As String

        szItemData = szINICode & ":" & nItemChoice

        Return szItemData  ' issue string to iniItemsMake
    End Function
#End Region

    ''' <summary>
    ''' Option columns get "Option 1" to "Option 4" from the column number.
    ''' </summary>
    Private Function setupResultsGridHeader(ByVal nCol As COAX_OPTIONS_COLS) As String
        Dim sColHeader As String

        Select Case nCol
            Case COAX_OPTIONS_COLS.RC0_PART_TYPE
                sColHeader = "Items"
            Case COAX_OPTIONS_COLS.RC1_OPTION_1 To COAX_OPTIONS_COLS.RC4_OPTION_4
                sColHeader = "Option " & nCol
            Case COAX_OPTIONS_COLS.RC5_CHOICES_LIST
                sColHeader = "Options lists"
            Case Else
                sColHeader = ""
        End Select
        setupResultsGridHeader = sColHeader
    End Function

#Region "Update controls"
    ''' <summary>
    ''' Adds a row and puts the item caption in its first cell. The row index equals nRow only
    ''' because UI_UpdateCtrlsLightCoaxGrid532 clears the rows and adds them in order.
    ''' </summary>
    Private Sub ui_UpdateGridNewRow(ByVal grdSysLightCoax532 As DataGridView, ByVal nScheme As Integer, ByVal nRow As Integer)
        Dim colorRow As Color
        Dim nItem As Integer = nRow
        Dim szCaptionNew As String

        With grdSysLightCoax532
            .Rows.Add()
            szCaptionNew = mtCoaxOptions(nScheme).tCoaxOptions(nItem).szCaption
            With .Rows(nRow)
                .DefaultCellStyle.BackColor = colorRow
                .SetValues(szCaptionNew)
            End With
        End With
    End Sub

    ''' <summary>
    ''' Draws the cell for choice nCol - 1 of one item. A choice that exists shows the lower-case
    ''' part code and its short description, or "user supplied" for the None choice, followed by a
    ''' tick and " [chosen]" or a cross. Columns beyond the item's choice count show "..." on white.
    ''' </summary>
    Private Sub ui_UpdateGridCellOption(ByVal grdSysLightCoax532 As DataGridView, ByVal nScheme As Integer, ByVal nRow As Integer, ByVal nCol As Integer)
        Dim cellColSel As Color
        Dim cellColor As Color = Color.Black
        Dim nItem As Integer
        Dim nItemChosen As Integer
        Dim nPosnNone As Integer                ' will be -1 (NO_NONE_ITEM) if NOT to be displayed...
        Dim nItemChoice As Integer
        Dim nChoiceMax As Integer
        Dim sDisp51 As String
        Dim szCellTag As String
        Dim szCellValue As String = ""
        szCellTag = ""
        nItem = nRow
        Dim szCellText As String
        Dim sDisp27 As String

        With mtCoaxOptions(nScheme).tCoaxOptions(nItem)
            nChoiceMax = .nItemChoicesNos - 1               ' zero base
            nItemChoice = nCol - 1                          ' zero base...
            nItemChosen = SysLightCoax532ItemChoice(nScheme, nItem)
            nPosnNone = .nPosnNone
            sDisp27 = "✔"                                    ' selection tick / cross marks
            sDisp51 = "✖"
            With grdSysLightCoax532
                If nItemChoice <= nChoiceMax Then
                    ' Example: fiber item 2 has 4 choices, so column 4 shows choice 3, the "None"
                    ' entry, and reads "user supplied" when nPosnNone is 3.
                    szCellValue = mtCoaxOptions(nScheme).tCoaxOptions(nItem).szParts(nItemChoice).Trim.ToLower     ' part code
                    szCellTag = SystemMivanexConfiguration.Mivanex_DescShortCoaxShort(szCellValue).Trim
                    If szCellTag <> "" Then
                        szCellTag = szCellTag & vbNewLine
                    End If
                    If mtCoaxOptions(nScheme).tCoaxOptions(nItem).nPosnNone = nItemChoice Then
                        szCellValue = "user supplied" & vbNewLine
                    Else
                        szCellValue = szCellValue & vbNewLine & szCellTag
                    End If
                    If nItemChoice = nItemChosen Then
                        szCellValue = szCellValue & sDisp27 & " [chosen]"
                    Else
                        szCellValue = szCellValue & sDisp51
                    End If
                    szCellText = szCellValue
                    cellColSel = MIVANEX_GREEN_LITE_PLUS
                    ' The chosen cell gets the dark green with white text, the others the light
                    ' green with black text; the None choice is coloured the same way as a part.
                    If nItemChoice = nPosnNone Then
                        If nItemChoice = nItemChosen Then
                            cellColSel = FormFormat.EVVOVIA_GREEN
                            cellColor = Color.White
                        Else
                        End If
                    Else
                        If nItemChoice = nItemChosen Then
                            cellColSel = FormFormat.EVVOVIA_GREEN
                            cellColor = Color.White
                        Else
                        End If
                    End If


                Else
                    cellColSel = Color.White
                    szCellText = "..."
                End If
                With .Rows(nRow).Cells(nCol)
                    .Value = szCellText
                    .Style.BackColor = cellColSel
                    .Style.ForeColor = cellColor
                    .Tag = szCellTag
                End With
                With .Columns(nCol)
                    .Width = mtCoaxOptions(nScheme).nColWidth
                    ' Hides the whole column past the scheme's largest choice count, e.g. columns
                    ' 3 and 4 for LED, whose maximum is 2.
                    .Visible = nCol <= mtCoaxOptions(nScheme).nItemChoicesMax       ' only show to max setup len ...
                End With
            End With
        End With

    End Sub

    ''' <summary>
    ''' Builds a drop-down cell listing every part code of the item with its description and places
    ''' it in the choices-list column of that row. The list length comes from the split parts array.
    ''' </summary>
    Private Sub ui_UpdateGridListPopulate(ByVal grdSysLightCoax532 As DataGridView, ByVal nBranch As Integer, ByVal nRow As Integer)
        ' grid row combo box column: list of items and user select...
        Dim nColPosn As Integer
        Dim nItemsNos As Integer
        Dim cellCombo As DataGridViewComboBoxCell
        Dim szItem As String
        Dim i As Integer

        ' make row item list
        nColPosn = COAX_OPTIONS_COLS.RC5_CHOICES_LIST
        nItemsNos = mtCoaxOptions(nBranch).tCoaxOptions(nRow).szParts.Length         ' number of parts options available...
        cellCombo = New DataGridViewComboBoxCell
        With cellCombo
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
            .DisplayStyleForCurrentCellOnly = False
            For i = 0 To nItemsNos - 1
                szItem = mtCoaxOptions(nBranch).tCoaxOptions(nRow).szParts(i).Trim
                szItem = szItem & "  " & Mivanex_PartDesc(szItem)
                .Items.Add(szItem)               ' add available parts into drop down list
            Next i
        End With

        ' populate grid...
        grdSysLightCoax532.Item(nColPosn, nRow) = cellCombo

        With grdSysLightCoax532.Columns(1)
        End With


    End Sub
#End Region

#Region "Setup Parts"
    ''' <summary>
    ''' Sets the LED scheme and writes each item's nPosnDefault into the choice array for all three
    ''' schemes. It then assigns the array back through SysLightCoax532ItemChoicesAll.
    ''' vectorSizeForScheme gives the last item index, which matches each chain's table size.
    ''' </summary>
    Private Sub initDefaultTypeChoices()

        SysLightCoax532Scheme = MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532a_LED
        Dim nChoicesAll(,) As Integer = SysLightCoax532ItemChoicesAll
        For nScheme As MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532 = MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532a_LED To MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532c_CUSTOM
            Dim nVectorSize As Integer
            nVectorSize = vectorSizeForScheme(nScheme)
            For nItem As Integer = 0 To nVectorSize
                nChoicesAll(nScheme, nItem) = mtCoaxOptions(nScheme).tCoaxOptions(nItem).nPosnDefault
            Next
        Next
        SysLightCoax532ItemChoicesAll = nChoicesAll
    End Sub

#Region "Setup light source chains"
    ''' <summary>
    ''' LED chain of three items (ReDim upper bound 2). nItemChoicesMax 2 is the largest choice
    ''' count among its items.
    ''' </summary>
    Private Sub initLightSrcChainLED()
        Dim nBranch As MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532

        nBranch = MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532a_LED


        ReDim mtCoaxOptions(nBranch).tCoaxOptions(vectorSizeForScheme(nBranch))
        With mtCoaxOptions(nBranch)
            .nItemChoicesMax = 2
            ' Single choice and NO_NONE_ITEM: the illuminator is always listed as a part.
            .tCoaxOptions(0) = initSetupOneItem("LED Illuminator", 1, 0, NO_NONE_ITEM, "35-07-50-000", "110LI")       ' mandatory, "NULL" not available
            .tCoaxOptions(1) = initSetupOneItem("Right Angle", 2, 1, 1, "29-69-13-000,None", "120RA")
            .tCoaxOptions(2) = initSetupOneItem("Polariser", 2, 0, 1, "29-69-02-000,None", "130PO")
            .nItemsInScheme0 = .tCoaxOptions.Length - 1     ' treat branch scheme 0 as 0 base vector
        End With
    End Sub

    Private Sub initLightSrcChainFibre()
        Dim nBranch As MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532

        nBranch = MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532b_FIBER
        ' Fiber chain of six items; nItemChoicesMax 4 matches the fiber adapter, its largest item.
        ReDim mtCoaxOptions(nBranch).tCoaxOptions(vectorSizeForScheme(nBranch))
        With mtCoaxOptions(nBranch)
            .nItemChoicesMax = 4
            ' "None" is the last entry of each parts list and nPosnNone points at it, here index
            ' 2.
            .tCoaxOptions(0) = initSetupOneItem("Halo Illuminator", 3, 0, 2, "29-60-83-000,29-60-84-000,None", "210HI")
            .tCoaxOptions(1) = initSetupOneItem("Lamphouse       ", 2, 0, 1, "30-16-02-000,None", "220LH")
            .tCoaxOptions(2) = initSetupOneItem("Fiber adapter", 4, 0, 3, "30-16-01-000,30-16-08-000,30-16-07-000,None", "230FA")
            .tCoaxOptions(3) = initSetupOneItem("Fiber", 2, 0, 1, "30-16-60-000,None", "240FB")
            .tCoaxOptions(4) = initSetupOneItem("Right Angle", 2, 1, 1, "29-69-13-000,None", "250RA")
            .tCoaxOptions(5) = initSetupOneItem("Polariser", 2, 0, 1, "29-69-02-000,None", "260HI")
            .nItemsInScheme0 = .tCoaxOptions.Length - 1     ' treat branch scheme 0 as 0 base vector    
        End With
    End Sub

    Private Sub initLightSrcChainCustom()
        Dim nBranch As MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532

        nBranch = MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532c_CUSTOM
        ' Custom chain of four items. Every default is the item's None position, so the defaults
        ' list no parts for this scheme.
        ReDim mtCoaxOptions(nBranch).tCoaxOptions(vectorSizeForScheme(nBranch))
        With mtCoaxOptions(nBranch)
            .nItemChoicesMax = 4
            .tCoaxOptions(0) = initSetupOneItem("Lamphouse", 2, 1, 1, "30-16-02-000,None", "310LA")
            .tCoaxOptions(1) = initSetupOneItem("Fiber adapter", 4, 3, 3, "30-16-01-000,30-16-08-000,30-16-07-000,None", "320FA")
            .tCoaxOptions(2) = initSetupOneItem("Right Angle", 2, 1, 1, "29-69-13-000,None", "330RA")
            .tCoaxOptions(3) = initSetupOneItem("Polariser", 2, 1, 1, "29-69-02-000,None", "340PO")
            .nItemsInScheme0 = .tCoaxOptions.Length - 1     ' treat branch scheme 0 as 0 base vector    
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Splits the comma-separated parts into the item and records its two-digit scheme/item code in
    ''' mdictINI. Dictionary.Add throws on a repeated key, so each chain can be built only once per
    ''' module lifetime.
    ''' </summary>
    Private Function initSetupOneItem(ByVal szCapt As String, ByVal nItemChoices As Integer, ByVal nPosnDef As Integer, ByVal nPosnNone As Integer, ByVal szPartsIn As String, ByVal szINI As String) As CoaxItem
        Dim tCoaxOptions As CoaxItem
        Dim szPrefix As String
        Dim szParts() As String

        szParts = Split(szPartsIn, ",")
        tCoaxOptions = New CoaxItem(szCapt, nItemChoices, nPosnDef, nPosnNone, szParts, szINI)

        ' set up INI short codes...
        szPrefix = ""
        ' The first digit is the scheme and the second the item position, e.g. "320FA" is custom
        ' scheme 2, item 1, giving "21".
        Select Case szINI
            Case "110LI"
                szPrefix = "00"
            Case "120RA"
                szPrefix = "01"
            Case "130PO"
                szPrefix = "02"
            Case "210HI"
                szPrefix = "10"
            Case "220LH"
                szPrefix = "11"
            Case "230FA"
                szPrefix = "12"
            Case "240FB"
                szPrefix = "13"
            Case "250RA"
                szPrefix = "14"
            Case "260HI"
                szPrefix = "15"
            Case "310LA"
                szPrefix = "20"
            Case "320FA"
                szPrefix = "21"
            Case "330RA"
                szPrefix = "22"
            Case "340PO"
                szPrefix = "23"
        End Select
        mdictINI.Add(szINI, szPrefix)
        Return tCoaxOptions
    End Function

    ''' <summary>
    ''' Returns the last item index of a chain (2, 5 or 3), not its item count; any other value
    ''' returns 0.
    ''' </summary>
    Private Function vectorSizeForScheme(ByVal nBranch As MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532) As Integer
        Select Case nBranch
            Case MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532a_LED : vectorSizeForScheme = 2
            Case MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532b_FIBER : vectorSizeForScheme = 5
            Case MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532.C532c_CUSTOM : vectorSizeForScheme = 3
        End Select
    End Function
#End Region

End Module
