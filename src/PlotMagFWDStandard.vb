Option Strict Off
Option Explicit On

Module PlotMagFWDStandard

    ''' <summary>
    ''' One lens's magnification/FWD curve for the standard lens set-up plot.
    ''' Points: X = free working distance (mm), Y = magnification (negative = inverted image).
    ''' tPointsRev holds the retro (reversed) curve, or repeats tPoints for lenses that cannot be reversed.
    ''' </summary>
    Public Structure PlotStandardCurves
        Dim szName As String
        Dim szPartNos As String
        Dim nType As CyneTiaLensType
        Dim nSubType As SystemStandardSetup.StandardSubTypes
        Dim bReversed As Boolean
        Dim tPoints() As PointF
        Dim tPointsRev() As PointF
    End Structure

    ''' <summary>
    ''' Text of a magnification with up to three decimals, as the lens information shows it:
    ''' -0.25 and "x" give "-0.25x", -2 gives "-2.0x".
    ''' </summary>
    Public Function FormatMag(ByVal sMag As Single, ByVal szPostFix As String) As String
        FormatMag = Format(sMag, "0.0##") & szPostFix
    End Function

#Region "Plot: magnification/FWD curves of the standard lens set-up"

    ''' <summary>
    ''' Room in pixels around the drawing, as in the other plots.
    ''' </summary>
    Private Const PLOT_MARGIN As Integer = 6
    ''' <summary>
    ''' Size in pixels of the marker on the current magnification and FWD.
    ''' </summary>
    Private Const PLOT_MARKER As Integer = 8

    ' Both axes are logarithmic: whole decades of |magnification| (X) and of FWD in mm (Y).
    Private msLogMagMin As Single
    Private msLogMagMax As Single
    Private msLogFWDMin As Single
    Private msLogFWDMax As Single
    Private mrectPlotInner As Rectangle

    ''' <summary>
    ''' Draws the magnification/FWD curves of the standard lens set-up (frmStandardSetup) into a new
    ''' bitmap: the lenses of the search (SLS_MagFWDCurveDataLensesSEL), thin in their subtype colour
    ''' and labelled by name or by their number in the list as SLS_ShowCurvesOptionsGet says (none
    ''' for NO_CURVES); the current lens thick; and the current magnification and FWD as a marker.
    ''' X is |magnification|, Y the FWD in mm. A zero-size client area draws nothing, and bitmapPlot
    ''' is left as it was.
    ''' </summary>
    Public Sub PlotStandardMagFWD(ByVal picDrawing As System.Windows.Forms.PictureBox, ByRef bitmapPlot As Bitmap)
        Dim objFont As System.Drawing.Font
        Dim objFontSmall As System.Drawing.Font
        Dim objPen As System.Drawing.Pen
        Dim objBrush As System.Drawing.Brush
        Dim objGraphics As System.Drawing.Graphics
        Dim rectDrawing As Rectangle = picDrawing.ClientRectangle
        Dim tCurves() As PlotStandardCurves
        Dim tCurr As PlotStandardCurves
        Dim nShow As SystemStandardSetup.ShowCurvesOptions

        If (rectDrawing.Width <= 0) Or (rectDrawing.Height <= 0) Then
            Exit Sub
        End If

        nShow = SystemStandardSetup.SLS_ShowCurvesOptionsGet()
        tCurves = Nothing
        If nShow <> SystemStandardSetup.ShowCurvesOptions.NO_CURVES Then
            tCurves = SystemStandardSetup.SLS_MagFWDCurveDataLensesSEL()
        End If
        tCurr = SystemStandardSetup.SLS_MagFWDCurveDataCurrLens()

        PlotMagFWDAfocal.PlotPrepFontsPenBrush(objFont, objFontSmall, objPen, objBrush)

        bitmapPlot = New Bitmap(rectDrawing.Width, rectDrawing.Height)
        objGraphics = Graphics.FromImage(bitmapPlot)
        objGraphics.Clear(Color.White)
        objGraphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        Plot01Draw(objGraphics, objFont, objFontSmall, objPen, objBrush, rectDrawing, tCurves, tCurr, nShow)

        picDrawing.Image = bitmapPlot

        ' objBrush is the shared Brushes.Black and is not disposed.
        objFont.Dispose()
        objFontSmall.Dispose()
        objPen.Dispose()
        objGraphics.Dispose()
    End Sub

    ''' <summary>
    ''' Layout, scales, grid, the search's curves, the current lens, the marker, then the axis
    ''' titles; each layer paints over the earlier ones.
    ''' </summary>
    Private Sub Plot01Draw(ByVal objGraphics As System.Drawing.Graphics, _
        ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, _
        ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, _
        ByVal rectDrawing As Rectangle, ByVal tCurves() As PlotStandardCurves, _
        ByVal tCurr As PlotStandardCurves, ByVal nShow As SystemStandardSetup.ShowCurvesOptions)

        Dim fontsize As SizeF
        Dim nCurve As Integer
        Dim szLabel As String
        Dim nX As Integer, nY As Integer
        Dim sMag As Single
        Dim sFWD As Single
        Dim penCurve As System.Drawing.Pen
        Dim penCurr As System.Drawing.Pen
        Dim stringFormat As StringFormat

        fontsize = objGraphics.MeasureString("1000mm", objFont)
        ' Room for the FWD labels on the left, the title above and the mag labels and title below.
        mrectPlotInner = New Rectangle(PLOT_MARGIN + CInt(fontsize.Width), PLOT_MARGIN + CInt(fontsize.Height * 1.5), _
            Math.Max(rectDrawing.Width - 2 * PLOT_MARGIN - CInt(fontsize.Width * 1.5), 1), _
            Math.Max(rectDrawing.Height - 2 * PLOT_MARGIN - CInt(fontsize.Height * 4), 1))

        sMag = SystemStandardSetup.SLS_MagGet()
        sFWD = SystemStandardSetup.SLS_FWDGet()
        Plot02SetupScales(tCurves, tCurr, sMag, sFWD)

        objGraphics.FillRectangle(Brushes.WhiteSmoke, mrectPlotInner)
        Plot03Grid(objGraphics, objFontSmall, objBrush)
        objGraphics.DrawRectangle(objPen, mrectPlotInner)

        objGraphics.SetClip(mrectPlotInner)
        If tCurves IsNot Nothing Then
            For nCurve = 0 To tCurves.Length - 1
                With tCurves(nCurve)
                    ' The numbers are 1-based positions in the list, as SLS_FillListStandardLensesSEL
                    ' shows them.
                    If nShow = SystemStandardSetup.ShowCurvesOptions.CURVES_NUM Then
                        szLabel = CStr(nCurve + 1)
                    Else
                        szLabel = .szName
                    End If
                    penCurve = New System.Drawing.Pen(SystemStandardSetup.StandardLensSubTypesColour(.nSubType), 1)
                    If .bReversed Then
                        Plot04Curve(objGraphics, penCurve, objFontSmall, .tPointsRev, szLabel)
                    Else
                        Plot04Curve(objGraphics, penCurve, objFontSmall, .tPoints, szLabel)
                    End If
                    penCurve.Dispose()
                End With
            Next
        End If
        penCurr = New System.Drawing.Pen(Color.Black, 3)
        Plot04Curve(objGraphics, penCurr, objFontSmall, tCurr.tPoints, "")
        penCurr.Dispose()
        If sMag <> 0 And sFWD > 0 Then
            nX = cnvX(sMag)
            nY = cnvY(sFWD)
            objGraphics.FillEllipse(Brushes.Red, nX - PLOT_MARKER \ 2, nY - PLOT_MARKER \ 2, PLOT_MARKER, PLOT_MARKER)
            objGraphics.DrawEllipse(Pens.DarkRed, nX - PLOT_MARKER \ 2, nY - PLOT_MARKER \ 2, PLOT_MARKER, PLOT_MARKER)
        End If
        objGraphics.ResetClip()

        objGraphics.DrawString("FWD (mm)", objFont, objBrush, PLOT_MARGIN, PLOT_MARGIN)
        stringFormat = New StringFormat
        stringFormat.Alignment = StringAlignment.Center
        objGraphics.DrawString("magnification", objFont, objBrush, _
            mrectPlotInner.Left + mrectPlotInner.Width \ 2, mrectPlotInner.Bottom + fontsize.Height * 1.5!, stringFormat)
        stringFormat.Dispose()
    End Sub

    ''' <summary>
    ''' Whole decades around every point with a positive FWD and a non-zero magnification, and the
    ''' current one; with none, 0.01x to 1x and 10 mm to 1000 mm.
    ''' </summary>
    Private Sub Plot02SetupScales(ByVal tCurves() As PlotStandardCurves, ByVal tCurr As PlotStandardCurves, _
                                  ByVal sMag As Single, ByVal sFWD As Single)
        Dim sMagLo As Single = Single.MaxValue
        Dim sMagHi As Single = 0.0!
        Dim sFWDLo As Single = Single.MaxValue
        Dim sFWDHi As Single = 0.0!
        Dim nCurve As Integer

        If tCurves IsNot Nothing Then
            For nCurve = 0 To tCurves.Length - 1
                If tCurves(nCurve).bReversed Then
                    PlotPointsRange(tCurves(nCurve).tPointsRev, sMagLo, sMagHi, sFWDLo, sFWDHi)
                Else
                    PlotPointsRange(tCurves(nCurve).tPoints, sMagLo, sMagHi, sFWDLo, sFWDHi)
                End If
            Next
        End If
        PlotPointsRange(tCurr.tPoints, sMagLo, sMagHi, sFWDLo, sFWDHi)
        If sMag <> 0 And sFWD > 0 Then
            PlotPointsRange(New PointF() {New PointF(sFWD, sMag)}, sMagLo, sMagHi, sFWDLo, sFWDHi)
        End If

        If sMagHi = 0 Then
            msLogMagMin = -2.0!
            msLogMagMax = 0.0!
            msLogFWDMin = 1.0!
            msLogFWDMax = 3.0!
        Else
            msLogMagMin = CSng(Math.Floor(Math.Log10(sMagLo)))
            msLogMagMax = CSng(Math.Ceiling(Math.Log10(sMagHi)))
            If msLogMagMax <= msLogMagMin Then msLogMagMax = msLogMagMin + 1.0!
            msLogFWDMin = CSng(Math.Floor(Math.Log10(sFWDLo)))
            msLogFWDMax = CSng(Math.Ceiling(Math.Log10(sFWDHi)))
            If msLogFWDMax <= msLogFWDMin Then msLogFWDMax = msLogFWDMin + 1.0!
        End If
    End Sub

    ''' <summary>
    ''' Widens the ranges by the points with a positive FWD (X) and a non-zero magnification (Y).
    ''' </summary>
    Private Sub PlotPointsRange(ByVal tPoints() As PointF, ByRef sMagLo As Single, ByRef sMagHi As Single, _
                                ByRef sFWDLo As Single, ByRef sFWDHi As Single)
        Dim tPoint As PointF
        If tPoints Is Nothing Then Exit Sub
        For Each tPoint In tPoints
            If tPoint.X > 0 And tPoint.Y <> 0 Then
                sMagLo = Math.Min(sMagLo, Math.Abs(tPoint.Y))
                sMagHi = Math.Max(sMagHi, Math.Abs(tPoint.Y))
                sFWDLo = Math.Min(sFWDLo, tPoint.X)
                sFWDHi = Math.Max(sFWDHi, tPoint.X)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Decade lines labelled with their mag and FWD, lighter lines at 2 to 9 times each decade.
    ''' </summary>
    Private Sub Plot03Grid(ByVal objGraphics As System.Drawing.Graphics, ByVal objFontSmall As System.Drawing.Font, _
                           ByVal objBrush As System.Drawing.Brush)
        Dim nDecade As Integer
        Dim nSub As Integer
        Dim nX As Integer, nY As Integer
        Dim sVal As Single
        Dim stringFormat As New StringFormat
        Dim penGrid As New System.Drawing.Pen(Color.Gainsboro, 1)
        Dim penGridMain As New System.Drawing.Pen(Color.DarkGray, 1)

        stringFormat.Alignment = StringAlignment.Center
        For nDecade = CInt(msLogMagMin) To CInt(msLogMagMax)
            sVal = CSng(Math.Pow(10, nDecade))
            nX = cnvX(sVal)
            objGraphics.DrawLine(penGridMain, nX, mrectPlotInner.Top, nX, mrectPlotInner.Bottom)
            objGraphics.DrawString(Format(sVal, "0.###") & "x", objFontSmall, objBrush, nX, mrectPlotInner.Bottom + 2, stringFormat)
            If nDecade < CInt(msLogMagMax) Then
                For nSub = 2 To 9
                    nX = cnvX(sVal * nSub)
                    objGraphics.DrawLine(penGrid, nX, mrectPlotInner.Top, nX, mrectPlotInner.Bottom)
                Next
            End If
        Next

        stringFormat.Alignment = StringAlignment.Far
        stringFormat.LineAlignment = StringAlignment.Center
        For nDecade = CInt(msLogFWDMin) To CInt(msLogFWDMax)
            sVal = CSng(Math.Pow(10, nDecade))
            nY = cnvY(sVal)
            objGraphics.DrawLine(penGridMain, mrectPlotInner.Left, nY, mrectPlotInner.Right, nY)
            objGraphics.DrawString(Format(sVal, "0.###"), objFontSmall, objBrush, mrectPlotInner.Left - 2, nY, stringFormat)
            If nDecade < CInt(msLogFWDMax) Then
                For nSub = 2 To 9
                    nY = cnvY(sVal * nSub)
                    objGraphics.DrawLine(penGrid, mrectPlotInner.Left, nY, mrectPlotInner.Right, nY)
                Next
            End If
        Next

        stringFormat.Dispose()
        penGrid.Dispose()
        penGridMain.Dispose()
    End Sub

    ''' <summary>
    ''' One curve through the points with a positive FWD, and szLabel (if not "") at its first
    ''' point, the end of highest magnification.
    ''' </summary>
    Private Sub Plot04Curve(ByVal objGraphics As System.Drawing.Graphics, ByVal penCurve As System.Drawing.Pen, _
                            ByVal objFontSmall As System.Drawing.Font, ByVal tPoints() As PointF, ByVal szLabel As String)
        Dim tPixels As New List(Of Point)
        Dim tPoint As PointF
        Dim brushLabel As SolidBrush

        If tPoints Is Nothing Then Exit Sub
        For Each tPoint In tPoints
            If tPoint.X > 0 And tPoint.Y <> 0 Then
                tPixels.Add(New Point(cnvX(tPoint.Y), cnvY(tPoint.X)))
            End If
        Next
        If tPixels.Count > 1 Then
            objGraphics.DrawLines(penCurve, tPixels.ToArray())
        End If
        If tPixels.Count > 0 And szLabel <> "" Then
            brushLabel = New SolidBrush(penCurve.Color)
            objGraphics.DrawString(szLabel, objFontSmall, brushLabel, tPixels(0).X + 2, tPixels(0).Y - objFontSmall.Height)
            brushLabel.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Pixel column of a magnification; its sign is ignored.
    ''' </summary>
    Private Function cnvX(ByVal sMag As Single) As Integer
        Return CInt(mrectPlotInner.Left + (Math.Log10(Math.Abs(sMag)) - msLogMagMin) * mrectPlotInner.Width / (msLogMagMax - msLogMagMin))
    End Function

    ''' <summary>
    ''' Pixel row of a positive FWD.
    ''' </summary>
    Private Function cnvY(ByVal sFWD As Single) As Integer
        Return CInt(mrectPlotInner.Bottom - (Math.Log10(sFWD) - msLogFWDMin) * mrectPlotInner.Height / (msLogFWDMax - msLogFWDMin))
    End Function

#End Region

End Module
