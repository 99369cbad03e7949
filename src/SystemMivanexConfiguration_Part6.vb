' Fills in default part codes for each level of a multilevel system and keeps the analysis type,
' lighting type, focus-motor flag and lower-module part consistent whenever the user changes one
' of them. Defaults come from the current configuration types and are then checked against the
' level's parts collection, falling back to that collection's first entry. Each ASM_ handler takes
' a backup, updates the shared configuration state, rebuilds the lower-module parts list and its
' default, and only then writes the state back into the list boxes and ring-light check boxes, so
' the controls show the final state. The module also fills the selector list boxes and draws the
' system either to a picture box or to a print surface.
Partial Module SystemMivanexConfiguration

#Region "   Configuration data control - New process - Multilevel system config - set defaults"
    ''' <summary>
    ''' Sets the camera adapter part for a branch only when no part is stored yet, choosing the
    ''' C-mount or F-mount code from the adapter requirement; any other requirement value also gets
    ''' the C-mount code. No collection check is made here, unlike levels 3 and 4.
    ''' </summary>
    Private Sub Lvl1CAPartNosSetDef(ByVal nBranch As Integer)
        Dim nLevel As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER
        If LvlPartNosZ(nBranch, nLevel) = "" Then     'Preserve part if already set else use the default part
            Dim szPart As String
            Select Case ReqsGetLINOCameraAdapter()      'Get LINO CA
                Case CyneTiaCameraAdapt.enCA_CMount
                    szPart = OPTM_GR1_CAMADAPT_C
                Case CyneTiaCameraAdapt.enCA_FMount
                    szPart = OPTM_GR1_CAMADAPT_F
                Case Else
                    szPart = OPTM_GR1_CAMADAPT_C    'Default to Color
            End Select
            LvlPartNosSet(nBranch, nLevel, szPart)
        End If
    End Sub

    ''' <summary>
    ''' Branch 0 is overwritten with szCamTube on every call. Any other branch keeps a tube that is
    ''' already stored and only gets OPTM_GR2_CAMTUBE_0_4x when its slot is empty.
    ''' </summary>
    Private Sub Lvl2CTPartNosSetDef(ByVal nBranch As Integer, ByVal szCamTube As String)
        Dim nLevel As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL2_CAMERA_TUBE
        If (nBranch = 0) Then            'Always use the specific Camera Tube in Branch 1 (we could be updating multiple times as the views update but it is forced to use the right value)
            LvlPartNosSet(nBranch, nLevel, szCamTube)
        Else                                'Second branch we may preserve part if already set else use the default part
            If LvlPartNosZ(nBranch, nLevel) = "" Then
                LvlPartNosSet(nBranch, nLevel, OPTM_GR2_CAMTUBE_0_4x)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Chooses a level 3 default from the zoom type and motor flag, then leaves the final choice to
    ''' DefaultRefreshPartFromCol, which weighs that default against the stored part and the
    ''' branch's collection. A stepper always forces the stepper code. In manual mode, either manual
    ''' variant that is already stored is kept by leaving the default empty. Example: ZOOM12,
    ''' manual, stored OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT gives an empty default. The detent part
    ''' then stays if the branch collection holds it; otherwise the collection's first entry is
    ''' used.
    ''' </summary>
    Public Sub Lvl3ZMPartNosSetDef(ByVal nBranch As Integer)
        Dim nLevel As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL3_ZOOM_MODULE
        Dim szPartCode As String = LvlPartNosZ(nBranch, nLevel)
        Dim szPartNosDef As String = ""     'Always use the specific Zoom Tube in branch 1, preserve part if already set else use the default part
        Dim bStepper As Boolean = ControlMotorLvl3Zoom(nBranch)
        Select Case ConfigTypeZoom(nBranch)
            Case MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                ' The fixed-zoom default is a literal code rather than a named constant, and it
                ' still only takes effect if the branch collection contains it.
                szPartNosDef = "35-07-20-000"
            Case MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                If bStepper Then        'Stepper or manual
                    szPartNosDef = OPTM_GR3_ZOOMMOD_7_1_STEPPER
                Else
                    If Not (szPartCode = OPTM_GR3_ZOOMMOD_7_1_MANUAL Or szPartCode = OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT) Then
                        szPartNosDef = OPTM_GR3_ZOOMMOD_7_1_MANUAL
                    End If
                End If
            Case MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                If bStepper Then        'Stepper or manual
                    szPartNosDef = OPTM_GR3_ZOOMMOD_12_1_STEPPER
                Else
                    If Not (szPartCode = OPTM_GR3_ZOOMMOD_12_1_MANUAL Or szPartCode = OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT) Then
                        szPartNosDef = OPTM_GR3_ZOOMMOD_12_1_MANUAL
                    End If
                End If
            ' Even with an empty default, the part still falls back to the collection's first
            ' entry when the stored code is not in that collection.
            Case Else
                'Leave whatever part code as we have no rules for defaults
        End Select
        ' Branch 0 uses the first-branch collection and every nonzero branch index uses the
        ' second.
        Dim colToUse As Collection                    'Look for the A and if not found the B. A = this part (preserve), B = Default
        If nBranch = 0 Then
            colToUse = mcolPartsLvl3ZMBr1
        Else
            colToUse = mcolPartsLvl3ZMBr2
        End If
        DefaultRefreshPartFromCol(nBranch, nLevel, szPartNosDef, szPartCode, colToUse)
    End Sub
    ''' <summary>
    ''' The lower module exists only on branch 0. Fluorescence always defaults to the basic part.
    ''' Polarisation with a focus stepper forces the analyzer stepper part; with manual focus it
    ''' keeps either manual analyzer variant. Standard analysis picks by focus motor and whether
    ''' lighting includes coax. Example: lighting COAX, manual focus, stored
    ''' OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL leaves the default empty, so that part stays while
    ''' mcolPartsLvl4LF contains it.
    ''' </summary>
    Private Sub Lvl4LFPartNosSetDef()
        Dim nLevel As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL4_LOWER_MODULE
        Dim nBranch As Integer = 0
        Dim szPartCode As String = LvlPartNosZ(nBranch, nLevel)
        Dim szPartNosDef As String = ""            'Look for the A and if not found the B. A = this part (preserve), B = Default
        Dim bFocusStepper As Boolean = ControlMotorLvl4Focus
        ' bEpi is true for both lighting types that include coax, and in the standard case it
        ' switches the choice to the coax-illumination parts.
        Dim bEpi As Boolean = (ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX Or ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT)
        Select Case ConfigTypeAnalysis
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE
                szPartNosDef = OPTM_GR4_LFMOD_BASIC
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
                If bFocusStepper Then        'Polarisation last and only choice
                    szPartNosDef = OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER
                ElseIf Not ((szPartCode = OPTM_GR4_LFMOD_COAXILLUM_ANALYZER) Or _
                        (szPartCode = OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL)) Then
                    szPartNosDef = OPTM_GR4_LFMOD_COAXILLUM_ANALYZER
                End If
            Case Else                       'Standard
                If bFocusStepper Then
                    If (bEpi) Then
                        szPartNosDef = OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER
                    Else
                        szPartNosDef = OPTM_GR4_LFMOD_15MMFOCUS_STEPPER
                    End If
                Else
                    If bEpi Then
                        If Not ((szPartCode = OPTM_GR4_LFMOD_COAXILLUM) Or _
                                (szPartCode = OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL)) Then
                            szPartNosDef = OPTM_GR4_LFMOD_COAXILLUM
                        End If
                    Else
                        If Not ((szPartCode = OPTM_GR4_LFMOD_BASIC) Or _
                                (szPartCode = OPTM_GR4_LFMOD_15MMFOCUS_MANUAL)) Then
                            szPartNosDef = OPTM_GR4_LFMOD_BASIC
                        End If
                    End If
                End If
        End Select
        DefaultRefreshPartFromCol(nBranch, nLevel, szPartNosDef, szPartCode, mcolPartsLvl4LF)
    End Sub

    ''' <summary>
    ''' Precedence is: a non-empty new code present in the collection wins; otherwise the current
    ''' code is kept if present; otherwise the first item is used. Contains looks up Collection
    ''' keys, while colToUse(1) reads the first item's value, so each collection must be keyed by
    ''' the same part codes it stores. An empty collection makes colToUse(1) throw, so the
    ''' collection has to be filled before this is called.
    ''' </summary>
    Private Sub DefaultRefreshPartFromCol(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_LEVEL, _
                                          ByVal szPartNew As String, ByVal szPartNosCurr As String, _
                                          ByVal colToUse As Collection)
        If (Not (szPartNew = "") And colToUse.Contains(szPartNew)) Then
            LvlPartNosSet(nBranch, nLevel, szPartNew)
        ElseIf Not (colToUse.Contains(szPartNosCurr)) Then
            LvlPartNosSet(nBranch, nLevel, colToUse(1))  'Set to first in collection
        Else
            'ok to use existing not part of the sequence, probably other branch set their own
        End If
    End Sub

    ''' <summary>
    ''' Returns the branch unchanged only for the OCT2_DUAL_IN_LVL3ZM layout. Every other layout
    ''' maps both branches to 0, so those lookups share branch 0's level 3 data.
    ''' </summary>
    Private Function BranchLvl3(ByVal nBranch As Integer) As Integer
        If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then
            Return nBranch
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Adapter values 3, 5, 6 and 7 return False and every other value returns True; szPartCode
    ''' does not affect the result.
    ''' </summary>
    Public Function IsLensOKForCameraAdapter_Mivanex(ByVal nCameraAdapter As Integer, ByVal szPartCode As String) As Boolean
        'Assumes lens reqs are met, now check the camera adapter
        IsLensOKForCameraAdapter_Mivanex = True
        Select Case nCameraAdapter
            Case 6
                IsLensOKForCameraAdapter_Mivanex = False
            Case 3, 5, 7
                IsLensOKForCameraAdapter_Mivanex = False
            Case Else
                'All other camera adapters - all ok
        End Select
    End Function

#End Region

#Region "   Configuration data control - New process - Multilevel system config - set default controls"
    ''' <summary>
    ''' Returns an empty string for every adapter value.
    ''' </summary>
    Public Function PlaceHolder_Gr5CATypePartCodeAny(ByVal nCameraAdapter As Short) As String
        PlaceHolder_Gr5CATypePartCodeAny = ""
    End Function

    ''' <summary>
    ''' The list is cleared before filling, so a repeat call rebuilds it rather than appending.
    ''' Entries are 110v then 220v, each followed by the CustomPartNos_UIOnly text for its part.
    ''' </summary>
    Public Sub SetupCtrlsLightRing(ByVal lstSysLight_FiberSourceRing As ListBox)
        With lstSysLight_FiberSourceRing.Items
            .Clear()
            .Add("110v Halogen Illuminator " & CustomPartNos_UIOnly(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V))
            .Add("220v Halogen Illuminator " & CustomPartNos_UIOnly(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V))
        End With
    End Sub

    ''' <summary>
    ''' Each list is cleared first, so re-running rebuilds it. The zoom controller list has two
    ''' entries with no custom option, against three for the main controller. Both power-cord lists
    ''' hold the same three cords in the same order, so one index means the same cord in either
    ''' list.
    ''' </summary>
    Public Sub SetupCtrlsSteppers(ByVal lstSysCtrlUnit As ListBox, _
                                  ByVal lstSysCtrlPowerCord As ListBox, _
                                  ByVal lstSysCtrlUnit_Zoom As ListBox, _
                                  ByVal lstSysCtrlPowerCord_Zoom As ListBox)
        With lstSysCtrlUnit.Items       '    Control unit for 3 axis motors'
            .Clear()
            .Add("Controller with 24V power supply " & CustomPartNos_UIOnly(MIVANEX_CONTROL_POWER))        '24V power supply
            .Add("Controller OEM Board " & CustomPartNos_UIOnly(MIVANEX_CONTROL_OEM_BOARD))
            .Add("Custom Controller")
        End With
        With lstSysCtrlUnit_Zoom.Items       '    Control unit for zoom motor zoom only
            .Clear()
            .Add("Controller with 24V power supply " & CustomPartNos_UIOnly(MIVANEX_CONTROL_POWER)) '24V power supply
            .Add("Controller OEM Board " & CustomPartNos_UIOnly(MIVANEX_CONTROL_OEM_BOARD) & ":ZZ")  'ZZ because can have different version teensy for Zoom only
        End With
        With lstSysCtrlPowerCord.Items       '    Power cord code'
            .Clear()
            .Add("N American cord " & CustomPartNos_UIOnly(MIVANEX_CONTROL_CORD_USA))
            .Add("European cord " & CustomPartNos_UIOnly(MIVANEX_CONTROL_CORD_EU))
            .Add("United Kingdom cord " & CustomPartNos_UIOnly(MIVANEX_CONTROL_CORD_UK))
        End With
        With lstSysCtrlPowerCord_Zoom.Items       '    Power cord code'
            .Clear()
            .Add("N American cord " & CustomPartNos_UIOnly(MIVANEX_CONTROL_CORD_USA))
            .Add("European cord " & CustomPartNos_UIOnly(MIVANEX_CONTROL_CORD_EU))
            .Add("United Kingdom cord " & CustomPartNos_UIOnly(MIVANEX_CONTROL_CORD_UK))
        End With
    End Sub

