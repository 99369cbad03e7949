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
    End Structure

End Module
