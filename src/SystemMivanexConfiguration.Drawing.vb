Partial Module SystemMivanexConfiguration

    ' Border, in pixels, kept around the system information text inside its white box (plain value)
    Private Const SYS_TEXT_BORDER As Integer = 4
    ' Gap, in pixels, between a key level item and its level caption (plain value)
    Private Const DRAW_LEVEL_TEXT_GAP As Integer = 4

#Region " Model 1 Display "

    ''' <summary>
    ''' Builds both branches' item lists in unscaled coordinates (Y upwards, origin at the lower
    ''' lens) and their extents. The lists and extents start afresh on every drawing.
    ''' </summary>
    Private Sub MX_Model1SetupUnscaled()

        mtListDrawItemsBr1 = New System.Collections.Generic.List(Of DrawItem)
        mtListDrawItemsBr2 = New System.Collections.Generic.List(Of DrawItem)
        mtDrawMinMaxBr1 = New DrawMinMax(0, 0, 0)
        mtDrawMinMaxBr2 = New DrawMinMax(0, 0, 0)

        MX_Model1SetupBr(MIVANEX_BRANCH_1, mtListDrawItemsBr1, mtDrawMinMaxBr1)
        MX_Model1SetupBr(MIVANEX_BRANCH_2, mtListDrawItemsBr2, mtDrawMinMaxBr2)

    End Sub

#End Region

