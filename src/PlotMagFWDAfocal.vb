''' <summary>
''' Limits on the afocal systems (MagX family 4, Mivanex family 5) and the plot of magnification
''' against free working distance shown by frmAfocalLimits and frmMivanexSetup. Mags are signed
''' (afocal mags are negative); limits, plot and hit tests work on their magnitudes.
''' </summary>
Module PlotMagFWDAfocal

#Region "Limits: types"
    ''' <summary>
    ''' Values are the item order of frmAfocalLimits.cmbLimFWDType: "Use data file values",
    ''' "Limits in mm", "Limits in %".
    ''' </summary>
    Public Enum AfocalLimFWDType
        ALFWD_DEFAULT = 0
        ALFWD_MM = 1
        ALFWD_PC = 2
    End Enum

    ''' <summary>
    ''' One set of limits. Every Integer is a list index into the value lists below, the same index
    ''' the combo boxes show. A Structure, so the dialogs edit a copy and Cancel stores nothing.
    ''' </summary>
    Public Structure AfocalConstraints
        Dim nLimFWDType As AfocalLimFWDType
        Dim nLimFWDMinMM As Integer
        Dim nLimFWDMaxMM As Integer
        Dim nLimFWDMinPC As Integer
        Dim nLimFWDMaxPC As Integer
        Dim nLimMAG As Integer
        Dim nAfocalMaxNos As Integer
        Dim bAfocalMaxNosMivanexOnly As Boolean
    End Structure
#End Region

#Region "Limits: values"
    ' The value lists behind the combo boxes. No data gives them: these are plain values picked
    ' for the lists.
    ''' <summary>FWD offsets below and above the target, mm.</summary>
    Private ReadOnly msLimFWDMM() As Single = {2, 5, 10, 20, 30, 50, 100}
    ''' <summary>FWD offsets below and above the target, % of the target.</summary>
    Private ReadOnly msLimFWDPC() As Single = {5, 10, 20, 30, 50}
    ''' <summary>Magnification tolerance about the target, %.</summary>
    Private ReadOnly msLimMagPC() As Single = {5, 10, 20, 30, 50}
    ''' <summary>Most afocal systems kept; 0 keeps all.</summary>
    Private ReadOnly mnAfocalMaxNos() As Integer = {0, 1, 2, 3, 5, 10, 20, 50}

    ' Default list indexes: plain choices, no data gives them.
    Private Const LIM_FWD_MM_DEF As Integer = 2         ' 10 mm
    Private Const LIM_FWD_PC_DEF As Integer = 2         ' 20 %
    Private Const LIM_MAG_PC_DEF As Integer = 2         ' 20 %
    Private Const AFOCAL_MAX_NOS_DEF As Integer = 5     ' 10 systems
    Private Const AFOCAL_MAX_NOS_MIVANEX_ONLY_DEF As Boolean = True

    ''' <summary>Applied limits, read by the search.</summary>
    Private mtLimValues As AfocalConstraints = LimValuesDefault()
    ''' <summary>Limits accepted in frmAfocalLimits, waiting for LimValuesTempApply.</summary>
    Private mtLimValuesTemp As AfocalConstraints = LimValuesDefault()

    Private Function LimValuesDefault() As AfocalConstraints
        Dim t As AfocalConstraints
        t.nLimFWDType = AfocalLimFWDType.ALFWD_DEFAULT
        t.nLimFWDMinMM = LIM_FWD_MM_DEF
        t.nLimFWDMaxMM = LIM_FWD_MM_DEF
        t.nLimFWDMinPC = LIM_FWD_PC_DEF
        t.nLimFWDMaxPC = LIM_FWD_PC_DEF
        t.nLimMAG = LIM_MAG_PC_DEF
        t.nAfocalMaxNos = AFOCAL_MAX_NOS_DEF
        t.bAfocalMaxNosMivanexOnly = AFOCAL_MAX_NOS_MIVANEX_ONLY_DEF
        Return t
    End Function

    ''' <summary>
    ''' A copy of the applied limits.
    ''' </summary>
    Public Function LimValues() As AfocalConstraints
        Return mtLimValues
    End Function

    ''' <summary>
    ''' Keeps limits for this program run; they take effect at LimValuesTempApply.
    ''' </summary>
    Public Sub LimValuesTempStore(ByVal t As AfocalConstraints)
        mtLimValuesTemp = t
    End Sub

    Public Sub LimValuesTempApply()
        mtLimValues = mtLimValuesTemp
    End Sub
#End Region

#Region "Limits: combo boxes"
    ''' <summary>
    ''' Fills both FWD limit lists for the type in t: mm offsets for ALFWD_MM, % offsets otherwise
    ''' (the default type shows the % values, disabled by the form).
    ''' </summary>
    Public Sub FillCombosFWD(ByVal cmbMin As ComboBox, ByVal cmbMax As ComboBox, ByVal t As AfocalConstraints)
        If t.nLimFWDType = AfocalLimFWDType.ALFWD_MM Then
            FillComboValues(cmbMin, msLimFWDMM, "-", "mm", t.nLimFWDMinMM)
            FillComboValues(cmbMax, msLimFWDMM, "+", "mm", t.nLimFWDMaxMM)
        Else
            FillComboValues(cmbMin, msLimFWDPC, "-", "%", t.nLimFWDMinPC)
            FillComboValues(cmbMax, msLimFWDPC, "+", "%", t.nLimFWDMaxPC)
        End If
    End Sub

    Public Sub FillComboMag(ByVal cmb As ComboBox, ByVal t As AfocalConstraints)
        FillComboValues(cmb, msLimMagPC, "±", "%", t.nLimMAG)
    End Sub

    Public Sub FillComboAfocalMaxNos(ByVal cmb As ComboBox, ByVal t As AfocalConstraints)
        Dim nItem As Integer
        With cmb
            .Items.Clear()
            For nItem = 0 To mnAfocalMaxNos.Length - 1
                If mnAfocalMaxNos(nItem) <= 0 Then
                    .Items.Add("All")
                Else
                    .Items.Add(CStr(mnAfocalMaxNos(nItem)))
                End If
            Next
            .SelectedIndex = t.nAfocalMaxNos
        End With
    End Sub

    Private Sub FillComboValues(ByVal cmb As ComboBox, ByVal sValues() As Single, _
                                ByVal szPrefix As String, ByVal szUnit As String, ByVal nSel As Integer)
        Dim nItem As Integer
        With cmb
            .Items.Clear()
            For nItem = 0 To sValues.Length - 1
                .Items.Add(szPrefix & Format(sValues(nItem), "0") & szUnit)
            Next
            .SelectedIndex = nSel
        End With
    End Sub
#End Region

#Region "Limits: tests used by the search"
    ''' <summary>
    ''' Count cap on afocal systems from the applied limits; 0 means no cap.
    ''' </summary>
    Public Function SystemsAfocalMax() As Integer
        Return mnAfocalMaxNos(mtLimValues.nAfocalMaxNos)
    End Function

    ''' <summary>
    ''' True when the cap applies to Mivanex (family 5) systems only.
    ''' </summary>
    Public Function SystemsAfocalMaxOptemsOnly() As Boolean
        Return mtLimValues.bAfocalMaxNosMivanexOnly
    End Function

    Public Function SystemsAfocalFWDType() As AfocalLimFWDType
        Return mtLimValues.nLimFWDType
    End Function

    ''' <summary>
    ''' FWD test of one afocal lens against the theory FWD, with the applied mm or % values and the
    ''' type given. ALFWD_DEFAULT: the theory FWD lies in the lens's data file range. ALFWD_MM and
    ''' ALFWD_PC: the lens FWD lies in the window about the theory FWD.
    ''' </summary>
    Public Function IsSuitableLensFWDAfocal(ByVal sFWDTheory As Single, ByVal sFWDLens As Single, _
                                            ByVal sFWDLensMin As Single, ByVal sFWDLensMax As Single, _
                                            ByVal nLimFWDType As AfocalLimFWDType) As Boolean
        Dim t As AfocalConstraints = mtLimValues
        t.nLimFWDType = nLimFWDType
        Return IsFWDInLimits(sFWDTheory, sFWDLens, sFWDLensMin, sFWDLensMax, t)
    End Function

    ''' <summary>
    ''' Magnification window about the theory mag from the applied % value, with the theory mag's
    ''' sign; callers compare magnitudes.
    ''' </summary>
    Public Sub MagMaxMinModifiedAfocal(ByVal sMagTheory As Single, ByRef sMagMinOut As Single, ByRef sMagMaxOut As Single)
        MagLimsGet(sMagTheory, mtLimValues, sMagMinOut, sMagMaxOut)
    End Sub

    Public Function IsLensInGoodMagRangeAfocal(ByVal sMagTheory As Single, ByVal sMagLens As Single) As Boolean
        Return IsMagInLimits(sMagTheory, sMagLens, mtLimValues)
    End Function

    ''' <summary>
    ''' FWD window about the target for the mm and % types. Returns False for the default type,
    ''' which has no window of its own.
    ''' </summary>
    Private Function FWDLimsGet(ByVal sFWDTarg As Single, ByVal t As AfocalConstraints, _
                                ByRef sFWDMin As Single, ByRef sFWDMax As Single) As Boolean
        Select Case t.nLimFWDType
            Case AfocalLimFWDType.ALFWD_MM
                sFWDMin = sFWDTarg - msLimFWDMM(t.nLimFWDMinMM)
                sFWDMax = sFWDTarg + msLimFWDMM(t.nLimFWDMaxMM)
                Return True
            Case AfocalLimFWDType.ALFWD_PC
                sFWDMin = sFWDTarg * (1.0! - msLimFWDPC(t.nLimFWDMinPC) / 100.0!)
                sFWDMax = sFWDTarg * (1.0! + msLimFWDPC(t.nLimFWDMaxPC) / 100.0!)
                Return True
            Case Else
                Return False
        End Select
    End Function

    Private Function IsFWDInLimits(ByVal sFWDTarg As Single, ByVal sFWDLens As Single, _
                                   ByVal sFWDLensMin As Single, ByVal sFWDLensMax As Single, _
                                   ByVal t As AfocalConstraints) As Boolean
        Dim sFWDMin As Single, sFWDMax As Single
        If FWDLimsGet(sFWDTarg, t, sFWDMin, sFWDMax) Then
            Return sFWDLens >= sFWDMin And sFWDLens <= sFWDMax
        Else
            Return sFWDTarg >= sFWDLensMin And sFWDTarg <= sFWDLensMax
        End If
    End Function

    Private Sub MagLimsGet(ByVal sMagTarg As Single, ByVal t As AfocalConstraints, _
                           ByRef sMagMin As Single, ByRef sMagMax As Single)
        Dim sFrac As Single = msLimMagPC(t.nLimMAG) / 100.0!
        sMagMin = sMagTarg * (1.0! - sFrac)
        sMagMax = sMagTarg * (1.0! + sFrac)
    End Sub

    ''' <summary>
    ''' Magnitudes are compared, and a zero limit leaves that side open, as in
    ''' Systems.IsLensInGoodMagRange.
    ''' </summary>
    Private Function IsMagInLimits(ByVal sMagTarg As Single, ByVal sMagLens As Single, ByVal t As AfocalConstraints) As Boolean
        Dim sMagMin As Single, sMagMax As Single
        MagLimsGet(sMagTarg, t, sMagMin, sMagMax)
        If sMagMax <> 0 And Math.Abs(sMagLens) > Math.Abs(sMagMax) Then
            Return False
        End If
        If sMagMin <> 0 And Math.Abs(sMagLens) < Math.Abs(sMagMin) Then
            Return False
        End If
        Return True
    End Function

    Private Function IsSysInLimits(ByVal tLens As Lenses.LensData, ByVal sMagTarg As Single, ByVal sFWDTarg As Single, _
                                   ByVal t As AfocalConstraints) As Boolean
        With tLens
            Return IsFWDInLimits(sFWDTarg, .tAfocal.sFWD, .tAfocal.sFWDMin, .tAfocal.sFWDMax, t) _
                And IsMagInLimits(sMagTarg, .sMagMin, t)
        End With
    End Function
