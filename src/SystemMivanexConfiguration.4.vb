' Builds the parts lists, mirror-surface counts, captions and motor-control flags for a one- or
' two-branch optical stack held in mtSysConfig. SysOpticOptionsCVarsInit stores the configuration
' and gives it fresh branch objects, and it must run before any accessor indexes tBranch.
' LvlPartNosSet and the accessory-list helpers write part codes per branch and level.
' SysOptoMechPartsGetAll and MirrorSurfacesCount then read that state from the top of the stack
' downward, choosing sections by ConfigTypeLayout: single path, split at the camera tube level, or
' split at the zoom level. The lower function module, lower lens and the sections below a splitter
' are always read from branch 0.
Option Explicit On 

Partial Module SystemMivanexConfiguration

#Region " --- SysOpt: options for Print AND SysOptoMechs ---- "

#Region " --- Accessory PartNos --- -------------- "

    'Lower Lens Module: 35-11-00-000/001/002: body; can add 30-17-00-000 base

#End Region

#End Region

#Region " --- Init of off-stage Data --- -------------- "

    Public Sub SysOpticOptionsCVarsInit(ByRef tConfig As SystemMivanexConfiguration.MivanexConfig)
        ' Takes the caller's configuration as the module-wide state, then replaces both branch
        ' slots with new MivanexConfigBranch objects, so any branch data the caller had filled in
        ' is dropped here.
        mtSysConfig = tConfig
        mtSysConfig.tBranch(0) = New SystemMivanexConfiguration.MivanexConfigBranch
        mtSysConfig.tBranch(1) = New SystemMivanexConfiguration.MivanexConfigBranch
    End Sub

#End Region

#Region "  --- ACCESS LIST change by level --- ------------- "

