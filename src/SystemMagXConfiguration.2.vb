' Turns the configuration's current choices into part codes, drawing keys and display text. The
' PartCodeForOrder* functions map numeric order positions to part-code constants. Several of them
' also read state set elsewhere in the module (Gr4MoverActuator, Gr1BaseUnit, Gr7ItemsUsed, the
' current tube lens), so their results depend on what was selected earlier. DrawingKey maps a part
' code to the key of its drawing. The properties wrap module-level fields: most string setters
' ignore empty input, and the two Gr3 filter views share one backing field.
Option Explicit On
Imports System.Collections.ObjectModel
Imports VB = Microsoft.VisualBasic
Partial Module SystemMagXConfiguration

    ''' <summary>
    ''' Builds a key from a group prefix plus the part code with every "-" replaced by "_". For
    ''' example, "G192-045-000" falls in the Gr2 list and yields "magX_Gr2_G192_045_000". An empty
    ''' result means the part has no drawing; this applies to MAGX_LIGHT_SOURCE_NONE and to any
    ''' unlisted code. A Nothing argument throws at the Replace call before any case is tested.
    ''' </summary>
    Private Function DrawingKey(szPartCode As String) As String
        'NOTE: All drawings keys are "magX_" & szPartCode with all "-" -> "_"
        '      so often szPartName entered here must be instantiated in current language file

        Dim szKey As String
        ' The converted key is computed once, up front, so every branch that appends it uses the
        ' underscore form. The Select Case itself still matches on the raw code with its hyphens.
        szKey = szPartCode.Replace("-", "_")

        ' Select Case takes the first matching case in order, so a code listed in two groups gets
        ' the key of the earlier group.
        Select Case szPartCode
            Case MAGX_DEFAULT_PIC
                Return "magX_DefaultPic"
            Case MAGX_LENS_OBJ_8X,
                 MAGX_LENS_OBJ_5X, MAGX_LENS_OBJ_2X,
                 MAGX_LENS_TUBE_1X, MAGX_LENS_TUBE_1_7X, MAGX_LENS_TUBE_2_25X
                Return "magX_Gr0_" & szKey
            Case MAGX_CA_CUSTOM
                Return "magX_CA_Custom"
            Case MAGX_BASE_UNIT_NO_TURRET_DISCONT,
                 MAGX_BASE_UNIT_TURRET_MAN_DISCONT, MAGX_BASE_UNIT_TURRET_AUTO_DISCONT,
                 MAGX_BASE_UNIT_DIRECT, "G192-080-000",
                 MAGX_BASE_UNIT_STANDARD_PLUS_EXT,
                 MAGX_BASE_UNIT_STANDARD_FILTER, MAGX_BASE_UNIT_STANDARD_AUTOFOCUS,
                 MAGX_BASE_UNIT_STANDARD_AUTOFOCUS_FILTER_ROT,
                 MAGX_BASE_UNIT_OBJ_ADPT
                Return "magX_Gr1_" & szKey
            Case MAGX_LIGHT_SOURCE_DISCONT,
                 MAGX_LIGHT_FIBER_GUIDE, MAGX_LIGHT_ILLUM_TUBE_ADAPTER,
                 "G192-045-000", MAGX_LIGHT_FIBER_ADAPTER_9MM, "G192-035-000",
                 MAGX_LIGHT_SOURCE_XCITE
                Return "magX_Gr2_" & szKey
            Case MAGX_LIGHT_SOURCE_NONE
                Return ""
            Case MAGX_FILTER_POLARIZ_SHORT_DISCONT, MAGX_FILTER_DUMMY_SHORT_DISCONT,
                 MAGX_FILTER_POLARIZ_LONG_DISCONT, MAGX_FILTER_DUMMY_LONG_DISCONT
                Return "magX_Gr3_" & szKey
            Case MAGX_FILTER_EMPTY_DISCONT   'empty slide
                Return "magX_Gr3_empty"
            Case MAGX_FILTER_POLARIZ,
                 MAGX_FILTER_DUMMY
                Return "magX_Gr3_" & szKey
            Case MAGX_MOVER_PIEZO, MAGX_MOVER_PIEZO_AUTOFOCUS,
                 MAGX_MOVER_STEPPER, MAGX_MOVER_STEPPER_CTRL_ONLY, MAGX_MOVER_STEPPER_AUTOFOCUS,
                 MAGX_BASE_UNIT_ROT_ATF_KIT
                Return "magX_Gr4_" & szKey
            Case MAGX_MOVER_PIEZO_CTRLz
                Return "magX_Gr1_empty" 'empty area
            Case MAGX_CA_1p0x_M42_od11, MAGX_CA_1p0x_M42_od12,
                 MAGX_CA_1p0x_M58_od12, MAGX_CA_1p0x_M90_od12,
                 MAGX_CA_1p0x_CMTyy,
                 MAGX_CA_1p0x_FMT,  'empty area
                 MAGX_CA_1p0x_M72_od_0d22
                ' Converter adapters do not build their key inline. They pass a
                ' magnification-specific prefix and the converted key to DrawingKeyCA, which forms
                ' the final key.
                Return DrawingKeyCA("magX_CA_1p0x_", szKey)
            Case MAGX_CA_1p7x_M42x1p0_od12, MAGX_CA_1p7x_M72_od_06, MAGX_CA_1p7x_M72_od_10, MAGX_CA_1p7x_M72_od_12, MAGX_CA_1p7x_M72_od_19p5, MAGX_CA_1p7x_M72_od_19p6, MAGX_CA_1p7x_M72_od_22,
                 MAGX_CA_1p7x_M90_12, MAGX_CA_1p7x_FMT  'empty area
                Return DrawingKeyCA("magX_CA_1p7x_", szKey)
            Case MAGX_CA_2p3x_M42_od12, MAGX_CA_2p3x_M58_od11, MAGX_CA_2p3x_M58_od12, MAGX_CA_2p3x_M58_od20,
                 MAGX_CA_2p3x_M72_od07, MAGX_CA_2p3x_M72_od09, MAGX_CA_2p3x_M72_od10, MAGX_CA_2p3x_M72_od12, MAGX_CA_2p3x_M72_od19, MAGX_CA_2p3x_M72_od22,
                 MAGX_CA_2p3x_M90_od12, MAGX_CA_2p3x_M95_od09, MAGX_CA_2p3x_M95_od12,
                 MAGX_CA_2p3x_FMT  'empty area
                Return DrawingKeyCA("magX_CA_2p2x_", szKey)
            Case MAGX_MOUNT_X95_CARRIER, MAGX_MOUNT_X95_DA,
                 MAGX_MOUNT_X95_TUBELENS_2_25x, MAGX_MOUNT_X95_TUBELENS_1_73x
                Return "magX_Gr6_" & szKey
            Case ""   'empty Gr0 position
                Return "magX_Gr1_empty" 'Gr1 has drawing for empty areas which serve here too
            Case MAGX_OBJACC_DARKFIELD,
                 MAGX_OBJACC_DIC_NO_PIEZO, MAGX_OBJACC_DIC_FOR_PIEZO
                Return "magX_Gr7_" & szKey
            Case Else
                Return ""
        End Select

    End Function
    ''' <summary>
    ''' Maps light-chain positions 0 to 3 to part-code constants. Any other position returns "",
    ''' which callers must treat as "no part".
    ''' </summary>
    Private Function PartCodeForOrderGr2LightChain(nOrder As Integer) As String
        Select Case nOrder
            Case 0
                Return MAGX_LIGHT_SOURCE_DISCONT
            Case 1
                Return MAGX_LIGHT_FIBER_GUIDE
            Case 2
                Return MAGX_LIGHT_CHOOSE_FIBER_ADAPTER
            Case 3
                Return MAGX_LIGHT_CHOOSE_ILLUMEN_TUBE
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Only the two listed options produce a light part. Every other value of the enumeration falls
    ''' to MAGX_LIGHT_SOURCE_NONE, which DrawingKey in turn maps to an empty key.
    ''' </summary>
    Private Function PartCodeForOrderGr2LightSource(nOrder As OrderGr2LightSourceOptions) As String
        Select Case nOrder
            Case OrderGr2LightSourceOptions.ORDER_LSOP_2_FIBER_AND_XCITE_120
                Return MAGX_LIGHT_SOURCE_XCITE
            Case OrderGr2LightSourceOptions.ORDER_LSOP_1_FIBER_ONLY
                Return MAGX_LIGHT_FIBER_GUIDE
            Case Else
                Return MAGX_LIGHT_SOURCE_NONE
        End Select
    End Function
    ''' <summary>
    ''' The literals 1 and 2 stand for the enumeration members named in the trailing comments. If
    ''' those members' values change, these cases must change with them. Position 0 and any other
    ''' value give "".
    ''' </summary>
    Public Function PartCodeForOrderGr4MoverAct(nOrder As Integer) As String
        Select Case nOrder
            Case 1 'OrderGr4MoverAct.ORDER_MOVE_ACT_1_PIEZO
                Return MAGX_MOVER_PIEZO
            Case 2 'OrderGr4MoverAct.ORDER_MOVE_STEPPER_INTEGR
                Return MAGX_MOVER_STEPPER
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Takes no argument and reads the stored actuator choice, so Gr4MoverActuator must be set
    ''' first. For a stepper, the controller-only code is returned when the base unit does not allow
    ''' automatic movement, or when it does but no autofocus is chosen. When autofocus is chosen it
    ''' returns "", so no separate controller code is listed. Any actuator other than piezo or
    ''' stepper also gives "".
    ''' </summary>
    Public Function PartCodeForOrderGr4MoverCtrl() As String
        Select Case Gr4MoverActuator
            Case OrderGr4MoverAct.ORDER_MOVE_ACT_1_PIEZO
                Return MAGX_MOVER_PIEZO_CTRLz
            Case OrderGr4MoverAct.ORDER_MOVE_STEPPER_INTEGR
                If RuleBaseUnitAllowGr4MoverAuto(Gr1BaseUnit) = False Then
                    'STAGE CONTROLLER w/o CTRLmove only allowed for AUTO STAGE
                    'IN ANY OTHER CASE 4NOTE: Gr4-1 automatically implant Gr4-2 stepper control
                    Return MAGX_MOVER_STEPPER_CTRL_ONLY
                Else
                    If Gr4MoverAutofocus = OrderGr4MoverAuto.ORDER_MOVE_AUTO_0_NONE Then
                        Return MAGX_MOVER_STEPPER_CTRL_ONLY
                    Else
                        Return ""
                    End If
                End If
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' The autofocus code depends on the stored actuator. Piezo gives the piezo autofocus code, and
    ''' every other actuator value, including none, gives the stepper autofocus code. Any nOrder
    ''' other than 1 returns "" whatever the actuator.
    ''' </summary>
    Public Function PartCodeForOrderGr4MoverAuto(nOrder As Integer) As String
        Select Case nOrder
            Case 1 'OrderGr4MoverAuto.ORDER_MOVE_AUTO_1_INTEGR
                If Gr4MoverActuator = OrderGr4MoverAct.ORDER_MOVE_ACT_1_PIEZO Then
                    Return MAGX_MOVER_PIEZO_AUTOFOCUS
                Else
                    Return MAGX_MOVER_STEPPER_AUTOFOCUS
                End If
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Option 2 further depends on the currently selected tube lens. Only the 1.73x and 2.25x
    ''' lenses have a mount part, and any other lens yields "", as does any option other than 1 or
    ''' 2.
    ''' </summary>
    Public Function PartCodeForOrderGr6Mount(nMountAdapterType As Integer) As String
        Select Case nMountAdapterType
            Case 1  'ORDER_MOUNT_ADAPT_1_DA
                Return MAGX_MOUNT_X95_DA
            Case 2  '  ORDER_MOUNT_ADAPT_2_UTUBE
                Select Case TubeLensCurrID()
                    Case Gr5CATubeLensID.ORDER_CA_LENS_TUBE_1_73x
                        Return MAGX_MOUNT_X95_TUBELENS_1_73x
                    Case Gr5CATubeLensID.ORDER_CA_LENS_TUBE_2_25x
                        Return MAGX_MOUNT_X95_TUBELENS_2_25x
                    Case Else
                        Return ""
                End Select
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Position 2 depends on whether position 0 is currently used. Toggling item 0 therefore
    ''' changes the part code reported for item 2 without any change to item 2 itself.
    ''' </summary>
    Public Function PartCodeForOrderGr7Misc(nOrder As Integer) As String
        Select Case nOrder
            Case 0
                Return MAGX_MOVER_PIEZO    'Gr4 ownership preserved here
            Case 1
                Return MAGX_OBJACC_DARKFIELD
            Case 2
                If Gr7ItemsUsed(OrderGr7Misc.ORDER_MISC_0_F86_PIEZO) Then
                    Return MAGX_OBJACC_DIC_FOR_PIEZO
                Else
                    Return MAGX_OBJACC_DIC_NO_PIEZO
                End If
            Case 3
                Return MAGX_MOUNT_X95_CARRIER
            Case 4
                Return MAGX_MOUNT_X95_DA
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' These four checks test membership in module-level collections. A code counts as valid only
    ''' if it was added to the matching collection beforehand.
    ''' </summary>
    Private Function IsThisCodeForGr1BaseUnitOK(szPartNos As String) As Boolean
        Return IsItemInCollection(szPartNos, mcolGr1BaseUnits)
    End Function
    Private Function IsThisCodeForGr2FiberAdapterOK(szPartNos As String) As Boolean
        Return IsItemInCollection(szPartNos, mcolGr2FiberAdapters)
    End Function
    Private Function IsThisCodeForGr2IllumenTubeOK(szPartNos As String) As Boolean
        Return IsItemInCollection(szPartNos, mcolGr2IllumenTubes)
    End Function
    Private Function IsThisCodeForGr2LightSourceOptionsOK(szPartNos As String) As Boolean
        Return IsItemInCollection(szPartNos, mcolGr2LightSourceOptions)
    End Function
    ''' <summary>
    ''' Scans the Collection from index 1, since it is one-based, and stops at the first equal item.
    ''' An empty collection returns False without entering the loop.
    ''' </summary>
    Private Function IsItemInCollection(szItem As String, col As Collection) As Boolean
        Dim nx As Integer
        For nx = 1 To col.Count
            If col.Item(nx) = szItem Then
                Return True
            End If
        Next nx
        Return False
    End Function

    Private Sub cases()
    End Sub
    ''' <summary>
    ''' Gives the display magnification of the six objective and tube-lens codes. Any other code,
    ''' including converter adapters, returns "".
    ''' </summary>
    Public Function MX_MagForOpticsPart(szPartCode As String) As String
        Select Case szPartCode
            Case MAGX_LENS_OBJ_8X
                Return "8x"
            Case MAGX_LENS_OBJ_5X
                Return "5x"
            Case MAGX_LENS_OBJ_2X
                Return "2x"
            Case MAGX_LENS_TUBE_1X
                Return "1x"
            Case MAGX_LENS_TUBE_1_7X
                Return "1.73x"
            Case MAGX_LENS_TUBE_2_25X
                Return "2.25x"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' An empty string is ignored, so the previous base unit stays selected. This setter cannot
    ''' clear the selection.
    ''' </summary>
    Public Property Gr1BaseUnit() As String
        Get
            Return mszGr1BaseUnit
        End Get
        Set(ByVal szItem As String)
            If szItem <> "" Then
                mszGr1BaseUnit = szItem
            End If
        End Set
    End Property
    Public Property Gr2Used() As Boolean
        Get
            Return True 'always used
        End Get
        Set(ByVal bNeed As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' Compulsory chain items always read as True, and writes to them are silently dropped. For
    ''' other items nItem indexes mbGr2LightChainItems directly, so it must lie within that array's
    ''' bounds. Example: setting ORDER_LCH_3_ILLUMEN_TUBE to False has no effect, and reading it
    ''' still gives True.
    ''' </summary>
    Public Property Gr2ItemsUsed(nItem As Integer) As Boolean
        Get
            If Gr2ItemCompulsary(CType(nItem, [SystemMagXConfiguration].OrderGr2LightChain)) Then
                Return True
            Else
                Return mbGr2LightChainItems(nItem)
            End If
        End Get
        Set(value As Boolean)
            If Not Gr2ItemCompulsary(CType(nItem, [SystemMagXConfiguration].OrderGr2LightChain)) Then
                mbGr2LightChainItems(nItem) = value
            End If
        End Set
    End Property
    Public Property Gr2LightSourceOption() As OrderGr2LightSourceOptions
        Get
            Return mnGr2LightSourceOption
        End Get
        Set(ByVal nValue As OrderGr2LightSourceOptions)
            mnGr2LightSourceOption = nValue
        End Set
    End Property
    ''' <summary>
    ''' The fiber adapter and the illumination tube are compulsory. Every other chain position is
    ''' optional and reads from its stored flag.
    ''' </summary>
    Public Function Gr2ItemCompulsary(nItem As OrderGr2LightChain) As Boolean
        Select Case nItem
            Case OrderGr2LightChain.ORDER_LCH_2_FIBER_ADAPT,
                 OrderGr2LightChain.ORDER_LCH_3_ILLUMEN_TUBE
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' With the fiber-only option the getter reports a fixed adapter code, whatever was stored. The
    ''' stored value is kept and reappears if the option changes. As with the other string setters,
    ''' an empty string is ignored.
    ''' </summary>
    Public Property Gr2FiberAdapter() As String
        Get
            If Gr2LightSourceOption = OrderGr2LightSourceOptions.ORDER_LSOP_1_FIBER_ONLY Then
                Return "G192-045-000"
            Else
                Return mszGr2FiberAdapter
            End If
        End Get
        Set(ByVal szItem As String)
            If szItem <> "" Then
                mszGr2FiberAdapter = szItem
            End If
        End Set
    End Property
    Public Property Gr2IllumenTube() As String
        Get
            Return mszGr2IllumenTube
        End Get
        Set(ByVal szItem As String)
            If szItem <> "" Then
                mszGr2IllumenTube = szItem
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shares mnGr3FilterPair with Gr3FilterPair. Each accessor casts the same underlying number to
    ''' its own enumeration, so a write through one view is read through the other as the member
    ''' with that number.
    ''' </summary>
    Public Property Gr3FilterPairDiscont() As zMAGX_FILTERS_DISCONT
        Get
            Return CType(mnGr3FilterPair, zMAGX_FILTERS_DISCONT)
        End Get
        Set(nValue As zMAGX_FILTERS_DISCONT)
            mnGr3FilterPair = CType(nValue, MAGX_FILTERS_POL)
        End Set
    End Property
    ''' <summary>
    ''' Returns the long-slide part for selections that include a long slide. Selections without a
    ''' long slide fall to the empty-slide code, which DrawingKey draws as "magX_Gr3_empty".
    ''' </summary>
    Public Function zGr3FilterLong() As String
        Select Case Gr3FilterPairDiscont
            Case zMAGX_FILTERS_DISCONT.zFPP_POLL_D100,
                zMAGX_FILTERS_DISCONT.zFP_PL_d100
                Return MAGX_FILTER_POLARIZ_LONG_DISCONT
            Case zMAGX_FILTERS_DISCONT.zFpp_D100_D100,
                 zMAGX_FILTERS_DISCONT.zFp_d100
                Return MAGX_FILTER_DUMMY_LONG_DISCONT
            Case Else
                Return MAGX_FILTER_EMPTY_DISCONT
        End Select
    End Function
    ''' <summary>
    ''' The short-slide counterpart of zGr3FilterLong. The two pair selections return a part from
    ''' both functions, while single-slide selections return a part from only one and the empty code
    ''' from the other.
    ''' </summary>
    Public Function Gr3FilterShort() As String
        Select Case Gr3FilterPairDiscont
            Case zMAGX_FILTERS_DISCONT.zFPP_POLL_D100,
                 zMAGX_FILTERS_DISCONT.zFPP_POLS_D100
                Return MAGX_FILTER_POLARIZ_SHORT_DISCONT
            Case zMAGX_FILTERS_DISCONT.zFpp_D100_D100,
                 zMAGX_FILTERS_DISCONT.zFp_DS_d100
                Return MAGX_FILTER_DUMMY_SHORT_DISCONT
            Case Else
                Return MAGX_FILTER_EMPTY_DISCONT
        End Select
    End Function
    ''' <summary>
    ''' Display text for each discontinued selection. A stored number matching none of these members
    ''' yields "".
    ''' </summary>
    Public Function Gr3FilterTextDiscont() As String
        Select Case Gr3FilterPairDiscont
            Case zMAGX_FILTERS_DISCONT.zFPP_POLL_D100      '= 0 -- "Polarizing filter pair"
                Return "Polarizing filter slides [pair]"
            Case zMAGX_FILTERS_DISCONT.zFpp_D100_D100      '= 1 -- "Dummy filter pair"
                Return "Dummy filter slides [pair]"
            Case zMAGX_FILTERS_DISCONT.zFP_PL_d100         '= 2 '-- "Polarizing filter slide long"
                Return "Polarizing filter slide long"
            Case zMAGX_FILTERS_DISCONT.zFPP_POLS_D100      '= 3 -- "Polarizing filter slide short"
                Return "Polarizing filter slide short"
            Case zMAGX_FILTERS_DISCONT.zFp_d100            '= 4 '-- "Dummy filter slide long"
                Return "Dummy filter slide long"
            Case zMAGX_FILTERS_DISCONT.zFp_DS_d100         '= 5 '-- "Dummy filter slide short"
                Return "Dummy filter slide short"
            Case Else
                Return ""
        End Select
    End Function
    Public Property Gr3FilterPair() As MAGX_FILTERS_POL
        Get
            Return mnGr3FilterPair
        End Get
        Set(ByVal nValue As MAGX_FILTERS_POL)
            mnGr3FilterPair = nValue
        End Set
    End Property
    ''' <summary>
    ''' Slot A holds a polarizing filter for both FPP1_PP and FPP1_DD. Every other value, including
    ''' FPP1_EMPTY, gives the dummy filter.
    ''' </summary>
    Public Function Gr3FilterA() As String
        Select Case Gr3FilterPair
            Case MAGX_FILTERS_POL.FPP1_PP, MAGX_FILTERS_POL.FPP1_DD
                Return MAGX_FILTER_POLARIZ
            Case Else 'FPP1_EMPTY, FUDI, BUGI
                Return MAGX_FILTER_DUMMY
        End Select
    End Function
    ''' <summary>
    ''' Slot B is polarizing only for FPP1_PP. So FPP1_DD pairs a polarizing A with a dummy B, which
    ''' matches the "Single polarizing filter" text below.
    ''' </summary>
    Public Function Gr3FilterB() As String
        Select Case Gr3FilterPair
            Case MAGX_FILTERS_POL.FPP1_PP
                Return MAGX_FILTER_POLARIZ
            Case Else
                Return MAGX_FILTER_DUMMY
        End Select
    End Function
    Public Function Gr3FilterText() As String
        Return Gr3FilterText(Gr3FilterPair)
    End Function
    ''' <summary>
    ''' FPP1_EMPTY reads as a dummy pair and FPP1_PP as a polarizing pair. Every remaining value is
    ''' described as a single polarizing filter.
    ''' </summary>
    Private Function Gr3FilterText(nFilterPair As MAGX_FILTERS_POL) As String
        Select Case nFilterPair
            Case MAGX_FILTERS_POL.FPP1_EMPTY
                Return "Dummy filter pair"
            Case MAGX_FILTERS_POL.FPP1_PP
                Return "Pair of polarizing filters"
            Case Else '    FPP1_DD, FUDI,BUGI
                Return "Single polarizing filter"
        End Select
    End Function
    ''' <summary>
    ''' PartCodeForOrderGr4MoverCtrl and PartCodeForOrderGr4MoverAuto both read this value, so it
    ''' must be set before either is called.
    ''' </summary>
    Public Property Gr4MoverActuator() As OrderGr4MoverAct
        Get
            Return mnGr4MoverAct
        End Get
        Set(ByVal nValue As OrderGr4MoverAct)
            mnGr4MoverAct = nValue
        End Set
    End Property
End Module
