Option Strict Off
Option Explicit On

''' <summary>
''' Vignetting of a standard system: the lens's image circle against the sensor, drawn in object
''' space (sizes divided by the magnification) in the way SystemMivanexVignet draws Mivanex systems.
''' </summary>
Module SystemStandardVignet

    ''' <summary>
    ''' What the vignetting plot of a standard system needs (filled by Systems.getVigFOVDrgInfo and
    ''' SystemStandardSetup.getVigFOVDrgInfo, decoded by SystemStandardSetup.getFOVData).
    ''' sDim = sensor height, sDim2 = sensor width (full sizes, mm); sDim2 = 0 marks a line sensor
    ''' (sDim is then its length). sFOVMax = image circle diameter the lens is designed for (mm);
    ''' sMag = system magnification.
    ''' </summary>
    Public Structure VignetFOVData_Standard
        Dim nSpecObjSizeDimType As SpecObjSizeDim
        Dim sDim As Single
        Dim sDim2 As Single
        Dim sFOVMax As Single
        Dim sMag As Single
    End Structure

    ''' <summary>
    ''' Gap between the picture edge and the drawing, in pixels (as SystemMivanexVignet).
    ''' </summary>
    Private Const VIG_GAP As Integer = 6
    ''' <summary>
    ''' Width of the reserve PrintData leaves right of the parts drawing for the printout summary.
    ''' </summary>
    Private Const VIG_PRINT_WDTH As Integer = 150
    ''' <summary>
    ''' Thickness in pixels of a line sensor, which has no height.
    ''' </summary>
    Private Const VIG_LINE_SENSOR_PX As Integer = 2

    ''' <summary>
    ''' Draws the vignetting of standard system lSystem (an index as Systems.FindSystemForItem gives
    ''' it) into a new bitmap shown in picDrawing. lSystem below 1 (no system) draws a blank picture;
    ''' a zero-size client area draws nothing and leaves bitmapFOV as it was.
    ''' </summary>
    Public Sub PlotVignet(ByVal picDrawing As System.Windows.Forms.PictureBox, ByRef bitmapFOV As Bitmap, _
                          ByVal lSystem As Integer)
        Dim rectDrawing As Rectangle = picDrawing.ClientRectangle
        Dim objGraphicsFOV As System.Drawing.Graphics

        If (rectDrawing.Width <= 0) Or (rectDrawing.Height <= 0) Then
            Exit Sub
        End If

        bitmapFOV = New Bitmap(rectDrawing.Width, rectDrawing.Height)
        objGraphicsFOV = Graphics.FromImage(bitmapFOV)
        objGraphicsFOV.Clear(Color.White)

        If lSystem >= 1 Then
            PlotVignetDraw(objGraphicsFOV, Rectangle.Inflate(rectDrawing, -VIG_GAP, -VIG_GAP), _
                           Systems.getVigFOVDrgInfo(lSystem), False)
        End If

        picDrawing.Image = bitmapFOV
        objGraphicsFOV.Dispose()
    End Sub

    ''' <summary>
    ''' The printout's vignetting summary for system lSystem, in the reserve right of the parts
    ''' drawing rectPic, as high as the drawing. sY is left unchanged; the caller advances it.
    ''' </summary>
    Public Sub PlotVignetInPrintout(ByVal objGraphics As System.Drawing.Graphics, ByVal rectMargin As Rectangle, _
                                    ByVal rectPic As Rectangle, ByRef sY As Single, ByVal lSystem As Integer)
        Dim rectVig As Rectangle

        rectVig = New Rectangle(rectPic.Right + VIG_GAP, rectPic.Top, _
                                Math.Min(VIG_PRINT_WDTH, rectMargin.Right - rectPic.Right - VIG_GAP), rectPic.Height)
        If (rectVig.Width <= 0) Or (rectVig.Height <= 0) Then
            Exit Sub
        End If
        PlotVignetDraw(objGraphics, rectVig, Systems.getVigFOVDrgInfo(lSystem), True)
    End Sub

    ''' <summary>
    ''' Draws the image circle and the sensor in object space inside rectMid, with a caption above
    ''' and the vignetting text below. The key dimension is the specified object size dimension
    ''' (the length for a line sensor); the sensor is vignetted there when the image circle is
    ''' smaller than that dimension. The corners outside the circle are shaded (salmon) as in
    ''' SystemMivanexVignet.
    ''' </summary>
    Private Sub PlotVignetDraw(ByVal objGraphicsFOV As System.Drawing.Graphics, ByVal rectMid As Rectangle, _
                               ByVal tVig As VignetFOVData_Standard, ByVal bForPrintout As Boolean)
        Dim objFont As System.Drawing.Font
        Dim objFontSmall As System.Drawing.Font
        Dim objPen As System.Drawing.Pen
        Dim penKey As System.Drawing.Pen
        Dim penGrey2 As System.Drawing.Pen
        Dim brushAqua As System.Drawing.Brush
        Dim stringFormat As StringFormat
        Dim fontsize As SizeF
        Dim rectInner As Rectangle
        Dim rectSensor As Rectangle
        Dim rectCirc As Rectangle
        Dim sSensorHeight As Single
        Dim sSensorWidth As Single
        Dim sSensorDia As Single
        Dim sFOVMax As Single
        Dim sMagAbs As Single
        Dim sKeyDim As Single
        Dim sScale As Single
        Dim nCX As Integer
        Dim nCY As Integer
        Dim nW As Integer
        Dim nH As Integer
        Dim nD As Integer
        Dim ptKey As Point
        Dim bLine As Boolean
        Dim bVignetted As Boolean
        Dim szKey As String
        Dim szMsg As String

        SystemStandardSetup.getFOVData(tVig, sSensorHeight, sSensorWidth, sSensorDia, sFOVMax)
        sMagAbs = Math.Abs(tVig.sMag)
        If (sMagAbs <= 0) Or (sSensorDia <= 0) Then
            Exit Sub
        End If
        ' Object space: the sensor and the image circle seen through the magnification.
        sSensorHeight = sSensorHeight / sMagAbs
        sSensorWidth = sSensorWidth / sMagAbs
        sSensorDia = sSensorDia / sMagAbs
        sFOVMax = sFOVMax / sMagAbs
        bLine = (tVig.sDim2 = 0)

        objFont = New System.Drawing.Font(FontMV.FontForDrg(), 8, FontStyle.Regular)
        objFontSmall = New System.Drawing.Font(FontMV.FontForDrg(), 7, FontStyle.Regular)
        objPen = New System.Drawing.Pen(System.Drawing.Color.CadetBlue, 2)
        penGrey2 = New System.Drawing.Pen(System.Drawing.Color.DarkGray, 2)
        brushAqua = New SolidBrush(Color.LightCyan)
        stringFormat = New StringFormat
        stringFormat.Alignment = StringAlignment.Center
        objGraphicsFOV.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        ' Text bands: one line above for the caption, two below for the vignetting text.
        fontsize = objGraphicsFOV.MeasureString("1000x", objFont)
        rectInner = New Rectangle(rectMid.Left, CInt(rectMid.Top + fontsize.Height), rectMid.Width, _
                                  CInt(rectMid.Height - 3 * fontsize.Height))
        If (rectInner.Width <= 0) Or (rectInner.Height <= 0) Then
            Exit Sub
        End If

        ' One scale for both axes, so that the larger of the sensor and the circle fills the area.
        sScale = Math.Min(rectInner.Width / Math.Max(sSensorWidth, sFOVMax), _
                          rectInner.Height / Math.Max(sSensorHeight, sFOVMax))
        nCX = rectInner.Left + rectInner.Width \ 2
        nCY = rectInner.Top + rectInner.Height \ 2
        nW = CInt(sSensorWidth * sScale)
        nH = Math.Max(CInt(sSensorHeight * sScale), VIG_LINE_SENSOR_PX)
        nD = CInt(sFOVMax * sScale)
        rectSensor = New Rectangle(nCX - nW \ 2, nCY - nH \ 2, nW, nH)
        rectCirc = New Rectangle(nCX - nD \ 2, nCY - nD \ 2, nD, nD)

        If bLine Then
            sKeyDim = sSensorWidth
            szKey = "length"
            ptKey = New Point(rectSensor.Right, nCY)
        Else
            Select Case tVig.nSpecObjSizeDimType
                Case SpecObjSizeDim.enSOS_width
                    sKeyDim = sSensorWidth
                    szKey = "width"
                    ptKey = New Point(rectSensor.Right, nCY)
                Case SpecObjSizeDim.enSOS_dia
                    sKeyDim = sSensorDia
                    szKey = "diagonal"
                    ptKey = New Point(rectSensor.Right, rectSensor.Top)
                Case Else
                    sKeyDim = sSensorHeight
                    szKey = "height"
                    ptKey = New Point(nCX, rectSensor.Top)
            End Select
        End If
        bVignetted = sKeyDim > sFOVMax

        If Not bForPrintout Then
            Dim brushHatch1 As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.BackwardDiagonal, Color.FromArgb(25, 0, 0, 0), Color.White)
            objGraphicsFOV.FillRectangle(brushHatch1, rectInner)
            brushHatch1.Dispose()
        End If
        objGraphicsFOV.FillEllipse(brushAqua, rectCirc)
        If sFOVMax >= sSensorDia Then
            ' The circle surrounds the whole sensor.
            objGraphicsFOV.FillRectangle(Brushes.White, rectSensor)
        Else
            ' The corners outside the circle stay salmon: the circle is painted white inside the
            ' sensor only.
            objGraphicsFOV.FillRectangle(Brushes.Salmon, rectSensor)
            objGraphicsFOV.SetClip(rectSensor)
            objGraphicsFOV.FillEllipse(Brushes.White, rectCirc)
            objGraphicsFOV.ResetClip()
        End If
        objGraphicsFOV.DrawEllipse(penGrey2, rectCirc)
        objGraphicsFOV.DrawRectangle(objPen, rectSensor)

        If bVignetted Then
            penKey = New Pen(Color.Red, 4)
        Else
            penKey = New Pen(Color.Green, 4)
        End If
        objGraphicsFOV.DrawLine(penKey, nCX, nCY, ptKey.X, ptKey.Y)

        ' Caption above, vignetting text below.
        PrintData.PrintTextThenBackground(objGraphicsFOV, objFont, "FOV - mag " & Format(tVig.sMag, "0.0##x"), _
                                          rectMid, stringFormat, True, False, Brushes.Black)
        szMsg = "Sensor FOV " & szKey & " is "
        If bVignetted Then
            szMsg = szMsg & Format(1 - sFOVMax / sKeyDim, "0% vignetted")
        Else
            szMsg = szMsg & "unvignetted"
        End If
        szMsg = szMsg & vbCrLf & "[Object space " & Format(sKeyDim, "0.0#mm") & " cf " & Format(sFOVMax, "0.0#mm]")
        PrintData.PrintTextThenBackground(objGraphicsFOV, objFontSmall, szMsg, rectMid, _
                                          stringFormat, False, False, Brushes.Black)

        penKey.Dispose()
        penGrey2.Dispose()
        objPen.Dispose()
        brushAqua.Dispose()
        objFont.Dispose()
        objFontSmall.Dispose()
    End Sub

End Module