#Region "  --- Writes to the Access List --- ------------- "

    ''' <summary>
    ''' Only the level whose enum value is 2 triggers work, a reset of the branch's affected
    ''' accessory list. Level 3 and every other level leave the lists untouched.
    ''' </summary>
    Public Sub SysOptoMechPartsBuild(ByVal nBranch As Integer, ByVal nSelectedLevel As MIVANEX_LEVEL)

        Select Case nSelectedLevel
            Case 2
                '--- Build here the list of optomechanical parts for the selected branch!!!
                '--- should only clear the access list that is impacted by the level
                SysOptoMechPartsRemoveAllInChangeOfLevel(nBranch, nSelectedLevel)
            Case 3
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Builds the printable bill of parts in stacking order from top to bottom. The layout-specific
    ''' upper sections come first, with OPTM_PRINT_EMPTY rows separating the branches. A shared
    ''' lower section follows, taken from branch 0. Each accessory list is flattened by
    ''' SysOptoMechPartsGetAccess at the point where it sits in the stack. For a layout value
    ''' matching none of the cases, only the lower section is produced, with an empty location text.
    ''' </summary>
    Public Function SysOptoMechPartsGetAll() As List(Of PrintData.MivanexPartPrint)
        Dim lstPrint As New List(Of PrintData.MivanexPartPrint) '--- instance: List(Of MivanexPartPrint)
        Dim szPrintSpot As String = ""
        ' Zoom visibility is read once per branch before the layout switch. Branch 2's flag is
        ' used only in the split-at-zoom layout, because in the split-at-camera-tube layout the
        ' zoom sits on the shared main stem.
        Dim bHasZOOM As Boolean = DoesSysShowBasicZoomModuleInDisplay(0)
        Dim bHasZOOMBr2 As Boolean = DoesSysShowBasicZoomModuleInDisplay(1)

        ' szPrintSpot is the location label reused by the lower section after the Select. Its
        ' value depends on the layout: "Single", "Main stem", or "main stem" in the zoom-split
        ' case. In the zoom-split case it is assigned only after all branch rows are added, so it
        ' labels only the lower module and objective.
        Select Case ConfigTypeLayout
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE
                szPrintSpot = "Single"
                lstPrint.Add(New PrintData.MivanexPartPrint( _
                        SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER), _
                        szPrintSpot, _
                        "Camera Adapter"))
                lstPrint.Add(New PrintData.MivanexPartPrint( _
                        SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE), _
                        szPrintSpot, _
                        "Camera Tube"))
                ' The clamp is printed as a bare part code with no location or caption, directly
                ' under the camera tube it belongs to.
                If CameraTubeClamp(0) Then
                    lstPrint.Add(New PrintData.MivanexPartPrint(SystemMivanexConfiguration.OPTM_GR2_CAMTUBE_CLAMP))
                End If
                SysOptoMechPartsGetAccess(AccessoryList(0, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE), lstPrint)
                '--- IF zoom is displayed, print zoom below above
                If bHasZOOM Then
                    lstPrint.Add(New PrintData.MivanexPartPrint( _
                                 SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE), _
                                 szPrintSpot, _
                                 "Zoom"))
                End If
                SysOptoMechPartsGetAccess(AccessoryList(0, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE), lstPrint)

            ' Split-at-camera-tube layout: each branch prints its adapter, its tube and the
            ' accessories above the splitter. Then comes the 50/50 cube. The branch-0 lists below
            ' the splitter, the zoom and the lists above the lower module form the common main
            ' stem.
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                lstPrint.Add(New PrintData.MivanexPartPrint( _
                        SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER), _
                        "Branch 1", _
                        "Camera Adapter"))
                lstPrint.Add(New PrintData.MivanexPartPrint( _
                        SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE), _
                        "Branch 1", _
                        "Camera Tube"))
                If CameraTubeClamp(0) Then
                    lstPrint.Add(New PrintData.MivanexPartPrint(SystemMivanexConfiguration.OPTM_GR2_CAMTUBE_CLAMP))
                End If
                SysOptoMechPartsGetAccess(AccessoryList(0, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE), lstPrint)
                lstPrint.Add(New PrintData.MivanexPartPrint(SystemMivanexConfiguration.OPTM_PRINT_EMPTY))
                lstPrint.Add(New PrintData.MivanexPartPrint( _
                        SystemMivanexConfiguration.LvlPartNosZ(1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER), _
                        "Branch 2", _
                        "Camera Adapter"))
                lstPrint.Add(New PrintData.MivanexPartPrint( _
                        SystemMivanexConfiguration.LvlPartNosZ(1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE), _
                        "Branch 2", _
                        "Camera Tube"))
                If CameraTubeClamp(1) Then
                    lstPrint.Add(New PrintData.MivanexPartPrint(SystemMivanexConfiguration.OPTM_GR2_CAMTUBE_CLAMP))
                End If
                SysOptoMechPartsGetAccess(AccessoryList(1, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE), lstPrint)
                ' The left/right correction mirror cube belongs to branch 2 only. It is placed
                ' after that branch's accessories and before the separator.
                If MirrorCubeBr2LRCorrection Then
                    lstPrint.Add(New PrintData.MivanexPartPrint( _
                                 SystemMivanexConfiguration.OPTM_ACCESSORY_MIRROR_CUBE, _
                                 "Branch 2", ""))
                End If
                lstPrint.Add(New PrintData.MivanexPartPrint(SystemMivanexConfiguration.OPTM_PRINT_EMPTY))
                '--- add the beam splitter between branch 1 and 2
                lstPrint.Add(New PrintData.MivanexPartPrint( _
                              SystemMivanexConfiguration.OPTM_ACCESSORY_50_50_CUBE, _
                              "Path splitter", ""))

                ' From here on the rows describe the shared stem below the splitter, so the label
                ' switches before the branch-0 lists below the splitter are flattened.
                szPrintSpot = "Main stem"
                SysOptoMechPartsGetAccess(AccessoryList(0, MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW), lstPrint)
                If bHasZOOM Then
                    lstPrint.Add(New PrintData.MivanexPartPrint( _
                                 SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE), _
                                 szPrintSpot, _
                                 "Zoom"))
                End If
                SysOptoMechPartsGetAccess(AccessoryList(0, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE), lstPrint)

            ' Split-at-zoom layout: each branch carries its own zoom and the accessories below it.
            ' The splitter and the branch-0 list below it follow both branches.
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                lstPrint.Add(New PrintData.MivanexPartPrint( _
                        SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER), _
                        "Branch 1", _
                        "Camera Adapter"))
                lstPrint.Add(New PrintData.MivanexPartPrint( _
                        SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE), _
                        "Branch 1", _
                        "Camera Tube"))
                If CameraTubeClamp(0) Then
                    lstPrint.Add(New PrintData.MivanexPartPrint(SystemMivanexConfiguration.OPTM_GR2_CAMTUBE_CLAMP))
                End If
                SysOptoMechPartsGetAccess(AccessoryList(0, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE), lstPrint)
                '--- IF branch Zoom is displayed, print zoom below above
                If bHasZOOM Then
                    lstPrint.Add(New PrintData.MivanexPartPrint( _
                                 SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE), _
                                 "Branch 1", _
                                 "Zoom"))
                End If
                SysOptoMechPartsGetAccess(AccessoryList(0, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE), lstPrint)
                lstPrint.Add(New PrintData.MivanexPartPrint(SystemMivanexConfiguration.OPTM_PRINT_EMPTY))
                lstPrint.Add(New PrintData.MivanexPartPrint( _
                        SystemMivanexConfiguration.LvlPartNosZ(1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER), _
                        "Branch 2", _
                        "Camera Adapter"))
                lstPrint.Add(New PrintData.MivanexPartPrint( _
                        SystemMivanexConfiguration.LvlPartNosZ(1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE), _
                        "Branch 2", _
                        "Camera Tube"))
                If CameraTubeClamp(1) Then
                    lstPrint.Add(New PrintData.MivanexPartPrint(SystemMivanexConfiguration.OPTM_GR2_CAMTUBE_CLAMP))
                End If
                SysOptoMechPartsGetAccess(AccessoryList(1, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE), lstPrint)

                If bHasZOOMBr2 Then
                    lstPrint.Add(New PrintData.MivanexPartPrint( _
                                 SystemMivanexConfiguration.LvlPartNosZ(1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE), _
                                 "Branch 2", _
                                 "Zoom"))
                End If
                SysOptoMechPartsGetAccess(AccessoryList(1, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE), lstPrint)
                ' In this layout the correction cube row carries no location text, unlike the
                ' split-at-camera-tube case, where it is labelled "Branch 2".
                If MirrorCubeBr2LRCorrection Then
                    lstPrint.Add(New PrintData.MivanexPartPrint(SystemMivanexConfiguration.OPTM_ACCESSORY_MIRROR_CUBE, "", ""))
                End If
                lstPrint.Add(New PrintData.MivanexPartPrint(SystemMivanexConfiguration.OPTM_PRINT_EMPTY))
                '--- add the beam splitter between branch 1 and 2
                lstPrint.Add(New PrintData.MivanexPartPrint( _
                        SystemMivanexConfiguration.OPTM_ACCESSORY_50_50_CUBE, _
                        "Path splitter", ""))
                SysOptoMechPartsGetAccess(AccessoryList(0, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW), lstPrint)
                szPrintSpot = "main stem"

        End Select

        ' The tunable lens focus module, when present, is listed ahead of the lower function
        ' module and has no location or caption.
        If HasSysGotTunableLensFocusModule() Then
            lstPrint.Add(New PrintData.MivanexPartPrint( _
                         SystemMivanexConfiguration.OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD, _
                         "", ""))
        End If
        lstPrint.Add(New PrintData.MivanexPartPrint( _
                SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL4_LOWER_MODULE), _
                szPrintSpot, _
                "Lower Function"))
        SysOptoMechPartsGetAccess(AccessoryList(0, MIVANEX_ACCESS_LIST.LVL4LW), lstPrint)

        ' The lens adapter is needed only for microscope objectives, and only when no mirror cube
        ' already occupies level 4.
        If (CurrLowerLensType() = SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope) Then
            If (Not MirrorCubeLvl4InPlace()) Then
                lstPrint.Add(New PrintData.MivanexPartPrint( _
                             SystemMivanexConfiguration.OPTM_GR5_LENS_ADAPTER))
            End If
        End If
        lstPrint.Add(New PrintData.MivanexPartPrint( _
                     SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL5_LOWER_LENS), _
                     szPrintSpot, _
                     "Objective"))

        ' A tip mirror cube adds two rows after the objective, its adapter first and then the
        ' cube, matching the order they mount in.
        If MirrorCubeLvl5Tip Then
            lstPrint.Add(New PrintData.MivanexPartPrint(SystemMivanexConfiguration.OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER))
            lstPrint.Add(New PrintData.MivanexPartPrint(SystemMivanexConfiguration.OPTM_ACCESSORY_MIRROR_CUBE))
        End If

        Return lstPrint
    End Function

    ''' <summary>
    ''' Appends one print row per accessory, in list order, carrying only the part code. An empty
    ''' list adds nothing. The target list is changed in place, so the rows land exactly where the
    ''' caller is in its walk.
    ''' </summary>
    Private Sub SysOptoMechPartsGetAccess( _
            ByVal tListOfAccess As List(Of SystemMivanexConfiguration.MivanexAccessory), _
            ByRef tListToAdd As List(Of PrintData.MivanexPartPrint))

        Dim nCount As Integer = tListOfAccess.Count
        Dim nCtr As Integer
        Dim szPartNo As String

        For nCtr = 0 To nCount - 1
            szPartNo = tListOfAccess.Item(nCtr).szPartCode
            tListToAdd.Add(New PrintData.MivanexPartPrint(szPartNo))
        Next nCtr

    End Sub

    ''' <summary>
    ''' Counts reflecting surfaces along the light path of one branch. It adds the tip cube, the
    ''' mirror cubes in each accessory list the layout places on that path, and, for branch 1 in a
    ''' dual layout, the splitter and the correction cube. Each step appends a line to szDEbug:
    ''' running total, level count, level name, accessory count. Example: split-at-camera-tube
    ''' layout, nBranch 1, tip cube on, one mirror cube in the branch-0 level-4 list, all other
    ''' lists empty, correction cube on. The total is 1 + 1 + 0 + 0 + 0 + 1 + 1 = 4.
    ''' </summary>
    Public Function MirrorSurfacesCount( _
            ByVal nBranch As Integer, _
            ByRef szDEbug As String) As Integer

        Dim nCubes As Integer = 0 '--- the current level
        Dim nCubesLvl As Integer = 0 '--- current level
        Dim nLevel As SystemMivanexConfiguration.MIVANEX_ACCESS_LIST

        '--- mirror cube 5: 
        If (MirrorCubeLvl5Tip) Then
            nCubes += 1
        End If
        ' szDEbug is passed by reference and only appended to, so the caller decides whether to
        ' start from an empty string.
        szDEbug = szDEbug & nCubes & "CubeTip" & vbCrLf

        nLevel = MIVANEX_ACCESS_LIST.LVL4LW
        ' The level-4 list is always taken from branch 0, because the lower module is shared by
        ' both branches.
        nCubesLvl = MirrorCubesInAccessoryList(0, MIVANEX_ACCESS_LIST.LVL4LW)
        nCubes += nCubesLvl
        szDEbug = szDEbug & nCubes & vbTab & nCubesLvl & vbTab & "LVL4LW" & vbTab & AccessoryCount(0, MIVANEX_ACCESS_LIST.LVL4LW) & vbCrLf & vbCrLf
        ' Branch-specific lists are counted for branch 0 always, and for branch 1 only in a dual
        ' layout. Branch 1 in the single layout falls through to the shared lists only.
        If (nBranch = 0) Or ((nBranch = 1) And (Not (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE))) Then
            nLevel = MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE
            nCubesLvl = MirrorCubesInAccessoryList(nBranch, nLevel)
            nCubes += nCubesLvl
            szDEbug = szDEbug & nCubes & vbTab & nCubesLvl & vbTab & "LVL3ZM_SPL_ABOVE" & vbTab & AccessoryCount(nBranch, nLevel) & vbCrLf
        End If

        ' The list below a zoom-level splitter sits on the shared stem, so it is counted from
        ' branch 0 for either branch.
        If (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM) Then
            nLevel = MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW
            nCubesLvl = MirrorCubesInAccessoryList(0, nLevel)
            nCubes += nCubesLvl
            szDEbug = szDEbug & nCubes & vbTab & nCubesLvl & vbTab & "LVL3ZM_SPL_BELOW" & vbTab & AccessoryCount(0, nLevel) & vbCrLf
        End If

        szDEbug = szDEbug & vbCrLf

        ' Without inner parentheses, VB still evaluates And before Or, so this is the same
        ' condition as the level-3 test above.
        If (nBranch = 0) Or (nBranch = 1) And (Not (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE)) Then
            nLevel = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE
            nCubesLvl = MirrorCubesInAccessoryList(nBranch, nLevel)
            nCubes += nCubesLvl
            szDEbug = szDEbug & nCubes & vbTab & nCubesLvl & vbTab & "LVL2CT_SPL_ABOVE" & vbTab & AccessoryCount(nBranch, nLevel) & vbCrLf
        End If

        ' Likewise, the list below a camera-tube-level splitter exists only in that layout and is
        ' always read from branch 0.
        If (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT) Then
            nLevel = MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW
            nCubesLvl = MirrorCubesInAccessoryList(0, nLevel)
            nCubes += nCubesLvl
            szDEbug = szDEbug & nCubes & vbTab & nCubesLvl & vbTab & "LVL2CT_SPL_BELOW" & vbTab & AccessoryCount(0, nLevel) & vbCrLf
        End If

        ' Branch 1 in a dual layout sees one extra reflection from the splitter cube, and a second
        ' one if the left/right correction cube is fitted. Branch 0 gets neither.
        If (Not (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE)) Then
            If (nBranch = 1) Then
                nCubes += 1
                szDEbug = szDEbug & nCubes & vbTab & "1" & vbTab & "Br2 Splitter" & vbCrLf
                If (MirrorCubeBr2LRCorrection) Then
                    nCubes += 1
                    szDEbug = szDEbug & nCubes & vbTab & "1" & vbTab & "MirrorCubeBr2LRCorrection" & vbCrLf
                End If
            End If
        End If

        Return nCubes
    End Function

    ''' <summary>
    ''' Returns how many entries in one stored accessory list are either the standard mirror cube or
    ''' the custom cube. Each matching entry adds one, and an empty list returns 0 at once.
    ''' </summary>
    Private Function MirrorCubesInAccessoryList( _
            ByVal nBranch As Integer, _
            ByVal nLevel As MIVANEX_ACCESS_LIST) As Integer

        Dim tList As List(Of SystemMivanexConfiguration.MivanexAccessory) = AccessoryList(nBranch, nLevel)
        Dim nCount As Integer = tList.Count
        Dim tAccess As SystemMivanexConfiguration.MivanexAccessory
        Dim nn As Integer
        Dim nCtr As Integer

        If (nCount = 0) Then
            Return 0 '--- this level does not have mirrors
        End If

        nn = 0
        For nCtr = 0 To nCount - 1
            tAccess = tList(nCtr)
            '--- check this level for the current mirror cube count
            If (tAccess.szPartCode = OPTM_ACCESSORY_MIRROR_CUBE) Then
                nn += 1
            End If
            tAccess = tList(nCtr)
            If (tAccess.szPartCode = OPTM_ACCESSORY_MIRROR_CUBE_CUST_MICROOG) Then
                nn += 1
            End If
        Next nCtr

        Return nn
    End Function


    ''' <summary>
    ''' Counts the same two cube codes as MirrorCubesInAccessoryList but adds them onto the nCubes
    ''' passed in, returning the running total. Example: nCubes 2 and a list holding one standard
    ''' cube gives 3. An empty list returns nCubes unchanged.
    ''' </summary>
    Private Function MirrorCubesInAccessoryListPrev53Oct21( _
            ByVal nBranch As Integer, _
            ByVal nLevel As MIVANEX_ACCESS_LIST, _
            ByVal nCubes As Integer) As Integer

        Dim tList As List(Of SystemMivanexConfiguration.MivanexAccessory) = AccessoryList(nBranch, nLevel)
        Dim nCount As Integer = tList.Count
        Dim tAccess As SystemMivanexConfiguration.MivanexAccessory
        Dim nCtr As Integer

        If (nCount = 0) Then
            Return nCubes '--- this level does not have mirrors
        End If

        ' nCount is lowered by one so the inclusive For bound stops at the last index.
        nCount -= 1
        For nCtr = 0 To nCount
            tAccess = tList(nCtr)
            '--- check this level for the current mirror cube count
            If (tAccess.szPartCode = OPTM_ACCESSORY_MIRROR_CUBE) Then
                nCubes += 1
            End If
            tAccess = tList(nCtr)
            If (tAccess.szPartCode = OPTM_ACCESSORY_MIRROR_CUBE_CUST_MICROOG) Then
                nCubes += 1
            End If
        Next nCtr

        Return nCubes
    End Function

    ''' <summary>
    ''' Exposes the stored lower-lens setup type without any check or conversion.
    ''' </summary>
    Public Function CurrLowerLensType() As SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Return mnSelSysLLType
    End Function

    ''' <summary>
    ''' True for every microscope-objective setup. Otherwise only when branch 0's level-5 part is
    ''' exactly the 4.0x lens code. Any other part, including an empty code, gives False.
    ''' </summary>
    Private Function CurrLowerLensSupportsObjRingLight() As Boolean
        Dim szPartLowerLens As String
        Dim szW As String

        If (CurrLowerLensType() = SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope) Then
            Return True
        End If

        szPartLowerLens = LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL5_LOWER_LENS)

        szW = szPartLowerLens
        If (szW = OPTM_GR5_LENS_4_0x) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Only the 3.0x and 4.0x lens codes are rejected. Every other string, unknown or empty codes
    ''' included, is treated as leaving room for the dual-sided cube.
    ''' </summary>
    Public Function HasLowerLensWDForMirrorCube(ByVal szPartCodeLowerLens As String) As Boolean
        '--- check that the selected lower lens will fit the dual side mirror cube over the objective
        Select Case szPartCodeLowerLens
            Case OPTM_GR5_LENS_3_0x, OPTM_GR5_LENS_4_0x
                Return False
            Case Else
                Return True
        End Select
    End Function

