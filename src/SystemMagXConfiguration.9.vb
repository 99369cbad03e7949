Imports System.Math

Partial Module SystemMagXConfiguration
#Region "MAGX - Private - Global Constants"
#End Region '===================================================================================================
#Region "MAGX - Private - Global Variables"

#End Region '===================================================================================================
#Region "MAGX - Private - Enums"
#End Region '===================================================================================================
#Region "MagX - Private - User Types"
    '______________________________________________________________MX_DrawGr2LightChain()______________________________________________________________________________
    ' incremental part of drawing that takes one call to render...
    Private Sub MX_DrawGr2LightChain(ByVal sSF As Single, _
                                     ByVal nXMid As Single, _
                                     ByRef nYOffsetCol2 As Integer, _
                                     ByVal objGraphicsPartsDrg As Graphics, _
                                     ByVal objBrush As Brush, _
                                     ByVal objFont As Font)
        '_____________________________________________________
        ' do we allow light chain?
        If Not RuleBaseUnitAllowLightChain(Gr1BaseUnit) Then
            ' Returning here leaves nYOffsetCol2 unchanged.
            Exit Sub
        End If
        '_____________________________________________________
        Dim szExtraLine As String = ""
        Dim nItem As Short
        Dim bRotATFAdapterRequired As Boolean
        Dim lXOffsetAdaptor As Integer = 0
        Dim lXOffsetMover As Integer = 0
        Dim bTextFirst As Boolean


        '_____________________________________________________
        ' NOTE
        ' When Gr1BaseUnit is chosen ( all the time) in Gr1, RuleBaseUnitNeedsAdapterATFKit propogates MAGX_BASE_UNIT_ROT_ATF_KIT
        ' into Gr2. It is not shown as a separate line, but rather it is a part of the Gr1UnitX entry
        ' In SystemMagXOutput.vb, the rules just print 2 rows for this part
        '_____________________________________________________

        Select Case Gr2LightSourceOption
            ' These options return before the fiber adapter, illumination tube, ATF kit and mover,
            ' so none of those are drawn for them even when chosen.
            Case OrderGr2LightSourceOptions.Gr2OptLightOptRR _
            , OrderGr2LightSourceOptions.Gr2OptLightOptXX

                ' Exit Sub - breaks the entire drawing loop
                Exit Sub
        End Select

        '_____________________________________________________
        ' get the FAL ( the black and red filament) to draw symbol info
        '.... draw the light source is is chosen
        Select Case Gr2LightSourceOption
            ' Only these two options draw a light source image. Any other option not stopped above
            ' goes on to the adapters without one.
            Case OrderGr2LightSourceOptions.Gr2OptLightOptLL, OrderGr2LightSourceOptions.Gr2OptLightOptLQA
                Dim szPartNoKey_NOTUSED As String = PartCodeForOrderGr2LightSource(Gr2LightSourceOption)
                ' The column offset is passed by value and never advanced in this routine, so
                ' every chain item starts from the same base Y. Vertical stacking comes only from
                ' each drawing's own lDelYNoScale and lDelYScale.
                MX_DrawOneItem(szPartNoKey_NOTUSED, sSF, szExtraLine, nItem, CInt(nXMid), nYOffsetCol2, objGraphicsPartsDrg, objBrush, objFont)
        End Select

        '___________________________________________________________________________________________________________________________
        ' now if the additional fiber adapter is chosen, draw it
        ' make allowance for loss of adapter near Gr2LightSourceOptions.Gr2OptLightOptXX
        If Gr2ItemsUsed(2) Then
            MX_DrawOneItem(Gr2FiberAdapter, sSF, szExtraLine, nItem, CInt(nXMid), nYOffsetCol2, objGraphicsPartsDrg, objBrush, objFont)
        End If

        '___________________________________________________________________________________________________________________________
        'then draw the illumen tube that is chosen for MD HYBRID unit
        If RuleBaseUnitAllowIllumTubeInLightChain(Gr1BaseUnit) Then
            If Gr2ItemsUsed(3) Then
                MX_DrawOneItem(Gr2IllumenTube, sSF, szExtraLine, nItem, CInt(nXMid), nYOffsetCol2, objGraphicsPartsDrg, objBrush, objFont)
            End If
        End If

        '___________________________________________________________________________________________________________________________
        'next draw the Rotatable ATF kit on top of the 2003 adapter
        ' This ATF sits on top of the 2003 adapter, and the ATF adapter is always drawn and always sits next up
        bRotATFAdapterRequired = RuleBaseUnitNeedsAdapterATFKit() And RuleBaseUnitGr4AutoIsChosen()

        ' When both the ATF kit and the auto mover are drawn, they are split side by side: kit 60
        ' left, mover 30 right of the centre. For example, nXMid 200 gives 140 and 230. These
        ' shifts are added after scaling, so they do not follow sSF.
        If bRotATFAdapterRequired Then
            lXOffsetAdaptor = -60
            lXOffsetMover = 30
        Else
            lXOffsetAdaptor = 0
            lXOffsetMover = 0
        End If

        ' True only when both the ATF kit and the auto mover are drawn, the same condition as
        ' bRotATFAdapterRequired. The kit's labels then go above its image instead of below.
        bTextFirst = True
        If (Not RuleBaseUnitNeedsAdapterATFKit()) Or (Not RuleBaseUnitGr4AutoIsChosen()) Then
            bTextFirst = False
        End If

        ' The kit is drawn whenever it is needed, even without the auto mover. In that case it is
        ' centred and its labels go below.
        If RuleBaseUnitNeedsAdapterATFKit() Then
            Dim szPartNoKey_ROTATION_ADAPTER As String = MAGX_BASE_UNIT_ROT_ATF_KIT
            MX_DrawOneItem(szPartNoKey_ROTATION_ADAPTER, sSF, szExtraLine, nItem, CInt(nXMid + lXOffsetAdaptor), nYOffsetCol2, _
                           objGraphicsPartsDrg, objBrush, objFont, bTextFirst)
            'pass in the required data needed to draw the part using Graphics
        End If

        '_____________________________________________________
        ' then draw the G4 auto component (only if is relevant)
        If RuleBaseUnitGr4AutoIsChosen() Then
            ' The mover is drawn whenever auto is chosen, even without the kit. Without the kit it
            ' stays centred.
            Dim szPartNoKeyGr4Mover As String = PartCodeForOrderGr4MoverAuto(Gr4MoverAutofocus)
            MX_DrawOneItem(szPartNoKeyGr4Mover, sSF, szExtraLine, nItem, CInt(nXMid + lXOffsetMover), nYOffsetCol2, _
                           objGraphicsPartsDrg, objBrush, objFont)
        End If

    End Sub
    '______________________________________________________________END MX_DrawGr2LightChain()__________________________________________________________________________
    '______________________________________________________________MX_DrawGr3FilterPair()______________________________________________________________________________
    ' incremental part of drawing that takes one call to render...
    Private Sub MX_DrawGr3FilterPair(ByVal sSF As Single, _
                                     ByVal nXMid As Single, _
                                     ByRef nOffsetYCol3 As Integer, _
                                     ByVal objGraphicsPartsDrg As Graphics, _
                                     ByVal objBrush As Brush, _
                                     ByVal objFont As Font)

        '_____________________________________________________
        ' draw a filter pair if one is chosen...
        Dim bAllowFilterPair As Boolean = RuleBaseUnitAllowFilterPair(Gr1BaseUnit)
        If Not bAllowFilterPair Then
            Exit Sub
        End If
        'must be he same variable for both lines
        Dim sWavelength As Short
        ' FPP0_DD draws nothing for the pair.
        If Gr3FilterPair = MAGX_FILTERS_POL.FPP0_DD Then
            Exit Sub
        Else
            If bAllowFilterPair Then
                Dim szPartNoA As String = Gr3FilterA()
                Dim szPartNoB As String = Gr3FilterB()

                Dim szExtraCombined As String
                ' Both branches give filter A's part number, so the first label line is the same
                ' for every pair type.
                If Gr3FilterPair = MAGX_FILTERS_POL.FPP2_PD Then
                    szExtraCombined = szPartNoA
                Else
                    szExtraCombined = szPartNoA

                End If

                'cannot send these filters as an array of strings, so they are fixed
                Dim szExtraLineFilter As String = Gr3FilterText()

                'pass in the required data needed to draw the part using Graphics
                'Just test offset class vs using native width of filter
                Dim DrgFilterA As DrgDims
                Dim DrgFilterB As DrgDims
                Dim lXOffsetFilter As Integer
                Dim lYOffsetFilter As Long

                DrgFilterA = MX_DrawGetDrgDim(Gr3FilterA)
                DrgFilterB = MX_DrawGetDrgDim(Gr3FilterB)
                lXOffsetFilter = CInt(-(DrgFilterA.lXOffsetFromCenter - DrgFilterB.lXOffsetFromCenter) / 2)

                'fix for new drawings without unults in comp data
                lXOffsetFilter = 0

                lYOffsetFilter = nOffsetYCol3

                MX_DrawOneItem_Filter(Gr3FilterA(), sSF, szExtraCombined, szExtraLineFilter, sWavelength, CInt(nXMid), lXOffsetFilter, CInt(lYOffsetFilter), objGraphicsPartsDrg, objBrush, objFont)
            End If
        End If
    End Sub
    Private Sub MX_DrawGr3FilterPairDiscont(ByVal sSF As Single, _
                                            ByVal nXMid As Single, _
                                            ByRef nOffsetYCol3 As Integer, _
                                            ByVal objGraphicsPartsDrg As Graphics, _
                                            ByVal objBrush As Brush, _
                                            ByVal objFont As Font)

        '_____________________________________________________
        ' do we allow fiter pair?
        Dim bAllowFilterPair As Boolean = RuleBaseUnitAllowFilterPair(Gr1BaseUnit)
        If Not bAllowFilterPair Then
            Exit Sub
        End If

        Dim sWavelength As Short
        '_____________________________________________________
        ' draw a filter pair if one is chosen...
        'must be he same variable for both lines
        If bAllowFilterPair Then

            Dim szPartNoLong As String = zGr3FilterLong()
            Dim szPartNoShort As String = Gr3FilterShort()

            'Fix for one filter only cases, KKB, D, etc
            Dim szExtraCombined As String
            ' Either filter may be the ".." marker. The label lists only the real part numbers,
            ' for example "A , B", "A" or "B", and falls back to a fixed message when both are
            ' empty.
            If szPartNoLong = MAGX_FILTER_EMPTY_DISCONT Then
                If szPartNoShort = MAGX_FILTER_EMPTY_DISCONT Then
                    szExtraCombined = "No filters selected"
                Else
                    szExtraCombined = szPartNoShort
                End If
            Else
                If szPartNoShort = MAGX_FILTER_EMPTY_DISCONT Then
                    szExtraCombined = szPartNoLong
                Else
                    szExtraCombined = szPartNoLong & " , " & szPartNoShort
                End If
            End If


            'cannot send these filters as an array of strings, so they are fixed
            Dim szExtraLineFilter As String = Gr3FilterText()

            'pass in the required data needed to draw the part using Graphics
            'Just test offset class vs using native width of filter
            Dim DrgFilterLong As DrgDims
            Dim DrgFilterShort As DrgDims
            Dim lXOffsetFilter As Integer

            DrgFilterLong = MX_DrawGetDrgDim(zGr3FilterLong())
            DrgFilterShort = MX_DrawGetDrgDim(Gr3FilterShort())
            ' The text shift is half the gap between the two drawings' centre offsets, which
            ' centres the combined label between both images. For example, long at 40 and short at
            ' 10 gives -15: the label sits at long centre minus 15, the midpoint of 40 and 10.
            lXOffsetFilter = CInt(-(DrgFilterLong.lXOffsetFromCenter - DrgFilterShort.lXOffsetFromCenter) / 2)



            Dim lYOffsetFilterLong As Integer = nOffsetYCol3
            ' Both filters share one base Y and one centre. Only the long filter carries the two
            ' label lines, shifted by lXOffsetFilter.
            MX_DrawOneItem_Filter(zGr3FilterLong(), sSF, szExtraCombined, szExtraLineFilter, sWavelength, CInt(nXMid), lXOffsetFilter, lYOffsetFilterLong, objGraphicsPartsDrg, objBrush, objFont)
            'Pass empty text for Short filter
            ' Don't show "short" filter in discontinued unit to avoid confusion with existing design
            MX_DrawOneItem_Filter(Gr3FilterShort(), sSF, "", "", sWavelength, CInt(nXMid), 0, nOffsetYCol3, objGraphicsPartsDrg, objBrush, objFont)

        End If

    End Sub
    '______________________________________________________________END MX_DrawGr3FilterPair()__________________________________________________________________________
    '______________________________________________________________MX_DrawGr6X95Items()______________________________________________________________________________
    Private Sub MX_DrawGr6MountX95Items(ByVal sSF As Single, _
                                        ByVal nXMid As Single, _
                                        ByRef nOffsetYCol As Integer, _
                                        ByVal objGraphicsPartsDrg As Graphics, _
                                        ByVal objBrush As Brush, _
                                        ByVal objFont As Font)

        'Draw G6-02 adapter for X-95 carrier pallette
        Dim nItem_NOTUSED As Short
        Dim szExtraLine_NOTUSED As String = ""
        Dim szPartNo As String = ""

        If RuleBaseUnitAllowGr6X95Carrier(Gr1BaseUnit) And Gr6MountX95Carrier Then
            szPartNo = MAGX_MOUNT_X95_CARRIER
            ' Base Y is 0, not nOffsetYCol, so both mount items are placed only by their own
            ' drawing dims. Both share one centre. The carrier is drawn first, so the adapter
            ' image paints over any overlap.
            MX_DrawOneItem(szPartNo, sSF, szExtraLine_NOTUSED, nItem_NOTUSED, CInt(nXMid), 0, objGraphicsPartsDrg, objBrush, objFont)
        End If
        ' The adapter does not depend on the carrier choice. Each is drawn on its own rule.
        If RuleBaseUnitAllowGr6MountAdapter(Gr1BaseUnit, Gr6MountAdaptType) Then
            szPartNo = PartCodeForOrderGr6Mount(Gr6MountAdaptType)
            MX_DrawOneItem(szPartNo, sSF, szExtraLine_NOTUSED, nItem_NOTUSED, CInt(nXMid), 0, objGraphicsPartsDrg, objBrush, objFont)
        End If

    End Sub
    '______________________________________________________________END MX_DrawGr6X95Items()______________________________________________________________________________