#Region " Model 2 Scale "

    ''' <summary>
    ''' Converts one branch's unscaled coordinates into picture coordinates with the scales and
    ''' offsets found by MX_Model2Scale_02Scale. DrawItem is a structure, so each changed copy is
    ''' written back into the list.
    ''' </summary>
    Private Sub MX_Model2Scale_Branch(ByVal objGraphicsPartsDrg As System.Drawing.Graphics, _
                                      ByVal tDrawScales As DrawScales, _
                                      ByVal nBranch As Integer, _
                                      ByVal tListDrawItems As System.Collections.Generic.List(Of DrawItem))
        Dim nItem As Integer
        Dim tItem As DrawItem

        For nItem = 0 To tListDrawItems.Count - 1
            tItem = tListDrawItems(nItem)
            tItem.tSCCoordStart = MX_Model2ScalePoint(tDrawScales, tItem.tUSCoordStart)
            tItem.tSCCoordEnd = MX_Model2ScalePoint(tDrawScales, tItem.tUSCoordEnd)
            ' The unscaled rectangle's Y is its top edge (Y upwards), so its corner maps straight
            ' to the picture's top-left corner. Mirror cubes keep an empty rectangle.
            tItem.tSCRect = New Rectangle(MX_Model2ScalePoint(tDrawScales, tItem.tUSRect.Location), _
                                          New Size(CInt(tItem.tUSRect.Width * tDrawScales.sSFXX), _
                                                   CInt(tItem.tUSRect.Height * tDrawScales.sSFYY)))
            tListDrawItems(nItem) = tItem
        Next

    End Sub

    Private Function MX_Model2ScalePoint(ByVal tDrawScales As DrawScales, ByVal tPoint As Point) As Point
        Return New Point(DrawCnvCoordX(CInt(tDrawScales.nOffsetX + tDrawScales.sSFXX * tPoint.X)), _
                         DrawCnvCoordY(CInt(tDrawScales.nOffsetYY + tDrawScales.sSFYY * tPoint.Y)))
    End Function

#End Region

#Region " Model 4 Draw "

    ''' <summary>
    ''' Draws every shown item of branch 1, and of branch 2 for the dual layouts: a box in the
    ''' item's colour (or the part's drawing when drawings are switched on), a mirror line for
    ''' cubes that turn the beam, the part description inside the box and the level caption beside
    ''' each key level item (left of branch 1, right of branch 2).
    ''' </summary>
    Private Sub MX_Model4Draw(ByVal objGraphicsPartsDrg As System.Drawing.Graphics, _
                              ByVal objBrush As System.Drawing.Brush, _
                              ByVal objFont As System.Drawing.Font, _
                              ByVal objFontSmall As System.Drawing.Font, _
                              ByVal objPen As System.Drawing.Pen, _
                              ByVal tRectSubWin As System.Drawing.Rectangle)
        Dim nBranch As Integer
        Dim tListDrawItems As System.Collections.Generic.List(Of DrawItem)
        Dim tItem As DrawItem
        Dim tRect As Rectangle
        Dim nMirror As DrawMirrorDirn
        Dim bPics As Boolean = InDiagCompDrgsShowGet()
        Dim objStringFormat As New System.Drawing.StringFormat

        objStringFormat.Alignment = StringAlignment.Center
        objStringFormat.LineAlignment = StringAlignment.Center

        For nBranch = MIVANEX_BRANCH_1 To MIVANEX_BRANCH_2
            If nBranch = MIVANEX_BRANCH_1 Then
                tListDrawItems = mtListDrawItemsBr1
            Else
                If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then Exit For
                tListDrawItems = mtListDrawItemsBr2
            End If

            For Each tItem In tListDrawItems
                If tItem.bShow Then
                    nMirror = DrawMirrorDirn.DMD0_NONE
                    If tItem.tDirnStart = tItem.tDirnEnd Then
                        tRect = tItem.tSCRect
                    Else
                        ' A turning cube is entered at the middle of one side and left at the
                        ' middle of the next, so its centre and half sizes follow from the two
                        ' points.
                        Dim nCentreX, nCentreY, nHalfX, nHalfY As Integer
                        If tItem.tDirnStart = DrawDirection.DD0_UP Or tItem.tDirnStart = DrawDirection.DD2_DOWN Then
                            nCentreX = tItem.tSCCoordStart.X
                            nCentreY = tItem.tSCCoordEnd.Y
                        Else
                            nCentreX = tItem.tSCCoordEnd.X
                            nCentreY = tItem.tSCCoordStart.Y
                        End If
                        nHalfX = Math.Abs(tItem.tSCCoordEnd.X - tItem.tSCCoordStart.X)
                        nHalfY = Math.Abs(tItem.tSCCoordEnd.Y - tItem.tSCCoordStart.Y)
                        tRect = New Rectangle(nCentreX - nHalfX, nCentreY - nHalfY, 2 * nHalfX, 2 * nHalfY)
                        ' The mirror lies along the sum of the way in and the way out.
                        Dim tIn As Point = DrawValVectorCalc(New Point(0, 0), 0, 1, tItem.tDirnStart)
                        Dim tOut As Point = DrawValVectorCalc(New Point(0, 0), 0, 1, tItem.tDirnEnd)
                        If (tIn.X + tOut.X) * (tIn.Y + tOut.Y) > 0 Then
                            nMirror = DrawMirrorDirn.DMD2_LB_TO_RT
                        Else
                            nMirror = DrawMirrorDirn.DMD1_LT_TO_RB
                        End If
                    End If

                    MX_Model4Draw_Rect(objGraphicsPartsDrg, objPen, tRect, tItem.szPartNos, tItem.tDirnStart, tItem.nHand, True, nMirror, bPics, tItem.lColour)

                    If Not bPics And nMirror = DrawMirrorDirn.DMD0_NONE Then
                        objGraphicsPartsDrg.DrawString(tItem.szDesc, objFontSmall, objBrush, New RectangleF(tRect.X, tRect.Y, tRect.Width, tRect.Height), objStringFormat)
                    End If

                    ' MX_DrawText writes into a box 14 pixels high, so 7 up centres the caption.
                    ' Parts lying across (beam left or right) get it below them.
                    If tItem.bKeyLevelItem Then
                        If tItem.tDirnStart = DrawDirection.DD1_RIGHT Or tItem.tDirnStart = DrawDirection.DD3_LEFT Then
                            MX_DrawText(tItem.szLevel, objGraphicsPartsDrg, objFont, objBrush, CInt(tRect.Left + tRect.Width / 2), tRect.Bottom + DRAW_LEVEL_TEXT_GAP, StringAlignment.Center)
                        ElseIf nBranch = MIVANEX_BRANCH_1 Then
                            MX_DrawText(tItem.szLevel, objGraphicsPartsDrg, objFont, objBrush, tRect.Left - DRAW_LEVEL_TEXT_GAP, CInt(tRect.Top + tRect.Height / 2 - 7), StringAlignment.Far)
                        Else
                            MX_DrawText(tItem.szLevel, objGraphicsPartsDrg, objFont, objBrush, tRect.Right + DRAW_LEVEL_TEXT_GAP, CInt(tRect.Top + tRect.Height / 2 - 7), StringAlignment.Near)
                        End If
                    End If
                End If
            Next
        Next

        objStringFormat.Dispose()

    End Sub

    ''' <summary>
    ''' Draws one box: filled with lColour when bFill, the part's drawing (turned to tDirn, and
    ''' mirrored for an anticlockwise part) when bShowPic and a part number is given, the outline
    ''' and, for a mirror cube, its mirror line.
    ''' </summary>
    Private Sub MX_Model4Draw_Rect(ByVal objGraphicsPartsDrg As System.Drawing.Graphics, _
                                   ByVal objPen As System.Drawing.Pen, _
                                   ByVal tRect As System.Drawing.Rectangle, _
                                   ByVal szPartNos As String, _
                                   ByVal tDirn As DrawDirection, _
                                   ByVal nHand As MIVANEX_ACCESS_HANDEDNESS, _
                                   ByVal bFill As Boolean, _
                                   ByVal nMirror As DrawMirrorDirn, _
                                   ByVal bShowPic As Boolean, _
                                   ByVal lColour As System.Drawing.Color)

        If tRect.Width <= 0 Or tRect.Height <= 0 Then Exit Sub

        If bFill Then
            Dim objBrushFill As New SolidBrush(lColour)
            objGraphicsPartsDrg.FillRectangle(objBrushFill, tRect)
            objBrushFill.Dispose()
        End If

        If bShowPic And szPartNos <> "" Then
            Dim objCompPic As Image = Nothing
            If SystemConfigDrgs.MX_DrawEleGraphicFind(szPartNos, objCompPic) Then
                Dim bmpTurned As New Bitmap(objCompPic)
                If nHand = MIVANEX_ACCESS_HANDEDNESS.ANTICLOCKWISE Then bmpTurned.RotateFlip(RotateFlipType.RotateNoneFlipX)
                Select Case tDirn
                    Case DrawDirection.DD1_RIGHT
                        bmpTurned.RotateFlip(RotateFlipType.Rotate90FlipNone)
                    Case DrawDirection.DD2_DOWN
                        bmpTurned.RotateFlip(RotateFlipType.Rotate180FlipNone)
                    Case DrawDirection.DD3_LEFT
                        bmpTurned.RotateFlip(RotateFlipType.Rotate270FlipNone)
                End Select
                objGraphicsPartsDrg.DrawImage(bmpTurned, tRect)
                bmpTurned.Dispose()
                objCompPic.Dispose()
            End If
        End If

        Dim objPenLine As New Pen(objPen.Color, 1)
        objGraphicsPartsDrg.DrawRectangle(objPenLine, tRect)
        Select Case nMirror
            Case DrawMirrorDirn.DMD1_LT_TO_RB
                objGraphicsPartsDrg.DrawLine(objPen, tRect.Left, tRect.Top, tRect.Right, tRect.Bottom)
            Case DrawMirrorDirn.DMD2_LB_TO_RT
                objGraphicsPartsDrg.DrawLine(objPen, tRect.Left, tRect.Bottom, tRect.Right, tRect.Top)
        End Select
        objPenLine.Dispose()

    End Sub

    ''' <summary>
    ''' When the information box is switched on, writes the control, lighting, miscellaneous and
    ''' length text into the first free corner or side region of the drawing area, using less text
    ''' (descriptions only, then part numbers only) until it fits. With no fit it goes, as part
    ''' numbers, to the bottom right corner.
    ''' </summary>
    Private Sub MX_Model4SysText(ByVal objGraphicsPartsDrg As System.Drawing.Graphics, _
                                 ByVal objBrush As System.Drawing.Brush, _
                                 ByVal objFont As System.Drawing.Font, _
                                 ByVal objFontSmall As System.Drawing.Font, _
                                 ByVal objPen As System.Drawing.Pen, _
                                 ByVal tRectSubWin As System.Drawing.Rectangle)
        Dim tRectRegion(TEXT_RECT.RHS) As Rectangle
        Dim tRectText As Rectangle
        Dim nCentreX, nCentreY, nItem, nRegion As Integer
        Dim nTextAmount As SYS_TEXT_AMOUNT
        Dim szText As String = ""
        Dim tRegionOrder() As TEXT_RECT = {TEXT_RECT.BL, TEXT_RECT.BR, TEXT_RECT.TL, TEXT_RECT.TR, TEXT_RECT.LHS, TEXT_RECT.RHS}

        If Not InDiagInfoBoxShowGet() Then Exit Sub

        With tRectSubWin
            nCentreX = .Left + .Width \ 2
            nCentreY = .Top + .Height \ 2
            tRectRegion(TEXT_RECT.BR) = New Rectangle(nCentreX, nCentreY, .Right - nCentreX, .Bottom - nCentreY)
            tRectRegion(TEXT_RECT.BL) = New Rectangle(.Left, nCentreY, nCentreX - .Left, .Bottom - nCentreY)
            tRectRegion(TEXT_RECT.TL) = New Rectangle(.Left, .Top, nCentreX - .Left, nCentreY - .Top)
            tRectRegion(TEXT_RECT.TR) = New Rectangle(nCentreX, .Top, .Right - nCentreX, nCentreY - .Top)
            tRectRegion(TEXT_RECT.LHS) = New Rectangle(.Left, .Top, nCentreX - .Left, .Height)
            tRectRegion(TEXT_RECT.RHS) = New Rectangle(nCentreX, .Top, .Right - nCentreX, .Height)
        End With

        ' Regions give way to every shown item of the branches drawn
        For nItem = 0 To mtListDrawItemsBr1.Count - 1
            If mtListDrawItemsBr1(nItem).bShow Then MX_TextRegionsAnalyse(MIVANEX_BRANCH_1, nItem, mtListDrawItemsBr1, tRectRegion)
        Next
        If Not ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            For nItem = 0 To mtListDrawItemsBr2.Count - 1
                If mtListDrawItemsBr2(nItem).bShow Then MX_TextRegionsAnalyse(MIVANEX_BRANCH_2, nItem, mtListDrawItemsBr2, tRectRegion)
            Next
        End If

        For nTextAmount = SYS_TEXT_AMOUNT.FULL To SYS_TEXT_AMOUNT.CODE_ONLY
            szText = MX_SysTextPrepLightCtrlAll(nTextAmount)
            If szText = "" Then Exit Sub
            tRectText = MX_SysTextSize(objGraphicsPartsDrg, objFontSmall, szText, SYS_TEXT_BORDER)
            For nRegion = 0 To tRegionOrder.Length - 1
                If MX_SysTextRectFits(tRectRegion(tRegionOrder(nRegion)), tRectText, 2 * SYS_TEXT_BORDER) Then
                    With tRectRegion(tRegionOrder(nRegion))
                        ' The box sits in the region's outer corner: the left side regions on
                        ' their left edge, the top regions on their top edge.
                        Select Case tRegionOrder(nRegion)
                            Case TEXT_RECT.BL, TEXT_RECT.TL, TEXT_RECT.LHS
                                tRectText.X = .Left + SYS_TEXT_BORDER
                            Case Else
                                tRectText.X = .Right - SYS_TEXT_BORDER - tRectText.Width
                        End Select
                        Select Case tRegionOrder(nRegion)
                            Case TEXT_RECT.BL, TEXT_RECT.BR
                                tRectText.Y = .Bottom - SYS_TEXT_BORDER - tRectText.Height
                            Case Else
                                tRectText.Y = .Top + SYS_TEXT_BORDER
                        End Select
                    End With
                    MX_SysTextDrawLightCtrl(objGraphicsPartsDrg, objBrush, objFontSmall, objPen, tRectText, SYS_TEXT_BORDER, szText, StringAlignment.Near)
                    Exit Sub
                End If
            Next
        Next

        tRectText.X = tRectSubWin.Right - tRectText.Width
        tRectText.Y = tRectSubWin.Bottom - tRectText.Height
        MX_SysTextDrawLightCtrl(objGraphicsPartsDrg, objBrush, objFontSmall, objPen, tRectText, SYS_TEXT_BORDER, szText, StringAlignment.Near)

    End Sub

