' Keeps a cache of drawing graphics and their sizes, keyed by part-number string, and declares the
' option enumerations for MagX orders. MX_DrawMakeKeyForDrgDim adds a slot to the module array
' mtDrgDims and fills it using SystemConfigDrgs.MX_DrawEleGraphicFindSize. It then stores that
' slot's index in mcolDrgDim under the part-number string. MX_DrawGetDrgDim turns the string back
' into that slot, so an entry must be made before it can be read. Many enum members are aliases
' that share a value with an earlier member.
Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing.Printing
Partial Module SystemMagXConfiguration

    ''' <summary>
    ''' Size record for one drawing element. A default instance has bDefined False, and that is what
    ''' a lookup of an unknown part-number string returns.
    ''' </summary>
    Private Structure DrgDims
        Dim bDefined As Boolean
        Dim objCompPic As Image
        Dim lWidth As Int32
        Dim lHeight As Int32
        Dim lXOffsetFromCenter As Single
        Dim lDelYScale As Single
        Dim lDelYNoScale As Single
    End Structure

#Region "Drawing Area"
    Private Sub MX_DrawMakeKeyForDrgDim(szPartNos As String)
        Dim szGraphicsKey As String = DrawingKey(szPartNos)
        Dim tDrgDIm As New DrgDims
        Dim lNext As Int32
        Dim lCount As Int32
        Dim objCompPic As Image = Nothing
        ' The next index is the number of keys already stored. For example, with 3 keys lNext is
        ' 3, the array is resized to upper bound 4 keeping the old slots, and slot 3 is filled.
        lNext = mcolDrgDim.Count
        lCount = lNext + 1
        ReDim Preserve mtDrgDims(lCount)
        With mtDrgDims(lNext)
            ' bDefined holds the finder's result for the graphics key built from the part numbers.
            ' The offset and delta fields are not set here.
            .bDefined = SystemConfigDrgs.MX_DrawEleGraphicFindSize(szGraphicsKey, .objCompPic, .lWidth, .lHeight)
        End With
        ' The key is added only after its slot is filled, so MX_DrawGetDrgDim never maps a key to
        ' an unfilled slot.
        mcolDrgDim.Add(lNext, szPartNos)
    End Sub

    Private Function MX_DrawGetDrgDim(szPartNos As String) As DrgDims
        If mcolDrgDim.Contains(szPartNos) Then
            Dim Index As Int32
            Index = mcolDrgDim.Item(szPartNos)
            Return mtDrgDims(Index)
        Else
            ' An unknown key gives an empty record rather than an error, so callers test bDefined.
            Return New DrgDims
        End If
    End Function

#End Region