#End Region

#Region "  --- ACCESS LIST writes: ADD/REMOVE by part no and level --- ------------- "

    ''' <summary>
    ''' The Select has only a Case Else, so every level value clears the branch's level-4 accessory
    ''' list, and nSelectedLevel does not change the outcome.
    ''' </summary>
    Public Sub SysOptoMechPartsRemoveAllInChangeOfLevel(ByVal nBranch As Integer, ByVal nSelectedLevel As MIVANEX_LEVEL)
        Select Case nSelectedLevel

            Case Else
                AccessoryList(nBranch, MIVANEX_ACCESS_LIST.LVL4LW).Clear()
                '--- side note: filter assembly may need disassembly when the level 3 parts are mounted

        End Select

    End Sub

#End Region

#Region "  --- ACCESS Quick Lookup of specific parts --- ------------- "

    ''' <summary>
    ''' The zoom motor flag is stored per branch slot after mapping the index through BranchLvl3.
    ''' The setter is private, so outside code can only read it.
    ''' </summary>
    Public Property ControlMotorLvl3Zoom(ByVal nBranch As Integer) As Boolean
        Get
            Return mtSysConfig.tBranch(BranchLvl3(nBranch)).bControlMotorZoom
        End Get
        Private Set(ByVal bControl As Boolean)
            mtSysConfig.tBranch(BranchLvl3(nBranch)).bControlMotorZoom = bControl
        End Set
    End Property

    ''' <summary>
    ''' Each call overwrites the flag. True is set only for the two stepper zoom modules and the
    ''' Fetura zoom module, and False for any other part, including an empty one.
    ''' </summary>
    Private Sub ControlMotorLvl3ZoomSetByPart(ByVal szPart As String, ByVal nBranch As Integer)
        '--- Zoom motor control is set TRUE by
        '    * Mivanex has zoom motor? 
        '    * Mivanex highma motor?


        Dim nBr3 As Integer = BranchLvl3(nBranch)
        If (szPart = OPTM_GR3_ZOOMMOD_7_1_STEPPER) Or _
           (szPart = OPTM_GR3_ZOOMMOD_12_1_STEPPER) Or _
           (szPart = OPTM_GR3_ZOOMMOD_12_1_FETURA) _
        Then
            ControlMotorLvl3Zoom(nBr3) = True
        Else
            ControlMotorLvl3Zoom(nBr3) = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike the zoom flag, the focus motor flag is a single value for the whole configuration,
    ''' not per branch.
    ''' </summary>
    Private Property ControlMotorLvl4Focus() As Boolean
        Get
            Return mtSysConfig.bControlMotorFocus
        End Get
        Set(ByVal bControl As Boolean)
            mtSysConfig.bControlMotorFocus = bControl
        End Set
    End Property

    ''' <summary>
    ''' Each call overwrites the single focus flag: True only for the three listed stepper focus
    ''' modules, False for every other part code.
    ''' </summary>
    Private Sub ControlMotorLvl4FocusSetByPart(ByVal szPart As String)
        '--- Focus motor control is set TRUE by
        '    * Mivanex has focus motor? 
        '    * Mivanex coaxillum motor?

        If (szPart = OPTM_GR4_LFMOD_15MMFOCUS_STEPPER) Or _
           (szPart = OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER) Or _
           (szPart = OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER) _
        Then
            ControlMotorLvl4Focus = True
        Else
            ControlMotorLvl4Focus = False
        End If
    End Sub

