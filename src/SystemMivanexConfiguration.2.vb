' Persists the Mivanex setup held in this module's shared state in two forms. That state covers
' the layout, analysis, lighting and zoom types, the part numbers for each branch and level, the
' clamp and mirror-cube flags, the accessory lists, and the light, focus-zoom and misc settings.
' FileSaveDataMivanex writes key/value records to a sequential file that the caller has already
' opened, while INIMivanexSave and INIMivanexRead write and read the same keys in the
' "mivanexConfig" INI section. All three handle branch one over a fixed set of levels and
' accessory slots, then handle branch two only for non-single layouts, with a wider range for
' OCT2_DUAL_IN_LVL3ZM. Key names come from the INIKeyMake functions, the INIKeyDecode functions
' split such keys apart, and the INIDataMake and INIDataDecode helpers turn lists and settings
' into strings.
Partial Module SystemMivanexConfiguration
#Region "Mivanex Configuration All Parts --- Private Interface"

#End Region 'Mivanex Configuration All Parts --- Private Interface


#Region "Mivanex Configuration All Parts --- Data structures"

#Region "Mivanex File Save Load"
    ''' <summary>
    ''' Writes one record per setting to the file number nFreeFile, which the caller has opened and
    ''' still owns. VB WriteLine puts each key and value on one line as comma-separated items, so
    ''' the order of the calls below is the record order in the file.
    ''' </summary>
    Public Sub FileSaveDataMivanex(ByVal nFreeFile As Integer)
        ' Enum values are written by WriteLine as their numbers, not their names.
        WriteLine(nFreeFile, "mivanexConfigSysLayout", ConfigTypeLayout)
        WriteLine(nFreeFile, "mivanexConfigSysAnalysis", ConfigTypeAnalysis)
        WriteLine(nFreeFile, "mivanexConfigSysLight", ConfigTypeLighting)
        WriteLine(nFreeFile, "mivanexConfigSysZoomBr1", ConfigTypeZoom(0))
        ' A single layout has no second branch, so its zoom is neither written here nor read back
        ' in INIMivanexRead.
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            WriteLine(nFreeFile, "mivanexConfigSysZoomBr2", ConfigTypeZoom(1))
        End If
        ' The 0 To 0 loop runs once for branch index 0 (branch one). It keeps the same shape as
        ' the branch-two loop further down.
        For nBranch As Integer = 0 To 0
            For nLvl As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER To MIVANEX_LEVEL.LVL5_LOWER_LENS
                ' Branch one stores no part for the camera-tube or lower-lens level. INIMivanexRead
                ' skips the same two levels, so the key sets match.
                If (nLvl <> MIVANEX_LEVEL.LVL2_CAMERA_TUBE) And (nLvl <> MIVANEX_LEVEL.LVL5_LOWER_LENS) Then
                    WriteLine(nFreeFile, INIKeyMakeKeyPart(nBranch, nLvl), LvlPartNosZ(nBranch, nLvl))
                End If
            Next nLvl
            ' The clamp key is a fixed string rather than one built by INIKeyMakeKeyPart. The flag
            ' is stored as an integer string produced by INIBoolToIntStr.
            WriteLine(nFreeFile, "mivanexConfigCTClampBr1", INICode.INIBoolToIntStr((CameraTubeClamp(nBranch))))
        Next nBranch
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            For nBranch As Integer = 1 To 1
                ' Branch two stores levels from the camera adapter up to the camera tube. The
                ' OCT2_DUAL_IN_LVL3ZM layout extends this up to the zoom module, so the written
                ' key set depends on the layout saved just above.
                Dim nLvlLimit As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL2_CAMERA_TUBE
                If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then
                    nLvlLimit = MIVANEX_LEVEL.LVL3_ZOOM_MODULE
                End If
                For nLvl As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER To nLvlLimit
                    WriteLine(nFreeFile, INIKeyMakeKeyPart(nBranch, nLvl), LvlPartNosZ(nBranch, nLvl))
                Next nLvl
                WriteLine(nFreeFile, "mivanexConfigCTClampBr2", INICode.INIBoolToIntStr((CameraTubeClamp(nBranch))))

                ' This record is written inside the branch-two block, so a single layout never
                ' writes the mirror-cube correction.
                WriteLine(nFreeFile, "mivanexConfigMirrorCubeBr2LR", INICode.INIBoolToIntStr((MirrorCubeBr2LRCorrection())))
            Next nBranch
        End If
        ' Branch one always covers the full accessory range from LVL2CT_SPL_ABOVE to
        ' LVL5_BOTTOMLENS. Each slot gets its key from INIKeyMakeAccessories and its encoded list
        ' from INIDataMakeAccessories.
        For nBranch As Integer = 0 To 0
            For nAccessList As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To MIVANEX_ACCESS_LIST.LVL5_BOTTOMLENS
                Dim szInikey As String = INIKeyMakeAccessories(nBranch, nAccessList)
                Dim szAccessoriesCode As String = INIDataMakeAccessories(nBranch, nAccessList)
                WriteLine(nFreeFile, szInikey, szAccessoriesCode)
            Next nAccessList
        Next nBranch
        WriteLine(nFreeFile, "mivanexConfigMirrorCubeLvl5Tip", INICode.INIBoolToIntStr((MirrorCubeLvl5Tip())))

        For nBranch As Integer = 1 To 1
            If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
                ' Branch-two accessory slots stop at LVL2CT_SPL_BELOW, or at LVL3ZM_SPL_BELOW for
                ' OCT2_DUAL_IN_LVL3ZM. This matches the level limit used for branch-two part
                ' numbers.
                Dim nAccessListLimit As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW
                If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then
                    nAccessListLimit = MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW
                End If
                For nAccessList As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To nAccessListLimit
                    Dim szInikey As String = INIKeyMakeAccessories(nBranch, nAccessList)
                    Dim szAccessoriesCode As String = INIDataMakeAccessories(nBranch, nAccessList)
                    WriteLine(nFreeFile, szInikey, szAccessoriesCode)
                Next nAccessList
            End If
        Next nBranch
        ' Only the 532 coaxial record is written. The older "mivanexSysLightCoax" key is read by
        ' INIMivanexRead but is not produced here.
        WriteLine(nFreeFile, "mivanexSysLightCoax532", SystemMivanexConfigIllum532.INIDataMakeSysLight532())
        WriteLine(nFreeFile, "mivanexSysLightRing", INIDataMakeSysLight(MIVANEX_SYS_LIGHT.RING))
        WriteLine(nFreeFile, "mivanexSysControlFocusZoom2", INIDataMakeSysCtrlFocZoom())
        WriteLine(nFreeFile, "mivanexSysMisc", INIDataMakeSysMisc())
        ' Closing record that marks the end of the Mivanex block in the sequential file.
        WriteLine(nFreeFile, "MivanexConfigDataEnd", "-1")
    End Sub


    ''' <summary>
    ''' Loads the setup from the "mivanexConfig" INI section. The layout is read first because it
    ''' decides whether any branch-two keys are read.
    ''' </summary>
    Public Sub INIMivanexRead()
        Dim nBranch As Integer, szOKey As String
        Dim szDummy As String

        'Mivanex system config options
        Const szHead As String = "mivanexConfig"

        szOKey = "mivanexConfigSysLayout"
        ' A missing key returns "0", so CType yields the layout enum member whose value is 0.
        ' Every later test for the single layout depends on this value.
        ConfigTypeLayout = CType(INICode.ReadFromINIString(szHead, szOKey, CType(0, String)), MIVANEX_CONFIG_TYPE_LAYOUT)


        szOKey = "mivanexConfigSysAnalysis"
        ConfigTypeAnalysis = CType(INICode.ReadFromINIString(szHead, szOKey, CType(0, String)), MIVANEX_CONFIG_TYPE_ANALYSIS)

        szOKey = "mivanexConfigSysLight"
        ConfigTypeLighting = CType(INICode.ReadFromINIString(szHead, szOKey, CType(0, String)), MIVANEX_CONFIG_TYPE_LIGHTING)

        'Mivanex config system zoom levels

        ConfigTypeZoom(0) = CType(INICode.ReadFromINIString(szHead, "mivanexConfigSysZoomBr1", CType(0, String)), MIVANEX_CONFIG_TYPE_ZOOM)
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            ' In a single layout ConfigTypeZoom(1) is not assigned, so it keeps whatever value it
            ' held before this call.
            ConfigTypeZoom(1) = CType(INICode.ReadFromINIString(szHead, "mivanexConfigSysZoomBr2", CType(0, String)), MIVANEX_CONFIG_TYPE_ZOOM)
        End If

        Dim szIniStr As String, nLvl As MIVANEX_LEVEL
        For nBranch = 0 To 0
            ' Cleared before each branch so that a value from an earlier pass cannot leak into
            ' this one.
            szIniStr = ""
            For nLvl = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER To MIVANEX_LEVEL.LVL5_LOWER_LENS
                If Not ((nLvl = MIVANEX_LEVEL.LVL2_CAMERA_TUBE) Or (nLvl = MIVANEX_LEVEL.LVL5_LOWER_LENS)) Then
                    szOKey = INIKeyMakeKeyPart(nBranch, nLvl)
                    szIniStr = INICode.ReadFromINIString(szHead, szOKey, "")
                    ' The raw string goes through FileRead_UpVersionChk before use. An empty
                    ' result leaves the level's current part number unchanged.
                    szIniStr = FileRead_UpVersionChk(szIniStr)
                    If szIniStr <> "" Then

                        LvlPartNosSet(nBranch, nLvl, szIniStr)
                        ' For the lower module, the part string is also passed to
                        ' ControlMotorLvl4FocusSetByPart, so the focus control follows the loaded
                        ' part.
                        If nLvl = MIVANEX_LEVEL.LVL4_LOWER_MODULE Then
                            ControlMotorLvl4FocusSetByPart(szIniStr)
                        End If
                    End If
                End If

            Next nLvl
            szOKey = "mivanexConfigCTClampBr1"
            ' The clamp flag is read back as the integer string that INIBoolToIntStr wrote and is
            ' assigned with implicit conversion. A missing key gives "0".
            szDummy = INICode.ReadFromINIString(szHead, szOKey, CType(0, String))
            CameraTubeClamp(nBranch) = szDummy
        Next nBranch
        ' For a single layout this block reads nothing for branch two, so the part numbers and
        ' clamp for branch two keep their previous values.
        For nBranch = 1 To 1
            If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
                Dim nLvlLimit As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL2_CAMERA_TUBE
                If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then
                    nLvlLimit = MIVANEX_LEVEL.LVL3_ZOOM_MODULE
                End If
                For nLvl = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER To nLvlLimit
                    szOKey = INIKeyMakeKeyPart(nBranch, nLvl)
                    szIniStr = INICode.ReadFromINIString(szHead, szOKey, "")
                    szIniStr = FileRead_UpVersionChk(szIniStr)
                    ' Branch-two part numbers are kept only when IsTrueMivanexPart accepts them.
                    ' Branch one applies no such check.
                    If (szIniStr <> "") And IsTrueMivanexPart(szIniStr) Then
                        LvlPartNosSet(nBranch, nLvl, szIniStr)
                    End If
                Next nLvl
                szOKey = "mivanexConfigCTClampBr2"
                szDummy = INICode.ReadFromINIString(szHead, szOKey, CType(0, String))
                CameraTubeClamp(nBranch) = szDummy
                szOKey = "mivanexConfigMirrorCubeBr2LR"
                ' This flag defaults to "-1" rather than "0" like the other flags, so a missing
                ' key gives it a different starting value.
                szDummy = INICode.ReadFromINIString(szHead, szOKey, CType(-1, String))
                MirrorCubeBr2LRCorrection = szDummy
            End If
        Next nBranch

        For nBranch = 0 To 0
            For nAccessList As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To MIVANEX_ACCESS_LIST.LVL5_BOTTOMLENS
                Dim szAccessCode As String
                Dim szInikey As String = INIKeyMakeAccessories(nBranch, nAccessList)
                szAccessCode = INICode.ReadFromINIString(szHead, szInikey, CType("", String))
                ' Each slot starts as a new empty list. A slot whose key is missing or empty is
                ' therefore cleared rather than keeping an older list.
                Dim accesslistAccessory As New List(Of MivanexAccessory)
                If szAccessCode <> "" Then
                    accesslistAccessory = INIDataDecodeAccessories(szAccessCode, nBranch, nAccessList)
                End If
                AccessoryList(nBranch, nAccessList) = accesslistAccessory
            Next nAccessList
        Next nBranch
        szOKey = "mivanexConfigMirrorCubeLvl5Tip"
        szDummy = INICode.ReadFromINIString(szHead, szOKey, CType(0, String))
        MirrorCubeLvl5Tip = szDummy
        ' Only the branch-two accessory range depends on the layout. In a single layout every slot
        ' is reset to an empty list instead of being read.
        For nBranch = 1 To 1
            If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then

                Dim nLvlLimit As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW
                If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then
                    nLvlLimit = MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW
                End If


                ' The upper bound matches the one used when saving, so every key written for this
                ' layout is read back.
                For nAccessList As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To nLvlLimit
                    Dim szInikey As String = INIKeyMakeAccessories(nBranch, nAccessList)
                    Dim szAccessCode As String = INICode.ReadFromINIString(szHead, szInikey, CType("", String))
                    Dim accesslistAccessory As New List(Of MivanexAccessory)
                    If szAccessCode <> "" Then
                        accesslistAccessory = INIDataDecodeAccessories(szAccessCode, nBranch, nAccessList)
                    End If
                    AccessoryList(nBranch, nAccessList) = accesslistAccessory
                Next nAccessList
            Else
                ' Clears the full accessory range for branch two so that lists from an earlier
                ' dual layout do not remain after a single layout is loaded.
                For nAccessList As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To MIVANEX_ACCESS_LIST.LVL5_BOTTOMLENS
                    AccessoryList(nBranch, nAccessList) = New List(Of MivanexAccessory)
                Next nAccessList

            End If
        Next nBranch

        ' The older coaxial key is decoded both as the coaxial light and by the PRE532 decoder.
        ' The 532 key is read after it, so when both keys are present the 532 decode runs last.
        szOKey = "mivanexSysLightCoax"
        Dim szSysLightCoax As String = INICode.ReadFromINIString(szHead, szOKey, CType("", String))
        If szSysLightCoax <> "" Then
            INIDataDecodeSysLight(szSysLightCoax, MIVANEX_SYS_LIGHT.COAXIAL)
            SystemMivanexConfigIllum532.INIDataDecodeSysLightPRE532(szSysLightCoax)
        End If

        szOKey = "mivanexSysLightCoax532"
        Dim szSysLightCoax532 As String = INICode.ReadFromINIString(szHead, szOKey, CType("", String))
        If szSysLightCoax532 <> "" Then
            SystemMivanexConfigIllum532.INIDataDecodeSysLight532(szSysLightCoax532)
        End If

        szOKey = "mivanexSysLightRing"
        Dim szSysLightRing As String = INICode.ReadFromINIString(szHead, szOKey, CType("", String))
        ' An empty or missing value skips the decode and leaves the ring light settings unchanged.
        ' The same applies to the next two keys.
        If szSysLightRing <> "" Then INIDataDecodeSysLight(szSysLightRing, MIVANEX_SYS_LIGHT.RING)


        szOKey = "mivanexSysControlFocusZoom2"
        Dim szSysCtrlFocusZoom2 As String = INICode.ReadFromINIString(szHead, szOKey, CType("", String))
        If szSysCtrlFocusZoom2 <> "" Then INIDataDecodeSysCtrlFocZoom(szSysCtrlFocusZoom2)

        szOKey = "mivanexSysMisc"
        Dim szSysMisc As String = INICode.ReadFromINIString(szHead, szOKey, CType("", String))
        If szSysMisc <> "" Then INIDataDecodeSysMisc(szSysMisc)

        ' These three display options are stored only in the INI file. FileSaveDataMivanex does not
        ' write them.
        Dim nDrgShowInSpread As DrgShowCompsInSpread = CType(INICode.ReadFromINIString(szHead, "MivanexDrgShowInSpread", CType(0, String)), SystemMivanexConfiguration.DrgShowCompsInSpread)
        ' The numeric enum value saved by INIMivanexSave is converted back with CType and passed
        ' to the setter.
        CompDrgShowInSpreadSet(nDrgShowInSpread)

        ' The stored integer string is passed straight to the setter. A missing key gives "0".
        InDiagCompDrgsShowSet(INICode.ReadFromINIString(szHead, "MivanexDrgShowInDiag", CType(0, String)))

        InDiagInfoBoxShowSet(INICode.ReadFromINIString(szHead, "MivanexInfoBoxShowInDiag", CType(0, String)))
    End Sub

    ''' <summary>
    ''' Writes the setup to the "mivanexConfig" INI section. It uses the same keys and the same
    ''' layout-dependent branch-two and accessory ranges as INIMivanexRead.
    ''' </summary>
    Public Sub INIMivanexSave()

        'Mivanex config system 
        Const szHead As String = "mivanexConfig"


        ' CType on an enum writes its numeric value, which INIMivanexRead converts back with
        ' CType.
        INICode.WriteToINIString(szHead, "mivanexConfigSysLayout", CType(ConfigTypeLayout, String))
        INICode.WriteToINIString(szHead, "mivanexConfigSysAnalysis", CType(ConfigTypeAnalysis, String))
        INICode.WriteToINIString(szHead, "mivanexConfigSysLight", CType(ConfigTypeLighting, String))

        INICode.WriteToINIString(szHead, "mivanexConfigSysZoomBr1", CType(ConfigTypeZoom(0), String))
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            INICode.WriteToINIString(szHead, "mivanexConfigSysZoomBr2", CType(ConfigTypeZoom(1), String))
        End If

        Dim szIniStr As String

        ' The skipped levels match INIMivanexRead, so the saved and loaded branch-one key sets are
        ' the same.
        For nBranch As Integer = 0 To 0
            For nLvl As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER To MIVANEX_LEVEL.LVL5_LOWER_LENS
                If (nLvl <> MIVANEX_LEVEL.LVL2_CAMERA_TUBE) And (nLvl <> MIVANEX_LEVEL.LVL5_LOWER_LENS) Then
                    szIniStr = INIKeyMakeKeyPart(nBranch, nLvl)
                    INICode.WriteToINIString(szHead, szIniStr, LvlPartNosZ(nBranch, nLvl))
                End If
            Next nLvl
            szIniStr = "mivanexConfigCTClampBr1"
            INICode.WriteToINIString(szHead, szIniStr, INICode.INIBoolToIntStr((CameraTubeClamp(nBranch))))
        Next nBranch
        ' The branch-two block is skipped for a single layout, so stale branch-two keys in the INI
        ' file are not overwritten. INIMivanexRead ignores those keys for that layout.
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            For nBranch As Integer = 1 To 1
                Dim nLvlLimit As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL2_CAMERA_TUBE
                If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then
                    nLvlLimit = MIVANEX_LEVEL.LVL3_ZOOM_MODULE
                End If
                For nLvl As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER To nLvlLimit
                    szIniStr = INIKeyMakeKeyPart(nBranch, nLvl)
                    INICode.WriteToINIString(szHead, szIniStr, LvlPartNosZ(nBranch, nLvl))
                Next nLvl
                szIniStr = "mivanexConfigCTClampBr2"
                INICode.WriteToINIString(szHead, szIniStr, INICode.INIBoolToIntStr((CameraTubeClamp(nBranch))))

                szIniStr = "mivanexConfigMirrorCubeBr2LR"
                INICode.WriteToINIString(szHead, szIniStr, INICode.INIBoolToIntStr((MirrorCubeBr2LRCorrection())))

            Next nBranch
        End If


        For nBranch As Integer = 0 To 0
            For nAccessList As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To MIVANEX_ACCESS_LIST.LVL5_BOTTOMLENS
                Dim szInikey As String = INIKeyMakeAccessories(nBranch, nAccessList)
                Dim szAccessoriesCode As String = INIDataMakeAccessories(nBranch, nAccessList)
                INICode.WriteToINIString(szHead, szInikey, szAccessoriesCode)
            Next nAccessList
        Next nBranch
        ' Written between the branch-one and branch-two accessory slots, in the same position as
        ' in FileSaveDataMivanex.
        INICode.WriteToINIString(szHead, "mivanexConfigMirrorCubeLvl5Tip", INICode.INIBoolToIntStr((MirrorCubeLvl5Tip())))

        For nBranch As Integer = 1 To 1
            If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
                Dim nAccessListLimit As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW
                If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then
                    nAccessListLimit = MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW
                End If
                For nAccessList As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To nAccessListLimit
                    Dim szInikey As String = INIKeyMakeAccessories(nBranch, nAccessList)
                    Dim szAccessoriesCode As String = INIDataMakeAccessories(nBranch, nAccessList)
                    INICode.WriteToINIString(szHead, szInikey, szAccessoriesCode)
                Next nAccessList
            End If
        Next nBranch

        ' As in FileSaveDataMivanex, only the 532 coaxial key is written here. Any old
        ' "mivanexSysLightCoax" entry stays in the file and is still decoded on load.
        INICode.WriteToINIString(szHead, "mivanexSysLightCoax532", SystemMivanexConfigIllum532.INIDataMakeSysLight532())
        INICode.WriteToINIString(szHead, "mivanexSysLightRing", INIDataMakeSysLight(MIVANEX_SYS_LIGHT.RING))
        INICode.WriteToINIString(szHead, "mivanexSysControlFocusZoom2", INIDataMakeSysCtrlFocZoom())
        INICode.WriteToINIString(szHead, "mivanexSysMisc", INIDataMakeSysMisc())

        ' The enum is stored as its numeric value, which is read back with CType in INIMivanexRead.
        Dim szWhat As String = CType(CompDrgShowInSpreadGet(), String)
        INICode.WriteToINIString(szHead, "MivanexDrgShowInSpread", szWhat)

        ' Boolean display options are stored as integer strings through INIBoolToIntStr.
        INICode.WriteToINIString(szHead, "MivanexDrgShowInDiag", INICode.INIBoolToIntStr(InDiagCompDrgsShowGet()))
        INICode.WriteToINIString(szHead, "MivanexInfoBoxShowInDiag", INICode.INIBoolToIntStr(InDiagInfoBoxShowGet()))

    End Sub

    ''' <summary>
    ''' Builds a part key from the branch and the level's numeric value. For example, branch 0 and a
    ''' level of value 3 give "mivanexConfigKeyPart_BRONE_3".
    ''' </summary>
    Private Function INIKeyMakeKeyPart(ByVal nBranch As Integer, _
                                   ByVal nLevel As MIVANEX_LEVEL) As String
        Dim szKey As String
        If nBranch = 0 Then
            ' Branch 0 uses the INI_BRANCH_ONE marker. Any other branch value gets the literal
            ' "_BRTWO_" marker.
            szKey = "mivanexConfigKeyPart" & INI_BRANCH_ONE & CType(nLevel, String)
        Else
            szKey = "mivanexConfigKeyPart_BRTWO_" & CType(nLevel, String)
        End If
        Return szKey
    End Function

    ''' <summary>
    ''' Splits a part key back into branch and level. A key containing INI_BRANCH_ONE gives branch 0
    ''' and any other key gives branch 1. The level comes from the last character of the trimmed
    ''' key, so "mivanexConfigKeyPart_BRTWO_3" gives branch 1 and level 3.
    ''' </summary>
    Private Function INIKeyDecodeKeyPart(ByVal szKey As String, _
                                   ByRef nBranch As Integer, _
                                   ByRef nLevel As MIVANEX_LEVEL) As Boolean
        Dim bGoodKey As Boolean
        ' Any key not starting with "mivanexConfigKeyPart" is rejected, and the ByRef outputs are
        ' left unassigned.
        If Left(szKey, Len("mivanexConfigKeyPart")) = "mivanexConfigKeyPart" Then
            bGoodKey = True
            If InStr(szKey, INI_BRANCH_ONE) > 0 Then
                nBranch = 0
            Else
                nBranch = 1
            End If
            ' Only one trailing character is read, so this works for single-digit level values. A
            ' non-digit last character makes CType throw.
            nLevel = CType(Right(szKey.Trim, 1), MIVANEX_LEVEL)
        Else
            bGoodKey = False
        End If

        Return bGoodKey
    End Function


    ''' <summary>
    ''' Called with MIVANEX_ACCESS_LIST values, so the key ends in the accessory slot's number, e.g.
    ''' "mivanexConfigAccess_BRTWO_" followed by that number.
    ''' </summary>
    Private Function INIKeyMakeAccessories(ByVal nBranch As Integer, _
                                   ByVal nLevel As MIVANEX_LEVEL) As String
        ' The accessory slot value arrives through a MIVANEX_LEVEL parameter and is written as its
        ' number. Any non-zero branch produces the branch-two key.
        Dim szKey As String
        If nBranch = 0 Then
            szKey = "mivanexConfigAccess" & INI_BRANCH_ONE & CType(nLevel, String)
        Else
            szKey = "mivanexConfigAccess_BRTWO_" & CType(nLevel, String)
        End If
        Return szKey
    End Function

    ''' <summary>
    ''' Splits an accessory key the same way INIKeyDecodeKeyPart splits a part key, but checks the
    ''' "mivanexConfigAccess" prefix. The slot is taken from the last character, and a rejected key
    ''' leaves both ByRef outputs unassigned.
    ''' </summary>
    Private Function INIKeyDecodeAccessories(ByVal szKey As String, _
                                   ByRef nBranch As Integer, _
                                   ByRef nLevelAccess As MIVANEX_ACCESS_LIST) As Boolean
        Dim bGoodKey As Boolean
        If Left(szKey, Len("mivanexConfigAccess")) = "mivanexConfigAccess" Then
            bGoodKey = True
            If InStr(szKey, INI_BRANCH_ONE) > 0 Then
                nBranch = 0
            Else
                nBranch = 1
            End If
            nLevelAccess = CType(Right(szKey.Trim, 1), MIVANEX_ACCESS_LIST)
        Else
            bGoodKey = False
        End If

        Return bGoodKey
    End Function
#End Region 'Mivanex File Save Load

#End Region 'Mivanex Configuration All Parts --- Data structures


End Module