#Region "Enums specific to MagX"

    Private Enum Gr5CATubeLensID
        enGr5TL_1p0x = 0
        enGr5TL_1p7x
        enGr5TL_2p25x
        ''' <summary>
        ''' The order aliases reuse the tube-lens IDs, so ORDER_CA_LENS_TUBE_1_73x and
        ''' ORDER_CA_16_1p7x_TL both equal 1.
        ''' </summary>
        ORDER_CA_15_1p0x_TL = enGr5TL_1p0x
        ORDER_CA_16_1p7x_TL = enGr5TL_1p7x
        ORDER_CA_LENS_TUBE_1_73x = enGr5TL_1p7x
        ORDER_CA_LENS_TUBE_2_25x = enGr5TL_2p25x
    End Enum

    Enum MAGX_FILTERS_POL
        FPP0_DD = 0
        FPP1_PP
        FPP2_PD
        ' List row 0 is the dummy pair; DD is the single polarizer (polarizer in A, dummy in B).
        FPP1_EMPTY = FPP0_DD
        ''' <summary>
        ''' FPP1_DD equals 2, the same value as FPP2_PD, while FPP1_EMPTY equals 0.
        ''' </summary>
        FPP1_DD = FPP2_PD
    End Enum

    Enum OrderGr2LightSourceOptions
        ORDER_LSOP_0_NONE = 0
        ORDER_LSOP_1_FIBER_ONLY
        ORDER_LSOP_2_XCITE
        ' Other names for the two light sources (PartCodeForOrderGr2LightSource).
        ORDER_LSOP_1_HLD6000 = ORDER_LSOP_1_FIBER_ONLY
        ORDER_LSOP_2_LEDHUB = ORDER_LSOP_2_XCITE
        ORDER_LSOP_2_FIBER_AND_XCITE_120 = ORDER_LSOP_2_XCITE
        ORDER_LIGHT_1_XCITE = ORDER_LSOP_2_XCITE
        ORDER_LIGHT_2_FIBER_GUIDE = ORDER_LSOP_1_FIBER_ONLY
        Gr2OptLightOptLL = ORDER_LSOP_1_FIBER_ONLY
        Gr2OptLightOptLQA = ORDER_LSOP_2_XCITE
        ' Options no longer offered, which end MX_DrawGr2LightChain before the chain is drawn.
        ' The values are plain unused numbers: nothing sets them.
        Gr2OptLightOptRR = 3
        Gr2OptLightOptXX = 4
    End Enum

    Enum OrderGr2LightChain
        ORDER_LS_0_SOURCE = 0
        ORDER_LS_1_FIBERGUIDE
        ORDER_LS_2_FIBER_ADAPTER_CHOICE
        ORDER_LS_3_ILLUM_TUBE
        ORDER_LCH_2_FIBER_ADAPT = ORDER_LS_2_FIBER_ADAPTER_CHOICE
        ORDER_LCH_3_ILLUMEN_TUBE = ORDER_LS_3_ILLUM_TUBE
    End Enum

    Enum OrderGr4MoverAct
        ORDER_MOVE_ACT_0_NONE = 0
        ORDER_MOVE_ACT_1_PIEZO
        ORDER_MOVE_ACT_2_STEPPER
        ' The piezo needs its own controller; the stepper shares it with the autofocus.
        ORDER_MOVE_ACT_1_STANDARD = ORDER_MOVE_ACT_1_PIEZO
        ORDER_MOVE_ACT_2_COMBINED = ORDER_MOVE_ACT_2_STEPPER
        ORDER_MOVE_STEPPER_INTEGR = ORDER_MOVE_ACT_2_STEPPER
    End Enum

    Enum OrderGr4MoverAuto
        ORDER_MOVE_AUTO_0_NONE = 0
        ORDER_MOVE_AUTO_1_FOR_ACT
    End Enum

    Enum OrderGr6MountAdapter
        ORDER_MOUNT_a_NONE = 0
        ORDER_MOUNT_b_DA
        ORDER_MOUNT_c_TUBE_LENS
        ORDER_GR_06_01_DA_MOUNT = ORDER_MOUNT_b_DA
        ORDER_GR6_02_TL_MOUNT = ORDER_MOUNT_c_TUBE_LENS
    End Enum

    Enum OrderGr7Misc
        ORDER_MISC_0_PIEZO_discont = 0
        ORDER_MISC_1_DARKFIELD
        ORDER_MISC_2_DIC
        ORDER_MISC_3_X95_CARRIER_discont
        ORDER_MISC_4_X95_MOUNT_DA_discontz
        ORDER_MISC_0_F86_PIEZO = ORDER_MISC_0_PIEZO_discont
    End Enum

    ''' <summary>
    ''' Column positions 0 to 4 of a result row, in declaration order.
    ''' </summary>
    Enum RES_COLS_MAGX
        enCC0_COMPONENT
        enCC1_PARTCODE
        enCC2_QUANTITY
        enCC3_COST
        enCC4_SOLIDMODEL
    End Enum

    Enum zMAGX_FILTERS_DISCONT
        FP0_Pp = 0
        FP1_Dd
        FP2_Pn
        FP3_np
        FP4_Dn
        FP5_nd
        ''' <summary>
        ''' FP6_nn, value 6, has no alias among the names below.
        ''' </summary>
        FP6_nn
        ' The names Gr3FilterTextDiscont uses, in the same list order.
        zFPP_POLL_D100 = FP0_Pp
        zFpp_D100_D100 = FP1_Dd
        zFP_PL_d100 = FP2_Pn
        zFPP_POLS_D100 = FP3_np
        zFp_d100 = FP4_Dn
        zFp_DS_d100 = FP5_nd
    End Enum
#End Region

End Module
