' Draws the parts diagram for a chosen lens system, and fills the results grid and summary label
' that describe the computed systems. The camera and adapter drawers pick a resource image key and
' pass it to DrawEleGraphic. DrawEleGraphic draws the image, or a dashed "No Pic" box, writes the
' caption and part numbers, then moves the by-reference X cursor and item counter on so the next
' item lands to its right. The centred variants instead scale one or two images to a set height
' around a midpoint. System data are read from mtSystems by index, and index 0 means there is no
' solution. SystemsDisplay calls SystemDisplayTheory, writes rows from row 2 out of one of three
' result collections, and then sets the visibility of each column.
Option Explicit On

Imports System.Drawing.Drawing2D

Partial Module Systems


    ''' <summary>
    ''' Draws the camera as the next diagram item, but only when the camera data options are active
    ''' and CameraForPartNos finds a camera for the current part numbers and adapter. The image key
    ''' comes from the upper-cased camera name; any name not starting with "PCO" keeps the generic
    ''' camera key.
    ''' </summary>
    Private Sub DrawCamera_MV54(ByRef lSystem As Integer, ByRef nItem As Short, _
                    ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
                    ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font)

        Dim lCamId As Integer
        Dim sCost As Single
        Dim szFilter As String
        Dim szItemKey As String
        Dim szCaption As String
        Dim szPartNos As String
        Dim szMidExtra As String = ""

        ' Starts from the generic key so that a name with no matching family still gets an image.
        szItemKey = SYSDRG_KEY_CAMERA_GENERIC

        If (Not ReqsGetCD_ActivateCameraDataOptions()) Then
        Else

            szPartNos = GetCD_PartNos()

            ' A zero id means no camera matches, so nothing is drawn and the layout cursor and
            ' item count stay unchanged.
            lCamId = CameraForPartNos(GetCD_PartNos(), CStr(ReqsGetCD_CameraAdapter()))
            If (lCamId = 0) Then
                Exit Sub
            End If

            szFilter = GetCD_CameraName().ToUpper
            szCaption = "Camera"

            sCost = GetCost(szPartNos)

            If (szFilter.StartsWith("PCO")) Then
                ' Only the "PCO." prefix is removed, so family tests run on the rest; for example
                ' "PCO.DICAM C4" becomes "DICAM C4".
                szFilter = szFilter.Replace("PCO.", "")
                If (szFilter.Contains("DICAM")) Then
                    ' Drops "DICAM " and takes the next two characters as the model code, so
                    ' "DICAM C4" gives "C4"; other codes fall back to the generic key.
                    Select Case (szFilter.Replace("DICAM ", "").Substring(0, 2))
                        Case "C1"
                            szItemKey = "CamPCO_dicamC1"
                        Case "C4"
                            szItemKey = "CamPCO_dicamC4"
                        Case "C8"
                            szItemKey = "CamPCO_dicamC8"

                        Case Else
                            szItemKey = SYSDRG_KEY_CAMERA_GENERIC
                    End Select
                ElseIf (szFilter.Contains("DIMAX")) Then
                    szItemKey = "CamPCO_dimaxcs"
                ElseIf (szFilter.Contains("EDGE")) Then
                    szItemKey = "CamPCO_edge"
                ElseIf (szFilter.Contains("PANDA")) Then
                    szItemKey = "CamPCO_panda"
                ElseIf (szFilter.Contains("FLIM")) Then
                    szItemKey = "CamPCO_flim"
                ElseIf (szFilter.Contains("PIXELFLY")) Then
                    szItemKey = "CamPCO_pixelflySWIR"

                End If

            End If

            ' The caption is always "Camera"; the extra text is empty, so no middle label is
            ' written.
            DrawEleGraphic(szItemKey, szCaption, szPartNos, szMidExtra, sCost, nItem, _
                lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        End If
    End Sub

    ''' <summary>
    ''' Draws the adapter that sits between the camera adapter and the lens, only when
    ''' ReqsUseLINOCameraAdaptAdapter says the lens family, custom flag, camera adapter and focus
    ''' type need one.
    ''' </summary>
    Private Sub DrawCameraAdapterAdapter(ByRef lSystem As Integer, ByRef nItem As Short, _
                    ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
                    ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font)

        Dim szPartNos As String
        Dim sCost As Single
        Dim szAdaptPartNos As String
        Dim szItemKey As String = ""
        Dim szCaption As String
        Dim szMidExtra As String = ""
        Dim nLensFamily As Short
        Dim nLensReproType As Short
        Dim bCustomCAA As Boolean
        Dim nFocusType As Short
        Dim nCameraAdapt As Short

        ' Lens and focus settings are read once from the selected system record and passed to each
        ' rule below.
        szPartNos = mtSystems(lSystem).tLens.szPartNos
        nLensFamily = mtSystems(lSystem).tLens.n_LensFamily
        nLensReproType = mtSystems(lSystem).tLens.n_LensFamily
        bCustomCAA = mtSystems(lSystem).tLens.tSpecial.bCustomCAA
        nFocusType = mtSystems(lSystem).nSys2FocusType
        nCameraAdapt = mtSystems(lSystem).nSys1CameraAdapt

        If (ReqsUseLINOCameraAdaptAdapter(nLensFamily, bCustomCAA, nCameraAdapt, nFocusType)) Then

            szAdaptPartNos = GetCameraAdapterAdapterPartNos(nLensFamily, bCustomCAA, nCameraAdapt, nFocusType)

            ' A custom adapter has no catalogue cost, so cost is zero and its length is printed in
            ' the middle of the item instead.
            If (bCustomCAA) Then
                szCaption = "Custom Adapter"
                ' Format "0.0#" keeps one or two decimals, so 12 gives "12.0mm" and 12.345 gives
                ' "12.35mm".
                szMidExtra = CStr(Format(mtSystems(lSystem).sCustomCAALen, "0.0#")) & "mm"
                sCost = 0

                ' For a custom adapter the image depends on the lens family: OM lenses get the
                ' variable-length image and the two listed families get the fixed custom image.
                Select Case (nLensFamily)
                    Case CyneTiaLensType.CYNETIA_LENS_TYPE_6000_OM_LENS
                        szItemKey = SYSDRG_KEY_CUSTOM_ADAPT_ADAPTER_VAR

                    Case CyneTiaLensType.CYNETIA_LENS_TYPE_5000_LEICA_TRANS_EIGHT, CyneTiaLensType.CYNETIA_LENS_TYPE_60_SILL_BC 'ie v rare, as determined by GetCameraAdapterAdaptersAvailable!
                        szItemKey = SYSDRG_KEY_CUSTOM_ADAPT_ADAPTER

                End Select

            Else

                szCaption = "Adapter Adapter"
                ' A standard adapter is priced from its own part numbers, not from the lens part
                ' numbers.
                sCost = GetCost(szAdaptPartNos)

                ' A fine focus clamp combination changes both the image and the caption; otherwise
                ' the standard adapter image is used.
                If (IsdFineHRM_FocusClampCombo54(nFocusType, szPartNos)) Then
                    szItemKey = SYSDRG_KEY_FCLAMP_ADAPT_ADAPTER
                    szCaption = "Focus Clamp Adapter"
                Else
                    szItemKey = SYSDRG_KEY_FAS_ADAPT_ADAPTER
                End If

            End If

            ' The adapter part numbers are drawn under the item, not the lens part numbers.
            DrawEleGraphic(szItemKey, szCaption, szAdaptPartNos, szMidExtra, sCost, nItem, _
                 lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)


        End If

    End Sub

    ''' <summary>
    ''' Draws a prism image and a main image side by side, centred on (lXMid, lYMid) and scaled
    ''' together so their shared height equals lYSizeMax. The scaled total width and height are
    ''' returned through lWidth and lHeight.
    ''' </summary>
    Private Sub DrawEleGraphicTwoCentered(ByRef szItemKey As String, ByVal szItemKeyPrism As String, _
                ByRef lWidth As Long, ByRef lHeight As Long, _
                ByRef lXMid As Integer, ByRef lYMid As Integer, ByVal lYSizeMax As Integer, _
                ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font)

        Const lYOffset As Integer = 12
        Const lSpace As Integer = 200

        Dim lH As Integer
        Dim lW As Integer
        Dim lWI As Integer
        Dim lHI As Integer
        Dim lWP As Integer
        Dim lHP As Integer
        Dim lXTopLeft As Integer
        Dim lYTopLeft As Integer

        Dim objBrushWhite As Brush = Brushes.White

        Dim objImage As System.Drawing.Image = My.Resources.ResourceManager.GetObject(szItemKey)
        Dim objImagePrism As System.Drawing.Image = My.Resources.ResourceManager.GetObject(szItemKeyPrism)

        ' If either image resource is missing, a single placeholder box is drawn instead, shifted
        ' left by half its 80-pixel width so it is centred on lXMid.
        If (objImage Is Nothing Or objImagePrism Is Nothing) Then
            DrawEeleGraphicNoPic(szItemKey, lWidth, lHeight, lXMid - 40, lYMid, _
                        objGraphicsPartsDrg, objBrush, objFont)
        Else
            With objImagePrism
                lWP = .Width
                lHP = .Height
            End With
            With objImage
                lWI = .Width
                lHI = .Height
            End With
            ' Combined width is both widths plus a 10-pixel gap, and height is the taller image;
            ' for example prism 100x200 and main 300x400 give 410 by 400.
            lWidth = lWP + 10 + lWI
            lHeight = Math.Max(lHP, lHI)

            ' One scale factor keeps the pair's proportions; with lYSizeMax 200 the example scales
            ' by 0.5 to 205 by 200, prism 50 wide and main 150 wide.
            Dim sScale As Single = lYSizeMax / lHeight
            lWidth = CLng(lWidth * sScale)
            lWP = CInt(lWP * sScale)
            lWI = CInt(lWI * sScale)
            lHeight = CLng(lHeight * sScale)

            ' CInt rounds halves to even, so a half-width of 102.5 becomes 102.
            lH = CInt(lHeight / 2)
            lW = CInt(lWidth / 2)
            lXTopLeft = lXMid - lW
            lYTopLeft = lYMid - lH

            ' A 30-pixel white strip is painted over the join before the prism is drawn on it,
            ' which blanks the gap between the two images.
            objGraphicsPartsDrg.FillRectangle(objBrushWhite, lXTopLeft + lWP - 10, lYTopLeft, 30, lHeight)
            objGraphicsPartsDrg.DrawImage(objImagePrism, lXTopLeft, lYTopLeft, lWP, lHeight)
            ' The main image is right-aligned to the far edge of the pair, so any rounding
            ' difference falls in the gap and not at the outer edges.
            lXTopLeft = lXMid + lW - lWI
            ' Each image is stretched to the full pair height, so a shorter image is drawn taller
            ' than its own proportions.
            objGraphicsPartsDrg.DrawImage(objImage, lXTopLeft, lYTopLeft, lWI, lHeight)

        End If
        ' Both images are disposed on either path, including when only one of them loaded.
        If (Not objImage Is Nothing) Then objImage.Dispose()
        If (Not objImagePrism Is Nothing) Then objImagePrism.Dispose()

    End Sub

    'ALSO REPEATED IN MXHMI. UPDATE BOTH WHERE DEBUGGED
    Private Sub DrawEleGraphicCentered(ByRef szItemKey As String, _
            ByRef lWidth As Long, ByRef lHeight As Long, _
            ByRef lXMid As Integer, ByRef lYMid As Integer, ByVal lYSizeMax As Integer, _
            ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font, _
            Optional ByRef bReversed As Boolean = False)

        Const lYOffset As Integer = 12
        Const lSpace As Integer = 200

        Dim lH As Integer
        Dim lW As Integer
        Dim lXTopLeft As Integer
        Dim lYTopLeft As Integer

        Dim objBrushWhite As Brush = Brushes.White

        Dim objImage As System.Drawing.Image = My.Resources.ResourceManager.GetObject(szItemKey)

        If (Not objImage Is Nothing) Then
            With objImage
                lWidth = .Width
                lHeight = .Height
            End With

            Dim sScale As Single = lYSizeMax / lHeight
            lWidth = CLng(lWidth * sScale)
            lHeight = CLng(lHeight * sScale)

            lH = CInt(lHeight / 2)
            lW = CInt(lWidth / 2)
            lXTopLeft = lXMid - lW
            lYTopLeft = lYMid - lH

            ' The white fill clears whatever was drawn under the image area first, so transparent
            ' parts of the image show white.
            objGraphicsPartsDrg.FillRectangle(objBrushWhite, lXTopLeft, lYTopLeft, lWidth, lHeight)
            If Not bReversed Then
                objGraphicsPartsDrg.DrawImage(objImage, lXTopLeft, lYTopLeft, lWidth, lHeight)
            Else
                ' RotateFlip mirrors the loaded image object itself, left to right, before it is
                ' drawn and disposed.
                objImage.RotateFlip(RotateFlipType.RotateNoneFlipX)
                objGraphicsPartsDrg.DrawImage(objImage, lXTopLeft, lYTopLeft, lWidth, lHeight)
            End If
            objImage.Dispose()
        Else
            ' With no image the placeholder's left edge is moved 40 pixels left, half its fixed
            ' width, so it is centred like a real image.
            DrawEeleGraphicNoPic(szItemKey, lWidth, lHeight, lXMid - 40, lYMid, _
                        objGraphicsPartsDrg, objBrush, objFont)
        End If

    End Sub

    'ALSO REPEATED IN MXHMI. UPDATE BOTH WHERE DEBUGGED
    Private Sub DrawEeleGraphicNoPic(ByRef szItemKey As String, ByRef lWidth As Long, ByRef lHeight As Long, _
            ByVal lXMid As Integer, ByVal lYMid As Integer, _
            ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font)

        Const lYOffset As Integer = 12

        Dim lH As Integer

        Dim objPen As New Drawing.Pen(System.Drawing.Color.DarkRed, 1)
        objPen.DashStyle = Drawing2D.DashStyle.Dash

        lWidth = 80
        lHeight = 88

        ' The box is centred vertically on lYMid: with height 88 it runs from lYMid-44 to
        ' lYMid+44.
        lH = CInt(lHeight / 2)
        objGraphicsPartsDrg.DrawRectangle(objPen, lXMid, lYMid - lH, lWidth, lHeight)
        objPen.Dispose()

        ' The text is centred horizontally in the box, 40 pixels right of its left edge, and
        ' raised by half the 12-pixel text offset.
        MX_DrawText("No Pic", objGraphicsPartsDrg, objFont, objBrush, CInt(lXMid + lWidth / 2), CInt(lYMid - lYOffset / 2), StringAlignment.Center)

    End Sub

    ''' <summary>
    ''' Draws one diagram item at the running X position and writes its caption, part numbers,
    ''' optional middle text and optional "RETRO" label. It then moves lXCuml past the item plus a
    ''' 40-pixel gap, increments nItem and clears the caller's szPartNos. Odd items carry their
    ''' labels above the image and even items below, so labels of neighbouring items alternate
    ''' sides.
    ''' </summary>
    Private Sub DrawEleGraphic(ByRef szItemKey As String, ByRef szCaption As String, ByRef szPartNos As String, _
            ByRef szMidExtra As String, ByRef sCost As Single, ByRef nItem As Short, _
            ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
            ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font, _
            Optional ByRef bReversed As Boolean = False)

        Const lYOffset As Integer = 12
        Const lSpace As Integer = 200

        Dim lH As Integer
        Dim lXTopLeft As Integer
        Dim lYTopLeft As Integer
        Dim lTextSize As Integer

        Dim bGotImage As Boolean = True

        Dim szTemp As String = ""
        Dim objImage As System.Drawing.Image = My.Resources.ResourceManager.GetObject(szItemKey)

        Dim szRetro As String
        Dim lWidth As Integer
        Dim lHeight As Integer

        ' The image is drawn at its natural pixel size, with its left edge at lXCuml + lXOffset
        ' and vertically centred on lYMid.
        If (Not objImage Is Nothing) Then
            With objImage
                lWidth = .Width
                lHeight = .Height
            End With

            lH = CInt(lHeight / 2)

            If Not bReversed Then
                lXTopLeft = lXCuml + lXOffset
                objGraphicsPartsDrg.DrawImage(objImage, lXTopLeft, lYMid - lH)
            Else
                lXTopLeft = lXCuml + lXOffset
                ' Reversed items are mirrored left to right before drawing, and the "RETRO" label
                ' is added further down.
                objImage.RotateFlip(RotateFlipType.RotateNoneFlipX)
                objGraphicsPartsDrg.DrawImage(objImage, lXTopLeft, lYMid - lH)
            End If
            objImage.Dispose()
        Else
            ' lWidth is still zero here, so the placeholder's left edge is at lXOffset + lXCuml
            ' and it is raised by half the text offset. The placeholder's fixed 80 by 88 size
            ' comes back through the width and height arguments, while lH stays zero.
            DrawEeleGraphicNoPic(szItemKey, lWidth, lHeight, CInt(lXOffset + lXCuml + lWidth / 2), CInt(lYMid - lYOffset / 2), _
                objGraphicsPartsDrg, objBrush, objFont)
            bGotImage = False
        End If

        ' Every label is centred on the item's horizontal midpoint, worked out from the final
        ' width, so a placeholder's labels centre at lXOffset + lXCuml + 40.
        lTextSize = CInt(lXOffset + lXCuml + lWidth / 2)
        ' Caption row: with lYMid 200 and a 100-pixel-high image, an odd item puts it at 126 above
        ' the image and an even item at 250 below. A placeholder above is lifted a further 12
        ' pixels because lH is zero.
        If (nItem Mod 2) = 1 Then
            lYTopLeft = lYMid - lH - 2 * lYOffset
            If Not bGotImage Then
                lYTopLeft -= lYOffset
            End If
        Else
            lYTopLeft = lYMid + lH + 0 * lYOffset
        End If

        MX_DrawText(szCaption, objGraphicsPartsDrg, objFont, objBrush, lTextSize, lYTopLeft, StringAlignment.Center)

        ' The part-number row sits one 12-pixel offset nearer the image than the caption: 138
        ' above or 262 below in the same example.
        If (nItem Mod 2) = 1 Then
            lYTopLeft = lYMid - lH - 1 * lYOffset
            If Not bGotImage Then
                lYTopLeft -= lYOffset
            End If
        Else
            lYTopLeft = lYMid + lH + 1 * lYOffset
        End If

        ' Part numbers go through the customisation mapping before display, so the drawn text can
        ' differ from the raw part numbers.
        szTemp = Customisation.CustomPartNos_UIOnly(szPartNos)

        MX_DrawText(szTemp, objGraphicsPartsDrg, objFont, objBrush, lTextSize, lYTopLeft, StringAlignment.Center)

        ' Middle text, such as a custom adapter length, is written only when it is not blank,
        ' centred at the item's mid height over the image.
        If (szMidExtra.Trim <> "") Then
            lYTopLeft = lYMid

            MX_DrawText(szMidExtra, objGraphicsPartsDrg, objFont, objBrush, lTextSize, lYTopLeft, StringAlignment.Center)
        End If

        If bReversed Then
            szRetro = "RETRO"
            lTextSize = CInt(lXOffset + lXCuml + lWidth / 2)
            ' "RETRO" uses the opposite parity to the caption, so it lands on the other side of
            ' the image from the caption and part numbers.
            If (nItem Mod 2) = 0 Then
                lYTopLeft = lYMid - lH - 2 * lYOffset
                If Not bGotImage Then
                    lYTopLeft -= lYOffset
                End If
            Else
                lYTopLeft = lYMid + lH + 0 * lYOffset
            End If

            MX_DrawText(szRetro, objGraphicsPartsDrg, objFont, objBrush, lTextSize, lYTopLeft, StringAlignment.Center)
        End If

        ' The next item starts 40 pixels after this one's width; 80 is the width counted for a
        ' placeholder.
        lXCuml += lWidth + 40
        nItem += CShort(1)
        szPartNos = ""

    End Sub


    ''' <summary>
    ''' Sets the label text for the system chosen in grid row nRow. The first line gives the
    ''' solution number, lens name and part code, and the second gives a bracketed chain of
    ''' component lengths followed by the flange focus distance. A third line on focus movement or
    ''' Pentax rings is added only for OM-type lenses or when rings are present.
    ''' </summary>
    Public Sub SystemSelSysDataDisp( _
                ByRef lSystem As Integer, ByRef nRow As Short, _
                ByRef lblData As Label)
        Dim nDiscreteExtTubeLensSub As Short
        Dim sCustomCAALen As Single

        Dim nExtTubeEveryLensArr As Short

        Dim nSys1CameraAdapt As Short
        Dim nSys2FocusType As Short
        Dim bIsCustomCAA As Boolean

        Dim szPartNos As String
        Dim nLensFamily As Short
        Dim tRec As SystemData
        Dim sDistMinAtExtraLen As Single
        Dim sDistMaxAtExtraLen As Single

        Dim szResRec As String = ""
        Dim szExt As String = ""
        Dim szFocuser As String
        Dim sCustomCAALenAA As Single
        Dim szDOF As String
        Dim OMFlangAtMag As Single
        Dim OMFlangeAtx0 As Single
        Dim dFlangeFDiff As Single
        Dim nLensFamily54 As CyneTiaLensType
        Dim nCameraAdapt54 As CyneTiaCameraAdapt
        Dim nFocusUnitType54 As CyneTiaFocusType
        Dim bCameraAdapterAdaptorNeeded54 As Boolean

        Dim aExtentednLensTubes(1) As ExtTubeDesc

        Dim bOMLens As Boolean = False
        Dim szDescription As String = ""

        ' Index 0 means no system was found, so a message replaces the summary and no record is
        ' read.
        If lSystem = 0 Then
            lblData.Text = "No solutions for these specifications, so no components are shown!"
            Exit Sub
        End If

        tRec = mtSystems(lSystem)

        nSys1CameraAdapt = tRec.nSys1CameraAdapt
        nSys2FocusType = tRec.nSys2FocusType
        bIsCustomCAA = tRec.tLens.tSpecial.bCustomCAA
        sCustomCAALen = tRec.sCustomCAALen
        szPartNos = tRec.tLens.szPartNos
        ' The flange value is worked out twice, at the solution's magnification and at
        ' magnification zero; the difference gives the focus movement shown later.
        OMFlangAtMag = GridContent_HdFlangeAtMag(tRec.tLens, tRec.bIsLensReversed, tRec.tRes.sMag)
        OMFlangeAtx0 = GridContent_HdFlangeAtMag(tRec.tLens, tRec.bIsLensReversed, 0)
        dFlangeFDiff = LensOM.getOMLensSysHdChangeApprox(tRec)
        nLensFamily = tRec.tLens.n_LensFamily

        ' Data rows start below two top rows, so the solution number is nRow - 1: row 2 shows
        ' "Solution 1".
        szResRec = "Solution " & CStr(CType(nRow - 2 + 1, Short)) & "    " & _
            "Lens: " & tRec.tLens.szName & " [" & SystemDisplayPartCodeLocalised(lSystem) & "]"

        ' A non-zero approximate change is added after the flange value, for example
        ' "[H':45.5+0.25mm".
        If dFlangeFDiff = 0 Then
            szExt = " [H':" & Format(OMFlangAtMag, "0.0##") & "mm"
        Else
            szExt = " [H':" & Format(OMFlangAtMag, "0.0##") & "+" & Format(dFlangeFDiff, "0.00#") & "mm"
        End If

        If ReqsUseLINOLensAdapt_MV52imf(nLensFamily, nSys2FocusType, tRec.tLens.szName, tRec.tLens.szPartNos, tRec.bIsLensReversed) Then
            szExt &= "  LA:" & tRec.sLensAdapLen
            ' When the adapter has fine focus, its extended length follows a slash after the base
            ' length.
            If GetLensAdapterFineFocus(nLensFamily, nSys2FocusType) <> 0 Then
                szExt &= "/" & tRec.sLensAdapLen + GetLensAdapterFineFocus(nLensFamily, nSys2FocusType)
            End If
            szExt &= "mm"
        End If

        If tRec.bIsLensReversed Then
            szExt &= "  RR:" & tRec.sRetroRingLen & "mm"
        End If

        If ReqsUseLINOCounterRing(nLensFamily, nSys2FocusType) Then
            szExt &= "  CR:" & tRec.sCounterRingLen & "mm"
        End If

        ' Fills aExtentednLensTubes from index 1 up to the returned count; a count of zero adds no
        ' tube entries.
        Call SysCaptionExtTubesSorted(lSystem, nExtTubeEveryLensArr, aExtentednLensTubes)

        For nDiscreteExtTubeLensSub = 1 To nExtTubeEveryLensArr
            szExt &= "  Ext:" & aExtentednLensTubes(nDiscreteExtTubeLensSub).szLen
            ' Repeated tubes of one length are listed once with a multiplier, for example
            ' "Ext:10[2x]" for two identical tubes.
            If aExtentednLensTubes(nDiscreteExtTubeLensSub).nUnits > 1 Then
                szExt &= "[" & Format(aExtentednLensTubes(nDiscreteExtTubeLensSub).nUnits, "0x") & "]"
            End If
        Next

        ' The checks below take enum types, so the Short settings are cast to enums here and cast
        ' back after the adapter check, so that later calls see the values as they stand after it.
        nLensFamily54 = CType(nLensFamily, CyneTiaLensType)
        nCameraAdapt54 = CType(nSys1CameraAdapt, CyneTiaCameraAdapt)
        nFocusUnitType54 = CType(nSys2FocusType, CyneTiaFocusType)
        bCameraAdapterAdaptorNeeded54 = ReqsUseLINOCameraAdaptAdapter(nLensFamily54, bIsCustomCAA, nCameraAdapt54, nFocusUnitType54)

        nSys2FocusType = CShort(nFocusUnitType54)
        nSys1CameraAdapt = CShort(nCameraAdapt54)
        nLensFamily = CShort(nLensFamily54)

        If bCameraAdapterAdaptorNeeded54 Then
            sCustomCAALenAA = GetCameraAdapterAdapterLen(nLensFamily, bIsCustomCAA, sCustomCAALen, nSys1CameraAdapt, nSys2FocusType)
            ' A standard adapter adapter prints its length as returned, while a custom one is
            ' formatted with one or two decimals and tagged "CustA".
            If Not bIsCustomCAA Then
                szExt &= "  AA:" & sCustomCAALenAA
            Else
                szExt &= "  CustA:" & Format(sCustomCAALenAA, "0.0#")
            End If
            szExt &= "mm"
        End If

        If ReqsUseLINOFocuser_MV52imf(nLensFamily, nSys2FocusType, szPartNos) Then
            szFocuser = GetFocuserPartNos_MV52imf(nLensFamily, nSys1CameraAdapt, nSys2FocusType, tRec.nFocusUnitNos, tRec.tLens.szName, tRec.tLens.szPartNos, tRec.bIsLensReversed)
            ' An empty focuser part number means no focuser entry; a focuser whose minimum equals
            ' its maximum adds nothing either, as it has no range to show.
            If Not szFocuser = "" Then
                sDistMinAtExtraLen = GetFocuserDistMin_MV52imf(nLensFamily, nSys1CameraAdapt, nSys2FocusType, tRec.nFocusUnitNos, tRec.tLens.szPartNos, tRec.bIsLensReversed, szFocuser)
                sDistMaxAtExtraLen = GetFocuserDistMax_MV52imf(nLensFamily, nSys1CameraAdapt, nSys2FocusType, tRec.nFocusUnitNos, tRec.tLens.szPartNos, tRec.bIsLensReversed, szFocuser)
                If sDistMinAtExtraLen <> sDistMaxAtExtraLen Then
                    szExt &= "  Foc:" & sDistMinAtExtraLen & "-" & sDistMaxAtExtraLen & "mm"
                End If
            End If
        End If

        If IsCameraAdaptorNeeded_MV52imf(nLensFamily, tRec.tLens.szName, nSys1CameraAdapt, nSys2FocusType, szPartNos) Then
            szExt &= "  CA:" & GetCameraAdapterLen_MV52imf(nSys1CameraAdapt, nLensFamily, sCustomCAALen, nSys2FocusType, szPartNos) & "mm"
        End If

        szExt &= "  CBD:" & GetCameraBodyLen() & "mm"

        ' Grid column 20 holds the flange focus distance as text, and a hyphen in it is taken as a
        ' range, which changes the label wording.
        szDOF = GridContent(20, 0, lSystem, mtSystems(lSystem), False)

        If InStr(szDOF, "-") > 0 Then
            szExt &= "]    Flange FD Range: " & szDOF
        Else
            szExt &= "]    Flange FD: " & szDOF
        End If

        bOMLens = False
        ' Decides whether the focus-movement line applies: special lenses always, OM lenses only
        ' when not using a custom adapter, and the three listed families and any other family
        ' never.
        Select Case tRec.tLens.n_LensFamily
            Case CyneTiaLensType.CYNETIA_LENS_TYPE_6001_MC11, CyneTiaLensType.CYNETIA_LENS_TYPE_0010_EL_GFA, CyneTiaLensType.CYNETIA_LENS_TYPE_5000_LEICA_TRANS_EIGHT
                bOMLens = False
            Case CyneTiaLensType.CYNETIA_LENS_TYPE_0000_SPECIAL
                bOMLens = True
            Case CyneTiaLensType.CYNETIA_LENS_TYPE_6000_OM_LENS
                bOMLens = Not bIsCustomCAA
        End Select

        If bOMLens Then
            ' With no approximate change, the movement is the flange difference between the
            ' solution magnification and zero, but only for lenses with a custom flange; otherwise
            ' 0mm is shown.
            If dFlangeFDiff = 0 Then
                If LensOM.hasOMLensCustomHdFlange_MV52imf(tRec.tLens.tSpecial, tRec.nSys2FocusType, tRec.tLens.szPartNos) Then
                    szDescription = "Lens Focus Movement: " & Format(OMFlangAtMag - OMFlangeAtx0, "0.0##") & "mm"
                Else
                    szDescription = "Lens Focus Movement: " & "0mm"
                End If
            Else
                szDescription = "Lens Focus Movement: " & Format(dFlangeFDiff, "0.0##") & "mm"
            End If
        End If

        ' Pentax rings force the third line, with their note added after any focus-movement text,
        ' two spaces apart.
        If tRec.bHasPentaxRings Then
            bOMLens = True
            If Not szDescription = "" Then
                szDescription = szDescription & "  "
            End If
            szDescription = szDescription & PENTAX_RINGS_INFO
        End If

        If bOMLens Then
            lblData.Text = szResRec & vbNewLine & szExt & vbNewLine & szDescription
        Else
            lblData.Text = szResRec & vbNewLine & szExt
        End If

    End Sub


    ''' <summary>
    ''' Rebuilds the grid's 27 columns, named grdcol1 to grdcol27, with headers and widths from the
    ''' 1-based GridHeader and GridColWidth tables. Widths are converted from twips to pixels,
    ''' columns 1 to 4 are left-aligned and the rest right-aligned, sorting is off, and the first
    ''' column is hidden.
    ''' </summary>
    Public Sub SystemDisplayHeaders(ByVal grdResNET As System.Windows.Forms.DataGridView)

        Const NO_GRD_COLS As Integer = 27
        Dim nColHead As Integer
        Dim szGrdColName As String
        Dim nCol As Integer
        With grdResNET
            .AllowUserToAddRows = False
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            With .Columns
                .Clear()
                For nCol = 1 To NO_GRD_COLS
                    nColHead = nCol - 1
                    szGrdColName = "grdcol" & nCol
                    .Add(szGrdColName, GridHeader(CShort(nCol)))

                    With .Item(nColHead)
                        .Width = GridColWidth(CShort(nCol)) / Compatibility.VB6.TwipsPerPixelX
                        If nCol < 5 Then
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        Else
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End If

                        .SortMode = DataGridViewColumnSortMode.NotSortable

                    End With
                Next nCol
                ' Column 0 is the zero-based first column, so header 1 is not shown.
                .Item(0).Visible = False
            End With

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight

        End With

    End Sub

    ''' <summary>
    ''' Shows the no-results message and the send-email button only when a camera body length is set
    ''' and no good systems were found; in every other case both are hidden.
    ''' </summary>
    Public Sub SystemsDisplayCaseNone()

        Dim bShow As Boolean

        Dim szRes As String = "There are no standard lenses available that satisfy these exact specifications. " & _
            "You could slightly adjust the specifications, or loosen the 'acceptable efl range' - in the 'results' tab - and try again." & _
            vbNewLine & vbNewLine & _
            "Alternatively, we would be very happy to discuss designing a custom lens for your application - " & _
            "please contact us directly with your specifications." & vbNewLine & vbNewLine

        ' The contact lines come from the customisation data, each indented by the same run of
        ' spaces.
        szRes &= "           " & CustAbout(CustomData.CD_AboutEmail) & _
                "           " & CustAbout(CustomData.CD_AboutFax) & _
                "           " & CustAbout(CustomData.CD_AboutTel)

        With frmMain.lblNoGoodResults
            If GetCameraBodyLen() > 0 Then
                If TotalSystemsGood() = 0 Then
                    bShow = True
                    .Text = szRes
                    .BringToFront()
                Else
                    bShow = False
                End If
            Else
                bShow = False
            End If
            .Visible = bShow
        End With

        frmMain.butSendEmail.Visible = bShow

    End Sub

    ''' <summary>
    ''' Fills the results grid from the chosen collection of good systems, then sets the visibility
    ''' of each of the 27 columns. bHasStatusDescs, filled while rows are written, decides whether
    ''' the status column is shown.
    ''' </summary>
    Public Sub SystemsDisplay(ByVal grdResNET As DataGridView, ByRef bResShowColsDOFExtra As Boolean, ByRef bShowColType() As Boolean)

        Const NO_COLS_SYS As Short = 27
        Dim nRowStart As Short
        Dim nCol As Short
        Dim bHasStatusDescs As Boolean

        Dim nRowsReq As Short = CShort(TotalSystemsGood() + 1 + 2)  ' one space row (bottom) and 2 blank rows top (system etc are written on these)
        Call SystemDisplayTheory(grdResNET)

        ' Grid columns are zero-based while GridHeader is 1-based, so index 14 takes header 15.
        grdResNET.Columns(14).HeaderText = GridHeader(15)


        ' write fields on grid one by one
        nRowStart = 2

        ' With extra solutions shown, an extra-solution option of zero lists all good systems and
        ' any other value lists the filtered set of many; otherwise only the filtered set of one
        ' is shown.
        If SysResShowExtSolns() Then
            If Requirements.ReqsGetResOptNosExtraSoln() = 0 Then
                Call SystemsDisplayInCollect(grdResNET, mcolResGoodAll, nRowStart, bResShowColsDOFExtra, bHasStatusDescs)
            Else
                Call SystemsDisplayInCollect(grdResNET, mcolResGoodFilteredMany, nRowStart, bResShowColsDOFExtra, bHasStatusDescs)
            End If
        Else
            Call SystemsDisplayInCollect(grdResNET, mcolResGoodFilteredOne, nRowStart, bResShowColsDOFExtra, bHasStatusDescs)
        End If

        For nCol = 1 To NO_COLS_SYS
            SystemDisplayColShowHide(grdResNET, nCol, bShowColType, bHasStatusDescs, bResShowColsDOFExtra)
        Next

        ' Freezing row 1 also freezes row 0, so the two top rows stay in view while the data rows
        ' scroll.
        grdResNET.Rows(1).Frozen = True

    End Sub
    ''' <summary>
    ''' Maps a 1-based column number to its zero-based column and sets its visibility; every index
    ''' from 0 to 26 has a case. Columns 1, 3, 4, 6, 8 and 18 are always shown, and 0, 9, 12, 15, 16
    ''' and 20 always hidden. The others depend on status descriptions, magnification scale, costs,
    ''' or bShowColType elements 0 to 3, so that array must hold at least four entries.
    ''' </summary>
    Private Sub SystemDisplayColShowHide(ByRef grdResNET As DataGridView, ByRef nCol As Short, _
                ByRef bShowColType() As Boolean, ByVal bHasStatusDescs As Boolean, _
                ByVal bResShowAdvanced As Boolean)

        Dim nColShow As Integer = nCol - 1

        Select Case nCol - 1
            Case 1, 3, 4, 6, 8, 18
                grdResNET.Columns(nColShow).Visible = True
            Case 2
                ' The status column is needed when any row has a status description or when the
                ' magnification scale option is above 1.
                If bHasStatusDescs Or Requirements.ReqsGetResOptMagScale > 1 Then
                    grdResNET.Columns(nColShow).Visible = True
                Else
                    grdResNET.Columns(nColShow).Visible = False
                End If

            Case 5
                If RelCost.HasCosts() Then
                    Debug.Assert(True)
                Else
                    Debug.Assert(True)
                End If
                ' The cost column appears only when relative costs are present.
                grdResNET.Columns(nColShow).Visible = RelCost.HasCosts

            Case 20
                '20 is angle, hidden
                grdResNET.Columns(nColShow).Visible = False

            Case 0, 9, 12, 15, 16
                grdResNET.Columns(nColShow).Visible = False

            Case 21, 22, 24 To 26
                ' Columns 21, 22 and 24 to 26 need both the advanced option and type 3, while
                ' column 23 needs type 3 alone.
                grdResNET.Columns(nColShow).Visible = bResShowAdvanced And bShowColType(3)
            Case 23
                grdResNET.Columns(nColShow).Visible = bShowColType(3)
            Case 7
                If Not bShowColType(0) Then
                    Debug.Assert(False)
                Else

                End If
                grdResNET.Columns(nColShow).Visible = bShowColType(0)
            Case 10, 11, 13, 14
                If Not bShowColType(1) Then
                    Debug.Assert(False)
                    Debug.Assert(False)
                Else
                    Debug.Assert(True)
                End If
                grdResNET.Columns(nColShow).Visible = bShowColType(1)

            Case 17, 19
                If Not bShowColType(2) Then
                    Debug.Assert(False)
                Else
                    Debug.Assert(True)
                End If
                grdResNET.Columns(nColShow).Visible = bShowColType(2)
        End Select
    End Sub


End Module
