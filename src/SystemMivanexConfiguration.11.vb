' Answers questions about the configured optical system, helps lay out the diagram that draws it,
' and builds the table of drawing sizes for its parts. Most configuration checks read a part
' number with LvlPartNosZ for a branch and level and compare it with known part constants, or read
' a configuration enum. The diagnostic toggles keep their state in module fields that the hit test
' flips and the getters report. The text-layout helpers trim six candidate text rectangles around
' each drawn object, and the vector helpers turn a direction into a rotation for placing points.
' Mivanex_SetupDrgDims fills the drawing-size table once, giving each part number a fixed index.
Imports ValteLix.SystemMivanex
Imports System.Drawing
Imports System.Runtime.InteropServices

Partial Module SystemMivanexConfiguration

 #Region "Functions for Layout"

#Region "Functions for Text"

   ''' <summary>
   ''' nMargin2 is taken off each dimension once, so it is the total margin on both sides; for a
   ''' 100x50 holder with margin 10, text 95 wide fails because 95 &gt; 90.
   ''' </summary>
   Private Function MX_SysTextRectFits(ByVal rectHolder As Rectangle, ByVal rectText As Rectangle, ByVal nMargin2 As Integer) As Boolean
      If rectText.Width > rectHolder.Width - nMargin2 _
        Or rectText.Height > rectHolder.Height - nMargin2 Then Return False
      Return True
   End Function

   ''' <summary>
   ''' Only the diagnostic info-box flag decides this; no lighting, control or misc setting is
   ''' checked.
   ''' </summary>
   Private Function MX_HasSysTextLightCtrlMiscAny() As Boolean
      Return (InDiagInfoBoxShowGet())
   End Function

#End Region
#End Region

#Region "Functions for Configuration"

