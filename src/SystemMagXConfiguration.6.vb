' Provides lookup tables and compatibility rules for building a system order from part codes. The
' camera adapter tables map a part code to a back distance in millimetres or to a text listing
' example cameras. The base-unit rules take a base-unit part code and decide which other option
' groups are allowed; some also read module-level selections (Gr1BaseUnit, Gr4MoverActuator,
' Gr4MoverAutofocus, TubeLensCurrID), so those selections must be set before the rules are asked.
' The list helpers convert between a zero-based list position and the part code stored in one of
' the module's 1-based collections.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module SystemMagXConfiguration

    ''' <summary>
    ''' Each case returns a fixed back distance as a Single; the trailing ! marks the literal as
    ''' Single. For example, MAGX_CA_1p7x_M72_od_06 gives 6.4. Any code not listed, including an
    ''' empty string, falls to Case Else and gets 10 rather than an error, so callers cannot tell an
    ''' unknown code from a real 10 mm adapter.
    ''' </summary>
    Public Function Gr5CA_CBD(ByVal szPartCode As String) As Single 'CHANGER BACK DISTANCE [mm]

        Select Case szPartCode
            Case MAGX_CA_1p0x_M42_od11 : Gr5CA_CBD = 11.5!
            Case MAGX_CA_1p0x_M42_od12 : Gr5CA_CBD = 12.0!
            Case MAGX_CA_1p0x_M58_od12 : Gr5CA_CBD = 12.0!
            Case MAGX_CA_1p0x_M90_od12 : Gr5CA_CBD = 12.0!
            Case MAGX_CA_1p0x_CMTyy : Gr5CA_CBD = 46.5!
            Case MAGX_CA_1p0x_FMT : Gr5CA_CBD = 46.5!
            Case MAGX_CA_1p0x_M72_od_0d22 : Gr5CA_CBD = 22.2!
            Case MAGX_CA_1p7x_M42x1p0_od12 : Gr5CA_CBD = 12.0!
            Case MAGX_CA_1p7x_M72_od_06 : Gr5CA_CBD = 6.4!
            Case MAGX_CA_1p7x_M72_od_10 : Gr5CA_CBD = 10.1!
            Case MAGX_CA_1p7x_M72_od_12 : Gr5CA_CBD = 12.0!
            Case MAGX_CA_1p7x_M72_od_19p5 : Gr5CA_CBD = 19.5!
            Case MAGX_CA_1p7x_M72_od_19p6 : Gr5CA_CBD = 19.6!
            Case MAGX_CA_1p7x_M72_od_22 : Gr5CA_CBD = 22.2!
            Case MAGX_CA_1p7x_M90_12 : Gr5CA_CBD = 12.0!
            Case MAGX_CA_1p7x_FMT : Gr5CA_CBD = 46.5!
            Case MAGX_CA_2p3x_M42_od12 : Gr5CA_CBD = 12.0!
            Case MAGX_CA_2p3x_M58_od11 : Gr5CA_CBD = 11.5!
            Case MAGX_CA_2p3x_M58_od12 : Gr5CA_CBD = 12.0!
            Case MAGX_CA_2p3x_M58_od20 : Gr5CA_CBD = 19.9!
            Case MAGX_CA_2p3x_M72_od07 : Gr5CA_CBD = 6.6!
            Case MAGX_CA_2p3x_M72_od09 : Gr5CA_CBD = 9.4!
            Case MAGX_CA_2p3x_M72_od10 : Gr5CA_CBD = 10.1!
            Case MAGX_CA_2p3x_M72_od12 : Gr5CA_CBD = 12.0!
            Case MAGX_CA_2p3x_M72_od19 : Gr5CA_CBD = 19.5!
            Case MAGX_CA_2p3x_M72_od22 : Gr5CA_CBD = 22.2!
            Case MAGX_CA_2p3x_M90_od12 : Gr5CA_CBD = 12.0!
            Case MAGX_CA_2p3x_M95_od09 : Gr5CA_CBD = 9.4!
            Case MAGX_CA_2p3x_M95_od12 : Gr5CA_CBD = 12.0!
            Case MAGX_CA_2p3x_FMT : Gr5CA_CBD = 46.5!
            Case Else : Gr5CA_CBD = 10
        End Select

    End Function

    ''' <summary>
    ''' An empty string comes back both for unknown codes and for the CMTyy and FMT adapters, which
    ''' have no example camera. Callers should treat an empty result as "nothing to show", not as a
    ''' sign that the code is invalid.
    ''' </summary>
    Public Function Gr5CA_PartDescCamExamples(ByVal szPartCode As String) As String

        Select Case szPartCode
            Case MAGX_CA_1p0x_M42_od11 : Gr5CA_PartDescCamExamples = "SVS-Vistek SVS 8050/evo8051CFLGEC"
            Case MAGX_CA_1p0x_M42_od12 : Gr5CA_PartDescCamExamples = "Dalsa Genie NanoXL-M5100"
            Case MAGX_CA_1p0x_M58_od12 : Gr5CA_PartDescCamExamples = "Linea HS 8k"
            Case MAGX_CA_1p0x_M90_od12 : Gr5CA_PartDescCamExamples = "Dalsa Piranha XL XDR 16K"
            Case MAGX_CA_1p0x_CMTyy : Gr5CA_PartDescCamExamples = ""
            Case MAGX_CA_1p0x_FMT : Gr5CA_PartDescCamExamples = ""
            Case MAGX_CA_1p0x_M72_od_0d22 : Gr5CA_PartDescCamExamples = "Phase One - iXM-MV100/150F"
            Case MAGX_CA_1p7x_M42x1p0_od12 : Gr5CA_PartDescCamExamples = "Dalsa Genie NanoXL-M5100"
            Case MAGX_CA_1p7x_M72_od_06 : Gr5CA_PartDescCamExamples = "Dalsa Piranha ES ES-80-0xKx0"
            Case MAGX_CA_1p7x_M72_od_10 : Gr5CA_PartDescCamExamples = "TDI-69128kx-H250-M72-V1.0"
            Case MAGX_CA_1p7x_M72_od_12 : Gr5CA_PartDescCamExamples = "Dalsa XERXES HS-S2-12K80"
            Case MAGX_CA_1p7x_M72_od_19p5 : Gr5CA_PartDescCamExamples = "Vieworks VC-101/151"
            Case MAGX_CA_1p7x_M72_od_19p6 : Gr5CA_PartDescCamExamples = "SVS-Vistek SHR47"
            Case MAGX_CA_1p7x_M72_od_22 : Gr5CA_PartDescCamExamples = "Phase One iXM-MV100/150F"
            Case MAGX_CA_1p7x_M90_12 : Gr5CA_PartDescCamExamples = "Dalsa Linea HS 16k"
            Case MAGX_CA_1p7x_FMT : Gr5CA_PartDescCamExamples = ""
            Case MAGX_CA_2p3x_M42_od12 : Gr5CA_PartDescCamExamples = "Dalsa Genie NanoXL-M5100"
            Case MAGX_CA_2p3x_M58_od11 : Gr5CA_PartDescCamExamples = "SVS-Vistek"
            Case MAGX_CA_2p3x_M58_od12 : Gr5CA_PartDescCamExamples = "Dalsa Linea HS 8K"
            Case MAGX_CA_2p3x_M58_od20 : Gr5CA_PartDescCamExamples = "ISVI IC-29"
            Case MAGX_CA_2p3x_M72_od07 : Gr5CA_PartDescCamExamples = "Dalsa Piranha ES ES-80-0xKx0"
            Case MAGX_CA_2p3x_M72_od09 : Gr5CA_PartDescCamExamples = "e2V AViiVA 12k"
            Case MAGX_CA_2p3x_M72_od10 : Gr5CA_PartDescCamExamples = "TDI-691218KX-H250"
            Case MAGX_CA_2p3x_M72_od12 : Gr5CA_PartDescCamExamples = "Dalsa HS S2 12k00"
            Case MAGX_CA_2p3x_M72_od19 : Gr5CA_PartDescCamExamples = "Vieworks VC-101/151"
            Case MAGX_CA_2p3x_M72_od22 : Gr5CA_PartDescCamExamples = "Phase One iXM-MV100/150F"
            Case MAGX_CA_2p3x_M90_od12 : Gr5CA_PartDescCamExamples = "Dalsa Linea HS 16K"
            Case MAGX_CA_2p3x_M95_od09 : Gr5CA_PartDescCamExamples = "e2V"
            Case MAGX_CA_2p3x_M95_od12 : Gr5CA_PartDescCamExamples = "Dalsa Falcon 86M"
            Case MAGX_CA_2p3x_FMT : Gr5CA_PartDescCamExamples = ""
            Case Else : Gr5CA_PartDescCamExamples = ""
        End Select

    End Function

    ''' <summary>
    ''' Applies the rule to the base unit currently held in Gr1BaseUnit. It returns the same result
    ''' as the overload below when that overload is passed Gr1BaseUnit.
    ''' </summary>
    Private Function RuleBaseUnitNeedsAdapterStd() As Boolean
        RuleBaseUnitNeedsAdapterStd = SystemMagXConfiguration.RuleBaseUnitNeedsAdapterStd(Gr1BaseUnit)
    End Function

    ''' <summary>
    ''' For the standard base-unit family, the standard adapter is needed only when no mover
    ''' actuator is selected. Choosing an actuator in group 4 therefore changes this result from
    ''' True to False. The direct unit and any unrecognised code never need it.
    ''' </summary>
    Private Function RuleBaseUnitNeedsAdapterStd(ByVal szPartCodeBaseUnit As String) As Boolean

        Select Case szPartCodeBaseUnit
            Case "G192-080-000", MAGX_BASE_UNIT_STANDARD_PLUS_EXT, MAGX_BASE_UNIT_STANDARD_FILTER, MAGX_BASE_UNIT_STANDARD_AUTOFOCUS, MAGX_BASE_UNIT_STANDARD_AUTOFOCUS_FILTER_ROT
                RuleBaseUnitNeedsAdapterStd = (Gr4MoverActuator = OrderGr4MoverAct.ORDER_MOVE_ACT_0_NONE)
            Case MAGX_BASE_UNIT_DIRECT
                RuleBaseUnitNeedsAdapterStd = False
            Case Else
                RuleBaseUnitNeedsAdapterStd = False
        End Select

    End Function

    ''' <summary>
    ''' Applies the ATF-kit rule to the base unit currently held in Gr1BaseUnit.
    ''' </summary>
    Private Function RuleBaseUnitNeedsAdapterATFKit() As Boolean
        RuleBaseUnitNeedsAdapterATFKit = SystemMagXConfiguration.RuleBaseUnitNeedsAdapterATFKit(Gr1BaseUnit)
    End Function

    ''' <summary>
    ''' Only the autofocus/filter/rotation base unit returns True. Its comment says the ATF kit is
    ''' packed inside.
    ''' </summary>
    Private Function RuleBaseUnitNeedsAdapterATFKit(ByVal szPartCodeBaseUnit As String) As Boolean

        Select Case szPartCodeBaseUnit
            Case MAGX_BASE_UNIT_STANDARD_AUTOFOCUS_FILTER_ROT   '1 ATF Kit packed inside
                RuleBaseUnitNeedsAdapterATFKit = True
            Case Else
                RuleBaseUnitNeedsAdapterATFKit = False
        End Select

    End Function


    ' -- Groups -- called by system loader and also by interactive UI commands as user changes config
    Public Function RuleBaseUnitAllowFilterPair(ByVal szPartCodeBaseUnit As String) As Boolean

        ' Filter pairs are allowed for the three discontinued turret/no-turret units and for the
        ' filter, autofocus and autofocus/filter/rotation standard units. The plain standard unit,
        ' the plus-ext unit, the direct unit and unknown codes all get False.
        Select Case szPartCodeBaseUnit
            Case MAGX_BASE_UNIT_NO_TURRET_DISCONT, MAGX_BASE_UNIT_TURRET_MAN_DISCONT, MAGX_BASE_UNIT_TURRET_AUTO_DISCONT
                RuleBaseUnitAllowFilterPair = True
            Case MAGX_BASE_UNIT_STANDARD_FILTER, MAGX_BASE_UNIT_STANDARD_AUTOFOCUS
                RuleBaseUnitAllowFilterPair = True
            Case MAGX_BASE_UNIT_STANDARD_AUTOFOCUS_FILTER_ROT
                RuleBaseUnitAllowFilterPair = True
            Case Else
                RuleBaseUnitAllowFilterPair = False
        End Select

    End Function

    Public Function RuleBaseUnitAllowIllumTubeInLightChain(ByVal szPartCodeBaseUnit As String) As Boolean

        ' All five members of the standard family may take an illumination tube in the light
        ' chain. Every other code, including the direct unit, gets False.
        Select Case szPartCodeBaseUnit
            Case "G192-080-000", MAGX_BASE_UNIT_STANDARD_PLUS_EXT
                RuleBaseUnitAllowIllumTubeInLightChain = True
            Case MAGX_BASE_UNIT_STANDARD_FILTER, MAGX_BASE_UNIT_STANDARD_AUTOFOCUS
                RuleBaseUnitAllowIllumTubeInLightChain = True
            Case MAGX_BASE_UNIT_STANDARD_AUTOFOCUS_FILTER_ROT
                RuleBaseUnitAllowIllumTubeInLightChain = True
            Case Else
                RuleBaseUnitAllowIllumTubeInLightChain = False
        End Select

    End Function

    Public Function RuleBaseUnitAllowLightChain(ByVal szPartCodeBaseUnit As String) As Boolean

        ' Works as a deny list, not an allow list: only the direct unit is refused. Any other
        ' string, even an unrecognised one, is allowed a light chain.
        Select Case szPartCodeBaseUnit
            Case MAGX_BASE_UNIT_DIRECT
                RuleBaseUnitAllowLightChain = False
            Case Else
                RuleBaseUnitAllowLightChain = True
        End Select

    End Function

    Public Function RuleBaseUnitAllowGr4MoverAct(ByVal szPartCodeBaseUnit As String) As Boolean

        Select Case szPartCodeBaseUnit
            ' The group 4 mover actuator is offered only for the five standard-family base units.
            Case "G192-080-000", MAGX_BASE_UNIT_STANDARD_PLUS_EXT, MAGX_BASE_UNIT_STANDARD_FILTER, MAGX_BASE_UNIT_STANDARD_AUTOFOCUS, MAGX_BASE_UNIT_STANDARD_AUTOFOCUS_FILTER_ROT
                RuleBaseUnitAllowGr4MoverAct = True
            Case Else
                RuleBaseUnitAllowGr4MoverAct = False
        End Select

    End Function

    Public Function RuleBaseUnitAllowGr4MoverAuto(ByVal szPartCodeBaseUnit As String) As Boolean

        Select Case szPartCodeBaseUnit
            ' The autofocus mover is limited to the two autofocus base units, which are a subset
            ' of the units that allow an actuator.
            Case MAGX_BASE_UNIT_STANDARD_AUTOFOCUS, MAGX_BASE_UNIT_STANDARD_AUTOFOCUS_FILTER_ROT
                RuleBaseUnitAllowGr4MoverAuto = True
            Case Else
                RuleBaseUnitAllowGr4MoverAuto = False
        End Select

    End Function

    ''' <summary>
    ''' Autofocus becomes selectable only when the current base unit supports it and an actuator
    ''' other than ORDER_MOVE_ACT_0_NONE is already chosen. The actuator must therefore be set
    ''' before this check gives True.
    ''' </summary>
    Public Function RuleBaseUnitGr4AutoIsSelectable() As Boolean

        If RuleBaseUnitAllowGr4MoverAuto(Gr1BaseUnit) Then
            RuleBaseUnitGr4AutoIsSelectable = (Gr4MoverActuator <> OrderGr4MoverAct.ORDER_MOVE_ACT_0_NONE)
        Else
            RuleBaseUnitGr4AutoIsSelectable = False
        End If

    End Function

    ''' <summary>
    ''' Counts autofocus as chosen only while it is still selectable. A stale Gr4MoverAutofocus
    ''' value left over after the actuator was cleared, or after the base unit changed, is therefore
    ''' ignored.
    ''' </summary>
    Private Function RuleBaseUnitGr4AutoIsChosen() As Boolean

        If RuleBaseUnitGr4AutoIsSelectable() Then
            RuleBaseUnitGr4AutoIsChosen = (Gr4MoverAutofocus = OrderGr4MoverAuto.ORDER_MOVE_AUTO_1_FOR_ACT)
        Else
            RuleBaseUnitGr4AutoIsChosen = False
        End If

    End Function

    ''' <summary>
    ''' Returns True for every base unit. The part code is not examined.
    ''' </summary>
    Private Function RuleBaseUnitAllowGr6X95Carrier(ByVal szPartCodeBaseUnit As String) As Boolean

        '2019 can always get Carrier to attach
        RuleBaseUnitAllowGr6X95Carrier = True

    End Function

    ''' <summary>
    ''' The DA mount is allowed only on the direct base unit.
    ''' </summary>
    Private Function RuleBaseUnitAllowGr6X95_MountDA(ByVal szPartCodeBaseUnit As String) As Boolean

        Select Case szPartCodeBaseUnit
            Case MAGX_BASE_UNIT_DIRECT
                RuleBaseUnitAllowGr6X95_MountDA = True
            Case Else
                RuleBaseUnitAllowGr6X95_MountDA = False
        End Select

    End Function

    ''' <summary>
    ''' There is no Case Else, so any code outside the direct unit and the standard family leaves
    ''' the result at the Boolean default of False.
    ''' </summary>
    Private Function RuleBaseUnitAllowGr6X95_MountTubeLens(ByVal szPartCodeBaseUnit As String) As Boolean

        Select Case szPartCodeBaseUnit
            Case MAGX_BASE_UNIT_DIRECT
                RuleBaseUnitAllowGr6X95_MountTubeLens = False       'Direct needs Mount Mag1.05x Adapter if Tube Lens Attached
            Case "G192-080-000", MAGX_BASE_UNIT_STANDARD_PLUS_EXT, MAGX_BASE_UNIT_STANDARD_FILTER, MAGX_BASE_UNIT_STANDARD_AUTOFOCUS, MAGX_BASE_UNIT_STANDARD_AUTOFOCUS_FILTER_ROT
                RuleBaseUnitAllowGr6X95_MountTubeLens = True
        End Select

    End Function

    ''' <summary>
    ''' The mount type picks the rule to apply. A DA mount depends only on the base unit. A
    ''' tube-lens mount also needs the current tube lens, read from TubeLensCurrID, to be either the
    ''' 1.0x or the 1.7x tube lens. Any other adapter value, including "no mount", gets False.
    ''' </summary>
    Public Function RuleBaseUnitAllowGr6MountAdapter(ByVal szPartCodeBaseUnit As String, ByVal nMountAdapterType As OrderGr6MountAdapter) As Boolean

        Select Case nMountAdapterType
            Case OrderGr6MountAdapter.ORDER_GR_06_01_DA_MOUNT
                RuleBaseUnitAllowGr6MountAdapter = RuleBaseUnitAllowGr6X95_MountDA(szPartCodeBaseUnit)
            Case OrderGr6MountAdapter.ORDER_GR6_02_TL_MOUNT
                If RuleBaseUnitAllowGr6X95_MountTubeLens(szPartCodeBaseUnit) Then
                    ' The tube lens comes from module state, not from a parameter, so the same
                    ' base unit can give different answers as the selected tube lens changes.
                    Select Case TubeLensCurrID()
                        Case Gr5CATubeLensID.ORDER_CA_15_1p0x_TL          'Improved V4.0.2
                            RuleBaseUnitAllowGr6MountAdapter = True
                        Case Gr5CATubeLensID.ORDER_CA_16_1p7x_TL          'Improved V4.0.2
                            RuleBaseUnitAllowGr6MountAdapter = True
                        Case Else
                            RuleBaseUnitAllowGr6MountAdapter = False
                    End Select

                Else
                    RuleBaseUnitAllowGr6MountAdapter = False
                End If
            Case Else                                                       'NO MOUNT
                RuleBaseUnitAllowGr6MountAdapter = False
        End Select

    End Function

    ''' <summary>
    ''' Both branches return True, so dark field is allowed for every base unit.
    ''' </summary>
    Public Function RuleBaseUnitAllowGr7DarkField(ByVal szPartCodeBaseUnit As String) As Boolean

        Select Case szPartCodeBaseUnit
            Case MAGX_BASE_UNIT_DIRECT
                RuleBaseUnitAllowGr7DarkField = True
            Case Else
                RuleBaseUnitAllowGr7DarkField = True    '2019 can always do Darkfield
        End Select

    End Function

    ''' <summary>
    ''' Reads the lens part numbers for system lSystem once and uses them for two results.
    ''' bAllowDICLensOK reports whether the objective alone allows DIC; the return value also
    ''' requires a standard-family base unit. A caller can tell "wrong base unit" from "wrong
    ''' objective" by comparing the two.
    ''' </summary>
    Public Function RuleBaseUnitAllowGr7DIC(ByVal szPartCodeBaseUnit As String, ByVal lSystem As Long, ByRef bAllowDICLensOK As Boolean) As Boolean

        'Test DIC
        Dim szSysPartNos As String = Systems.GetSysDataLensPartNos(lSystem)

        bAllowDICLensOK = RuleBaseUnitAllowGr7DICObjectiveOK(szSysPartNos)
        ' Because the second argument is a String, this call binds to the private two-string
        ' overload, not back to this method.
        RuleBaseUnitAllowGr7DIC = RuleBaseUnitAllowGr7DIC(szPartCodeBaseUnit, szSysPartNos)

    End Function

    Private Function RuleBaseUnitAllowGr7DICObjectiveOK(ByVal szSysPartNos As String) As Boolean

        ' DIC is accepted only when the objective found among the system's lens part numbers is
        ' the 5x objective.
        Select Case PartCodeLensObjForSystem(szSysPartNos)
            Case MAGX_LENS_OBJ_5X : RuleBaseUnitAllowGr7DICObjectiveOK = True
            Case Else : RuleBaseUnitAllowGr7DICObjectiveOK = False
        End Select

    End Function

    ''' <summary>
    ''' Both conditions must hold: the base unit is in the standard family and the objective check
    ''' passes. The direct unit and unknown codes fail before the objective is looked at.
    ''' </summary>
    Private Function RuleBaseUnitAllowGr7DIC(ByVal szPartCodeBaseUnit As String, ByVal szSysPartNos As String) As Boolean

        Select Case szPartCodeBaseUnit
            Case "G192-080-000", MAGX_BASE_UNIT_STANDARD_PLUS_EXT, MAGX_BASE_UNIT_STANDARD_FILTER, MAGX_BASE_UNIT_STANDARD_AUTOFOCUS, MAGX_BASE_UNIT_STANDARD_AUTOFOCUS_FILTER_ROT
                'OK to do Dic
                Dim bOK As Boolean = RuleBaseUnitAllowGr7DICObjectiveOK(szSysPartNos)
                If bOK Then
                    RuleBaseUnitAllowGr7DIC = True
                Else
                    RuleBaseUnitAllowGr7DIC = False
                End If
            Case Else
                RuleBaseUnitAllowGr7DIC = False
        End Select

    End Function


    ' -- Gr 1 - BASE UNIT: Collection Item of Actuator [list count starts at 0]
    Public Function GetListItemFromPartCodeGr1BaseUnit(ByVal szPartCode As String) As Integer
        ' Returns -1 when the part code is not in mcolGr1BaseUnits.
        GetListItemFromPartCodeGr1BaseUnit = GetListItemFromPartCode(mcolGr1BaseUnits, szPartCode)
    End Function

    Public Function GetPartCodeForListItemGr1BaseUnit(ByVal nItemInList As Integer) As String
        GetPartCodeForListItemGr1BaseUnit = GetPartCodeForListItem(mcolGr1BaseUnits, nItemInList)
    End Function

    ' -- Gr 2 - Fiber, Illuminator, Lamp Source and Attach [list count starts at 0]
    Public Function GetPartCodeForListItemGr2FiberAdapter(ByVal nItemInList As Integer) As String
        GetPartCodeForListItemGr2FiberAdapter = GetPartCodeForListItem(mcolGr2FiberAdapters, nItemInList)
    End Function

    Public Function GetPartCodeForListItemGr2IllumenTube(ByVal nItemInList As Integer) As String
        GetPartCodeForListItemGr2IllumenTube = GetPartCodeForListItem(mcolGr2IllumenTubes, nItemInList)
    End Function

    Public Function GetPartCodeForListItemGr2LightSourceOptions(ByVal nItemInList As Integer) As String
        GetPartCodeForListItemGr2LightSourceOptions = GetPartCodeForListItem(mcolGr2LightSourceOptions, nItemInList)
    End Function


    ' -- Item of Collection
    Public Function GetListItemFromPartCodeGr2FiberAdapter(ByVal szPartCode As String) As Integer
        GetListItemFromPartCodeGr2FiberAdapter = GetListItemFromPartCode(mcolGr2FiberAdapters, szPartCode)
    End Function

    Public Function GetListItemFromPartCodeGr2IllumenTube(ByVal szPartCode As String) As Integer
        GetListItemFromPartCodeGr2IllumenTube = GetListItemFromPartCode(mcolGr2IllumenTubes, szPartCode)
    End Function

    Public Function GetListItemFromPartCodeGr2LightSourceOptions(ByVal szPartCode As String) As Integer
        GetListItemFromPartCodeGr2LightSourceOptions = GetListItemFromPartCode(mcolGr2LightSourceOptions, szPartCode)
    End Function

    ' -- Gr 6 - MOUNT [list count starts at 0]
    Public Function GetListItemFromPartCodeGr6Mount(ByVal szPartCode As String) As Integer
        GetListItemFromPartCodeGr6Mount = GetListItemFromPartCode(mcolGr6MountAdapters, szPartCode)
    End Function

    '     -------------------------------- V4 4 5 - FIX & SYNCHRONIZE - System Adapter Lists --------------------------------
    Private Function GetPartCodeForListItem(ByVal colToChk As Microsoft.VisualBasic.Collection, ByVal nItemInList As Integer) As String
        ' A list position is turned into the collection's 1-based index by adding
        ' CNV_INDEX_LIST_TO_VBCOL. The range check then keeps Item from raising an error when the
        ' position is out of range.
        Dim nItemInVBCollection As Integer = nItemInList + CNV_INDEX_LIST_TO_VBCOL
        ' A position outside the list, such as -1 for no selection, returns an empty part code
        ' instead of raising an error.
        If nItemInVBCollection >= 1 AndAlso nItemInVBCollection <= colToChk.Count() Then
            GetPartCodeForListItem = colToChk.Item(nItemInVBCollection)
        Else
            GetPartCodeForListItem = ""
        End If
    End Function

    ''' <summary>
    ''' A linear scan from the first item that returns the first match, so if a code appears twice,
    ''' the earlier position wins. The match is converted back to a list position by adding
    ''' CNV_INDEX_VBCOL_TO_LIST.
    ''' </summary>
    Private Function GetListItemFromPartCode(ByVal colToChk As Microsoft.VisualBasic.Collection, ByVal szPartCode As String) As Integer
        Dim i As Integer

        For i = 1 To colToChk.Count()
            If szPartCode = colToChk.Item(i) Then
                GetListItemFromPartCode = i + CNV_INDEX_VBCOL_TO_LIST
                Exit Function
            End If
        Next
        ' Reached when nothing matches, and also straight away for an empty collection, because
        ' the loop body never runs.
        GetListItemFromPartCode = -1        'Error Code

    End Function


End Module
