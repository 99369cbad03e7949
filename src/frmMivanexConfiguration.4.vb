' Builds the parts-list grid on the results view, refreshes the auxiliary tabs, and fills the
' selected-system and accessory labels. Each grid helper decides whether its part applies and
' fills a ten-slot text array: column 0 holds the branch or caption, 1 the level, 2 the
' description, 4 the customer part numbers, and 3 is left for a picture. The array goes to
' UpdateResGridFindCostWeightLengthLink together with the running cost and weight totals, which
' are passed ByRef. UpdateResGridItem then appends the row, and UpdateResGridItemGraphic puts the
' part picture in column 3. The SWIR/visible flags and the cumulative totals are shared by
' reference across all item helpers and are read last by UpdateResGridCostTotal, so the totals row
' must come after every item row. UpdateAfterChgMajor sets the order for a full refresh: lists,
' visibility, light and control parts, labels, then the results.
Option Strict Off
Option Explicit On
Partial Public Class frmMivanexConfiguration
    Inherits System.Windows.Forms.Form

#Region "Results_GridUpdate"

    ''' <summary>
    ''' Adds the main-stem row for one branch and level, preceded by the fluorescent holder row when
    ''' it applies, and returns the new row count. nRow is also ByRef, so the caller sees the count
    ''' even when it ignores the return value.
    ''' </summary>
    Private Function UpdateResGridMainItem(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
            ByRef nRow As Integer, ByVal nBranch As Integer, ByVal nLevel As MIVANEX_LEVEL, ByVal lColour As Color, _
            ByRef sCostCuml As Single, ByRef sWeightCuml As Single, _
            ByRef bHasCompsSWIR As Boolean, ByRef bHasCompsNonSWIR As Boolean) As Integer

        'Main Stem item
        Dim szPartNo As String
        Dim szBranch As String = ""
        Dim szLevel As String = EnumDescMivanexLevel(nLevel)
        szPartNo = LvlPartNosZ(nBranch, nLevel)
        Dim szPartNosCust As String = CustomPartNos_UIOnly(szPartNo)
        Dim szText(9) As String 'Create appropriate text string to add to grid. One item for each column.
        Dim sz3DModel As String = ""

        ' This runs before szPartNosCust is copied into column 4, because in SWIR-only mode it may
        ' replace or extend the customer part number text.
        UpdateResGrid_SWIRCompStatus(szPartNo, szPartNosCust, bHasCompsSWIR, bHasCompsNonSWIR)

        'ADD Branch and Level information appropriate to the setup
        Dim bIsFluHold As Boolean
        ' For the lower module in fluorescence analysis, the holder row is written first under the
        ' lower-module level label. The main item's level text is then blanked so that the label
        ' appears only once.
        If nLevel = MIVANEX_LEVEL.LVL4_LOWER_MODULE Then
            bIsFluHold = UpdateResGridFluorsecentHolder(grdPartsList, nRow, lColour, sCostCuml, sWeightCuml)
            If bIsFluHold Then szLevel = ""
        End If

        ' The branch caption depends on the layout. In OCT1 the camera adapter row reads "Branch
        ' n" and the zoom module reads "Main stem". OCT2 moves "Main stem" to the lower module.
        ' Every other layout labels only the camera adapter, as "Optics".
        Select Case ConfigTypeLayout
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                If nLevel = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER Then
                    ' nBranch is zero-based, so branch 0 is shown as "Branch 1" and branch 1 as
                    ' "Branch 2".
                    szBranch = "Branch " & CStr(nBranch + 1)
                ElseIf nLevel = MIVANEX_LEVEL.LVL3_ZOOM_MODULE Then
                    szBranch = "Main stem"
                End If
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                If nLevel = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER Then
                    szBranch = "Branch " & CStr(nBranch + 1)
                ElseIf nLevel = MIVANEX_LEVEL.LVL4_LOWER_MODULE Then
                    szBranch = "Main stem"
                End If
            Case Else
                If nLevel = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER Then
                    szBranch = "Optics"
                Else
                    szBranch = ""
                End If

        End Select

        ' szText(3) is left empty because UpdateResGridItemGraphic later sets that cell to the
        ' part image.
        szText(0) = szBranch
        szText(1) = szLevel
        szText(2) = Mivanex_PartDesc(szPartNo)
        szText(4) = szPartNosCust

        'Find cost and weight and 3D model
        UpdateResGridFindCostWeightLengthLink(szPartNo, szText, sz3DModel, 1, sCostCuml, sWeightCuml)

        ' UpdateResGridItem returns the grid's RowCount, so nRow - 1 addresses the row just added,
        ' both here and in the graphic call.
        nRow = UpdateResGridItem(grdPartsList, nRow, lColour, szText, sz3DModel)
        UpdateResGridItemGraphic(grdPartsList, nRow, szPartNo)

        Return nRow

    End Function

    ''' <summary>
    ''' Updates the shared SWIR/visible flags and tags the customer part number text. The flags are
    ''' only ever set to True in SWIR-only mode, so they accumulate across every call that feeds the
    ''' totals row.
    ''' </summary>
    Private Sub UpdateResGrid_SWIRCompStatus(ByVal szPartCode As String, ByRef szPartNosCust As String, _
            ByRef bHasCompsSWIR As Boolean, ByRef bHasCompsNonSWIR As Boolean)
        ' Outside SWIR-only mode both flags are cleared on each call, so the totals row never
        ' shows the mismatch text.
        If Not MivanexSWIROnly() Then
            bHasCompsSWIR = False
            bHasCompsNonSWIR = False
        Else
            ' Any status other than SWIR or NONE_SWIR leaves both the flags and szPartNosCust
            ' unchanged.
            Select Case MivanexSWIRCompStatus(szPartCode)
                Case MivanexCompSVIRStatus.SWIR
                    bHasCompsSWIR = True
                    ' A SWIR part's customer text is replaced outright by the alternate code plus
                    ' " SWIR". A non-SWIR part keeps its text and gets " VISIBLE" appended.
                    szPartNosCust = MivanexSWIRPartCodeAlt(szPartCode, False) & " SWIR"

                Case MivanexCompSVIRStatus.NONE_SWIR
                    bHasCompsNonSWIR = True
                    szPartNosCust = szPartNosCust & " VISIBLE"

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Adds the tunable-lens focus accessory row under "Main stem" only when the system has that
    ''' module. Otherwise the incoming nRow is returned unchanged.
    ''' </summary>
    Private Function UpdateResGridAutoFocus(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
            ByVal nRow As Integer, ByVal nBranch As Integer, _
            ByVal lColour As Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer

        If HasSysGotTunableLensFocusModule() Then

            Dim szPartNo As String = "35-03-50-000"
            Dim szPartNosCust As String = CustomPartNos_UIOnly(szPartNo)
            Dim szText(9) As String 'Create appropriate text string to add to grid. One item for each column.
            Dim sz3DModel As String = ""

            'ADD Branch and Level information appropriate to the setup
            szText(0) = "Main stem"
            szText(1) = "LFM accessory"
            szText(2) = Mivanex_PartDesc(szPartNo)
            szText(4) = szPartNosCust

            'Find cost and weight and 3D model
            UpdateResGridFindCostWeightLengthLink(szPartNo, szText, sz3DModel, 1, sCostCuml, sWeightCuml)

            'Marry related diagrams
            nRow = UpdateResGridItem(grdPartsList, nRow, lColour, szText, sz3DModel)
            UpdateResGridItemGraphic(grdPartsList, nRow, szPartNo)

        End If

        Return nRow

    End Function

    ''' <summary>
    ''' Adds the microscope condenser adapter row only when the lower lens type is microscope
    ''' objectives and no level-4 mirror cube is in place. Otherwise the incoming nRow is returned
    ''' as is.
    ''' </summary>
    Private Function UpdateResGridObjAdapter(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
            ByVal nRow As Integer, ByVal nBranch As Integer, _
            ByVal lColour As Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer

        'MicroScope condensor adapter
        If CurrLowerLensType() = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope Then
            If Not MirrorCubeLvl4InPlace() Then

                Dim szPartNo As String = "30-17-03-000"
                Dim szPartNosCust As String = CustomPartNos_UIOnly(szPartNo)
                Dim szText(9) As String
                Dim sz3DModel As String = ""

                szText(0) = ""
                szText(1) = "" 'Not needed
                szText(2) = Mivanex_PartDesc(szPartNo)
                szText(4) = szPartNosCust

                'Find cost and weight and 3D model
                UpdateResGridFindCostWeightLengthLink(szPartNo, szText, sz3DModel, 1, sCostCuml, sWeightCuml)

                'Marry related diagrams
                nRow = UpdateResGridItem(grdPartsList, nRow, lColour, szText, sz3DModel)
                UpdateResGridItemGraphic(grdPartsList, nRow, szPartNo)

            End If
        End If

        Return nRow

    End Function

    ''' <summary>
    ''' Adds a camera tube clamp row for the given branch only when CameraTubeClamp reports one for
    ''' that branch.
    ''' </summary>
    Private Function UpdateResGridCameraClamp(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
            ByVal nRow As Integer, ByVal nBranch As Integer, _
            ByVal lColour As Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer

        If CameraTubeClamp(nBranch) Then

            Dim szPartNo As String = "35-07-10-000"
            Dim szPartNosCust As String = CustomPartNos_UIOnly(szPartNo)
            Dim szText(9) As String
            Dim sz3DModel As String = ""

            szText(0) = ""
            szText(1) = "" 'Not needed
            szText(2) = Mivanex_PartDesc(szPartNo)
            szText(4) = szPartNosCust

            'Find cost and weight and 3D model
            UpdateResGridFindCostWeightLengthLink(szPartNo, szText, sz3DModel, 1, sCostCuml, sWeightCuml)

            'Marry related diagrams
            nRow = UpdateResGridItem(grdPartsList, nRow, lColour, szText, sz3DModel)
            UpdateResGridItemGraphic(grdPartsList, nRow, szPartNo)

        End If

        Return nRow

    End Function

    ''' <summary>
    ''' Adds the fluorescent holder row only in fluorescence analysis and reports whether it did.
    ''' The caller uses the result to blank its own level label. nRow is ByRef because the Boolean
    ''' return cannot carry the new row count.
    ''' </summary>
    Private Function UpdateResGridFluorsecentHolder(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
            ByRef nRow As Integer, ByVal lColour As Color, _
            ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Boolean

        'branch on or off?
        If ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE Then

            'Add part information to the grid 
            Dim szlevel As String
            Dim szPartNo As String = "35-07-03-000"
            Dim szPartNosCust As String = CustomPartNos_UIOnly(szPartNo)
            Dim szText(9) As String
            Dim sz3DModel As String = ""

            'ADD Branch and Level information appropriate to the setup
            szlevel = EnumDescMivanexLevel(MIVANEX_LEVEL.LVL4_LOWER_MODULE)
            szText(0) = ""
            szText(1) = szlevel
            szText(2) = Mivanex_PartDesc(szPartNo)
            szText(4) = szPartNosCust

            'Find cost and weight and 3D model
            UpdateResGridFindCostWeightLengthLink(szPartNo, szText, sz3DModel, 1, sCostCuml, sWeightCuml)

            'Marry related diagrams
            nRow = UpdateResGridItem(grdPartsList, nRow, lColour, szText, sz3DModel)
            UpdateResGridItemGraphic(grdPartsList, nRow, szPartNo)
            ' Returning True tells UpdateResGridMainItem that the lower-module level label has
            ' already been shown on this row.
            Return True

        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Always adds the path splitter row and feeds its part through the SWIR status check, so it
    ''' can set the mismatch flags.
    ''' </summary>
    Private Function UpdateResGridBeamSplitter(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
            ByVal nRow As Integer, ByVal lColour As Color, _
            ByRef sCostCuml As Single, ByRef sWeightCuml As Single, _
            ByRef bHasCompsSWIR As Boolean, ByRef bHasCompsNonSWIR As Boolean) As Integer

        'Path splitter
        Dim szPartNo As String = "35-07-01-000"
        Dim szPartNosCust As String = CustomPartNos_UIOnly(szPartNo)
        Dim szText(9) As String
        Dim sz3DModel As String = ""

        UpdateResGrid_SWIRCompStatus(szPartNo, szPartNosCust, bHasCompsSWIR, bHasCompsNonSWIR)

        'ADD Branch and Level information appropriate to the setup
        szText(0) = "Path splitter"
        szText(1) = "" 'Not needed
        szText(2) = Mivanex_PartDesc(szPartNo)
        szText(4) = szPartNosCust

        'Find cost and weight and 3D model
        UpdateResGridFindCostWeightLengthLink(szPartNo, szText, sz3DModel, 1, sCostCuml, sWeightCuml)

        'Marry related diagrams
        nRow = UpdateResGridItem(grdPartsList, nRow, lColour, szText, sz3DModel)
        UpdateResGridItemGraphic(grdPartsList, nRow, szPartNo)

        Return nRow

    End Function

    ''' <summary>
    ''' Adds the image reversal correction row only when MirrorCubeBr2LRCorrection is set. That part
    ''' also goes through the SWIR status check.
    ''' </summary>
    Private Function UpdateResGridMirrorCubeLRCorrect(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
            ByVal nRow As Integer, ByVal lColour As Color, _
            ByRef sCostCuml As Single, ByRef sWeightCuml As Single, _
            ByRef bHasCompsSWIR As Boolean, ByRef bHasCompsNonSWIR As Boolean) As Integer

        If MirrorCubeBr2LRCorrection() Then

            Dim szPartNo As String = "35-07-00-000"
            Dim szPartNosCust As String = CustomPartNos_UIOnly(szPartNo)
            Dim szText(9) As String
            Dim sz3DModel As String = ""

            UpdateResGrid_SWIRCompStatus(szPartNo, szPartNosCust, bHasCompsSWIR, bHasCompsNonSWIR)

            'ADD Branch and Level information appropriate to the setup
            szText(0) = "Image reversal correction"
            szText(1) = "" 'Not needed
            szText(2) = Mivanex_PartDesc(szPartNo)
            szText(4) = szPartNosCust

            'Find cost and weight and 3D model
            UpdateResGridFindCostWeightLengthLink(szPartNo, szText, sz3DModel, 1, sCostCuml, sWeightCuml)

            'Marry related diagrams
            nRow = UpdateResGridItem(grdPartsList, nRow, lColour, szText, sz3DModel)
            UpdateResGridItemGraphic(grdPartsList, nRow, szPartNo)

        End If

        Return nRow

    End Function

    ''' <summary>
    ''' When a level-5 tip mirror cube is fitted, this adds two consecutive rows: the tip part, then
    ''' the same part number used by the reversal correction row.
    ''' </summary>
    Private Function UpdateResGridMirrorCubeLvl5Tip(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
        ByVal nRow As Integer, _
        ByVal lColour As Color, _
        ByRef sCostCuml As Single, _
        ByRef sWeightCuml As Single) As Integer

        If MirrorCubeLvl5Tip() Then

            'First part for tip
            Dim szPartNo As String = "35-07-02-000"
            Dim szPartNosCust As String = CustomPartNos_UIOnly(szPartNo)
            Dim szText(9) As String
            Dim sz3DModel As String = ""

            'ADD Branch and Level information appropriate to the setup
            szText(0) = ""
            szText(1) = "" 'Not needed
            szText(2) = Mivanex_PartDesc(szPartNo)
            szText(4) = szPartNosCust

            'Find cost and weight and 3D model
            UpdateResGridFindCostWeightLengthLink(szPartNo, szText, sz3DModel, 1, sCostCuml, sWeightCuml)

            'Marry related diagrams
            nRow = UpdateResGridItem(grdPartsList, nRow, lColour, szText, sz3DModel)
            UpdateResGridItemGraphic(grdPartsList, nRow, szPartNo)

            'Second part for tip
            szPartNo = "35-07-00-000"
            ' The second row reuses szText and sz3DModel from the first. Only columns 2 and 4 are
            ' overwritten here, and the blanked columns 0 and 1 are reset anyway.
            szPartNosCust = CustomPartNos_UIOnly(szPartNo)
            szText(0) = ""
            szText(1) = "" 'Not needed
            szText(2) = Mivanex_PartDesc(szPartNo)
            szText(4) = szPartNosCust

            'Find cost and weight and 3D model
            UpdateResGridFindCostWeightLengthLink(szPartNo, szText, sz3DModel, 1, sCostCuml, sWeightCuml)

            'Marry related diagrams
            nRow = UpdateResGridItem(grdPartsList, nRow, lColour, szText, sz3DModel)
            UpdateResGridItemGraphic(grdPartsList, nRow, szPartNo)

            UpdateResGridMirrorCubeLvl5Tip = nRow

        Else

        End If

    End Function

    ''' <summary>
    ''' Adds one row per accessory on the list for the branch and level, each labelled "accessory"
    ''' in column 1. An empty list adds no rows and returns nRow unchanged.
    ''' </summary>
    Private Function UpdateResGridAccessories(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
            ByVal nRow As Integer, ByVal nBranch As Integer, _
            ByVal nLevelAccess As MIVANEX_ACCESS_LIST, _
            ByVal lColour As Color, _
            ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer

        Dim nAccessory As List(Of MivanexAccessory) = AccessoryList(nBranch, nLevelAccess)
        Dim nCnt As Integer = nAccessory.Count
        Dim nLoop As Integer
        Dim nLast As Integer = nCnt - 1
        Dim szPartNo As String
        Dim szPartDesc As String = ""
        Dim sz3DModel As String
        Dim szPartNosCust As String = ""
        Dim szText(9) As String
        Dim lFont As System.Drawing.Font

        sz3DModel = ""

        'ADD Branch and Level information appropriate to the setup
        szText(0) = ""
        szText(1) = "accessory"

        'Add items
        If nCnt > 0 Then

            'Get font
            With grdPartsList
                ' A single 7-point font, in the grid's face and style, is built once and shared by
                ' every accessory row's level cell.
                lFont = New System.Drawing.Font(.Font.Name, 7, .Font.Style)
            End With

            For nLoop = 0 To nLast

                szPartNo = nAccessory(nLoop).szPartCode
                szPartNosCust = CustomPartNos_UIOnly(szPartNo)
                szPartDesc = Mivanex_PartDesc(szPartNo)
                szText(2) = szPartDesc
                szText(4) = szPartNosCust

                'Find cost and weight and 3D model
                UpdateResGridFindCostWeightLengthLink(szPartNo, szText, sz3DModel, 1, sCostCuml, sWeightCuml)

                nRow = UpdateResGridItem(grdPartsList, nRow, lColour, szText, sz3DModel)
                UpdateResGridItemGraphic(grdPartsList, nRow, szPartNo)

                'Set section item number to top centre
                With grdPartsList.Item(1, nRow - 1)
                    ' Item(1, nRow - 1) is column 1 of the row just added. Centring it at the top
                    ' in the small font sets the "accessory" label apart from the main level
                    ' names.
                    .Style.Alignment = DataGridViewContentAlignment.TopCenter
                    .Style.Font = lFont
                End With

            Next

        End If

        Return nRow

    End Function

    ''' <summary>
    ''' Lists the parts for one light type. User-supplied kits and empty part lists add nothing.
    ''' </summary>
    Private Function UpdateResGridSysLighting(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
            ByVal nRow As Integer, _
            ByVal lColour As Color, _
            ByRef sCostCuml As Single, ByRef sWeightCuml As Single, _
            ByVal nLight As MIVANEX_SYS_LIGHT) As Integer

        If SysLightUserSuppliedKit(nLight) Then
            'Do nowt
        Else

            Dim tListParts As List(Of String) = SysLightPartsAllGet(nLight)

            'Decide length of array and loop counter
            If tListParts.Count = 0 Then
                Exit Function
            End If
            ' The caption follows the light type: COAXIAL gives "Coax Light" and every other value
            ' gives "Ring Light". The caption appears only on the first listed row.
            If nLight = MIVANEX_SYS_LIGHT.COAXIAL Then
                UpdateResGridListNonOpticals(grdPartsList, tListParts, "Coax Light", nRow, lColour, 1, sCostCuml, sWeightCuml)
            Else
                UpdateResGridListNonOpticals(grdPartsList, tListParts, "Ring Light", nRow, lColour, 1, sCostCuml, sWeightCuml)
            End If

        End If

    End Function

    ''' <summary>
    ''' Lists the control-unit parts. SysCtrlPartsAllGet fills two part lists, whether power parts
    ''' are shown, and how many units to show.
    ''' </summary>
    Private Function UpdateResGridSysCtrl(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
            ByVal nRow As Integer, _
            ByVal lColour As Color, _
            ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer

        Dim tPartCodesShown As New List(Of String)
        Dim tPartCodesQuantity As New List(Of String)
        Dim bPowerShown As Boolean
        Dim nQuantityShown As Integer
        Dim nQ1 As Integer
        SysCtrlPartsAllGet(tPartCodesShown, tPartCodesQuantity, bPowerShown, nQuantityShown)
        Dim szCaption As String = ""

        ' A count of 0 adds nothing. A count of 1 or 2 sets a singular or plural caption and that
        ' quantity. Any other count leaves the caption empty and nQ1 at 0, which is then passed as
        ' the quantity.
        Select Case nQuantityShown
            Case 0
                Exit Function
            Case 1
                szCaption = "Control Unit"
                nQ1 = 1
            Case 2
                szCaption = "Control Units"
                nQ1 = 2
        End Select

        'First deal with power system if required
        If bPowerShown Then

            ' Power parts are listed at quantity 1 whatever the unit count, and they take the
            ' caption row.
            UpdateResGridListNonOpticals(grdPartsList, tPartCodesQuantity, szCaption, nRow, lColour, 1, sCostCuml, sWeightCuml)
            ' The caption is cleared after the power rows, so it is shown only once across both
            ' lists.
            szCaption = ""

        End If

        'Finally UI part
        UpdateResGridListNonOpticals(grdPartsList, tPartCodesShown, szCaption, nRow, lColour, nQ1, sCostCuml, sWeightCuml)

    End Function

    ''' <summary>
    ''' Lists the miscellaneous system parts under the caption "Miscellaneous", adding nothing when
    ''' there are none.
    ''' </summary>
    Private Function UpdateResGridSysMisc(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
            ByVal nRow As Integer, _
            ByVal lColour As Color, _
            ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer

        Dim tListParts As List(Of String) = SysMiscPartsAllGet()

        'Decide length of array and loop counter
        If tListParts.Count = 0 Then
            Exit Function
        End If
        UpdateResGridListNonOpticals(grdPartsList, tListParts, "Miscellaneous", nRow, lColour, 1, sCostCuml, sWeightCuml)

    End Function

    ''' <summary>
    ''' Appends the bold totals row built from the cumulative cost and weight and the SWIR flags, so
    ''' it must be called after every item row has been added.
    ''' </summary>
    Private Function UpdateResGridCostTotal(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
        ByVal nRow As Integer, ByVal lColour As Color, _
        ByRef sCostCuml As Single, ByRef sWeightCuml As Single, _
        ByRef bHasCompsSWIR As Boolean, ByRef bHasCompsNonSWIR As Boolean) As Integer

        Dim szPartNo As String
        Dim szText(9) As String
        Dim sz3DModel As String
        szPartNo = ""
        sz3DModel = ""
        szText(0) = ""
        ' When costs are available the row is labelled "Totals". Otherwise only the weight is
        ' meaningful, and the label says so.
        If HasCostsMivanex() Then
            szText(0) = "Totals"
        Else
            szText(0) = "Total weight"
        End If

        ' The mismatch text goes in the customer part number column only in SWIR-only mode, when
        ' both SWIR and non-SWIR parts have been seen.
        If MivanexSWIROnly() Then
            If bHasCompsSWIR And bHasCompsNonSWIR Then
                szText(4) = "SWIR/VIS mismatch"
            End If
        End If
        szText(6) = GetCurrSymbMivanex() & CStr(sCostCuml)
        ' The weight shows whole grams on one line, for example 1234.4 gives "1234g", followed by
        ' the pounds-and-ounces text on the next line.
        szText(7) = Format(sWeightCuml, "#g") & vbCrLf & cnvGramsToLbOz(sWeightCuml)

        ' Column 9 reads "All Files" only when at least one 3D model has been collected.
        If mcol3DModels.Count > 0 Then
            szText(9) = "All Files"
            sz3DModel = "All Files"
        End If

        nRow = UpdateResGridItemTotal(grdPartsList, nRow, lColour, Color.White, szText, sz3DModel)
        UpdateResGridItemGraphic(grdPartsList, nRow, szPartNo)
        UpdateResGridCostTotal = nRow

    End Function

    ''' <summary>
    ''' Derives whole pounds from the ounce total and shows the leftover ounces. With 2 whole pounds
    ''' and 3.6 ounces remaining, the result is "2lb4oz". Below one pound only the rounded ounces
    ''' are shown.
    ''' </summary>
    Private Function cnvGramsToLbOz(ByVal sWeightGr As Single) As String
        'Converts gram weight to Ibs and Ounces string
        Dim sWeightOz As Single
        Dim sWeightLb As Single
        Dim sWeightLRem As Single

        sWeightOz = sWeightGr * GRAM_TO_OZ
        ' Math.Floor keeps only whole pounds, so the fraction is carried into the remainder ounces
        ' instead of being rounded into the pound figure.
        sWeightLb = Math.Floor(sWeightOz * OZ_TO_LB)
        sWeightLRem = sWeightOz - sWeightLb * LB_TO_OZ
        ' sWeightLb is 0 for any weight under one pound. That case shows the full ounce figure
        ' with no "lb" part.
        If sWeightLb > 0 Then
            cnvGramsToLbOz = Format(sWeightLb, "0") & "lb" & Format(sWeightLRem, "0oz")
        Else
            cnvGramsToLbOz = Format(sWeightOz, "0oz")
        End If

    End Function

    ''' <summary>
    ''' Appends one row per part code in the list, with the caption in column 0 of the first row
    ''' only, and the given quantity passed to the cost and weight lookup. An empty list adds no
    ''' rows.
    ''' </summary>
    Private Function UpdateResGridListNonOpticals(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
            ByVal tListParts As List(Of String), _
            ByVal szCaption As String, _
            ByVal nRow As Integer, _
            ByVal lColour As Color, _
            ByVal nQuantity As Integer, _
            ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer

        Dim nLast As Integer = tListParts.Count - 1
        Dim nLoop As Integer
        Dim szPartNosCust As String = ""
        Dim szPartNo As String = ""

        Dim szText(9) As String
        Dim sz3DModel As String

        sz3DModel = ""

        szText(0) = szCaption

        For nLoop = 0 To nLast

            szPartNo = tListParts.Item(nLoop)
            szPartNosCust = CustomPartNos_UIOnly(szPartNo)

            szText(2) = Mivanex_PartDesc(szPartNo)
            szText(4) = szPartNosCust

            'Find cost and weight and 3D model
            UpdateResGridFindCostWeightLengthLink(szPartNo, szText, sz3DModel, nQuantity, sCostCuml, sWeightCuml)

            nRow = UpdateResGridItem(grdPartsList, nRow, lColour, szText, sz3DModel)
            UpdateResGridItemGraphic(grdPartsList, nRow, szPartNo)

            ' Clearing column 0 after the first row leaves the caption heading only the first row
            ' of its group.
            szText(0) = ""

        Next

    End Function
    ''' <summary>
    ''' Appends one row, sets its background colour and column values from the array, and stores the
    ''' 3D model reference on column 9. The incoming nRow is discarded and replaced by the grid's
    ''' RowCount, so the returned count always matches the grid.
    ''' </summary>
    Private Function UpdateResGridItem(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
            ByVal nRow As Integer, _
            ByVal lColour As Color, _
            ByVal szTextForCell() As String, _
            ByVal sz3DModel As String) As Integer

        With grdPartsList
            .Rows.Add()
            nRow = .RowCount

            ' Rows(nRow - 1) is the row just added only while the grid shows no extra new-row line
            ' for user entry.
            With .Rows(nRow - 1)

                'First colour the background appropriate to the level
                .DefaultCellStyle.BackColor = lColour

                'THen assign text for each column appropriate to the level.
                .SetValues(szTextForCell)

                ' Column 9's Tag keeps the model reference for a later lookup. An empty reference
                ' is stored as "" and given a placeholder tooltip.
                With .Cells(9)
                    'Then, pass entity so that we can re-lookup correct Model3D codes to open, ar rebuild
                    If sz3DModel = "" Then
                        .Tag = ""
                        .ToolTipText = "no model file yet"
                    Else
                        .Tag = sz3DModel
                        .ToolTipText = sz3DModel
                    End If
                End With

            End With
        End With

        Return nRow
    End Function

    ''' <summary>
    ''' Puts the part picture into column 3 of the row just added, unless pictures are turned off. A
    ''' part with no picture leaves the cell empty.
    ''' </summary>
    Private Sub UpdateResGridItemGraphic(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
        ByVal nRow As Integer, ByVal szPartCode As String)
        If CompDrgShowInSpreadGet() = DrgShowCompsInSpread.NO_PICS Then Exit Sub
        Dim bPicExists As Boolean
        Dim bm As System.Drawing.Image = Nothing
        bPicExists = MX_DrawEleGraphicFind(szPartCode, bm)
        If bPicExists Then
            bm = ScaleImage(bm, 90)
            If CompDrgShowInSpreadGet() = DrgShowCompsInSpread.PICS_MIN_HEIGHT Then
                ' In minimum-height mode a portrait image is turned 90 degrees so that its longer
                ' side runs across, which keeps the row low.
                If bm.Height > bm.Width Then bm.RotateFlip(RotateFlipType.Rotate90FlipNone)
            End If
            ' nRow is the row count returned by UpdateResGridItem, so nRow - 1 is the zero-based
            ' index of the last row.
            With grdPartsList.Rows(nRow - 1).Cells(3)
                .Value = bm
            End With
        End If
    End Sub

    Private Sub UpdateResGridSeqCodeGraphic(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
        ByVal nRow As Integer, ByVal szSeqArry As String)
        If CompDrgShowInSpreadGet() = DrgShowCompsInSpread.NO_PICS Then Exit Sub

    End Sub
    ''' <summary>
    ''' Appends the totals row in a bold 10-point font with the given back and fore colours. Column
    ''' 9 is styled as a white link whose text comes from the caller's array.
    ''' </summary>
    Private Function UpdateResGridItemTotal(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
            ByVal nRow As Integer, _
            ByVal lColour As Color, ByVal lColourFore As Color, _
            ByVal szTextForCell() As String, _
            ByVal sz3DModel As String) As Integer

        Dim cLinkCell As DataGridViewLinkCell
        Dim lFont As System.Drawing.Font

        'Get font
        With grdPartsList
            lFont = New System.Drawing.Font(.Font.Name, 10, FontStyle.Bold)
        End With

        With grdPartsList
            .Rows.Add()
            nRow = .RowCount

            With .Rows(nRow - 1)

                'First colour the background appropriate to the level
                With .DefaultCellStyle
                    .BackColor = lColour
                    .ForeColor = lColourFore

                    .Font = lFont
                End With

                'THen assign text for each column appropriate to the level.
                .SetValues(szTextForCell)

                ' The assignment requires column 9 to hold a DataGridViewLinkCell. Any other cell
                ' type fails the conversion at run time.
                cLinkCell = .Cells(9)
                With cLinkCell
                    .LinkColor = Color.White
                    ' With visited tracking off, the link stays white after it has been clicked.
                    .TrackVisitedState = False
                End With

                'Then, pass entity so that we can re-lookup correct Model3D codes to open, ar rebuild
                With .Cells(9)
                    .ToolTipText = "Download all available 3DModel files for this solution"
                End With
            End With
        End With

        Return nRow

    End Function

#End Region

#Region "Model3D"

    ''' <summary>
    ''' Returns the member array itself, so callers see and share the same Model3DInfo entries that
    ''' the form holds.
    ''' </summary>
    Private Function Model3DGetAllMivanex() As Models3DMultiple.Model3DInfo()
        Return mt3DModels
    End Function

    Private Function Model3DGetSingleMivanex(ByVal szFile As String) As Models3DMultiple.Model3DInfo()
        ' Picks the entry for szFile out of the same member array that Model3DGetAllMivanex
        ' returns.
        Return Models3DSingle.Model3DGetSingle(mt3DModels, szFile)
    End Function

#End Region

#Region "Aux_Tabs"

    ''' <summary>
    ''' Refreshes the control, coaxial-light and ring-light tabs, in each case updating control
    ''' visibility before the data. The misc tab is refreshed separately by refreshTabMisc.
    ''' </summary>
    Private Sub refreshAuxTabs()

        refreshTabControl()
        refreshTabLightCoax()
        refreshTabLightRing()

    End Sub
    Private Sub refreshTabControl()
        'Control tab
        UpdateCtrlVisCtrl()

        UpdateSysCtrl()

    End Sub

    Private Sub refreshTabLightCoax()
        'Coaxial Lightening
        UpdateCtrlVisSysLightCoax()

        UpdateSysLightCoax()

    End Sub

    Private Sub refreshTabLightRing()
        'Ring Lightening
        UpdateCtrlVisSysLightRing()

        UpdateSysLightRing()

    End Sub

    ''' <summary>
    ''' Sets the stand check box from the SysMiscX95Stand setting through CnvBooleanToChkState.
    ''' </summary>
    Private Sub refreshTabMisc()
        'Singles
        chkSysMisc_X95Stand.CheckState = CnvBooleanToChkState(SysMiscX95Stand)

    End Sub

#End Region

#Region "Update All"

    ''' <summary>
    ''' Runs the full refresh after a major change. Part lists and control visibility come first,
    ''' then the light and control parts, the tab-3 lists and labels, the selected-system labels and
    ''' the auxiliary tabs. The results come last, so they reflect everything above. bGraphicsOnly
    ''' is passed only to UpdateResults.
    ''' </summary>
    Private Sub UpdateAfterChgMajor(Optional ByVal bGraphicsOnly As Boolean = False)

        'MAin
        UpdateListsPartsAll()
        'Tabs Major funcitons
        UpdateCtrlVis()

        'Auxiliary tabs
        ' N.B. Light functions
        SysLightPartsStandardRefresh(MIVANEX_SYS_LIGHT.COAXIAL)
        ' Each light's standard parts are refreshed just before that light is updated, so the
        ' update works on the current standard set.
        UpdateSysLightCoax()
        SysLightPartsStandardRefresh(MIVANEX_SYS_LIGHT.RING)
        UpdateSysLightRing()
        UpdateSysCtrl()

        'Tab 3
        UpdateListsConfigTypesAllSelection()
        UpdateListsPartsSelectionAll()
        UpdateAcessoriesAll()
        UpdateCurrSysData()
        ' refreshAuxTabs calls UpdateSysCtrl and both light updates again, this time after their
        ' visibility updates.
        refreshAuxTabs()
        refreshTabMisc()

        'Finally update results tag
        UpdateResults(bGraphicsOnly)

    End Sub

#End Region

#Region "TAB 3: Selected config"

    ''' <summary>
    ''' Fills the accessory labels for branch 0 at every level, then adds the second-branch and
    ''' joint labels that only the dual layouts use. A single layout refreshes only the branch 0
    ''' labels.
    ''' </summary>
    Private Sub UpdateAcessoriesAll()

        'MChoose appropriate button
        UpdateAccessories(0, MIVANEX_ACCESS_LIST.CtList, lblLvl2CT_AccessBr1)
        UpdateAccessories(0, MIVANEX_ACCESS_LIST.SmcList, lblLvl3ZM_AccessBr1)
        UpdateAccessories(0, MIVANEX_ACCESS_LIST.LFMList, lblLvl4LF_Access)
        UpdateAccessories(0, MIVANEX_ACCESS_LIST.LlList, lblLvl5LL_Access)
        ' OCT1 adds the branch-2 camera-tube list and the camera-tube joint list. OCT2 adds the
        ' branch-2 camera-tube list, the zoom-module joint list and the branch-2 zoom-module list.
        Select Case ConfigTypeLayout
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                UpdateAccessories(1, MIVANEX_ACCESS_LIST.CtList, lblLvl2CT_AccessBr2)
                UpdateAccessories(0, MIVANEX_ACCESS_LIST.CtList_Joint, lblLvl2CT_AccessBrJoint)
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                UpdateAccessories(1, MIVANEX_ACCESS_LIST.CtList, lblLvl2CT_AccessBr2)
                UpdateAccessories(0, MIVANEX_ACCESS_LIST.SmcList_Joint, lblLvl3ZM_AccessBrJoint)
                UpdateAccessories(1, MIVANEX_ACCESS_LIST.SmcList, lblLvl3ZM_AccessBr2)

        End Select

    End Sub

    ''' <summary>
    ''' Fills one accessory label from the list for the given branch and level through
    ''' AccessoryFillLabel.
    ''' </summary>
    Private Sub UpdateAccessories(ByVal nBranch As Integer, ByVal nLevelAccess As MIVANEX_ACCESS_LIST, _
        ByRef lblAccess As Label)

        AccessoryFillLabel(lblAccess, nBranch, nLevelAccess)

    End Sub

#End Region

#Region "TAB 1 - SELECTED SYSTEM"

    ''' <summary>
    ''' Writes the selected-system summary for both branches. The overall and detail text come from
    ''' the array returned by SelSysData_Configuratorz, the warning text and colours from the arrays
    ''' passed to it, and the FOV line from SelSysDataConfigFOV.
    ''' </summary>
    Private Sub UpdateCurrSysData()

        'Part 1 Set sysetm information du strip output...
        Dim szText(4) As String
        Dim tszVignetBr(1) As String
        Dim tlColVgnBr(1, 1) As Color
        Dim tszImgSize(1) As String
        Dim tlColImgBr(1, 1) As Color

        ' The returned array replaces the one declared above. Slots 0 and 1 hold branch 1's
        ' overall and detail text, and slots 2 and 3 hold branch 2's.
        szText = SelSysData_Configuratorz(mlSystem, tszVignetBr, tlColVgnBr, tszImgSize, tlColImgBr)

        Const sz1 As String = "Branch 1" & vbCrLf
        Const sz2 As String = "Branch 2" & vbCrLf

        'Lastly FOV etc
        Dim tszText(,) As String
        Dim tlCol(,) As Color
        SelSysDataConfigFOV(tszText, tlCol)

        ' In the FOV table, column 1 holds branch 1 and column 2 holds branch 2, while the warning
        ' arrays below use index 0 and 1 for the same branches.
        Dim szFOVBr1 As String = FOVCleanText(tszText(0, 1))
        Dim szFOVBr2 As String = FOVCleanText(tszText(0, 2))

        'Part 3: Transfer to UI
        lblSelSystemOverallBr1.Text = szText(0)
        lblSelSystemBr1.Text = szText(1) & vbCrLf & szFOVBr1

        UpdateCurrSysDataImgHandedness(0, lblSelSystemImageRevBr1, sz1)
        UpdateCurrSysDatBoldWarn(0, lblSelSystemVignetBr1, tszVignetBr, tlColVgnBr)
        UpdateCurrSysDatBoldWarn(0, lblSelSystemImgSizeBr1, tszImgSize, tlColImgBr)

        lblSelSystemOverallBr2.Text = szText(2)
        lblSelSystemBr2.Text = szText(3) & vbCrLf & szFOVBr2
        UpdateCurrSysDataImgHandedness(1, lblSelSystemImageRevBr2, sz2)
        UpdateCurrSysDatBoldWarn(1, lblSelSystemVignetBr2, tszVignetBr, tlColVgnBr)
        UpdateCurrSysDatBoldWarn(1, lblSelSystemImgSizeBr2, tszImgSize, tlColImgBr)

    End Sub

    ''' <summary>
    ''' Rewrites a FOV string into a fixed prefix plus the text from its first digit onward, with
    ''' ":" turned into "to". For example, "FOV: 12.5 x 9.4 : 25.0 x 18.8" in a single layout gives
    ''' "Sen'r FOV: 12.5 x 9.4 to 25.0 x 18.8". Text with no digit, including an empty string, is
    ''' returned unchanged.
    ''' </summary>
    Private Function FOVCleanText(ByVal szText As String) As String

        Dim nLook As Integer = -1
        For nLoop As Integer = 0 To szText.Length - 1
            If Char.IsDigit(szText.Chars(nLoop)) Then
                nLook = nLoop
                Exit For
            End If
        Next

        If nLook = -1 Then
            'wrong string
            Return szText
        End If
        ' Everything before the first digit is dropped, so the original label is replaced by this
        ' prefix.
        Dim szPrefix As String = "Sensor FOV: "
        Dim szPostfix As String = szText.Remove(0, nLook)
        szPostfix = szPostfix.Trim
        If szPostfix.Contains(":") Then
            Dim szData() As String = szPostfix.Split(CChar(":"))
            szData(0) = szData(0).Trim
            ' When the part before the first ":" is longer than 9 characters (the example's "12.5
            ' x 9.4" has 10), the shortened prefix is used.
            If Len(szData(0)) > 9 Then
                szPrefix = "Sen'r FOV: "
            End If
        End If
        ' Dual layouts pad the "to" with four spaces, while the single layout keeps the spacing
        ' already around the ":".
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            szPostfix = szPostfix.Replace(":", "    to")
        Else
            szPostfix = szPostfix.Replace(":", "to")
        End If
        FOVCleanText = szPrefix & szPostfix
        Exit Function
    End Function

    ''' <summary>
    ''' Sets a warning label's colours and text for one branch. Column 0 of lColor gives the fore
    ''' colour and column 1 the back colour. nBranch must be 0 or 1 to match the two-element arrays
    ''' built in UpdateCurrSysData.
    ''' </summary>
    Private Sub UpdateCurrSysDatBoldWarn(ByVal nBranch As Integer, _
            ByRef lblWarn As Label, ByVal szText() As String, ByVal lColor(,) As Color)

        With lblWarn
            .ForeColor = lColor(nBranch, 0)
            .BackColor = lColor(nBranch, 1)
            .Text = szText(nBranch)
        End With

    End Sub

#End Region

End Class
