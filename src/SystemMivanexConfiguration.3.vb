' Converts parts of the shared configuration held in mtSysConfig to and from comma-separated INI
' strings, exposes that configuration through properties, and turns lighting, miscellaneous and
' control choices into part-number lists. Each Make function builds a string from mtSysConfig or
' from an accessory list. Its matching Decode routine splits on commas and reads the tokens by
' fixed position back into mtSysConfig, so each pair must keep the same token order. Several
' setters also rebuild dependent state: replacing the configuration refreshes the part lists, a
' layout change sets branch 0's beam splitters, and an analysis change refreshes level-3
' accessories. Lighting parts follow from SysLightSubset: SysLightPartsStandardRefresh fills the
' stored standard list, and SysLightPartsAllGet adds optional extras to a copy of it.
Imports ValteLix.SystemMivanex

Partial Module SystemMivanexConfiguration

    ''' <summary>
    ''' Part code that MirrorCubeLvl4InPlace looks for in branch 0's level-4 accessory list.
    ''' </summary>
    Public Const OPTM_ACCESSORY_MIRROR_CUBE_CUST_VALVITO As String = "80-04-87-000"

    '   part specifier guide for Mivanex - used to override tags


    Private Function INIDataMakeAccessories(ByVal nBranch As Int32, ByVal nLevelAccess As MIVANEX_ACCESS_LIST) As String

        ' find accessories
        Dim tList As List(Of MivanexAccessory) = AccessoryList(nBranch, nLevelAccess)

        ' prepare data
        Dim nCount As Int32 = tList.Count
        Dim nLast As Int32 = nCount - 1
        ' The format is the count followed by a code,hand pair per accessory. An empty list gives
        ' just "0", and two accessories A (hand 1) and B (hand 0) give "2,A,1,B,0".
        Dim szData As String = "0"

        If nCount > 0 Then

            szData = CStr(nCount)
            Dim tTmp As MivanexAccessory
            Dim nEntry As Int32

            For nEntry = 0 To nLast
                tTmp = tList(nEntry)
                szData = szData & "," & tTmp.szPartCode & "," & CStr(tTmp.nHand)
            Next nEntry
        End If

        Return szData

    End Function

    ''' <summary>
    ''' Reverses INIDataMakeAccessories: token 0 is the count, and each entry's code and hand sit in
    ''' the pair of tokens that follow.
    ''' </summary>
    Private Function INIDataDecodeAccessories(ByVal szData As String, ByVal nBranch As Int32, ByVal nLevelAccess As MIVANEX_ACCESS_LIST) As List(Of MivanexAccessory)

        Dim strTok() As String = szData.Split(","c)
        Dim tList As New List(Of MivanexAccessory)

        Dim nCount As Int32 = CInt(strTok(0))
        Dim nLast As Int32 = nCount - 1
        Dim szRead As String = ""

        If nCount > 0 Then
            Dim tAccessoryTmp As MivanexAccessory
            Dim nEntry As Int32
            Dim nEntryX2 As Int32

            For nEntry = 0 To nLast
                ' Entry n reads its code from token 2n+1 and its hand from token 2n+2. For
                ' example, n=0 reads tokens 1 and 2, and n=1 reads tokens 3 and 4.
                nEntryX2 = (nEntry + 1) * 2
                tAccessoryTmp = New MivanexAccessory
                szRead = strTok(nEntryX2 - 1)
                ' Codes that fail IsTrueMivanexPart are dropped without a message, so the list can
                ' be shorter than the count. Missing tokens or a non-numeric count or hand throw,
                ' and so does an empty line.
                If IsTrueMivanexPart(szRead) Then
                    tAccessoryTmp.szPartCode = szRead
                    tAccessoryTmp.nHand = CInt(strTok(nEntryX2))
                    tList.Add(tAccessoryTmp)
                End If
            Next nEntry
        End If

        Return tList

    End Function

    Private Function INIDataMakeSysLight(ByVal nLight As MIVANEX_SYS_LIGHT) As String

        ' Builds nine comma-separated tokens: format, coax prism flag, coax polariser flag, 220V
        ' flag, user-supplied kit flag, fibre source, then three empty fields.
        Dim szData As String = ""

        ' The two coax flags are module-wide and are written into every light's string, but the
        ' decoder reads them back only for the coaxial light.
        szData = CInt(mtSysConfig.nSysLightFormat(nLight)) & "," & _
                 INICode.INIBoolToIntStr(mtSysConfig.bSysLightCoaxLEDPrism90) & "," & _
                 INICode.INIBoolToIntStr(mtSysConfig.bSysLightCoaxFiberPolariser) & "," & _
                 INICode.INIBoolToIntStr(mtSysConfig.bSysLightFiberIllum220V(nLight)) & "," & _
                 INICode.INIBoolToIntStr(mtSysConfig.bSysLightUserSuppliedKit(nLight)) & "," & _
                 CInt(mtSysConfig.nSysLightFibreSource(nLight)) & ",,,"

        Return szData

    End Function

    Private Sub INIDataDecodeSysLight(ByVal szData As String, ByVal nLight As MIVANEX_SYS_LIGHT)

        ' Reads tokens by the positions INIDataMakeSysLight writes them in. Tokens 6 to 8 are
        ' never read.
        Dim strTok() As String = szData.Split(","c)
        Dim nCheck As Int32

        mtSysConfig.nSysLightFormat(nLight) = CInt(strTok(0))
        ' The coax flags are taken only from the coaxial light's string, so decoding another
        ' light's string leaves them unchanged.
        If nLight = MIVANEX_SYS_LIGHT.COAXIAL Then
            mtSysConfig.bSysLightCoaxLEDPrism90 = CBool(strTok(1))
            mtSysConfig.bSysLightCoaxFiberPolariser = CBool(strTok(2))
        End If
        mtSysConfig.bSysLightFiberIllum220V(nLight) = CBool(strTok(3))

        ' A string with four tokens or fewer has no kit or fibre-source fields. In that case the
        ' kit is cleared and the fibre source is derived from the 220V flag.
        If strTok.Count > 4 Then
            mtSysConfig.bSysLightUserSuppliedKit(nLight) = CBool(strTok(4))
            ' A blank fibre-source token also falls back to the 220V flag. A numeric token below 2
            ' is stored as read, and 2 or more becomes 1; for example, "3" is stored as 1.
            If strTok(5).Trim <> "" Then
                nCheck = CInt(strTok(5))
                If nCheck < 2 Then
                    mtSysConfig.nSysLightFibreSource(nLight) = nCheck
                Else
                    mtSysConfig.nSysLightFibreSource(nLight) = 1
                End If
            Else
                If mtSysConfig.bSysLightFiberIllum220V(nLight) = True Then
                    mtSysConfig.nSysLightFibreSource(nLight) = 1
                Else
                    mtSysConfig.nSysLightFibreSource(nLight) = 0
                End If
            End If
        Else
            mtSysConfig.bSysLightUserSuppliedKit(nLight) = False
            If mtSysConfig.bSysLightFiberIllum220V(nLight) = True Then
                mtSysConfig.nSysLightFibreSource(nLight) = 1
            Else
                mtSysConfig.nSysLightFibreSource(nLight) = 0
            End If
        End If

    End Sub

    Private Function INIDataMakeSysCtrlFocZoom() As String

        Dim szData As String = ""

        ' Control unit and power cord are each written twice, at tokens 0-1 and again at 2-3,
        ' followed by the tunable-lens flag as token 4.
        szData = CInt(mtSysConfig.nSysCtrlUnit) & "," & _
                      CInt(mtSysConfig.nSysCtrlPowerCoord) & "," & _
                      CInt(mtSysConfig.nSysCtrlUnit) & "," & _
                      CInt(mtSysConfig.nSysCtrlPowerCoord) & "," & _
                      INICode.INIBoolToIntStr(mtSysConfig.bTunableLensFocusModule)

        Return szData

    End Function

    Private Sub INIDataDecodeSysCtrlFocZoom(ByVal szData As String)

        Dim strTok() As String = szData.Split(","c)

        ' Both pairs are assigned in turn, so tokens 2 and 3 are the values left in mtSysConfig.
        mtSysConfig.nSysCtrlUnit = CInt(strTok(0))
        mtSysConfig.nSysCtrlPowerCoord = CInt(strTok(1))
        mtSysConfig.nSysCtrlUnit = CInt(strTok(2))
        mtSysConfig.nSysCtrlPowerCoord = CInt(strTok(3))
        mtSysConfig.bTunableLensFocusModule = CBool(strTok(4))

    End Sub

    Private Function INIDataMakeSysMisc() As String

        Dim szData As String = ""

        ' A single token holding the 95 stand flag.
        szData = INICode.INIBoolToIntStr(mtSysConfig.bSysMisc95Stand)

        Return szData

    End Function

    Private Sub INIDataDecodeSysMisc(ByVal szData As String)

        Dim strTok() As String = szData.Split(","c)

        mtSysConfig.bSysMisc95Stand = CBool(strTok(0))

    End Sub


    Public Property PDFBrochureMivanex() As String
        Get
            ' An empty stored value falls back to MIVANEX_PDF_GUIDE_SPECIFIER, so setting ""
            ' restores the default.
            If mszDefaultPDFGuide <> "" Then
                Return mszDefaultPDFGuide
            Else : Return MIVANEX_PDF_GUIDE_SPECIFIER
            End If
        End Get
        Set(ByVal Value As String)
            mszDefaultPDFGuide = Value
        End Set
    End Property

    Public Property ConfigDefn As MivanexConfig
        Get
            Return mtSysConfig
        End Get
        Set(value As MivanexConfig)
            mtSysConfig = value
            ' The part lists on offer follow the new configuration's types, so that the defaults
            ' and the lists shown are taken from them and not from the configuration replaced.
            LvlsAllPartNosSetupCols(True)
        End Set
    End Property

    Public Property ConfigTypeLayout As MIVANEX_CONFIG_TYPE_LAYOUT
        Get
            Return mtSysConfig.nConfigTypeLayout
        End Get
        Set(ByVal Value As MIVANEX_CONFIG_TYPE_LAYOUT)
            mtSysConfig.nConfigTypeLayout = Value
            ' Only branch 0's splitters change. Each dual layout places the 50/50 cube at exactly
            ' one of level 2 or level 3 and clears the other, single clears both, and any other
            ' value leaves both as they were.
            Select Case Value
                Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                    mtSysConfig.tBranch(0).szBeamSplitLvl2CT = OPTM_ACCESSORY_50_50_CUBE
                    mtSysConfig.tBranch(0).szBeamSplitLvl3ZM = ""
                Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                    mtSysConfig.tBranch(0).szBeamSplitLvl2CT = ""
                    mtSysConfig.tBranch(0).szBeamSplitLvl3ZM = OPTM_ACCESSORY_50_50_CUBE

                Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE
                    mtSysConfig.tBranch(0).szBeamSplitLvl2CT = ""
                    mtSysConfig.tBranch(0).szBeamSplitLvl3ZM = ""
            End Select
        End Set
    End Property

    Public Property ConfigTypeAnalysis As MIVANEX_CONFIG_TYPE_ANALYSIS
        Get
            Return mtSysConfig.nConfigTypeAnalysis
        End Get
        Set(ByVal Value As MIVANEX_CONFIG_TYPE_ANALYSIS)
            mtSysConfig.nConfigTypeAnalysis = Value
            ' The level-3 accessory list on offer depends on the analysis type, so it is rebuilt
            ' straight after the value is stored.
            AccessoriesRefreshListLvl3ZMz()
        End Set
    End Property

    Public Property ConfigTypeLighting As MIVANEX_CONFIG_TYPE_LIGHTING
        Get
            Return mtSysConfig.nConfigTypeLighting
        End Get
        Set(ByVal Value As MIVANEX_CONFIG_TYPE_LIGHTING)
            mtSysConfig.nConfigTypeLighting = Value
        End Set
    End Property

    Public Property ConfigTypeZoom(ByVal nBranch As Int32) As MIVANEX_CONFIG_TYPE_ZOOM
        Get
            ' The branch index goes through BranchLvl3 before use, whereas CameraTubeClamp indexes
            ' tBranch with nBranch directly.
            Return mtSysConfig.tBranch(BranchLvl3(nBranch)).nConfigTypeZoom
        End Get
        Set(ByVal Value As MIVANEX_CONFIG_TYPE_ZOOM)
            mtSysConfig.tBranch(BranchLvl3(nBranch)).nConfigTypeZoom = Value
        End Set
    End Property

    Public Property CameraTubeClamp(ByVal nBranch As Int32) As Boolean
        Get
            Return mtSysConfig.tBranch(nBranch).bCameraTubeClamp
        End Get
        Set(ByVal Value As Boolean)
            mtSysConfig.tBranch(nBranch).bCameraTubeClamp = Value
        End Set

    End Property

    Public Property MirrorCubeBr2LRCorrection As Boolean
        Get
            Return mtSysConfig.bMirrorCubeBr2LRCorrect
        End Get
        Set(ByVal Value As Boolean)
            mtSysConfig.bMirrorCubeBr2LRCorrect = Value
        End Set

    End Property

    Public Property MirrorCubeLvl5Tip As Boolean
        Get
            ' The stored flag is reported only when the lower lens type is standard objectives and
            ' branch 0's level-5 part passes HasLowerLensWDForMirrorCube. Otherwise the getter
            ' returns False without changing the stored value.
            If CurrLowerLensType() = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesStandard Then
                Dim szPartPrimeZ As String = LvlPartNosZ(0, MIVANEX_LEVEL.LVL5_LOWER_LENS)
                If HasLowerLensWDForMirrorCube(szPartPrimeZ) = True Then
                    Return mtSysConfig.bMirrorCubeBrLVL5Tip
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' Stored regardless of the lens, so an earlier choice can reappear when a suitable
            ' lower lens is selected again.
            mtSysConfig.bMirrorCubeBrLVL5Tip = Value
        End Set

    End Property

    Public Function MirrorCubeLvl4AccIsSuitable() As Boolean

        ' Suitable only when the current lower lens type is microscope objectives.
        If CurrLowerLensType() = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function MirrorCubeLvl4InPlace() As Boolean

        ' Only branch 0's level-4 accessory list is searched.
        Dim tListLvl4 As List(Of MivanexAccessory) = AccessoryList(0, MIVANEX_ACCESS_LIST.LVL4LW)
        Return AccessoryListContains(tListLvl4, OPTM_ACCESSORY_MIRROR_CUBE_CUST_VALVITO)

    End Function

#Region "Lighting"

    Public Property SysLightFormat(ByVal nLight As MIVANEX_SYS_LIGHT) As MIVANEX_SYS_LIGHT_SOURCE_FORMAT
        Get
            Return mtSysConfig.nSysLightFormat(nLight)
        End Get
        Set(ByVal Value As MIVANEX_SYS_LIGHT_SOURCE_FORMAT)
            mtSysConfig.nSysLightFormat(nLight) = Value
        End Set
    End Property

    Public Property SysLightCoaxLEDPrism90 As Boolean
        Get
            Return mtSysConfig.bSysLightCoaxLEDPrism90
        End Get
        Set(ByVal Value As Boolean)
            mtSysConfig.bSysLightCoaxLEDPrism90 = Value
        End Set
    End Property

    Public Property SysLightCoaxFiberPolariser As Boolean
        Get
            Return mtSysConfig.bSysLightCoaxFiberPolariser
        End Get
        Set(ByVal Value As Boolean)
            mtSysConfig.bSysLightCoaxFiberPolariser = Value
        End Set
    End Property

    Public Property SysLightFiberSourcez(ByVal nLight As MIVANEX_SYS_LIGHT) As MIVANEX_SYS_FIBRE_SOURCE
        Get
            Return mtSysConfig.nSysLightFibreSource(nLight)
        End Get
        Set(ByVal Value As MIVANEX_SYS_FIBRE_SOURCE)
            mtSysConfig.nSysLightFibreSource(nLight) = Value
        End Set
    End Property

    Public Property SysLightUserSuppliedKit(ByVal nLight As MIVANEX_SYS_LIGHT) As Boolean
        Get
            Return mtSysConfig.bSysLightUserSuppliedKit(nLight)
        End Get
        Set(ByVal Value As Boolean)
            mtSysConfig.bSysLightUserSuppliedKit(nLight) = Value
        End Set
    End Property

    Public Property SysLightCoax532Scheme As SystemMivanexConfigIllum532.MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532
        Get
            Return mtSysConfig.nSysLightCoax532Scheme
        End Get
        Set(ByVal Value As SystemMivanexConfigIllum532.MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532)
            mtSysConfig.nSysLightCoax532Scheme = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the whole [scheme, item] array reference, whereas
    ''' SysLightCoax532ItemChoice reads or writes a single cell.
    ''' </summary>
    Public Property SysLightCoax532ItemChoicesAll As Int32(,) ' sized [ nScheme, nItem ]
        Get
            Return mtSysConfig.nSysLightCoax532ItemChoices
        End Get
        Set(ByVal Value As Int32(,)) ' sized [ nScheme, nItem ]
            mtSysConfig.nSysLightCoax532ItemChoices = Value
        End Set
    End Property

    Public Property SysLightCoax532ItemChoice(ByVal nScheme As Int32, ByVal nItem As Int32) As Int32
        Get
            ' Indices outside the array's bounds throw.
            Return mtSysConfig.nSysLightCoax532ItemChoices(nScheme, nItem)
        End Get
        Set(ByVal nItemChoice As Int32)
            mtSysConfig.nSysLightCoax532ItemChoices(nScheme, nItem) = nItemChoice
        End Set
    End Property

    Public Function SysLightSubset(ByVal nLight As MIVANEX_SYS_LIGHT) As MIVANEX_SYS_LIGHT_SUBSET
        ' given a light, the subset type (coax 532, halogen, LED etc ) is determined.
        ' Note that the lower lens affects this.

        Dim bRetainConfig As Boolean

        ' With no lighting configured, every light maps to NONE before its format or the lens is
        ' consulted.
        If ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.NONE Then
            Return MIVANEX_SYS_LIGHT_SUBSET.NONE
        ElseIf nLight = MIVANEX_SYS_LIGHT.COAXIAL Then

            Select Case ConfigTypeLighting

                Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX,
                     MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                    ' For the coaxial light, a halogen fibre format gives COAX_FIBER and any other
                    ' format gives COAX_LED.
                    If SysLightFormat(nLight) = MIVANEX_SYS_LIGHT_SOURCE_FORMAT.HALOGEN_FIBER Then
                        Return MIVANEX_SYS_LIGHT_SUBSET.COAX_FIBER
                    Else
                        Return MIVANEX_SYS_LIGHT_SUBSET.COAX_LED
                    End If

            End Select

        Else

            Select Case ConfigTypeLighting
                Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT,
                     MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
                    ' bRetainConfig is the negation of CurrLowerLensSupportsObjRingLight. When the
                    ' lens does not support an objective ring light, the light's own format picks
                    ' fibre or LED. When it does, the subset is always RINGLIGHT_FIBER_OBJ,
                    ' whatever the format.
                    bRetainConfig = CurrLowerLensSupportsObjRingLight() Xor True
                    If bRetainConfig = True Then
                        If SysLightFormat(nLight) = MIVANEX_SYS_LIGHT_SOURCE_FORMAT.HALOGEN_FIBER Then
                            Return MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER
                        Else
                            Return MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_LED
                        End If
                    Else
                        Return MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER_OBJ
                    End If
            End Select

        End If

        ' Reached when the light does not match the lighting type, for example the coaxial light
        ' when only RINGLIGHT is configured, or the ring light under COAX.
        Return MIVANEX_SYS_LIGHT_SUBSET.NONE

    End Function

    Public Sub SysLightPartsStandardRefresh(ByVal nLight As MIVANEX_SYS_LIGHT)

        ' Clears and refills the stored list in place, so a reference obtained earlier from
        ' SysLightPartsStandardGet sees the new contents.
        Dim tListParts As List(Of String) = mtSysConfig.tListSysLightPartsStandard(nLight)
        tListParts.Clear()

        Select Case SysLightSubset(nLight)

            Case MIVANEX_SYS_LIGHT_SUBSET.NONE
            Case MIVANEX_SYS_LIGHT_SUBSET.COAX_LED, _
                 MIVANEX_SYS_LIGHT_SUBSET.COAX_FIBER
                ' Both coax subsets delegate to the 532 scheme extractor, which is handed the same
                ' stored list to fill.
                SystemMivanexConfigIllum532.SysLightPartsCoax532Extract(mtSysConfig.nSysLightCoax532Scheme, mtSysConfig.nSysLightCoax532ItemChoices, mtSysConfig.tListSysLightPartsStandard(nLight))
            Case MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER
                tListParts.Add(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_ADAPTER)
                tListParts.Add(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER)
            Case MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_LED
                tListParts.Add(MIVANEX_LIGHT_OBLIQ_RING_LED_ADAPTER)
                tListParts.Add(MIVANEX_LIGHT_OBLIQ_RING_LED)
            Case MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER_OBJ
                tListParts.Add(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_OBJ)
        End Select

        ' Clearing the local reference does not affect the stored list.
        tListParts = Nothing

    End Sub

    Public Function SysLightPartsStandardGet(ByVal nLight As MIVANEX_SYS_LIGHT) As List(Of String)
        ' Returns the stored list itself, not a copy, so a caller that changes it changes the
        ' configuration.
        Return mtSysConfig.tListSysLightPartsStandard(nLight)
    End Function

    Public Function SysLightPartsAllGet(ByVal nLight As MIVANEX_SYS_LIGHT) As List(Of String)

        ' Works on a copy so that the extras inserted below never reach the stored standard list.
        Dim tPartsList As New List(Of String)

        tPartsList.AddRange(SysLightPartsStandardGet(nLight))

        Select Case SysLightSubset(nLight)
            ' The NONE and COAX_FIBER subsets leave at this point with only the standard parts.
            Case MIVANEX_SYS_LIGHT_SUBSET.NONE, _
                 MIVANEX_SYS_LIGHT_SUBSET.COAX_FIBER
                Return tPartsList
        End Select
        Select Case SysLightSubset(nLight)
            Case MIVANEX_SYS_LIGHT_SUBSET.COAX_LED
                ' The 90-degree LED prism goes at the front of the list, ahead of the standard
                ' parts.
                If SysLightCoaxLEDPrism90 = True Then
                    tPartsList.Insert(0, MIVANEX_LIGHT_COAX_LED_90deg)
                End If
            Case MIVANEX_SYS_LIGHT_SUBSET.COAX_FIBER
                If SysLightCoaxFiberPolariser = True Then
                    tPartsList.Insert(0, MIVANEX_LIGHT_COAX_HALO_POLARISER)
                End If
        End Select
        Select Case SysLightSubset(nLight)
            Case MIVANEX_SYS_LIGHT_SUBSET.COAX_FIBER, _
                MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER, _
                MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER_OBJ
                ' Fibre subsets gain a halogen source at the end: HALOV220 gives the 220V source
                ' and any other value gives the 110V source.
                Select Case SysLightFiberSourcez(nLight)
                    Case MIVANEX_SYS_FIBRE_SOURCE.HALOV220
                        tPartsList.Add(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V)
                    Case Else
                        tPartsList.Add(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V)
                End Select
        End Select

        Return tPartsList

    End Function

#End Region

#Region "Miscellaneous"

    Public Function SysMiscPartsAllGet() As List(Of String)

        Dim tPartsList As New List(Of String)
        ' The list is empty unless the system has miscellaneous items and the X95 stand flag is
        ' set.
        If HasSysGotMisc() Then
            If SysMiscX95Stand = True Then
                tPartsList.Insert(0, MIVANEX_STAND_X95)
            End If
        End If
        Return tPartsList

    End Function

#End Region

#Region "Control"

    Public Property TunableLensFocusModule As Boolean
        Get
            Return mtSysConfig.bTunableLensFocusModule
        End Get
        Set(value As Boolean)
            mtSysConfig.bTunableLensFocusModule = value
        End Set
    End Property


    Public Property SysCtrlUnit As MIVANEX_SYS_CTRL_UNIT
        Get
            Return mtSysConfig.nSysCtrlUnit
        End Get
        Set(value As MIVANEX_SYS_CTRL_UNIT)
            mtSysConfig.nSysCtrlUnit = value
        End Set
    End Property

    Public Property SysCtrlPowerCoord As MIVANEX_SYS_CTRL_CORD
        Get
            Return mtSysConfig.nSysCtrlPowerCoord
        End Get
        Set(value As MIVANEX_SYS_CTRL_CORD)
            mtSysConfig.nSysCtrlPowerCoord = value
        End Set
    End Property


    Public Property SysMiscX95Stand As Boolean
        Get
            Return mtSysConfig.bSysMisc95Stand
        End Get
        Set(value As Boolean)
            mtSysConfig.bSysMisc95Stand = value
        End Set
    End Property

    Public Sub SysCtrlPartsAllGet(ByRef tListParts As List(Of String), ByRef tListPartsAdapter As List(Of String), ByRef bHasSysCtrlFocus As Boolean, ByRef nCtrlUnits As Int32)

        ' Results come back through the ByRef arguments. Parts are appended to the caller's lists
        ' without clearing them first.
        nCtrlUnits = SysCtrlUnitsNos()

        ' With no control units, nothing is added and bHasSysCtrlFocus keeps whatever value the
        ' caller passed in.
        If nCtrlUnits > 0 Then
            bHasSysCtrlFocus = HasSysGotCtrlFocus()
            If bHasSysCtrlFocus = True Then
                tListPartsAdapter.Add(MIVANEX_CONTROL_FOCUS_ADAPTER_BOARD)
            End If
            ' A separate zoom unit adds the power supply plus a cord chosen by SysCtrlPowerCoord,
            ' OEM adds its board, and COMBINED_AA adds nothing.
            Select Case SysCtrlUnit
                Case MIVANEX_SYS_CTRL_UNIT.MIVANEX_ZOOM_SEPARATE
                    tListParts.Add(MIVANEX_CONTROL_POWER)
                    tListParts.Add(SysCtrlPowerCoordPart(SysCtrlPowerCoord))
                Case MIVANEX_SYS_CTRL_UNIT.OEM
                    tListParts.Add(MIVANEX_CONTROL_OEM_BOARD)
                Case MIVANEX_SYS_CTRL_UNIT.COMBINED_AA
            End Select
        End If

    End Sub

    Public Function SysCtrlUnitsNos() As Int32

        ' Counts stepper zoom drives plus one if a focus control is present, then maps that total
        ' to a number of control units.
        Dim nSysUnits As Int32 = SysCtrlStepperZoomNos()
        If HasSysGotCtrlFocus() Then
            nSysUnits += 1
        End If

        ' 0 gives 0 units, 1 or 2 give 1 unit, and 3 gives 2 units. For example, two zoom steppers
        ' plus focus make 3, so 2 units. Any other total gives 0.
        Select Case nSysUnits
            Case 0
                Return 0
            Case 1 To 2
                Return 1
            Case 3
                Return 2
            Case Else
                Return 0
        End Select

    End Function

    Private Function SysCtrlPowerCoordPart(ByVal nCoordType As MIVANEX_SYS_CTRL_CORD) As String

        ' USE maps to the USA cord and UK to the UK cord. Every other value, including values
        ' outside the enumeration, gets the EU cord.
        Select Case nCoordType
            Case MIVANEX_SYS_CTRL_CORD.USE
                Return MIVANEX_CONTROL_CORD_USA
            Case MIVANEX_SYS_CTRL_CORD.UK
                Return MIVANEX_CONTROL_CORD_UK
            Case Else
                Return MIVANEX_CONTROL_CORD_EU
        End Select

    End Function

#End Region

End Module
