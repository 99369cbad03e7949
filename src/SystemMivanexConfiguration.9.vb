' Maps part codes to drawing-key names, runs the fixed sequence of steps that draws one system
' picture, and builds the text block listing a configuration's control, lighting and miscellaneous
' parts followed by its length data. The lettered summary built by MX_SysTextPrepLightCtrlAll
' gathers heading sections from the control, light and miscellaneous builders. Each of those
' builders turns its part-code list into lines through MX_SysTextPrep. The length section reads
' the module-level branch records mtDrawMinMaxBr1 and mtDrawMinMaxBr2, so their length totals need
' to be current before the text is built. MX_SysTextSize gives the box a text block needs once a
' border is added.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Module SystemMivanexConfiguration


    ''' <summary>
    ''' Picks a group prefix from the part code's family and appends the code with dashes turned
    ''' into underscores. Any code not listed returns an empty string, so callers can treat empty as
    ''' meaning there is no drawing. When a code appears in two Case lists, as the literal code in
    ''' both the Gr3 and accessory lists does, Select Case returns from the first list that matches.
    ''' </summary>
    Private Function MX_DrawingKeyAsEleIndiv(ByVal szPartCode As String) As String

        Dim szKey As String = szPartCode.Replace("-", "_")

        ' Cases match the dashed part code, while the key uses underscores; for example "12-34" in
        ' the Gr4 list gives "mivanex_Gr4_12_34".
        Select Case szPartCode

            Case OPTM_GR6_LENS_MACRO
                ' Unlike the other groups, no separator is placed between the prefix and the key
                ' here.
                Return "mivanex_Gr6_MACRO" & szKey

            Case OPTM_GR5_LENS_0_4x, _
                 OPTM_GR5_LENS_0_5x, _
                 OPTM_GR5_LENS_0_67x, _
                 OPTM_GR5_LENS_1_0x, _
                 OPTM_GR5_LENS_1_25x, _
                 OPTM_GR5_LENS_1_43x, _
                 OPTM_GR5_LENS_2_0x, _
                 OPTM_GR5_LENS_3_0x, _
                 OPTM_GR5_LENS_4_0x
                Return "mivanex_Gr5_" & szKey

            Case OPTM_GR5_LENS_ADAPTER
                Return "mivanex_Gr5_ObjAdp_" & szKey

            Case OPTM_GR5_LENS_LWD_APO_2x, _
                 OPTM_GR5_LENS_LWD_APO_5x, _
                 OPTM_GR5_LENS_LWD_APO_10x, _
                 OPTM_GR5_LENS_LWD_APO_20x, _
                 OPTM_GR5_LENS_LWD_APO_50x
                Return "mivanex_Gr5_APO_" & szKey

            Case OPTM_GR5_LENS_LWD_HIRES_5x, _
                 OPTM_GR5_LENS_LWD_HIRES_10x, _
                 OPTM_GR5_LENS_LWD_HIRES_20x
                Return "mivanex_Gr5_HIRES_" & szKey

            Case OPTM_GR4_LFMOD_15MMFOCUS_MANUAL, OPTM_GR4_LFMOD_15MMFOCUS_STEPPER, _
                 OPTM_GR4_LFMOD_BASIC, _
                 OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER, OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER, _
                 OPTM_GR4_LFMOD_COAXILLUM, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER, _
                 OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL, _
                 OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER, _
                 OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD
                Return "mivanex_Gr4_" & szKey

            Case OPTM_GR3_ZOOMMOD_7_1_MANUAL, OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT, OPTM_GR3_ZOOMMOD_7_1_STEPPER, "35-07-20-000", _
                  OPTM_GR3_ZOOMMOD_12_1_MANUAL, OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT, OPTM_GR3_ZOOMMOD_12_1_STEPPER, OPTM_GR3_ZOOMMOD_12_1_FETURA
                Return "mivanex_Gr3_" & szKey

            Case OPTM_GR2_CAMTUBE_0_4x, OPTM_GR2_CAMTUBE_0_5x, OPTM_GR2_CAMTUBE_0_6x, _
                 OPTM_GR2_CAMTUBE_0_8x, OPTM_GR2_CAMTUBE_1_0x
                Return "mivanex_Gr2_" & szKey

            Case OPTM_GR2_CAMTUBEMINI_0_8x, OPTM_GR2_CAMTUBEMINI_1_0x, _
                 OPTM_GR2_CAMTUBEMINI_1_5x, OPTM_GR2_CAMTUBEMINI_2_0x, _
                 OPTM_GR2_CAMTUBEMINI_2_5x, OPTM_GR2_CAMTUBEMINI_3_0x
                Return "mivanex_Gr2_Mini_" & szKey

            Case OPTM_GR2_CAMTUBE_CLAMP
                Return "mivanex_Gr2_" & szKey

            Case OPTM_GR1_CAMADAPT_EOS, OPTM_GR1_CAMADAPT_F, OPTM_GR1_CAMADAPT_C, _
                 OPTM_GR1_CAMADAPT_4_3, OPTM_GR1_CAMADAPT_4_3_MICRO, _
                 OPTM_GR1_CAMADAPT_SONY, OPTM_GR1_CAMADAPT_PENTAX_K
                Return "mivanex_Gr1_" & szKey

            Case OPTM_ACCESSORY_50_50_CUBE, OPTM_ACCESSORY_MIRROR_CUBE, OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER, _
                 OPTM_ACCESSORY_INLINE_MOUNT, OPTM_ACCESSORY_25MM_FILTER_HOLDER, "35-07-20-000", OPTM_ACCESSORY_ADJUSTABLE_IRIS
                Return "mivanex_Access_" & szKey

            Case OPTM_ACCESSORY_MIRROR_CUBE_CUST_MICROOG
                Return "mivanex_Access_" & szKey

            Case MIVANEX_LIGHT_COAX_LED, MIVANEX_LIGHT_COAX_LED_90deg, MIVANEX_LIGHT_COAX_HALO_POLARISER, MIVANEX_LIGHT_COAX_HALO_LAMPHOUSE, _
                 MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER, MIVANEX_LIGHT_COAX_HALO_FIBER, MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V, MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V, _
                 MIVANEX_LIGHT_OBLIQ_RING_LED, MIVANEX_LIGHT_OBLIQ_RING_LED_ADAPTER, MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER, MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_ADAPTER, MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_OBJ
                Return "mivanex_Light_" & szKey
            Case Else
                Return ""
        End Select

    End Function

    'DRAW SYSTEM - Draws a specific System configuration
    Private Sub MX_DrawSystem( _
                            ByRef lSystem As Integer, _
                            ByVal objGraphicsPartsDrg As Graphics, _
                            ByVal objBrush As Brush, _
                            ByVal objFont As Font, _
                            ByVal objFontSmall As Font, _
                            ByVal objPen As Pen, _
                            ByVal tRectPict As Rectangle, _
                            ByVal tRectSubWin As Rectangle, _
                            ByVal bDrawBorder As Boolean)

        'SETUP PICTURE AND TRANSFORMS (SCALE AND TRANSLATE SO FITS INTO PICTURE BOX
        objGraphicsPartsDrg.InterpolationMode = InterpolationMode.HighQualityBicubic

        ' The steps run in a fixed order. Model setup comes first, then scaling to fit the
        ' sub-window, then the border, the system text and finally the parts drawing.
        MX_Model1SetupUnscaled()

        MX_Model2Scale(objGraphicsPartsDrg, objBrush, objFont, objFontSmall, objPen, tRectSubWin)

        MX_Model3DrawBorder(objGraphicsPartsDrg, objPen, tRectSubWin, bDrawBorder)

        MX_Model4SysText(objGraphicsPartsDrg, objBrush, objFont, objFontSmall, objPen, tRectSubWin)

        MX_Model4Draw(objGraphicsPartsDrg, objBrush, objFont, objFontSmall, objPen, tRectSubWin)

        'Return back (standard) transform (once done with scaling)
        objGraphicsPartsDrg.ResetTransform()

    End Sub

    Private Sub MX_Model3DrawBorder(ByVal objGraphicsPartsDrg As Graphics, _
                                 ByVal objPen As Pen, _
                                 ByVal tRectSubWin As Rectangle, _
                                 ByVal bDrawBorder As Boolean)

        'DRAW BORDER AROUND DISPLAY
        If bDrawBorder Then
            Dim tRect As Rectangle = tRectSubWin
            ' Inflate grows each side by 5, so a 100x50 window at (10,10) gets a border at (5,5)
            ' of size 110x60. Rectangle is a structure, so the caller's rectangle is left
            ' unchanged.
            tRect.Inflate(5, 5)
            objGraphicsPartsDrg.DrawRectangle(objPen, tRect)
        End If

    End Sub

    ''' <summary>
    ''' Builds a summary whose sections are lettered A), B), C) in the order they are added, with a
    ''' blank line between sections. Length data follows after two blank lines. For example, a
    ''' system with control and a ring light gives "A) CONTROL SYSTEM…" followed by "B) RING
    ''' LIGHT…".
    ''' </summary>
    Private Function MX_SysTextPrepLightCtrlAll(ByVal nTextAmount As SYS_TEXT_AMOUNT) As String

        Dim szAll As String = ""
        Dim szSys As String = ""
        Dim szSection As String = ""
        Dim nSection As Integer = 0


        'POSSIBLE CONTROL & LIGHTING SYSTEMS

        'CONTROL
        If HasSysGotCtrl() Then
            If Not (szAll = "") Then
                szSys &= vbNewLine & vbNewLine
            End If
            szSection = MX_SysTextPrepCtrl(nTextAmount)
            If Not (szSection = "") Then
                ' Chr(65 + n) gives the capital letter for section n, so 0 gives A and 1 gives B.
                ' The letter count only advances when a section was actually added.
                szSys = szSys & Chr(65 + nSection) & ") " & szSection
                nSection += 1
            End If
        End If


        'FIBER ILLUMINATOR
        If HasSysGotLighting() And Not (SysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.COAXIAL)) Then
            szSection = MX_SysTextPrepLight(nTextAmount, MIVANEX_SYS_LIGHT.COAXIAL)
            If Not (szSection = "") Then
                If Not (szSys = "") Then szSys &= vbNewLine & vbNewLine
                szSection = Chr(65 + nSection) & ") " & szSection
                nSection += 1
            End If

            szSys &= szSection
        End If

        'RING LIGHT
        If HasSysGotLighting() And Not (SysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.RING)) Then
            szSection = MX_SysTextPrepLight(nTextAmount, MIVANEX_SYS_LIGHT.RING)
            If Not (szSection = "") Then
                If Not (szSys = "") Then szSys &= vbNewLine & vbNewLine
                szSection = Chr(65 + nSection) & ") " & szSection
                nSection += 1
            End If

            szSys &= szSection
        End If


        'MISCELLANEOUS
        If HasSysGotMisc() Then
            If Not (szSys = "") Then
                szSys &= vbNewLine & vbNewLine
            End If
            ' Unlike the other sections, the miscellaneous section is lettered whenever
            ' HasSysGotMisc is true, even if it has no part lines.
            szSys = szSys & Chr(65 + nSection) & ") " & MX_SysTextPrepMisc(nTextAmount)
            nSection += 1
        End If

        If Not (szSys = "") Then
            szSys &= vbNewLine & vbNewLine & vbNewLine
        End If
        szAll = szSys & MX_SysTextPrepDims(nTextAmount)
        If Not szAll = "" Then
            Dim szNonOptical As String = ""
            ' The dimensions text always carries a heading, so szAll is never empty here. The NON
            ' OPTICAL ITEMS heading is added only when at least one lettered section exists.
            If Not szSys = "" Then szNonOptical = vbNewLine & "NON OPTICAL ITEMS:" & vbNewLine
            szAll = szNonOptical & szAll
        End If


        Return szAll
    End Function
    ''' <summary>
    ''' Returns an empty string when this light has no parts, which makes the caller skip the letter
    ''' for it. FULL gets the long heading, and every other amount gets the short one.
    ''' </summary>
    Private Function MX_SysTextPrepLight(ByVal nTextAmount As SYS_TEXT_AMOUNT, ByVal nLight As MIVANEX_SYS_LIGHT) As String

        Dim szSys As String = ""
        Dim szHead As String = ""

        Dim tListPartCodes As List(Of String) = SysLightPartsAllGet(nLight)
        If tListPartCodes.Count > 0 Then

            Select Case nTextAmount
                Case SYS_TEXT_AMOUNT.FULL
                    If nLight = MIVANEX_SYS_LIGHT.COAXIAL Then
                        szHead = "COAXIAL LIGHT SYSTEM"
                    Else
                        szHead = "RING LIGHT SYSTEM"
                    End If
                Case Else
                    If nLight = MIVANEX_SYS_LIGHT.COAXIAL Then
                        szHead = "COAX LIGHT"
                    Else
                        szHead = "RING LIGHT"
                    End If

            End Select
            szSys = szHead & MX_SysTextPrep(tListPartCodes, nTextAmount)
        End If
        Return szSys

    End Function
    Private Function MX_SysTextPrepMisc(ByVal nTextAmount As SYS_TEXT_AMOUNT) As String

        Dim szHead As String

        Select Case nTextAmount
            Case SYS_TEXT_AMOUNT.FULL
                szHead = "MISCELLANEOUS"
            Case Else
                szHead = "MISCELLANEOUS"

        End Select


        ' With an empty misc list, MX_SysTextPrep returns an empty string, so only the heading is
        ' returned.
        Return szHead & MX_SysTextPrep(SysMiscPartsAllGet(), nTextAmount)

    End Function

    Private Function MX_SysTextPrepDims(ByVal nTextAmount As SYS_TEXT_AMOUNT) As String
        Dim szHead As String = ""
        ' Size 3 makes four slots, indices 0 to 3. Only the first three are filled and used.
        Dim szDims() As String = New String(3) {}

        Dim tDrawMinMax As DrawMinMax

        Select Case nTextAmount
            Case SYS_TEXT_AMOUNT.FULL
                szHead = "UNFOLDED LENGTH DATA"
                szDims(0) = "tip to camera:"
                szDims(1) = "tip to splitter:"
                szDims(2) = "splitter to camera:"
            Case Else
                szHead = "LENGTH DATA"
                szDims(0) = "full:"
                szDims(1) = "tip/splitter:"
                szDims(2) = "splitter/camera:"
        End Select

        If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            ' Single layout shows only the branch 1 total. The "0mm" format rounds to whole
            ' millimetres, so 123.6 shows as "124mm".
            szHead &= vbNewLine & szDims(0) & Format(mtDrawMinMaxBr1.tDrawLengths.sDLenTot, "0mm")
        Else
            For ii As Integer = 0 To 1
                If ii = 0 Then
                    tDrawMinMax = mtDrawMinMaxBr1
                Else
                    tDrawMinMax = mtDrawMinMaxBr2
                End If
                ' The "0   " format prints the branch number followed by three spaces, so branch 1
                ' shows as "Branch 1   ". This is followed by the total length label and value.
                szHead &= vbNewLine & "Branch " & Format(ii + 1, "0   ") & szDims(0) & Format(tDrawMinMax.tDrawLengths.sDLenTot, "0mm ")
                szHead &= vbNewLine & szDims(1) & Format(tDrawMinMax.tDrawLengths.sDLenToSplitter, "0mm")
                szHead &= vbNewLine & szDims(2) & Format(tDrawMinMax.tDrawLengths.sDLenFromSplitter, "0mm")
                ' A blank line separates the branch 1 block from the branch 2 block.
                If ii = 0 Then szHead &= vbNewLine
            Next
        End If

        Return szHead

    End Function
    ''' <summary>
    ''' Every part adds a line that starts with a newline, so the result sits on the lines under
    ''' whatever heading it is appended to. An empty list gives an empty string.
    ''' </summary>
    Private Function MX_SysTextPrep( _
                                ByVal tListParts As List(Of String), _
                                ByVal nTextAmount As SYS_TEXT_AMOUNT _
                                ) As String

        Dim nMax As Integer = tListParts.Count - 1
        Dim nDex As Integer
        Dim szCode As String = ""
        Dim szPartNo As String = ""
        Dim szReturn As String = ""

        For nDex = 0 To nMax

            szCode = tListParts.Item(nDex)
            ' The part number is looked up for every part, even for amounts that do not print it.
            szPartNo = Customisation.CustomPartNos_UIOnly(szCode)

            ' ALL gives the description, OPTM_PRINT_EMPTY and the part number. TITLE gives only
            ' the description, and PART_NO gives only the number. Any other amount, FULL included,
            ' adds no line for the part.
            Select Case nTextAmount
                Case SYS_TEXT_AMOUNT.ALL
                    szReturn &= vbNewLine & Mivanex_PartDesc(szCode) & OPTM_PRINT_EMPTY & szPartNo
                Case SYS_TEXT_AMOUNT.TITLE
                    szReturn &= vbNewLine & Mivanex_PartDesc(szCode)
                Case SYS_TEXT_AMOUNT.PART_NO
                    szReturn &= vbNewLine & szPartNo

            End Select

        Next

        Return szReturn

    End Function
    Private Function MX_SysTextPrepCtrl(ByVal nTextAmount As SYS_TEXT_AMOUNT) As String


        'Assume have one primary control system plus a secondary mini system for splitter
        'either can be zoom module or stereo etc

        Dim szHead As String = "CONTROL SYSTEM"
        Dim bMultQuery As Boolean
        Dim nSysQuery As Integer
        Dim tListPartsMain As New List(Of String)
        Dim tListPartsMini As New List(Of String)
        Dim szReturn As String = ""

        ' Fills both lists and both flags by reference. nSysQuery holds how many control systems
        ' are present.
        SysCtrlPartsAllGet(tListPartsMain, tListPartsMini, bMultQuery, nSysQuery)

        Select Case nSysQuery
            Case 0
                ' With no control system the result is empty, so the caller adds no lettered
                ' section for control.
                Return ""
            Case 1
                szHead = "CONTROL SYSTEM"
            Case 2
                ' Any count other than 0, 1 or 2 keeps the default singular heading.
                szHead = "CONTROL SYSTEMS"
        End Select

        If bMultQuery Then
            ' When the mini splitter system is present, its part lines are listed before those of
            ' the main system.
            szHead &= MX_SysTextPrep(tListPartsMini, nTextAmount)
            szReturn = ""
        End If

        szHead &= MX_SysTextPrep(tListPartsMain, nTextAmount)


        Return szHead

    End Function

    ''' <summary>
    ''' Returns a rectangle at the origin sized to the measured text plus nBorder on every side. The
    ''' caller is left to position it.
    ''' </summary>
    Private Function MX_SysTextSize( _
                                ByVal objGraphicsPartsDrg As Graphics, _
                                ByVal objFont As Font, _
                                ByVal szText As String, _
                                ByVal nBorder As Integer) As Rectangle

        Dim nDouble As Integer
        Dim tRect As Rectangle
        Dim tSize As SizeF = Nothing
        nDouble = 2 * nBorder
        tSize = objGraphicsPartsDrg.MeasureString(szText, objFont)

        ' CInt rounds each measured size to the nearest whole number. With a border of 3, a
        ' measured 80.4 x 15.6 becomes 80 x 16 here and 86 x 22 once the border is added.
        tRect = New Rectangle(0, 0, CInt(tSize.Width), CInt(tSize.Height))

        tRect.Width += nDouble
        tRect.Height += nDouble

        Return tRect

    End Function

End Module
