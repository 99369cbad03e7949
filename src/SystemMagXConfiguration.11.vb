Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing.Printing
Partial Module SystemMagXConfiguration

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
        ' The new entry's array index is the key count before adding, so with 3 part numbers
        ' cached it goes to index 3 and the collection maps this part number to 3.
        lNext = mcolDrgDim.Count
        lCount = lNext + 1
        ReDim Preserve mtDrgDims(lCount)
        With mtDrgDims(lNext)
            .bDefined = SystemConfigDrgs.MX_DrawEleGraphicFindSize(szGraphicsKey, .objCompPic, .lWidth, .lHeight)
        End With
        ' Collection.Add throws if this part number is already a key, so call only for part
        ' numbers not yet cached.
        mcolDrgDim.Add(lNext, szPartNos)
    End Sub

    Private Function MX_DrawGetDrgDim(szPartNos As String) As DrgDims
        If mcolDrgDim.Contains(szPartNos) Then
            Dim Index As Int32
            Index = mcolDrgDim.Item(szPartNos)
            Return mtDrgDims(Index)
        Else
            ' An uncached part number gets a default entry with bDefined False, zero sizes and no
            ' picture.
            Return New DrgDims
        End If
    End Function

#End Region

#Region "Enums specific to MagX"

    Private Enum Gr5CATubeLensID
        enGr5TL_1p0x = 0
        enGr5TL_1p7x
        enGr5TL_2p25x
    End Enum

    Enum MAGX_FILTERS_POL
        FPP0_DD = 0
        FPP1_PP
        FPP2_PD
    End Enum

    Enum OrderGr2LightSourceOptions
        ORDER_LSOP_0_NONE = 0
        ORDER_LSOP_1_FIBER_ONLY
        ORDER_LSOP_2_XCITE
    End Enum

    Enum OrderGr2LightChain
        ORDER_LS_0_SOURCE = 0
        ORDER_LS_1_FIBERGUIDE
        ORDER_LS_2_FIBER_ADAPTER_CHOICE
        ORDER_LS_3_ILLUM_TUBE
    End Enum

    Enum OrderGr4MoverAct
        ORDER_MOVE_ACT_0_NONE = 0
        ORDER_MOVE_ACT_1_PIEZO
        ORDER_MOVE_ACT_2_STEPPER
    End Enum

    Enum OrderGr4MoverAuto
        ORDER_MOVE_AUTO_0_NONE = 0
        ORDER_MOVE_AUTO_1_FOR_ACT
    End Enum

    Enum OrderGr6MountAdapter
        ORDER_MOUNT_a_NONE = 0
        ORDER_MOUNT_b_DA
        ORDER_MOUNT_c_TUBE_LENS
    End Enum

    Enum OrderGr7Misc
        ORDER_MISC_0_PIEZO_discont = 0
        ORDER_MISC_1_DARKFIELD
        ORDER_MISC_2_DIC
        ORDER_MISC_3_X95_CARRIER_discont
        ORDER_MISC_4_X95_MOUNT_DA_discontz
    End Enum

    ''' <summary>
    ''' Values count up from 0 in declaration order, so inserting a member renumbers every later
    ''' one.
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
        FP6_nn
    End Enum
#End Region

End Module