#End Region

#End Region

#Region " --- Mivanex parts selected --- "

    ''' <summary>
    ''' Reads the part code stored for a branch and level. Writes go through LvlPartNosSet, which
    ''' also keeps the zoom motor flag in step.
    ''' </summary>
    Public Property LvlPartNosZ( _
            ByVal nBranch As Integer, _
            ByVal nLevel As SystemMivanexConfiguration.MIVANEX_LEVEL) _
            As String
        Get
            Return mtSysConfig.tBranch(nBranch).szStagePart(nLevel)
        End Get
        Private Set(ByVal szPart As String)

        End Set
    End Property

    ''' <summary>
    ''' Stores the part code first, so the zoom motor flag set afterwards is derived from the value
    ''' just written. Only level-3 writes change that flag.
    ''' </summary>
    Public Sub LvlPartNosSet( _
            ByVal nBranch As Integer, _
            ByVal nLevel As SystemMivanexConfiguration.MIVANEX_LEVEL, _
            ByVal szPart As String)

        mtSysConfig.tBranch(nBranch).szStagePart(nLevel) = szPart
        If (nLevel = MIVANEX_LEVEL.LVL2_CAMERA_TUBE And nBranch = 2) Then
            MsgBox(szPart, , "SysOptConf::LvlPartNosSet")
        End If

        If (nLevel = MIVANEX_LEVEL.LVL3_ZOOM_MODULE) Then
            ControlMotorLvl3ZoomSetByPart(szPart, nBranch)
        End If
        If (nLevel = MIVANEX_LEVEL.LVL5_LOWER_LENS) Then
            '--- should not do it twice
        End If
    End Sub

    ''' <summary>
    ''' Maps the branch's current part code at a level to its position in that level's selectable
    ''' parts collection, for example to preselect a list entry.
    ''' </summary>
    Public Function LvlPartNosListItem( _
            ByVal nBranch As Integer, _
            ByVal nLevel As SystemMivanexConfiguration.MIVANEX_LEVEL) _
            As Integer

        Dim szPartCode As String
        Dim col As Collection

        szPartCode = LvlPartNosZ(nBranch, nLevel)
        col = GetPartsColforLevel(nBranch, nLevel)
        Return GetListItemFromPartCode(col, szPartCode)
    End Function

    ''' <summary>
    ''' Builds a two-part caption: a fixed description of where the accessory list sits, plus a
    ''' layout-dependent line saying which branch and which side of the splitter. Branch 0 reads
    ''' "ONE" and any other index reads "TWO". The single layout gets the description alone. An
    ''' access level not listed returns an empty string.
    ''' </summary>
    Public Function AccessoryCaption( _
    ByVal nBranch As Integer, _
    ByVal nLevelAccess As SystemMivanexConfiguration.MIVANEX_ACCESS_LIST) _
    As String

        Dim szCaption As String = ""
        Dim szBranch As String

        If (nBranch = 0) Then
            szBranch = "Branch ONE:"
        Else
            szBranch = "Branch TWO:"
        End If

        Select Case nLevelAccess
            Case MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE
                szCaption = "Accessories between the camera tube and the zoom/mag module "

                Select Case ConfigTypeLayout
                    Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                        szCaption = szCaption & vbCrLf & szBranch & " above the beam splitter"
                    Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                        szCaption = szCaption & vbCrLf & szBranch
                End Select
            ' The list below a camera-tube-level splitter is shared, so its caption never names a
            ' branch. In the zoom-split layout it gets no suffix at all.
            Case MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW
                szCaption = "Accessories between the camera tube and the zoom/mag module "
                Select Case ConfigTypeLayout
                    Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                        szCaption = szCaption & vbCrLf & "Below the beam splitter"
                    Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                End Select
            Case MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE
                szCaption = "Accessories between the zoom/mag module and the lower function module "
                Select Case ConfigTypeLayout
                    Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                    Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                        szCaption = szCaption & vbCrLf & szBranch & " above the beam splitter"
                End Select
            Case MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW
                szCaption = "Accessories between the zoom/mag module and the lower function module "
                Select Case ConfigTypeLayout
                    Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                    Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                        szCaption = szCaption & vbCrLf & " Below the beam splitter"
                End Select
            Case MIVANEX_ACCESS_LIST.LVL4LW
                szCaption = "Accessories between the lower function module and the lower lens "
            Case MIVANEX_ACCESS_LIST.LVL5LL
                szCaption = "Accessories beneath the lower lens "
        End Select

        Return szCaption
    End Function

    ''' <summary>
    ''' Returns the stored List object itself, not a copy. Callers that add to it or clear it, such
    ''' as SysOptoMechPartsRemoveAllInChangeOfLevel, change the configuration directly.
    ''' </summary>
    Public Property AccessoryList( _
            ByVal nBranch As Integer, _
            ByVal nLevel As SystemMivanexConfiguration.MIVANEX_ACCESS_LIST) _
            As List(Of SystemMivanexConfiguration.MivanexAccessory)
        Get
            Return mtSysConfig.tBranch(nBranch).listLvlAccess(nLevel)
        End Get
        Set(ByVal list As List(Of SystemMivanexConfiguration.MivanexAccessory))
            mtSysConfig.tBranch(nBranch).listLvlAccess(nLevel) = list
        End Set
    End Property

    ''' <summary>
    ''' Holds the selectable accessories per stack level, shared by both branches, unlike
    ''' AccessoryList, which is per branch and per access position.
    ''' </summary>
    Public Property AccessoryListOptions( _
            ByVal nLevel As SystemMivanexConfiguration.MIVANEX_LEVEL) _
            As List(Of SystemMivanexConfiguration.MivanexAccessory)
        Get
            Return mListAccessLvl(nLevel)
        End Get
        Set(ByVal list As List(Of SystemMivanexConfiguration.MivanexAccessory))
            mListAccessLvl(nLevel) = list
        End Set
    End Property

    ''' <summary>
    ''' When the custom cube is present, rebuilds the level-4 list so that a mirror cube adapter
    ''' entry with no handedness comes immediately before a single custom cube entry at the end. Any
    ''' adapter already in the list is removed first, so the adapter is not listed twice. The
    ''' handedness of the first custom cube is kept. Lists without the custom cube are left as they
    ''' are.
    ''' </summary>
    Public Sub AccessoryListChkMirrorPrismOGLvl4( _
            ByRef listAccessLvl4 As List(Of SystemMivanexConfiguration.MivanexAccessory))
        Dim eCurrHand As MIVANEX_ACCESS_HANDEDNESS = MIVANEX_ACCESS_HANDEDNESS.NONE
        Dim nCtr As Integer

        If AccessoryListContains(listAccessLvl4, OPTM_ACCESSORY_MIRROR_CUBE_CUST_MICROOG) Then
            If (AccessoryListContains(listAccessLvl4, OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER)) Then
                AccessoryListRemoveAll(listAccessLvl4, OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER)
            End If
            ' Handedness is read from the first custom cube entry. The list
            ' cannot be empty here because it holds the custom cube.
            For nCtr = 0 To listAccessLvl4.Count - 1
                If (listAccessLvl4.Item(nCtr).szPartCode = OPTM_ACCESSORY_MIRROR_CUBE_CUST_MICROOG) Then
                    eCurrHand = listAccessLvl4.Item(nCtr).nHand
                    Exit For
                End If
            Next nCtr
            ' Every custom cube entry is dropped before the pair is appended, so several custom
            ' cubes collapse into one entry with the saved handedness.
            AccessoryListRemoveAll(listAccessLvl4, OPTM_ACCESSORY_MIRROR_CUBE_CUST_MICROOG)
            AccessoryListAdd(listAccessLvl4, OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
            AccessoryListAdd(listAccessLvl4, OPTM_ACCESSORY_MIRROR_CUBE_CUST_MICROOG, eCurrHand, True)
        End If
    End Sub

#End Region

End Module
