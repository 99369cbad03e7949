' Builds the "selected system" outputs for one system record: caption strings for a printout, an
' on-screen schematic with dimension lines and text, and a part-by-part drawing of the assembled
' system. A system index selects a SystemData entry from mtSystems. The schematic alone falls back
' to mtSysTheory when the index is below 1. Displayed values come from GridContent rows and the
' Reqs getters, and all drawing goes to a Graphics object the caller supplies. SystemSelSysDraw
' and SystemSelSysDrawForPrint pick one of the assembly sequences using the Is... predicates. Each
' sequence calls its part routines in a fixed order and passes the same item, position and offset
' variables ByRef, so any change one routine makes through them is seen by the next.
Option Explicit On

Imports System.Drawing.Drawing2D

Imports ValteLix.SystemConfigDrgs

Partial Module Systems
    '---------------------------------------------------------

    Public Sub SchematicSelDataForPrintout(ByVal lSystem As Integer, _
                                    ByRef szObjSizeTxt As String, ByRef szObjSizeVal As String, _
                                    ByRef szImgSizeTxt As String, ByRef szImgSizeVal As String, _
                                    ByRef szDOFTxt As String, ByRef szDOFTxt2 As String, ByRef szDOFTxt3 As String, ByRef szDOFVal As String)
        Dim sFNo As Single
        Dim szTemp As String
        Dim szTemp2 As String
        Dim tSystem As SystemData

        ' An index below 1 returns at once without assigning any ByRef output, so the caller keeps
        ' whatever strings it passed in.
        If lSystem < 1 Then Exit Sub
        tSystem = mtSystems(lSystem)
        szTemp = ""
        szTemp2 = ""
        szObjSizeTxt = "Object size "
        ' GridContent is read with column 0 and a last argument of False, which is the flag
        ' SchematicSelDraw fills from bIsTheory, so these are values for a real system. Row 11
        ' gives object size, row 12 image size, and row 24 depth of field.
        szObjSizeVal = GridContent(11, 0, lSystem, tSystem, False)
        szImgSizeTxt = "Image size "
        szImgSizeVal = GridContent(12, 0, lSystem, tSystem, False)
        '---------------------------------------------------------

        szDOFTxt = "Depth of Field"
        ' A zero from ReqsGetResOptDoFFn means the lens's own sFNosInfin is used. Any other value
        ' is passed to DoFFnValue to get the F-number. For example, an F-number of 5.6 gives the
        ' caption text "[F/5.6".
        If ReqsGetResOptDoFFn() = 0 Then
            sFNo = mtSystems(lSystem).tLens.sFNosInfin
        Else
            sFNo = DoFFnValue(ReqsGetResOptDoFFn())
        End If
        szDOFTxt = szDOFTxt & " [F/" & Format(sFNo, "0.#")
        ' The circle-of-confusion value is multiplied by 1000 and labelled um, so 0.0055 becomes
        ' "5.5um". The caption calls this the pixel size.
        szDOFTxt = szDOFTxt & " & pixel size of " & Format(1000 * ReqsGetSpecCircOfConf(), "0.0um") & "]"
        ' The second and third DoF caption lines are always returned empty.
        szDOFTxt2 = ""
        szDOFTxt3 = ""
        szDOFVal = GridContent(24, 0, lSystem, tSystem, False)
    End Sub

    ''' <summary>
    ''' Draws the whole schematic in two stages. First come the lens graphics and the fixed
    ''' dimension lines. Then the text is placed at fixed pixel positions around X_MID: object
    ''' values on the left, image values on the right, the title at the top and totals along the
    ''' bottom.
    ''' </summary>
    Public Sub SchematicSelDraw(ByRef lSystem As Integer, objGraphicsSch As Graphics, objFont As Font, objFontHead As Font, objBrush As Brush)
        '=====================================================================
        Dim objFormat As New StringFormat()
        Dim sBFL As Long
        Dim tSystem As SystemData
        Dim bIsTheory As Boolean
        Dim szImgVal As String
        Dim szSystem As String
        Dim szObjVal As String
        Dim szTrackVal As String
        Dim rect1 As Rectangle
        Dim nWidth As Integer
        Dim nHeight As Integer
        Dim lXOffset As Long
        Dim objBrushCol As Brush

        nHeight = 12
        nWidth = 200
        rect1 = New Rectangle(0, 0, nWidth, nHeight)
        objFormat.Alignment = StringAlignment.Center

        ' An index below 1 draws the theoretical solution. bIsTheory is passed on to GridContent,
        ' so the flange and DoF text then describe the theory record and not an entry in
        ' mtSystems.
        If lSystem < 1 Then
            tSystem = mtSysTheory
            szSystem = "Theoretical Solution"
            bIsTheory = True
        Else
            tSystem = mtSystems(lSystem)
            szSystem = tSystem.tLens.szName
            bIsTheory = False
            If mtSystems(lSystem).bIsLensReversed Then
                szSystem &= " [Retro]"
            End If
        End If
        szObjVal = ""
        szImgVal = ""
        szTrackVal = ""

        ' sBFL starts at 99 and is handed to DrawLensOnSchematic before SchematicSelDraw_AllLines
        ' reads it as the width of the lens cross-section.
        sBFL = 99
        lXOffset = 0

        objGraphicsSch.SmoothingMode = SmoothingMode.AntiAlias
        ' Only a real system gets lens graphics. The theoretical case draws the dimension lines
        ' alone.
        If (lSystem > 0) Then
            '=Left Hand Side====================================================================
            DrawLensOnSchematic(lSystem, sBFL, lXOffset, X_MID, Y_MID, 150, objGraphicsSch, objBrush, objFont)

            SchematicSelDraw_AllLines(objGraphicsSch, tSystem, sBFL)

            '=Right Hand Side====================================================================
            DrawLensOnSchematic(lSystem, sBFL, lXOffset, X_MID, Y_MID, 150, objGraphicsSch, objBrush, objFont)
        Else
            SchematicSelDraw_AllLines(objGraphicsSch, tSystem, sBFL)
        End If

        '----Display the screen line items---------------------------------------------------
        With frmMain

            'Line 1 - Title================================================================
            szObjVal = CStr(Format(CnvHalfHeightToDispSize(tSystem.tRes.sObjDia), "0.0mm"))
            ' Far alignment makes x=82 the right edge of the object text. The image text at x=625
            ' uses Near, so 625 is its left edge. The two blocks sit just inside the object and
            ' image height reference lines at x=51 and x=659.
            SystemConfigDrgs.MX_DrawText("Object", objGraphicsSch, objFont, objBrush, 82, 160, StringAlignment.Far)
            SystemConfigDrgs.MX_DrawText(szObjVal, objGraphicsSch, objFont, objBrush, 82, 175, StringAlignment.Far)
            szImgVal = CStr(Format(CnvHalfHeightToDispSize(tSystem.tRes.sImgDia), "0.0mm"))
            SystemConfigDrgs.MX_DrawText("Image", objGraphicsSch, objFont, objBrush, 625, 160, StringAlignment.Near)
            SystemConfigDrgs.MX_DrawText(szImgVal, objGraphicsSch, objFont, objBrush, 625, 175, StringAlignment.Near)

            SystemConfigDrgs.MX_DrawText(szSystem, objGraphicsSch, objFontHead, objBrush, X_MID, 30, StringAlignment.Center)
            ' Lens family 5 shows a fixed message in place of the computed track length sTrack.
            If tSystem.tLens.n_LensFamily = 5 Then
                szTrackVal = "Total Working Distance - Configuration Dependent [Optems]!"
            Else
                szTrackVal = "Total Working Distance: " & Format(tSystem.tRes.sTrack, "0.0mm")
            End If
            SystemConfigDrgs.MX_DrawText(szTrackVal, objGraphicsSch, objFont, objBrush, X_MID, 247, StringAlignment.Center)
            szTrackVal = "[System Schematic - not to scale]"
            SystemConfigDrgs.MX_DrawText(szTrackVal, objGraphicsSch, objFont, objBrush, X_MID, 265, StringAlignment.Center)

            '=Line 2 - Free WD======================================================================
            ' - this is just distance in the direction of light coming out of exit prism (lens end)
            ' to the object location.
            szTrackVal = "    Free Working Distance: " & Format(tSystem.tRes.sFreeWDmPrism, "0.0mm")
            ' Left-aligned at x=102, just right of the object-side vertical at x=101, above the
            ' top dimension line at y=90.
            SystemConfigDrgs.MX_DrawText(szTrackVal, objGraphicsSch, objFont, objBrush, 102, 75, StringAlignment.Near)

            '=Line 3 - FFD============================================================
            szTrackVal = GridContent(19, 0, lSystem, tSystem, bIsTheory)
            szTrackVal = "Flange Focal Distance: " & szTrackVal
            ' The four trailing spaces push the right-aligned text further left of x=598, keeping
            ' it clear of the image-side vertical at x=609.
            szTrackVal = szTrackVal & "    "
            SystemConfigDrgs.MX_DrawText(szTrackVal, objGraphicsSch, objFont, objBrush, 598, 75, StringAlignment.Far)

            '=Line 4 - DOF=================================================================
            'Set Text
            szTrackVal = "Depth of Field: " & GridContent(24, 0, lSystem, tSystem, bIsTheory)
            ' Centred at x=102, above the depth-of-field bracket drawn from x=74 to x=128, whose
            ' midpoint is 101.
            SystemConfigDrgs.MX_DrawText(szTrackVal, objGraphicsSch, objFont, objBrush, 102, 10, StringAlignment.Center)
            szTrackVal = "(Pixel size: " & Format(1000 * ReqsGetSpecCircOfConf(), "0.0um") & ")"
            SystemConfigDrgs.MX_DrawText(szTrackVal, objGraphicsSch, objFont, objBrush, 102, 25, StringAlignment.Center)

            ' A lens outside its nominal magnification range gets the red warning at y=45. Inside
            ' the range, the positive message appears only when ReqsGetResOptMagScale() is above
            ' 1. Otherwise nothing is drawn at that position.
            If Not IsLensInNominalMagRange(tSystem.tLens, tSystem.tLens.n_LensFamily, tSystem.tRes.sMag, tSystem.bIsLensReversed) Then
                'Out of desired magnification range
                objBrushCol = Brushes.Red
                SystemConfigDrgs.MX_DrawText(MagnificationTextWarn(), objGraphicsSch, objFont, objBrushCol, X_MID, 45, StringAlignment.Center)
            ElseIf ReqsGetResOptMagScale() > 1 Then
                'In desired magnification range

                szTrackVal = "This lens is operating inside the optimised magnification range"
                SystemConfigDrgs.MX_DrawText(szTrackVal, objGraphicsSch, objFont, objBrush, X_MID, 45, _
                    StringAlignment.Center)
            End If
        End With
        objFormat.Dispose()
    End Sub

    ''' <summary>
    ''' All coordinates are fixed pixels. The object plane is at x=101 and the image plane at x=609.
    ''' Object and image extremes are at y=100 and y=248, and the optical axis is at Y_MID. Only the
    ''' cross-section gap on the top line depends on the system data.
    ''' </summary>
    Private Sub SchematicSelDraw_AllLines(ByVal objGraphicsSch As Graphics, tSystem As SystemData, _
                                          lWidth As Long)
        Dim objPen As Pen

        Dim colour_prism_fixture_block As Color = Color.FromArgb(50, 50, 50)
        Dim colour_cam_ring As Color = Color.FromArgb(255, 100, 100, 100)
        Dim lWidthMidSect As Long
        Dim sDist As Single 'Prism to Objective Lens
        Dim sLenn As Single 'Lens length
        Dim lWidthSect As Single
        Dim lX1 As Long
        Dim lX2 As Long
        Dim PEN_WIDTH_FINE As Integer = 1
        Dim PEN_WIDTH_MED As Integer = 2

        ' lWidthMidSect scales the cross-section width by s_Back/sLenn. For example, a width of
        ' 99, s_Back of 20 and sLenn of 60 give 99*20/60 = 33. A zero sLenn leaves it at 0 and
        ' avoids a division by zero.
        sDist = tSystem.tLens.s_Back
        sLenn = tSystem.tLens.sLenn
        lWidthSect = lWidth
        ' lX1 and lX2 are the cross-section edges centred on X_MID. CLng rounds to the nearest
        ' whole number, with halves going to even, so a width of 99 puts each edge 49.5 px out
        ' before rounding.
        lX1 = CLng(X_MID - lWidth / 2)

        lX2 = CLng(X_MID + lWidth / 2)
        lWidthMidSect = 0
        If sLenn <> 0 Then
            lWidthMidSect = CLng(lWidthSect * sDist / sLenn)
        End If
        ' Only the Pen object is shared with the helpers. Each helper sets colour, width, caps and
        ' dash style before drawing, so the red width-3 pen settings made here never appear on the
        ' canvas.
        objPen = New Pen(Color.Red, 3)
        objPen.EndCap = LineCap.SquareAnchor : objPen.StartCap = LineCap.ArrowAnchor
        ' The top dimension line at y=90 runs from the object plane to the left cross-section edge
        ' lX1. A separate arrow head is then drawn at the object end.
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 101, 90, _
            CInt(lX1), 90, LineCap.ArrowAnchor, LineCap.SquareAnchor, Drawing.Drawing2D.DashStyle.Solid, colour_cam_ring, PEN_WIDTH_FINE)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 101, 90, ARROW_DIRN.LEFT, colour_cam_ring, 5)
        '1st pt: 101,90
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, _
            CInt(lX2 - lWidthMidSect), 90, 609, 90, LineCap.SquareAnchor, LineCap.ArrowAnchor, _
            Drawing.Drawing2D.DashStyle.Solid, colour_cam_ring, PEN_WIDTH_FINE)
        ' The right segment starts at lX2 - lWidthMidSect and runs to the image plane at x=609.
        ' Because of this the gap in the top line shrinks as s_Back grows relative to sLenn, and
        ' vanishes when lWidthMidSect is 0.
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 609, 90, ARROW_DIRN.RIGHT, colour_cam_ring, 5)

        ' The bottom line at y=263 spans the object plane to the image plane with arrows at both
        ' ends. It sits just above the "Total Working Distance" caption drawn at y=247.
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 101, 263, 609, 263, LineCap.ArrowAnchor, LineCap.ArrowAnchor, _
                                 Drawing.Drawing2D.DashStyle.Solid, colour_cam_ring, PEN_WIDTH_FINE)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 101, 263, ARROW_DIRN.LEFT, colour_cam_ring, 5)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 609, 263, ARROW_DIRN.RIGHT, colour_cam_ring, 5)

        '---------------------------------------------
        'Line1 - (Centre line from prism to lens)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 101, Y_MID, _
            609, Y_MID, LineCap.NoAnchor, LineCap.NoAnchor, _
            Drawing.Drawing2D.DashStyle.Dot, colour_cam_ring, PEN_WIDTH_FINE)
        '==Line 1A
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 47, 100, 101, 100, _
            LineCap.NoAnchor, LineCap.NoAnchor, _
            Drawing.Drawing2D.DashStyle.Dot, colour_cam_ring, PEN_WIDTH_FINE)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 47, 248, 101, 248, _
            LineCap.NoAnchor, LineCap.NoAnchor, _
            Drawing.Drawing2D.DashStyle.Dot, colour_cam_ring, PEN_WIDTH_FINE)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 663, 100, 609, 100, _
            LineCap.NoAnchor, LineCap.NoAnchor, _
            Drawing.Drawing2D.DashStyle.Dot, colour_cam_ring, PEN_WIDTH_FINE)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 663, 248, 609, 248, _
            LineCap.NoAnchor, LineCap.NoAnchor, _
            Drawing.Drawing2D.DashStyle.Dot, colour_cam_ring, PEN_WIDTH_FINE)

        '----------------------------------------------------------------------------------
        '----------------------------------------------------------------------------------
        ' Cam ring drawing lines;
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 101, 100, 310, Y_MID, _
            LineCap.NoAnchor, LineCap.NoAnchor, _
            Drawing.Drawing2D.DashStyle.Solid, colour_prism_fixture_block, PEN_WIDTH_MED)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 101, 248, 310, Y_MID, _
            LineCap.NoAnchor, LineCap.NoAnchor, _
            Drawing.Drawing2D.DashStyle.Solid, colour_prism_fixture_block, PEN_WIDTH_MED)

        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 400, Y_MID, 609, 100, _
            LineCap.NoAnchor, LineCap.NoAnchor, _
            Drawing.Drawing2D.DashStyle.Solid, colour_prism_fixture_block, PEN_WIDTH_MED)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 400, Y_MID, 609, 248, _
            LineCap.NoAnchor, LineCap.NoAnchor, _
            Drawing.Drawing2D.DashStyle.Solid, colour_prism_fixture_block, PEN_WIDTH_MED)

        '==================================================================================
        ' Draw Object Height Ref line
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 51, 248, 51, 100, LineCap.ArrowAnchor, LineCap.ArrowAnchor, _
                                 Drawing.Drawing2D.DashStyle.Solid, colour_cam_ring, PEN_WIDTH_FINE)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 51, 100, ARROW_DIRN.UP, colour_cam_ring, 5)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 51, 248, ARROW_DIRN.DOWN, colour_cam_ring, 5)
        ' A white, wider segment from y=137 to y=211 is drawn over the fine reference line. It
        ' blanks the line's middle and leaves only the arrowed ends visible.
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 51, 211, 51, 137, LineCap.ArrowAnchor, LineCap.ArrowAnchor, _
                                 Drawing.Drawing2D.DashStyle.Solid, Color.White, PEN_WIDTH_MED)

        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 101, 267, 101, 55, LineCap.NoAnchor, LineCap.NoAnchor, _
                                 Drawing.Drawing2D.DashStyle.Dot, colour_cam_ring, PEN_WIDTH_FINE)
        ' The object plane is drawn heavier than the reference lines: medium width in the fixture
        ' colour, with arrow heads of width 7 where the other dimension arrows use width 5.
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 101, 248, 101, 100, LineCap.ArrowAnchor, LineCap.ArrowAnchor, _
                                 Drawing.Drawing2D.DashStyle.Solid, colour_prism_fixture_block, PEN_WIDTH_MED)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 101, 100, ARROW_DIRN.UP, colour_prism_fixture_block, 7)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 101, 248, ARROW_DIRN.DOWN, colour_prism_fixture_block, 7)

        ' The dotted guide at the image plane runs from y=267 up to y=86, past both the top and
        ' bottom dimension lines.
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 609, 267, 609, 86, LineCap.NoAnchor, LineCap.NoAnchor, _
                                 Drawing.Drawing2D.DashStyle.Dot, colour_cam_ring, PEN_WIDTH_FINE)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 609, 248, 609, 100, LineCap.ArrowAnchor, LineCap.ArrowAnchor, _
                                 Drawing.Drawing2D.DashStyle.Solid, colour_prism_fixture_block, PEN_WIDTH_MED)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 609, 100, ARROW_DIRN.UP, colour_prism_fixture_block, 7)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 609, 248, ARROW_DIRN.DOWN, colour_prism_fixture_block, 7)

        '----------------------------------------------------------------------------------
        '----------------------------------------------------------------------------------
        ' Draw Image Height Ref line
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 659, 248, 659, 100, LineCap.ArrowAnchor, LineCap.ArrowAnchor, _
                                 Drawing.Drawing2D.DashStyle.Solid, colour_cam_ring, PEN_WIDTH_FINE)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 659, 211, 659, 137, LineCap.NoAnchor, LineCap.NoAnchor, _
                                 Drawing.Drawing2D.DashStyle.Solid, Color.White, PEN_WIDTH_MED)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 659, 100, ARROW_DIRN.UP, colour_cam_ring, 5)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 659, 248, ARROW_DIRN.DOWN, colour_cam_ring, 5)

        '----------------------------------------------------------------------------------
        '----------------------------------------------------------------------------------
        ' Draw Depth of Field
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 74, 55, 128, 55, LineCap.ArrowAnchor, LineCap.ArrowAnchor, _
                                 Drawing.Drawing2D.DashStyle.Dot, colour_cam_ring, PEN_WIDTH_FINE)
        ' The depth-of-field bracket spans x=74 to x=128, which is 54 px centred on the object
        ' plane. The ticks run from y=42 to y=68.
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 74, 55, ARROW_DIRN.LEFT, colour_cam_ring, 5)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 128, 55, ARROW_DIRN.RIGHT, colour_cam_ring, 5)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 74, 68, 74, 42, LineCap.NoAnchor, LineCap.NoAnchor, _
                                 Drawing.Drawing2D.DashStyle.Solid, colour_cam_ring, PEN_WIDTH_FINE)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 128, 68, 128, 42, LineCap.NoAnchor, LineCap.NoAnchor, _
                                 Drawing.Drawing2D.DashStyle.Solid, colour_cam_ring, PEN_WIDTH_FINE)

        ' The pen is created and disposed in this routine. The helpers only change its properties.
        objPen.Dispose()
    End Sub
    '=======================================================================
    Private Sub SchematicSelDraw_ArrowHead(objGraphics As Graphics, objPen As Pen, nX1 As Integer, nY1 As Integer, _
                                           dirn As ARROW_DIRN, colour As Color, nWidth As Integer)
        Dim nX2 As Integer
        Dim nY2 As Integer
        '-------------------------------------------------------------------------------
        'Add extra to ensure that the 'data end' of the line
        'retains the same location - the tip of the arrow head
        '-------------------------------------------------------------------------------
        nX2 = nX1 : nY2 = nY1
        ' The tip stays at (nX1, nY1), and a stub of nWidth + 2 px runs back from it, opposite the
        ' named direction, carrying the arrow cap at the tip. For example, width 5 LEFT at (101, 90)
        ' draws from (101, 90) to (108, 90). A direction outside these four cases leaves a
        ' zero-length line.
        Select Case dirn
            Case ARROW_DIRN.UP : nY2 += nWidth + 2
            Case ARROW_DIRN.DOWN : nY2 -= nWidth + 2

            Case ARROW_DIRN.RIGHT : nX2 -= nWidth + 2
            Case ARROW_DIRN.LEFT : nX2 += nWidth + 2
        End Select
        objGraphics.SmoothingMode = SmoothingMode.AntiAlias
        objPen.Color = colour
        ' The arrow cap goes on the start point, so the arrowhead lands on the tip (nX1, nY1).
        ' GDI+ scales arrow anchor caps with pen width, so nWidth sets the arrowhead size. These
        ' pen settings remain after return.
        objPen.StartCap = LineCap.ArrowAnchor : objPen.EndCap = LineCap.NoAnchor
        objPen.DashStyle = Drawing.Drawing2D.DashStyle.Solid : objPen.Width = nWidth
        objGraphics.DrawLine(objPen, nX1, nY1, nX2, nY2)
    End Sub
    '=======================================================================
    ' Draw Line

    Private Sub SchematicSelDraw_OneLine(objGraphics As Graphics, objPen As Pen, _
                                         nX1 As Integer, nY1 As Integer, nX2 As Integer, nY2 As Integer, _
                                         lineCapStart As LineCap, lineCapEnd As LineCap, _
                                         dash As Drawing.Drawing2D.DashStyle, colour As Color, nWidth As Integer)
        If dash = Drawing.Drawing2D.DashStyle.Solid Then
            objPen.DashStyle = Drawing.Drawing2D.DashStyle.Solid
            objGraphics.SmoothingMode = SmoothingMode.HighQuality
        Else
            objGraphics.SmoothingMode = SmoothingMode.Default
            objPen.DashStyle = Drawing.Drawing2D.DashStyle.Dash
        End If
        objPen.Color = colour : objPen.Width = nWidth
        objPen.StartCap = lineCapStart : objPen.EndCap = lineCapEnd
        objPen.DashStyle = dash
        objGraphics.DrawLine(objPen, nX1, nY1, nX2, nY2)
    End Sub
    '====================================================================================
    '====================================================================================
    Public Function MagnificationTextWarn() As String
        MagnificationTextWarn = "WARNING: This lens is operating outside the optimised magnification range"
    End Function

    Public Function MagnificationTextWarnAll() As String
        ' The company name is fetched from CustCompanyName() each time the text is built.
        MagnificationTextWarnAll = "Please note that some solutions may be outside the optimized magnification range. If in doubt please contact " & _
            CustCompanyName() & " to discuss your application."
    End Function

    ''' <summary>
    ''' Draws the text in a 20 px high box as wide as the picture's client area. For Far alignment
    ''' lX is the box's right edge, for Center its middle and for Near its left edge. For example, a
    ''' client width of 400 with lX 300 and Center gives a box starting at x=100.
    ''' </summary>
    Public Sub SuperimposeText(pct As PictureBox, objGraphicsSch As Graphics, objFont As Font, objBrush As Brush, _
                        szText As String, _
                        lX As Integer, lY As Integer, lAlignment As StringAlignment)
        '=================================================================
        Dim nWidth As Integer
        Dim nHeight As Integer
        Dim rect1 As Rectangle
        Dim objFormat As New StringFormat()
        nHeight = 20
        nWidth = pct.ClientSize.Width
        Select Case lAlignment
            Case StringAlignment.Far : rect1 = New Rectangle(lX - nWidth, lY, nWidth, nHeight)
            Case StringAlignment.Center : rect1 = New Rectangle(CInt((lX - nWidth / 2)), lY, nWidth, nHeight)
            Case StringAlignment.Near : rect1 = New Rectangle(lX, lY, nWidth, nHeight)
        End Select
        objFormat.Alignment = lAlignment
        objGraphicsSch.DrawString(szText, objFont, objBrush, rect1, objFormat)
        objFormat.Dispose()
    End Sub

    Private Sub SchematicSelDrawText(ByRef picTrg As PictureBox, _
                                    ByRef lblSrc As Label, ByRef sztext As String)
        With lblSrc
            .Text = "****"
            .Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Draws the assembled system on screen, taking the current scroll position into account. An
    ''' index of 0 or less exits before any assignment, so the function returns 0.
    ''' </summary>
    Public Function SystemSelSysDraw(ByRef lSystem As Integer, objGraphicsPartsDrg As Graphics, objBrush As Brush, objFont As Font, ByRef picDrawing As PictureBox, lXScrollOffset As Integer, lYScrollHeight As Integer) As Integer
        'This sub draws the microscope system
        '-----------------------------------------------------------------
        Dim lYMid As Integer
        Dim lXOffset As Integer
        Dim nScale As Integer
        Dim eFocusType As CyneTiaFocusType
        Dim nItem As Short
        Dim eLensFam As CyneTiaLensType
        Dim szPartNos As String
        Dim szName As String
        Dim lS As Integer
        Dim rectClient As Rectangle

        If lSystem <= 0 Then Exit Function
        lS = lSystem
        eFocusType = mtSystems(lS).nSys2FocusType
        eLensFam = mtSystems(lS).tLens.n_LensFamily

        szPartNos = mtSystems(lS).tLens.szPartNos
        szName = mtSystems(lS).tLens.szName

        ' nScale starts at 20 and is passed ByRef as the lXCuml argument of the chosen sequence.
        ' The value returned at the end is therefore whatever is left in it after drawing, not
        ' necessarily 20.
        nScale = 20
        rectClient = picDrawing.ClientRectangle
        ' The vertical centre is shifted by half the scroll height. For example, a client height
        ' of 300 and lYScrollHeight of 100 give 150 - 50 = 100.
        lYMid = CInt(rectClient.Height / 2 - lYScrollHeight / 2)
        ' TOTAL SYSTEM
        nItem = 1
        ' Each horizontal scroll step moves the drawing 10 px left, so an offset of 3 gives
        ' lXOffset = -30.
        lXOffset = -10 * lXScrollOffset
        ' The tests are checked in order and the first match wins: the standard order first, then
        ' the HRM focus clamp combination, then the HR focus unit. Anything else falls through to
        ' the M72 sequence.
        If IsStandardOrder_MV52imf(eLensFam, eFocusType, szPartNos) Then
            DrawSystemStandard(lSystem, nItem, nScale, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        ElseIf IsdFineHRM_FocusClampCombo54(eFocusType, szPartNos) Then
            DrawSystemFocusClampHRM54(lSystem, nItem, nScale, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        ElseIf IsdFineHR_FocusUnitCombo54(eFocusType, szPartNos) Then
            DrawSystemFocusUnitHR54(lSystem, nItem, nScale, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        Else
            'NOTE;
            'Omni is fitted with 0.7 camera port or finite tube lens but NOT the infinity lens
            DrawSystemM72(lSystem, nItem, nScale, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        End If

        SystemSelSysDraw = nScale
    End Function

    ''' <summary>
    ''' Uses the same selection as SystemSelSysDraw for a printed page. It has no scroll offset, the
    ''' vertical centre is half of lPicHeight (500 gives 250), and it returns nothing.
    ''' </summary>
    Public Sub SystemSelSysDrawForPrint(ByRef lSystem As Integer, lPicHeight As Integer, objGraphicsPartsDrg As Graphics, objBrush As Brush, objFont As Font)
        'This sub draws the microscope system in a selected system format
        '-----------------------------------------------------------------
        Dim lYMid As Integer
        Dim lXOffset As Integer
        Dim nScale As Integer
        Dim nFocusType As Short
        Dim nItem As Short
        Dim eLensFam As Short
        Dim szPartNos As String
        Dim lS As Integer

        If lSystem <= 0 Then Exit Sub
        lS = lSystem
        eLensFam = mtSystems(lS).tLens.n_LensFamily
        nFocusType = mtSystems(lS).nSys2FocusType

        szPartNos = mtSystems(lS).tLens.szPartNos

        nScale = 20
        lYMid = CInt(lPicHeight / 2)
        nItem = 1
        lXOffset = 0
        If IsStandardOrder_MV52imf(eLensFam, nFocusType, szPartNos) Then
            DrawSystemStandard(lSystem, nItem, nScale, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        ElseIf IsdFineHRM_FocusClampCombo54(nFocusType, szPartNos) Then
            DrawSystemFocusClampHRM54(lSystem, nItem, nScale, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        ElseIf IsdFineHR_FocusUnitCombo54(nFocusType, szPartNos) Then
            DrawSystemFocusUnitHR54(lSystem, nItem, nScale, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        Else
            DrawSystemM72(lSystem, nItem, nScale, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        End If
    End Sub
    '===================================================================
    '===================================================================
#Region "Standard"
    ''' <summary>
    ''' Draws the prism module, lens and retro ring first. The counter ring follows, and the
    ''' extension tubes come before the focuser. The camera is always drawn last.
    ''' </summary>
    Private Sub DrawSystemStandard(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, objGraphicsPartsDrg As Graphics, objBrush As Brush, objFont As Font)
        DrawPrismModule(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawLens(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawRetroRing(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawLensAdapter(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawCounterRing(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawExtTubesV2(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawFocuser(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawCameraAdapterAdapter(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawCameraAdapter_MV52imf(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawCamera_MV54(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
    End Sub
#End Region
#Region "Omni"
    ''' <summary>
    ''' Uses the same opening parts as the standard sequence but has no counter ring. The extension
    ''' tubes are drawn after both camera adapter routines instead of before the focuser.
    ''' </summary>
    Private Sub DrawSystemM72(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, objGraphicsPartsDrg As Graphics, objBrush As Brush, objFont As Font)
        DrawPrismModule(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawLens(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawRetroRing(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawLensAdapter(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawFocuser(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawCameraAdapterAdapter(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawCameraAdapter_MV52imf(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawExtTubesV2(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawCamera_MV54(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
    End Sub
#End Region
#Region "HRM focus clamp rail"
#Region "HRM focus clamp with ext tube + cam mount"
    '===================================================================
    Private Sub DrawSystemFocusClampHRM54(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, objGraphicsPartsDrg As Graphics, objBrush As Brush, objFont As Font)
        ' This sequence starts at the lens. It has no prism module, retro ring or counter ring.
        DrawLens(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawLensAdapter(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawFocuser(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        ' NOTE - SYSTEM CAN BE A 'BORROWED COMBO' FROM HRM SYSTEM OR,
        ' A 'DEDICATED' FOCUS UNIT CONFIGURED HRM SYSTEM
        Dim bIsCA_CamM72M90M95 As Boolean
        Dim eCamAdapt As CyneTiaCameraAdapt
        ' The camera adapter stored for the system decides how the extension tube is drawn.
        eCamAdapt = CType(mtSystems(lSystem).nSys1CameraAdapt, CyneTiaCameraAdapt)

        ' When IsCA_M72M90M95 is false, DrawExtTubesV2 is drawn once, before the camera adapters.
        ' When it is true, the tube subset "2408-006-103-00" is drawn twice: with True before the
        ' camera adapters and with False after them.
        bIsCA_CamM72M90M95 = IsCA_M72M90M95(eCamAdapt)
        ' If M72-M90-M95 then, NO CA2 tube required
        If Not (bIsCA_CamM72M90M95) Then
            DrawExtTubesV2(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        Else
            ' Draw tube with the clamping ring
            DrawExtTubesSubsetHRM54(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, "2408-006-103-00", True)
        End If
        DrawCameraAdapterAdapter(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        DrawCameraAdapter_MV52imf(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)

        ' Draw tube with the adoptor ring
        If (bIsCA_CamM72M90M95) Then
            ' This is the second pass of the tube subset, drawn with False after the camera
            ' adapters. It is drawn only in the M72/M90/M95 case.
            DrawExtTubesSubsetHRM54(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, "2408-006-103-00", False)
        End If

        ' As in every sequence here, the camera is the final part drawn.
        DrawCamera_MV54(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
    End Sub
#End Region

#End Region
End Module