#End Region

#Region "Systems within limits"
    ''' <summary>
    ''' Lens numbers (for Lenses.LensGet) of the afocal lenses usable in the current SWIR mode.
    ''' Built on first use after the lens data is read; PlotAfocalSWIRSwap clears it.
    ''' </summary>
    Private mnAfocalLenses As List(Of Short) = Nothing
    ''' <summary>
    ''' Lens numbers found by CalcSysInLimits, best first, after the count cap.
    ''' </summary>
    Private mnSysInLimits As New List(Of Short)

    Private Function AfocalLenses() As List(Of Short)
        Dim nLens As Short
        Dim tLens As Lenses.LensData
        If mnAfocalLenses Is Nothing Then
            mnAfocalLenses = New List(Of Short)
            For nLens = 1 To Lenses.LensNos()
                tLens = Lenses.LensGet(nLens)
                If tLens.bAFFocal Then
                    ' The SWIR-only mode keeps the Mivanex systems that have a SWIR alternative, as
                    ' ValteLixConsts.IsSuitableLensType does for the search.
                    If tLens.n_LensFamily <> ValteLixConsts.CyneTiaLensType.enLT_Mivanex _
                            Or Not SystemMivanexSWIR.MivanexSWIROnly _
                            Or tLens.tAfocalMivanex.bSWIRAlt Then
                        mnAfocalLenses.Add(nLens)
                    End If
                End If
            Next
        End If
        Return mnAfocalLenses
    End Function

    ''' <summary>
    ''' Sort key for the systems within limits, lower is closer to the target: relative mag error
    ''' plus relative FWD error, equal weights (a plain choice).
    ''' </summary>
    Private Function AfocalSysMerit(ByVal tLens As Lenses.LensData, ByVal sMagTarg As Single, ByVal sFWDTarg As Single) As Single
        Return Math.Abs(Math.Abs(tLens.sMagMin) - Math.Abs(sMagTarg)) / Math.Abs(sMagTarg) _
            + Math.Abs(tLens.tAfocal.sFWD - sFWDTarg) / Math.Abs(sFWDTarg)
    End Function

    ''' <summary>
    ''' Finds the afocal systems within the limits t (not the applied ones) for the targets, best
    ''' first, and applies the count cap of t the way Systems.SystemsAfocalLimitNos does: to all
    ''' afocal systems, or with bAfocalMaxNosMivanexOnly to the Mivanex ones only.
    ''' </summary>
    Public Sub CalcSysInLimits(ByVal sMagTarg As Single, ByVal sFWDTarg As Single, ByVal t As AfocalConstraints)
        Dim tLens As Lenses.LensData
        Dim nLens As Short
        Dim alLens As New List(Of Short)
        Dim alMerit As New List(Of Single)
        Dim anLens() As Short
        Dim asMerit() As Single
        Dim nMax As Integer = mnAfocalMaxNos(t.nAfocalMaxNos)
        Dim nCapped As Integer = 0

        For Each nLens In AfocalLenses()
            tLens = Lenses.LensGet(nLens)
            If IsSysInLimits(tLens, sMagTarg, sFWDTarg, t) Then
                alLens.Add(nLens)
                alMerit.Add(AfocalSysMerit(tLens, sMagTarg, sFWDTarg))
            End If
        Next
        anLens = alLens.ToArray()
        asMerit = alMerit.ToArray()
        Array.Sort(asMerit, anLens)

        mnSysInLimits.Clear()
        For Each nLens In anLens
            If Not t.bAfocalMaxNosMivanexOnly _
                    Or Lenses.LensGet(nLens).n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                nCapped = nCapped + 1
                If nMax > 0 And nCapped > nMax Then
                    Continue For
                End If
            End If
            mnSysInLimits.Add(nLens)
        Next
    End Sub

    ''' <summary>
    ''' Label text for the limits t about the targets, e.g. "Current Limits / FWD: 32 - 150mm /
    ''' Mag: 4x - 6x".
    ''' </summary>
    Public Sub AfocalMagFWDLimsDisplay(ByVal lbl As Label, ByVal sMagTarg As Single, ByVal sFWDTarg As Single, _
                                       ByVal t As AfocalConstraints)
        Dim sFWDMin As Single, sFWDMax As Single
        Dim sMagMin As Single, sMagMax As Single
        Dim szFWD As String

        If FWDLimsGet(sFWDTarg, t, sFWDMin, sFWDMax) Then
            szFWD = Format(sFWDMin, "0") & " - " & Format(sFWDMax, "0") & "mm"
        Else
            szFWD = "data file ranges"
        End If
        MagLimsGet(sMagTarg, t, sMagMin, sMagMax)
        lbl.Text = "Current Limits" & vbCrLf & "FWD: " & szFWD & vbCrLf & _
            "Mag: " & Format(Math.Abs(sMagMin), "0.0#") & "x - " & Format(Math.Abs(sMagMax), "0.0#") & "x"
    End Sub

    ''' <summary>
    ''' Lists the systems found by the last CalcSysInLimits, best first.
    ''' </summary>
    Public Sub AfocalSolutionsDisplay(ByVal lst As ListBox, ByVal t As AfocalConstraints)
        Dim nLens As Short
        Dim tLens As Lenses.LensData
        With lst
            .Items.Clear()
            For Each nLens In mnSysInLimits
                tLens = Lenses.LensGet(nLens)
                .Items.Add(tLens.szName & "   " & Format(Math.Abs(tLens.sMagMin), "0.0#") & "x   FWD " & _
                           Format(tLens.tAfocal.sFWD, "0") & "mm")
            Next
            If mnSysInLimits.Count = 0 Then
                .Items.Add("No afocal systems within these limits")
            End If
        End With
    End Sub
#End Region

#Region "Plot"
    ''' <summary>
    ''' Plot option buttons, drawn above the plot; each value indexes mrectPlotButtons and
    ''' mbPlotOption.
    ''' </summary>
    Private Enum PlotButtons
        PB_MAGX = 0
        PB_MIVANEX = 1
        PB_ZOOM = 2
    End Enum

    Private Enum PlotScaleLims
        PSL_X_MIN = 0
        PSL_X_MAX = 1
        PSL_Y_MIN = 2
        PSL_Y_MAX = 3
    End Enum

    Private Structure DrawScales
        Dim sSFXX As Single
        Dim sSFYY As Single
        Dim nOffsetXX As Integer
        Dim nOffsetYY As Integer
    End Structure

    ''' <summary>
    ''' One plotted system, in pixels of the last drawing, for the hit tests.
    ''' </summary>
    Private Structure PlotPoint
        Dim nLens As Short
        Dim nLensFamily As Short
        Dim nX As Integer
        Dim nY As Integer
    End Structure

    ' Plain drawing sizes, pixels.
    Private Const PLOT_MARKER As Integer = 7            ' system marker size
    Private Const PLOT_HIT_RADIUS As Integer = 6        ' a click this near a marker hits it
    Private Const PLOT_TARGET As Integer = 8            ' radius of the target circle
    Private Const PLOT_TARGET_TICK As Integer = 5       ' length of the target's ticks
    Private Const PLOT_X_MARGIN As Double = 0.05        ' decades kept clear at both ends of the mag axis
    Private Const PLOT_GRID_LINES_Y As Integer = 5      ' about this many FWD grid lines

    Private mtDrawScales As DrawScales
    ''' <summary>
    ''' Axis limits: X in log10 of the magnitude of the mag, Y in mm FWD.
    ''' </summary>
    Private msScaleLims() As Single = {-1.0!, 1.0!, 0.0!, 1.0!}
    Private mRectSubWinHitChk As Rectangle
    Private mrectPlotButtons(2) As Rectangle
    ''' <summary>
    ''' Show MagX systems, show Mivanex systems, show the Mivanex zoom ranges.
    ''' </summary>
    Private mbPlotOption() As Boolean = {True, True, False}
    Private mtPlotPoints As New List(Of PlotPoint)
    ''' <summary>
    ''' Lens numbers hit by the last PlotHitCheckSystems, nearest first.
    ''' </summary>
    Private mnHitLenses As New List(Of Short)

    ''' <summary>
    ''' Draws the afocal systems (x = magnification, log scale; y = FWD), the limits t about the
    ''' target and the target itself into a new bitmap shown by pic. A zero-size client area draws
    ''' nothing.
    ''' </summary>
    Public Sub PlotAfocalMagFWD(ByVal pic As PictureBox, ByRef bitmapPlot As Bitmap, _
                                ByVal sMagTarg As Single, ByVal sFWDTarg As Single, ByVal t As AfocalConstraints)
        Dim objFont As System.Drawing.Font
        Dim objFontSmall As System.Drawing.Font
        Dim objPen As System.Drawing.Pen
        Dim objBrush As System.Drawing.Brush
        Dim objGraphics As System.Drawing.Graphics
        Dim rectDrawing As Rectangle = pic.ClientRectangle

        If (rectDrawing.Width <= 0) Or (rectDrawing.Height <= 0) Then
            Exit Sub
        End If

        PlotPrepFontsPenBrush(objFont, objFontSmall, objPen, objBrush)

        bitmapPlot = New Bitmap(rectDrawing.Width, rectDrawing.Height)
        objGraphics = Graphics.FromImage(bitmapPlot)
        objGraphics.Clear(Color.White)

        Plot01Draw(objGraphics, objFont, objFontSmall, objPen, objBrush, _
                   Plot02aRectMid(rectDrawing), sMagTarg, sFWDTarg, t)

        pic.Image = bitmapPlot

        ' objBrush is the shared Brushes.Black and is not disposed.
        objFont.Dispose()
        objFontSmall.Dispose()
        objPen.Dispose()
        objGraphics.Dispose()
    End Sub

    ''' <summary>The fonts, pen and brush of both magnification/working-distance plots.</summary>
    Friend Sub PlotPrepFontsPenBrush(ByRef objFont As System.Drawing.Font, ByRef objFontSmall As System.Drawing.Font, _
        ByRef objPen As System.Drawing.Pen, ByRef objBrush As System.Drawing.Brush)
        objBrush = System.Drawing.Brushes.Black
        objFont = New System.Drawing.Font(FontMV.FontForDrg(), 8, FontStyle.Regular)
        objFontSmall = New System.Drawing.Font(FontMV.FontForDrg(), 7, FontStyle.Regular)
        objPen = New System.Drawing.Pen(System.Drawing.Color.DimGray, 1)
    End Sub

    ''' <summary>
    ''' Layout, scales, limits, grid, systems, target, then buttons; each layer paints over the
    ''' earlier ones.
    ''' </summary>
    Private Sub Plot01Draw(ByVal objGraphics As System.Drawing.Graphics, _
        ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, _
        ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, _
        ByVal rectPictMid As Rectangle, ByVal sMagTarg As Single, ByVal sFWDTarg As Single, _
        ByVal t As AfocalConstraints)

        Dim rectPictInner As Rectangle
        Dim fontsize As SizeF

        objGraphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        fontsize = objGraphics.MeasureString("1000x", objFont)
        rectPictInner = Plot02bRectInner(fontsize, rectPictMid)
        ' Clicks inside the drawing area are never button presses.
        mRectSubWinHitChk = rectPictInner

        Plot03SetupScales(sMagTarg, sFWDTarg, t, rectPictInner)

        objGraphics.FillRectangle(Brushes.WhiteSmoke, rectPictInner)
        objGraphics.SetClip(rectPictInner)
        Plot04Limits(objGraphics, sMagTarg, sFWDTarg, t)
        objGraphics.ResetClip()
        Plot05Grid(objGraphics, objFontSmall, objBrush, rectPictInner)
        objGraphics.DrawRectangle(objPen, rectPictInner)
        objGraphics.SetClip(rectPictInner)
        Plot06Systems(objGraphics, objPen, sMagTarg, sFWDTarg, t)
        Plot07Target(objGraphics, sMagTarg, sFWDTarg)
        objGraphics.ResetClip()
        Plot08Text(objGraphics, objFont, objBrush, rectPictMid, rectPictInner)
        Plot09DrawButtons(objGraphics, objFontSmall, objPen, objBrush, rectPictMid)
    End Sub

    Private Function Plot02aRectMid(ByVal rectDrawing As Rectangle) As Rectangle
        Return New Rectangle(6, 6, rectDrawing.Width - 2 * 6, rectDrawing.Height - 2 * 6)
    End Function

    ''' <summary>
    ''' Leaves room for the FWD labels on the left, a row for the buttons at the top and two text
    ''' lines (mag labels and axis title) at the bottom.
    ''' </summary>
    Private Function Plot02bRectInner(ByVal sizeOfString As SizeF, ByVal rectPictMid As Rectangle) As Rectangle
        Dim nLeft As Integer = CInt(sizeOfString.Width)
        Dim nTop As Integer = CInt(sizeOfString.Height * 1.5)
        Dim nBottom As Integer = CInt(sizeOfString.Height * 2.5)
        Dim nRight As Integer = CInt(sizeOfString.Width / 2)
        Return New Rectangle(rectPictMid.Left + nLeft, rectPictMid.Top + nTop, _
            Math.Max(rectPictMid.Width - nLeft - nRight, 1), Math.Max(rectPictMid.Height - nTop - nBottom, 1))
    End Function

    ''' <summary>
    ''' X spans whole decades around the magnitudes shown and the target; Y runs from 0 to a round
    ''' value above the FWDs shown, their limits and the target.
    ''' </summary>
    Private Sub Plot03SetupScales(ByVal sMagTarg As Single, ByVal sFWDTarg As Single, _
                                  ByVal t As AfocalConstraints, ByVal rectPictInner As Rectangle)
        Dim sMagLo As Single = Single.MaxValue
        Dim sMagHi As Single = 0.0!
        Dim sFWDHi As Single = 0.0!
        Dim sFWDMin As Single, sFWDMax As Single
        Dim sMagMin As Single, sMagMax As Single
        Dim nLens As Short
        Dim tLens As Lenses.LensData
        Dim sMag As Single
        Dim sStep As Single
        Dim sXMin As Single, sXMax As Single

        For Each nLens In AfocalLenses()
            tLens = Lenses.LensGet(nLens)
            If IsPlotted(tLens) Then
                sMag = Math.Abs(tLens.sMagMin)
                If sMag > 0 Then
                    sMagLo = Math.Min(sMagLo, sMag)
                    sMagHi = Math.Max(sMagHi, sMag)
                End If
                If IsZoomPlotted(tLens) Then
                    sMagLo = Math.Min(sMagLo, tLens.tAfocalMivanex.sMagLo(PlotZoomIndex()))
                    sMagHi = Math.Max(sMagHi, tLens.tAfocalMivanex.sMagHi(PlotZoomIndex()))
                End If
                sFWDHi = Math.Max(sFWDHi, tLens.tAfocal.sFWD)
                If t.nLimFWDType = AfocalLimFWDType.ALFWD_DEFAULT Then
                    sFWDHi = Math.Max(sFWDHi, tLens.tAfocal.sFWDMax)
                End If
            End If
        Next
        If sMagTarg <> 0 Then
            MagLimsGet(sMagTarg, t, sMagMin, sMagMax)
            sMagLo = Math.Min(sMagLo, Math.Abs(sMagMin))
            sMagHi = Math.Max(sMagHi, Math.Abs(sMagMax))
        End If
        sFWDHi = Math.Max(sFWDHi, sFWDTarg)
        If FWDLimsGet(sFWDTarg, t, sFWDMin, sFWDMax) Then
            sFWDHi = Math.Max(sFWDHi, sFWDMax)
        End If

        If sMagLo <= 0 Or sMagLo > sMagHi Then
            ' Nothing shown: one decade either side of 1x.
            sXMin = -1.0!
            sXMax = 1.0!
        Else
            ' The margin keeps a marker on a whole decade off the edge.
            sXMin = CSng(Math.Floor(Math.Log10(sMagLo) - PLOT_X_MARGIN))
            sXMax = CSng(Math.Ceiling(Math.Log10(sMagHi) + PLOT_X_MARGIN))
            If sXMax <= sXMin Then
                sXMax = sXMin + 1.0!
            End If
        End If
        If sFWDHi <= 0 Then
            sFWDHi = 100.0!
        End If
        sStep = PlotGridStep(sFWDHi)
        msScaleLims(PlotScaleLims.PSL_X_MIN) = sXMin
        msScaleLims(PlotScaleLims.PSL_X_MAX) = sXMax
        msScaleLims(PlotScaleLims.PSL_Y_MIN) = 0.0!
        msScaleLims(PlotScaleLims.PSL_Y_MAX) = CSng(Math.Ceiling(sFWDHi * 1.05 / sStep) * sStep)

        ' The origin pixel is the inner rectangle's bottom-left.
        mtDrawScales.nOffsetXX = rectPictInner.Left
        mtDrawScales.nOffsetYY = rectPictInner.Bottom
        mtDrawScales.sSFXX = rectPictInner.Width / (msScaleLims(PlotScaleLims.PSL_X_MAX) - msScaleLims(PlotScaleLims.PSL_X_MIN))
        mtDrawScales.sSFYY = rectPictInner.Height / (msScaleLims(PlotScaleLims.PSL_Y_MAX) - msScaleLims(PlotScaleLims.PSL_Y_MIN))
    End Sub

    ''' <summary>
    ''' A 1, 2 or 5 times power of ten step giving about PLOT_GRID_LINES_Y lines up to sRange.
    ''' </summary>
    Private Function PlotGridStep(ByVal sRange As Single) As Single
        Dim dRaw As Double = sRange / PLOT_GRID_LINES_Y
        Dim dPow As Double = Math.Pow(10, Math.Floor(Math.Log10(dRaw)))
        Dim dNorm As Double = dRaw / dPow
        If dNorm <= 1 Then
            Return CSng(dPow)
        ElseIf dNorm <= 2 Then
            Return CSng(2 * dPow)
        ElseIf dNorm <= 5 Then
            Return CSng(5 * dPow)
        Else
            Return CSng(10 * dPow)
        End If
    End Function

    ''' <summary>
    ''' The band of accepted mags and, for the mm and % types, FWDs about the target. The default
    ''' type has no FWD band; each system shows its data file range instead (Plot06Systems).
    ''' </summary>
    Private Sub Plot04Limits(ByVal objGraphics As System.Drawing.Graphics, ByVal sMagTarg As Single, _
                             ByVal sFWDTarg As Single, ByVal t As AfocalConstraints)
        Dim sMagMin As Single, sMagMax As Single
        Dim sFWDMin As Single, sFWDMax As Single
        Dim nXL As Integer, nXR As Integer, nYT As Integer, nYB As Integer
        Dim rectLims As Rectangle
        Dim brushLims As SolidBrush
        Dim penLims As System.Drawing.Pen

        If sMagTarg = 0 Then
            Exit Sub
        End If
        MagLimsGet(sMagTarg, t, sMagMin, sMagMax)
        nXL = cnvX(Math.Abs(sMagMin))
        nXR = cnvX(Math.Abs(sMagMax))
        If FWDLimsGet(sFWDTarg, t, sFWDMin, sFWDMax) Then
            nYT = cnvY(sFWDMax)
            nYB = cnvY(sFWDMin)
        Else
            nYT = cnvY(msScaleLims(PlotScaleLims.PSL_Y_MAX))
            nYB = cnvY(msScaleLims(PlotScaleLims.PSL_Y_MIN))
        End If
        rectLims = New Rectangle(Math.Min(nXL, nXR), Math.Min(nYT, nYB), Math.Abs(nXR - nXL), Math.Abs(nYB - nYT))
        brushLims = New SolidBrush(Color.FromArgb(70, Color.LimeGreen))
        objGraphics.FillRectangle(brushLims, rectLims)
        brushLims.Dispose()
        penLims = New System.Drawing.Pen(Color.ForestGreen, 1)
        penLims.DashStyle = Drawing2D.DashStyle.Dash
        objGraphics.DrawRectangle(penLims, rectLims)
        penLims.Dispose()
    End Sub

    ''' <summary>
    ''' Decade lines labelled with their mag, lighter lines at 2 to 9 times each decade, and FWD
    ''' lines labelled in mm.
    ''' </summary>
    Private Sub Plot05Grid(ByVal objGraphics As System.Drawing.Graphics, ByVal objFontSmall As System.Drawing.Font, _
                           ByVal objBrush As System.Drawing.Brush, ByVal rectPictInner As Rectangle)
        Dim nDecade As Integer
        Dim nSub As Integer
        Dim nX As Integer, nY As Integer
        Dim sMag As Single
        Dim sFWD As Single
        Dim sStep As Single
        Dim szLabel As String
        Dim stringFormat As New StringFormat
        Dim penGrid As New System.Drawing.Pen(Color.Gainsboro, 1)
        Dim penGridMain As New System.Drawing.Pen(Color.DarkGray, 1)

        stringFormat.Alignment = StringAlignment.Center
        For nDecade = CInt(msScaleLims(PlotScaleLims.PSL_X_MIN)) To CInt(msScaleLims(PlotScaleLims.PSL_X_MAX))
            sMag = CSng(Math.Pow(10, nDecade))
            nX = cnvX(sMag)
            objGraphics.DrawLine(penGridMain, nX, rectPictInner.Top, nX, rectPictInner.Bottom)
            szLabel = Format(sMag, "0.###") & "x"
            objGraphics.DrawString(szLabel, objFontSmall, objBrush, nX, rectPictInner.Bottom + 2, stringFormat)
            If nDecade < CInt(msScaleLims(PlotScaleLims.PSL_X_MAX)) Then
                For nSub = 2 To 9
                    nX = cnvX(sMag * nSub)
                    objGraphics.DrawLine(penGrid, nX, rectPictInner.Top, nX, rectPictInner.Bottom)
                Next
            End If
        Next

        stringFormat.Alignment = StringAlignment.Far
        stringFormat.LineAlignment = StringAlignment.Center
        sStep = PlotGridStep(msScaleLims(PlotScaleLims.PSL_Y_MAX))
        sFWD = 0.0!
        Do While sFWD <= msScaleLims(PlotScaleLims.PSL_Y_MAX)
            nY = cnvY(sFWD)
            objGraphics.DrawLine(penGrid, rectPictInner.Left, nY, rectPictInner.Right, nY)
            objGraphics.DrawString(Format(sFWD, "0"), objFontSmall, objBrush, rectPictInner.Left - 2, nY, stringFormat)
            sFWD = sFWD + sStep
        Loop

        penGrid.Dispose()
        penGridMain.Dispose()
    End Sub

    ''' <summary>
    ''' MagX systems as squares, Mivanex systems as circles, coloured when within the limits t,
    ''' grey otherwise. The default FWD type adds each system's data file FWD range as a vertical
    ''' line; the Zoom option adds each Mivanex zoom range as a horizontal line. The markers'
    ''' centres are kept for the hit tests.
    ''' </summary>
    Private Sub Plot06Systems(ByVal objGraphics As System.Drawing.Graphics, ByVal objPen As System.Drawing.Pen, _
                              ByVal sMagTarg As Single, ByVal sFWDTarg As Single, ByVal t As AfocalConstraints)
        Dim nLens As Short
        Dim tLens As Lenses.LensData
        Dim tPoint As PlotPoint
        Dim rectMarker As Rectangle
        Dim brushMarker As System.Drawing.Brush
        Dim penRange As New System.Drawing.Pen(Color.Silver, 1)
        Dim penZoom As New System.Drawing.Pen(Color.LightSteelBlue, 3)

        mtPlotPoints.Clear()
        For Each nLens In AfocalLenses()
            tLens = Lenses.LensGet(nLens)
            If IsPlotted(tLens) Then
                tPoint.nLens = nLens
                tPoint.nLensFamily = tLens.n_LensFamily
                tPoint.nX = cnvX(Math.Abs(tLens.sMagMin))
                tPoint.nY = cnvY(tLens.tAfocal.sFWD)
                mtPlotPoints.Add(tPoint)

                If t.nLimFWDType = AfocalLimFWDType.ALFWD_DEFAULT Then
                    objGraphics.DrawLine(penRange, tPoint.nX, cnvY(tLens.tAfocal.sFWDMin), tPoint.nX, cnvY(tLens.tAfocal.sFWDMax))
                End If
                If IsZoomPlotted(tLens) Then
                    objGraphics.DrawLine(penZoom, cnvX(tLens.tAfocalMivanex.sMagLo(PlotZoomIndex())), tPoint.nY, _
                                         cnvX(tLens.tAfocalMivanex.sMagHi(PlotZoomIndex())), tPoint.nY)
                End If
            End If
        Next

        ' Markers over all range lines.
        For Each tPoint In mtPlotPoints
            tLens = Lenses.LensGet(tPoint.nLens)
            rectMarker = New Rectangle(tPoint.nX - PLOT_MARKER \ 2, tPoint.nY - PLOT_MARKER \ 2, PLOT_MARKER, PLOT_MARKER)
            If Not IsSysInLimits(tLens, sMagTarg, sFWDTarg, t) Then
                brushMarker = Brushes.Gainsboro
            ElseIf tPoint.nLensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                brushMarker = Brushes.SteelBlue
            Else
                brushMarker = Brushes.SeaGreen
            End If
            If tPoint.nLensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                objGraphics.FillEllipse(brushMarker, rectMarker)
                objGraphics.DrawEllipse(objPen, rectMarker)
            Else
                objGraphics.FillRectangle(brushMarker, rectMarker)
                objGraphics.DrawRectangle(objPen, rectMarker)
            End If
        Next

        penRange.Dispose()
        penZoom.Dispose()
    End Sub

    Private Sub Plot07Target(ByVal objGraphics As System.Drawing.Graphics, ByVal sMagTarg As Single, ByVal sFWDTarg As Single)
        Dim nX As Integer, nY As Integer
        Dim penTarget As System.Drawing.Pen
        If sMagTarg = 0 Then
            Exit Sub
        End If
        nX = cnvX(Math.Abs(sMagTarg))
        nY = cnvY(sFWDTarg)
        ' A ring with outward ticks, so a system marker on the target stays visible.
        penTarget = New System.Drawing.Pen(Color.Red, 2)
        objGraphics.DrawEllipse(penTarget, nX - PLOT_TARGET, nY - PLOT_TARGET, 2 * PLOT_TARGET, 2 * PLOT_TARGET)
        objGraphics.DrawLine(penTarget, nX - PLOT_TARGET - PLOT_TARGET_TICK, nY, nX - PLOT_TARGET, nY)
        objGraphics.DrawLine(penTarget, nX + PLOT_TARGET, nY, nX + PLOT_TARGET + PLOT_TARGET_TICK, nY)
        objGraphics.DrawLine(penTarget, nX, nY - PLOT_TARGET - PLOT_TARGET_TICK, nX, nY - PLOT_TARGET)
        objGraphics.DrawLine(penTarget, nX, nY + PLOT_TARGET, nX, nY + PLOT_TARGET + PLOT_TARGET_TICK)
        penTarget.Dispose()
    End Sub

    Private Sub Plot08Text(ByVal objGraphics As System.Drawing.Graphics, ByVal objFont As System.Drawing.Font, _
                           ByVal objBrush As System.Drawing.Brush, ByVal rectPictMid As Rectangle, ByVal rectPictInner As Rectangle)
        Dim stringFormat As New StringFormat
        objGraphics.DrawString("FWD [mm]", objFont, objBrush, rectPictMid.Left, rectPictMid.Top)
        stringFormat.Alignment = StringAlignment.Far
        stringFormat.LineAlignment = StringAlignment.Far
        objGraphics.DrawString("MAG", objFont, objBrush, rectPictInner.Right, rectPictMid.Bottom, stringFormat)
    End Sub

    ''' <summary>
    ''' The option buttons, right-aligned in the row above the plot; their rectangles are kept for
    ''' PlotHitCheckButtons.
    ''' </summary>
    Private Sub Plot09DrawButtons(ByVal objGraphics As System.Drawing.Graphics, ByVal objFontSmall As System.Drawing.Font, _
        ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, ByVal rectPictMid As Rectangle)
        Dim nButton As PlotButtons
        Dim szText As String
        Dim fontSizeSmall As SizeF
        Dim nRight As Integer = rectPictMid.Right
        Dim stringFormat As New StringFormat

        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center
        For nButton = PlotButtons.PB_ZOOM To PlotButtons.PB_MAGX Step -1
            szText = PlotButtonText(nButton)
            fontSizeSmall = objGraphics.MeasureString(szText, objFontSmall)
            mrectPlotButtons(nButton) = New Rectangle(nRight - CInt(fontSizeSmall.Width) - 6, rectPictMid.Top, _
                                                      CInt(fontSizeSmall.Width) + 6, CInt(fontSizeSmall.Height) + 2)
            objGraphics.FillRectangle(Brushes.WhiteSmoke, mrectPlotButtons(nButton))
            objGraphics.DrawRectangle(objPen, mrectPlotButtons(nButton))
            objGraphics.DrawString(szText, objFontSmall, objBrush, mrectPlotButtons(nButton), stringFormat)
            nRight = mrectPlotButtons(nButton).Left - 4
        Next
    End Sub

    Private Function PlotButtonText(ByVal nButton As PlotButtons) As String
        Dim szText As String
        Select Case nButton
            Case PlotButtons.PB_MAGX
                szText = "mag.x"
            Case PlotButtons.PB_MIVANEX
                szText = "Mivanex"
            Case Else
                If PlotZoomIndex() = 1 Then
                    szText = "Zoom 12.5:1"
                Else
                    szText = "Zoom 7:1"
                End If
        End Select
        If mbPlotOption(nButton) Then
            Return "✔ " & szText
        Else
            Return "  " & szText
        End If
    End Function

    Private Function IsPlotted(ByVal tLens As Lenses.LensData) As Boolean
        If tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
            Return mbPlotOption(PlotButtons.PB_MIVANEX)
        Else
            Return mbPlotOption(PlotButtons.PB_MAGX)
        End If
    End Function

    Private Function IsZoomPlotted(ByVal tLens As Lenses.LensData) As Boolean
        Return mbPlotOption(PlotButtons.PB_ZOOM) _
            And tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex
    End Function

    ''' <summary>
    ''' Zoom data index of the setup grid's zoom type: 1 for 12.5:1, else 0 (7:1).
    ''' </summary>
    Private Function PlotZoomIndex() As Integer
        If SystemMivanex.ConfigTypeMagGet() = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12 Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Pixel column of a magnitude of mag on the log axis; 0 or less maps to the left edge.
    ''' </summary>
    Private Function cnvX(ByVal sMag As Single) As Integer
        If sMag <= 0 Then
            Return mtDrawScales.nOffsetXX
        End If
        Return CInt(mtDrawScales.nOffsetXX + (Math.Log10(sMag) - msScaleLims(PlotScaleLims.PSL_X_MIN)) * mtDrawScales.sSFXX)
    End Function

    ''' <summary>
    ''' Screen Y grows downward, so the scaled FWD is subtracted from the bottom offset.
    ''' </summary>
    Private Function cnvY(ByVal sFWD As Single) As Integer
        Return CInt(mtDrawScales.nOffsetYY - (sFWD - msScaleLims(PlotScaleLims.PSL_Y_MIN)) * mtDrawScales.sSFYY)
    End Function

    Private Function invCnvX(ByVal nX As Integer) As Single
        Return CSng(Math.Pow(10, (nX - mtDrawScales.nOffsetXX) / mtDrawScales.sSFXX + msScaleLims(PlotScaleLims.PSL_X_MIN)))
    End Function

    Private Function invCnvY(ByVal nY As Integer) As Single
        Return CSng((mtDrawScales.nOffsetYY - nY) / mtDrawScales.sSFYY + msScaleLims(PlotScaleLims.PSL_Y_MIN))
    End Function
#End Region

#Region "Plot: hit tests"
    ''' <summary>
    ''' Toggles the option whose button contains the point. True when a button was hit, so the
    ''' caller redraws.
    ''' </summary>
    Public Function PlotHitCheckButtons(ByVal nX As Integer, ByVal nY As Integer) As Boolean
        Dim nButton As PlotButtons

        If mRectSubWinHitChk.Contains(nX, nY) Then
            Return False
        End If
        For nButton = PlotButtons.PB_MAGX To PlotButtons.PB_ZOOM
            If mrectPlotButtons(nButton).Contains(nX, nY) Then
                mbPlotOption(nButton) = Not mbPlotOption(nButton)
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Finds the plotted systems of family nLensType within PLOT_HIT_RADIUS of the point, nearest
    ''' first, and keeps them for PlotHitCheckResItemNameFWD and PlotHitCheckResItemParts (0-based).
    ''' sMagCl and sFWDCl return the magnitude of mag and the FWD at the point.
    ''' </summary>
    Public Sub PlotHitCheckSystems(ByVal nX As Integer, ByVal nY As Integer, ByVal nLensType As ValteLixConsts.CyneTiaLensType, _
                                   ByRef sMagCl As Single, ByRef sFWDCl As Single, ByRef nHits As Integer)
        Dim tPoint As PlotPoint
        Dim dDist As Double
        Dim alLens As New List(Of Short)
        Dim alDist As New List(Of Double)
        Dim anLens() As Short
        Dim adDist() As Double

        sMagCl = invCnvX(nX)
        sFWDCl = invCnvY(nY)
        For Each tPoint In mtPlotPoints
            If tPoint.nLensFamily = nLensType Then
                dDist = Math.Sqrt((tPoint.nX - nX) ^ 2 + (tPoint.nY - nY) ^ 2)
                If dDist <= PLOT_HIT_RADIUS Then
                    alLens.Add(tPoint.nLens)
                    alDist.Add(dDist)
                End If
            End If
        Next
        anLens = alLens.ToArray()
        adDist = alDist.ToArray()
        Array.Sort(adDist, anLens)

        mnHitLenses.Clear()
        mnHitLenses.AddRange(anLens)
        nHits = mnHitLenses.Count
    End Sub

    ''' <summary>
    ''' Menu text for hit n: the system name and its FWD.
    ''' </summary>
    Public Function PlotHitCheckResItemNameFWD(ByVal n As Integer) As String
        Dim tLens As Lenses.LensData = Lenses.LensGet(mnHitLenses(n))
        Return tLens.szName & "   FWD " & Format(tLens.tAfocal.sFWD, "0") & "mm"
    End Function

    ''' <summary>
    ''' Name of hit n and the setup grid row and column of its camera tube and lower lens, from the
    ''' system code "lower lens/camera tube". Rows not found are left as passed.
    ''' </summary>
    Public Sub PlotHitCheckResItemParts(ByVal n As Integer, ByRef szName As String, _
                                        ByRef nRowCT As Integer, ByRef nTypeCT As SystemMivanex.MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, _
                                        ByRef nColLL As Integer, ByRef nTypeLL As SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER)
        Dim tLens As Lenses.LensData = Lenses.LensGet(mnHitLenses(n))
        Dim szLensLower As String = ""
        Dim szCamTube As String = ""

        szName = tLens.szName
        SystemMivanex.LensComboPartNosSplit(tLens.szPartNos.Trim(), szLensLower, szCamTube)
        SystemMivanex.MivanexCamTubeCompRowFromPartCode(szCamTube, nRowCT, nTypeCT)
        SystemMivanex.MivanexLensLowerCompRowFromPartCode(szLensLower, nColLL, nTypeLL)
    End Sub

    ''' <summary>
    ''' After a change of SWIR mode: the afocal systems are chosen again on next use, and the
    ''' results, points and hits of the old mode are dropped.
    ''' </summary>
    Public Sub PlotAfocalSWIRSwap()
        mnAfocalLenses = Nothing
        mnSysInLimits.Clear()
        mtPlotPoints.Clear()
        mnHitLenses.Clear()
    End Sub
#End Region

End Module