#End Region

#Region "   Configuration data control - New process - Multilevel system config - select which part types are available as func of system configuration "
    ''' <summary>
    ''' SyncAnalyLightControlCtrls sets SelectedIndex directly from the analysis and lighting enum
    ''' values, so the order of these config-type collections must match the enum order.
    ''' </summary>
    Public Sub SetupListConfigTypeLayout(ByVal lstBox As ListBox)
        SetupListBoxFromColConfigType(mcolConfigTypeLayout, lstBox)
    End Sub
    Public Sub SetupListConfigTypeZoom(ByVal lstBox As ListBox)
        SetupListBoxFromColConfigType(mcolConfigTypeZoom, lstBox)
    End Sub
    Public Sub SetupListConfigTypeAnalysis(ByVal lstBox As ListBox)
        SetupListBoxFromColConfigType(mcolConfigTypeAnalysis, lstBox)
    End Sub
    Public Sub SetupListConfigTypeLight(ByVal lstBox As ListBox)
        SetupListBoxFromColConfigType(mcolConfigTypeLight, lstBox)
    End Sub
    Public Sub SetupListBoxLvl1CA(ByVal lstBox As ListBox)
        SetupListBoxFromColParts(mcolPartsLvl1CA, lstBox)
    End Sub
    Public Sub SetupListBoxLvl2CT(ByVal lstBox As ListBox)
        SetupListBoxFromColParts(mcolPartsLvl2CT, lstBox)
    End Sub
    ''' <summary>
    ''' Level 3 is the only list built per branch; its collection comes from Lvl3ZM_TypesCollection
    ''' for that branch.
    ''' </summary>
    Public Sub SetupListBoxLvl3ZM(ByRef lstBox As ListBox, ByVal nBranch As Integer)
        SetupListBoxFromColParts(Lvl3ZM_TypesCollection(nBranch), lstBox)
    End Sub
    Public Sub SetupListBoxLvl4LF(ByVal lstBox As ListBox)
        SetupListBoxFromColParts(mcolPartsLvl4LF, lstBox)
    End Sub
    Public Sub SetupListBoxLvl5LL(ByVal lstBox As ListBox)
        SetupListBoxFromColParts(mcolPartsLvl5LL, lstBox)
    End Sub
    ''' <summary>
    ''' Resolves branch and level to a parts collection, then calls the collection overload to turn
    ''' the list index into a part code. The mapping only holds while the list box was filled from
    ''' that same collection.
    ''' </summary>
    Public Function GetPartCodeForListItem(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_LEVEL, ByVal nItemInList As Integer) As String
        GetPartCodeForListItem = GetPartCodeForListItem(GetPartsColforLevel(nBranch, nLevel), nItemInList)
    End Function
    ''' <summary>
    ''' The reverse lookup, going from part code to list index through the same collection.
    ''' </summary>
    Public Function GetListItemFromPartCode(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_LEVEL, ByVal szPartCode As String) As Integer
        GetListItemFromPartCode = GetListItemFromPartCode(GetPartsColforLevel(nBranch, nLevel), szPartCode)
    End Function
