Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Partial Module SystemMivanexConfiguration



    Private Sub MX_SysTextDrawLightCtrl(ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As System.Drawing.Font, ByVal objPen As System.Drawing.Pen, ByVal rect As System.Drawing.Rectangle, ByVal nOffset As Integer, ByVal szText As String, ByVal nAlign As StringAlignment)
        MX_Model4Draw_Rect(objGraphicsPartsDrg, objPen, rect, "", DrawDirection.DD0_UP, MIVANEX_ACCESS_HANDEDNESS.NONE, True, DrawMirrorDirn.DMD0_NONE, False, Color.White)
        MX_DrawText(szText, objGraphicsPartsDrg, objFont, objBrush, rect, nAlign, StringAlignment.Near)
    End Sub

#Region "Text Draw"

    ''' <summary>
    ''' Returns the X minimum and X maximum separated by a tab.
    ''' </summary>
    Private Function temp_MM(ByVal tDraw As DrawMinMax) As String
        Return tDraw.nDrawXMin & vbTab & tDraw.nDrawXMax
    End Function

#End Region

#Region " Model 1 Display "

    ''' <summary>
    ''' Builds the ordered part list for one branch from the lowest part upwards. Each call feeds
    ''' its end point, direction and first-item flag into the next call, so the order of the calls
    ''' below is the stacking order of the drawing. tDrawMinMax is only ever added to or widened
    ''' here, so it must arrive with its lengths at zero.
    ''' </summary>
    Private Sub MX_Model1SetupBr(ByVal nBranch As Integer, ByRef tListDrawItems As List(Of DrawItem), ByRef tDrawMinMax As DrawMinMax)
        tListDrawItems.Clear()

        Dim bShow, bShowTop, bFirstItem, bShowLower As Boolean
        Dim lColour As System.Drawing.Color
        Dim nLevel As Integer
        Dim nMivanexLevelToShow As MIVANEX_LEVEL
        Dim tPointRef As Point = New Point(0, 0)
        Dim tDirn As DrawDirection
        Dim listAccess As List(Of MivanexAccessory)

        lColour = COLOUR_BR1  'Main Colour
        tDirn = DrawDirection.DD0_UP
        tDrawMinMax.tDrawLengths.bBelowSplitter = True

        'Init the MinMax Draw Length before next call:
        If (nBranch = 0) Then
            ' Parts below the splitter are shared by both branches. Branch 1 still adds them,
            ' hidden, because hidden parts still move tPointRef and widen the extents. That keeps
            ' its upper parts level with branch 0.
            bShowLower = True
            lColour = COLOUR_BR1
            bShowTop = True
            bShow = True


        Else
            bShowLower = False
            lColour = COLOUR_BR2
            Select Case ConfigTypeLayout
                Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE
                    bShowTop = False
                    bShow = False
                Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                    bShowTop = True
                    bShow = False
                Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                    bShowTop = False
                    bShow = True
            End Select
        End If
        bFirstItem = True

        'Add the Miror cube if specified
        '--------------------------------
        If (MirrorCubeLvl5Tip) Then
            Dim tDrawDim As DrgDims
            tDirn = DrawDirection.DD3_LEFT
            tDrawDim = MX_DrawGetDrgDim(OPTM_ACCESSORY_MIRROR_CUBE)
            If (tDrawDim.lHalfHeight > 0) Then
                tPointRef.Y = tDrawDim.lHalfHeight
            End If
            MX_Model1Setup_PartAddAsMirrorCube(nBranch, tListDrawItems, OPTM_ACCESSORY_MIRROR_CUBE, tDirn, MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)
            MX_Model1Setup_PartAdd(nBranch, tListDrawItems, OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER, "", tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)
        End If

        '-----------------
        '1. Lower Lens
        '---------------
        nMivanexLevelToShow = MIVANEX_LEVEL.LVL5_LOWER_LENS
        MX_Model1Setup_PartAdd(nBranch, tListDrawItems, LvlPartNosZ(0, nMivanexLevelToShow), EnumDescMivanexLevel(nMivanexLevelToShow), tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)
        If (CurrLowerLensType() = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope) Then
            If (MirrorCubeLvl4InPlace() = False) Then
                MX_Model1Setup_PartAdd(nBranch, tListDrawItems, OPTM_GR5_LENS_ADAPTER, "", tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)
            End If
        End If
        'Accessories in Config Level 4 LOWER
        'list of selected Accessories
        listAccess = AccessoryList(0, MIVANEX_ACCESS_LIST.LVL4LW)
        ' Lower accessories always come from the branch 0 list and are added as branch 0, because
        ' they sit below the splitter.
        MX_Model1Setup_PartAddAccessories(0, tListDrawItems, listAccess, tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)


        '2. Lower Module: BIO, Microscope, LS, Inverted - - any fluorescence goes on the top (see above)
        '-----------------------------------------------------------
        nMivanexLevelToShow = MIVANEX_LEVEL.LVL4_LOWER_MODULE
        MX_Model1Setup_PartAdd(nBranch, tListDrawItems, LvlPartNosZ(0, nMivanexLevelToShow), EnumDescMivanexLevel(nMivanexLevelToShow), tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)
        If (ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE) Then
            'Add the Fluorescensce holder
            MX_Model1Setup_PartAdd(nBranch, tListDrawItems, OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER, EnumDescMivanexLevel(nMivanexLevelToShow), tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)
        End If
        If (HasSysGotTunableLensFocusModule()) Then
            MX_Model1Setup_PartAdd(nBranch, tListDrawItems, OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD, "", tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)
        End If

        '--- Level 3 ---
        '-----------------
        'If Dual heads then add from Splitters and Mirrors
        '--------------------------------------------------
        If (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM) Then
            'Add accessories below splitter in dual head for any branch if a Zoom is used
            'Show this extra Splitter Below
            listAccess = AccessoryList(0, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW)
            MX_Model1Setup_PartAddAccessories(0, tListDrawItems, listAccess, tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)

            MX_Model1Setup_PartAddSplitterAndMirror(nBranch, tListDrawItems, tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem)
            ' Everything above the splitter belongs to this branch alone, so it is shown from here
            ' on.
            bShowLower = True
        End If

        'Top ON: is ON for Objective and Branch1 if BR1 is only selected, i.e. In top section the first branch is on the top.
        If (nBranch = 0) Or (nBranch = 1 And ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT) Then
            listAccess = AccessoryList(0, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE)
            MX_Model1Setup_PartAddAccessories(nBranch, tListDrawItems, listAccess, tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)
        ElseIf (nBranch = 1 And ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM) Then
            ' In the Level 3 dual layout, branch 1 has its own above-splitter list. In the Level 2
            ' dual layout it shares branch 0's list.
            listAccess = AccessoryList(nBranch, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE)
            MX_Model1Setup_PartAddAccessories(nBranch, tListDrawItems, listAccess, tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)
        End If

        '3.
        'Level 3: Zoom
        '---------------
        nMivanexLevelToShow = MIVANEX_LEVEL.LVL3_ZOOM_MODULE
        nLevel = BranchLvl3(nBranch)
        If (DoesSysShowBasicZoomModuleInDisplay(nBranch)) Then
            MX_Model1Setup_PartAdd(nBranch, tListDrawItems, LvlPartNosZ(nLevel, nMivanexLevelToShow), EnumDescMivanexLevel(nMivanexLevelToShow), tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)
        End If

        'In Col1Layout: Add the Mirror above if BR1 is selected
        '------------------------------------------------------
        If (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT) Then
            listAccess = AccessoryList(0, MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW)
            MX_Model1Setup_PartAddAccessories(0, tListDrawItems, listAccess, tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)

            ' This is the same splitter step as the Level 3 one, placed above the zoom for this
            ' layout. Only one of the two runs for any layout.
            MX_Model1Setup_PartAddSplitterAndMirror(nBranch, tListDrawItems, tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem)
            bShowLower = True
        End If

        'Top ON: is ON for Objective and Branch1 if BR1 is only selected, i.e. In top section the first branch is on the top.
        If (nBranch = 0) Or (nBranch = 1 And ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT) Or (nBranch = 1 And ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM) Then
            listAccess = AccessoryList(nBranch, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE)
            MX_Model1Setup_PartAddAccessories(nBranch, tListDrawItems, listAccess, tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)
        End If

        '4.
        'Level 2: Link Module
        '--------------------
        'Must use the nBranch to get the board and show type for when in Single, RH is shown and no ZM
        If (CameraTubeClamp(nBranch)) Then
            MX_Model1Setup_PartAdd(nBranch, tListDrawItems, OPTM_GR2_CAMTUBE_CLAMP, "", tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)
        End If

        nMivanexLevelToShow = MIVANEX_LEVEL.LVL2_CAMERA_TUBE
        ' The camera tube and camera adapter part numbers are chosen per branch.
        MX_Model1Setup_PartAdd(nBranch, tListDrawItems, LvlPartNosZ(nBranch, nMivanexLevelToShow), EnumDescMivanexLevel(nMivanexLevelToShow), tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)


        '4. Level 1: Camera Adapter Only 
        '----------------------------------------------------------------------------------
        nMivanexLevelToShow = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER
        MX_Model1Setup_PartAdd(nBranch, tListDrawItems, LvlPartNosZ(nBranch, nMivanexLevelToShow), EnumDescMivanexLevel(nMivanexLevelToShow), tDirn, tPointRef, tDrawMinMax, bShowLower, bFirstItem, lColour)

    End Sub


    Private Sub MX_Model1Setup_PartAddAccessories(ByVal nBranch As Integer, ByRef tListDrawItems As List(Of DrawItem), ByVal listAccess As List(Of MivanexAccessory), ByRef tDirn As DrawDirection, ByRef tPointRef As Point, ByRef tDrawMinMax As DrawMinMax, ByVal bShow As Boolean, ByRef bFirstItem As Boolean, ByVal lColour As System.Drawing.Color)
        Dim nHand As MIVANEX_ACCESS_HANDEDNESS
        Dim nCount, nStart As Integer
        Dim szPartCode As String
        Dim tAccessory As MivanexAccessory

        ' The list is walked from its last entry to its first, so the last accessory in the list
        ' is stacked lowest. An empty list adds nothing and leaves the reference point unchanged.
        nStart = listAccess.Count - 1
        szPartCode = ""
        nHand = MIVANEX_ACCESS_HANDEDNESS.NONE

        If (listAccess.Count < 1) Then
            Exit Sub
        End If

        For nCount = nStart To 0 Step -1
            tAccessory = listAccess(nCount)
            szPartCode = tAccessory.szPartCode
            nHand = tAccessory.nHand

            Select Case szPartCode
                ' Mirror cubes turn the beam, so they take the turning path with their own
                ' handedness. Every other accessory is added as a straight part in the current
                ' direction.
                Case OPTM_ACCESSORY_MIRROR_CUBE, OPTM_ACCESSORY_MIRROR_CUBE_CUST_VALVITO
                    MX_Model1Setup_PartAddAsMirrorCube(nBranch, tListDrawItems, szPartCode, tDirn, nHand, tPointRef, tDrawMinMax, bShow, bFirstItem, lColour)
                Case Else
                    MX_Model1Setup_PartAdd(nBranch, tListDrawItems, szPartCode, "", tDirn, tPointRef, tDrawMinMax, bShow, bFirstItem, lColour)
            End Select
        Next
    End Sub

    Private Sub MX_Model1Setup_PartAddSplitterAndMirror(ByVal nBranch As Integer, ByRef tListDrawItems As List(Of DrawItem), ByRef tDirn As DrawDirection, ByRef tPointRef As Point, ByRef tDrawMinMax As DrawMinMax, ByVal bShow As Boolean, ByRef bFirstItem As Boolean)

        If (nBranch = 0) Then
            ' Branch 0 passes straight through the splitter as an ordinary part. Its direction is
            ' unchanged, but bBelowSplitter still flips because the part code is the 50/50 cube.
            MX_Model1Setup_PartAdd(0, tListDrawItems, OPTM_ACCESSORY_50_50_CUBE, "", tDirn, tPointRef, tDrawMinMax, bShow, bFirstItem, COLOUR_SPLIT)
        Else
            'Add the Split as Clockwise, normal and draw the Mirror outside to point 2
            'Use the Point Before it was added: tPointRefStart and change to ANTI, i.e. the R-H side
            MX_Model1Setup_PartAddAsMirrorCube(1, tListDrawItems, OPTM_ACCESSORY_50_50_CUBE, tDirn, MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, tPointRef, tDrawMinMax, True, bFirstItem, COLOUR_SPLIT)

            'Add the Additional Mirror in the same script:
            If (MirrorCubeBr2LRCorrection) Then
                ' The anticlockwise mirror turns the clockwise turn back, so branch 1 runs
                ' parallel to branch 0 again.
                MX_Model1Setup_PartAddAsMirrorCube(1, tListDrawItems, OPTM_ACCESSORY_MIRROR_CUBE, tDirn, MIVANEX_ACCESS_HANDEDNESS.ANTICLOCKWISE, tPointRef, tDrawMinMax, True, bFirstItem, COLOUR_BR2)

            End If
        End If

    End Sub

    Private Sub MX_Model1Setup_PartAdd(ByVal nBranch As Integer, ByRef tListDrawItems As List(Of DrawItem), ByVal szPartNos As String, ByVal szLevel As String, ByRef tDirn As DrawDirection, ByRef tPointRef As Point, ByRef tDrawMinMax As DrawMinMax, ByVal bShow As Boolean, ByRef bFirstItem As Boolean, ByVal lColour As System.Drawing.Color)
        Dim tItem As DrawItem

        tItem = New DrawItem(szPartNos, szLevel, tDirn, bShow)
        tItem.tDrgDim = MX_DrawGetDrgDim(tItem.szPartNos)
        tItem.nHand = MIVANEX_ACCESS_HANDEDNESS.NONE
        tItem.lColour = lColour 'Main Colour

        'Always have current direction as the End direction: start End direction
        tItem.tDirnEnd = tItem.tDirnStart

        ' Set Start Co-ordinates
        tItem.tUSCoordStart = tPointRef

        'First Adjust the Start Coordinates if offset is needed: TXT type of Lines need to do with direction
        Select Case tItem.tDirnStart
            Case (DrawDirection.DD0_UP) '0
                ' Only an UP part clears bFirstItem. The first UP part starts exactly on the
                ' reference point. Every later UP part starts DRAW_ITEM_Y_OFFSET further along,
                ' leaving a gap between parts. DOWN, LEFT and RIGHT parts always take their
                ' offset.
                If (Not (bFirstItem)) Then
                    tItem.tUSCoordStart.Y = tItem.tUSCoordStart.Y + DRAW_ITEM_Y_OFFSET
                Else
                    bFirstItem = False
                End If
            Case (DrawDirection.DD2_DOWN) '2
                tItem.tUSCoordStart.Y = tItem.tUSCoordStart.Y - DRAW_ITEM_Y_OFFSET
            Case (DrawDirection.DD3_LEFT) '3
                tItem.tUSCoordStart.X = tItem.tUSCoordStart.X - DRAW_ITEM_X_OFFSET
            Case (DrawDirection.DD1_RIGHT) '1
                tItem.tUSCoordStart.X = tItem.tUSCoordStart.X + DRAW_ITEM_X_OFFSET
        End Select

        ' The end point lies lHeight along the travel direction from the offset start, and it
        ' becomes the next part's start.
        tItem.tUSCoordEnd = DrawValVectorCalc(tItem.tUSCoordStart, 0, tItem.tDrgDim.lHeight, tItem.tDirnStart)
        tPointRef = tItem.tUSCoordEnd

        tItem.tUSRect = MX_Model1Setup_MakeRect(tItem)

        MX_Model1Setup_PartMaxMinChk(tItem, tDrawMinMax)
        MX_Model1Setup_PartAddCumlLen(nBranch, szPartNos, tDrawMinMax)

        tListDrawItems.Add(tItem)
    End Sub

    ''' <summary>
    ''' ADD the Length of this part to the cumulative length and add to the splitter length if required
    ''' </summary>
    ''' <param name="szPartNos"></param>
    ''' <param name="tDrawMinMax"></param>
    ''' <remarks></remarks>
    Private Sub MX_Model1Setup_PartAddCumlLen(ByVal nBranch As Integer, ByVal szPartNos As String, ByRef tDrawMinMax As DrawMinMax)

        Dim sDLen As Single
        Dim tPartListInfo As PartsList.PartListData
        tPartListInfo = PartsList.PartListGetName(szPartNos)
        sDLen = partLength(tPartListInfo)
        tDrawMinMax.tDrawLengths.sDLenTot = tDrawMinMax.tDrawLengths.sDLenTot + sDLen
        ' The splitter's own length goes into sDLenTot only, not into either split length. Every
        ' part added after it counts towards sDLenFromSplitter until bBelowSplitter is set True
        ' again.
        If (szPartNos = OPTM_ACCESSORY_50_50_CUBE) Then
            tDrawMinMax.tDrawLengths.bBelowSplitter = False
        ElseIf (tDrawMinMax.tDrawLengths.bBelowSplitter) Then
            tDrawMinMax.tDrawLengths.sDLenToSplitter = tDrawMinMax.tDrawLengths.sDLenToSplitter + sDLen
        Else
            tDrawMinMax.tDrawLengths.sDLenFromSplitter = tDrawMinMax.tDrawLengths.sDLenFromSplitter + sDLen
        End If

    End Sub

    ''' <summary>Used for display and setting up the total paths</summary>
    Public Function partLength(ByVal tPartInfo As PartsList.PartListData) As Single
        ' The CT length is used whenever it is positive. Otherwise the plain length is used,
        ' whatever its value.
        If (tPartInfo.sMivanexLenCT > 0) Then
            Return tPartInfo.sMivanexLenCT
        Else
            Return tPartInfo.sMivanexLen
        End If
    End Function


    Private Function MX_Model1Setup_MakeRect(ByVal tPart As DrawItem) As System.Drawing.Rectangle
        Dim rect As Rectangle = New Rectangle()

        ' For LEFT and RIGHT the part lies on its side, so the drawing width and height swap.
        Select Case tPart.tDirnStart
            Case DrawDirection.DD2_DOWN, DrawDirection.DD0_UP
                rect.Height = tPart.tDrgDim.lHeight
                rect.Width = tPart.tDrgDim.lWidth
            Case Else
                rect.Height = tPart.tDrgDim.lWidth
                rect.Width = tPart.tDrgDim.lHeight
        End Select

        'Top Left Corner: Check with Vectors
        rect.X = tPart.tUSCoordStart.X
        rect.Y = tPart.tUSCoordStart.Y

        'Adjust for the different draw types and using the CENTRE of the rectangle with os coordinates:
        'Base line: all items are drawn UP so this is the TOP of the draw item
        'When Direction adjustment is used then the TOP Left is the top of the total item and NOT the Top of the line of writing.
        'So for DIR UP the TOP is actually on the correct coordinated ad just X
        ' - DOWN, then TOP is the BOTTOM of the item: hence Y is the TOP of the rectangle so adjust
        ' - LEFT, then TOP is the RIGHT of the ITEM: X is then the bottom and Y is the LEFT so: Adjust Both
        ' - RIGHT, then TOP is the bottom so: Y Rect corner is the bottom so adjust X

        Select Case tPart.tDirnStart
            ' Y increases upwards here, so the rectangle's Y is its top edge. With an UP start of
            ' (0, 10), width 40 and height 100, the rectangle is X -20, Y 110, 40 wide and 100
            ' high.
            Case DrawDirection.DD0_UP
                rect.X = rect.X - tPart.tDrgDim.lHalfWidth
                rect.Y = rect.Y + tPart.tDrgDim.lHeight
            Case DrawDirection.DD1_RIGHT
                rect.Y = rect.Y + tPart.tDrgDim.lHalfWidth
            Case DrawDirection.DD2_DOWN
                rect.X = rect.X - tPart.tDrgDim.lHalfWidth
            Case DrawDirection.DD3_LEFT
                rect.X = rect.X - tPart.tDrgDim.lHeight
                rect.Y = rect.Y + tPart.tDrgDim.lHalfWidth
        End Select

        Return rect
    End Function

    Private Sub MX_Model1Setup_PartAddAsMirrorCube(ByVal nBranch As Integer, ByVal tListDrawItems As List(Of DrawItem), ByVal szPartNos As String, ByRef tDirn As DrawDirection, ByVal nHand As MIVANEX_ACCESS_HANDEDNESS, ByRef tPointRef As Point, ByRef tDrawMinMax As DrawMinMax, ByVal bShow As Boolean, ByRef bFirstItem As Boolean, ByVal lColour As System.Drawing.Color)
        'if this is the same - then nothing has changed, so no draw, but must still add
        'ptStart and ptEnd, and results: tStart is the Relative Position of YEs, No, nextitem

        Dim sYSplit As Single 'YS diaplacement
        Dim sXSplit As Single 'X displacement
        Dim tItem As DrawItem

        'Mirror Cube and Mirror, start at centre of cube, if not then do another short draw.
        tItem = New DrawItem(szPartNos, "", tDirn, bShow)
        tItem.tDrgDim = MX_DrawGetDrgDim(tItem.szPartNos)
        tItem.nHand = nHand
        tItem.lColour = lColour 'Main Colour

        'Get the Direction of entry: this affects the DIRECTION on EXIT
        'Need to change the End Direction of the LAST Item to be the start of this one...well yes: always set the to start direction
        tDirn = DrawChangeDir(tItem.tDirnStart, nHand)
        tItem.tDirnEnd = tDirn

        tItem.tUSCoordStart = tPointRef

        'First Adjust the Start Coordinates if offset is needed: TXT type of Lines need to do with direction
        Select Case tItem.tDirnStart
            Case (DrawDirection.DD0_UP) '0
                If Not bFirstItem Then
                    tItem.tUSCoordStart.Y = tItem.tUSCoordStart.Y + DRAW_ITEM_Y_OFFSET
                Else
                    bFirstItem = False
                End If
            Case (DrawDirection.DD2_DOWN) '2
                tItem.tUSCoordStart.Y = tItem.tUSCoordStart.Y - DRAW_ITEM_Y_OFFSET
            Case (DrawDirection.DD3_LEFT) '3
                tItem.tUSCoordStart.X = tItem.tUSCoordStart.X - DRAW_ITEM_X_OFFSET
            Case (DrawDirection.DD1_RIGHT) '1
                tItem.tUSCoordStart.X = tItem.tUSCoordStart.X + DRAW_ITEM_X_OFFSET
        End Select

        ' The end point is half the height along the entry direction and half the width to one
        ' side. For a cube 40 high and 30 wide, entered going UP clockwise, the end is offset (15,
        ' 20) from the start. The beam is taken to enter and leave at the cube centre.
        sYSplit = tItem.tDrgDim.lHalfHeight
        If (nHand = MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE) Then
            sXSplit = tItem.tDrgDim.lHalfWidth
        Else
            ' Any handedness other than CLOCKWISE, including NONE, takes the opposite side.
            sXSplit = -tItem.tDrgDim.lHalfWidth
        End If

        'Now the Direction has effect on which way the END cube does
        tItem.tUSCoordEnd = DrawValVectorCalc(tItem.tUSCoordStart, sXSplit, sYSplit, tItem.tDirnStart)
        'MirrorCube Draws 'IN' the beam so you have to start at half way in. You are assuming that the beam is IN the middle when entered or left.
        tPointRef = tItem.tUSCoordEnd
        MX_Model1Setup_PartMaxMinChk(tItem, tDrawMinMax)
        MX_Model1Setup_PartAddCumlLen(nBranch, szPartNos, tDrawMinMax)
        ' tListDrawItems is a reference type, so passing it ByVal still adds the item to the
        ' caller's list.
        tListDrawItems.Add(tItem)

    End Sub

    Private Sub MX_Model1Setup_PartMaxMinChk(ByVal tPart As DrawItem, ByRef tDrawMinMax As DrawMinMax)

        Dim nWidthSplit, nHeightSplit As Integer
        Dim ptTL, ptTR, ptBL, ptBR As Point

        ptTL = New Point(tPart.tUSCoordStart)
        ptTR = New Point(tPart.tUSCoordStart)
        ptBL = New Point(tPart.tUSCoordStart)
        ptBR = New Point(tPart.tUSCoordStart)
        nWidthSplit = 0
        nHeightSplit = 0

        ' For UP and DOWN the start point is the centre of one short edge. For LEFT and RIGHT it
        ' is the centre of one end. The four corners follow from that.
        Select Case tPart.tDirnStart
            Case DrawDirection.DD0_UP
                nWidthSplit = tPart.tDrgDim.lHalfWidth
                nHeightSplit = tPart.tDrgDim.lHeight

                ptTL.X = ptTL.X - nWidthSplit
                ptTL.Y = ptTL.Y + nHeightSplit
                ptTR.X = ptTR.X + nWidthSplit
                ptTR.Y = ptTR.Y + nHeightSplit

                ptBL.X = ptBL.X - nWidthSplit
                ptBL.Y = ptBL.Y + 0
                ptBR.X = ptBR.X + nWidthSplit
                ptBR.Y = ptBR.Y + 0

            Case DrawDirection.DD2_DOWN
                nWidthSplit = tPart.tDrgDim.lHalfWidth
                nHeightSplit = tPart.tDrgDim.lHeight

                ptTL.X = ptTL.X - nWidthSplit
                ptTL.Y = ptTL.Y + 0
                ptTR.X = ptTR.X + nWidthSplit
                ptTR.Y = ptTR.Y + 0

                ptBL.X = ptBL.X - nWidthSplit
                ptBL.Y = ptBL.Y - nHeightSplit
                ptBR.X = ptBR.X + nWidthSplit
                ptBR.Y = ptBR.Y - nHeightSplit
            Case DrawDirection.DD1_RIGHT
                nWidthSplit = tPart.tDrgDim.lHeight
                nHeightSplit = tPart.tDrgDim.lHalfWidth

                ptTL.X = ptTL.X + 0
                ptTL.Y = ptTL.Y + nHeightSplit
                ptTR.X = ptTR.X + nWidthSplit
                ptTR.Y = ptTR.Y + nHeightSplit

                ptBL.X = ptBL.X + 0
                ptBL.Y = ptBL.Y - nHeightSplit
                ptBR.X = ptBR.X + nWidthSplit
                ptBR.Y = ptBR.Y - nHeightSplit

            Case DrawDirection.DD3_LEFT
                nWidthSplit = tPart.tDrgDim.lHeight
                nHeightSplit = tPart.tDrgDim.lHalfWidth

                ptTL.X = ptTL.X - nWidthSplit
                ptTL.Y = ptTL.Y + nHeightSplit
                ptTR.X = ptTR.X + 0
                ptTR.Y = ptTR.Y + nHeightSplit

                ptBL.X = ptBL.X - nWidthSplit
                ptBL.Y = ptBL.Y - nHeightSplit
                ptBR.X = ptBR.X + 0
                ptBR.Y = ptBR.Y - nHeightSplit
        End Select

        MX_Model1Setup_PartMaxMinChkCorner(ptTL, tDrawMinMax)
        MX_Model1Setup_PartMaxMinChkCorner(ptTR, tDrawMinMax)
        MX_Model1Setup_PartMaxMinChkCorner(ptBL, tDrawMinMax)
        MX_Model1Setup_PartMaxMinChkCorner(ptBR, tDrawMinMax)

        ' A straight part is counted by its start direction and a turning part by its end
        ' direction. LEFT and RIGHT travel adds to neither the up nor the down count.
        If (tPart.tDirnStart = tPart.tDirnEnd) Then
            Select Case tPart.tDirnStart
                Case DrawDirection.DD0_UP
                    'Item is going UP
                    DrawCumlCountUp(tPart, tDrawMinMax)
                Case DrawDirection.DD2_DOWN
                    DrawCumlCountDown(tPart, tDrawMinMax)
                Case Else

            End Select
        Else
            Select Case tPart.tDirnEnd
                Case DrawDirection.DD0_UP
                    'Item is going UP
                    DrawCumlCountUp(tPart, tDrawMinMax)
                Case DrawDirection.DD2_DOWN
                    'TEXT is going DOWN
                    DrawCumlCountDown(tPart, tDrawMinMax)
                Case Else
                    'Do nothing:
            End Select
        End If

    End Sub

    Private Sub MX_Model1Setup_PartMaxMinChkCorner(ByVal tPoint As Point, ByRef tDrawMM As DrawMinMax)

        ' The extents only ever grow. If the minimum and maximum start at zero, the origin always
        ' stays inside them.
        If (tPoint.X < tDrawMM.nDrawXMin) Then
            tDrawMM.nDrawXMin = tPoint.X
        End If

        If (tPoint.X > tDrawMM.nDrawXMax) Then
            tDrawMM.nDrawXMax = tPoint.X
        End If

        If (tPoint.Y < tDrawMM.nDrawYMin) Then
            tDrawMM.nDrawYMin = tPoint.Y
        End If

        If (tPoint.Y > tDrawMM.nDrawYMax) Then
            tDrawMM.nDrawYMax = tPoint.Y
        End If
    End Sub


    Private Sub DrawCumlCountUp(ByVal tPart As DrawItem, ByRef tDrawMM As DrawMinMax)
        tDrawMM.nUpCount = tDrawMM.nUpCount + 1
        tDrawMM.nUpLen = tDrawMM.nUpLen + tPart.tDrgDim.lHeight
    End Sub

    Private Sub DrawCumlCountDown(ByVal tPart As DrawItem, ByRef tDrawMM As DrawMinMax)
        ' The first part counted as going DOWN records its start Y, and later DOWN parts do not
        ' change it.
        If (tDrawMM.nDownCount = 0) Then
            tDrawMM.nDownStartY = tPart.tUSCoordStart.Y
        End If
        tDrawMM.nDownCount = tDrawMM.nDownCount + 1
        tDrawMM.nDownLen = tDrawMM.nDownLen + tPart.tDrgDim.lHeight
    End Sub

    Private Sub MX_Model2Scale(ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, ByVal objPen As System.Drawing.Pen, ByVal tRectSubWin As System.Drawing.Rectangle)
        Dim tDrawScales As DrawScales

        Dim nXMin, nXSize, nYMin, nYSize As Integer
        Dim nTextItemsUp, nTextHeight As Integer
        Dim bTextInWin As Boolean = True
        Dim bhasInfoText As Boolean

        bhasInfoText = MX_HasSysTextLightCtrlMiscAny()

        ' Drawing coordinates have Y upwards from the bottom-left corner of the sub-window, so the
        ' canvas offset is taken from its bottom and left edges.
        mnDrawCnvOffsetY = tRectSubWin.Bottom
        mnDrawCnvOffsetX = tRectSubWin.Left


        'Need to get the SF and SA for text BEFORE drawing the focus
        MX_Model2Scale_01FindMaxMin(mtDrawMinMaxBr1, mtDrawMinMaxBr2, nTextItemsUp, nTextHeight, nXMin, nXSize, nYMin, nYSize)

        ' Both branches are drawn with one scale and one pair of offsets so that their shared
        ' lower parts line up.
        tDrawScales = MX_Model2Scale_02Scale(tRectSubWin, nTextItemsUp, nTextHeight, nXMin, nXSize, nYMin, nYSize, bTextInWin)

        MX_Model2Scale_Branch(objGraphicsPartsDrg, tDrawScales, 0, mtListDrawItemsBr1)
        If Not (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE) Then
            MX_Model2Scale_Branch(objGraphicsPartsDrg, tDrawScales, 1, mtListDrawItemsBr2)
        End If

    End Sub

    Private Sub MX_Model2Scale_01FindMaxMin(ByVal tDrawMinMaxBr1 As DrawMinMax, ByVal tDrawMinMaxBr2 As DrawMinMax, ByRef nTextItemsUp As Integer, ByRef nTextHeight As Integer, ByRef nXMin As Integer, ByRef nXSize As Integer, ByRef nYMin As Integer, ByRef nYSize As Integer)
        Dim nTopCountUpPerBr1, nTopLenUpPerBr1, nTopCountUpPerBr2, nTopLenUpPerBr2 As Integer

        nTopCountUpPerBr1 = 0
        nTopCountUpPerBr2 = 0
        nTopLenUpPerBr1 = 0
        nTopLenUpPerBr2 = 0
        nTopCountUpPerBr1 = tDrawMinMaxBr1.nUpCount : nTopLenUpPerBr1 = tDrawMinMaxBr1.nUpCount * 0
        Dim nXMinBr1 As Integer = tDrawMinMaxBr1.nDrawXMin
        Dim nXMaxBr1 As Integer = tDrawMinMaxBr1.nDrawXMax
        Dim nYMinBr1 As Integer = tDrawMinMaxBr1.nDrawYMin
        Dim nYMaxBr1 As Integer = tDrawMinMaxBr1.nDrawYMax

        Dim nXMinBr2, nXMaxBr2 As Integer
        Dim nYMinBr2, nYMaxBr2 As Integer

        ' In the single layout the branch 2 values stay at 0. The combined extents then always
        ' include the origin, which is where the branch layout starts.
        If Not (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE) Then
            'Top line: is to the Right of the bottom line so get the top
            nTopCountUpPerBr2 = tDrawMinMaxBr2.nUpCount : nTopLenUpPerBr2 = tDrawMinMaxBr2.nUpCount * 0

            nXMinBr2 = tDrawMinMaxBr2.nDrawXMin
            nXMaxBr2 = tDrawMinMaxBr2.nDrawXMax
            nYMinBr2 = tDrawMinMaxBr2.nDrawYMin
            nYMaxBr2 = tDrawMinMaxBr2.nDrawYMax
        End If

        nTextItemsUp = Max(nTopCountUpPerBr1, nTopCountUpPerBr2)
        nTextHeight = Max(nTopLenUpPerBr1, nTopLenUpPerBr2)
        ' The extents are the union of both branches. For example, branch 1 X from -40 to 60 and
        ' branch 2 X from -10 to 120 give nXMin -40 and nXSize 160.
        nXMin = Min(nXMinBr1, nXMinBr2)
        Dim nXMax As Integer = Max(nXMaxBr1, nXMaxBr2)
        nYMin = Min(nYMinBr1, nYMinBr2)
        Dim nYMax As Integer = Max(nYMaxBr1, nYMaxBr2)

        'Get extents:
        nXSize = nXMax - nXMin
        nYSize = nYMax - nYMin

    End Sub

    Private Function MX_Model2Scale_02Scale(ByVal tRectSubWin As System.Drawing.Rectangle, ByVal nTextItemsUp As Integer, ByVal nTextHeight As Integer, ByVal nXMin As Integer, ByVal nXSize As Integer, ByVal nYMin As Integer, ByVal nYSize As Integer, ByRef bTextInRect As Boolean) As DrawScales
        Dim tDrawScales As DrawScales
        Dim nTopLinesUpDisplayCount As Integer
        Dim nWidthAdj As Integer

        Dim nHService, nWService As Single
        Dim sSFX, sSFY As Single

        'Top Line: to the RIGHT of the botton line
        tDrawScales = New DrawScales(1, 1, 0, 0)
        nTopLinesUpDisplayCount = nTextItemsUp + 1
        nTextHeight = nTopLinesUpDisplayCount * 0
        nWidthAdj = 0

        'The scale factor is the diff between height and Width
        nHService = (tRectSubWin.Height - nTextHeight) / nYSize
        nWService = (tRectSubWin.Width - nWidthAdj) / nXSize

        Dim nYOffset As Integer
        sSFY = nHService
        sSFX = nWService

        bTextInRect = True
        ' When both axes fit, the drawing keeps scale 1 and is only moved. When only X is too
        ' wide, X's factor is used on both axes so the proportions stay the same.
        If (sSFY >= 1) Then
            If (sSFX >= 1) Then
                'SF = 1: Move only:
                tDrawScales.sSFYY = 1
                tDrawScales.sSFXX = 1
                nYOffset = DRAW_ITEM_Y_OFFSET
            Else
                'Use orthogonal
                tDrawScales.sSFXX = sSFX
                tDrawScales.sSFYY = sSFX
                nYOffset = 11
            End If

            'Offset X must also account for the Centre of the drawing
            tDrawScales.nOffsetX = (tRectSubWin.Width / 2) - (tDrawScales.sSFXX * (nXMin + (nXSize / 2)))
            tDrawScales.nOffsetYY = (tRectSubWin.Height / 2) - (nTextHeight / 2) - (tDrawScales.sSFYY * (nYMin + (nYSize / 2)))
        Else
            'SF: gradually increasing - jump in scale up/down displayed
            AlterSFExtra()
            ' When Y does not fit, the smaller factor sets the scale. The other axis is that
            ' factor multiplied by msSF_ExtrA, which AlterSFExtra sets just before this. With the
            ' factors 2 and 0.5 above, Y uses 0.5 and X uses 0.5 * msSF_ExtrA.
            If (sSFX >= 1) Then
                tDrawScales.sSFXX = sSFY * msSF_ExtrA
                tDrawScales.sSFYY = sSFY
                nYOffset = 20
            Else
                If (sSFY >= sSFX) Then
                    tDrawScales.sSFXX = sSFX
                    tDrawScales.sSFYY = sSFX * msSF_ExtrA
                    nYOffset = 21
                Else
                    tDrawScales.sSFXX = sSFY * msSF_ExtrA
                    tDrawScales.sSFYY = sSFY
                    nYOffset = 22
                End If
            End If

            'Offset X must also account for the Centre of the drawing
            tDrawScales.nOffsetX = (tRectSubWin.Width / 2) - (tDrawScales.sSFXX * (nXMin + (nXSize / 2)))
            ' The scaled height is centred in the window. For height 300, extents 600 high and Y
            ' factor 0.5, the offset is (300 - 300) / 2 - 0.5 * nYMin.
            tDrawScales.nOffsetYY = ((tRectSubWin.Height - (tDrawScales.sSFYY * nYSize)) / 2) - (tDrawScales.sSFYY * nYMin)
            tDrawScales.nOffsetX = tDrawScales.nOffsetX + 1
        End If

        Return tDrawScales
    End Function

#End Region

End Module