#End Region '===================================================================================================
#Region "MAGX - Private - Component Graphics"

    '__________________________________________________________________________________________________________
    ' handles a one graphics element
    Private Sub MX_DrawOneItem(ByVal szPartNos As String, _
                               ByVal sSF As Single, _
                               ByRef szExtraLine As String, _
                               ByRef nItem As Short, _
                               ByVal nXMid As Integer, _
                               ByVal lYOffset As Integer, _
                               ByVal objGraphicsPartsDrg As Graphics, _
                               ByVal objBrush As Brush, _
                               ByVal objFont As Font, _
                               Optional ByVal bTextFirst As Boolean = False)

        ' get the key code
        Dim szItemKey As String = DrawingKey(szPartNos)
        ' Caption and cost are looked up from the requested part before any fallback.
        Dim szCaption As String = MagX_PartDesc(szPartNos)
        Dim sCost As Single = RelCost.GetCost(szPartNos)

        ' Without a drawing resource, the part is swapped for the default picture. From here on,
        ' the dims lookup and the part number label use the default key. Only the caption and cost keep
        ' the requested part.
        If Not MX_DrawChkResourcePresent(szItemKey) Then
            szPartNos = MAGX_DEFAULT_PIC
            szItemKey = DrawingKey(szPartNos)
        End If
        'pass in the required data needed to draw the part using Graphics
        MX_DrawEleGraphic(szItemKey, sSF, nXMid, lYOffset, szCaption, szPartNos, szExtraLine, sCost, nItem, _
                          objGraphicsPartsDrg, objBrush, objFont, bTextFirst)


    End Sub
    '__________________________________________________________________________________________________________
    Private Sub MX_DrawOneItem_Filter(ByVal szPartNos As String, _
                                      ByVal sSF As Single, _
                                      ByRef szLine1 As String, _
                                      ByRef szLine2 As String, _
                                      ByRef nItem As Short, _
                                      ByVal nXMid As Integer, _
                                      ByVal nOffsetTextX As Integer, _
                                      ByVal lYOffset As Integer, _
                                      ByVal objGraphicsPartsDrg As Graphics, _
                                      ByVal objBrush As Brush, _
                                      ByVal objFont As Font)

        ' get the key code
        Dim szItemKey As String = DrawingKey(szPartNos)
        ' Unlike MX_DrawOneItem, there is no default picture fallback here. A filter without a
        ' drawing is only skipped through bDefined.
        Dim sCost As Single = RelCost.GetCost(szPartNos)


        'pass in the required data needed to draw the part using Graphics
        MX_DrawEleGraphic_Filter(szItemKey, sSF, nXMid, nOffsetTextX, lYOffset, szLine1, szLine2, szPartNos, nItem, _
                                 objGraphicsPartsDrg, objBrush, objFont)


    End Sub
    '__________________________________________________________________________________________________________
    Private Sub MX_DrawEleGraphic(ByRef szItemKey As String, _
                                  ByVal sSF As Single, _
                                  ByRef nXMid As Integer, _
                                  ByVal lYOffset As Integer, _
                                  ByRef szCaption As String, _
                                  ByRef szPartNos As String, _
                                  ByRef szExtraLine As String, _
                                  ByRef sCost As Single, _
                                  ByRef nItem As Short, _
                                  ByVal objGraphicsPartsDrg As Graphics, _
                                  ByVal objBrush As Brush, _
                                  ByVal objFont As Font, _
                                  Optional ByVal bTextFirst As Boolean = False)


        Dim DrgInfo As DrgDims
        Dim iWidth As Integer
        Dim iHeight As Integer
        Dim lWidth2 As Integer
        Dim lXOffsetAbsolute As Integer
        Dim lYAxisTextList As Integer
        Dim lYFontSize As Integer
        Dim lXOffsetText As Integer
        Dim lYOffset1 As Integer = lYOffset
        lXOffsetAbsolute = nXMid
        ' Line spacing is a fixed 12 units and is not taken from objFont.
        lYFontSize = 12

        Dim PartPicture As System.Drawing.Image = Nothing
        'get width and height info, then check if we are using a true go for the preprocssed data obne???
        DrgInfo = MX_DrawGetDrgDim(szPartNos)
        'have to convert back to page units....?
        'I guess we dont, because the scaling is right, need to be able to control the image sizing......
        'but that is way to much work, so I have to hack something up
        If DrgInfo.bDefined Then
            lWidth2 = CInt(DrgInfo.lWidth / 2)
            iWidth = CInt(DrgInfo.lWidth * sSF)
            iHeight = CInt(DrgInfo.lHeight * sSF)
            ' Top edge is the base Y plus an unscaled shift plus a scaled shift. For example, base
            ' 100, lDelYNoScale 20, lDelYScale 40 and sSF 0.5 give 140.
            lYOffset1 = CInt(lYOffset1 + (DrgInfo.lDelYNoScale + DrgInfo.lDelYScale * sSF))


            ' Left edge is the centre plus the drawing's unscaled offset minus half the scaled
            ' width. For example, nXMid 200, offset 10, width 120 and sSF 0.5 give 180.
            lXOffsetAbsolute = CInt(lXOffsetAbsolute + (DrgInfo.lXOffsetFromCenter - (DrgInfo.lWidth / 2) * sSF))

            objGraphicsPartsDrg.DrawImage(DrgInfo.objCompPic, lXOffsetAbsolute, lYOffset1, iWidth, iHeight)

            ' just place the graphic on the screen
            Call MX_DrawEleGraphic_Debug(lXOffsetAbsolute, lYOffset1, iWidth, iHeight, objGraphicsPartsDrg)
        End If


        ' Labels go either below the image (its top plus scaled height) or above it. The above
        ' position is 2.1 line heights over the image top, room for two 12-unit lines. For
        ' example, a top at 140 puts the labels at 115 and 127.
        If Not bTextFirst Then
            lYAxisTextList = CInt(lYOffset1 + DrgInfo.lHeight * sSF)
        Else
            lYAxisTextList = CInt(lYOffset1 - 2.1 * lYFontSize)
        End If

        ' Horizontal centre of the scaled image. All label lines are centre-aligned on it.
        lXOffsetText = CInt(lXOffsetAbsolute + (DrgInfo.lWidth / 2 * sSF))
        MX_DrawText(szPartNos, objGraphicsPartsDrg, objFont, objBrush, lXOffsetText, lYAxisTextList, StringAlignment.Center)
        lYAxisTextList = lYAxisTextList + lYFontSize
        MX_DrawText(szCaption, objGraphicsPartsDrg, objFont, objBrush, lXOffsetText, lYAxisTextList, StringAlignment.Center)
        ' A third line is drawn only for non-blank extra text, two line heights below the first.
        If Not (szExtraLine.Trim = "") Then
            Dim lYAxisTextList_NOTUSED As Long = lYAxisTextList + lYFontSize
            MX_DrawText(szExtraLine, objGraphicsPartsDrg, objFont, objBrush, lXOffsetText, CInt(lYAxisTextList_NOTUSED), StringAlignment.Center)
        End If

    End Sub

    '______________________________________________________________MX_DrawEleGraphic_Debug()___________________________________________________________________________
    '___________________________________________________________________________________________________________________________________________________________
    Private Sub MX_DrawEleGraphic_Debug(ByVal lX As Integer, _
                                        ByVal lY As Integer, _
                                        ByVal lWidthScaled As Integer, _
                                        ByVal lHeightScaled As Integer, _
                                        ByVal objGraphicsPartsDrg As Graphics)