#End Region

#Region "   Configuration data control - New process - Multilevel system config - Draw the system"
    ''' <summary>
    ''' Renders into a new bitmap sized to the client area, hands it to the picture box and to the
    ''' caller, and disposes the previously shown image.
    ''' </summary>
    Sub Mivanex_DrawSystem(ByVal lSystem As Integer, ByVal picDrawing As PictureBox, ByRef bitmapPartsDrg As Bitmap)
        Dim szFont As String = ""

        Dim brushLines As System.Drawing.Brush = System.Drawing.Brushes.Black

        Dim drgPlace As System.Drawing.Rectangle    'Drg area coords
        Dim pictFill As System.Drawing.Rectangle    'Picture area coords

        With picDrawing.ClientRectangle
            ' A collapsed or minimized box has zero size, and the Bitmap constructor rejects zero
            ' dimensions, so the method returns before anything is allocated.
            If .Width <= 0 Or .Height <= 0 Then Exit Sub
        End With
        szFont = FontMV.FontForDrg
        Dim fontLabel As New Font(szFont, 8, FontStyle.Regular)
        Dim fontSmall As New Font(szFont, 7, FontStyle.Regular)
        Dim penBlue As New Pen(Color.CadetBlue, 2)
        penBlue.DashStyle = Drawing2D.DashStyle.Solid
        penBlue.LineJoin = Drawing2D.LineJoin.Round

        ' The old image is captured before the new one is assigned, so it can be disposed once the
        ' picture box no longer shows it.
        Dim imgPrev As Image = picDrawing.Image
        bitmapPartsDrg = New Bitmap(picDrawing.ClientRectangle.Width, picDrawing.ClientRectangle.Height) ' Create the bitmap
        Dim objGraphicsPartsDrg As Graphics = Graphics.FromImage(bitmapPartsDrg) ' Get drawing surface
        objGraphicsPartsDrg.Clear(System.Drawing.Color.White)

        ' pictFill uses the control's outer Width and Height, while the bitmap uses the client
        ' rectangle.
        pictFill = New System.Drawing.Rectangle(0, 0, picDrawing.Width, picDrawing.Height)
        ' drgPlace is inset 15 pixels on every side plus 5 more at the bottom. Example: a 400x300
        ' control gives a rectangle at 15,15 that is 370 wide and 265 high.
        drgPlace = New System.Drawing.Rectangle(15, 15, pictFill.Width - 15 * 2, pictFill.Height - 15 * 2 - 5)

        'Button code
        MX_DrawButtons(objGraphicsPartsDrg, fontSmall, penBlue, brushLines, pictFill, drgPlace)

        'System code
        MX_DrawSystem(lSystem, objGraphicsPartsDrg, brushLines, fontLabel, fontSmall, penBlue, pictFill, drgPlace, True)
        ' The bitmap goes to the picture box and back to the caller through bitmapPartsDrg. Only
        ' the graphics object, fonts, pen and the replaced image are disposed below, after all
        ' drawing is done.
        picDrawing.Image = bitmapPartsDrg
        If imgPrev IsNot Nothing Then imgPrev.Dispose()

        fontLabel.Dispose()
        fontSmall.Dispose()
        penBlue.Dispose()
        objGraphicsPartsDrg.Dispose()
    End Sub

    ''' <summary>
    ''' Draws onto the caller's Graphics, which the caller owns and this method does not dispose. No
    ''' buttons are drawn, and the last MX_DrawSystem argument is False, where the screen version
    ''' passes True.
    ''' </summary>
    Public Sub Mivanex_PrintDrawSystem(ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal tRectPict As Rectangle, ByVal lSystem As Integer, ByVal nHeightHeader As Integer, ByVal nHeightFooter As Integer, ByVal nSmallGap As Integer)
        Dim nSysHeight As Integer
        Dim trectUse As New Rectangle, brushLines As System.Drawing.Brush = System.Drawing.Brushes.Black

        Dim fontLabel As New Font(FontMV.FontForDrg, 8, FontStyle.Regular)
        Dim fontSmall As New Font(FontMV.FontForDrg, 7, FontStyle.Regular)
        Dim penBlue As New Pen(Color.CadetBlue, 2)
        penBlue.DashStyle = Drawing2D.DashStyle.Solid
        penBlue.LineJoin = Drawing2D.LineJoin.Round

        ' Example: top 100, height 800, header 50, footer 30, gap 10 gives nSysHeight 110, so the
        ' drawing area is 690 high starting at Y 160.
        nSysHeight = nHeightHeader + nHeightFooter + 2 * nSmallGap
        trectUse.Width = tRectPict.Width
        trectUse.X = tRectPict.Left
        trectUse.Height = tRectPict.Height - nSysHeight
        trectUse.Y = tRectPict.Top + nHeightHeader + nSmallGap
        'System code
        MX_DrawSystem(lSystem, objGraphicsPartsDrg, brushLines, fontLabel, fontSmall, penBlue, tRectPict, trectUse, False)

        fontLabel.Dispose()
        fontSmall.Dispose()
        penBlue.Dispose()
    End Sub

#End Region

#Region "   Configuration data control - New process - Multilevel system config - Analysis light ctrls & affected parts"
    ''' <summary>
    ''' Only refreshes the controls from the current state, with no backup and no state change.
    ''' </summary>
    Public Sub ASM_AnalyLightControl(ByVal lstConfgAnalysis As ListBox, ByVal lstConfgLight As ListBox, ByVal lstLvl4LF_Types As ListBox, ByVal chkLvl4LF_RingLight As CheckBox, ByVal chkLvl5LL_RingLight As CheckBox)
        SyncAnalyLightControlCtrls(lstConfgAnalysis, lstConfgLight, lstLvl4LF_Types, chkLvl4LF_RingLight, chkLvl5LL_RingLight)
    End Sub

    ''' <summary>
    ''' Returns before the backup when nothing changed, so the control sync, which sets
    ''' SelectedIndex and can raise selection events again, does not create extra backups.
    ''' </summary>
    Public Sub ASM_AnalyLightControl_AN(ByVal nConfigAnalysis As MIVANEX_CONFIG_TYPE_ANALYSIS, ByRef lstConfgAnalysis As ListBox, ByRef lstConfgLight As ListBox, ByRef lstLvl4LF_Types As ListBox, ByRef chkLvl4LF_RingLight As CheckBox, ByRef chkLvl5LL_RingLight As CheckBox)
        If ConfigTypeAnalysis = nConfigAnalysis Then Exit Sub
        SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_ANALYSIS)

        ConfigTypeAnalysis = nConfigAnalysis
        ' Fluorescence and polarisation both add coax to the lighting: NONE becomes COAX and
        ' RINGLIGHT becomes COAX_AND_RINGLIGHT, while lighting that already has coax is left
        ' alone. Fluorescence also clears the focus motor, matching the basic lower-module default
        ' it gets.
        Select Case nConfigAnalysis         'Now we need to change light control as some can't support analysysis ie rings
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE
                If ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.NONE Then
                    ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                ElseIf ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT Then
                    ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                End If
                If ControlMotorLvl4Focus Then
                    ControlMotorLvl4Focus = False
                End If
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
                Select Case ConfigTypeLighting
                    Case MIVANEX_CONFIG_TYPE_LIGHTING.NONE
                        ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                    Case MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
                        ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                End Select
            Case Else                                       'Standard
        End Select

        ' The parts sync must run first, because the control sync reads the stored lower-module
        ' part's list index, which the default pass may have just changed.
        SyncAnalyLightControlLvl4Parts(lstLvl4LF_Types)
        SyncAnalyLightControlCtrls(lstConfgAnalysis, lstConfgLight, lstLvl4LF_Types, chkLvl4LF_RingLight, chkLvl5LL_RingLight)
    End Sub

    ''' <summary>
    ''' Lighting change handler; as with analysis, an unchanged value exits before any backup.
    ''' </summary>
    Public Sub ASM_AnalyLightControl_LI(ByVal nConfigLight As MIVANEX_CONFIG_TYPE_LIGHTING, ByRef lstConfgAnalysis As ListBox, ByRef lstConfgLight As ListBox, ByRef lstLvl4LF_Types As ListBox, ByRef chkLvl4LF_RingLight As CheckBox, ByRef chkLvl5LL_RingLight As CheckBox)
        If ConfigTypeLighting = nConfigLight Then Exit Sub      'Nothing changed
        SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_LIGHTING)

        ConfigTypeLighting = nConfigLight
        Select Case nConfigLight
            Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                If ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE Then
                End If
            Case MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT, MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
            ' Lighting outside the coax and ring cases drops polarisation back to standard;
            ' fluorescence is left unchanged here.
            Case Else
                If ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION Then ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.STANDARD
        End Select

        SyncAnalyLightControlLvl4Parts(lstLvl4LF_Types)
        SyncAnalyLightControlCtrls(lstConfgAnalysis, lstConfgLight, lstLvl4LF_Types, chkLvl4LF_RingLight, chkLvl5LL_RingLight)
    End Sub

    ''' <summary>
    ''' Here the chosen lower-module part drives the configuration: flags derived from its code
    ''' decide the focus motor, lighting and analysis.
    ''' </summary>
    Public Sub ASM_AnalyLightControl_PRT(ByVal nItem As Integer, ByRef lstConfgAnalysis As ListBox, ByRef lstConfgLight As ListBox, ByRef lstLvl4LF_Types As ListBox, ByRef chkLvl4LF_RingLight As CheckBox, ByRef chkLvl5LL_RingLight As CheckBox)
        'Continuing to assume direct control over lens for selecting light types etc
        Dim nBranch As Integer = 0, nLevel As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL4_LOWER_MODULE
        ' The list index is mapped through the level 4 collection, so the list box must have been
        ' filled from it.
        Dim szPartCode As String = GetPartCodeForListItem(nBranch, nLevel, nItem)
        Dim szPartCodeCurrent As String = LvlPartNosZ(nBranch, nLevel)
        If szPartCode = szPartCodeCurrent Then Exit Sub
        SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_4LF_PART)

        'Find the new conditions
        Dim bNewAnaly_PolarisOK As Boolean = False       'Specific part code can control analysis options - more tricky for fluorescense
        Dim bNewAnaly_FluorOK As Boolean = False        'As above
        Dim bNewLight_EpiOK As Boolean = False          'Specific part code can control light options
        Dim bNewMotor_LFFocus As Boolean = False

        ' Only the three stepper codes set the motor flag; any other code turns the motor off when
        ' the flag is stored below.
        Select Case szPartCode
            Case OPTM_GR4_LFMOD_15MMFOCUS_STEPPER, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER
                bNewMotor_LFFocus = True                    'Sets condition
        End Select

        ' Any of the six coax-illumination codes allows coax lighting.
        Select Case szPartCode
            Case OPTM_GR4_LFMOD_COAXILLUM, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER _
                , OPTM_GR4_LFMOD_COAXILLUM_ANALYZER, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER
                bNewLight_EpiOK = True
        End Select

        ' The basic part allows fluorescence to stay, and the three analyzer codes mark
        ' polarisation.
        Select Case szPartCode
            Case OPTM_GR4_LFMOD_BASIC
                bNewAnaly_FluorOK = True

            Case OPTM_GR4_LFMOD_COAXILLUM_ANALYZER, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER
                bNewAnaly_PolarisOK = True
            Case Else
                'Do nothing.
        End Select

        LvlPartNosSet(nBranch, nLevel, szPartCode)        'Update the part
        ControlMotorLvl4Focus = bNewMotor_LFFocus
        ' Coax is added to or removed from the lighting to match the part, while any ring light
        ' already chosen is kept.
        Select Case ConfigTypeLighting
            Case MIVANEX_CONFIG_TYPE_LIGHTING.NONE
                If bNewLight_EpiOK Then
                    ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                End If
            Case MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
                If bNewLight_EpiOK Then
                    ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                End If
            Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                If Not (bNewLight_EpiOK) Then
                    ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
                End If
            Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                If bNewLight_EpiOK = False Then
                    ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.NONE
                End If
        End Select

        ' Example: analysis FLUORESCENSE, lighting COAX, new part
        ' OPTM_GR4_LFMOD_15MMFOCUS_STEPPER. Motor becomes true, lighting becomes NONE, and since
        ' the part is neither analyzer nor basic, analysis becomes STANDARD. The default pass then
        ' yields the same stepper part.
        Select Case ConfigTypeAnalysis
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.STANDARD
                If bNewAnaly_PolarisOK Then ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
                If Not bNewAnaly_PolarisOK Then ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.STANDARD
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE
                If bNewAnaly_PolarisOK Then
                    ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
                ElseIf Not bNewAnaly_FluorOK Then
                    ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.STANDARD
                End If
        End Select

        ' The default pass can still replace the chosen part if the collection rebuilt here no
        ' longer contains it.
        SyncAnalyLightControlLvl4Parts(lstLvl4LF_Types)    'Levels may have changed - this will tidy a bit
        SyncAnalyLightControlCtrls(lstConfgAnalysis, lstConfgLight, lstLvl4LF_Types, chkLvl4LF_RingLight, chkLvl5LL_RingLight)
    End Sub

    ''' <summary>
    ''' Order matters: the collection is rebuilt first, the default is checked against it, and only
    ''' then is the list box refilled to show it.
    ''' </summary>
    Private Sub SyncAnalyLightControlLvl4Parts(ByRef lstLvl4LF_Types As ListBox)
        'Previously integrated with affected levels. Now focuses affected options applied via control functions
        Lvl4LFSetupTypesCol(True)               'Update the available parts. Note does not force a change on the part being used, merely redefines the option
        Lvl4LFPartNosSetDef()

        SetupListBoxLvl4LF(lstLvl4LF_Types)
    End Sub

    ''' <summary>
    ''' A ring light selection checks exactly one box: the lower-lens box when
    ''' CurrLowerLensSupportsObjRingLight is true, otherwise the lower-module box. Lighting without
    ''' a ring clears both boxes.
    ''' </summary>
    Private Sub SyncAnalyLightControlCtrls(ByRef lstConfgAnalysis As ListBox, ByRef lstConfgLight As ListBox, ByRef lstLvl4LF_Types As ListBox, ByRef chkLvl4LF_RingLight As CheckBox, ByRef chkLvl5LL_RingLight As CheckBox)

        lstConfgAnalysis.SelectedIndex = ConfigTypeAnalysis
        lstConfgLight.SelectedIndex = ConfigTypeLighting
        lstLvl4LF_Types.SelectedIndex = LvlPartNosListItem(0, MIVANEX_LEVEL.LVL4_LOWER_MODULE)
        Dim bRingLight_Mf As Boolean = False, bRingLight_Obj As Boolean = False
        Select Case ConfigTypeLighting
            Case MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT, MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                If CurrLowerLensSupportsObjRingLight() Then bRingLight_Obj = True Else bRingLight_Mf = True
        End Select
        SyncCheckBoxState(chkLvl4LF_RingLight, bRingLight_Mf)
        SyncCheckBoxState(chkLvl5LL_RingLight, bRingLight_Obj)
    End Sub
    ''' <summary>
    ''' Sets CheckState explicitly rather than toggling, so the result does not depend on the box's
    ''' previous state.
    ''' </summary>
    Private Sub SyncCheckBoxState(ByVal chkBox As CheckBox, ByVal bChecked As Boolean)
        If bChecked Then
            chkBox.CheckState = CheckState.Checked
        Else
            chkBox.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Caches the lower-lens part code in mszSelSysLL, and the lookup fills the matching row and
    ''' type fields through its ByRef arguments.
    ''' </summary>
    Public Sub FindCurrSysItemsLL()           'CAlled from setoptemconfig selector
        mszSelSysLL = LvlPartNosZ(0, MIVANEX_LEVEL.LVL5_LOWER_LENS)
        SystemMivanex.MivanexLensLowerCompRowFromPartCode(mszSelSysLL, mnSelSysLLRow, mnSelSysLLType)
    End Sub

    ''' <summary>
    ''' Same caching for the branch 0 camera tube; the lookup is called with False.
    ''' </summary>
    Public Sub FindCurrSysItemsCTBr1()           'CAlled from setoptemsystem next/prev/new condition code
        mszSelSysCTBr1 = LvlPartNosZ(0, MIVANEX_LEVEL.LVL2_CAMERA_TUBE)
        SystemMivanex.MivanexCamTubeCompRowFromPartCode(mszSelSysCTBr1, mnSelSysCTBr1Row, mnSelSysCTBr1Type, False)
    End Sub
    ''' <summary>
    ''' Branch 1 version; the only difference in the lookup is passing True.
    ''' </summary>
    Public Sub FindCurrSysItemsCTBr2()           'CAlled from setoptemsystem next/prev/new condition code
        mszSelSysCTBr2 = LvlPartNosZ(1, MIVANEX_LEVEL.LVL2_CAMERA_TUBE)
        SystemMivanex.MivanexCamTubeCompRowFromPartCode(mszSelSysCTBr2, mnSelSysCTBr2Row, mnSelSysCTBr2Type, True)
    End Sub
#End Region

End Module
