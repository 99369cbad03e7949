Option Strict On
Option Explicit On
Partial Module SystemMivanexConfiguration

	Private Enum TEXT_RECT
		BR
		BL
		TL
		TR
		LHS
		RHS
	End Enum
	Private Enum SYS_TEXT_AMOUNT
		FULL
		DESC_ONLY
		CODE_ONLY
		ALL = FULL
		TITLE = DESC_ONLY
		PART_NO = CODE_ONLY
	End Enum
	''' <summary>
	''' NONE is the first member, so it is zero, which is the value a new variable of this type
	''' holds.
	''' </summary>
	Public Enum MIVANEX_SYS_LIGHT_SUBSET
		NONE
		COAX_LED
		COAX_FIBER
		RINGLIGHT_LED
		RINGLIGHT_FIBER
		RINGLIGHT_FIBER_OBJ
		' Ring subsets under the names the ring tab uses (UpdateCtrlVisSysLightRing).
		RING_ONLY = NONE
		RING_AND_FRONT_ONLY = RINGLIGHT_LED
		RING_AND_FRONT_AND_INTERFACE = RINGLIGHT_LED
		RING_AND_FIBER_ONLY = RINGLIGHT_FIBER
		RING_AND_FIBER_AND_INTERFACE = RINGLIGHT_FIBER
		RING_AND_COAX_CUBE_ONLY = RINGLIGHT_FIBER_OBJ
	End Enum
    ''' <summary>
    ''' Array fields of a new MivanexConfig start as Nothing, so each must be sized with ReDim
    ''' before any element is read or set.
    ''' </summary>
    Public Structure MivanexConfig
        Public nConfigTypeLayout As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT ' MIVANEX_CONFIG_TYPE_LAYOUT
        Public nConfigTypeAnalysis As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ANALYSIS
        Public nConfigTypeLighting As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING
        Public bControlMotorFocus As Boolean
        Public bMirrorCubeBr2LRCorrect As Boolean ' 2010_05_10 BR Stages
        Public bMirrorCubeBrLVL5Tip As Boolean
        Public tBranch() As MivanexConfigBranch
        Public nSysLightFormat() As MIVANEX_SYS_LIGHT_SOURCE_FORMAT
        Public tListSysLightPartsStandard() As List(Of String)
        Public bSysLightFiberIllum220V() As Boolean
        Public nSysLightFibreSource() As Integer
        ' boolean array for the bSysCoaxLightUserSuppliedKit(nConfig)
        Public bSysLightUserSuppliedKit() As Boolean
        Public bSysLightCoaxLEDPrism90 As Boolean
        Public bSysLightCoaxFiberPolariser As Boolean
        Public bSysLightCoax532Defined As Boolean
        Public nSysLightCoax532Scheme As SystemMivanexConfigIllum532.MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532
        ''' <summary>
        ''' This array has two dimensions, so ReDim Preserve can resize only the last one.
        ''' </summary>
        Public nSysLightCoax532ItemChoices(,) As Integer
        Public bTunableLensFocusModule As Boolean
        Public nSysCtrlUnit As SystemMivanexConfiguration.MIVANEX_SYS_CTRL_UNIT
        Public nSysCtrlPowerCoord As SystemMivanexConfiguration.MIVANEX_SYS_CTRL_CORD
        Public bSysMisc95Stand As Boolean
        Public Sub New(ByVal bDef As Boolean)
            Dim nLight As MIVANEX_SYS_LIGHT
            ' Two branches, indexed by MIVANEX_BRANCH_1 and MIVANEX_BRANCH_2, each with its own lists.
            ReDim tBranch(MIVANEX_BRANCH_2)
            tBranch(MIVANEX_BRANCH_1) = New MivanexConfigBranch(True)
            tBranch(MIVANEX_BRANCH_2) = New MivanexConfigBranch(True)
            ' One slot per light, indexed by MIVANEX_SYS_LIGHT.
            ReDim nSysLightFormat(MIVANEX_SYS_LIGHT.RING)
            ReDim tListSysLightPartsStandard(MIVANEX_SYS_LIGHT.RING)
            ReDim bSysLightFiberIllum220V(MIVANEX_SYS_LIGHT.RING)
            ReDim nSysLightFibreSource(MIVANEX_SYS_LIGHT.RING)
            ReDim bSysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.RING)
            For nLight = MIVANEX_SYS_LIGHT.COAXIAL To MIVANEX_SYS_LIGHT.RING
                tListSysLightPartsStandard(nLight) = New List(Of String)
            Next
            ' Schemes 0..2 (MIVANEX_SYS_LIGHT_SOURCE_FORMAT_COAX_532) by items 0..5, the longest
            ' chain (fiber) in SystemMivanexConfigIllum532.vectorSizeForScheme.
            ReDim nSysLightCoax532ItemChoices(2, 5)
        End Sub
    End Structure

End Module
