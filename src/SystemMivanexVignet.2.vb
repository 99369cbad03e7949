Partial Module SystemMivanexVignet

    ' Gap, in pixels, between two coax/zoom buttons (plain value)
    Private Const PLOT_BUTTON_GAP As Integer = 2

    ''' <summary>
    ''' Draws the four on-screen buttons (coax, fixed, 7:1, 12.5:1) in a row along the bottom of
    ''' rectPictMid, below rectPictInner where PlotHitCheckButtons accepts clicks, and stores their
    ''' areas in mrectCoaxZoomTypeButtons. The labels mark the active choice.
    ''' </summary>
    Private Sub Plot07CoaxZoomTypeDrawButtons(ByVal objGraphicsFOV As System.Drawing.Graphics, _
    ByVal objFontSmall As System.Drawing.Font, ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, _
    ByVal rectPictMid As Rectangle, ByVal rectPictInner As Rectangle, _
    ByVal nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
    ByVal bDisplayCoax As Boolean)

        Dim szButton As String
        Dim fontSizeSmall As SizeF
        Dim nX As Integer = rectPictMid.Left
        ' The vignetting text ends a little below rectPictInner, so the row starts 3 pixels lower.
        Dim nTop As Integer = rectPictInner.Bottom + 3
        Dim nHgt As Integer
        Dim penButton As New System.Drawing.Pen(objPen.Color, 1)

        For nButton As PlotButtons = PlotButtons.PB_COAX To PlotButtons.PB_MAG_12
            szButton = PlotCoaxZoomTypeTextButton(nButton, nDisplayConfigTypeZoom, bDisplayCoax)
            fontSizeSmall = objGraphicsFOV.MeasureString(szButton, objFontSmall)
            nHgt = CInt(fontSizeSmall.Height)
            mrectCoaxZoomTypeButtons(nButton) = New Rectangle(nX, nTop, CInt(fontSizeSmall.Width) + 4, nHgt)
            objGraphicsFOV.FillRectangle(Brushes.White, mrectCoaxZoomTypeButtons(nButton))
            objGraphicsFOV.DrawRectangle(penButton, mrectCoaxZoomTypeButtons(nButton))
            objGraphicsFOV.DrawString(szButton, objFontSmall, objBrush, nX + 2, nTop)
            nX = mrectCoaxZoomTypeButtons(nButton).Right + PLOT_BUTTON_GAP
        Next

        penButton.Dispose()

    End Sub

End Module
