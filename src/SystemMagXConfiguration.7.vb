' Builds the outline drawing, the printable parts lists and the costing grid for a configured MagX
' system, all driven by shared selection state such as Gr1BaseUnit, Gr2ItemsUsed, Gr3FilterPair
' and Gr4MoverActuator together with the RuleBaseUnit... checks. Small getter functions turn each
' selected option into a part code and report the item through ByRef arguments: a tab-separated
' description line, a 3D model name and a running cost. The PrintMagX_ routines split each
' description into part number, name and cost arrays. The MX_GridParts routines instead hand each
' item to MX_SplitCost to fill a DataGridView, one coloured section at a time. MX_GridPartsCAToObj
' clears the grid and resets the row counter, so it must run before the other grid sections and
' before MX_GridPartsTotals appends the closing rows. The two drawing entry points size an area
' either on a picture box or on a printed page, and then share MX_DrawDefnPosnsScale and
' MX_DrawSystem.
Option Strict Off
Option Explicit On

Imports ValteLix.Models3DMultiple

Partial Module SystemMagXConfiguration

    '****************************************************************************************
    '*** MagX_DrawSystem
    '***
    '*** draw fitted system in centre top of picture box given
    '*** This is called indirectly from form_load by DisplayPartsDrg(lSystem)
    '*** Note that we insert a call CreateField(0) there to simulate OnPaint when first called
    '****************************************************************************************
    Public Sub MagX_DrawSystem(ByVal lSystem As Integer, _
        ByVal picDrawing As System.Windows.Forms.PictureBox, _
        ByRef bitmapPartsDrg As System.Drawing.Bitmap)

        ' sScale and the three vertical positions are outputs of MX_DrawDefnPosnsScale and are
        ' passed unchanged to MX_DrawSystem, so the two calls must stay in this order.
        Dim nYPosnObjective As Integer, nYPosnBaseUnit As Integer, nYPosnSuspension As Integer
        Dim br As Brush
        Dim objFont As Font
        Dim objGraphicsPartsDrg As Graphics
        Dim sScale As Single
        Dim fltMagmXPosn As Single
        Dim nMagmYPosn As Integer
        Dim rRectPict As Rectangle

        '*** set up required resources to draw
        br = Brushes.Black
        ' The font is created on each call and is disposed on both exits, the early return and the
        ' normal end. Brushes.Black is a shared stock brush, so it is never disposed here.
        objFont = New Font("Arial", 8, FontStyle.Regular)

        '*** clear the client area
        rRectPict = picDrawing.ClientRectangle
        ' A minimised or collapsed box has a zero-size client area, and New Bitmap with a zero
        ' width or height throws ArgumentException. The routine therefore leaves before building
        ' anything and keeps the previous image on display.
        If rRectPict.Width <= 0 Or rRectPict.Height <= 0 Then
            objFont.Dispose()
            Exit Sub
        End If

        ' The displayed image and the bitmap handed back last time are both captured before they
        ' are replaced. That way they are disposed only after the box points at the new bitmap,
        ' and the box is never left holding a disposed image.
        Dim imgPrev As Image = picDrawing.Image
        Dim bmpPrev As Bitmap = bitmapPartsDrg
        ' The new bitmap matches the current client size, so every redraw after a resize gets a
        ' canvas of the right size. A new bitmap starts fully transparent, which is why it is
        ' cleared to white before any drawing.
        bitmapPartsDrg = New Bitmap(rRectPict.Width, rRectPict.Height)
        objGraphicsPartsDrg = System.Drawing.Graphics.FromImage(bitmapPartsDrg)
        objGraphicsPartsDrg.Clear(Color.White)

        '*** derive sizes that will fit neatly into space
        rRectPict = picDrawing.ClientRectangle
        ' The scale and positions are derived from the available width and height, so the whole
        ' system fits inside the box at any size.
        MX_DrawDefnPosnsScale(lSystem, rRectPict.Width, rRectPict.Height, sScale, _
            nYPosnObjective, nYPosnBaseUnit, nYPosnSuspension)

        ' This is the horizontal centre, for example 200 in a 400-pixel-wide box. ClientRectangle
        ' always starts at 0,0, so nMagmYPosn is 0 and the drawing begins at the top edge.
        fltMagmXPosn = CSng(rRectPict.Width / 2)
        nMagmYPosn = rRectPict.Y

        '*** call shared drawing routine
        MX_DrawSystem(lSystem, sScale, fltMagmXPosn, nMagmYPosn, _
            nYPosnObjective, nYPosnBaseUnit, nYPosnSuspension, objGraphicsPartsDrg, br, objFont)

        ' The bitmap stays in use by the box and is also returned through bitmapPartsDrg. Only the
        ' Graphics, the font and the replaced images are disposed below.
        picDrawing.Image = bitmapPartsDrg
        ' After an earlier call, the box image and bitmapPartsDrg are the same object. The IsNot
        ' check on the next line stops that one bitmap from being disposed twice.
        If imgPrev IsNot Nothing Then imgPrev.Dispose()
        If bmpPrev IsNot Nothing AndAlso bmpPrev IsNot imgPrev Then bmpPrev.Dispose()

        '*** release resources
        objFont.Dispose()
        ' Only the Graphics wrapper is released here. The bitmap it drew on stays alive because it
        ' is owned by the box and by the caller.
        objGraphicsPartsDrg.Dispose()
    End Sub


    '****************************************************************************************
    '*** MagX_PrintDrawSystem
    '***
    '*** print fitted system centred top of rectangle given
    '****************************************************************************************
    Public Sub MagX_PrintDrawSystem(ByVal objGraphicsPartsDrg As Graphics, _
            ByVal penBorder As Pen, _
            ByVal tRectPict As Rectangle, _
            ByVal lSystem As Integer, _
            ByVal nHeightHeader As Integer, _
            ByVal nHeadFooter As Integer, _
            ByVal nGap As Integer)

        ' As on screen, these are ByRef outputs of MX_DrawDefnPosnsScale that are passed on to
        ' MX_DrawSystem.
        Dim nYPosnObjective As Integer, nYPosnBaseUnit As Integer, nYPosnSuspension As Integer
        Dim br As Brush
        Dim objFont As Font
        Dim sScale As Single
        Dim fltMagmXPosn As Single
        Dim nHeightOverhead As Integer
        Dim nMagmYPosn As Integer
        Dim rRectPict As New Rectangle

        ' The stock black brush is shared and is not disposed. The font is this routine's own and
        ' is released at the end.
        br = Brushes.Black
        objFont = New Font("Arial", 8, FontStyle.Regular)

        '*** derive sizes that will fit neatly into space
        '*** allow for budget header and footer
        nHeightOverhead = nHeightHeader + nHeadFooter + nGap

        '*** define area for fitted system, adjusted to budget margins
        rRectPict.Width = tRectPict.Width - 2 * nGap
        ' The drawing area is inset by nGap on the left and right and starts below the header. Its
        ' height loses the header, the footer and one gap. For an 800 by 1000 page rectangle at
        ' 0,0 with header 100, footer 50 and gap 10, this gives X 10, width 780, Y 100 and height
        ' 840, so the area ends 60 above the page bottom.
        rRectPict.X = tRectPict.Left + nGap
        rRectPict.Height = tRectPict.Height - nHeightOverhead
        rRectPict.Y = tRectPict.Top + nHeightHeader

        nMagmYPosn = rRectPict.Y

        '*** derive sizes that will fit neatly into space
        MX_DrawDefnPosnsScale(lSystem, rRectPict.Width, rRectPict.Height, sScale, _
            nYPosnObjective, nYPosnBaseUnit, nYPosnSuspension)

        ' The centre is measured from the area's left edge (390 for width 780) because the next
        ' transform moves the origin to the area's corner. Option Strict Off lets the Double
        ' result of the division narrow to Single without an explicit cast.
        fltMagmXPosn = rRectPict.Width / 2
        ' The border is drawn before the translation, so it uses the page coordinates of
        ' rRectPict.
        objGraphicsPartsDrg.DrawRectangle(penBorder, rRectPict)
        ' The translation is added to whatever transform the caller has already set on this
        ' Graphics.
        objGraphicsPartsDrg.TranslateTransform(CSng(rRectPict.X), CSng(rRectPict.Y))

        MX_DrawSystem(lSystem, sScale, fltMagmXPosn, nMagmYPosn, _
            nYPosnObjective, nYPosnBaseUnit, nYPosnSuspension, objGraphicsPartsDrg, br, objFont)

        ' This undoes the earlier translation by the same offsets, so any later drawing the caller
        ' does on the shared Graphics is back in page coordinates.
        objGraphicsPartsDrg.TranslateTransform(-rRectPict.X, -rRectPict.Y)

        ' The Graphics and the pen belong to the caller and are not disposed here.
        objFont.Dispose()

    End Sub

    '****************************************************************************************
    '*** PrintMagX_CAToObj
    '****************************************************************************************
    Public Function PrintMagX_CAToObj(lSystem As Long, ByRef szPartNos() As String, _
                                       ByRef szItemName() As String, ByRef sCost() As Single) As Boolean

        ' Each getter writes its running cost into sCostLine. The arrays, however, take their cost
        ' from the description text that PrintMagX_AddItem parses.
        Dim sCostLine As Single
        Dim szLensPartNos As String = ""
        ' nItem is the next free index. Because it starts at 0, this routine fills the caller's
        ' arrays from index 0.
        Dim nItem As Integer = 0
        Dim szDesc As String = ""
        Dim szItemModel3D As String = ""

        '*** Gr5 Objective Tube Lens area
        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)         '  get lens tube part no for the system type into szLensPartNos

        '*** camera adapter first
        MX_GetCostGr5CA(lSystem, sCostLine, szDesc, szItemModel3D)
        ' PrintMagX_AddItem appends a row only when the getter gave a non-blank description, and
        ' it clears szDesc so the next getter starts empty. The call order sets the print order:
        ' camera adapter, tube lens, base unit, adapters, movers, objective, darkfield, then
        ' mounts.
        nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
        '*** select and add tube lens for the current system
        MX_GetCostTubeLens(lSystem, szLensPartNos, sCostLine, szDesc, szItemModel3D)
        nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)

        '*** base unit
        MX_GetCostGr1BaseUnit(lSystem, sCostLine, szDesc, szItemModel3D)
        nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)

        '*** object adapter if applicable
        If RuleBaseUnitNeedsAdapterStd() Then
            MX_GetCostGr1BaseUnitObjAdp(lSystem, sCostLine, szDesc, szItemModel3D)
            nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
        End If

        '*** autofocus / transtilt
        '*** if adapter needed for base unit, it is included in the base unit..ATF pack
        If RuleBaseUnitNeedsAdapterATFKit() Then
            MX_GetCostGr4MoverATFKit(lSystem, sCostLine, szDesc, szItemModel3D)
            nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
        End If

        '*** darkfield
        '*** DIC uses specific slider so if base unit accepts both use it, then don't need darkfield !!
        If RuleBaseUnitAllowGr7DIC(Gr1BaseUnit, szLensPartNos) And Gr7ItemsUsed(2) Then
            MX_GetCostGr7DIC(lSystem, sCostLine, szDesc, szItemModel3D)
            nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
        End If

        ' An actuator line appears only when the base unit allows one and a choice other than NONE
        ' is set. The controller check is nested, so a controller is never printed without its
        ' actuator.
        If RuleBaseUnitAllowGr4MoverAct(Gr1BaseUnit) And Gr4MoverActuator <> OrderGr4MoverAct.ORDER_MOVE_ACT_0_NONE Then
            '*** objective move actuator
            MX_GetCostGr4MoverAct(lSystem, sCostLine, szDesc, szItemModel3D)
            nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)

            '*** objective move actuator controller, if separate
            If Gr4MoverActHasSepController() Then
                MX_GetCostGr4MoverACtrl(lSystem, sCostLine, szDesc, szItemModel3D)
                nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
            End If
        End If

        '*** objective autofocus if this is autofocus
        If RuleBaseUnitGr4AutoIsChosen() Then
            MX_GetCostGr4MoverAuto(lSystem, sCostLine, szDesc, szItemModel3D)
            nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
        End If

        '*** Gr4 objective - note that objective is specified separately
        MX_GetCostObjective(lSystem, szLensPartNos, sCostLine, szDesc, szItemModel3D)
        nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)

        ' Index 1 of Gr7ItemsUsed selects darkfield, and the base unit must also allow it.
        If RuleBaseUnitAllowGr7DarkField(Gr1BaseUnit) And Gr7ItemsUsed(1) Then
            MX_GetCostGr7Item(lSystem, OrderGr7Misc.ORDER_MISC_1_DARKFIELD, sCostLine, szDesc, szItemModel3D)
            nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
        End If

        ' The mount adapter is costed with the flag False and the X95 carrier with True. The two
        ' checks are independent, so both lines can appear.
        If RuleBaseUnitAllowGr6MountAdapter(Gr1BaseUnit, Gr6MountAdaptType) Then
            MX_GetCostGr6MountAny(lSystem, False, sCostLine, szDesc, szItemModel3D)
            nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
        End If

        If RuleBaseUnitAllowGr6X95Carrier(Gr1BaseUnit) And Gr6MountX95Carrier Then
            MX_GetCostGr6MountAny(lSystem, True, sCostLine, szDesc, szItemModel3D)
            nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
        End If

        ' The function returns True on every path, whether or not any items were added.
        Return True

    End Function

    '****************************************************************************************
    '*** MagX_AddItem
    '***
    '*** Note that we add to the arrays, redimensioning
    '****************************************************************************************
    Private Function PrintMagX_AddItem(ByRef nItem As Integer, ByRef szDescIn As String, _
        ByRef szPartNos() As String, ByRef szItemName() As String, ByRef sCost() As Single) As Integer

        Dim szaParts() As String
        Dim szaPartsLine(4) As String

        ' A blank description (for example when a getter priced nothing) leaves the arrays and
        ' nItem unchanged. Only szDesc is cleared.
        If Trim(szDescIn) <> "" Then
            ' ReDim Preserve to upper bound nItem gives nItem + 1 elements and keeps the earlier
            ' entries. For example, with nItem 2 the arrays hold indices 0 to 2 and the new item
            ' goes at index 2.
            ReDim Preserve szPartNos(nItem)
            ReDim Preserve szItemName(nItem)
            ReDim Preserve sCost(nItem)

            '*** split item string to sections
            szaParts = Split(szDescIn, vbTab)
            ' The description fields are the part number, the name, a quantity such as "1x" and
            ' the cost. Field 2, the quantity, is not stored. If fewer than four fields are
            ' present, the indexing throws IndexOutOfRangeException.
            szPartNos(nItem) = szaParts(0)
            ' MX_SplitCostCleanup tidies the cost field, and Mid then skips as many characters as
            ' the currency symbol has. With a one-character symbol followed by 125, Mid starts at
            ' character 2 and CSng gives 125. Text that does not convert raises
            ' InvalidCastException.
            szItemName(nItem) = szaParts(1)
            ' The cost field is the currency symbol and the unit cost.
            sCost(nItem) = CSng(Mid(MX_SplitCostCleanup(szaParts(3)), Len(RelCost.GetCurrSymb()) + 1))

            nItem = nItem + 1
        End If

        ' The getters append to szDesc with +=. Without this reset, the next item's line would
        ' land after this one and Split would read this item's fields again.
        szDescIn = ""
        ' nItem is ByRef and is also returned, so the caller's variable and the return value
        ' agree.
        Return nItem

    End Function

    '****************************************************************************************
    '*** MagX_PrintGr2LightChain
    '****************************************************************************************
    Public Function PrintMagX_Gr2LightChain(lSystem As Long, ByRef szPartNos() As String, _
                                       ByRef szItemName() As String, ByRef sCost() As Single) As Boolean

        Dim sCostLine As Single
        Dim bContinue As Boolean = False
        Dim nItem As Integer = 0
        Dim szDesc As String = ""
        Dim szItemModel3D As String = ""
        Dim nItemFirst As Integer
        Dim nItemLast As Integer
        Dim b As Boolean
        Dim nn As Integer

        ' The whole light-chain section depends on the base unit accepting a light chain.
        ' Otherwise nothing is added and False is returned.
        If RuleBaseUnitAllowLightChain(Gr1BaseUnit) Then
            '*** Gr2 Microscope Light Source
            '*** Light source first
            Select Case Gr2LightSourceOption
                ' Only these two light-source options are priced. Any other option adds no line
                ' and leaves bContinue unchanged.
                Case OrderGr2LightSourceOptions.ORDER_LSOP_1_HLD6000, OrderGr2LightSourceOptions.ORDER_LSOP_2_LEDHUB
                    MX_GetCostGr2LightSourceOption(lSystem, sCostLine, szDesc, szItemModel3D)
                    nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
                    bContinue = True
            End Select

            '*** then the chain of items
            nItemFirst = Gr2LightChainItemFirst()
            nItemLast = Gr2LightChainItemLast()
            For nn = nItemFirst To nItemLast
                b = Gr2ItemsUsed(nn)
                ' Item 3, the illumination tube, also needs the base-unit rule. Here the rule is
                ' evaluated inside the loop, while the grid version evaluates it once before
                ' looping.
                If nn = 3 Then b = b And RuleBaseUnitAllowIllumTubeInLightChain(Gr1BaseUnit)
                If b Then
                    MX_GetCostGr2LightChain(lSystem, nn, sCostLine, szDesc, szItemModel3D)
                    nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
                    bContinue = True
                End If
            Next nn
        End If
        ' Returns True when the light source or at least one chain item was priced, even if
        ' PrintMagX_AddItem then found the description blank.
        Return bContinue

    End Function

    '****************************************************************************************
    '*** MagX_PrintGr3FilterPair
    '****************************************************************************************
    Public Function PrintMagX_Gr3FilterPair(lSystem As Long, ByRef szPartNos() As String, _
                                       ByRef szItemName() As String, ByRef sCost() As Single) As Integer

        Dim sCostLine As Single
        Dim szDesc As String = ""
        Dim szItemModel3D As String = ""
        Dim nItem As Integer = 0

        ' Returns -1 (the integer value of True) when filter lines were handled, and 0 when the
        ' base unit takes no filter pair or the pair is user-defined.
        If RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then
            '*** Gr3 filter pair
            Select Case Gr3FilterPair
                ' For a user-defined pair, no part is priced and 0 is returned, the same as when
                ' no filter pair is allowed.
                Case MAGX_FILTERS_POL.FPP0_DD        '*** Defined by user
                    Return 0
                Case MAGX_FILTERS_POL.FPP2_PD
                    ' FPP2_PD prices only the Gr3FilterA part, as a single item with quantity
                    ' "1x".
                    MX_GetCostGr3FilterPairItem(lSystem, Gr3FilterA(), sCostLine, szDesc, szItemModel3D)
                    nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
                Case Else
                    ' Every other pair prices Gr3FilterA as a matched item with quantity 2.
                    MX_GetCostGr3FilterPairMatchedItems(lSystem, Gr3FilterA(), sCostLine, szDesc, szItemModel3D)
                    nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
            End Select

            Return -1
        Else
            Return 0
        End If
    End Function

    '****************************************************************************************
    '*** MagX_PrintGr3FilterPairDiscont
    '****************************************************************************************
    Public Function PrintMagX_Gr3FilterPairDiscont(lSystem As Long, ByRef szPartNos() As String, _
                                       ByRef szItemName() As String, ByRef sCost() As Single) As Integer

        Dim sCostLine As Single
        Dim szDesc As String = ""
        Dim szItemModel3D As String = ""
        Dim nItem As Integer = 0

        If RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then
            '*** Gr3 filter pair
            If zGr3FilterLong() = MAGX_FILTER_EMPTY_DISCONT And Gr3FilterShort() = MAGX_FILTER_EMPTY_DISCONT Then
                Return 0
            End If

            ' Each filter that is not empty is added as its own line, long first and then short.
            ' With only one filter set, there is one line, and the return value is still -1.
            If zGr3FilterLong() <> MAGX_FILTER_EMPTY_DISCONT Then
                MX_GetCostGr3FilterPairItem(lSystem, zGr3FilterLong(), sCostLine, szDesc, szItemModel3D)
                nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
            End If

            If Gr3FilterShort() <> MAGX_FILTER_EMPTY_DISCONT Then
                MX_GetCostGr3FilterPairItem(lSystem, Gr3FilterShort(), sCostLine, szDesc, szItemModel3D)
                nItem = PrintMagX_AddItem(nItem, szDesc, szPartNos, szItemName, sCost)
            End If

            Return -1
        Else
            Return 0
        End If
    End Function

    '*******************************************************************************************
    '*** MX_GridPartsTotals
    '*** enters totals line into costing grid
    '***
    '*******************************************************************************************
    Public Sub MX_GridPartsTotals(ByRef lSystem As Integer, _
            ByRef nRow As Short, ByRef grdCostsNet As System.Windows.Forms.DataGridView, _
            ByVal sCostCuml As Single)

        Dim rowCost As System.Windows.Forms.DataGridViewRow
        Dim cellLink As System.Windows.Forms.DataGridViewLinkCell
        ' The six-element array is first used while all its entries are Nothing, which blanks
        ' every cell of the spacer row. It is then filled for the total row, with index 5 left
        ' empty.
        Dim szLine(5) As String
        Dim cell As DataGridViewCell

        '*** skip a line here
        With grdCostsNet.Rows
            ' The .Item(nRow) calls assume nRow equals the index of the row just appended, that
            ' is, the caller's nRow tracks the grid's row count. A mismatch styles the wrong row
            ' or throws.
            .Add()

            With .Item(nRow)
                .SetValues(szLine)
            End With
        End With
        nRow += 1

        '*** total
        With grdCostsNet.Rows
            ' Without costs the total row still appears, but only the download link text is filled
            ' in.
            If RelCost.HasCosts Then
                szLine(0) = "Total"
            Else
                szLine(0) = ""
            End If
            szLine(1) = ""
            szLine(2) = ""
            If RelCost.HasCosts Then
                ' Format "0" rounds to whole currency units. For example, 1234.6 becomes "1235",
                ' which is then prefixed with the currency symbol.
                szLine(3) = RelCost.GetCurrSymb & Format(sCostCuml, "0")
            Else
                szLine(3) = ""
            End If
            szLine(4) = "All files"

            .Add()
            With .Item(nRow)

                ' The row's default style gives the total line white text on black, which sets it
                ' apart from the pale section colours used above.
                With .DefaultCellStyle
                    .BackColor = Color.Black
                    .ForeColor = Color.White
                End With

                .SetValues(szLine)

                ' The cast requires column 4 to be a link column. Any other cell type raises
                ' InvalidCastException.
                cellLink = .Cells(4)
                cellLink.LinkColor = Color.White
                ' Turning off visited-state tracking keeps the link white after a click, so it
                ' stays readable on the black background.
                cellLink.TrackVisitedState = False
                cell = .Cells(4)            'so can access tooltiptext property
                cell.ToolTipText = "Download all available 3DModel files for this solution"
                cell = Nothing

            End With

        End With
        ' nRow has now advanced twice in this routine, once for the spacer row and once for the
        ' total row.
        nRow += 1

    End Sub

    '****************************************************************************************
    '*** PartsLst_CAToObj
    '*** put Gr1-Gr5 items (CA thru objective) into grdLoadPartsNet
    '*** from Drawing 700-130-008
    '*** put Gr5 items
    '***     Gr1 accessory tube lens
    '*** put Gr1,2,4,7 items
    '***     Gr1 base unit
    '***     Gr1 base unit mount,infinity converter
    '****************************************************************************************
    Public Sub MX_GridPartsCAToObj(lSystem As Long, _
            ByRef grdCostsNet As System.Windows.Forms.DataGridView, ByRef nRow As Short, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            ByRef t3DModels() As Models3DMultiple.Model3DInfo, _
            ByRef col3DModels As Microsoft.VisualBasic.Collection, _
            Optional ByRef sz3DModel As String = "")

        Dim sCostLine As Single
        Dim icol As Integer
        Dim szLensPartNos As String = ""
        Dim nItem As Integer = 0
        Dim colBackPale As System.Drawing.Color

        '*** Gr5 Objective Tube Lens area
        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)

        ' AliceBlue marks this section. The light chain, filter pair and mount sections use
        ' Cornsilk, MintCream and MistyRose.
        colBackPale = Color.AliceBlue
        '*** need to clear grid before starting
        grdCostsNet.Rows.Clear()                '*** clear whole grid
        nRow = 0

        '*** do camera adapter first
        MX_GetCostGr5CA(lSystem, sCostCuml, szDesc, sz3DModel)
        ' Each getter leaves the item's description and 3D model name in szDesc and sz3DModel, and
        ' MX_SplitCost turns them into grid rows. sCostCuml is not reset here, so the caller
        ' supplies the starting total.
        MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, colBackPale, t3DModels, col3DModels)

        '*** select and add tube lens for the current system
        MX_GetCostTubeLens(lSystem, szLensPartNos, sCostCuml, szDesc, sz3DModel)
        MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, colBackPale, t3DModels, col3DModels)

        '*** Gr1 base unit
        MX_GetCostGr1BaseUnit(lSystem, sCostCuml, szDesc, sz3DModel)
        MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, colBackPale, t3DModels, col3DModels)

        '*** autofocus motorized stage
        If RuleBaseUnitGr4AutoIsChosen() Then
            MX_GetCostGr4MoverAuto(lSystem, sCostCuml, szDesc, sz3DModel)
            MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, _
                colBackPale, t3DModels, col3DModels)
        End If

        '*** transtilt
        '*** if adapter needed for base unit, it is included in the base unit..ATF pack
        If RuleBaseUnitNeedsAdapterATFKit() Then
            ' When the base-unit rule applies, the ATF kit is listed as a single item.
            MX_GetCostGr4MoverATFKit(lSystem, sCostCuml, szDesc, sz3DModel)
            MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, _
                colBackPale, t3DModels, col3DModels)
        End If

        '*** base unit to infy converter or other object adapter
        If RuleBaseUnitNeedsAdapterStd() Then
            ' The standard object adapter is listed only when the base unit requires one.
            MX_GetCostGr1BaseUnitObjAdp(lSystem, sCostCuml, szDesc, sz3DModel)
            MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, _
                colBackPale, t3DModels, col3DModels)
        End If

        '*** DIC if user wants and base unit accepts it
        If RuleBaseUnitAllowGr7DIC(Gr1BaseUnit, szLensPartNos) And _
            Gr7ItemsUsed(2) Then

            ' Both the base-unit rule and the Gr7ItemsUsed(2) flag must hold. DIC is priced
            ' through the shared Gr7 item getter using the DIC order value.
            MX_GetCostGr7Item(lSystem, OrderGr7Misc.ORDER_MISC_2_DIC, sCostCuml, szDesc, sz3DModel)
            MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, _
                colBackPale, t3DModels, col3DModels)
        End If

        ' As in the printed list, the controller is listed only inside the actuator branch.
        If RuleBaseUnitAllowGr4MoverAct(Gr1BaseUnit) And Gr4MoverActuator <> OrderGr4MoverAct.ORDER_MOVE_ACT_0_NONE Then
            '*** objective move actuator
            MX_GetCostGr4MoverAct(lSystem, sCostCuml, szDesc, sz3DModel)
            MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, colBackPale, t3DModels, col3DModels)

            '*** objective move actuator controller, if separate
            If Gr4MoverActHasSepController() Then
                MX_GetCostGr4MoverACtrl(lSystem, sCostCuml, szDesc, sz3DModel)
                MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, colBackPale, t3DModels, col3DModels)
            End If
        End If

        '*** Gr4 objective - note that objective is specified separately
        MX_GetCostObjective(lSystem, szLensPartNos, sCostCuml, szDesc, sz3DModel)
        ' The objective row is always added, derived from the lens part numbers fetched at the
        ' start.
        MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, colBackPale, t3DModels, col3DModels)

        '*** darkfield if user wants and base unit accepts it
        If RuleBaseUnitAllowGr7DarkField(Gr1BaseUnit) And Gr7ItemsUsed(1) Then
            ' Darkfield needs both the base-unit rule and the Gr7ItemsUsed(1) flag.
            MX_GetCostGr7Item(lSystem, OrderGr7Misc.ORDER_MISC_1_DARKFIELD, sCostCuml, szDesc, sz3DModel)
            MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, colBackPale, t3DModels, col3DModels)
        End If

    End Sub

    '****************************************************************************************
    '*** MX_GridPartsGr2LightChain
    '*** put Gr2 item separately
    '****************************************************************************************
    Public Sub MX_GridPartsGr2LightChain(lSystem As Long, _
            ByRef grdCostsNet As System.Windows.Forms.DataGridView, ByRef nRow As Short, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            ByRef t3DModels() As Models3DMultiple.Model3DInfo, _
            ByRef col3DModels As Microsoft.VisualBasic.Collection, _
            Optional ByRef sz3DModel As String = "")

        Dim bContinue As Boolean
        Dim colBack As System.Drawing.Color
        Dim nn As Integer, nFirst As Integer, nLast As Integer, b As Boolean
        Dim bItem3 As Boolean

        ' When the base unit takes no light chain, this section adds no rows.
        If RuleBaseUnitAllowLightChain(Gr1BaseUnit) Then
            '*** Gr2 Microscope Light Source
            colBack = Color.Cornsilk
            '*** Light source separate
            Select Case Gr2LightSourceOption
                ' Only these two light-source options produce a Cornsilk row.
                Case OrderGr2LightSourceOptions.ORDER_LSOP_1_HLD6000, OrderGr2LightSourceOptions.ORDER_LSOP_2_LEDHUB
                    MX_GetCostGr2LightSourceOption(lSystem, sCostCuml, szDesc, sz3DModel)
                    MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, colBack, t3DModels, col3DModels)
                    bContinue = True
            End Select

            '***then the chain of items
            bItem3 = RuleBaseUnitAllowIllumTubeInLightChain(Gr1BaseUnit)
            ' Here the illumination-tube rule was evaluated once before the loop, so every pass
            ' uses the same answer for item 3.
            nFirst = Gr2LightChainItemFirst()
            nLast = Gr2LightChainItemLast()
            For nn = nFirst To nLast
                b = Gr2ItemsUsed(nn)
                ' Item 3 is listed only when it is selected and the base unit allows an
                ' illumination tube.
                If nn = 3 Then b = b And bItem3
                If b Then
                    MX_GetCostGr2LightChain(lSystem, nn, sCostCuml, szDesc, sz3DModel)
                    MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, colBack, t3DModels, col3DModels)
                    bContinue = True
                End If
            Next nn

        End If
    End Sub

    '****************************************************************************************
    '*** MX_GridPartsGr3FilterPair
    '*** put Gr3 filter pair items
    '****************************************************************************************
    Public Sub MX_GridPartsGr3FilterPair(lSystem As Long, _
         ByRef grdCostsNet As System.Windows.Forms.DataGridView, ByRef nRow As Short, _
         ByRef sCostCuml As Single, ByRef szDesc As String, _
         ByRef t3DModels() As Models3DMultiple.Model3DInfo, _
         ByRef col3DModels As Microsoft.VisualBasic.Collection, _
         Optional ByRef sz3DModelA As String = "", Optional ByRef sz3DModelB As String = "")

        Dim colBack As System.Drawing.Color

        '*** Tube Item 3 Filter A,B (Gr3)
        colBack = Color.MintCream
        ' With no filter pair allowed, or with a user-defined pair, the section adds no rows.
        If RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then
            '*** Gr3 filter pair
            Select Case Gr3FilterPair
                Case MAGX_FILTERS_POL.FPP0_DD        '*** Defined by user
                    Exit Sub
                Case MAGX_FILTERS_POL.FPP2_PD
                    ' FPP2_PD lists the single Gr3FilterA part, with its 3D model name in
                    ' sz3DModelA.
                    MX_GetCostGr3FilterPairItem(lSystem, Gr3FilterA(), sCostCuml, szDesc, sz3DModelA)
                    MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModelA, colBack, t3DModels, col3DModels)
                Case Else
                    ' All other pairs list Gr3FilterA as a matched item with quantity 2.
                    MX_GetCostGr3FilterPairMatchedItems(lSystem, Gr3FilterA(), sCostCuml, szDesc, sz3DModelA)
                    MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModelA, colBack, t3DModels, col3DModels)
            End Select
        End If
    End Sub

    '****************************************************************************************
    '*** MX_GridPartsGr6X95
    '*** put Gr6-X95 adapters
    '****************************************************************************************
    Public Sub MX_GridPartsGr6X95(lSystem As Long, _
         ByRef grdCostsNet As System.Windows.Forms.DataGridView, ByRef nRow As Short, _
         ByRef sCostCuml As Single, ByRef szDesc As String, _
         ByRef t3DModels() As Models3DMultiple.Model3DInfo, _
         ByRef col3DModels As Microsoft.VisualBasic.Collection, _
         Optional ByRef sz3DModelA As String = "", Optional ByRef sz3DModelB As String = "")

        Dim colBack As System.Drawing.Color
        '*** camera adapter if applicable
        colBack = Color.MistyRose
        ' The mount adapter is priced with the flag False.
        If RuleBaseUnitAllowGr6MountAdapter(Gr1BaseUnit, Gr6MountAdaptType) Then
            MX_GetCostGr6MountAny(lSystem, False, sCostCuml, szDesc, sz3DModelA)
            MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModelA, colBack, t3DModels, col3DModels)
        End If

        ' The X95 carrier is priced with the flag True. It is checked independently of the mount
        ' adapter, so both rows may appear.
        If RuleBaseUnitAllowGr6X95Carrier(Gr1BaseUnit) And Gr6MountX95Carrier Then
            MX_GetCostGr6MountAny(lSystem, True, sCostCuml, szDesc, sz3DModelA)
            MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModelA, colBack, t3DModels, col3DModels)
        End If
    End Sub

    '*******************************************************************************************
    '*******************************************************************************************
    '***
    '*** 2nd level routines to return each possible MagX part for the current desired options
    '***
    '***
    '****************************************************************************************
    '*** MX_GetCostTubeLens()
    '*** Get costs of tube lens from FittedSystems.mdb given system and grade
    '****************************************************************************************
    Private Function MX_GetCostTubeLens(lSystem As Long, szSysPartNos As String, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            Optional ByRef sz3DModel As String = "") As Single

        Dim szPartNos As String

        ' The tube-lens part code is derived from the system's lens part numbers and priced with
        ' quantity 1.
        szPartNos = PartCodeLensTubeForSystem(szSysPartNos)
        Return MX_GetCostGrXItem(lSystem, szPartNos, 1, sCostCuml, szDesc, sz3DModel)

    End Function


    '****************************************************************************************
    '*** MX_GetCostObjective()
    '*** Get costs of objective part from FittedSystems.mdb given system and grade
    '****************************************************************************************
    Private Function MX_GetCostObjective(lSystem As Long, szSysPartNos As String, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            Optional ByRef sz3DModel As String = "") As Single

        Dim szPartNos As String

        ' The objective part code comes from the same lens part numbers as the tube lens, priced
        ' with quantity 1.
        szPartNos = PartCodeLensObjForSystem(szSysPartNos)
        Return MX_GetCostGrXItem(lSystem, szPartNos, 1, sCostCuml, szDesc, sz3DModel)

    End Function

    '****************************************************************************************
    '*** MX_GetCostBaseUnit()
    '****************************************************************************************
    Private Function MX_GetCostGr1BaseUnit(lSystem As Long, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            Optional ByRef sz3DModel As String = "") As Single

        Dim szPartNos As String

        ' The selected base-unit value is used directly as the part code.
        szPartNos = Gr1BaseUnit
        Return MX_GetCostGrXItem(lSystem, szPartNos, 1, sCostCuml, szDesc, sz3DModel)

    End Function

    ''' <summary>
    ''' Prices the fixed object-adapter part MAGX_BASE_UNIT_OBJ_ADPT with quantity 1.
    ''' </summary>
    Private Function MX_GetCostGr1BaseUnitObjAdp(lSystem As Long, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            Optional ByRef sz3DModel As String = "") As Single

        Dim szPartNos As String

        szPartNos = MAGX_BASE_UNIT_OBJ_ADPT
        Return MX_GetCostGrXItem(lSystem, szPartNos, 1, sCostCuml, szDesc, sz3DModel)

    End Function

    '****************************************************************************************
    '*** MX_GetCostGr2LightSource()
    '*** separate from Grade 2 items below since they are put in separate part of parts list
    '****************************************************************************************
    Private Function MX_GetCostGr2LightSourceOption(lSystem As Long, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            Optional ByRef sz3DModel As String = "") As Single

        Dim szPartNos As String

        If Gr2LightSourceOption = OrderGr2LightSourceOptions.ORDER_LSOP_0_NONE Then Return ""

        ' The selected option is mapped to its part code and priced with quantity 1.
        szPartNos = PartCodeForOrderGr2LightSource(Gr2LightSourceOption)
        Return MX_GetCostGrXItem(lSystem, szPartNos, 1, sCostCuml, szDesc, sz3DModel)
    End Function

    '****************************************************************************************
    '*** MX_GetCostGr2LightChain()
    '*** Add costs of given grade 2 light chain item, if applicable
    '**** used for both grade 2 and 3 options
    '****************************************************************************************
    Private Function MX_GetCostGr2LightChain(lSystem As Long, nItem As Integer, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            Optional ByRef sz3DModel As String = "") As Single

        Dim szPartNos As String

        If Not Gr2ItemsUsed(nItem) Then Return ""

        ' The order table supplies the default part code. Items 2 and 3 are then replaced by the
        ' system-dependent fiber adapter and illumination tube.
        szPartNos = PartCodeForOrderGr2LightChain(nItem)
        If nItem = 2 Then           '*** insert fiber adapter, sys-dependent
            szPartNos = Gr2FiberAdapter
        ElseIf nItem = 3 Then       '*** insert illumen tube, sys-dependent
            szPartNos = Gr2IllumenTube
        End If
        Return MX_GetCostGrXItem(lSystem, szPartNos, 1, sCostCuml, szDesc, sz3DModel)

    End Function

    '****************************************************************************************
    '*** MX_GetCostGr3FilterPair()
    '*** Add filter and polariser costs to parts category
    '****************************************************************************************
    Private Function MX_GetCostGr3FilterPairItem(lSystem As Long, szPartNos As String, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            Optional ByRef sz3DModel As String = "") As Single

        Dim sCostLine As Single
        Dim szDescPart As String

        '*** filter
        szDescPart = MagX_PartDesc(szPartNos)
        ' This part is priced directly from RelCost rather than through MX_GetCostGrXItem, and its
        ' quantity is always one.
        sCostLine = RelCost.GetCost(szPartNos)

        ' The cost is added to the running total, so repeated calls accumulate across items.
        sCostCuml += sCostLine
        ' The line is appended rather than replacing szDesc. Its format is part number,
        ' description, "1x", then the currency symbol and cost, separated by tabs and ended with
        ' CRLF. PrintMagX_AddItem reads fields 0, 1 and 3.
        szDesc += szPartNos & vbTab & szDescPart & vbTab & "1" & "x" & vbTab & RelCost.GetCurrSymb & sCostLine & vbCrLf
        ' sz3DModel is overwritten rather than appended, so it holds only the last part's model
        ' name.
        sz3DModel = PartsList.PartListModel3DMagX(szPartNos)
        Return sCostLine

    End Function

    '****************************************************************************************
    '*** MX_GetCostGr3FilterPairMatchedItems()
    '*** Add filter and polariser costs to parts category
    '****************************************************************************************
    Private Function MX_GetCostGr3FilterPairMatchedItems(lSystem As Long, szPartNos As String, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            Optional ByRef sz3DModel As String = "") As Single

        Dim szDescPart As String

        szDescPart = MagX_PartDesc(szPartNos)
        ' The matched pair is priced as quantity 2 of the given part.
        Return MX_GetCostGrXItem(lSystem, szPartNos, 2, sCostCuml, szDesc, sz3DModel)

    End Function

    '****************************************************************************************
    '*** MX_GetCostGr4MoverAct()
    '*** Get costs of optional objective move actuator part from FittedSystems.mdb given system and grade
    '****************************************************************************************
    Private Function MX_GetCostGr4MoverAct(lSystem As Long, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            Optional ByRef sz3DModel As String = "") As Single

        Dim szPartNos As String

        ' The selected actuator value is mapped to its part code and priced with quantity 1.
        szPartNos = PartCodeForOrderGr4MoverAct(Gr4MoverActuator)
        Return MX_GetCostGrXItem(lSystem, szPartNos, 1, sCostCuml, szDesc, sz3DModel)

    End Function

    '****************************************************************************************
    '*** MX_GetCostGr4MoverAuto()
    '*** Get costs of optional objective auto focus part from FittedSystems.mdb given system and grade
    '****************************************************************************************
    Private Function MX_GetCostGr4MoverAuto(lSystem As Long, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            Optional ByRef sz3DModel As String = "") As Single

        Dim szPartNos As String

        ' The part code comes from the current autofocus selection, Gr4MoverAutofocus.
        szPartNos = PartCodeForOrderGr4MoverAuto(Gr4MoverAutofocus)

        Return MX_GetCostGrXItem(lSystem, szPartNos, 1, sCostCuml, szDesc, sz3DModel)

    End Function

    '****************************************************************************************
    '*** MX_GetCostGr4MoverACtrl()
    '*** Get costs of optional objective auto focus part from FittedSystems.mdb given system and grade
    '****************************************************************************************
    Private Function MX_GetCostGr4MoverACtrl(lSystem As Long, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            Optional ByRef sz3DModel As String = "") As Single

        Dim szPartNos As String

        ' The controller part code is obtained without arguments and priced with quantity 1.
        szPartNos = PartCodeForOrderGr4MoverCtrl()

        Return MX_GetCostGrXItem(lSystem, szPartNos, 1, sCostCuml, szDesc, sz3DModel)

    End Function

    '****************************************************************************************
    '*** MX_GetCostGr4MoverATFKit()
    '*** Get costs of ATF kit that is used to focus camera, already moving base unit rotation
    '****************************************************************************************
    Private Function MX_GetCostGr4MoverATFKit(lSystem As Long, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            Optional ByRef sz3DModel As String = "") As Single

        Dim szPartNos As String

        ' The fixed ATF kit part is priced with quantity 1.
        szPartNos = MAGX_BASE_UNIT_ROT_ATF_KIT
        Return MX_GetCostGrXItem(lSystem, szPartNos, 1, sCostCuml, szDesc, sz3DModel)

    End Function

    '****************************************************************************************
    '***  MX_GetCostGr5CA()
    '***  Get costs of camera adapters from FittedSystems.mdb given system and grade
    '****************************************************************************************
    Private Function MX_GetCostGr5CA(lSystem As Long, _
            ByRef sCostCuml As Single, ByRef szDesc As String, _
            Optional ByRef sz3DModel As String = "") As Single

        Dim szPartNos As String

        ' The camera-adapter part code is obtained without arguments and priced with quantity 1.
        szPartNos = Gr5CATypePartCode()
        Return MX_GetCostGrXItem(lSystem, szPartNos, 1, sCostCuml, szDesc, sz3DModel)

    End Function

End Module