#If DEBUG Then
        'modify the graphics here to provide debug support
#End If
    End Sub

    '______________________________________________________________END MX_DrawEleGraphic_Debug()_______________________________________________________________________
    '______________________________________________________________MX_DrawEleGraphic_Filter()__________________________________________________________________________
    Private Sub MX_DrawEleGraphic_Filter(ByRef szItemKey As String, _
                                         ByVal sSF As Single, _
                                         ByRef nXMid As Integer, _
                                         ByVal nOffsetTextX As Integer, _
                                         ByVal lYOffset As Integer, _
                                         ByRef szLine1 As String, _
                                         ByRef szLine2 As String, _
                                         ByRef szPartNos As String, _
                                         ByRef nItem As Short, _
                                         ByVal objGraphicsPartsDrg As Graphics, _
                                         ByVal objBrush As Brush, _
                                         ByVal objFont As Font, _
                                         Optional ByVal bTextFirst As Boolean = False)

        Dim DrgInfo As DrgDims
        Dim iHeight As Integer
        Dim lYAxisTextList As Integer
        Dim lYFontSize As Integer
        Dim lXOffsetText As Integer
        Dim lWidth2 As Integer
        Dim PartPicture As System.Drawing.Image = Nothing
        Dim lWidth As Integer
        ' Starts at 0, not at lYOffset. When bDefined is false, no image is drawn and the labels
        ' are placed from Y 0 and from X 0 plus nOffsetTextX.
        Dim lYOffset1 As Integer
        Dim lXOffsetAbsolute As Integer
        lYFontSize = 12     'hack, need to test system font size and scale to that

        DrgInfo = MX_DrawGetDrgDim(szPartNos)
        'have to convert back to page units....?

        'fix for new drawings without unults in comp data
        'check for a null image, meaning no drg...
        If DrgInfo.bDefined Then
            lWidth2 = CInt(DrgInfo.lWidth / 2)
            lWidth = CInt(DrgInfo.lWidth * sSF)
            iHeight = CInt(DrgInfo.lHeight * sSF)
            lYOffset1 = CInt(lYOffset + DrgInfo.lDelYNoScale + DrgInfo.lDelYScale * sSF)


            lXOffsetAbsolute = CInt(nXMid + DrgInfo.lXOffsetFromCenter - (DrgInfo.lWidth / 2) * sSF)

            'add offsetfirst byte width so that current offset is always the center of the drawing???
            'or offset it by the size of this part???
            objGraphicsPartsDrg.DrawImage(DrgInfo.objCompPic, lXOffsetAbsolute, lYOffset1, lWidth, iHeight)
        End If

        ' just place the graphic on the screen
        Call MX_DrawEleGraphic_Debug(lXOffsetAbsolute, lYOffset1, lWidth, iHeight, objGraphicsPartsDrg)


        If Not bTextFirst Then
            lYAxisTextList = CInt(lYOffset1 + DrgInfo.lHeight * sSF)
        Else
            lYAxisTextList = CInt(lYOffset1 - 2.1 * lYFontSize)
        End If

        ' The image centre plus the caller's text shift.
        lXOffsetText = CInt(lXOffsetAbsolute + (DrgInfo.lWidth / 2 * sSF) + nOffsetTextX)
        MX_DrawText(szLine1, objGraphicsPartsDrg, objFont, objBrush, lXOffsetText, lYAxisTextList, StringAlignment.Center)
        lYAxisTextList = lYAxisTextList + lYFontSize
        ' The second line is drawn even when it is empty.
        MX_DrawText(szLine2, objGraphicsPartsDrg, objFont, objBrush, lXOffsetText, lYAxisTextList, StringAlignment.Center)


    End Sub

    '______________________________________________________________END MX_DrawEleGraphic_Filter()______________________________________________________________________

#End Region '===================================================================================================
End Module