#End Region

#Region " Diagram buttons "

    ''' <summary>
    ''' Draws the diagram's two toggles, part drawings and information box, in the picture's
    ''' bottom left corner below the drawing area, ticked when on, and keeps their areas for
    ''' DiagHitCheckButton.
    ''' </summary>
    Private Sub MX_DrawButtons(ByVal objGraphicsPartsDrg As System.Drawing.Graphics, _
                               ByVal objFontSmall As System.Drawing.Font, _
                               ByVal objPen As System.Drawing.Pen, _
                               ByVal objBrush As System.Drawing.Brush, _
                               ByVal tRectPict As System.Drawing.Rectangle, _
                               ByVal tRectDrg As System.Drawing.Rectangle)
        Dim szDrg, szInfo As String
        Dim nHgt, nTop As Integer

        If InDiagCompDrgsShowGet() Then szDrg = "✔ Drawings" Else szDrg = "  Drawings"
        If InDiagInfoBoxShowGet() Then szInfo = "✔ Info box" Else szInfo = "  Info box"

        ' The row sits below the border that MX_Model3DrawBorder draws 5 pixels outside tRectDrg.
        nHgt = CInt(objGraphicsPartsDrg.MeasureString(szDrg, objFontSmall).Height)
        nTop = tRectPict.Bottom - nHgt - 1

        mRectInDiagCompDrgShow = New Rectangle(tRectPict.Left + 2, nTop, _
            CInt(objGraphicsPartsDrg.MeasureString(szDrg, objFontSmall).Width) + 4, nHgt)
        mRectInDiagInfoBoxShow = New Rectangle(mRectInDiagCompDrgShow.Right + 4, nTop, _
            CInt(objGraphicsPartsDrg.MeasureString(szInfo, objFontSmall).Width) + 4, nHgt)

        Dim objPenLine As New Pen(objPen.Color, 1)
        objGraphicsPartsDrg.FillRectangle(Brushes.White, mRectInDiagCompDrgShow)
        objGraphicsPartsDrg.DrawRectangle(objPenLine, mRectInDiagCompDrgShow)
        objGraphicsPartsDrg.DrawString(szDrg, objFontSmall, objBrush, mRectInDiagCompDrgShow.Left + 2, mRectInDiagCompDrgShow.Top)
        objGraphicsPartsDrg.FillRectangle(Brushes.White, mRectInDiagInfoBoxShow)
        objGraphicsPartsDrg.DrawRectangle(objPenLine, mRectInDiagInfoBoxShow)
        objGraphicsPartsDrg.DrawString(szInfo, objFontSmall, objBrush, mRectInDiagInfoBoxShow.Left + 2, mRectInDiagInfoBoxShow.Top)
        objPenLine.Dispose()

    End Sub

#End Region

End Module