#Region "Lighting flags"
   Function HasSysGotLighting() As Boolean
      If ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.NONE Then Return False
      Return True
   End Function
   ''' <summary>
   ''' COAX_AND_RINGLIGHT counts as coax lighting here and as ring lighting in HasSysGotLightingRing.
   ''' </summary>
   Function HasSysGotLightingCoax() As Boolean
      Select Case ConfigTypeLighting
         Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX
            Return True
         Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
            Return True
      End Select
      Return False
   End Function
   Function HasSysGotLightingRing() As Boolean
      Select Case ConfigTypeLighting
         Case MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
            Return True
         Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
            Return True
      End Select
      Return False
   End Function
#End Region

   ''' <summary>
   ''' Returns False only when all three hold: this branch's zoom is FIXED, the lower lens type is
   ''' microscope objectives, and the branch's zoom-module part number is the listed one. Every
   ''' other case, including any non-fixed zoom, shows the basic zoom module.
   ''' </summary>
   Function DoesSysShowBasicZoomModuleInDisplay(ByVal nBranch As Integer) As Boolean
      Dim bFirstCheck As Boolean
      Dim nCompType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER
      Dim szPartNos As String
      bFirstCheck = (ConfigTypeZoom(nBranch) = MIVANEX_CONFIG_TYPE_ZOOM.FIXED)
      If (bFirstCheck) Then
         ' The lower lens type is read without the branch, so it is the same for every branch
         ' checked.
         nCompType = CurrLowerLensType()
         szPartNos = LvlPartNosZ(nBranch, MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
         If (nCompType = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope) Then
            If (szPartNos = "35-07-20-000") Then  ''This is for a dual microscope
               Return False
            End If
         Else
            ''Some other config where we do want basic zoom
         End If
      End If
      Return True
   End Function
#Region "Functions for tunable lens focus module"
   Function DoesSysSupportTunableLensFocusModule() As Boolean
      Dim szPartNos As String
      ' Only branch 0's lower module is checked; a second branch's lower module never affects the
      ' result.
      szPartNos = LvlPartNosZ(0, MIVANEX_LEVEL.LVL4_LOWER_MODULE)
      If (szPartNos = OPTM_GR4_LFMOD_15MMFOCUS_MANUAL _
         Or szPartNos = OPTM_GR4_LFMOD_BASIC _
         Or (szPartNos = OPTM_GR4_LFMOD_COAXILLUM _
         Or szPartNos = OPTM_GR4_LFMOD_COAXILLUM_ANALYZER _
         Or szPartNos = OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL _
         Or szPartNos = OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL)) Then
         Return True
      End If
      Return False
   End Function
#End Region
#Region "Functions for SysCtrl"
   Function HasSysGotCtrl() As Boolean
      ' Or evaluates both checks even when the first is already True.
      If (HasSysGotCtrlFocus() Or HasSysGotCtrlZoom()) Then Return True
      Return False
   End Function
   Function HasSysGotCtrlFocus() As Boolean
      Return HasSysGotCtrlFocusBuiltIn()
   End Function

   ''' <summary>
   ''' Needs both the part on branch 0 to allow the module and the TunableLensFocusModule setting to
   ''' be on; And evaluates both sides.
   ''' </summary>
   Function HasSysGotTunableLensFocusModule() As Boolean
      If (DoesSysSupportTunableLensFocusModule() And TunableLensFocusModule) Then Return True
      Return False
   End Function
   Function HasSysGotCtrlFocusBuiltIn() As Boolean
      Dim szPartNos As String
      ' Built-in focus control is recognised only by the three stepper-driven lower-module part
      ' numbers on branch 0.
      szPartNos = LvlPartNosZ(0, MIVANEX_LEVEL.LVL4_LOWER_MODULE)
      If (szPartNos = OPTM_GR4_LFMOD_15MMFOCUS_STEPPER _
         Or szPartNos = OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER _
         Or szPartNos = OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER) Then Return True
      Return False
   End Function
   Function HasSysGotCtrlZoom() As Boolean
      Dim szPartNos As String
      ' Branch 0 is checked first; branch 1 is checked only for the dual layout. Outside that
      ' layout, when branch 0 does not match, the function reaches End Function and returns False,
      ' the Boolean default.
      szPartNos = LvlPartNosZ(0, MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
      If (szPartNos = OPTM_GR3_ZOOMMOD_12_1_STEPPER _
         Or szPartNos = OPTM_GR3_ZOOMMOD_7_1_STEPPER _
         Or szPartNos = OPTM_GR3_ZOOMMOD_12_1_FETURA) Then Return True
      If (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM) Then
         szPartNos = LvlPartNosZ(1, MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
         If (szPartNos = OPTM_GR3_ZOOMMOD_12_1_STEPPER _
            Or szPartNos = OPTM_GR3_ZOOMMOD_7_1_STEPPER _
            Or szPartNos = OPTM_GR3_ZOOMMOD_12_1_FETURA) Then Return True
         Return False
      Else
      End If
   End Function
   ''' <summary>
   ''' Counts the motorised zoom modules, 0 to 2, with the same part lists and branch rule as
   ''' HasSysGotCtrlZoom, so both must be changed together. A dual layout with a stepper zoom on
   ''' branch 0 and a manual zoom on branch 1 gives 1.
   ''' </summary>
   Function SysCtrlStepperZoomNos() As Integer
      Dim nOut As Integer
      Dim szPartNos As String
      nOut = 0
      szPartNos = LvlPartNosZ(0, MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
      If (szPartNos = OPTM_GR3_ZOOMMOD_12_1_STEPPER _
         Or szPartNos = OPTM_GR3_ZOOMMOD_7_1_STEPPER _
         Or szPartNos = OPTM_GR3_ZOOMMOD_12_1_FETURA) Then nOut = nOut + 1
      If (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM) Then
         szPartNos = LvlPartNosZ(1, MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
         If (szPartNos = OPTM_GR3_ZOOMMOD_12_1_STEPPER _
            Or szPartNos = OPTM_GR3_ZOOMMOD_7_1_STEPPER _
            Or szPartNos = OPTM_GR3_ZOOMMOD_12_1_FETURA) Then nOut = nOut + 1
      Else
      End If
      Return nOut
   End Function

#End Region
#Region "Functions for SysCtrlMisc"
   Function HasSysGotMisc() As Boolean
      ' Misc control depends only on the X95 stand flag.
      Return SysMiscX95Stand
   End Function
#End Region
#End Region

#Region "Functions for Diagnostics"

#Region "DiagHitCheck"
   ''' <summary>
   ''' Returns True when the point falls in one of the two diagnostic button rectangles, after
   ''' flipping that button's flag, so the caller can treat the click as handled. The drawings
   ''' button is tested first, so a point inside both rectangles toggles only the drawings flag.
   ''' Rectangle.Contains excludes the right and bottom edges.
   ''' </summary>
   Function DiagHitCheckButton(ByVal nX As Integer, ByVal nY As Integer) As Boolean
      If (mRectInDiagCompDrgShow.Contains(nX, nY)) Then
         InDiagCompDrgsShowSet(Not InDiagCompDrgsShowGet())
         Return True
      ElseIf (mRectInDiagInfoBoxShow.Contains(nX, nY)) Then
         InDiagInfoBoxShowSet(Not InDiagInfoBoxShowGet())
         Return True
      Else
         Return False
      End If
   End Function
#End Region

#Region "InDiagCompDrgsShow"
   Private Sub InDiagCompDrgsShowSet(ByVal bInDiagCompDrgShow As Boolean)
      mbInDiagCompDrgShow = bInDiagCompDrgShow
   End Sub
   Function InDiagCompDrgsShowGet() As Boolean
      Return mbInDiagCompDrgShow
   End Function
#End Region

#Region "InDiagInfoBoxShow"
   Private Sub InDiagInfoBoxShowSet(ByVal bInDiagInfoBoxShow As Boolean)
      mbInDiagInfoBoxShow = bInDiagInfoBoxShow
   End Sub
   Function InDiagInfoBoxShowGet() As Boolean
      Return mbInDiagInfoBoxShow
   End Function
#End Region


#Region "CompDrgShowInSpread"
   Sub CompDrgShowInSpreadSet(ByVal nDrgShowCompsInSpread As DrgShowCompsInSpread)
      mnDrgShowCompsInSpread = nDrgShowCompsInSpread
   End Sub
   Function CompDrgShowInSpreadGet() As DrgShowCompsInSpread
      Return mnDrgShowCompsInSpread
   End Function
#End Region

#End Region


#Region "Functions for drawing"
#Region "DimsGet"
  
#End Region


   ''' <summary>
   ''' Trims the six text regions in tRectRegion, which needs at least six elements, so text does
   ''' not overlap the object at list(nItem). The first item of branch 0 clips regions 4, 2 and 1 to
   ''' its left edge and regions 5, 3 and 0 to its right edge. Every later object with nonzero width
   ''' clips region 4 to its left and region 5 to its right, and trims regions 2 and 3 above it or
   ''' moves regions 1 and 0 below it, but only when they actually intersect it.
   ''' </summary>
   Private Sub MX_TextRegionsAnalyse(ByVal nBranch As Integer, ByVal nItem As Integer, ByVal list As List(Of DrawItem),
                                     ByRef tRectRegion() As Rectangle)
      Dim nObjRight As Integer
      Dim nObjLeft As Integer
      Dim nObjBot As Integer
      Dim nObjTop As Integer
      Dim rectObj As Rectangle
      rectObj = list(nItem).tSCRect
      If (nBranch = 0 And nItem = 0) Then
         nObjLeft = rectObj.Left
         MX_TextRectFitToLeft(tRectRegion(4), nObjLeft)
         MX_TextRectFitToLeft(tRectRegion(2), nObjLeft)
         MX_TextRectFitToLeft(tRectRegion(1), nObjLeft)
         nObjRight = rectObj.Right
         MX_TextRectFitToRight(tRectRegion(5), nObjRight)
         MX_TextRectFitToRight(tRectRegion(3), nObjRight)
         MX_TextRectFitToRight(tRectRegion(0), nObjRight)
      Else
         ' Zero-width objects are skipped, so they never shrink any text region.
         If (rectObj.Width > 0) Then '' not bPointEleAndSetLine
            nObjLeft = rectObj.Left
            MX_TextRectFitToLeft(tRectRegion(4), nObjLeft)
            nObjRight = rectObj.Right
            MX_TextRectFitToRight(tRectRegion(5), nObjRight)
            nObjTop = rectObj.Top
            If (tRectRegion(2).IntersectsWith(rectObj)) Then _
               MX_TextRectFitAbove(tRectRegion(2), nObjTop)
            If (tRectRegion(3).IntersectsWith(rectObj)) Then _
               MX_TextRectFitAbove(tRectRegion(3), nObjTop)
            nObjBot = rectObj.Bottom
            If (tRectRegion(1).IntersectsWith(rectObj)) Then _
               MX_TextRectFitBelow(tRectRegion(1), nObjBot)
            If (tRectRegion(0).IntersectsWith(rectObj)) Then _
               MX_TextRectFitBelow(tRectRegion(0), nObjBot)
         End If
      End If
   End Sub
#Region "Functions to shift text if collision found"
   ''' <summary>
   ''' Moves the region's left edge to the object's right edge and shrinks it by the same amount.
   ''' For X=50, W=100 and an object right edge of 80, the overlap is 30, so W becomes 70 and X
   ''' becomes 80. If the overlap uses up the whole width, W becomes 0 and X is left unchanged.
   ''' </summary>
   Private Sub MX_TextRectFitToRight(ByRef tRectText As Rectangle, ByVal nObjRight As Integer)
      Dim lDiff As Integer
      lDiff = nObjRight - tRectText.Left
      If lDiff <= 0 Then Exit Sub  'there is no need to make any modifications to the padding
      tRectText.Width = tRectText.Width - (lDiff + 0)
      If tRectText.Width <= 0 Then tRectText.Width = 0 Else tRectText.X = nObjRight + 0
   End Sub
   ''' <summary>
   ''' Pulls the region's right edge back to the object's left edge. For X=0, W=100 and an object
   ''' left edge of 60, the overlap is 40 and W becomes 60. A region that is already empty is left
   ''' alone.
   ''' </summary>
   Private Sub MX_TextRectFitToLeft(ByRef tRectText As Rectangle, ByVal nObjLeft As Integer)
      Dim lDiff As Integer
      If (tRectText.Width > 0) Then
         lDiff = tRectText.Right - nObjLeft
         If lDiff <= 0 Then Exit Sub 'there is no need to make any modifications to the padding
         tRectText.Width = tRectText.Width - (lDiff + 0)
         If tRectText.Width <= 0 Then tRectText.Width = 0
      End If
   End Sub
   ''' <summary>
   ''' Pulls the region's bottom up to the object's top and keeps the top where it is. A bottom at
   ''' 120 with an object top of 100 loses 20 of height.
   ''' </summary>
   Private Sub MX_TextRectFitAbove(ByRef tRectText As Rectangle, ByVal nObjTop As Integer)
      Dim lDiff As Integer
      If (tRectText.Height > 0) Then
         lDiff = tRectText.Bottom - nObjTop
         If lDiff <= 0 Then Exit Sub  'there is no need to make any modifications to the padding
         tRectText.Height = tRectText.Height - (lDiff + 0)
         If tRectText.Height < 0 Then tRectText.Height = 0
      End If
   End Sub
   ''' <summary>
   ''' Moves the region's top down to the object's bottom and shrinks its height to match, so the
   ''' bottom stays fixed. For Y=100, H=50 and an object bottom of 130, Y becomes 130 and H becomes
   ''' 20.
   ''' </summary>
   Private Sub MX_TextRectFitBelow(ByRef tRectText As Rectangle, ByVal nObjBot As Integer)
      Dim lDiff As Integer
      If (tRectText.Height > 0) Then
         lDiff = nObjBot - tRectText.Top
         If lDiff <= 0 Then Exit Sub  'there is no need to make any modifications to the padding
         tRectText.Y = nObjBot + 0
         tRectText.Height = tRectText.Height - (lDiff + 0)
         If tRectText.Height < 0 Then tRectText.Height = 0
      End If
   End Sub
   Private Function DrawRectVectGap() As Integer
      Return mnDrawRectVectGap
   End Function
   Private Sub DrawRectVectGapSet(ByVal nGap As Integer)
      mnDrawRectVectGap = nGap
   End Sub
#End Region
#Region "Functions for vector drawing"
   ''' <summary>
   ''' Sets the ratio of the second axis scale to the first for an oversized diagram. At 1 both
   ''' axes shrink by the same factor, so the diagram keeps its proportions.
   ''' </summary>
   Sub AlterSFExtra()
      msSF_ExtrA = 1
   End Sub

#Region "Offset the coordinates for PPC300 to make them work as screen coordinates"

   ''' <summary>
   ''' The X offset is added, but Y is subtracted from its offset, which flips the axis so larger
   ''' input Y moves up the screen. With an offset of 500, an input Y of 100 maps to 400.
   ''' </summary>
   Private Function DrawCnvCoordX(ByVal nXIn As Integer) As Integer
      Return mnDrawCnvOffsetX + nXIn
   End Function
   Private Function DrawCnvCoordY(ByVal nYIn As Integer) As Integer
      Return mnDrawCnvOffsetY - nYIn
   End Function
#End Region
   ''' <summary>
   ''' Gives cosine-like factors for the four directions. Any value outside the four cases returns
   ''' 0, the Single default.
   ''' </summary>
   Private Function DrawValCos(ByVal tDirn As DrawDirection) As Single
      Select Case tDirn
         Case DrawDirection.DD0_UP : Return 1
         Case DrawDirection.DD1_RIGHT : Return 0
         Case DrawDirection.DD2_DOWN : Return -1
         Case DrawDirection.DD3_LEFT : Return 0
      End Select
   End Function
   ''' <summary>
   ''' RIGHT gives -1 and LEFT gives 1, so with DrawValCos this rotates by quarter turns in the
   ''' drawing's own axis convention.
   ''' </summary>
   Private Function DrawValSin(ByVal tDirn As DrawDirection) As Single
      Select Case tDirn
         Case DrawDirection.DD0_UP : Return 0
         Case DrawDirection.DD1_RIGHT : Return -1
         Case DrawDirection.DD2_DOWN : Return 0
         Case DrawDirection.DD3_LEFT : Return 1
      End Select
   End Function
   ''' <summary>
   ''' Rotates the local offset (lLenX, lLenY) by the direction and adds it to coordIn. For (10,20)
   ''' with lengths 5 and 3 pointing RIGHT, X = 10 - 3*(-1) = 13 and Y = 20 + 5*(-1) = 15. Storing
   ''' the Single results in Point's Integer fields rounds fractional lengths.
   ''' </summary>
   Private Function DrawValVectorCalc(ByVal coordIn As Point, ByVal lLenX As Single,
                                     ByVal lLenY As Single, ByVal tDirn As DrawDirection) As Point
      Dim tCalc As Point
      Dim lCos As Single
      Dim lSin As Single
      lCos = DrawValCos(tDirn)
      lSin = DrawValSin(tDirn)
      tCalc.X = coordIn.X + lLenX * lCos - lLenY * lSin
      tCalc.Y = coordIn.Y + lLenX * lSin + lLenY * lCos
      Return tCalc
   End Function
   ''' <summary>
   ''' The reverse handedness values step the direction one place through the enum, down for
   ''' left-handed and up for right-handed, wrapping at the ends between DD0_UP and DD3_LEFT. Any
   ''' other handedness returns the direction unchanged.
   ''' </summary>
   Private Function DrawChangeDir(ByVal dirnOld As DrawDirection, ByVal nHand As MIVANEX_ACCESS_HANDEDNESS) As DrawDirection
      Dim dirnNew As DrawDirection
      dirnNew = dirnOld
      Select Case nHand
         Case MIVANEX_ACCESS_HANDEDNESS.LeftHandedReverse
            If (dirnOld = DrawDirection.DD0_UP) Then dirnNew = DrawDirection.DD3_LEFT Else _
               dirnNew = CType(dirnNew - 1, DrawDirection)
         Case MIVANEX_ACCESS_HANDEDNESS.RightHandedReverse
            If (dirnOld = DrawDirection.DD3_LEFT) Then dirnNew = DrawDirection.DD0_UP Else _
               dirnNew = CType(dirnNew + 1, DrawDirection)
            '''case mivanex access hand reverse , no change 

      End Select
      Return dirnNew
   End Function
#End Region


#Region "Functions for Setup Dimensions"

   ''' <summary>
   ''' Runs only while the table is empty, so later calls do nothing. The call order fixes each
   ''' part's index, counting from 0, in mtDrgDims. Each part number is a dictionary key, so no part
   ''' number may appear twice in this list.
   ''' </summary>
   Sub Mivanex_SetupDrgDims()
      ''This function creates a key
      ''NB If you are changing this then change DrgNamePartNos too.
      ''Actually can just add a transform function which looks up key in dictionary
      If (mdictDrgDim.Count > 0) Then Exit Sub
      MX_DrawMakeKeyForDrgDim(OPTM_GR6_LENS_MACRO)

      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_0_4x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_0_5x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_0_67x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_1_0x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_1_25x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_1_43x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_1_67x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_2_0x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_3_0x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_4_0x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_ADAPTER)

      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_APO_2x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_APO_5x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_APO_10x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_APO_20x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_APO_50x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_HIRES_5x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_HIRES_10x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_HIRES_20x)

      MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_15MMFOCUS_MANUAL)
      MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_15MMFOCUS_STEPPER)
      MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_BASIC)
      MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER)
      MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER)

      MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_COAXILLUM)
      MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_COAXILLUM_ANALYZER)
      MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL)
      MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL)
      MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER)
      MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER)
      MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD)

      MX_DrawMakeKeyForDrgDim(OPTM_GR3_ZOOMMOD_7_1_MANUAL)
      MX_DrawMakeKeyForDrgDim(OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT)
      MX_DrawMakeKeyForDrgDim(OPTM_GR3_ZOOMMOD_7_1_STEPPER)
      MX_DrawMakeKeyForDrgDim("35-07-20-000")
      MX_DrawMakeKeyForDrgDim(OPTM_GR3_ZOOMMOD_12_1_MANUAL)
      MX_DrawMakeKeyForDrgDim(OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT)
      MX_DrawMakeKeyForDrgDim(OPTM_GR3_ZOOMMOD_12_1_STEPPER)
      MX_DrawMakeKeyForDrgDim(OPTM_GR3_ZOOMMOD_12_1_FETURA)

      MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBE_0_4x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBE_0_5x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBE_0_6x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBE_0_8x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBE_1_0x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBEMINI_0_8x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBEMINI_1_0x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBEMINI_1_5x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBEMINI_2_0x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBEMINI_2_5x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBEMINI_3_0x)
      MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBE_CLAMP)

      MX_DrawMakeKeyForDrgDim(OPTM_GR1_CAMADAPT_EOS)
      MX_DrawMakeKeyForDrgDim(OPTM_GR1_CAMADAPT_F)
      MX_DrawMakeKeyForDrgDim(OPTM_GR1_CAMADAPT_C)
      MX_DrawMakeKeyForDrgDim(OPTM_GR1_CAMADAPT_4_3)

      MX_DrawMakeKeyForDrgDim(OPTM_GR1_CAMADAPT_4_3_MICRO)
      MX_DrawMakeKeyForDrgDim(OPTM_GR1_CAMADAPT_SONY)
      MX_DrawMakeKeyForDrgDim(OPTM_GR1_CAMADAPT_PENTAX_K)

      MX_DrawMakeKeyForDrgDim(OPTM_ACCESSORY_50_50_CUBE)
      MX_DrawMakeKeyForDrgDim(OPTM_ACCESSORY_MIRROR_CUBE)
      MX_DrawMakeKeyForDrgDim(OPTM_ACCESSORY_MIRROR_CUBE_CUST_MICROOG)
      MX_DrawMakeKeyForDrgDim(OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER)
      MX_DrawMakeKeyForDrgDim(OPTM_ACCESSORY_INLINE_MOUNT)
      MX_DrawMakeKeyForDrgDim(OPTM_ACCESSORY_25MM_FILTER_HOLDER)
      MX_DrawMakeKeyForDrgDim(OPTM_ACCESSORY_ADJUSTABLE_IRIS)

      MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_COAX_LED)
      MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_COAX_LED_90deg)
      MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_COAX_HALO_POLARISER)
      MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_COAX_HALO_LAMPHOUSE)
      MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER)
      MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_COAX_HALO_FIBER)
      MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V)
      MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V)
      MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_OBLIQ_RING_LED)
      MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_OBLIQ_RING_LED_ADAPTER)
      MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER)
      MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_ADAPTER)
      MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_OBJ)

      MX_DrawMakeKeyForDrgDim(MIVANEX_CONTROL_POWER)
      MX_DrawMakeKeyForDrgDim(MIVANEX_CONTROL_OEM_BOARD)
      MX_DrawMakeKeyForDrgDim(MIVANEX_CONTROL_FOCUS_ADAPTER_BOARD)
      MX_DrawMakeKeyForDrgDim(MIVANEX_CONTROL_CORD_USA)
      MX_DrawMakeKeyForDrgDim(MIVANEX_CONTROL_CORD_EU)
      MX_DrawMakeKeyForDrgDim(MIVANEX_CONTROL_CORD_UK)
      ''Stand
      MX_DrawMakeKeyForDrgDim(MIVANEX_STAND_X95)
   End Sub
   ''' <summary>
   ''' The new index is the dictionary count before the part is added, so the keys and array slots
   ''' stay aligned. ReDim Preserve to nIndex + 1 sets that value as the upper bound, which leaves
   ''' one slot past the entry just filled; on the first call the array gets two slots and only slot
   ''' 0 is set.
   ''' </summary>
   Private Sub MX_DrawMakeKeyForDrgDim(ByVal szPartNos As String)
      Dim nIndex As Integer
      Dim tDrgDims As DrgDims
      tDrgDims = New DrgDims
      nIndex = mdictDrgDim.Count
      mdictDrgDim.Add(szPartNos, nIndex)
      ''Create a new DrgDims array and transfer stuff
      Dim nNewLen As Integer
      nNewLen = nIndex + 1
      ReDim Preserve mtDrgDims(nNewLen)
      With mtDrgDims(nIndex)
         .szGraphicKeyGrouped = MX_DrawingKeyAsEleGrouped(szPartNos)
         .szGraphicKeyIndiv = MX_DrawingKeyAsEleIndiv(szPartNos)
         ' The size call comes before the halves because it supplies the width and height they are
         ' taken from, and its Boolean result is stored as bDefined.
         .bDefined = MX_DrawEle_SetSizeDrgRect(.lWidth, .lHeight, szPartNos)
         .lHalfHeight = .lHeight / 2
         .lHalfWidth = .lWidth / 2
      End With
   End Sub
#End Region
#End Region

End Module
