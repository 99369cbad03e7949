' Draws a field-of-view diagram that sets a sensor rectangle against a circular usable field,
' either into a new bitmap shown in a PictureBox or, one panel per branch, onto a print page. Both
' paths end in Plot01Draw, which sizes the plot area, lets Plot03SetupScales write the scale
' limits and mtDrawScales, and only then builds shapes through cnvX and cnvY, fills areas and
' writes captions. Module fields hold the on-screen coax toggle, zoom type and user zoom fraction.
' PlotHitCheckButtons changes the first two from clicks, while vigUsrZoomMagFacOptimiz picks the
' fraction at which the size ratio reaches 1.005.
Partial Module SystemMivanexVignet
    ''' <summary>
    ''' Pixel scale and offset read by cnvX, cnvY, invCnvX and invCnvY. Both drawing paths pass this
    ''' field ByRef into Plot01Draw, so Plot03SetupScales rewrites it on every draw before any shape
    ''' is converted.
    ''' </summary>
    Private mtDrawScales As DrawScales
    ''' <summary>
    ''' Set to the inner plot rectangle on every draw, so that PlotHitCheckButtons can ignore clicks
    ''' that land on the diagram itself.
    ''' </summary>
    Private mRectSubWinHitChk As Rectangle
    Const CNV_TO_INCH As Double = 100
    ''' <summary>
    ''' The printout advances the caller's sY by FOV_GAP_Y before a panel and by FOV_HGT after it,
    ''' 220 units in all; FOV_WDTH and FOV_HGT are the panel size.
    ''' </summary>
    Const FOV_GAP_Y As Double = 10
    Const FOV_GAP_X As Double = 10
    Const FOV_HGT As Double = 210
    Const FOV_WDTH As Double = 200
    Const FOV_MARG As Double = 100
    ''' <summary>
    ''' Lower end of the user zoom fraction; the property setter accepts only values from this up to
    ''' 1.0.
    ''' </summary>
    Public Const VIG_USR_ZOOM_MAG_FAC_LO As Single = 0.0F

    ''' <summary>
    ''' Each button takes the numeric value of a PlotOptions member (coax 0, fixed 1, 7:1 is 2,
    ''' 12.5:1 is 3), so one index selects both a button rectangle and the button's meaning in
    ''' PlotHitCheckButtons.
    ''' </summary>
    Private Enum PlotButtons
        PB_COAX = PlotOptions.PO_X_MIN
        PB_MAG_FIX = PlotOptions.PO_X_MAX
        PB_MAG_7 = PlotOptions.PO_Y_MIN
        PB_MAG_12 = PlotOptions.PO_Y_MAX
    End Enum

    ''' <summary>
    ''' Indexes 0 to 3 into msScaleLims (x min, x max, y min, y max) and into
    ''' mrectCoaxZoomTypeButtons.
    ''' </summary>
    Private Enum PlotOptions
        PO_X_MIN
        PO_X_MAX
        PO_Y_MIN
        PO_Y_MAX
    End Enum

    ''' <summary>
    ''' sSFXX and sSFYY are pixels per object unit. The offsets are the pixel left and bottom of the
    ''' plot area, where the minimum x and y limits land.
    ''' </summary>
    Private Structure DrawScales
        Dim sSFXX As Single
        Dim sSFYY As Single
        Dim nOffsetXX As Integer
        Dim nOffsetYY As Integer
    End Structure

    ''' <summary>
    ''' Lens and camera-tube selections returned by the getVigFOVDrgInfo calls and handed on
    ''' unchanged to SystemMivanex.getFOVData.
    ''' </summary>
    Public Structure VignetFOVData_MivanexLensTypesNums
        Dim nTypeLL As SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Dim nItemLL As Integer
        Dim nTypeCT_Br1 As SystemMivanex.MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nItemCT_Br1 As Integer
        Dim nTypeCT_Br2 As SystemMivanex.MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nItemCT_Br2 As Integer
    End Structure

    ''' <summary>
    ''' Placeholder limits of -1 to 1 on both axes, used until Plot03SetupScales sets real ones.
    ''' </summary>
    Private msScaleLims() As Single = {-1.0F, 1.0F, -1.0F, 1.0F}
    Private mbDisplayCoax As Boolean = False
    Private mnDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
    ''' <summary>
    ''' Four button rectangles, indexed by PlotOptions from 0 to 3, used for hit testing.
    ''' </summary>
    Private mrectCoaxZoomTypeButtons(3) As Rectangle
    ''' <summary>
    ''' User zoom position as a fraction from 0 to 1. It feeds the screen FOV data, the caption
    ''' percentage and the height of the zoom bar.
    ''' </summary>
    Private msVigUsrZoomMagFac As Single = VIG_USR_ZOOM_MAG_FAC_LO
    ''' <summary>
    ''' Magnification shown in the screen caption. It is stored as given, with no range check.
    ''' </summary>
    Private msVigUserZoomMagVal As Single = 0.0F

    ''' <summary>
    ''' Returns True only when a click outside the diagram hits one of the four buttons and the coax
    ''' toggle or zoom type has been changed; in every other case it returns False and leaves state
    ''' as it was.
    ''' </summary>
    Public Function PlotHitCheckButtons(ByVal nX As Integer, ByVal nY As Integer) As Boolean
        Dim bHitFound As Boolean = False
        Dim nButtonFound As PlotOptions = PlotOptions.PO_X_MIN

        If mRectSubWinHitChk.Contains(nX, nY) Then
            Return (False)
        End If

        ' The first rectangle in index order that contains the point wins, so overlapping buttons
        ' resolve to the lower index.
        For nScaleLim As PlotOptions = PlotOptions.PO_X_MIN To PlotOptions.PO_Y_MAX
            If mrectCoaxZoomTypeButtons(nScaleLim).Contains(nX, nY) Then
                nButtonFound = nScaleLim
                bHitFound = True
                Exit For
            End If
        Next

        'find which button
        If bHitFound Then
            Select Case nButtonFound
                Case PlotButtons.PB_COAX
                    ' Coax is a toggle, so a second click restores the previous state; the zoom
                    ' buttons instead set a fixed value each.
                    mbDisplayCoax = Not mbDisplayCoax
                Case PlotButtons.PB_MAG_FIX
                    mnDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                Case PlotButtons.PB_MAG_7
                    mnDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                Case PlotButtons.PB_MAG_12
                    mnDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                Case Else
                    Return (False)
            End Select
            Return (True)
        Else
            Return (False)
        End If
    End Function

    ''' <summary>
    ''' Draws one panel when the layout is OCT0_SINGLE and two side by side otherwise, placed
    ''' against the FOV table columns. The ByRef sY is moved below the panels so the caller's next
    ''' output follows them; lSystem is passed on for the configuration lookup.
    ''' </summary>
    Public Sub PlotVignetInPrintout(ByVal objGraphicsFOV As System.Drawing.Graphics, ByVal rectMargin As Rectangle, _
    ByVal rectTableFOVTextPosn() As Rectangle, ByRef sY As Single, ByRef lSystem As Integer)
        Dim nBranchLeft As Integer = 0
        Dim objFont As System.Drawing.Font
        Dim objFontSmall As System.Drawing.Font
        Dim objPen As System.Drawing.Pen
        Dim objBrush As System.Drawing.Brush
        Dim nBraches As Integer
        Dim sYStart As Single
        Dim rectPictInner As Rectangle
        Dim rectPictOuter As Rectangle
        Dim nWidthRect As Integer
        Dim nHgtRect As Integer
        Dim nXRect As Integer
        Dim nYRect As Integer
        Dim nGapRect As Integer = 2

        ' The font, small font and pen are created here and disposed at the end; the brush is the
        ' shared Brushes.Black, so it is not disposed.
        PlotVignetPrepFontsPenBrush(objFont, objFontSmall, objPen, objBrush)

        ' nBraches is the upper bound of the branch loop, so the single layout draws branch 0 only
        ' and other layouts draw branches 0 and 1.
        If SystemMivanexConfiguration.ConfigTypeLayout = _
        SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            nBraches = 0
        Else
            nBraches = 1
        End If
        sY += FOV_GAP_Y
        nXRect = rectMargin.Left + rectMargin.Width / 2
        ' Panel top is the margin top plus the running page position, after the gap has been
        ' added.
        nYRect = CInt(rectMargin.Top + sY)
        nWidthRect = CInt(FOV_WDTH)
        nHgtRect = CInt(FOV_HGT)
        If SystemMivanexConfiguration.ConfigTypeLayout = _
        SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
        Else
            nXRect = CInt(nXRect - (nWidthRect + 7.5))
        End If
        For nBranchActive = nBranchLeft To nBraches
            If SystemMivanexConfiguration.ConfigTypeLayout = _
            SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
                ' In the single layout the panel's left edge lines up with the left of the FOV
                ' text column.
                nXRect = rectTableFOVTextPosn(CInt(SystemMivanexConfiguration.LiveFOVField.FOV)).X
            Else
                If nBranchActive = 0 Then
                    ' Branch 0 is right-aligned to the FOV column: if that column ends at x=500,
                    ' the 200-wide panel starts at 300. Branch 1 starts at the left of the FOV2
                    ' column.
                    nXRect = rectTableFOVTextPosn(CInt(SystemMivanexConfiguration.LiveFOVField.FOV)).Right - nWidthRect
                Else
                    nXRect = rectTableFOVTextPosn(LiveFOVField.FOV2).X
                End If
            End If

            ' The outer frame sits 2 units outside the drawing on every side, so a 200 x 210
            ' drawing at (x, y) has a 204 x 214 frame at (x-2, y-2).
            rectPictOuter = New Rectangle(nXRect - nGapRect, nYRect - nGapRect, _
            nWidthRect + 2 * nGapRect, nHgtRect + 2 * nGapRect)
            rectPictInner = New Rectangle(nXRect, nYRect, nWidthRect, nHgtRect)
            PlotVignetInPrintoutOneConfig(objGraphicsFOV, objFont, _
            objFontSmall, objPen, objBrush, rectPictOuter, rectPictInner, sY, lSystem, nBranchActive)
            nXRect = CInt(nXRect + nWidthRect + 10)
        Next
        sY += FOV_HGT
        objFont.Dispose()
        objFontSmall.Dispose()
        objPen.Dispose()
    End Sub


    ''' <summary>
    ''' Takes the zoom type for the branch from the configuration, and shows coax only for COAX or
    ''' COAX_AND_RINGLIGHT lighting, ignoring the on-screen toggles. bForPrintout is True, so the
    ''' user zoom fraction is treated as 0.
    ''' </summary>
    Public Sub PlotVignetInPrintoutOneConfig(ByVal objGraphicsFOV As System.Drawing.Graphics, _
    ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, _
        ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, ByVal rectPictOuter As Rectangle, _
            ByVal rectPictMid As Rectangle, ByRef sY As Single, ByRef lSystem As Integer, _
            ByVal nBranch As Integer)

        Dim tVigFovDataOps As VignetFOVData_MivanexLensTypesNums
        Dim nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        Dim bDisplayCoax As Boolean

        tVigFovDataOps = SystemMivanexConfiguration.getVigFOVDrgInfo(lSystem)

        nDisplayConfigTypeZoom = SystemMivanexConfiguration.ConfigTypeZoom(nBranch)
        bDisplayCoax = False
        Select Case SystemMivanexConfiguration.ConfigTypeLighting
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX, _
            SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                bDisplayCoax = True
            Case Else
                bDisplayCoax = False
        End Select
        Plot01Draw(objGraphicsFOV, objFont, _
        objFontSmall, objPen, objBrush, _
        True, rectPictOuter, rectPictMid, tVigFovDataOps, _
        nBranch, nDisplayConfigTypeZoom, bDisplayCoax, mtDrawScales)
    End Sub

    Private Sub PrintRect(ByVal objGraphics As System.Drawing.Graphics, ByVal rectBox As Rectangle, _
    ByVal penBorder As System.Drawing.Pen)
        objGraphics.DrawRectangle(penBorder, rectBox)
    End Sub

    ''' <summary>
    ''' Fonts of 8 and 7 points and a 2-wide CadetBlue pen with round joins. The caller owns the
    ''' font, small font and pen and must dispose them; the brush is the shared black stock brush.
    ''' </summary>
    Private Sub PlotVignetPrepFontsPenBrush(ByRef objFont As System.Drawing.Font, ByRef objFontSmall As System.Drawing.Font, _
        ByRef objPen As System.Drawing.Pen, ByRef objBrush As System.Drawing.Brush)
        objBrush = System.Drawing.Brushes.Black
        objFont = New System.Drawing.Font(FontMV.FontForDrg(), 8, FontStyle.Regular)
        objFontSmall = New System.Drawing.Font(FontMV.FontForDrg(), 7, FontStyle.Regular)
        objPen = New System.Drawing.Pen(System.Drawing.Color.CadetBlue, 2)
        objPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        objPen.LineJoin = Drawing2D.LineJoin.Round
    End Sub

    ''' <summary>
    ''' Renders the diagram into a new bitmap the size of the client area, assigns it to the
    ''' PictureBox and also returns it through bitmapFOV. In the setup dialog the coax toggle and
    ''' SystemMivanex data are used; otherwise the system is looked up from nSelectedSys and coax
    ''' stays off. Both cases use the zoom type chosen by the buttons.
    ''' </summary>
    Public Sub PlotVignet(ByVal picDrawing As System.Windows.Forms.PictureBox, ByRef bitmapFOV As Bitmap, _
    ByVal bInSetupDialog As Boolean, Optional ByVal nSelectedSys As Integer = 0)
        Dim objFont As System.Drawing.Font
        Dim objFontSmall As System.Drawing.Font
        Dim objPen As System.Drawing.Pen
        Dim objBrush As System.Drawing.Brush
        Dim rectPictInner As Rectangle
        Dim rectPictMid As Rectangle
        Dim objGraphicsFOV As System.Drawing.Graphics
        Dim nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        Dim bDisplayCoax As Boolean
        Dim rectDrawing As Rectangle = picDrawing.ClientRectangle
        Dim tVigFovDataOps As VignetFOVData_MivanexLensTypesNums
        Dim lSystem As Long
        Dim rectPictOuter As Rectangle


        ' A zero-size client area, as when the window is minimised, would make the Bitmap
        ' constructor throw, so nothing is drawn.
        If (rectDrawing.Width <= 0) Or (rectDrawing.Height <= 0) Then
            Exit Sub
        End If

        PlotVignetPrepFontsPenBrush(objFont, objFontSmall, objPen, objBrush)

        rectPictOuter = Plot02aRectOuter(picDrawing)
        rectPictMid = Plot02bRectMid(picDrawing)

        ' The white clear gives the background for areas that later steps leave unfilled.
        bitmapFOV = New Bitmap(picDrawing.ClientRectangle.Width, picDrawing.ClientRectangle.Height)
        objGraphicsFOV = Graphics.FromImage(bitmapFOV)
        objGraphicsFOV.Clear(Color.White)

        bDisplayCoax = False
        If bInSetupDialog Then
            bDisplayCoax = mbDisplayCoax
            nDisplayConfigTypeZoom = mnDisplayConfigTypeZoom
            tVigFovDataOps = SystemMivanex.getVigFOVDrgInfo()
        Else
            lSystem = Systems.FindSystemForItem(nSelectedSys)
            tVigFovDataOps = SystemMivanexConfiguration.getVigFOVDrgInfo(lSystem)
            nDisplayConfigTypeZoom = mnDisplayConfigTypeZoom
        End If

        Plot01Draw(objGraphicsFOV, objFont, _
        objFontSmall, objPen, objBrush, _
        False, rectPictOuter, rectPictMid, tVigFovDataOps, _
        0, nDisplayConfigTypeZoom, bDisplayCoax, mtDrawScales)

        ' The PictureBox keeps the bitmap; only the Graphics and drawing tools are disposed below.
        picDrawing.Image = bitmapFOV

        objFont.Dispose()
        objFontSmall.Dispose()
        objPen.Dispose()
        objGraphicsFOV.Dispose()
    End Sub

    ''' <summary>
    ''' Fixed order: measure text, size the inner area, set the scales, then build shapes, fill
    ''' areas, draw the key line and write captions. Buttons are drawn on screen only, and a zoom
    ''' bar is added whenever the zoom type is not FIXED.
    ''' </summary>
    Private Sub Plot01Draw(ByVal objGraphicsFOV As System.Drawing.Graphics, _
    ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, _
    ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, _
    ByVal bForPrintout As Boolean, ByRef rectPictOuter As Rectangle, ByRef rectPictMid As Rectangle, _
    ByVal tLensTypesNums As VignetFOVData_MivanexLensTypesNums, _
    ByVal nBranch As Integer, ByVal nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
    ByVal bDisplayCoax As Boolean, ByRef tDrawScales As DrawScales)

        Dim rectPictInner As Rectangle
        Dim rectSensor As Rectangle
        Dim rectFOV As Rectangle
        Dim rectFOVCT As Rectangle
        Dim sSensorHeight As Single
        Dim sSensorWidth As Single
        Dim sFOVToUse As Single
        Dim sFOVCT As Single
        Dim sSensorHeightInObj As Single
        Dim sSensorWidthInObj As Single
        Dim sSensorDiaInObj As Single
        Dim sSensorDiaInObj2 As Single
        Dim sFOVCTHalf As Single
        Dim sSensorHeightInObj2 As Single
        Dim sSensorWidthInObj2 As Single
        Dim sMaxFOV_X As Single
        Dim sMaxFOV_Y As Single
        Dim bFOVCoaxNotRecom As Boolean
        Dim sVigFrac As Single
        Dim fontsize As SizeF
        Dim bTextOverDrg As Boolean
        Dim bFOVIsLargest As Boolean
        Dim sUsrZoomMagFac As Single = 0.0
        Dim sUsrZoomMagPlotted As Single
        Dim stringFormat As StringFormat
        Dim sVigResult As Single = 0.0

        bTextOverDrg = True
        objGraphicsFOV.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        ' The height of the sample text "1000x" sets the text margins kept clear around the
        ' diagram.
        fontsize = objGraphicsFOV.MeasureString("1000x", objFont)
        rectPictInner = Plot02cRectInner(fontsize, rectPictMid, bForPrintout, bTextOverDrg)
        mRectSubWinHitChk = rectPictInner
        ' Must run before Plot04a and Plot04b, because their cnvX and cnvY calls read the limits
        ' and scales written here.
        Plot03SetupScales(tLensTypesNums, nBranch, nDisplayConfigTypeZoom, bForPrintout, bDisplayCoax, _
        sFOVToUse, sFOVCT, sSensorHeightInObj, sSensorWidthInObj, sSensorDiaInObj, bFOVCoaxNotRecom, _
        sMaxFOV_X, sMaxFOV_Y, rectPictInner, tDrawScales)

        rectSensor = Plot04aRectSensorFOV(sSensorHeightInObj, sSensorWidthInObj, sSensorHeightInObj2, sSensorWidthInObj2)
        ' The second argument receives half the FOV diameter, not anything to do with the sensor
        ' diagonal.
        rectFOV = Plot04bRectMAXFOVCircle(sFOVToUse, sSensorDiaInObj2)
        rectFOVCT = Plot04bRectMAXFOVCircle(sFOVCT, sFOVCTHalf)
        bFOVIsLargest = False
        ' True only when the FOV circle is wider than both the sensor diagonal and the sFOVCT
        ' circle: FOV 12, diagonal 10 and sFOVCT 11 give True. Only then is the image-circle
        ' legend added.
        If sFOVToUse > sSensorDiaInObj And sFOVToUse > sFOVCT Then
            bFOVIsLargest = True
        End If

        Plot05aFOVArea(objGraphicsFOV, objPen, bForPrintout, rectPictInner, rectSensor, _
        rectFOV, rectFOVCT, sFOVToUse, sFOVCT, bDisplayCoax, bFOVCoaxNotRecom, sSensorDiaInObj)

        ' The key line is skipped only when coax is shown and coax is not recommended; sVigResult
        ' then stays 0.
        If Not bDisplayCoax Or (bDisplayCoax And (Not bFOVCoaxNotRecom)) Then
            sVigResult = Plot05bFOVKeyDim(objGraphicsFOV, sSensorHeightInObj, _
            sSensorWidthInObj, sSensorDiaInObj, sFOVToUse, sSensorWidthInObj2, sSensorHeightInObj2)
        End If

        'print text in a string format object
        stringFormat = New StringFormat
        ' One StringFormat is shared by the text routines, and each sets the alignment it needs
        ' before drawing.
        Plot06aTextCaption(objGraphicsFOV, objFont, _
            objBrush, bForPrintout, rectPictOuter, rectPictMid, _
            nDisplayConfigTypeZoom, bDisplayCoax, stringFormat, bTextOverDrg)
        Plot06bTextVig(objGraphicsFOV, objFontSmall, _
            objBrush, bForPrintout, rectPictOuter, rectPictMid, rectPictInner, _
            sSensorHeightInObj, sSensorWidthInObj, sSensorDiaInObj, sFOVToUse, _
            bDisplayCoax, bFOVCoaxNotRecom, sVigResult, stringFormat, bTextOverDrg)
        If bFOVIsLargest Then
            Plot06cTextImageCirc(objGraphicsFOV, objFontSmall, _
            bForPrintout, rectPictOuter, rectPictMid, stringFormat, bTextOverDrg)

        End If
        stringFormat.Dispose()

        If bForPrintout Then
        Else
            Plot07CoaxZoomTypeDrawButtons(objGraphicsFOV, objFontSmall, objPen, objBrush, rectPictMid, rectPictInner, _
            nDisplayConfigTypeZoom, bDisplayCoax)
        End If

        ' The bar is drawn after everything else, so it stays on top at the left edge.
        If nDisplayConfigTypeZoom <> SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
            Dim rectMagPrplBar As Rectangle = Plot02dRectZmFacDisp(rectPictOuter)
            objGraphicsFOV.FillRectangle(Brushes.BurlyWood, rectMagPrplBar)
        End If

    End Sub

    ''' <summary>
    ''' Whole control size at the origin; text is centred within this rectangle.
    ''' </summary>
    Private Function Plot02aRectOuter(ByVal picDrawing As System.Windows.Forms.PictureBox) As Rectangle
        With picDrawing
            Dim rectOuter As Rectangle = New Rectangle(0, 0, .Width - 0, .Height - 0)
            Return (rectOuter)
        End With
    End Function

    ''' <summary>
    ''' Inset by 6 on every side, so a 300 x 200 control gives (6, 6, 288, 188).
    ''' </summary>
    Private Function Plot02bRectMid(ByVal picDrawing As System.Windows.Forms.PictureBox) As Rectangle
        With picDrawing
            Dim rectMid As Rectangle = New Rectangle(6, 6, .Width - 2 * 6, .Height - 2 * 6)
            Return (rectMid)
        End With
    End Function

    ''' <summary>
    ''' Keeps a quarter of a text height clear at the top and a text height less 2 at the bottom, or
    ''' twice that when text is not drawn over the diagram. With text height 14 and a mid rectangle
    ''' of (6, 6, 288, 188), the result is (6, 10, 288, 172).
    ''' </summary>
    Private Function Plot02cRectInner(ByVal sizeOfString As SizeF, ByVal rectPictOuter As Rectangle, _
                ByVal bForPrintout As Boolean, ByVal bTextOverDrg As Boolean) As Rectangle

        Dim nHgtTextTop As Integer
        Dim nHgtTextBuff As Integer
        Dim nWdthTextBuffR As Integer

        nHgtTextTop = CInt(sizeOfString.Height * 0.25)
        nWdthTextBuffR = 0
        If bTextOverDrg Then
            nHgtTextBuff = CInt(sizeOfString.Height - 2)
        Else
            If bForPrintout Then
                nHgtTextBuff = CInt(2 * sizeOfString.Height - 2)
            Else
                nHgtTextBuff = CInt(2 * sizeOfString.Height - 2)
            End If
        End If
        Dim rect3 As Rectangle = New Rectangle(rectPictOuter.Left + nWdthTextBuffR, _
        rectPictOuter.Top + nHgtTextTop, rectPictOuter.Width - nWdthTextBuffR, _
        rectPictOuter.Height - nHgtTextBuff - nHgtTextTop)
        Return (rect3)
    End Function

    ''' <summary>
    ''' A bar 3 wide at the outer left edge that rises from the bottom by the user zoom fraction of
    ''' the full height. For an outer height of 200 at top 0 and a fraction of 0.25, the bar runs
    ''' from y=147 to 197.
    ''' </summary>
    Private Function Plot02dRectZmFacDisp(ByVal rectPictOuter As Rectangle) As Rectangle
        Dim nBottom As Integer
        Dim nHgt As Integer
        Dim nTop As Integer
        Dim nWdth As Integer

        nTop = rectPictOuter.Top - 3
        nBottom = rectPictOuter.Top + rectPictOuter.Height - 3
        nHgt = CInt((nBottom - nTop) * vigUsrZoomMagFac)
        nTop = nBottom - nHgt
        nWdth = 0 + 3
        Dim rect3 As Rectangle = New Rectangle(rectPictOuter.Left, nTop, nWdth, nHgt)
        Return (rect3)

    End Function

    ''' <summary>
    ''' Zoom type last chosen with the buttons, or FIXED if none has been chosen.
    ''' </summary>
    Public Function vigUsrZoomType() As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        Return (mnDisplayConfigTypeZoom)
    End Function

    ''' <summary>
    ''' Writes are ignored while the zoom type is FIXED, and values outside 0 to 1 are ignored
    ''' silently. Accepted values are stepped to 1/2000 by Int(2000.5*v)/2000: 0.12345 becomes
    ''' 0.123, and 1.0 stays exactly 1.0, which the caption's [hi] test relies on.
    ''' </summary>
    Public Property vigUsrZoomMagFac() As Single
        Get
            Return (msVigUsrZoomMagFac)
        End Get
        Set(ByVal value As Single)
            If mnDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
                Return
            End If
            If ((value >= VIG_USR_ZOOM_MAG_FAC_LO) And (value <= 1.0)) Then
                value = CSng(Int(2000.5 * value) / 2000)
                msVigUsrZoomMagFac = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as given; only the screen caption reads it.
    ''' </summary>
    Public Property vigUsrZoomMagVal() As Single
        Get
            Return (msVigUserZoomMagVal)
        End Get
        Set(ByVal value As Single)
            msVigUserZoomMagVal = value
        End Set
    End Property

    'interpolate the zoom factor between lo and hi where the vignetting fraction reaches 1.005
    Public Function vigUsrZoomMagFacOptimiz() As Boolean
        Dim tVigFovDataOps As VignetFOVData_MivanexLensTypesNums
        Dim nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        Dim bDisplayCoax As Boolean

        Dim sStepTow As Single
        Dim sStepAway As Single
        Dim sStepMid As Single
        Dim szDbgMsg As String
        Dim szDbgVig As String
        Dim sUsrZoom As Single
        Dim s10 As Single
        Dim s90 As Single
        Dim s50 As Single
        Dim sXX As Single
        Dim sYY As Single
        Dim sZZ As Single

        ' Uses the same data source and coax toggle as the setup-dialog path of PlotVignet, so the
        ' result matches what that view draws.
        tVigFovDataOps = SystemMivanex.getVigFOVDrgInfo()
        bDisplayCoax = mbDisplayCoax
        nDisplayConfigTypeZoom = mnDisplayConfigTypeZoom

        ' Fixed magnification has no zoom range, so it returns False and leaves the fraction
        ' untouched.
        If mnDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
            vigUsrZoomMagFacOptimiz = False
            Exit Function
        End If

        sXX = 0.0
        sUsrZoom = 0.0
        szDbgVig = ""
        szDbgMsg = ""
        sStepAway = 0.0
        sStepTow = 1.0

        ' Ratio of FOV to sensor dimension at the low end (0) and the high end (1) of the zoom
        ' range.
        s10 = vigFracCalc(tVigFovDataOps, nDisplayConfigTypeZoom, bDisplayCoax, 0.0, szDbgVig)
        s90 = vigFracCalc(tVigFovDataOps, nDisplayConfigTypeZoom, bDisplayCoax, 1.0, szDbgVig)

        sStepMid = 0.0
        ' Linear interpolation between the two ends, clamped. If the ratio already reaches 1.005
        ' at the low end, the result is 0; if it falls short even at the high end, the result is
        ' 1. With s10 = 0.8 and s90 = 1.2 the result is (1.005-0.8)/0.4 = 0.5125. This is exact
        ' only where the ratio varies linearly with the fraction.
        If s10 >= 1.005F Then
            sStepMid = 0.0
        Else
            If s90 >= 1.005F Then
                sStepMid = (1.005F - s10) / (s90 - s10)
            Else
                sStepMid = 1.0
            End If
        End If

        s50 = vigFracCalc(tVigFovDataOps, nDisplayConfigTypeZoom, bDisplayCoax, sStepMid, szDbgVig)

        ' Goes through the property setter, so the value is stepped to 1/2000; 0.5125 is kept as
        ' it is.
        vigUsrZoomMagFac = sStepMid

        vigUsrZoomMagFacOptimiz = True
    End Function


    ''' <summary>
    ''' Returns FOV diameter divided by the sensor dimension named by the spec, always for branch 0;
    ''' line-scan specs force the width case. A height spec divides by sensor width, and every case
    ''' other than diag divides by sensor height. Values at or above 1 mean the FOV covers that
    ''' dimension.
    ''' </summary>
    Private Function vigFracCalc(ByVal tLensTypesNums As VignetFOVData_MivanexLensTypesNums, nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
    bDisplayCoax As Boolean, ByVal sVigUsrZoomMagFac As Single, ByRef szDebug As String) As Single

        Dim nBranch As Integer = 0
        Dim eImageAreaDim As ValteLixConsts.SpecObjSizeDim
        Dim sFOVRadialDiaInSpceDim As Single
        Dim sFOVCoax As Single
        Dim sFOVToUse As Single
        Dim sFOVCT As Single
        Dim sSensorHeightInObj As Single
        Dim sSensorWidthInObj As Single
        Dim sSensorDiaInObj As Single
        Dim szDbgMsg As String
        Dim sVigFrac As Single = 0.0

        eImageAreaDim = SystemMivanex.ObjSizeDimTypeGet

        If (Requirements.ReqsGetSpecImgIsLineScan) Then
            eImageAreaDim = ValteLixConsts.SpecObjSizeDim.enSOS_width
        End If

        szDbgMsg = ""


        ' Same query as Plot03SetupScales, but with the supplied zoom fraction instead of the
        ' stored one; the debug text it returns is not used.
        SystemMivanex.getFOVData(tLensTypesNums, nBranch, nDisplayConfigTypeZoom, _
    sSensorHeightInObj, sSensorWidthInObj, sSensorDiaInObj, _
    sFOVRadialDiaInSpceDim, sFOVCoax, sFOVCT, szDbgMsg, sVigUsrZoomMagFac)

        If Not bDisplayCoax Then
            sFOVToUse = sFOVRadialDiaInSpceDim
        Else
            sFOVToUse = sFOVCoax
        End If

        ' With the hard size limit on, the FOV can be no larger than the sFOVCT circle.
        If SystemMivanex.UseMivanexCTImageHardSizeLimit Then
            sFOVToUse = Math.Min(sFOVToUse, sFOVCT)
        Else
            sFOVToUse = sFOVToUse
        End If

        Select Case eImageAreaDim
            Case ValteLixConsts.SpecObjSizeDim.enSOS_diag
                sVigFrac = sFOVToUse / sSensorDiaInObj
            Case ValteLixConsts.SpecObjSizeDim.enSOS_height
                sVigFrac = sFOVToUse / sSensorWidthInObj
            Case Else
                sVigFrac = sFOVToUse / sSensorHeightInObj
        End Select

        vigFracCalc = sVigFrac

    End Function

    ''' <summary>
    ''' Fetches sensor and FOV sizes in object units, picks the coax or radial FOV, applies the hard
    ''' limit, and then sets limits and scales so that the larger of sensor and FOV just fits the
    ''' inner area with equal units per pixel on both axes.
    ''' </summary>
    Private Sub Plot03SetupScales(ByVal tLensTypesNums As VignetFOVData_MivanexLensTypesNums, _
    ByVal nBranch As Integer, ByVal nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
    ByVal bForPrintout As Boolean, ByVal bDisplayCoax As Boolean, _
    ByRef sFOVToUse As Single, ByRef sFOVCT As Single, _
    ByRef sSensorHeightInObj As Single, ByRef sSensorWidthInObj As Single, ByRef sSensorDiaInObj As Single, _
    ByRef bFOVCoaxNotRecom As Boolean, _
    ByRef sMaxFOV_X As Single, ByRef sMaxFOV_Y As Single, _
    ByVal rectPictInner As Rectangle, ByRef tDrawScales As DrawScales)

        Dim sFOVRadialDiaInSpceDim As Single
        Dim sFOVCoax As Single
        Dim sFOVCTInObj As Single
        Dim sUsrZoomMagFac As Single
        Dim szDbgMsg As String
        Dim sScaleX As Single
        Dim sScaleY As Single
        Dim bOpTtest As Boolean
        Dim sMaxFOV_XTest As Single
        Dim sMaxFOV_YTest As Single

        szDbgMsg = ""
        sUsrZoomMagFac = 0.0
        ' The printout always uses a zoom fraction of 0; only the screen view follows the user's
        ' position.
        If Not bForPrintout Then
            sUsrZoomMagFac = vigUsrZoomMagFac
        End If
        SystemMivanex.getFOVData(tLensTypesNums, nBranch, nDisplayConfigTypeZoom, _
        sSensorHeightInObj, sSensorWidthInObj, sSensorDiaInObj, _
        sFOVRadialDiaInSpceDim, sFOVCoax, sFOVCTInObj, szDbgMsg, sUsrZoomMagFac)

        ' Only ever set to True here, so the caller must start the flag at False.
        If szDbgMsg = "NR" Then
            bFOVCoaxNotRecom = True
        End If

        If Not bDisplayCoax Then
            sFOVToUse = sFOVRadialDiaInSpceDim
        Else
            sFOVToUse = sFOVCoax
        End If

        If SystemMivanex.UseMivanexCTImageHardSizeLimit Then
            sFOVToUse = Math.Min(sFOVToUse, sFOVCTInObj)
        Else
            sFOVToUse = sFOVToUse
        End If

        sFOVCT = sFOVCTInObj

        ' Half the larger of sensor width and FOV diameter, so both the rectangle and the circle
        ' fit across.
        sMaxFOV_X = 0.5 * Math.Max(sSensorWidthInObj, sFOVToUse)
        sMaxFOV_Y = 0.5 * Math.Max(sSensorHeightInObj, sFOVToUse)

        sScaleX = sMaxFOV_X / (rectPictInner.Width * 0.5)
        sScaleY = sMaxFOV_Y / (rectPictInner.Height * 0.5)

        ' The axis that needs more units per pixel sets the scale, and the other axis is widened
        ' to match. An inner area of 200 x 100 with half-extents 10 and 8 gives 0.1 against 0.16,
        ' so the limits are x of plus or minus 16 and y of plus or minus 8, and circles stay
        ' round.
        If sScaleX > sScaleY Then
            '-----OPTICAL DATUM y value
            Dim sY As Single
            sY = sMaxFOV_X * rectPictInner.Height / rectPictInner.Width
            PlotScaleLimSetAll(-sMaxFOV_X, sMaxFOV_X, -sY, sY)
        Else
            Dim sX As Single
            sX = sMaxFOV_Y * rectPictInner.Width / rectPictInner.Height
            PlotScaleLimSetAll(-sX, sX, -sMaxFOV_Y, sMaxFOV_Y)
        End If

        ' Object-space minimum x and y map to the bottom-left pixel of the inner area, so y grows
        ' upward.
        tDrawScales.nOffsetXX = rectPictInner.Left
        tDrawScales.nOffsetYY = rectPictInner.Bottom

        ' Pixels per object unit: in the example above, 200/32 = 6.25 on x and 100/16 = 6.25 on y.
        tDrawScales.sSFXX = rectPictInner.Width / (PlotScaleLim(PlotOptions.PO_X_MAX) - PlotScaleLim(PlotOptions.PO_X_MIN))
        tDrawScales.sSFYY = rectPictInner.Height / (PlotScaleLim(PlotOptions.PO_Y_MAX) - PlotScaleLim(PlotOptions.PO_Y_MIN))
    End Sub

    ''' <summary>
    ''' Sensor rectangle centred on the origin. Its top-left is taken from (-w/2, +h/2), and its
    ''' size comes from pixel differences. The half-width and half-height are returned ByRef for the
    ''' key dimension line.
    ''' </summary>
    Private Function Plot04aRectSensorFOV(ByVal sSensorHeightInObj As Single, ByVal sSensorWidthInObj As Single, _
    ByRef sSensorHeightInObj2 As Single, ByRef sSensorWidthInObj2 As Single) As Rectangle

        Dim sL As Single
        Dim sT As Single
        Dim sW As Single
        Dim sH As Single
        Dim nL As Integer
        Dim nT As Integer
        Dim nW As Integer
        Dim nH As Integer

        sSensorWidthInObj2 = 0.5 * sSensorWidthInObj
        sSensorHeightInObj2 = 0.5 * sSensorHeightInObj

        sL = -sSensorWidthInObj2
        sT = sSensorHeightInObj2
        sW = sSensorWidthInObj2

        sH = sSensorHeightInObj2

        nL = cnvX(sL)
        nT = cnvY(sT)
        ' Abs keeps the sizes positive, since the pixel y direction is inverted.
        nW = Math.Abs(CInt(cnvX(sW) - cnvX(-sW)))
        nH = Math.Abs(CInt(cnvY(-sH) - cnvY(sH)))
        Dim rect3 As Rectangle = New Rectangle(nL, nT, nW, nH)
        Return (rect3)
    End Function

    ''' <summary>
    ''' Square bounding box of a circle with diameter sFOVToUse centred on the origin, for use by
    ''' FillEllipse and DrawEllipse; half the diameter is returned ByRef.
    ''' </summary>
    Private Function Plot04bRectMAXFOVCircle(ByVal sFOVToUse As Single, ByRef sFOVToUseHalf As Single) As Rectangle
        Dim sL As Single
        Dim sT As Single
        Dim sW As Single
        Dim sH As Single
        Dim nL As Integer
        Dim nT As Integer
        Dim nW As Integer
        Dim nH As Integer

        sFOVToUseHalf = 0.5 * sFOVToUse


        sL = -sFOVToUseHalf
        sT = sFOVToUseHalf
        sW = sFOVToUseHalf

        sH = sFOVToUseHalf

        nL = cnvX(sL)
        nT = cnvY(sT)
        nW = Math.Abs(CInt(cnvX(sW) - cnvX(-sW)))
        nH = Math.Abs(CInt(cnvY(-sH) - cnvY(sH)))

        Dim rect3 As Rectangle = New Rectangle(nL, nT, nW, nH)
        Return (rect3)
    End Function

    ''' <summary>
    ''' Background is hatched on screen and solid green in print. When the FOV exceeds the sensor
    ''' diagonal, circles are drawn and the sensor is then filled white on top. Otherwise the sensor
    ''' is coloured and the FOV circle is whitened inside it, so only the vignetted corners keep
    ''' their colour.
    ''' </summary>
    Private Sub Plot05aFOVArea(ByVal objGraphicsFOV As System.Drawing.Graphics, _
    ByVal objPen As System.Drawing.Pen, ByVal bForPrintout As Boolean, ByVal rectPictInner As Rectangle, _
    ByVal rectSensor As Rectangle, ByVal rectCirc As Rectangle, ByVal rectCircCT As Rectangle, _
    ByVal sFOVToUse As Single, ByVal sFOVCT As Single, ByVal bDisplayCoax As Boolean, _
    ByVal bFOVCoaxNotRecom As Boolean, ByVal sSensorDia As Single)


        If Not bForPrintout Then
            Dim brushHatch1 As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.BackwardDiagonal, Color.FromArgb(25, 0, 0, 0), Color.FromArgb(255, 255, 255, 255))
            objGraphicsFOV.FillRectangle(brushHatch1, rectPictInner)
            brushHatch1.Dispose()
        Else
            Dim brushSolid As New SolidBrush(SystemMivanexConfiguration.MIVANEX_GREEN_LITE)
            objGraphicsFOV.FillRectangle(brushSolid, rectPictInner)
            brushSolid.Dispose()
        End If
        Dim brushAqua As New SolidBrush(SystemMivanexConfiguration.MIVANEX_BLUE_LITE)
        Dim penGrey2 As New System.Drawing.Pen(System.Drawing.Color.DarkGray, 2)
        Dim penRed As New System.Drawing.Pen(System.Drawing.Color.FromArgb(255, 255, 64, 64), 2)

        If sFOVToUse > sSensorDia Then
            ' When the FOV is also larger than the sFOVCT circle, that smaller circle is drawn
            ' over it in plain colour with a red outline, showing the part that is used.
            If sFOVToUse > sFOVCT Then
                If Not bForPrintout Then
                    Dim hbrushAqua53 As Drawing2D.HatchBrush
                    hbrushAqua53 = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent30, Color.FromArgb(80, 0, 0, 0), SystemMivanexConfiguration.MIVANEX_BLUE_LITE)
                    objGraphicsFOV.FillEllipse(hbrushAqua53, rectCirc)
                    hbrushAqua53.Dispose()
                    ' The red outline is dotted on screen only; in print it stays solid.
                    penRed.DashStyle = Drawing2D.DashStyle.Dot
                Else
                    objGraphicsFOV.FillEllipse(brushAqua, rectCirc)
                End If
                objGraphicsFOV.DrawEllipse(penGrey2, rectCirc)
                objGraphicsFOV.FillEllipse(brushAqua, rectCircCT)
                objGraphicsFOV.DrawEllipse(penRed, rectCircCT)
            Else
                objGraphicsFOV.FillEllipse(brushAqua, rectCirc)
                objGraphicsFOV.DrawEllipse(penGrey2, rectCirc)

            End If
            ' The sensor is drawn last, so its white fill covers the circle area inside it and its
            ' outline stays visible.
            objGraphicsFOV.FillRectangle(System.Drawing.Brushes.White, rectSensor)
            objGraphicsFOV.DrawRectangle(objPen, rectSensor)
        Else
            Dim colorSalmon As Color
            If Not bDisplayCoax Then
                colorSalmon = Color.Salmon
            Else
                colorSalmon = Color.PeachPuff
            End If
            Dim hbrushSalmon As Drawing2D.HatchBrush
            hbrushSalmon = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.DiagonalCross, Color.FromArgb(50, 0, 0, 0), colorSalmon)
            ' Nothing is drawn in this branch when coax is shown but not recommended; only the
            ' background remains.
            If (Not bDisplayCoax) Or (bDisplayCoax And (Not bFOVCoaxNotRecom)) Then
                objGraphicsFOV.FillEllipse(brushAqua, rectCirc)
                If Not bDisplayCoax Then
                    objGraphicsFOV.FillRectangle(Brushes.Salmon, rectSensor)
                Else
                    objGraphicsFOV.FillRectangle(Brushes.PeachPuff, rectSensor)
                End If
                ' The clip limits the white fill to the sensor rectangle, so the corners outside
                ' the circle keep their colour. ResetClip is needed so later text and the outline
                ' are not clipped.
                objGraphicsFOV.SetClip(rectSensor)
                objGraphicsFOV.FillEllipse(Brushes.White, rectCirc)
                objGraphicsFOV.ResetClip()
                objGraphicsFOV.DrawEllipse(penGrey2, rectCirc)
                objGraphicsFOV.DrawRectangle(objPen, rectSensor)
            End If
            hbrushSalmon.Dispose()
        End If
        brushAqua.Dispose()
        penGrey2.Dispose()
        penRed.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a thick line from the centre to the sensor corner or edge midpoint that matches the
    ''' spec dimension. The line is red when that dimension exceeds the FOV and green otherwise. It
    ''' returns FOV divided by that dimension; in the height case the ratio is only set when the
    ''' line is red and is 0 otherwise.
    ''' </summary>
    Private Function Plot05bFOVKeyDim(ByVal objGraphicsFOV As System.Drawing.Graphics, _
    ByVal sSensorHeight As Single, ByVal sSensorWidth As Single, ByVal sSensorDia As Single, _
    ByVal sFOVToUse As Single, _
    ByVal sSensorWidth2 As Single, _
    ByVal sSensorHeight2 As Single) As Single

        Dim color1 As System.Drawing.Color = Color.Green
        Dim eImageAreaDim As ValteLixConsts.SpecObjSizeDim
        Dim pen3 As Pen
        Dim sFracModulated As Single
        Dim sStartCoord As Single
        Dim sStartCoord2 As Single
        Dim erel As Boolean

        ' Default end point is the sensor corner, used for the diagonal case.
        sStartCoord = cnvX(sSensorWidth2)
        sStartCoord2 = cnvY(sSensorHeight2)
        sFracModulated = 0.0

        eImageAreaDim = SystemMivanex.ObjSizeDimTypeGet

        If (Requirements.ReqsGetSpecImgIsLineScan) Then
            eImageAreaDim = ValteLixConsts.SpecObjSizeDim.enSOS_width
        End If

        Select Case eImageAreaDim
            Case ValteLixConsts.SpecObjSizeDim.enSOS_diag
                If sSensorDia > sFOVToUse Then
                    color1 = Color.Red
                    sFracModulated = sFOVToUse / sSensorDia
                End If
                sFracModulated = sFOVToUse / sSensorDia
            Case ValteLixConsts.SpecObjSizeDim.enSOS_height
                ' Height spec: the line ends at (half-width, 0), running horizontally along the
                ' width.
                sStartCoord2 = cnvY(0.0)
                If sSensorWidth > sFOVToUse Then
                    color1 = Color.Red
                    sFracModulated = sFOVToUse / sSensorWidth
                End If
            Case Else
                ' Every other spec: the line ends at (0, half-height), running vertically.
                sStartCoord = cnvX(0.0)
                If sSensorHeight > sFOVToUse Then
                    color1 = Color.Red
                    sFracModulated = sFOVToUse / sSensorHeight
                End If
                sFracModulated = sFOVToUse / sSensorHeight
        End Select

        pen3 = New Pen(color1, 4)
        objGraphicsFOV.DrawLine(pen3, cnvX(0), cnvY(0), sStartCoord, sStartCoord2)
        pen3.Dispose()

        Return (sFracModulated)
    End Function


    ''' <summary>
    ''' Builds the title from the zoom type. On screen it adds the magnification and the zoom
    ''' position; print uses a fraction of 0, so it always ends "[lo]". Example on screen with
    ''' ZOOM7, coax, magnification 3.5 and fraction 0.25: "COAX FOV - zoom 7:1 3.5x  [25%]".
    ''' </summary>
    Private Sub Plot06aTextCaption(ByVal objGraphicsFOV As System.Drawing.Graphics, _
            ByVal objFont As System.Drawing.Font, ByVal objBrush As System.Drawing.Brush, _
           ByVal bForPrintout As Boolean, ByVal rectPictOuter As Rectangle, ByVal rectPictMid As Rectangle, _
            ByVal nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
            ByVal bDisplayCoax As Boolean, ByRef stringFormat As StringFormat, ByVal bTextOverDrg As Boolean)

        Dim fontsize As SizeF
        Dim fontsize2 As SizeF
        Dim szMsg As String
        Dim color1 As Brush
        Dim nLeft As Single = rectPictMid.Left
        Dim nTop As Single = rectPictMid.Top

        stringFormat.LineAlignment = StringAlignment.Near
        stringFormat.Alignment = StringAlignment.Center

        Select Case nDisplayConfigTypeZoom
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                szMsg = "FOV - fixed mag"
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                szMsg = "FOV - zoom 7:1 "
            Case Else
                szMsg = "FOV - zoom 12.5:1 "
        End Select

        If nDisplayConfigTypeZoom <> SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
            Dim sUsrZoomMagFac As Single = 0.0

            If Not bForPrintout Then
                sUsrZoomMagFac = vigUsrZoomMagFac
                szMsg = szMsg & Format(vigUsrZoomMagVal, "0.0#x")
            End If

            ' Exact matches against 0 and 1 work because the setter keeps both ends exact after
            ' its rounding.
            Select Case sUsrZoomMagFac
                Case 0.0
                    szMsg += " [lo]"
                Case 1.0
                    szMsg += " [hi]"
                Case Else
                    szMsg += Format(vigUsrZoomMagFac, "  [0%]")
            End Select
        End If

        If bDisplayCoax Then
            szMsg = szMsg.Replace("FOV", "COAX FOV")
        End If
        fontsize2 = objGraphicsFOV.MeasureString(szMsg, objFont)
        fontsize = objGraphicsFOV.MeasureString(szMsg, objFont)
        nTop += 0
        If Not bForPrintout Then
            nLeft = rectPictMid.Left + 0
        Else
            nLeft = (rectPictMid.Left + rectPictMid.Width) - fontsize.Width
        End If
        nTop = rectPictMid.Top - fontsize.Height / 2
        If Not bForPrintout Then
        Else
        End If
        color1 = Brushes.Black
        PrintData.PrintTextThenBackground(objGraphicsFOV, objFont, szMsg, rectPictOuter, _
    stringFormat, True, False, color1)

        ' When SWIR only is set and the zoom is 12.5:1, an upper-case warning is added, inset 20
        ' from the top and bottom.
        If SystemMivanexSWIR.MivanexSWIROnly And (nDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12) Then
            Dim newRect As Rectangle
            szMsg = "Not available in SWIR!"
            newRect = Rectangle.Inflate(rectPictOuter, 0, -20)
            PrintData.PrintTextThenBackground(objGraphicsFOV, objFont, _
            szMsg.ToUpper, newRect, _
            stringFormat, True, False, color1)
        End If
        stringFormat.LineAlignment = StringAlignment.Near
    End Sub

    ''' <summary>
    ''' States how much of the spec dimension is vignetted, computed as 1 minus the ratio; a ratio
    ''' of 0.8 gives "20% vignetted". On screen the sizes go on a second line, for example "[Object
    ''' space 10.0mm cf 8.0mm]"; in print they follow inline after " [".
    ''' </summary>
    Private Sub Plot06bTextVig(ByVal objGraphicsFOV As System.Drawing.Graphics, _
    ByVal objFontSmall As System.Drawing.Font, ByVal objBrush As System.Drawing.Brush, _
    ByVal bForPrintout As Boolean, ByVal rectPictOuter As Rectangle, ByVal rectPictMid As Rectangle, _
    ByVal rectPictInner As Rectangle, _
    ByVal sSensorHeight As Single, ByVal sSensorWidth As Single, ByVal sSensorDia As Single, _
    ByVal sFOVToUse As Single, ByVal bDisplayCoax As Boolean, _
    ByVal bFOVCoaxNotRecom As Boolean, _
    ByVal sVigFrac As Single, ByRef stringFormat As StringFormat, ByVal bTextOverDrg As Boolean)

        Dim fontsize As SizeF
        Dim szMsg As String
        Dim szObjSpaceTag As String
        Dim szFormatFOV As String
        Dim szFormat As String
        Dim sX As Single = rectPictInner.Left
        Dim sY As Single = rectPictInner.Bottom + 2
        Dim szNot As String = ""
        Dim szCoax As String = ""
        Dim eImageAreaDim As ValteLixConsts.SpecObjSizeDim
        Dim szVig(4) As String
        Dim rectText As Rectangle

        If Not bForPrintout Then
            szObjSpaceTag = vbCrLf & "[Object space "
        Else
            szObjSpaceTag = " ["
        End If
        szFormat = ""
        ' The FOV gets its decimal places from its own size, and the sensor figure gets them
        ' separately further down.
        szFormatFOV = Plot06Format(sFOVToUse, "mm]")

        If bDisplayCoax Then
            szCoax = " Coax"
        End If

        ' When coax is shown but not recommended, this warning replaces the whole vignetting
        ' message.
        If bDisplayCoax And bFOVCoaxNotRecom Then
            szMsg = "Coax illumination not recommended"
        Else
            eImageAreaDim = SystemMivanex.ObjSizeDimTypeGet

            If (Requirements.ReqsGetSpecImgIsLineScan) Then
                eImageAreaDim = ValteLixConsts.SpecObjSizeDim.enSOS_width
            End If
            Select Case eImageAreaDim
                Case ValteLixConsts.SpecObjSizeDim.enSOS_diag
                    If Not bForPrintout Then
                        szMsg = "Sensor FOV Diagonal "
                    Else
                        szMsg = "Sensor FOV diag "
                    End If
                    If sSensorDia > sFOVToUse Then
                        szMsg += "is " & Format(1 - sVigFrac, "0% vignetted") & szCoax
                    Else
                        szMsg += "is unvignetted"

                    End If
                    szFormat = Plot06Format(sSensorDia, "mm")
                    szVig(0) = szMsg
                    szVig(1) = szObjSpaceTag
                    szVig(2) = Format(sSensorDia, szFormat)
                    szVig(3) = " cf "
                    szVig(4) = Format(sFOVToUse, szFormatFOV)

                Case ValteLixConsts.SpecObjSizeDim.enSOS_height
                    szMsg = "Sensor FOV width "
                    If sSensorWidth > sFOVToUse Then
                        szMsg += "is " & Format(1 - sVigFrac, "0% vignetted") & szCoax
                    Else
                        szMsg += "is unvignetted"
                    End If
                    szFormat = Plot06Format(sSensorWidth, "mm")
                    szVig(0) = szMsg
                    szVig(1) = szObjSpaceTag
                    szVig(2) = Format(sSensorWidth, szFormat)
                    szVig(3) = " cf "
                    szVig(4) = Format(sFOVToUse, szFormatFOV)
                Case Else
                    szMsg = "Sensor FOV height "
                    If sSensorHeight > sFOVToUse Then
                        szMsg += "is " & Format(1 - sVigFrac, "0% vignetted") & szCoax
                    Else
                        szMsg += "is unvignetted"
                    End If
                    szFormat = Plot06Format(sSensorHeight, "mm")
                    szVig(0) = szMsg
                    szVig(1) = szObjSpaceTag
                    szVig(2) = Format(sSensorHeight, szFormat)
                    szVig(3) = " cf "
                    szVig(4) = Format(sFOVToUse, szFormatFOV)
            End Select
            szMsg = szVig(0) & szVig(1) & szVig(2) & szVig(3) & szVig(4)
        End If
        ' The height of "aa" sizes a text band that overlaps the bottom of the diagram by 0.8 of a
        ' line when text is drawn over the diagram.
        fontsize = objGraphicsFOV.MeasureString("aa", objFontSmall)
        stringFormat.Alignment = StringAlignment.Center
        If bTextOverDrg Then
            rectText = New Rectangle(rectPictOuter.Left, _
            CInt(rectPictInner.Bottom - fontsize.Height * 0.8), rectPictOuter.Width, CInt(fontsize.Height))
        Else
            rectText = New Rectangle(rectPictOuter.Left, _
            CInt(rectPictInner.Bottom - fontsize.Height * 0.5), rectPictOuter.Width, rectPictOuter.Bottom - rectPictInner.Bottom)

        End If

        PrintData.PrintTextThenBackground(objGraphicsFOV, objFontSmall, szMsg, rectText, _
            stringFormat, False, False, Brushes.Black)

    End Sub

    ''' <summary>
    ''' Red legend drawn 12 inside the top and bottom of the outer rectangle; Plot01Draw shows it
    ''' only when the FOV circle is the largest shape.
    ''' </summary>
    Private Sub Plot06cTextImageCirc(ByVal objGraphicsFOV As System.Drawing.Graphics, _
    ByVal objFont As System.Drawing.Font, ByVal bForPrintout As Boolean, _
    ByVal rectPictOuter As Rectangle, ByVal rectPictMid As Rectangle, _
    ByRef stringFormat As StringFormat, ByVal bTextOverDrg As Boolean)

        Dim stringSize As SizeF
        Dim fontsize As SizeF
        Dim szMsg As String
        Dim newRect As Rectangle
        Dim nLeft As Single = rectPictMid.Left
        Dim nTop As Single = rectPictMid.Top
        Dim stringSize2 As SizeF

        szMsg = ".... Image circle diameter"
        stringFormat.LineAlignment = StringAlignment.Near
        stringFormat.Alignment = StringAlignment.Center
        stringSize2 = objGraphicsFOV.MeasureString(szMsg, objFont)
        stringSize = objGraphicsFOV.MeasureString(szMsg, objFont)
        newRect = Rectangle.Inflate(rectPictOuter, 0, -12)
        PrintData.PrintTextThenBackground(objGraphicsFOV, objFont, szMsg, newRect, _
    stringFormat, True, False, Brushes.Red)
        stringFormat.LineAlignment = StringAlignment.Near
    End Sub

    ''' <summary>
    ''' Chooses decimals by magnitude: 100 or more gives none, 1 or more gives one, and anything
    ''' smaller, including negatives, gives two. For example, 0.5 with "mm" formats as "0.50mm".
    ''' </summary>
    Private Function Plot06Format(ByVal sVal As Single, ByVal szPostFix As String) As String
        Dim s As Single

        s = sVal
        If s >= 100.0 Then
            Return ("0" & szPostFix)
        Else
            If s >= 1.0 Then
                Return ("0.0" & szPostFix)
            Else
                Return ("0.00" & szPostFix)
            End If
        End If
    End Function

    Private Sub Plot06cTextCircleMaxAp(ByVal objGraphicsFOV As System.Drawing.Graphics, _
    ByVal objFont As System.Drawing.Font, ByVal objBrush As System.Drawing.Brush, _
    ByRef stringFormat As StringFormat, ByVal rectCirc As Rectangle)
        Dim fontsize2 As SizeF

        Exit Sub

    End Sub

    ''' <summary>
    ''' Sets all four axis limits at once, in PlotOptions order.
    ''' </summary>
    Private Sub PlotScaleLimSetAll(ByVal sValXMin As Single, ByVal sValXMax As Single, _
    ByVal sValYMin As Single, ByVal sValYMax As Single)

        msScaleLims(PlotOptions.PO_X_MIN) = sValXMin
        msScaleLims(PlotOptions.PO_X_MAX) = sValXMax
        msScaleLims(PlotOptions.PO_Y_MIN) = sValYMin
        msScaleLims(PlotOptions.PO_Y_MAX) = sValYMax
    End Sub

    ''' <summary>
    ''' Pixel x is the left offset plus the distance from x min times the scale. With limits of plus
    ''' or minus 16, a scale of 6.25 and a left of 10, x = 0 maps to 110.
    ''' </summary>
    Private Function cnvX(ByVal sX As Single) As Integer
        Return (CInt(mtDrawScales.nOffsetXX + (sX - PlotScaleLim(PlotOptions.PO_X_MIN)) * mtDrawScales.sSFXX))
    End Function

    ''' <summary>
    ''' Subtracted because pixel y grows downward, so y min lands on the bottom pixel and larger y
    ''' values rise.
    ''' </summary>
    Private Function cnvY(ByVal sY As Single) As Integer
        Return (CInt(mtDrawScales.nOffsetYY - (sY - PlotScaleLim(PlotOptions.PO_Y_MIN)) * mtDrawScales.sSFYY))
    End Function

    ''' <summary>
    ''' Inverse of cnvX, using the same scales, so it is only meaningful after a draw has set them.
    ''' </summary>
    Private Function invCnvX(ByVal nX As Integer) As Single
        Return (CSng((nX - mtDrawScales.nOffsetXX) / mtDrawScales.sSFXX + _
        PlotScaleLim(PlotOptions.PO_X_MIN)))
    End Function

    ''' <summary>
    ''' Inverse of cnvY, returning object-space y for a pixel row.
    ''' </summary>
    Private Function invCnvY(ByVal nY As Integer) As Single
        Dim s As Single
        s = CSng((mtDrawScales.nOffsetYY - nY) / mtDrawScales.sSFYY + PlotScaleLim(PlotOptions.PO_Y_MIN))
        Return (s)
    End Function

    Private Function PlotScaleLim(ByVal nScaleLim As PlotOptions) As Single
        Return (msScaleLims(nScaleLim))
    End Function

    Private Sub PlotScaleLimSet(ByVal nScaleLim As PlotOptions, ByVal sVal As Single)
        msScaleLims(nScaleLim) = sVal
    End Sub

    Private Function PlotCoaxZoomTypeButtonRect(ByVal nScaleLim As PlotOptions) As Rectangle
        Return (mrectCoaxZoomTypeButtons(nScaleLim))
    End Function

    ''' <summary>
    ''' Writes one line centred across the mid rectangle; subtracting -5 places its centre 5 below
    ''' the bottom edge less one text height.
    ''' </summary>
    Private Sub Plot07CoaxZoomTypeDrawPrintout(ByVal objGraphicsFOV As System.Drawing.Graphics, _
    ByVal objFontSmall As System.Drawing.Font, ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, _
    ByVal rectPictMid As Rectangle, rectPictInner As Rectangle, _
    ByVal nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
    ByVal bDisplayCoax As Boolean)


        Dim szMsg As String
        Dim fontSizeSmall As SizeF
        Dim stringFormat As StringFormat
        Dim sXBoxLeft As Single
        Dim sYBoxTop As Single
        Dim sYTextTop As Single
        Dim sXTextMid As Single

        szMsg = PlotCoaxZoomTypeTextPrintout(nDisplayConfigTypeZoom, bDisplayCoax)
        fontSizeSmall = objGraphicsFOV.MeasureString(szMsg, objFontSmall)

        stringFormat = New StringFormat
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center
        sXBoxLeft = rectPictMid.Left
        sYBoxTop = rectPictMid.Bottom - fontSizeSmall.Height - (-5.0F)

        sYTextTop = sYBoxTop
        sXTextMid = CSng(sXBoxLeft + rectPictMid.Width / 2)
        objGraphicsFOV.DrawString(szMsg, objFontSmall, objBrush, sXTextMid, sYTextTop, stringFormat)
        stringFormat.Dispose()
    End Sub

    ''' <summary>
    ''' For example, coax with ZOOM7 gives "Coax ZOOM 7:1"; any zoom type other than FIXED or ZOOM7
    ''' is labelled 12.5:1.
    ''' </summary>
    Private Function PlotCoaxZoomTypeTextPrintout(ByVal nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
    ByVal bDisplayCoax As Boolean) As String
        Dim szMsg As String = ""
        If bDisplayCoax Then
            szMsg = "Coax "
        Else
        End If

        Select Case nDisplayConfigTypeZoom
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                Return (szMsg & "FIXED")
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                Return (szMsg & "ZOOM 7:1")
            Case Else
                Return (szMsg & "ZOOM 12.5:1")
        End Select

    End Function

    ''' <summary>
    ''' Button captions: the active zoom button is marked with a square and coax shows a tick when
    ''' it is on. Any value that is not a button gives an empty string.
    ''' </summary>
    Private Function PlotCoaxZoomTypeTextButton(ByVal nButton As PlotButtons, ByVal nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
    ByVal bDisplayCoax As Boolean) As String

        Select Case nButton
            Case PlotButtons.PB_COAX
                If Not bDisplayCoax Then
                    Return ("  Coax")
                Else
                    Return ("✔ COAX")
                End If
            Case PlotButtons.PB_MAG_FIX
                If nDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
                    Return ("■ FIXED")
                Else
                    Return (" Fixed")
                End If
            Case PlotButtons.PB_MAG_7
                If nDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7 Then
                    Return ("■ 7:1")
                Else
                    Return (" 7:1")
                End If
            Case PlotButtons.PB_MAG_12
                If nDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12 Then
                    Return ("■ 12.5:1")
                Else
                    Return ("  12.5:1")
                End If
        End Select
        Return ("")
    End Function

End Module
