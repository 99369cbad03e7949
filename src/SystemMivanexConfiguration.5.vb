' Builds and maintains the data behind the Mivanex configuration screens. It deep-copies
' configuration records through overloads of OClone, where each overload calls the next one down:
' config, then branch, then accessory list, then accessory. It fills string Collections with
' config-type descriptions and per-level part-number choices. It builds and refreshes the
' per-level accessory lists held in mListAccessLvl and shows their contents in labels and list
' boxes. Guard flags and the empty-or-bOverRide test decide whether a collection or list is
' rebuilt or kept. Later choices depend on the zoom, analysis and lighting types that are current
' at the time of the call.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Module SystemMivanexConfiguration

    ''' <summary>
    ''' Returns a new MivanexConfig whose branches come from the branch overload, so the copy gets
    ''' its own branch objects and its own accessory lists.
    ''' </summary>
    Public Function OClone(ByVal tConfigSrc As MivanexConfig) As MivanexConfig
        Dim tConfigDest As New MivanexConfig(True)
        tConfigDest.nConfigTypeLayout = tConfigSrc.nConfigTypeLayout
        tConfigDest.nConfigTypeAnalysis = tConfigSrc.nConfigTypeAnalysis
        tConfigDest.nConfigTypeLighting = tConfigSrc.nConfigTypeLighting
        tConfigDest.bControlMotorFocus = tConfigSrc.bControlMotorFocus
        tConfigDest.bMirrorCubeBr2LRCorrect = tConfigSrc.bMirrorCubeBr2LRCorrect
        tConfigDest.bMirrorCubeBrLVL5Tip = tConfigSrc.bMirrorCubeBrLVL5Tip
        ' Overload resolution picks the private MivanexConfigBranch version here because of the
        ' argument's type.
        tConfigDest.tBranch(MIVANEX_BRANCH_1) = OClone(tConfigSrc.tBranch(MIVANEX_BRANCH_1))
        tConfigDest.tBranch(MIVANEX_BRANCH_2) = OClone(tConfigSrc.tBranch(MIVANEX_BRANCH_2))
        tConfigDest.bTunableLensFocusModule = tConfigSrc.bTunableLensFocusModule
        tConfigDest.nSysLightFormat = tConfigSrc.nSysLightFormat.Clone()
        tConfigDest.bSysLightCoaxLEDPrism90 = tConfigSrc.bSysLightCoaxLEDPrism90
        tConfigDest.bSysLightCoaxFiberPolariser = tConfigSrc.bSysLightCoaxFiberPolariser
        tConfigDest.bSysLightFiberIllum220V = tConfigSrc.bSysLightFiberIllum220V.Clone()
        tConfigDest.nSysLightFibreSource = tConfigSrc.nSysLightFibreSource.Clone()
        tConfigDest.bSysLightUserSuppliedKit = tConfigSrc.bSysLightUserSuppliedKit.Clone()
        tConfigDest.nSysCtrlUnit = tConfigSrc.nSysCtrlUnit
        tConfigDest.nSysCtrlPowerCoord = tConfigSrc.nSysCtrlPowerCoord
        tConfigDest.bSysLightCoax532Defined = tConfigSrc.bSysLightCoax532Defined
        tConfigDest.nSysLightCoax532Scheme = tConfigSrc.nSysLightCoax532Scheme
        tConfigDest.nSysLightCoax532ItemChoices = tConfigSrc.nSysLightCoax532ItemChoices.Clone()
        tConfigDest.nSysCtrlUnit = tConfigSrc.nSysCtrlUnit
        tConfigDest.nSysCtrlPowerCoord = tConfigSrc.nSysCtrlPowerCoord
        tConfigDest.bSysMisc95Stand = tConfigSrc.bSysMisc95Stand
        OClone = tConfigDest
    End Function

    ''' <summary>
    ''' Copies one branch: its zoom type, the five stage-part strings, every accessory list in the
    ''' access range, beam-splitter strings and motor and clamp flags.
    ''' </summary>
    Private Function OClone(ByVal tConfigSrc As MivanexConfigBranch) As MivanexConfigBranch
        Dim tConfigDest As New MivanexConfigBranch(True)
        Dim nLvlAccess As MIVANEX_ACCESS_LIST
        tConfigDest.nConfigTypeZoom = tConfigSrc.nConfigTypeZoom
        ' Array.Copy throws ArgumentException if either array has fewer than five elements, so
        ' both the constructor and the source must supply at least five.
        Array.Copy(tConfigSrc.szStagePart, tConfigDest.szStagePart, 5)
        ' The step-by-one loop assumes the MIVANEX_ACCESS_LIST values from LVL2CT_SPL_ABOVE to
        ' LVL5LL are contiguous. A value placed outside that range would not be copied and would
        ' keep the empty list from the constructor.
        For nLvlAccess = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To MIVANEX_ACCESS_LIST.LVL5LL
            ' Each level list goes through the list overload, so the destination never holds the
            ' source's List object, and a Nothing source list fails on its Count.
            tConfigDest.listLvlAccess(nLvlAccess) = OClone(tConfigSrc.listLvlAccess(nLvlAccess))
        Next
        tConfigDest.szBeamSplitLvl2CT = tConfigSrc.szBeamSplitLvl2CT
        tConfigDest.szBeamSplitLvl3ZM = tConfigSrc.szBeamSplitLvl3ZM
        tConfigDest.bCameraTubeClamp = tConfigSrc.bCameraTubeClamp
        tConfigDest.bControlMotorZoom = tConfigSrc.bControlMotorZoom
        OClone = tConfigDest
    End Function

    ''' <summary>
    ''' Builds a new list of the same length and in the same order, with each element copied by the
    ''' accessory overload; an empty source gives an empty list.
    ''' </summary>
    Public Function OClone(ByVal tConfigSrc As List(Of MivanexAccessory)) As List(Of MivanexAccessory)
        Dim nIdx As Integer
        Dim tConfigDest As New List(Of MivanexAccessory)
        For nIdx = 0 To tConfigSrc.Count - 1
            tConfigDest.Add(OClone(tConfigSrc(nIdx)))
        Next
        OClone = tConfigDest
    End Function

    ''' <summary>
    ''' Copies the part code, handedness and optimal flag into a freshly constructed accessory.
    ''' </summary>
    Public Function OClone(ByVal tConfigSrc As MivanexAccessory) As MivanexAccessory
        Dim tConfigDest As New MivanexAccessory
        tConfigDest.szPartCode = tConfigSrc.szPartCode
        tConfigDest.nHand = tConfigSrc.nHand
        tConfigDest.bOptimalFoLevel = tConfigSrc.bOptimalFoLevel
        OClone = tConfigDest
    End Function

    ''' <summary>
    ''' Fills the four config-type description collections once per session, because
    ''' mbConfigTypeColsSetup is set only after all four loops finish.
    ''' </summary>
    Public Sub ConfigTypesSetupCols()
        Dim nCount As Integer
        Dim szItem As String
        Dim arrayEnum As System.Array
        nCount = 0
        If Not mbConfigTypeColsSetup Then
            arrayEnum = System.Enum.GetValues(GetType(MIVANEX_CONFIG_TYPE_LAYOUT))
            ' The enum values only drive the loop count. nCount passes the position (0, 1, 2 …) to
            ' the description function, not the enum value, so an enum with three members adds
            ' descriptions 0 to 2.
            For Each szItem In arrayEnum
                ' Each description becomes its own Collection key, so two equal descriptions in
                ' one enum would make ColItemAdd throw.
                ColItemAdd(mcolConfigTypeLayout, ConfigTypeDescLayout(nCount))
                nCount += 1
            Next
            nCount = 0
            arrayEnum = System.Enum.GetValues(GetType(MIVANEX_CONFIG_TYPE_ZOOM))
            For Each szItem In arrayEnum
                ColItemAdd(mcolConfigTypeZoom, ConfigTypeDescZoom(nCount))
                nCount += 1
            Next
            nCount = 0
            arrayEnum = System.Enum.GetValues(GetType(MIVANEX_CONFIG_TYPE_ANALYSIS))
            For Each szItem In arrayEnum
                ColItemAdd(mcolConfigTypeAnalysis, ConfigTypeDescAnalysis(nCount))
                nCount += 1
            Next
            nCount = 0
            arrayEnum = System.Enum.GetValues(GetType(MIVANEX_CONFIG_TYPE_LIGHTING))
            For Each szItem In arrayEnum
                ColItemAdd(mcolConfigTypeLight, ConfigTypeDescLighting(nCount))
                nCount += 1
            Next
            mbConfigTypeColsSetup = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the accessories of one branch and level as one line each in the form description,
    ''' colon, detail. When there are none, it shows a prompt instead.
    ''' </summary>
    Public Sub AccessoryFillLabel(ByRef lblToFill As System.Windows.Forms.Label, ByVal nBranch As Integer, ByVal nLevelAccess As MIVANEX_ACCESS_LIST)
        Dim nIdx, nAccCount As Integer
        Dim szData, szPart, szPartDetail As String
        Dim tAccessory As MivanexAccessory
        Dim tData As List(Of MivanexAccessory)
        tData = AccessoryList(nBranch, nLevelAccess)
        nAccCount = tData.Count
        nIdx = nAccCount - 1
        szData = ""
        szPartDetail = ""
        With lblToFill
            .Text = ""
            If nAccCount > 0 Then
                ' The upper bound nIdx is read once, when the loop starts, as Count - 1, so the
                ' loop visits items 0 to Count - 1 even though it reuses the same variable.
                For nIdx = 0 To nIdx
                    tAccessory = tData.Item(nIdx)
                    szPart = tAccessory.szPartCode
                    szPartDetail = CustomPartNos_UIOnly(szPart)
                    szData = szData & Mivanex_PartDesc(szPart) & ": " & szPartDetail
                    ' A newline goes between entries but not after the last one; two accessories
                    ' give "A: a" newline "B: b".
                    If nIdx < nAccCount - 1 Then szData = szData & ControlChars.NewLine
                Next nIdx
                .Text = szData
            Else
                .Text = "Click to add accessories"
            End If
        End With
    End Sub

    ''' <summary>
    ''' Clears the list box, then adds one line per accessory in list order; an empty list makes the
    ''' bound -1, so the loop does not run and the box is left empty.
    ''' </summary>
    Public Sub AccessoryFillListBox(ByVal lstToFill As System.Windows.Forms.ListBox, ByVal listData As List(Of MivanexAccessory))
        Dim nIdx As Integer
        Dim szPart, szData, szPartDetail As String
        Dim tAccessory As MivanexAccessory
        nIdx = listData.Count - 1
        szPartDetail = ""
        With lstToFill
            .Items.Clear()
            For nIdx = 0 To nIdx
                tAccessory = listData(nIdx)
                szPart = tAccessory.szPartCode
                szPartDetail = CustomPartNos_UIOnly(szPart)
                szData = Mivanex_PartDesc(szPart) & ": " & szPartDetail
                ' ItemData is the item count before the add, which gives each entry its zero-based
                ' position: 0 for the first, 1 for the second.
                .Items.Add(New Compatibility.VB6.ListBoxItem(szData, .Items.Count()))
            Next nIdx
        End With
    End Sub

    ''' <summary>
    ''' Delegates to AccessoryList, so the count follows whatever list that function returns for the
    ''' branch and level.
    ''' </summary>
    Public Function AccessoryCount(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_ACCESS_LIST) As Integer
        AccessoryCount = AccessoryList(nBranch, nLevel).Count
    End Function

    ''' <summary>
    ''' Branch 1 always contributes its level 2 and level 3 above-splitter lists, level 4 and level
    ''' 5. Other lists count only when the layout uses them.
    ''' </summary>
    Public Function AccessoryCountAll() As Integer
        Dim nCount As Integer
        nCount = AccessoryCount(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE)
        nCount += AccessoryCount(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE)
        nCount += AccessoryCount(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL4LW)
        nCount += AccessoryCount(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL5LL)
        ' With OCT1, two more lists are added; with OCT2, three. Any other layout adds nothing, so
        ' with one accessory per list OCT2 gives 4 + 3 = 7.
        Select Case ConfigTypeLayout
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                nCount += AccessoryCount(MIVANEX_BRANCH_2, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE)
                nCount += AccessoryCount(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW)
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                nCount += AccessoryCount(MIVANEX_BRANCH_2, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE)
                nCount += AccessoryCount(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW)
                nCount += AccessoryCount(MIVANEX_BRANCH_2, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE)
        End Select
        AccessoryCountAll = nCount
    End Function

    ''' <summary>
    ''' The first call builds every level list. Later calls refresh only the level 4 list here,
    ''' because the flag stays True.
    ''' </summary>
    Public Sub AccessoriesSetupLists()
        Dim nAccess As MIVANEX_LEVEL
        ' Add acc to lists - if setup has changed update lists
        If Not mbAccessoryListsSetup Then
            ' The step-by-one loop gives every MIVANEX_LEVEL value from level 2 to level 5 an
            ' empty list before the four builders replace their own level's list.
            For nAccess = MIVANEX_LEVEL.LVL2_CAMERA_TUBE To MIVANEX_LEVEL.LVL5_LOWER_LENS
                mListAccessLvl(nAccess) = New List(Of MivanexAccessory)
            Next
            ' The order of these calls does not matter, because each builder writes only its own
            ' level's entry.
            Call AccessoriesSetupListLvl2CT()
            Call AccessoriesSetupListLvl3ZM()
            Call AccessoriesSetupListLvl4LF()
            Call AccessoriesSetupListLvl5FF()
            mbAccessoryListsSetup = True
        Else
            ' This keeps the level 4 mirror cube and adapter in step with
            ' MirrorCubeLvl4AccIsSuitable without rebuilding the other levels.
            AccessoriesRefreshListLvl4LF()
        End If
    End Sub

    ''' <summary>
    ''' Level 2 offers five accessories, all flagged optimal. Only the mirror cube has clockwise
    ''' handedness.
    ''' </summary>
    Private Sub AccessoriesSetupListLvl2CT()
        Dim tAccList As New List(Of MivanexAccessory)
        Call AccessoryListAdd(tAccList, OPTM_ACCESSORY_MIRROR_CUBE, MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, True)
        Call AccessoryListAdd(tAccList, OPTM_ACCESSORY_INLINE_MOUNT, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
        Call AccessoryListAdd(tAccList, "35-07-20-000", MIVANEX_ACCESS_HANDEDNESS.NONE, True)
        Call AccessoryListAdd(tAccList, OPTM_ACCESSORY_ADJUSTABLE_IRIS, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
        Call AccessoryListAdd(tAccList, OPTM_ACCESSORY_25MM_FILTER_HOLDER, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
        mListAccessLvl(MIVANEX_LEVEL.LVL2_CAMERA_TUBE) = tAccList
    End Sub

    Private Sub AccessoriesSetupListLvl3ZM()
        Dim tAccList As New List(Of MivanexAccessory)
        ' Note color cube and epi-fluorescence cube are handled separately - they are a function of configuration
        Call AccessoryListAdd(tAccList, OPTM_ACCESSORY_MIRROR_CUBE, MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, True)
        Call AccessoryListAdd(tAccList, OPTM_ACCESSORY_INLINE_MOUNT, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
        ' Here the filter holder is flagged not optimal, unlike the same part at level 2.
        Call AccessoryListAdd(tAccList, OPTM_ACCESSORY_25MM_FILTER_HOLDER, MIVANEX_ACCESS_HANDEDNESS.NONE, False)
        If ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE Then
            Call AccessoryListAdd(tAccList, OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
        End If
        mListAccessLvl(MIVANEX_LEVEL.LVL3_ZOOM_BODY) = tAccList
    End Sub

    ''' <summary>
    ''' Adds or removes the upper fluorescence holder in the level 3 list so that it matches the
    ''' current analysis type.
    ''' </summary>
    Private Sub AccessoriesRefreshListLvl3ZMz()
        Dim tListAccess As List(Of MivanexAccessory)
        Dim bExists As Boolean
        tListAccess = mListAccessLvl(MIVANEX_LEVEL.LVL3_ZOOM_BODY)
        ' A missing or empty level 3 list is left as it is, so an empty list is never topped up
        ' with the holder.
        If tListAccess Is Nothing Then Exit Sub
        If tListAccess.Count = 0 Then Exit Sub
        bExists = AccessoryListContains(mListAccessLvl(MIVANEX_LEVEL.LVL3_ZOOM_BODY), OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER)
        If ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE Then
            If Not bExists Then
                Call AccessoryListAdd(tListAccess, OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
            End If
        Else
            If bExists Then
                Call AccessoryListRemove(tListAccess, OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER)
            End If
        End If
    End Sub

    ''' <summary>
    ''' At setup, only the cube is added when suitable. The adapter first appears when
    ''' AccessoriesRefreshListLvl4LF runs on a later call.
    ''' </summary>
    Private Sub AccessoriesSetupListLvl4LF()
        Dim tAccList As New List(Of MivanexAccessory)
        If MirrorCubeLvl4AccIsSuitable() Then
            Call AccessoryListAdd(tAccList, OPTM_ACCESSORY_MIRROR_CUBE_CUST_VALVITO, MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, True)
        End If
        mListAccessLvl(MIVANEX_LEVEL.LVL4_LENS_FORMER) = tAccList
    End Sub

    Private Sub AccessoriesRefreshListLvl4LF()
        Dim tListAccess As List(Of MivanexAccessory)
        Dim bExistsCube, bExistsAdapter As Boolean
        tListAccess = mListAccessLvl(MIVANEX_LEVEL.LVL4_LENS_FORMER)
        ' A missing level-4 list is never refreshed. An empty one gets the cube and adapter when
        ' they become suitable.
        If tListAccess Is Nothing Then Exit Sub
        bExistsCube = AccessoryListContains(mListAccessLvl(MIVANEX_LEVEL.LVL4_LENS_FORMER), OPTM_ACCESSORY_MIRROR_CUBE_CUST_VALVITO)
        bExistsAdapter = AccessoryListContains(mListAccessLvl(MIVANEX_LEVEL.LVL4_LENS_FORMER), OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER)
        ' Missing parts are appended at the end of the list, so after refreshes the order can
        ' differ from the order at setup.
        If MirrorCubeLvl4AccIsSuitable() Then
            If Not bExistsCube Then
                Call AccessoryListAdd(tListAccess, OPTM_ACCESSORY_MIRROR_CUBE_CUST_VALVITO, MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, True)
            End If
            If Not bExistsAdapter Then
                Call AccessoryListAdd(tListAccess, OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
            End If
        Else
            ' Removal takes out only the first matching entry, so a part listed twice would keep
            ' one copy.
            If bExistsCube Then
                Call AccessoryListRemove(tListAccess, OPTM_ACCESSORY_MIRROR_CUBE_CUST_VALVITO)
            End If
            If bExistsAdapter Then
                Call AccessoryListRemove(tListAccess, OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Level 5 always gets the same three accessories. Here the adapter is clockwise, while the
    ''' level 4 refresh adds it with no handedness.
    ''' </summary>
    Private Sub AccessoriesSetupListLvl5FF()
        Dim tAccList As New List(Of MivanexAccessory)
        Call AccessoryListAdd(tAccList, OPTM_ACCESSORY_MIRROR_CUBE, MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, True)
        Call AccessoryListAdd(tAccList, OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER, MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, True)
        Call AccessoryListAdd(tAccList, OPTM_ACCESSORY_INLINE_MOUNT, MIVANEX_ACCESS_HANDEDNESS.NONE, True)

        mListAccessLvl(MIVANEX_LEVEL.LVL5_LOWER_LENS) = tAccList
    End Sub

    ''' <summary>
    ''' Appends without a duplicate check; callers test with AccessoryListContains first when a
    ''' duplicate matters.
    ''' </summary>
    Private Sub AccessoryListAdd(ByVal listOA As List(Of MivanexAccessory), ByVal szPart As String, ByVal nHand As MIVANEX_ACCESS_HANDEDNESS, ByVal bOptimal As Boolean)
        Dim tAccessory As New MivanexAccessory(szPart, nHand, bOptimal)
        listOA.Add(tAccessory)
    End Sub

    ''' <summary>
    ''' Scans in list order and returns on the first part-code match; an empty list returns False.
    ''' </summary>
    Private Function AccessoryListContains(ByVal listOA As List(Of MivanexAccessory), ByVal szPart As String) As Boolean
        Dim tAccessory As New MivanexAccessory
        For Each tAccessory In listOA
            If tAccessory.szPartCode = szPart Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' List.Remove takes out the first element equal to the matched item.
    ''' </summary>
    Private Sub AccessoryListRemove(ByVal listOA As List(Of MivanexAccessory), ByVal szPart As String)
        Dim tAccessory As New MivanexAccessory
        For Each tAccessory In listOA
            If tAccessory.szPartCode = szPart Then
                listOA.Remove(tAccessory)
                ' Leaving at once is required, because going on with the For Each after changing
                ' the list would make the enumerator throw InvalidOperationException.
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each pass rescans from the start and removes one match, so n matches cost n + 1 contains
    ''' scans.
    ''' </summary>
    Private Sub AccessoryListRemoveAll(ByVal listOA As List(Of MivanexAccessory), ByVal szPart As String)
        Dim tAccessory As New MivanexAccessory
        While AccessoryListContains(listOA, szPart)
            AccessoryListRemove(listOA, szPart)
        End While
    End Sub

    ''' <summary>
    ''' Rebuilds a level's part-number collection only when it is empty or bOverRide is True. A
    ''' filled level 3 or 4 collection therefore keeps its old choices after the zoom, analysis or
    ''' lighting type changes unless bOverRide is passed.
    ''' </summary>
    Public Sub LvlsAllPartNosSetupCols(ByVal bOverRide As Boolean)
        Call Lvl1CASetupTypesCol(bOverRide)
        Call Lvl2CTSetupTypesCol(mcolPartsLvl2CT, bOverRide)
        Call Lvl3ZMSetupTypesCol(MIVANEX_BRANCH_1, bOverRide)
        Call Lvl3ZMSetupTypesCol(MIVANEX_BRANCH_2, bOverRide)
        Call Lvl4LFSetupTypesCol(bOverRide)
        Call Lvl5LLSetupTypesCol(mcolPartsLvl5LL, bOverRide)
    End Sub

    ''' <summary>
    ''' Clearing before adding is what keeps the keyed adds from hitting existing keys when
    ''' bOverRide forces a rebuild.
    ''' </summary>
    Private Sub Lvl1CASetupTypesCol(ByVal bOverRide As Boolean)
        If (mcolPartsLvl1CA.Count = 0) Or bOverRide Then
            mcolPartsLvl1CA.Clear()
            ColItemAdd(mcolPartsLvl1CA, OPTM_GR1_CAMADAPT_C)
            ColItemAdd(mcolPartsLvl1CA, OPTM_GR1_CAMADAPT_F)
            ColItemAdd(mcolPartsLvl1CA, OPTM_GR1_CAMADAPT_EOS)
            ColItemAdd(mcolPartsLvl1CA, OPTM_GR1_CAMADAPT_4_3)
            ColItemAdd(mcolPartsLvl1CA, OPTM_GR1_CAMADAPT_4_3_MICRO)
            ColItemAdd(mcolPartsLvl1CA, OPTM_GR1_CAMADAPT_SONY)
            ColItemAdd(mcolPartsLvl1CA, OPTM_GR1_CAMADAPT_PENTAX_K)
        End If
    End Sub

    ''' <summary>
    ''' The collection is filled in the order shown here, and a Collection keeps insertion order.
    ''' </summary>
    Private Sub Lvl2CTSetupTypesCol(ByRef colCT As Collection, ByVal bOverRide As Boolean)
        If (colCT.Count = 0) Or bOverRide Then
            colCT.Clear()
            ColItemAdd(colCT, OPTM_GR2_CAMTUBE_0_4x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBE_0_5x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBE_0_6x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBE_0_8x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBE_1_0x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBEMINI_0_8x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBEMINI_1_0x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBEMINI_1_5x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBEMINI_2_0x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBEMINI_2_5x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBEMINI_3_0x)
        End If
    End Sub

    Public Sub Lvl3ZMSetupTypesCol(ByVal nBranch As Integer, ByVal bOverRide As Boolean)
        Dim colZM As Collection
        ' The function returns the module-level collection itself, so Clear and Add below change
        ' mcolPartsLvl3ZMBr1 or mcolPartsLvl3ZMBr2 directly.
        colZM = Lvl3ZM_TypesCollection(nBranch)
        If (colZM.Count = 0) Or bOverRide Then
            colZM.Clear()
            ' This reads the branch's current zoom type, so that type must be set before the call.
            ' A zoom type other than 7:1 or 12:1 gets the single entry, the fixed-zoom aperture set.
            Select Case ConfigTypeZoom(nBranch)
                Case MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                    ColItemAdd(colZM, OPTM_GR3_ZOOMMOD_7_1_MANUAL)
                    ColItemAdd(colZM, OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT)
                    ColItemAdd(colZM, OPTM_GR3_ZOOMMOD_7_1_STEPPER)
                Case MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                    ColItemAdd(colZM, OPTM_GR3_ZOOMMOD_12_1_MANUAL)
                    ColItemAdd(colZM, OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT)
                    ColItemAdd(colZM, OPTM_GR3_ZOOMMOD_12_1_STEPPER)
                    ColItemAdd(colZM, OPTM_GR3_ZOOMMOD_12_1_FETURA)
                Case Else
                    ColItemAdd(colZM, OPTM_GR3_ZOOMMOD_APERTURE_SET)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Maps a branch number to its level 3 zoom-module collection.
    ''' </summary>
    Private Function Lvl3ZM_TypesCollection(ByVal nBranch As Integer) As Collection
        ' Any branch value other than MIVANEX_BRANCH_1 selects the branch 2 collection.
        If nBranch = MIVANEX_BRANCH_1 Then
            Lvl3ZM_TypesCollection = mcolPartsLvl3ZMBr1
        Else
            Lvl3ZM_TypesCollection = mcolPartsLvl3ZMBr2
        End If
    End Function

    ''' <summary>
    ''' Level 4 choices depend on both the analysis type and the lighting type. Fluorescence takes
    ''' priority over any lighting.
    ''' </summary>
    Public Sub Lvl4LFSetupTypesCol(ByVal bOverRide As Boolean)
        If (mcolPartsLvl4LF.Count = 0) Or bOverRide Then
            mcolPartsLvl4LF.Clear()
            ' With fluorescence, only the basic module is offered, whatever the lighting.
            If ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE Then
                ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_BASIC)
            Else
                Select Case ConfigTypeLighting
                    Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX, MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                        ' With coax lighting and an analysis type other than polarised or
                        ' standard, nothing is added. The collection stays empty and is filled
                        ' again on the next call even without bOverRide.
                        Select Case ConfigTypeAnalysis
                            Case MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
                                ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER)
                                ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL)
                                ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER)
                            Case MIVANEX_CONFIG_TYPE_ANALYSIS.STANDARD
                                ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_COAXILLUM)
                                ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL)
                                ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER)
                        End Select
                    ' Any lighting type other than the coax types gets the basic module plus the
                    ' two 15 mm focus variants, whatever the analysis type.
                    Case Else
                        ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_BASIC)
                        ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_15MMFOCUS_MANUAL)
                        ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_15MMFOCUS_STEPPER)
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the level 5 lens choices with a fixed set of 18 part numbers.
    ''' </summary>
    Private Sub Lvl5LLSetupTypesCol(ByRef colLL As Collection, ByVal bOverRide As Boolean)
        If (colLL.Count = 0) Or bOverRide Then
            colLL.Clear()
            ColItemAdd(colLL, OPTM_GR5_LENS_0_4x)
            ColItemAdd(colLL, OPTM_GR5_LENS_0_5x)
            ColItemAdd(colLL, OPTM_GR5_LENS_0_67x)
            ColItemAdd(colLL, OPTM_GR5_LENS_1_0x)
            ColItemAdd(colLL, OPTM_GR5_LENS_1_25x)
            ColItemAdd(colLL, OPTM_GR5_LENS_1_43x)
            ColItemAdd(colLL, OPTM_GR5_LENS_1_67x)
            ColItemAdd(colLL, OPTM_GR5_LENS_2_0x)
            ColItemAdd(colLL, OPTM_GR5_LENS_3_0x)
            ColItemAdd(colLL, OPTM_GR5_LENS_4_0x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_APO_2x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_APO_5x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_APO_10x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_APO_20x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_APO_50x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_HIRES_5x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_HIRES_10x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_HIRES_20x)
        End If
    End Sub

    ''' <summary>
    ''' Uses the item as its own key, so each string may appear only once per collection.
    ''' </summary>
    Private Sub ColItemAdd(ByVal col As Collection, ByVal szItem As String)
        ' Collection.Add raises an ArgumentException when the key is already present, and
        ' Collection keys are compared without regard to case.
        col.Add(szItem, szItem)
    End Sub

    ''' <summary>
    ''' Sets default part numbers for every level from the lens part data stored for the system
    ''' lSystem.
    ''' </summary>
    Public Sub LvlsAllPartNosSetDef(ByVal lSystem As Long)
        Dim szLens, szPartNo, szLensLower, szLensUpper As String
        ' The system's lens part string is split into a lower and an upper part, and both are
        ' initialised to empty strings before the split call.
        szLens = Systems.GetSysDataLensPartNos(lSystem)
        szPartNo = szLens
        szLensLower = ""
        szLensUpper = ""
        Call SystemMivanex.LensComboPartNosSplit(szPartNo, szLensLower, szLensUpper)
        Call Lvl1CAPartNosSetDef(MIVANEX_BRANCH_1)
        Call Lvl1CAPartNosSetDef(MIVANEX_BRANCH_2)
        ' Both branches take the same upper lens part as their level 2 default.
        Call Lvl2CTPartNosSetDef(MIVANEX_BRANCH_1, szLensUpper)
        Call Lvl2CTPartNosSetDef(MIVANEX_BRANCH_2, szLensUpper)
        Call Lvl3ZMPartNosSetDef(MIVANEX_BRANCH_1)
        Call Lvl3ZMPartNosSetDef(MIVANEX_BRANCH_2)
        Call Lvl4LFPartNosSetDef()
        ' The lower lens part becomes the level 5 default for branch 1 only.
        Call LvlPartNosSet(MIVANEX_BRANCH_1, MIVANEX_LEVEL.LVL5_LOWER_LENS, szLensLower)

    End Sub

End Module
