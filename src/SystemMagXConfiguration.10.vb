' Lays out a configured optical system as a drawing of up to three columns of parts. It counts the
' columns the chosen options need and totals each column's drawing heights and label gaps. It then
' picks one scale factor that fits the picture box. Finally it walks the columns again and
' records, for each part, a horizontal offset from centre, a vertical offset that is multiplied by
' that factor, and one that is not. These go into the shared mtDrgDims array through the
' mcolDrgDim key collection, so a part's position is kept only if MagX_SetupDrgDims registered its
' number.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module SystemMagXConfiguration

    ''' <summary>
    ''' Works in three passes over the same option rules: it totals heights and item counts per
    ''' column, then chooses sSF and a start height, then revisits each column in the same order to
    ''' store positions. The tests in the first and last passes must stay in step, or the stored
    ''' positions will not match the heights that were used to choose the scale.
    ''' </summary>
    Private Sub MX_DrawDefnPosnsScale(ByVal lSystem As Long, ByVal nPicWidth As Integer, ByVal nPicBoxHeight As Integer, ByRef sSF As Single, ByRef nOffsetCol1Upper As Integer, ByRef nOffsetCol2 As Integer, ByRef nOffsetCol3 As Integer)

        '--------------------------------------------------------------------------------
        ' determines positions on the page of each order part and calculates
        ' the scale factor sSF to make teh drawing full width of page
        '
        'RETURNS  sSF, ypic offsets down page for col 2 and col3 (to align base op axes)
        '
        ' assumes MX_DrawSetupDrgDims has already been run
        '--------------------------------------------------------------------------------
        Dim bUseOffsetx As Boolean
        Dim bAdaptAtfAndAuto As Boolean
        Dim bAdaptAtfOrAuto As Boolean
        Dim bClampNeeded As Boolean
        Dim bCarrNeeded As Boolean
        Dim bAdaptClampAndCarr As Boolean
        Dim bAdaptClampOrCarr As Boolean
        Dim bMountInCol3 As Boolean
        Dim bItemAbove As Boolean

        Dim nCellWidth As Integer
        Dim nBaseUnitWidth As Integer
        Dim nHalfCellWidth As Integer
        Dim nCol1TotalHt As Integer
        Dim nItemOffset As Integer  '  where smallest optic in a cell = larger items need to move down the page
        Dim nCol1LowerHt As Integer
        Dim nMountHt As Integer
        Dim nCol1UpperHt As Integer
        Dim nCol1Bottom As Integer
        Dim nCol2Ht As Integer
        Dim nCol2Bottom As Integer
        Dim nCol3Ht As Integer
        Dim nCol3Bottom As Integer
        Dim nColumns As Integer
        Dim nTallestCol As Integer
        Dim lDelXstart As Integer
        Dim lDelXLower As Integer
        Dim nCellGap As Integer
        Dim nAtfKitHt As Integer
        Dim nAutoMoverHt As Integer
        Dim nAtfKitOffset As Integer
        Dim nAtfAutoHt As Integer
        Dim nTotalHtMost As Integer
        Dim nTallestUpperHt As Integer
        Dim nCurrentHt As Integer
        Dim nCol1ItemHt As Integer
        Dim nCol2ItemHt As Integer
        Dim nCol3ItemHt As Integer
        Dim nXStart As Integer
        Dim nCol1x As Integer
        Dim nCol2x As Integer
        Dim nCol3x As Integer
        Dim nCol3Labelx As Integer
        Dim nYStart As Integer
        Dim nCol1Tops As Integer
        Dim nCol2Tops As Integer
        Dim nCol3Tops As Integer
        Dim nTextHt As Integer
        Dim nCtrlCount As Integer
        Dim nTotalCount As Integer
        Dim nCol1LowerCount As Integer
        Dim nCol1UpperCount As Integer
        Dim nCol2Count As Integer
        Dim nCol3Count As Integer
        Dim nTotalWidth As Integer
        Dim lDelYNoScaleStart As Integer
        Dim nCol1DelYNoScale As Integer
        Dim nCol2DelYNoScale As Integer
        Dim nCol3DelYNoScale As Integer
        Dim lDelYscaleStart As Integer
        Dim nCol1DelYScale As Integer
        Dim nCol2DelYScale As Integer
        Dim nCol3DelYScale As Integer
        Dim nMountx As Integer

        Dim sScaleWidth As Single
        Dim sScaleHt As Single

        Dim sPartno As String
        Dim sLensPartNos As String
        Dim sLightPart As String
        Dim eLightOption As OrderGr2LightSourceOptions
        Dim tDrgDim As DrgDims

        ' sLensPartNos feeds the lens tube, objective and DIC lookups below, so all of them follow
        ' the lens set of lSystem.
        sLensPartNos = Systems.GetSysDataLensPartNos(lSystem)
        nColumns = 1
        nMountHt = 0
        nCtrlCount = 0
        ' The Or flag decides whether column 2 gets an ATF kit or autofocus slot at all; the And
        ' flag decides whether the kit and the autofocus mover share that one slot.
        bAdaptAtfOrAuto = RuleBaseUnitNeedsAdapterATFKit() Or RuleBaseUnitGr4AutoIsChosen()
        bAdaptAtfAndAuto = RuleBaseUnitNeedsAdapterATFKit() And RuleBaseUnitGr4AutoIsChosen()
        ' The carrier counts only when the base unit allows it and Gr6MountX95Carrier is chosen;
        ' the clamp depends only on the rule call with the chosen adapter type.
        bCarrNeeded = RuleBaseUnitAllowGr6X95Carrier(Gr1BaseUnit) And Gr6MountX95Carrier
        bClampNeeded = RuleBaseUnitAllowGr6MountAdapter(Gr1BaseUnit, Gr6MountAdaptType)
        bAdaptClampOrCarr = bCarrNeeded Or bClampNeeded
        bAdaptClampAndCarr = bCarrNeeded And bClampNeeded
        ' Set True here, so mount items take column 3's x position, and a mount widens a
        ' two-column layout to three.
        bMountInCol3 = True

        ' number of columns
        If RuleBaseUnitAllowLightChain(Gr1BaseUnit) Or RuleBaseUnitAllowGr4MoverAuto(Gr1BaseUnit) Then
            nColumns = nColumns + 1
        End If
        If RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then
            If Gr3FilterPair <> MAGX_FILTERS_POL.FPP0_DD Then
                nColumns = nColumns + 1
            End If
        End If
        If bAdaptClampOrCarr Then
            If Gr1BaseUnit = MAGX_BASE_UNIT_DIRECT Then
                nColumns = 3
            ElseIf bMountInCol3 Then
                If nColumns = 2 Then
                    nColumns = nColumns + 1
                End If
            Else
                If nColumns = 1 Then
                    nColumns = nColumns + 1
                End If
            End If
        End If

        ' column 1 upper
        tDrgDim = MX_DrawGetDrgDim(Gr5CATypePartCode())
        ' The camera adapter's drawing width becomes the cell width for every column, so all
        ' columns are spaced as if each part had this width.
        nCellWidth = tDrgDim.lWidth
        ' CInt rounds halves to even, so a width of 101 gives 50 and 103 gives 52.
        nHalfCellWidth = CInt(nCellWidth / 2)
        ' Each item adds its drawing height plus one PIC_GAP_VERT_TEXT_2L for its label text;
        ' every height total below follows this pattern.
        nCol1UpperHt = PIC_GAP_VERT_TEXT_2L + tDrgDim.lHeight
        nCol1UpperCount = 1
        tDrgDim = MX_DrawGetDrgDim(PartCodeLensTubeForSystem(sLensPartNos))
        nCol1UpperHt = nCol1UpperHt + (PIC_GAP_VERT_TEXT_2L + tDrgDim.lHeight)
        nCol1UpperCount = nCol1UpperCount + 1

        nCellGap = MX_DrawDefn_CellGap(nPicWidth, nCellWidth, nColumns)
        ' X values are offsets from the picture's centre. With two columns, column 1 sits at
        ' -(half + gap) and column 2 at +(half + gap); width 100 and gap 20 give -70 and +70. With
        ' three, column 1 is centred, column 2 sits at +(width + 2*gap) and column 3 at the
        ' negative of that. With one, only nCol1x is set.
        Select Case nColumns
            Case 1
                nCol1x = 0
            Case 2
                nCol1x = 0 - nCellWidth - nCellGap + nHalfCellWidth
                nCol2x = nCellGap + nHalfCellWidth
            Case 3
                nCol1x = 0
                nCol2x = nHalfCellWidth + 2 * nCellGap + nHalfCellWidth
                nCol3x = 0 - nCellWidth - 2 * nCellGap
                nCol3Labelx = CInt(nCol3x + nCellWidth * 0.35)
        End Select
        ' Allows 10 units beside each cell and ignores the computed gaps; three columns of width
        ' 100 give 330, the width the scale factor must fit.
        nTotalWidth = nColumns * (nCellWidth + 10)

        ' base unit
        If Not mbDraw_Col1UpperIncBase Then
            tDrgDim = MX_DrawGetDrgDim(Gr1BaseUnit)
            nCol1LowerHt = PIC_GAP_VERT_TEXT_2L + tDrgDim.lHeight
            nBaseUnitWidth = tDrgDim.lWidth
            nCol1LowerCount = 1
        Else
            tDrgDim = MX_DrawGetDrgDim(Gr1BaseUnit)
            nCol1UpperHt = nCol1UpperHt + (PIC_GAP_VERT_TEXT_2L + tDrgDim.lHeight)
            nBaseUnitWidth = tDrgDim.lWidth
            nCol1UpperCount = nCol1UpperCount + 1
        End If

        ' column 1 lower
        If RuleBaseUnitNeedsAdapterStd() Then
            tDrgDim = MX_DrawGetDrgDim(MAGX_BASE_UNIT_OBJ_ADPT)
            nCol1LowerHt = nCol1LowerHt + (PIC_GAP_VERT_TEXT_2L + tDrgDim.lHeight)
            nCol1LowerCount = nCol1LowerCount + 1
        End If
        If RuleBaseUnitAllowGr7DIC(Gr1BaseUnit, sLensPartNos) And Gr7ItemsUsed(2) Then
            tDrgDim = MX_DrawGetDrgDim(PartCodeForOrderGr7Misc(2))
            nCol1LowerHt = nCol1LowerHt + (PIC_GAP_VERT_TEXT_2L + tDrgDim.lHeight)
            nCol1LowerCount = nCol1LowerCount + 1
        End If
        If RuleBaseUnitAllowGr4MoverAct(Gr1BaseUnit) And Gr4MoverActuator <> OrderGr4MoverAct.ORDER_MOVE_ACT_0_NONE Then
            tDrgDim = MX_DrawGetDrgDim(PartCodeForOrderGr4MoverAct(Gr4MoverActuator))
            nCol1LowerHt = nCol1LowerHt + (PIC_GAP_VERT_TEXT_2L + tDrgDim.lHeight)
            nCol1LowerCount = nCol1LowerCount + 1
            ' A separate controller adds no drawing height, only a count that reserves 20 unscaled
            ' units in nTextHt and again when the items are placed.
            If Gr4MoverActHasSepController() Then
                nCtrlCount = nCtrlCount + 1
            End If
        End If
        ' The objective is always counted, so the lower part holds at least one item even when the
        ' base unit is in the upper part.
        tDrgDim = MX_DrawGetDrgDim(PartCodeLensObjForSystem(sLensPartNos))
        nCol1LowerHt = nCol1LowerHt + (PIC_GAP_VERT_TEXT_2L + tDrgDim.lHeight)
        nCol1LowerCount = nCol1LowerCount + 1
        If RuleBaseUnitAllowGr7DarkField(Gr1BaseUnit) And Gr7ItemsUsed(1) Then
            tDrgDim = MX_DrawGetDrgDim(PartCodeForOrderGr7Misc(1))
            nCol1LowerHt = nCol1LowerHt + (PIC_GAP_VERT_TEXT_2L + tDrgDim.lHeight)
            nCol1LowerCount = nCol1LowerCount + 1
        End If
        nTotalCount = nCol1UpperCount + nCol1LowerCount

        ' mount (carrier and / or adapter)
        If bAdaptClampOrCarr Then
            If Gr6MountX95Carrier Then
                nMountHt = MX_DrawGetDrgDim(MAGX_MOUNT_X95_CARRIER).lHeight
            End If
            If Gr6MountAdaptType <> OrderGr6MountAdapter.ORDER_MOUNT_a_NONE Then
                nMountHt = nMountHt + MX_DrawGetDrgDim(PartCodeForOrderGr6Mount(Gr6MountAdaptType)).lHeight
            End If
            If bAdaptClampAndCarr Then
                nMountHt = nMountHt + PIC_GAP_VERT_TEXT_2L
            End If
        End If
        nCol1TotalHt = nCol1UpperHt + Math.Max(nCol1LowerHt, nMountHt)

        nAtfKitHt = MX_DrawGetDrgDim(MAGX_BASE_UNIT_ROT_ATF_KIT).lHeight
        nAutoMoverHt = MX_DrawGetDrgDim(PartCodeForOrderGr4MoverAuto(Gr4MoverAutofocus)).lHeight

        ' column 2 - light chain
        If RuleBaseUnitAllowLightChain(Gr1BaseUnit) Then
            nCol2Count = 0
            eLightOption = Gr2LightSourceOption
            sLightPart = PartCodeForOrderGr2LightSource(eLightOption)
            ' Only the XCITE and fiber guide options draw a light source part; any other option
            ' lets column 2 begin with the next chosen item.
            Select Case eLightOption
                Case OrderGr2LightSourceOptions.ORDER_LIGHT_1_XCITE, OrderGr2LightSourceOptions.ORDER_LIGHT_2_FIBER_GUIDE
                    nCol2Ht = PIC_GAP_VERT_TEXT_2L + MX_DrawGetDrgDim(sLightPart).lHeight
                    nCol2Count = 1
            End Select
            If Gr2ItemsUsed(2) Then
                nCol2Ht = nCol2Ht + (PIC_GAP_VERT_TEXT_2L + MX_DrawGetDrgDim(Gr2FiberAdapter).lHeight)
                nCol2Count = nCol2Count + 1
            End If
            If RuleBaseUnitAllowIllumTubeInLightChain(Gr1BaseUnit) Then
                If Gr2ItemsUsed(3) Then
                    nCol2Ht = nCol2Ht + (PIC_GAP_VERT_TEXT_2L + MX_DrawGetDrgDim(Gr2IllumenTube).lHeight)
                    ' The extra 60 units go only into this height total, which feeds the choice of
                    ' tallest column and the scale; the positioning pass does not add them.
                    nCol2Ht = nCol2Ht + 60
                    nCol2Count = nCol2Count + 1
                End If
            End If
            If bAdaptAtfOrAuto Then
                ' The kit and the mover share one slot as tall as the larger of the two.
                ' nAtfKitOffset later shifts the kit so both end at the same bottom: a mover of
                ' 120 and a kit of 80 give a slot of 120, with the kit stored 40 lower. A taller
                ' kit gives a negative offset.
                If bAdaptAtfAndAuto Then
                    nAtfAutoHt = Math.Max(nAtfKitHt, nAutoMoverHt)
                    nAtfKitOffset = nAutoMoverHt - nAtfKitHt
                Else
                    If RuleBaseUnitNeedsAdapterATFKit() Then
                        nAtfAutoHt = nAtfKitHt
                    Else
                        nAtfAutoHt = nAutoMoverHt
                    End If
                    nAtfKitOffset = 0
                End If
                nCol2Ht = nCol2Ht + (PIC_GAP_VERT_TEXT_2L + nAtfAutoHt)
                nCol2Count = nCol2Count + 1
            End If
        End If

        ' column 3 - filter pair
        If RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then
            ' Filter B is placed at the same spot as filter A, so only A's height and one label
            ' gap count.
            nCol3Ht = MX_DrawGetDrgDim(Gr3FilterA()).lHeight + PIC_GAP_VERT_TEXT_2L
            nCol3Count = 1
        End If

        ' tallest upper column
        Select Case nColumns
            Case 1
                nTallestUpperHt = nCol1UpperHt
                nCol1Tops = 0
                nTallestCol = 1
            Case 2
                If nCol1UpperHt > nCol2Ht Then
                    nTallestUpperHt = nCol1UpperHt
                    nTallestCol = 1
                Else
                    nTallestUpperHt = nCol2Ht
                    nTallestCol = 2
                End If
                nCol1Tops = nTallestUpperHt - nCol1UpperHt
                nCol2Tops = nTallestUpperHt - nCol2Ht
            Case 3
                If nCol1UpperHt >= nCol2Ht And nCol1UpperHt >= nCol3Ht Then
                    nTallestUpperHt = nCol1UpperHt
                    nTallestCol = 1
                ElseIf nCol2Ht >= nCol1UpperHt And nCol2Ht >= nCol3Ht Then
                    nTallestUpperHt = nCol2Ht
                    nTallestCol = 2
                Else
                    nTallestUpperHt = nCol3Ht
                    nTallestCol = 3
                End If
                nCol1Tops = nTallestUpperHt - nCol1UpperHt
                nCol2Tops = nTallestUpperHt - nCol2Ht
                nCol3Tops = nTallestUpperHt - nCol3Ht
        End Select

        nItemOffset = 0
        ' The total is the tallest upper column plus the larger of the lower part and the mount
        ' stack. For example, lower 200 and mount 260 give nItemOffset 60 and add 260. Equal
        ' heights take this second branch with offset 0.
        If nCol1LowerHt > nMountHt Then
            nTotalHtMost = nTallestUpperHt + nCol1LowerHt
        Else
            nTotalHtMost = nTallestUpperHt + nMountHt
            nItemOffset = nMountHt - nCol1LowerHt
        End If

        ' text gaps not scaled
        Select Case nTallestCol
            Case 1
                nTextHt = nCol1UpperCount + nCol1LowerCount + 1
            Case 2
                nTextHt = nCol2Count + nCol1LowerCount + 1
            Case 3
                nTextHt = nCol3Count + nCol1LowerCount + 1
        End Select
        nTextHt = nTextHt * PIC_GAP_VERT_TEXT_2L
        nTextHt = nTextHt + nCtrlCount * 20

        ' The text height is removed from both the box and the total, so only drawing heights are
        ' scaled. The branches below set sSF to the smallest of 1, sScaleHt and sScaleWidth, so
        ' drawings never enlarge. For example, box 400, text 100 and total 700 give 0.5; with a
        ' width ratio of 1.36, sSF is 0.5.
        sScaleHt = (nPicBoxHeight - nTextHt) / (nTotalHtMost - nTextHt)
        sScaleWidth = nPicWidth / nTotalWidth
        nYStart = 0
        nXStart = 0
        If sScaleHt >= 1 Then
            If sScaleWidth >= 1 Then
                sSF = 1
                ' Centres the drawing in the height left over; nTotalHtMost holds the text gaps, so
                ' they are taken off it as below. For example, box 600, nTextHt 100, nTotalHtMost
                ' 400 and sSF 1 give (600 - 100 - 300) / 2 = 100. With Option Strict Off, the
                ' Single result is rounded into the Integer.
                nYStart = (nPicBoxHeight - nTextHt - sSF * (nTotalHtMost - nTextHt)) / 2
            Else
                ' Width limits the scale here, leaving spare height, so the drawing is centred in
                ' it the same way as above.
                sSF = sScaleWidth
                nYStart = (nPicBoxHeight - nTextHt - sSF * (nTotalHtMost - nTextHt)) / 2
            End If
        Else
            If sScaleWidth >= 1 Then
                ' Height limits the scale here, so the drawing fills the box height exactly and
                ' starts at the top.
                sSF = sScaleHt
                nYStart = 0
            ElseIf sScaleHt >= sScaleWidth Then
                sSF = sScaleWidth
                nYStart = (nPicBoxHeight - nTextHt - sSF * (nTotalHtMost - nTextHt)) / 2
            Else
                sSF = sScaleHt
                nYStart = 0
            End If
        End If
        ' A 20-unit top margin is added in every case, after the centring.
        nYStart = nYStart + 20

        ' With bUseOffsetx False the column tops are zeroed. Every column's first item then starts
        ' at nYStart, and the caller lines up the columns with the returned offsets instead.
        bUseOffsetx = False
        If bUseOffsetx Then
            nCol1Tops = nCol1Tops * sSF
            nCol2Tops = nCol2Tops * sSF
            nCol3Tops = nCol3Tops * sSF
        Else
            nCol1Tops = 0
            nCol2Tops = 0
            nCol3Tops = 0
        End If

        ' store positions column 1 upper
        sPartno = ""
        sPartno = Gr5CATypePartCode()
        ' Each position has two y parts. lDelYscaleStart sums the drawing heights of the items
        ' above in this column and is multiplied by sSF when used, as the bottom sums below show.
        ' lDelYNoScaleStart is the start height plus one text gap per item above.
        lDelXstart = nCol1x
        lDelYscaleStart = 0
        lDelYNoScaleStart = nYStart + nCol1Tops
        MX_DrawStoreSubGraphicsCoords(sPartno, lDelXstart, lDelYscaleStart, lDelYNoScaleStart)
        nCurrentHt = MX_DrawGetDrgDim(sPartno).lHeight

        sPartno = PartCodeLensTubeForSystem(sLensPartNos)
        ' Each next item adds the previous item's drawing height to the scaled y and one text gap
        ' to the unscaled y. With nYStart 20, a gap of 30 and an adapter 80 high, the tube is
        ' stored at scaled 80 and unscaled 50.
        lDelYscaleStart = lDelYscaleStart + nCurrentHt
        lDelYNoScaleStart = lDelYNoScaleStart + PIC_GAP_VERT_TEXT_2L
        MX_DrawStoreSubGraphicsCoords(sPartno, lDelXstart, lDelYscaleStart, lDelYNoScaleStart)
        nCurrentHt = MX_DrawGetDrgDim(sPartno).lHeight

        If mbDraw_Col1UpperIncBase Then
            sPartno = Gr1BaseUnit
            lDelYscaleStart = lDelYscaleStart + nCurrentHt
            lDelYNoScaleStart = lDelYNoScaleStart + PIC_GAP_VERT_TEXT_2L
            MX_DrawStoreSubGraphicsCoords(sPartno, lDelXstart, lDelYscaleStart, lDelYNoScaleStart)
            nCurrentHt = MX_DrawGetDrgDim(sPartno).lHeight
        End If
        ' This is the bottom in picture units: unscaled y plus (scaled y + last height) * sSF.
        ' Unscaled 50, scaled 80, height 60 and sSF 0.5 give 120, rounded into the Integer.
        nCol1Bottom = lDelYNoScaleStart + lDelYscaleStart * sSF + nCurrentHt * sSF
        ' These three are kept so the lower part of column 1 can continue under this column if it
        ' is the tallest.
        nCol1DelYScale = lDelYscaleStart
        nCol1DelYNoScale = lDelYNoScaleStart
        nCol1ItemHt = nCurrentHt

        ' store positions column 2
        If RuleBaseUnitAllowLightChain(Gr1BaseUnit) Then
            ' bItemAbove records whether an earlier column 2 item was placed. When none was, the
            ' next chosen item starts at the top of the column instead of under a previous one, so
            ' any optional item can come first.
            bItemAbove = False
            lDelXstart = nCol2x
            eLightOption = Gr2LightSourceOption
            sLightPart = PartCodeForOrderGr2LightSource(eLightOption)
            Select Case eLightOption
                Case OrderGr2LightSourceOptions.ORDER_LIGHT_1_XCITE, OrderGr2LightSourceOptions.ORDER_LIGHT_2_FIBER_GUIDE
                    lDelYscaleStart = 0
                    lDelYNoScaleStart = nYStart + nCol2Tops
                    MX_DrawStoreSubGraphicsCoords(sLightPart, lDelXstart, lDelYscaleStart, lDelYNoScaleStart)
                    nCurrentHt = MX_DrawGetDrgDim(sLightPart).lHeight
                    bItemAbove = True
            End Select
            If Gr2ItemsUsed(2) Then
                sPartno = Gr2FiberAdapter
                If bItemAbove Then
                    lDelYscaleStart = lDelYscaleStart + nCurrentHt
                    lDelYNoScaleStart = lDelYNoScaleStart + PIC_GAP_VERT_TEXT_2L
                Else
                    lDelYscaleStart = 0
                    lDelYNoScaleStart = nYStart + nCol2Tops
                End If
                MX_DrawStoreSubGraphicsCoords(sPartno, lDelXstart, lDelYscaleStart, lDelYNoScaleStart)
                nCurrentHt = MX_DrawGetDrgDim(sPartno).lHeight
                bItemAbove = True
            End If
            If RuleBaseUnitAllowIllumTubeInLightChain(Gr1BaseUnit) Then
                If Gr2ItemsUsed(3) Then
                    sPartno = Gr2IllumenTube
                    If bItemAbove Then
                        lDelYscaleStart = lDelYscaleStart + nCurrentHt
                        lDelYNoScaleStart = lDelYNoScaleStart + PIC_GAP_VERT_TEXT_2L
                    Else
                        lDelYscaleStart = 0
                        lDelYNoScaleStart = nYStart + nCol2Tops
                    End If
                    MX_DrawStoreSubGraphicsCoords(sPartno, lDelXstart, lDelYscaleStart, lDelYNoScaleStart)
                    nCurrentHt = MX_DrawGetDrgDim(sPartno).lHeight
                    bItemAbove = True
                End If
            End If
            If bAdaptAtfOrAuto Then
                If bItemAbove Then
                    lDelYscaleStart = lDelYscaleStart + nCurrentHt
                    lDelYNoScaleStart = lDelYNoScaleStart + PIC_GAP_VERT_TEXT_2L
                Else
                    lDelYscaleStart = 0
                    lDelYNoScaleStart = nYStart + nCol2Tops
                End If
                If RuleBaseUnitNeedsAdapterATFKit() Then
                    sPartno = MAGX_BASE_UNIT_ROT_ATF_KIT
                    ' The kit gets nAtfKitOffset added to its scaled y and shares the mover's
                    ' unscaled y, so the two use one label gap.
                    MX_DrawStoreSubGraphicsCoords(sPartno, lDelXstart, lDelYscaleStart + nAtfKitOffset, lDelYNoScaleStart)
                End If
                If RuleBaseUnitGr4AutoIsChosen() Then
                    sPartno = PartCodeForOrderGr4MoverAuto(Gr4MoverAutofocus)
                    MX_DrawStoreSubGraphicsCoords(sPartno, lDelXstart, lDelYscaleStart, lDelYNoScaleStart)
                End If
                ' The slot height is used, rather than either part's height, so the column bottom
                ' is the bottom of the taller part.
                nCurrentHt = nAtfAutoHt
            End If
            ' When there is no light chain this bottom stays 0, and the offsets at the end are
            ' computed against 0.
            nCol2Bottom = lDelYNoScaleStart + lDelYscaleStart * sSF + nCurrentHt * sSF
            nCol2DelYScale = lDelYscaleStart
            nCol2DelYNoScale = lDelYNoScaleStart
            nCol2ItemHt = nCurrentHt
        End If

        ' store positions column 3
        If RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then
            ' Filters A and B get the same x and y values; the current height is A's.
            sPartno = Gr3FilterA()
            lDelXstart = nCol3x
            lDelYscaleStart = 0
            lDelYNoScaleStart = nYStart + nCol3Tops
            MX_DrawStoreSubGraphicsCoords(sPartno, lDelXstart, lDelYscaleStart, lDelYNoScaleStart)
            nCurrentHt = MX_DrawGetDrgDim(sPartno).lHeight
            sPartno = Gr3FilterB()
            lDelXstart = nCol3x
            MX_DrawStoreSubGraphicsCoords(sPartno, lDelXstart, lDelYscaleStart, lDelYNoScaleStart)
            nCol3Bottom = lDelYNoScaleStart + lDelYscaleStart * sSF + nCurrentHt * sSF
            nCol3DelYScale = lDelYscaleStart
            nCol3DelYNoScale = lDelYNoScaleStart
            nCol3ItemHt = nCurrentHt
        End If

        ' store positions column 1 lower, continue below the tallest column
        lDelXstart = nCol1x
        Select Case nTallestCol
            Case 1
                lDelYscaleStart = nCol1DelYScale
                lDelYNoScaleStart = nCol1DelYNoScale
                nCurrentHt = nCol1ItemHt
            Case 2
                lDelYscaleStart = nCol2DelYScale
                lDelYNoScaleStart = nCol2DelYNoScale
                nCurrentHt = nCol2ItemHt
            Case 3
                lDelYscaleStart = nCol3DelYScale
                lDelYNoScaleStart = nCol3DelYNoScale
                nCurrentHt = nCol3ItemHt
        End Select
        lDelXLower = lDelXstart
        ' When the mount stack is taller than the lower part, the lower items are pushed down by
        ' nItemOffset, with 8 more unscaled units. The mount is later built upward from the bottom
        ' of the lower part.
        lDelYscaleStart = lDelYscaleStart + nItemOffset * sSF
        If nItemOffset > 0 Then
            lDelYNoScaleStart = lDelYNoScaleStart + 8
        End If

        ' Placement order is adapter, base unit, DIC, mover actuator, objective and dark field,
        ' each stacked under the one placed before it.
        If RuleBaseUnitNeedsAdapterStd() Then
            sPartno = MAGX_BASE_UNIT_OBJ_ADPT
            lDelYscaleStart = lDelYscaleStart + nCurrentHt
            lDelYNoScaleStart = lDelYNoScaleStart + PIC_GAP_VERT_TEXT_2L
            MX_DrawStoreSubGraphicsCoords(sPartno, lDelXLower, lDelYscaleStart, lDelYNoScaleStart)
            nCurrentHt = MX_DrawGetDrgDim(sPartno).lHeight
        End If
        If Not mbDraw_Col1UpperIncBase Then
            sPartno = Gr1BaseUnit
            lDelYscaleStart = lDelYscaleStart + nCurrentHt
            lDelYNoScaleStart = lDelYNoScaleStart + PIC_GAP_VERT_TEXT_2L
            MX_DrawStoreSubGraphicsCoords(sPartno, lDelXLower, lDelYscaleStart, lDelYNoScaleStart)
            nCurrentHt = MX_DrawGetDrgDim(sPartno).lHeight
        End If
        If RuleBaseUnitAllowGr7DIC(Gr1BaseUnit, sLensPartNos) And Gr7ItemsUsed(2) Then
            sPartno = PartCodeForOrderGr7Misc(2)
            lDelYscaleStart = lDelYscaleStart + nCurrentHt
            lDelYNoScaleStart = lDelYNoScaleStart + PIC_GAP_VERT_TEXT_2L
            MX_DrawStoreSubGraphicsCoords(sPartno, lDelXstart, lDelYscaleStart, lDelYNoScaleStart)
            nCurrentHt = MX_DrawGetDrgDim(sPartno).lHeight
        End If
        If RuleBaseUnitAllowGr4MoverAct(Gr1BaseUnit) And Gr4MoverActuator <> OrderGr4MoverAct.ORDER_MOVE_ACT_0_NONE Then
            sPartno = PartCodeForOrderGr4MoverAct(Gr4MoverActuator)
            lDelYscaleStart = lDelYscaleStart + nCurrentHt
            lDelYNoScaleStart = lDelYNoScaleStart + PIC_GAP_VERT_TEXT_2L
            MX_DrawStoreSubGraphicsCoords(sPartno, lDelXstart, lDelYscaleStart, lDelYNoScaleStart)
            nCurrentHt = MX_DrawGetDrgDim(sPartno).lHeight
            ' The controller part gets no stored position. Only 20 unscaled units are added before
            ' the next item, and only when its part code is not blank, matching the 20 per
            ' controller in nTextHt.
            If Gr4MoverActHasSepController() Then
                sPartno = PartCodeForOrderGr4MoverCtrl()
                If sPartno.Trim() <> "" Then
                    lDelYNoScaleStart = lDelYNoScaleStart + 20
                End If
            End If
        End If
        sPartno = PartCodeLensObjForSystem(sLensPartNos)
        lDelYscaleStart = lDelYscaleStart + nCurrentHt
        lDelYNoScaleStart = lDelYNoScaleStart + PIC_GAP_VERT_TEXT_2L
        MX_DrawStoreSubGraphicsCoords(sPartno, lDelXstart, lDelYscaleStart, lDelYNoScaleStart)
        nCurrentHt = MX_DrawGetDrgDim(sPartno).lHeight
        If RuleBaseUnitAllowGr7DarkField(Gr1BaseUnit) And Gr7ItemsUsed(1) Then
            sPartno = PartCodeForOrderGr7Misc(1)
            lDelYscaleStart = lDelYscaleStart + nCurrentHt
            lDelYNoScaleStart = lDelYNoScaleStart + PIC_GAP_VERT_TEXT_2L
            MX_DrawStoreSubGraphicsCoords(sPartno, lDelXstart, lDelYscaleStart, lDelYNoScaleStart)
            nCurrentHt = MX_DrawGetDrgDim(sPartno).lHeight
        End If

        ' mount items, drawn upwards from the bottom of column 1
        If bAdaptClampOrCarr Then
            If bMountInCol3 Then
                nMountx = nCol3x
            Else
                nMountx = nCol2x
            End If
            lDelYscaleStart = lDelYscaleStart + nCurrentHt
            If Gr6MountX95Carrier Then
                sPartno = MAGX_MOUNT_X95_CARRIER
                lDelYscaleStart = lDelYscaleStart - MX_DrawGetDrgDim(sPartno).lHeight
                MX_DrawStoreSubGraphicsCoords(sPartno, nMountx, lDelYscaleStart, lDelYNoScaleStart)
                nCurrentHt = MX_DrawGetDrgDim(sPartno).lHeight
            Else
                nCurrentHt = 0
            End If
            If Gr6MountAdaptType <> OrderGr6MountAdapter.ORDER_MOUNT_a_NONE Then
                sPartno = PartCodeForOrderGr6Mount(Gr6MountAdaptType)
                If sPartno.Trim() <> "" Then
                    lDelYscaleStart = lDelYscaleStart - MX_DrawGetDrgDim(sPartno).lHeight
                    ' With a carrier present, the adapter's unscaled y moves up one text gap,
                    ' matching the gap counted in nMountHt when both are present.
                    If Gr6MountX95Carrier Then
                        lDelYNoScaleStart = lDelYNoScaleStart - PIC_GAP_VERT_TEXT_2L
                    End If
                    MX_DrawStoreSubGraphicsCoords(sPartno, nMountx, lDelYscaleStart, lDelYNoScaleStart)
                End If
            End If
        End If

        ' offsets down the page to align columns
        Select Case nTallestCol
            Case 1
                nOffsetCol1Upper = 0
                nOffsetCol2 = nCol1Bottom - nCol2Bottom
                nOffsetCol3 = nCol1Bottom - nCol3Bottom
            Case 2
                nOffsetCol1Upper = nCol2Bottom - nCol1Bottom
                nOffsetCol2 = 0
                nOffsetCol3 = nCol2Bottom - nCol3Bottom
            Case 3
                nOffsetCol1Upper = nCol3Bottom - nCol1Bottom
                nOffsetCol2 = nCol3Bottom - nCol2Bottom
                nOffsetCol3 = 0
        End Select

    End Sub

    ''' <summary>
    ''' Splits the spare width (picture width minus all cells) into gaps: a sixth of it for two
    ''' columns and a twelfth for three, never under 5, and 5 when there is no spare width. A column
    ''' count above three matches no case and also gives 5. For example, width 600 with cells of 100
    ''' gives 400/6 = 67 for two columns and 300/12 = 25 for three.
    ''' </summary>
    Private Function MX_DrawDefn_CellGap(ByVal nPicWidth As Integer, ByVal nCellWidth As Integer, ByVal nColumns As Integer) As Integer

        'Given the  total pic width nPicWidth, the width of ONE cell nCellWidth,
        'and the number of columns nColumns,
        'returns the gap needed between each column for
        'a gap equal to the cell gap between individual cells in a column

        ' error RETURNS 0  for 1 column
        '--------------------------------------------------------------------------------
        Dim nTotalOpticWidth As Integer
        Dim nCell2CellGap As Integer
        Dim nTotalGapSpace As Integer

        If nColumns = 1 Then
            Return 0
        End If

        nTotalOpticWidth = nCellWidth * nColumns
        nTotalGapSpace = nPicWidth - nTotalOpticWidth

        If nTotalGapSpace <= 0 Then
            Return 5
        End If

        Select Case nColumns - 1
            Case 1
                ' The / operator gives a Double, which Option Strict Off rounds into the Integer;
                ' halves go to even.
                nCell2CellGap = nTotalGapSpace / (2 * 3)
            Case 2
                nCell2CellGap = nTotalGapSpace / (2 * 6)
        End Select

        If nCell2CellGap <= 5 Then
            nCell2CellGap = 5
        End If
        MX_DrawDefn_CellGap = nCell2CellGap
    End Function

    ''' <summary>
    ''' Writes the offsets into the mtDrgDims entry whose index is stored under the part number in
    ''' mcolDrgDim. A part number that was never registered is skipped without notice, and a second
    ''' call for the same part overwrites the first, so a part placed twice keeps only its last
    ''' position.
    ''' </summary>
    Private Sub MX_DrawStoreSubGraphicsCoords(ByVal szPartNos As String, ByVal nDelX As Integer, ByVal nDelYScale As Integer, ByVal nDelYNoScale As Integer)
        Dim lIndex As Integer


        If mcolDrgDim.Contains(szPartNos) Then

            ' The collection returns an Object, which is converted to Integer under Option Strict
            ' Off.
            lIndex = mcolDrgDim(szPartNos)
            ' sometimes no picture stored, to save effort in redefining common sub assemblies for mult syss

            With mtDrgDims(lIndex)

                .lXOffsetFromCenter = nDelX        ' these indicate sub units
                .lDelYScale = nDelYScale
                .lDelYNoScale = nDelYNoScale

            End With

        End If

    End Sub

    ''' <summary>
    ''' Registers every part number the drawings may use through MX_DrawMakeKeyForDrgDim. The Count
    ''' guard turns every call after the first into a no-op, so entries added to this list take
    ''' effect only when the collection is empty at the time of the call.
    ''' </summary>
    Public Sub MagX_SetupDrgDims()
        ' sets up all drawing dims needed for system configuration

        If mcolDrgDim.Count > 0 Then
            Exit Sub     ' already set up
        End If

        MX_DrawMakeKeyForDrgDim(MAGX_DEFAULT_PIC)
        MX_DrawMakeKeyForDrgDim(MAGX_LENS_OBJ_8X)
        MX_DrawMakeKeyForDrgDim(MAGX_LENS_OBJ_5X)
        MX_DrawMakeKeyForDrgDim(MAGX_LENS_OBJ_2X)

        MX_DrawMakeKeyForDrgDim(MAGX_LENS_TUBE_1X)
        MX_DrawMakeKeyForDrgDim(MAGX_LENS_TUBE_1_7X)
        MX_DrawMakeKeyForDrgDim(MAGX_LENS_TUBE_2_25X)

        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_NO_TURRET_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_TURRET_MAN_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_TURRET_AUTO_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_DIRECT)
        ' Literal part numbers are registered just like the named constants; dimensions and
        ' positions can be kept only for codes in this list.
        MX_DrawMakeKeyForDrgDim("G192-080-000")
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_STANDARD_PLUS_EXT)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_STANDARD_FILTER)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_STANDARD_AUTOFOCUS)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_STANDARD_AUTOFOCUS_FILTER_ROT)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_OBJ_ADPT)

        ' LIGHT SOURCES
        MX_DrawMakeKeyForDrgDim(MAGX_LIGHT_SOURCE_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_LIGHT_SOURCE_NONE)
        MX_DrawMakeKeyForDrgDim(MAGX_LIGHT_SOURCE_XCITE)
        MX_DrawMakeKeyForDrgDim(MAGX_LIGHT_FIBER_GUIDE)
        MX_DrawMakeKeyForDrgDim("G192-045-000")
        MX_DrawMakeKeyForDrgDim(MAGX_LIGHT_FIBER_ADAPTER_9MM)
        MX_DrawMakeKeyForDrgDim(MAGX_LIGHT_ILLUM_TUBE_ADAPTER)
        MX_DrawMakeKeyForDrgDim("G192-035-000")

        ' fILTER PAIR OR single filter rotator
        MX_DrawMakeKeyForDrgDim(MAGX_FILTER_DUMMY_LONG_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_FILTER_DUMMY_SHORT_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_FILTER_POLARIZ_LONG_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_FILTER_POLARIZ_SHORT_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_FILTER_EMPTY_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_FILTER_POLARIZ)
        MX_DrawMakeKeyForDrgDim(MAGX_FILTER_DUMMY)

        MX_DrawMakeKeyForDrgDim(MAGX_MOVER_PIEZO)
        MX_DrawMakeKeyForDrgDim(MAGX_MOVER_PIEZO_CTRLz)
        MX_DrawMakeKeyForDrgDim(MAGX_MOVER_PIEZO_AUTOFOCUS)
        MX_DrawMakeKeyForDrgDim(MAGX_MOVER_STEPPER)
        MX_DrawMakeKeyForDrgDim(MAGX_MOVER_STEPPER_CTRL_ONLY)
        MX_DrawMakeKeyForDrgDim(MAGX_MOVER_STEPPER_AUTOFOCUS)

        ' used for rot illum atf adapter kit  in one
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_ROT_ATF_KIT)

        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p0x_M42_od11)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p0x_M42_od12)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p0x_M58_od12)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p0x_M90_od12)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p0x_CMTyy)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p0x_FMT)      'FMT -- blank
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p0x_M72_od_0d22)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p7x_M42x1p0_od12)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p7x_M72_od_06)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p7x_M72_od_10)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p7x_M72_od_12)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p7x_M72_od_19p5)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p7x_M72_od_19p6)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p7x_M72_od_22)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p7x_M90_12)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_1p7x_FMT) ' FMT --------------------------------------------

        MX_DrawMakeKeyForDrgDim(MAGX_CA_2p3x_M42_od12)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_2p3x_M58_od11)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_2p3x_M58_od12)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_2p3x_M58_od20)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_2p3x_M72_od07)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_2p3x_M72_od09)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_2p3x_M72_od10)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_2p3x_M72_od12)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_2p3x_M72_od19)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_2p3x_M72_od22)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_2p3x_M90_od12)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_2p3x_M95_od09)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_2p3x_M95_od12)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_2p3x_FMT) ' FMT

        ' The carrier and adapter codes registered here are the ones the mount stack in
        ' MX_DrawDefnPosnsScale places in column 3.
        MX_DrawMakeKeyForDrgDim(MAGX_MOUNT_X95_CARRIER)
        MX_DrawMakeKeyForDrgDim(MAGX_MOUNT_X95_DA)
        MX_DrawMakeKeyForDrgDim(MAGX_MOUNT_X95_TUBELENS_1_73x)
        MX_DrawMakeKeyForDrgDim(MAGX_MOUNT_X95_TUBELENS_2_25x)
        ' additional to or instead of epiobj
        MX_DrawMakeKeyForDrgDim(MAGX_OBJACC_DARKFIELD)
        MX_DrawMakeKeyForDrgDim(MAGX_OBJACC_DIC_NO_PIEZO)
        MX_DrawMakeKeyForDrgDim(MAGX_OBJACC_DIC_FOR_PIEZO)

    End Sub

End Module
