' Holds the shared constants, enumerations and lookup tables for configuring a lens, camera
' adapter, focuser and sensor, and fills the WinForms lists and combo boxes that pick them,
' marking the row that matches the value stored in Requirements. Most lookups branch on lens
' family, focus type and camera adapter, and the part-number, length and distance functions come
' in matching pairs so that a chosen part and its dimension come from the same case. Extension
' tube counts, lengths and part numbers are spread over three routines that must agree on entries
' 1 to N. The preset arrays stay empty until SetupCofCPresetValues, SetupMagScaleValues and
' SetupDoFFn run, the display-order maps build themselves on first lookup, and mbUseFocusUnit
' gates two focus types. Several fill routines write a default back to Requirements when the
' stored value is not in their list.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module ValteLixConsts

    Public Const PI As Double = 3.141592654#        ' Pi

    ''' <summary>
    ''' Multiplying a millimetre value by CNV_MM_to_UM gives micrometres, as CofCValueFormated does:
    ''' 0.005 mm becomes 5 um. CNV_UM_to_MM is the reciprocal, 0.001, so the two constants always
    ''' convert in opposite directions.
    ''' </summary>
    Public Const CNV_MM_to_UM As Double = 1000
    Public Const CNV_UM_to_MM As Double = 1 / CNV_MM_to_UM

    ''' <summary>
    ''' Character code 13 is the carriage return, the code an Enter key press reports.
    ''' </summary>
    Public Const KEY_CODE_ENTER As Integer = 13

    ''' <summary>
    ''' Equals the last CyneTiaCameraAdapt value, enCA_M48TFLII.
    ''' </summary>
    Public Const MAX_CAMERA_ADAPTER As Integer = 9

    'Standard lens locations from sensor face (flange distance)
    Public Const C_MOUNT_CBD As Double = 17.5 'mm
    Public Const F_MOUNT_CBD As Double = 46.5 'mm
    Public Const S_MOUNT_CBD As Double = 6.8 'mm

    'CircleOfConfusion
    Public Const COFC_CUSTOM_ITEM As Short = 0
    ''' <summary>
    ''' Late-bound array of circle-of-confusion presets in millimetres, unset until
    ''' SetupCofCPresetValues runs; FillComboSpecCOfC, CofCPresetValues and CofCPresetValue all
    ''' index it, so that setup must come first. COFC_CUSTOM_ITEM is combo row 0, the "Custom" row
    ''' that FillComboSpecCOfC adds ahead of the presets.
    ''' </summary>
    Private mvCofC

    'Magnifications
    Private mvMagScale

    'Depth of Field
    Public Const DOF_FN_DEFAULT As Short = 0
    ''' <summary>
    ''' Depth-of-field f-number list set by SetupDoFFn; element 0 holds DOF_FN_DEFAULT, which the
    ''' combo shows as the lens-default row rather than as a number.
    ''' </summary>
    Private mvDOFFn

    ''' <summary>
    ''' Added to both the minimum and the maximum focuser distance for two listed lens part numbers,
    ''' so it shifts the focus range by 3.5 without changing its travel.
    ''' </summary>
    Private Const M32_adaptor_width As Single = 3.5
    ''' <summary>
    ''' EFL threshold for the Modular Focus lens adapter: GetLensAdapterPartNos_MV52imf and
    ''' GetLensAdapterLen_ModFocus both test EFL strictly greater than it, so a 35 mm lens takes the
    ''' longer-EFL branch while a 34.99 mm lens takes the short-adapter branch.
    ''' </summary>
    Private Const MOD_FOC_EFL_LIM_FOR_M32 As Single = 34.99
    ''' <summary>
    ''' Returned as the lens adapter length for the two 0703-145 part numbers under both Smart Focus
    ''' and Modular Focus.
    ''' </summary>
    Private Const LEN_LA_HRM54_177 As Single = 4.65 '(HRM54 NIR sensors) (diagram shows NIR thread flush with the face of the adpt).
    ''' <summary>
    ''' Returned by GetLensAdapterLen_ModFocus for the two 0703-146 part numbers.
    ''' </summary>
    Private Const LEN_LA_HRM54_176 As Single = 15.5 '(HRM54 standard sensors)
    Private Const LEN_FCLAMP_HRM54_820 As Single = 6

    ''' <summary>
    ''' Maps a camera adapter value, stored as a string key, to its row in the adapter list; stays
    ''' empty until the first CAAdapterToDisplayOrder call builds it.
    ''' </summary>
    Private mcolCAItemToDisplayOrder As New Collection
    ''' <summary>
    ''' Maps a SpecImgSize value, as a string key, to its combo row; built on the first
    ''' SensorItemToDisplayOrder call.
    ''' </summary>
    Private mcolSensorItemToDisplayOrder As New Collection

    ''' <summary>
    ''' Only flag behind ReqsSetUseFocusType; while it is False, UsableFocusTypes rejects the focus
    ''' adapter and the focus unit, so GetFocusTypesForLens never offers either.
    ''' </summary>
    Private mbUseFocusUnit As Boolean = False

    ''' <summary>
    ''' Gate for the F-mount ring option: when RelCost reports costs, GetExtTubeOptionsNos gives
    ''' three tubes to focusing lenses with bMeVisC False, and GetExtTubeVals and GetExtTubePartNos
    ''' fill three entries; otherwise those lenses get none.
    ''' </summary>
    Public Function TEMP0809_ShowFMountRings() As Boolean
        Return RelCost.HasCosts()
    End Function

    ''' <summary>
    ''' Rebuilds the adapter list in display order rather than enum order: row i shows the adapter
    ''' CADisplayOrderToAdapter(i) returns and carries i as its item data, and the row whose adapter
    ''' equals the stored requirement is selected. Row 0 is S-Mount (enum 6) and row 1 is C-Mount
    ''' (enum 0), so a stored C-Mount selects row 1. If no row matches, this routine sets no
    ''' selection.
    ''' </summary>
    Public Sub FillListLINOCameraAdapter(ByRef lstCameraAdapter As ListBox)
        Dim i As Short
        Dim nAdapt As Short
        Dim szText As String
        Dim nCameraAdaptersAvailable As Short
        Dim nReqCameraAdapter As Short

        ' The bound is the last CyneTiaCameraAdapt value (9), giving ten rows 0 to 9. A new adapter
        ' needs a Case in CADisplayOrderToAdapter and a new bound here and in
        ' CAAdaptorToDisplayOrderMake. MAX_CAMERA_ADAPTER holds the same 9.
        nCameraAdaptersAvailable = CyneTiaCameraAdapt.enCA_M48TFLII

        ' The requirement holds an enum value, not a row, which is why the loop compares nAdapt
        ' and not i.
        nReqCameraAdapter = Requirements.ReqsGet().nLINOCameraAdapter
        With lstCameraAdapter
            .Items.Clear()
            For i = 0 To nCameraAdaptersAvailable
                nAdapt = CADisplayOrderToAdapter(i)
                szText = GetCameraAdapterName(nAdapt)
                ' Item data is the row number; to recover the adapter from it, map it through
                ' CADisplayOrderToAdapter.
                .Items.Add(New VB6.ListBoxItem(szText, i))
                If nAdapt = nReqCameraAdapter Then
                    .SelectedIndex = i
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Fixed row-to-adapter table used by the list fill and by CAAdaptorToDisplayOrderMake, which
    ''' inverts it; each of the ten adapters appears on exactly one row, so the inverse has no
    ''' repeated keys. Rows outside 0 to 9 fall back to C-Mount. Example: row 7 gives enCA_M72 (3),
    ''' and the inverse sends 3 back to row 7.
    ''' </summary>
    Public Function CADisplayOrderToAdapter(ByVal nItem As Integer) As Integer
        Select Case nItem
            Case 0
                Return CyneTiaCameraAdapt.enCA_SMount
            Case 1
                Return CyneTiaCameraAdapt.enCA_CMount
            Case 2
                Return CyneTiaCameraAdapt.enCA_M35TFL
            Case 3
                Return CyneTiaCameraAdapt.enCA_FMount
            Case 4
                Return CyneTiaCameraAdapt.enCA_M42

            Case 5
                Return CyneTiaCameraAdapt.enCA_M48TFLII
            Case 6
                Return CyneTiaCameraAdapt.enCA_M58

            Case 7
                Return CyneTiaCameraAdapt.enCA_M72
            Case 8
                Return CyneTiaCameraAdapt.enCA_M90
            Case 9
                Return CyneTiaCameraAdapt.enCA_M95

            Case Else
                Return CyneTiaCameraAdapt.enCA_CMount
        End Select

    End Function

    ''' <summary>
    ''' Walks every row once and stores the row under its adapter's value as a string key, inverting
    ''' CADisplayOrderToAdapter. A Collection rejects a repeated key, so the table must keep each
    ''' adapter on one row, and running this again on a filled collection would fail on the first
    ''' key.
    ''' </summary>
    Private Sub CAAdaptorToDisplayOrderMake()
        Dim i As Short
        Dim nCameraAdaptersAvailable As Short
        Dim nDisplayPosn As Short

        nCameraAdaptersAvailable = CyneTiaCameraAdapt.enCA_M48TFLII
        For i = 0 To nCameraAdaptersAvailable
            nDisplayPosn = CADisplayOrderToAdapter(i)
            mcolCAItemToDisplayOrder.Add(i, CStr(nDisplayPosn))
        Next i
    End Sub

    ''' <summary>
    ''' Builds the map on first use, with an empty collection as the not-built signal, then looks up
    ''' the adapter. Example: enCA_M58 (4) is key "4" and returns row 6. A value with no key returns
    ''' 0, which is also the S-Mount row, so a result of 0 alone does not tell a miss from S-Mount.
    ''' </summary>
    Public Function CAAdapterToDisplayOrder(ByVal nCAItem As Integer) As Integer
        Dim szCAItem As String
        Dim bCollectionNeedsFilling As Boolean

        bCollectionNeedsFilling = (mcolCAItemToDisplayOrder.Count = 0)
        If bCollectionNeedsFilling Then
            CAAdaptorToDisplayOrderMake()
        End If

        szCAItem = CStr(nCAItem)
        If mcolCAItemToDisplayOrder.Contains(szCAItem) Then
            CAAdapterToDisplayOrder = mcolCAItemToDisplayOrder(szCAItem)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Row-to-sensor table for the fourteen rows 0 to 13: the area formats by name from 1/4 to 4/3
    ''' inch, then APS-C, 35mm and the four line-scan entries, which differs from the enum order.
    ''' Rows outside the table map to Custom. Example: row 1 gives enSIS_h_0_25 (7) and row 8 gives
    ''' enSIS_n_APS_C (13).
    ''' </summary>
    Public Function SensorDisplayOrderToSensorItem(ByVal nItem As Integer) As Integer
        Select Case nItem
            Case 0
                Return SpecImgSize.enSIS_a_Cust
            Case 1
                Return SpecImgSize.enSIS_h_0_25
            Case 2
                Return SpecImgSize.enSIS_b_0_333
            Case 3
                Return SpecImgSize.enSIS_c_0_5
            Case 4
                Return SpecImgSize.enSIS_d_0_555
            Case 5
                Return SpecImgSize.enSIS_e_0_666
            Case 6
                Return SpecImgSize.enSIS_f_1_0
            Case 7
                Return SpecImgSize.enSIS_i_1_333
            Case 8
                Return SpecImgSize.enSIS_n_APS_C
            Case 9
                Return SpecImgSize.enSIS_g_35mm

            Case 10
                Return SpecImgSize.enSIS_j_ls8k_7u
            Case 11
                Return SpecImgSize.enSIS_k_ls12k_5u
            Case 12
                Return SpecImgSize.enSIS_l_ls12k_5_2u
            Case 13
                Return SpecImgSize.enSIS_m_ls16k_5u

            Case Else
                Return SpecImgSize.enSIS_a_Cust
        End Select
    End Function

    ''' <summary>
    ''' Inverts SensorDisplayOrderToSensorItem into the string-keyed collection; the bound
    ''' enSIS_n_APS_C is 13, the last enum value, so all fourteen rows are stored. A new SpecImgSize
    ''' value needs this bound, the FillComboSpecImgSize bound and the table to change together.
    ''' </summary>
    Private Sub SensorItemToDisplayOrderMake()
        Dim i As Short
        Dim nSensorSizesAvail As Short
        Dim nItem As Short

        nSensorSizesAvail = SpecImgSize.enSIS_n_APS_C

        For i = 0 To nSensorSizesAvail
            nItem = SensorDisplayOrderToSensorItem(i)
            mcolSensorItemToDisplayOrder.Add(i, CStr(nItem))
        Next i
    End Sub

    ''' <summary>
    ''' Builds the map lazily, then returns the row for a sensor enum value. Example: enSIS_g_35mm
    ''' (6) returns row 9. An unknown value returns 0, the Custom row.
    ''' </summary>
    Public Function SensorItemToDisplayOrder(ByVal nSensorItem As Integer) As Integer
        Dim szSensorItem As String
        Dim bCollectionNeedsFilling As Boolean

        bCollectionNeedsFilling = (mcolSensorItemToDisplayOrder.Count = 0)
        If bCollectionNeedsFilling Then
            SensorItemToDisplayOrderMake()
        End If

        szSensorItem = CStr(nSensorItem)
        If mcolSensorItemToDisplayOrder.Contains(szSensorItem) Then
            SensorItemToDisplayOrder = mcolSensorItemToDisplayOrder(szSensorItem)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Adds the four ResOptEFL entries in enum order, so row index, item data and enum value are
    ''' the same number; the bound 3 must follow the enum if levels are added. The stored
    ''' requirement selects its row; an unknown stored value gets no selection from this routine.
    ''' </summary>
    Public Sub FillComboResOptEFL(ByRef cmbResOptEFL As ComboBox)
        Dim i As Short
        Dim nReqResOptEFL As Short

        nReqResOptEFL = Requirements.ReqsGetResOptEFL()
        With cmbResOptEFL
            .Items.Clear()
            For i = 0 To 3
                .Items.Add(New VB6.ListBoxItem(GetResOptEFLName(i), i))
                If i = nReqResOptEFL Then
                    .SelectedIndex = i
                End If
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Two rows, free then total working distance, with row, item data and SpecCong value all
    ''' equal.
    ''' </summary>
    Public Sub FillComboSpecCong(ByRef cmbSpecCong As ComboBox)
        Dim i As Short
        Dim nReqSpecCong As Short

        nReqSpecCong = Requirements.ReqsGetSpecCongType()
        With cmbSpecCong
            .Items.Clear()
            For i = 0 To 1
                .Items.Add(New VB6.ListBoxItem(GetNameSpecObjCong(i), i))
                If i = nReqSpecCong Then
                    .SelectedIndex = i
                End If
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Two rows, object size then magnification, with row equal to the SpecObjType value.
    ''' </summary>
    Public Sub FillComboSpecObjType(ByRef cmbSpecObjType As ComboBox)
        Dim i As Short
        Dim nReqSpecObjType As Short

        nReqSpecObjType = Requirements.ReqsGetSpecObjType()
        With cmbSpecObjType
            .Items.Clear()
            For i = 0 To 1
                .Items.Add(New VB6.ListBoxItem(GetNameSpecObjType(i), i))
                If i = nReqSpecObjType Then
                    .SelectedIndex = i
                End If
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Only rows 0 to 2 are added, so enSOS_undefined (3) never appears and a stored undefined
    ''' value selects nothing.
    ''' </summary>
    Public Sub FillComboSpecObjSizeDim(ByRef cmbSpecObjSizeDim As ComboBox)
        Dim i As Short
        Dim nReqSpecObjSizeDim As Short

        nReqSpecObjSizeDim = Requirements.ReqsGetSpecObjSizeDim()
        With cmbSpecObjSizeDim
            .Items.Clear()
            For i = 0 To 2
                .Items.Add(New VB6.ListBoxItem(GetNameSpecObjSizeDim(i), i))
                If i = nReqSpecObjSizeDim Then
                    .SelectedIndex = i
                End If
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Lists the fourteen sensors in display order and stores the row, not the enum value, as item
    ''' data; nSensorItemReq is an enum value, so the match is made on nSenItem. Example: requesting
    ''' enSIS_n_APS_C (13) selects row 8.
    ''' </summary>
    Public Sub FillComboSpecImgSize(ByRef cmbSpecImgSize As ComboBox, ByVal nSensorItemReq As Short)
        Dim i As Short
        Dim nMaxImgSizesAvailable As Short
        Dim nSenItem As Short
        Dim szText As String

        nMaxImgSizesAvailable = SpecImgSize.enSIS_n_APS_C
        With cmbSpecImgSize
            .Items.Clear()
            For i = 0 To nMaxImgSizesAvailable
                nSenItem = SensorDisplayOrderToSensorItem(i)
                szText = GetNameSpecImgSize(nSenItem)
                .Items.Add(New VB6.ListBoxItem(szText, i))
                If nSenItem = nSensorItemReq Then
                    .SelectedIndex = i
                End If
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Overload that takes the requested sensor from the stored requirements and then fills exactly
    ''' as the two-argument form.
    ''' </summary>
    Public Sub FillComboSpecImgSize(ByRef cmbSpecImgSize As ComboBox)
        Dim nSensorItemReq As Short

        nSensorItemReq = Requirements.ReqsGetSpecImgSizeType()
        FillComboSpecImgSize(cmbSpecImgSize, nSensorItemReq)

    End Sub

    ''' <summary>
    ''' Puts "Custom" at row 0 and the twelve presets at rows 1 to 12, each shown in micrometres,
    ''' then selects the preset equal to the stored value, shifted by one for the Custom row.
    ''' Returns whether a preset matched, and selects Custom when none did. Example: a stored 0.005
    ''' mm matches preset index 5 and selects row 6, labelled "5.0um". Needs SetupCofCPresetValues
    ''' first.
    ''' </summary>
    Public Function FillComboSpecCOfC(ByRef cmbSpecCofC As ComboBox) As Boolean
        Dim i As Short
        Dim nReqCofC As Short
        Dim sCofC As Single
        Dim szText As String
        Dim bFound As Boolean
        Dim nItem As Short

        ' Add Preset Display List Elements
        ' First element is custom value.
        nReqCofC = CofCPresetValues()
        ' The match below is exact Single equality, so a stored 0.0051 matches no preset and ends
        ' on Custom.
        sCofC = Requirements.ReqsGetSpecCircOfConf()

        bFound = False
        With cmbSpecCofC
            .Items.Clear()
            .Items.Add("Custom")

            For i = 0 To nReqCofC
                szText = CofCValueFormated(CofCPresetValue(i))
                ' The row number minus one gives the CofCPresetValue index, because Custom
                ' occupies row 0.
                .Items.Add(New VB6.ListBoxItem(szText))
                If sCofC = CofCPresetValue(i) Then
                    nItem = i + 1 'Increment due to 'Custom' being first element
                    .SelectedIndex = nItem

                    bFound = True
                End If
            Next i
            'Switch to custom if there is no match
            If Not bFound Then
                .SelectedIndex = 0
            End If
        End With
        Return bFound
    End Function

    ''' <summary>
    ''' Lists the scale presets as "1.0x [default]", "2.0x", "3.0x" and "5.0x" with the index as
    ''' item data, and selects the stored value by exact match. When the stored scale is not a
    ''' preset, it writes the default (item MagScaleValueDefItem, value 1) back into the
    ''' requirements before selecting it, so filling the combo can change the requirements. Needs
    ''' SetupMagScaleValues first.
    ''' </summary>
    Public Sub FillComboResOptMagScale(ByRef cmbResOptMagScale As ComboBox)
        Dim i As Short
        Dim nReqMagScale As Short
        Dim sMagScale As Single
        Dim bFound As Boolean

        nReqMagScale = MagScaleValues()
        sMagScale = Requirements.ReqsGetResOptMagScale()

        bFound = False
        With cmbResOptMagScale
            .Items.Clear()
            For i = 0 To nReqMagScale
                ' The default label is tied to the value 1, not to MagScaleValueDefItem; changing
                ' either alone would put the label and the fallback on different rows.
                If MagScaleValue(i) = 1 Then
                    .Items.Add(VB6.Format(MagScaleValue(i), "0.0") & "x [default]")
                Else
                    .Items.Add(VB6.Format(MagScaleValue(i), "0.0") & "x")
                End If
                VB6.SetItemData(cmbResOptMagScale, i, i)

                If sMagScale = MagScaleValue(i) Then
                    .SelectedIndex = i
                    bFound = True
                End If
            Next i
            If Not bFound Then
                Dim nItemDef As Short
                Dim sVal As Single
                nItemDef = MagScaleValueDefItem()
                sVal = MagScaleValue(nItemDef)
                Requirements.ReqsSetResOptMagScale(sVal)
                .SelectedIndex = MagScaleValueDefItem()

            End If
        End With
    End Sub

    ''' <summary>
    ''' Row 0 is the lens-default entry and rows 1 to 7 read "F/2.8" up to "F/22". Item data is the
    ''' row index and the stored requirement is compared with it, so the requirement holds an index
    ''' into mvDOFFn, not an f-number: F/5.6 is stored as 3. An unmatched value resets the
    ''' requirement to 0 and selects the default row. Needs SetupDoFFn first.
    ''' </summary>
    Public Sub FillComboResOptDoFFn(ByRef cmbResOptDoFFn As ComboBox)
        Dim i As Short
        Dim bFound As Boolean
        Dim nMaxItems As Short

        nMaxItems = DoFFnValues()
        bFound = False
        Dim szText As String

        With cmbResOptDoFFn
            .Items.Clear()
            For i = 0 To nMaxItems
                If i = 0 Then
                    .Items.Add("Default Lens F/Nos")
                Else
                    ' Single-to-String conversion gives "2.8", "4", "5.6" and so on, with no
                    ' trailing zeros.
                    szText = DoFFnValue(i)
                    .Items.Add("F/" & szText)
                End If
                VB6.SetItemData(cmbResOptDoFFn, i, i)
                If VB6.GetItemData(cmbResOptDoFFn, i) = Requirements.ReqsGetResOptDoFFn() Then
                    .SelectedIndex = i
                    bFound = True
                End If
            Next i
            'This will be triggered when a new configuration is created that has a lens
            ' with an FN that is NOT one of the options in this combo (e.g. new lens added to data).
            If Not bFound Then
                Requirements.ReqsSetResOptDoFFn(0)

                .SelectedIndex = 0
            End If
        End With
    End Sub

    Public Sub SetupDoFFn()
        mvDOFFn = New Object() {DOF_FN_DEFAULT, 2.8, 4, 5.6, 8, 11, 16, 22}
    End Sub

    Private Function DoFFnValues() As Short
        DoFFnValues = UBound(mvDOFFn)
    End Function

    Public Function DoFFnValue(ByRef nItem As Short) As Single
        DoFFnValue = mvDOFFn(nItem)
    End Function

    ''' <summary>
    ''' Offers 1, 2, 3, 5 and 10 extra systems. Unlike the f-number combo, item data is the count
    ''' itself, so the stored requirement is a count: the fourth row stores 5, enETN_Five. A stored
    ''' count not in the list, such as 4 or 0, is reset to 1 and the first row selected.
    ''' </summary>
    Public Sub FillComboResOptNosExtraSoln(ByRef cmbNosExtraSoln As ComboBox)
        Dim i As Short
        Dim bFound As Boolean
        Dim nMaxItems As Short

        Dim myArray As Object = New Object() {1, 2, 3, CyneTiaExtraSolutions.enETN_Five, 10}

        nMaxItems = UBound(myArray)
        bFound = False

        With cmbNosExtraSoln
            .Items.Clear()
            For i = 0 To nMaxItems
                If i = 0 Then
                    ' Row 0 is spelled out in the singular; the array's 1 still supplies its item
                    ' data below.
                    .Items.Add("1 extra system")

                Else
                    .Items.Add(myArray(i) & " extra systems")
                End If

                ' myArray is late-bound, so each element reaches the item data through Object.
                VB6.SetItemData(cmbNosExtraSoln, i, myArray(i))

                If VB6.GetItemData(cmbNosExtraSoln, i) = Requirements.ReqsGetResOptNosExtraSoln() Then
                    .SelectedIndex = i
                    bFound = True
                End If
            Next i
            'This will be triggered when a new configuration is created whose
            ' value is NOT one of the options in this combo.
            If Not bFound Then
                Requirements.ReqsSetResOptNosSolnExtra(1)

                .SelectedIndex = 0
            End If
        End With
    End Sub

    ''' <summary>
    ''' Twelve presets in ascending order from 0.0017 to 0.014 mm; CofCValueDefItem points at index
    ''' 5, 0.005 mm. Must run before any routine here reads mvCofC.
    ''' </summary>
    Public Sub SetupCofCPresetValues()
        mvCofC = New Object() {0.0017, 0.0022, 0.003, 0.0035, 0.004, 0.005, _
                               0.006, 0.007, 0.008, 0.009, 0.01, 0.014}
    End Sub

    ''' <summary>
    ''' Returns the highest index, 11, not the count of twelve.
    ''' </summary>
    Private Function CofCPresetValues() As Short
        CofCPresetValues = UBound(mvCofC)
    End Function

    Public Function CofCPresetValue(ByRef nItem As Short) As Single
        CofCPresetValue = mvCofC(nItem)
    End Function

    ''' <summary>
    ''' An index into the preset array, not a combo row; in FillComboSpecCOfC the same preset sits
    ''' one row lower, at row 6, because Custom is row 0.
    ''' </summary>
    Public Function CofCValueDefItem() As Short
        CofCValueDefItem = 5
    End Function

    ''' <summary>
    ''' Formats with one required and one optional decimal: 0.0017 mm gives "1.7um", 0.0035 gives
    ''' "3.5um" and 0.014 gives "14.0um".
    ''' </summary>
    Public Function CofCValueFormated(ByVal sVal As Single) As String ' in um
        CofCValueFormated = VB6.Format(CNV_MM_to_UM * sVal, "0.0#") & "um"
    End Function

    ''' <summary>
    ''' Four scale presets 1, 2, 3 and 5; MagScaleValueDefItem, index 0, selects 1.
    ''' </summary>
    Public Sub SetupMagScaleValues()
        mvMagScale = New Object() {1.0#, 2.0#, 3.0#, 5.0#}
    End Sub

    ''' <summary>
    ''' Returns the highest index, 3, not the count.
    ''' </summary>
    Private Function MagScaleValues() As Short
        MagScaleValues = UBound(mvMagScale)
    End Function

    Public Function MagScaleValue(ByRef nItem As Short) As Single
        MagScaleValue = mvMagScale(nItem)
    End Function

    Public Function MagScaleValueDefItem() As Short
        MagScaleValueDefItem = 0
    End Function

    ''' <summary>
    ''' Chooses the afocal rule or the standard rule. The afocal path receives only the theory
    ''' magnification, so scale, input limits and reversal are not passed to it, while the standard
    ''' path does not use sMagTheory. Both deliver their results through the two ByRef outputs.
    ''' </summary>
    Public Sub MagMaxMinModified(ByVal bAfocal As Boolean, ByVal sMagTheory As Single, sScaleFocal As Single, ByVal sMagMinIn As Single, ByVal sMagMaxIn As Single, ByVal bIsLensReversed As Boolean, ByRef sMagMinOut As Single, ByRef sMagMaxOut As Single)
        If bAfocal Then
            PlotMagFWDAfocal.MagMaxMinModifiedAfocal(sMagTheory, sMagMinOut, sMagMaxOut)
        Else
            MagMaxMinModifiedStandard(sScaleFocal, sMagMinIn, sMagMaxIn, bIsLensReversed, sMagMinOut, sMagMaxOut)
        End If
    End Sub

    ''' <summary>
    ''' Below a scale of 1 the limits pass through unchanged. At 1 or more a forward lens widens the
    ''' range: max 2 and min 0.5 with scale 3 become 6 and about 0.167. A reversed lens takes
    ''' reciprocals of the opposite limits, scaled, and its output minimum is then kept below -1.
    ''' </summary>
    Public Sub MagMaxMinModifiedStandard(ByVal sScaleFocal As Single, ByVal sMagMinIn As Single, ByVal sMagMaxIn As Single, ByVal bIsLensReversed As Boolean, ByRef sMagMinOut As Single, ByRef sMagMaxOut As Single)
        '#1Jul2016 force max & min mag to follow scale factor if modified (e.g. m3, 1/m3))
        If sScaleFocal >= 1 Then
            If Not bIsLensReversed Then
                sMagMaxOut = sMagMaxIn * sScaleFocal
                sMagMinOut = sMagMinIn / sScaleFocal
            Else
                ' Reversed: the new maximum is the reciprocal of the input minimum times the
                ' scale; an input minimum of 0 would divide by zero, so -10 is returned for it
                ' instead.
                If sMagMinIn <> 0 Then
                    sMagMaxOut = 1.0# / sMagMinIn * sScaleFocal
                Else
                    sMagMaxOut = -10 '# - arbitary
                End If

                ' The new minimum is the reciprocal of the input maximum divided by the scale,
                ' then forced to -1.0001 whenever it is -1 or above. Example with scale 1: max -2
                ' gives -0.5, which becomes -1.0001; max -0.8 gives -1.25, which is kept. An input
                ' maximum of 0 gives an infinite quotient under floating division, which the clamp
                ' also turns into -1.0001.
                sMagMinOut = 1.0# / sMagMaxIn / sScaleFocal
                If sMagMinOut >= -1 Then
                    sMagMinOut = -1.0001
                End If

            End If
        Else
            sMagMaxOut = sMagMaxIn
            sMagMinOut = sMagMinIn
        End If

    End Sub

    ''' <summary>
    ''' Returns "" for values outside CyneTiaCameraAdapt.
    ''' </summary>
    Public Function GetCameraAdapterName(ByRef nCameraAdapter As Short) As String
        ' Names follow the enum values, not the display order; FillListLINOCameraAdapter feeds it
        ' the adapter from CADisplayOrderToAdapter. The enum aliases share these values, so they
        ' get the same names.
        Select Case nCameraAdapter
            Case CyneTiaCameraAdapt.enCA_CMount
                Return "C-Mount"
            Case CyneTiaCameraAdapt.enCA_FMount
                Return "F-Mount/Nikon"
            Case CyneTiaCameraAdapt.enCA_M42
                Return "M42 x 1"
            Case CyneTiaCameraAdapt.enCA_M72
                Return "M72 x 0.75"
            Case CyneTiaCameraAdapt.enCA_M58
                Return "M58 x 0.75"
            Case CyneTiaCameraAdapt.enCA_M95
                Return "M95 x 1"
            Case CyneTiaCameraAdapt.enCA_SMount
                Return "S-Mount"
            Case CyneTiaCameraAdapt.enCA_M90
                Return "M90 x 1"
            Case CyneTiaCameraAdapt.enCA_M35TFL
                Return "TFL-Mount (M35x0.75)"
            Case CyneTiaCameraAdapt.enCA_M48TFLII
                Return "TFL-II-Mount (M48x0.75)"

            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' False exactly for the two families whose adapter length GetCameraAdapterLen_MV52imf takes
    ''' from the caller's custom value; every other family gets a fixed table length.
    ''' </summary>
    Public Function IsCameraAdapterFixedLen(nLensFamily As Short) As Boolean
        Select Case nLensFamily
            Case CyneTiaLensType.enLT_MagX, CyneTiaLensType.enLT_Mivanex
                Return False
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Works in three stages: the two custom-length families return the caller's value at once;
    ''' every family except large-format, and specials that the focuser accepts, returns 0; then the
    ''' focus type picks a length. Modular, Smart and Clamp54 share the per-adapter table, the focus
    ''' adapter has length only on C-Mount, the HR54 unit is a fixed 12, and any other type gives 0.
    ''' Example: a large-format lens with Smart Focus on M58 gives 2.5.
    ''' </summary>
    Public Function GetCameraAdapterLen_MV52imf(ByRef nCameraAdapter As Short, ByRef nLensFamily As Short, ByRef sCustomCAALen As Single _
        , ByRef nFocusType As Short, szLensPartNos As String) As Single

        Select Case nLensFamily
            Case CyneTiaLensType.enLT_MagX, CyneTiaLensType.enLT_Mivanex
                ' MagX and Mivanex use the caller's custom length unchanged.
                Return sCustomCAALen
            Case Else

                ' Second gate on the same family value: specials pass only when
                ' Lenses.IsInspecFloatOkForFocuser accepts the part for the chosen focuser.
                Select Case nLensFamily
                    Case CyneTiaLensType.enLT_CCDLargeFormat
                        'Allow
                    Case CyneTiaLensType.enLT_Specials
                        'Allow those that work with Focus Tube
                        If Not Lenses.IsInspecFloatOkForFocuser(szLensPartNos, nFocusType) Then
                            Return 0
                        End If
                    Case Else
                        Return 0
                End Select

                Select Case nFocusType
                    Case CyneTiaFocusType.enFT_ModularFocus, CyneTiaFocusType.enFT_SmartFocus
                        Return GetCameraAdapterLen_ModSmartFocus(nCameraAdapter)
                    Case CyneTiaFocusType.enFT_FocusClamp54
                        Return GetCameraAdapterLen_ModSmartFocus(nCameraAdapter)
                    Case CyneTiaFocusType.enFT_FocusAdapter
                        If nCameraAdapter = CyneTiaCameraAdapt.enCA_CMount Then
                            Return 7
                        Else
                            Return 0
                        End If
                    Case CyneTiaFocusType.enFT_FocusUnitHR54
                        Return 12
                    Case Else
                        Return 0
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Length per adapter for the Modular, Smart and Clamp54 focusers: 0.7 for C, F, M42 and both
    ''' TFL adapters, 1.7 for M72, 2.5 for M58, 2.7 for M90 and M95, and 0 for S-Mount or an unknown
    ''' value.
    ''' </summary>
    Private Function GetCameraAdapterLen_ModSmartFocus(ByRef nCameraAdapter As Short) As Single
        'Camera body length is allowed for in 'GetCameraAdapterAdapterLen'
        Select Case nCameraAdapter
            Case CyneTiaCameraAdapt.enCA_CMount
                Return 0.7
            Case CyneTiaCameraAdapt.enCA_FMount
                Return 0.7
            Case CyneTiaCameraAdapt.enCA_M42
                Return 0.7
            Case CyneTiaCameraAdapt.enCA_M72
                Return 1.7
            Case CyneTiaCameraAdapt.enCA_M58
                Return 2.5
            Case CyneTiaCameraAdapt.enCA_M95
                Return 2.7
            Case CyneTiaCameraAdapt.enCA_M90
                Return 2.7
            Case CyneTiaCameraAdapt.enCA_SMount
                Return 0
            Case CyneTiaCameraAdapt.enCA_M35TFL
                Return 0.7
            Case CyneTiaCameraAdapt.enCA_M48TFLII
                Return 0.7
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' The two custom-length families take their part from their own configuration modules. For the
    ''' others, Select Case True takes the first true condition, so a focus adapter on C-Mount wins
    ''' before the HR54 test, and a focus adapter on any other adapter drops to the general table.
    ''' S-Mount gets an empty part number.
    ''' </summary>
    Public Function GetCameraAdapterPartNos(ByVal lSystem As Long, ByRef nLensFamily As Short _
         , ByRef nCameraAdapter As Short, ByRef nFocusType As Short) As String

        Dim szPN As String

        Select Case nLensFamily
            Case CyneTiaLensType.enLT_MagX
                szPN = SystemMagXConfiguration.Gr5CATypePartCodeSelected(nCameraAdapter)
            Case CyneTiaLensType.enLT_Mivanex
                szPN = SystemMivanexConfiguration.PlaceHolder_Gr5CATypePartCodeAny(nCameraAdapter)
            Case Else
                Select Case True
                    Case nFocusType = CyneTiaFocusType.enFT_FocusAdapter And nCameraAdapter = CyneTiaCameraAdapt.enCA_CMount
                        szPN = "2408-005-105-00"
                    Case nFocusType = CyneTiaFocusType.enFT_FocusUnitHR54
                        ' HR54 lists only M72, M90, M95 and M58; for any other adapter szPN is
                        ' never assigned, so the function returns Nothing rather than an empty
                        ' string.
                        Select Case nCameraAdapter

                            Case CyneTiaCameraAdapt.enCA_M72
                                szPN = "2408-025-111-00"
                            Case CyneTiaCameraAdapt.enCA_M90
                                szPN = "2408-025-113-00"
                            Case CyneTiaCameraAdapt.enCA_M95
                                szPN = "2408-025-115-00"
                            Case CyneTiaCameraAdapt.enCA_M58
                                szPN = "2408-025-117-00"
                        End Select
                    Case Else
                        Select Case nCameraAdapter
                            Case CyneTiaCameraAdapt.enCA_CMount
                                szPN = "2408-009-106-00"
                            Case CyneTiaCameraAdapt.enCA_FMount
                                szPN = "2408-009-142-00"
                            Case CyneTiaCameraAdapt.enCA_M42
                                szPN = "2408-009-119-00"
                            Case CyneTiaCameraAdapt.enCA_M72
                                szPN = "2408-009-134-00"
                            Case CyneTiaCameraAdapt.enCA_M58
                                szPN = "2408-009-132-00"
                            Case CyneTiaCameraAdapt.enCA_M95
                                szPN = "2408-009-155-00"
                            Case CyneTiaCameraAdapt.enCA_M90
                                szPN = "2408-009-166-00"
                            Case CyneTiaCameraAdapt.enCA_SMount
                                szPN = ""
                            Case CyneTiaCameraAdapt.enCA_M35TFL
                                szPN = "2408-009-174-00"
                            Case CyneTiaCameraAdapt.enCA_M48TFLII
                                szPN = "2408-009-148-00"
                            Case Else
                                szPN = ""
                        End Select
                End Select
        End Select
        Return szPN
    End Function

    'Camera Adapter (if CA needed for lens it's added after PSa in thread list)
    'Same for CS Adaptors
    Public Function GetCameraAdapterAdapterPartNos(ByRef nLensFamily As Short, ByRef bCustomCAA As Boolean, ByRef nCameraAdapter As CyneTiaCameraAdapt, ByRef nFocusType As CyneTiaFocusType) As String
        ' Same gate and branch order as GetCameraAdapterAdapterLen, so a part number and its
        ' length come from matching cases: Clamp54 gets its own part, every other standard case
        ' the common one, and no part when the requirements rule says no adapter-adapter is used.
        If Requirements.ReqsUseLINOCameraAdaptAdapter(nLensFamily, bCustomCAA, nCameraAdapter, nFocusType) Then
            If bCustomCAA Then
                ' A custom adapter is "user made" only for Specials, MagX and Mivanex. Other
                ' families get "" here, while GetCameraAdapterAdapterLen still returns the custom
                ' length.
                Select Case nLensFamily
                    Case CyneTiaLensType.enLT_Specials
                        Return "user made"
                    Case CyneTiaLensType.enLT_MagX
                        Return "user made"
                    Case CyneTiaLensType.enLT_Mivanex
                        Return "user made"
                    Case Else
                        Return ""
                End Select
            Else
                ' GetCameraAdapterAdapterLen pairs this Clamp54 part with 12 on F-Mount and 11
                ' elsewhere, and the common part with 11.
                If nFocusType = CyneTiaFocusType.enFT_FocusClamp54 Then
                    Return "2408-006-102-00"
                Else
                    Return "2408-005-104-00"
                End If
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Returns 0 when the requirements rule says no adapter-adapter is used, the caller's custom
    ''' length when a custom one is chosen, and otherwise a fixed length: Clamp54 gives 12 on
    ''' F-Mount and 11 on other adapters, and every other focus type 11.
    ''' </summary>
    Public Function GetCameraAdapterAdapterLen(ByRef nLensFamily As Short, ByRef bCustomCAA As Boolean, ByRef sCustomCAALen As Single, ByRef nCameraAdapter As Short, ByRef nFocusType As Short) As Single

        If Requirements.ReqsUseLINOCameraAdaptAdapter(nLensFamily, bCustomCAA, nCameraAdapter, nFocusType) Then
            If bCustomCAA Then
                Return sCustomCAALen
            Else

                'N.B. It works (just) at the far end
                If nFocusType = CyneTiaFocusType.enFT_FocusClamp54 Then
                    If nCameraAdapter = CyneTiaCameraAdapt.enCA_FMount Then
                        Return 12
                    Else
                        Return 11
                    End If
                Else
                    'includes CS mount body lengths
                    Return 11.0#
                End If
            End If
        Else
            Return 0
        End If
    End Function

    'Camera Body lengths
    Public Function GetCameraBodyLen() As Single
        ' Reads the selected adapter and the custom body length from Requirements and defers to
        ' the overload, which callers holding explicit values can use directly.
        Dim nCameraAdapter As Integer
        Dim sCustLen As Single
        nCameraAdapter = Requirements.ReqsGetLINOCameraAdapter()

        sCustLen = Requirements.GetCameraBodyCustLen()
        Return GetCameraBodyLen(nCameraAdapter, sCustLen)
    End Function

    ''' <summary>
    ''' Three mounts have fixed flange distances from the module constants and ignore sCustLen; the
    ''' five thread adapters return sCustLen as given; the two TFL adapters treat 0 as not set and
    ''' use 17.5. Example: M35TFL with 0 gives 17.5, with 20 gives 20. A value outside the enum
    ''' matches no Case and returns 0, the Single default.
    ''' </summary>
    Public Function GetCameraBodyLen(ByVal nCameraAdapter As Integer, ByVal sCustLen As Single) As Single

        Select Case nCameraAdapter
            Case CyneTiaCameraAdapt.enCA_CMount
                '#C-mount serves as adator to sensor
                Return C_MOUNT_CBD
            Case CyneTiaCameraAdapt.enCA_FMount
                Return F_MOUNT_CBD
            Case CyneTiaCameraAdapt.enCA_M42
                Return (sCustLen) '#Camera body length can be negative
            Case CyneTiaCameraAdapt.enCA_M72
                Return (sCustLen)
            Case CyneTiaCameraAdapt.enCA_M58
                Return (sCustLen)
            Case CyneTiaCameraAdapt.enCA_M90
                Return (sCustLen) '#Camera body length can be negative
            Case CyneTiaCameraAdapt.enCA_M95
                Return (sCustLen)
            Case CyneTiaCameraAdapt.enCA_SMount
                Return S_MOUNT_CBD
            Case CyneTiaCameraAdapt.enCA_M35TFL
                If sCustLen = 0 Then
                    sCustLen = 17.5 'default
                End If

                Return (sCustLen)
            Case CyneTiaCameraAdapt.enCA_M48TFLII
                If sCustLen = 0 Then
                    sCustLen = 17.5 'default
                End If

                Return (sCustLen)
        End Select
    End Function

    ''' <summary>
    ''' Only large-format lenses with the focus adapter get a counter ring part; every other
    ''' combination returns an empty string.
    ''' </summary>
    Public Function GetCounterRingPartNos(ByRef nLensType As Short, ByRef nLINOFocusType As Short) As String
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            Return ""
        Else
            Select Case nLINOFocusType
                Case CyneTiaFocusType.enFT_FocusAdapter
                    Return "2408-005-102-00"
                Case Else
                    Return ""
            End Select
        End If
    End Function
    ''' <summary>
    ''' Every branch returns 0, so a counter ring listed by GetCounterRingPartNos adds nothing to
    ''' the length stack.
    ''' </summary>
    Public Function GetCounterRingLen(ByRef nLensType As Short, ByRef nLINOFocusType As Short) As Single

        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            Return 0
        Else
            Select Case nLINOFocusType
                Case CyneTiaFocusType.enFT_FocusAdapter
                    Return 0
                Case Else
                    Return 0
            End Select
        End If
    End Function

    ''' <summary>
    ''' Number of extension tubes offered; GetExtTubeVals and GetExtTubePartNos fill array entries 1
    ''' to this count, so all three must agree case by case. Focusing lenses depend on bMeVisC and
    ''' the F-mount ring gate; every other family except fixed macro depends on focus type and on
    ''' whether Systems.IsCA_M72M90M95 accepts the adapter. Not-needed focus or an unlisted type
    ''' falls out of the Select and returns 0.
    ''' </summary>
    Public Function GetExtTubeOptionsNos(ByRef nLensType As Short, ByRef nCameraAdapter As Short _
        , ByRef nFocusType As Short, ByRef bMeVisC As Boolean, bdDFineHRM54 As Boolean) As Short

        If nLensType = CyneTiaLensType.enLT_CCDMacroFixed Then
            Return 0 '2017
        ElseIf nLensType = CyneTiaLensType.enLT_CCDFocusing Then
            If bMeVisC Then
                Return 6
            ElseIf TEMP0809_ShowFMountRings() Then
                Return 3
            Else
                Return 0
            End If
        Else
            Dim bCameraAdapterM72M90M95M35TFLM48TFLII As Boolean

            ' This result picks between the C-Mount style tube set and the single threaded tube
            ' for the adapters that helper accepts.
            bCameraAdapterM72M90M95M35TFLM48TFLII = Systems.IsCA_M72M90M95(nCameraAdapter)

            Select Case nFocusType
                Case CyneTiaFocusType.enFT_ModularFocus

                    If Not bCameraAdapterM72M90M95M35TFLM48TFLII Then   'C-Mount
                        Return 3 '3 ext tubes - 25, 60, 87.5mm
                    Else
                        Return 1 '  'M72 only
                    End If

                Case CyneTiaFocusType.enFT_SmartFocus
                    ' Example: Smart Focus on C-Mount gives 3 with bdDFineHRM54 and 4 without; on
                    ' an adapter IsCA_M72M90M95 accepts it is always 1.
                    If Not bCameraAdapterM72M90M95M35TFLM48TFLII Then   'C-Mount
                        If bdDFineHRM54 Then
                            Return 3 '3 ext tubes -
                        Else
                            Return 4 '4 ext tubes - 12, 24, 48, 120
                        End If
                    Else
                        Return 1
                    End If
                Case CyneTiaFocusType.enFT_FocusAdapter
                    Return 1 'ext tube 106
                Case CyneTiaFocusType.enFT_FocusUnit
                    Return 0 'Not available
                Case CyneTiaFocusType.enFT_FocusTubeInspec
                    Return 0
                ' Clamp54 always lists its fixed tube; accepted adapters add a second, matching
                ' the two entries GetExtTubeVals and GetExtTubePartNos write.
                Case CyneTiaFocusType.enFT_FocusClamp54
                    If Not bCameraAdapterM72M90M95M35TFLM48TFLII Then
                        Return 1
                    Else
                        Return 2
                    End If
                Case CyneTiaFocusType.enFT_FocusUnitHR54

                    Return 4 '  'ext tubes
                Case CyneTiaFocusType.enFT_DIY
                    Return 1
            End Select
        End If
    End Function

    ''' <summary>
    ''' Fills 1-based tube lengths into sTubeValsMin, leaving index 0 alone, then replaces
    ''' sTubeValsMax with a copy, so each tube's minimum and maximum are equal and later writes to
    ''' one array do not reach the other. The arrays must reach the highest index written, 6 in the
    ''' six-ring case. Entries past the count keep what the caller passed.
    ''' </summary>
    Public Sub GetExtTubeVals(ByRef nLensType As Short, ByRef nCameraAdapter As Short, ByRef nFocusType As Short, ByRef bMeVisC As Boolean, ByRef sTubeValsMin() As Single _
        , ByRef sTubeValsMax() As Single, bdDFineHRM54 As Boolean)

        Dim nTubesAvailable As Short
        Dim bCameraAdapterM72M90M95M35TFLM48TFLII As Boolean
        Dim nNosTubesAvailable As Integer


        If nLensType = CyneTiaLensType.enLT_CCDMacroFixed Then
            nTubesAvailable = 0 '2017
        ElseIf nLensType = CyneTiaLensType.enLT_CCDFocusing Then
            nTubesAvailable = GetExtTubeOptionsNos(nLensType, nCameraAdapter, nFocusType, bMeVisC, bdDFineHRM54)
            ' Six ring lengths from 0.5 to 40 when bMeVisC is set; otherwise three F-mount rings
            ' when the gate is on, and nothing written when it is off.
            If bMeVisC Then
                sTubeValsMin(1) = 0.5
                sTubeValsMin(2) = 1
                sTubeValsMin(3) = 5
                sTubeValsMin(4) = 10
                sTubeValsMin(5) = 20
                sTubeValsMin(6) = 40
            ElseIf TEMP0809_ShowFMountRings() Then
                sTubeValsMin(1) = 12 '13 'too tight
                sTubeValsMin(2) = 20
                sTubeValsMin(3) = 36
            Else

            End If
            ' Runs even when neither list was written, so Max then mirrors whatever Min held on
            ' entry.
            sTubeValsMax = VB6.CopyArray(sTubeValsMin)
        Else

            bCameraAdapterM72M90M95M35TFLM48TFLII = Systems.IsCA_M72M90M95(nCameraAdapter)
            nTubesAvailable = GetExtTubeOptionsNos(nLensType, nCameraAdapter, nFocusType, bMeVisC, bdDFineHRM54)

            ' Gated on the count, so focus types with zero tubes leave both arrays as passed in.
            If nTubesAvailable > 0 Then
                Select Case nFocusType
                    Case CyneTiaFocusType.enFT_ModularFocus
                        If Not bCameraAdapterM72M90M95M35TFLM48TFLII Then
                            'C-mount etc. adapter
                            sTubeValsMin(1) = 24.5
                            sTubeValsMin(2) = 60
                            sTubeValsMin(3) = 87.5
                        Else
                            'M72
                            sTubeValsMin(1) = 24 'M72/C-mount etc. adapter
                        End If
                        sTubeValsMax = VB6.CopyArray(sTubeValsMin)
                    Case CyneTiaFocusType.enFT_SmartFocus
                        ' The three-tube set 15, 24, 48 applies only with bdDFineHRM54 on an
                        ' adapter the helper does not accept; otherwise four tubes 12, 24, 48 and
                        ' 120, or a single 24 on accepted adapters.
                        If bdDFineHRM54 And Not bCameraAdapterM72M90M95M35TFLM48TFLII Then
                            sTubeValsMin(1) = 15
                            sTubeValsMin(2) = 24
                            sTubeValsMin(3) = 48
                        Else
                            If Not bCameraAdapterM72M90M95M35TFLM48TFLII Then
                                sTubeValsMin(1) = 12
                                sTubeValsMin(2) = 24
                                sTubeValsMin(3) = 48
                                sTubeValsMin(4) = 120
                            Else
                                sTubeValsMin(1) = 24 'M72
                            End If
                        End If
                        sTubeValsMax = VB6.CopyArray(sTubeValsMin)
                    Case CyneTiaFocusType.enFT_FocusAdapter
                        sTubeValsMin(1) = 11
                        sTubeValsMax = VB6.CopyArray(sTubeValsMin)
                    Case CyneTiaFocusType.enFT_FocusUnit
                        sTubeValsMin(1) = 11
                        sTubeValsMax = VB6.CopyArray(sTubeValsMin)
                    Case CyneTiaFocusType.enFT_FocusTubeInspec
                        sTubeValsMin(1) = 0
                        sTubeValsMax = VB6.CopyArray(sTubeValsMin)

                    Case CyneTiaFocusType.enFT_FocusClamp54
                        'Fixed length clamp item is listed in Fixed length adaptors'
                        'N.B. It works (just) at the far end (0 min length reqd)
                        nNosTubesAvailable = 1
                        ' Clamp54 writes its fixed tube at 7.5 in slot 1, and accepted adapters
                        ' add 24 in slot 2, the same slot GetExtTubePartNos fills through
                        ' GetExtTubePartNosM72M90M95.
                        sTubeValsMin(nNosTubesAvailable) = 7.5
                        If Not bCameraAdapterM72M90M95M35TFLM48TFLII Then
                        Else
                            nNosTubesAvailable = 2
                            sTubeValsMin(nNosTubesAvailable) = 24
                        End If
                        sTubeValsMax = VB6.CopyArray(sTubeValsMin)
                    Case CyneTiaFocusType.enFT_FocusUnitHR54
                        ' Four tubes of 20, 50, 100 and 200, in the same order as the four HR54
                        ' part numbers in GetExtTubePartNos.
                        sTubeValsMin(1) = 20
                        sTubeValsMin(2) = 50
                        sTubeValsMin(3) = 100
                        sTubeValsMin(4) = 200
                        sTubeValsMax = VB6.CopyArray(sTubeValsMin)
                    Case CyneTiaFocusType.enFT_DIY
                        ' DIY has one zero-length slot, which GetExtTubePartNos labels "Custom".
                        sTubeValsMin(1) = 0
                        sTubeValsMax = VB6.CopyArray(sTubeValsMin)
                End Select
            End If
        End If

    End Sub


    ''' <summary>
    ''' Mirrors GetExtTubeVals entry for entry: index k of szTubePartNos and szExtTubeDrgKeys
    ''' describes the tube whose length GetExtTubeVals puts at index k. Entries beyond the count are
    ''' not written, so the caller's arrays keep whatever they held there.
    ''' </summary>
    Public Sub GetExtTubePartNos(ByRef nLensType As Short, ByRef nCameraAdapter As Short, ByRef nFocusType As Short _
        , ByRef bMeVisC As Boolean, ByRef szTubePartNos() As String, ByRef szExtTubeDrgKeys() As String, bdDFineHRM54 As Boolean)
        Dim nTubesAvailable As Short
        Dim bCameraAdapterM72M90M95M35TFLM48TFLII As Boolean
        Dim nNosTubesAvailable As Integer
        Dim nItem As Integer

        If nLensType = CyneTiaLensType.enLT_CCDMacroFixed Then
            nTubesAvailable = 0 '2017
        ElseIf nLensType = CyneTiaLensType.enLT_CCDFocusing Then
            nTubesAvailable = GetExtTubeOptionsNos(nLensType, nCameraAdapter, nFocusType, bMeVisC, bdDFineHRM54)
            If bMeVisC Then
                szTubePartNos(1) = "Ext. Ring 0.5mm"
                szTubePartNos(2) = "Ext. Ring 1mm"
                szTubePartNos(3) = "Ext. Ring 5mm"
                szTubePartNos(4) = "Ext. Ring 10mm"
                szTubePartNos(5) = "Ext. Ring 20mm"
                szTubePartNos(6) = "Ext. Ring 40mm"
                szExtTubeDrgKeys(1) = "ext_tube_pentax_0_5mm"
                szExtTubeDrgKeys(2) = "ext_tube_pentax_1mm"
                szExtTubeDrgKeys(3) = "ext_tube_pentax_5mm"
                szExtTubeDrgKeys(4) = "ext_tube_pentax_10mm"
                szExtTubeDrgKeys(5) = "ext_tube_pentax_20mm"
                szExtTubeDrgKeys(6) = "ext_tube_pentax_40mm"

            ElseIf TEMP0809_ShowFMountRings() Then
                szTubePartNos(1) = "1094.2408.xxx.012"
                szTubePartNos(2) = "1094.2408.xxx.020"
                szTubePartNos(3) = "1094.2408.xxx.030"
                szExtTubeDrgKeys(1) = "ext_tube_pentax_0_5mm"
                szExtTubeDrgKeys(2) = "ext_tube_pentax_1mm"
                szExtTubeDrgKeys(3) = "ext_tube_pentax_5mm"
            Else
                'NONE
            End If
        Else
            bCameraAdapterM72M90M95M35TFLM48TFLII = Systems.IsCA_M72M90M95(nCameraAdapter)

            nTubesAvailable = GetExtTubeOptionsNos(nLensType, nCameraAdapter, nFocusType, bMeVisC, bdDFineHRM54)
            If nTubesAvailable > 0 Then
                Select Case nFocusType
                    Case CyneTiaFocusType.enFT_ModularFocus
                        If Not bCameraAdapterM72M90M95M35TFLM48TFLII Then
                            szTubePartNos(1) = "2408-009-113-00"
                            szTubePartNos(2) = "2408-009-123-00"
                            szTubePartNos(3) = "2408-009-122-00"
                            szExtTubeDrgKeys(1) = "ext_tube_mod_focus_25mm"
                            szExtTubeDrgKeys(2) = "ext_tube_mod_focus_60mm"
                            szExtTubeDrgKeys(3) = "ext_tube_mod_focus_87_5mm"
                        Else
                            ' Modular Focus on an accepted adapter delegates to the shared helper
                            ' at slot 1; the same helper serves Smart Focus and the second Clamp54
                            ' slot.
                            GetExtTubePartNosM72M90M95(nCameraAdapter, 1, szTubePartNos, szExtTubeDrgKeys)
                        End If

                    Case CyneTiaFocusType.enFT_SmartFocus
                        If Not bCameraAdapterM72M90M95M35TFLM48TFLII Then
                            If bdDFineHRM54 Then
                                szTubePartNos(1) = "2408-021-117-00"
                                szTubePartNos(2) = "2408-021-118-00"
                                szTubePartNos(3) = "2408-021-119-00"
                                szExtTubeDrgKeys(1) = "ext_tube_smart_focus_12mm"
                                szExtTubeDrgKeys(2) = "ext_tube_smart_focus_24mm"
                                szExtTubeDrgKeys(3) = "ext_tube_smart_focus_48mm"
                            Else
                                szTubePartNos(1) = "2408-021-108-00"
                                szTubePartNos(2) = "2408-021-109-00"
                                szTubePartNos(3) = "2408-021-110-00"
                                szTubePartNos(4) = "2408-021-111-00"
                                szExtTubeDrgKeys(1) = "ext_tube_smart_focus_12mm"
                                szExtTubeDrgKeys(2) = "ext_tube_smart_focus_24mm"
                                szExtTubeDrgKeys(3) = "ext_tube_smart_focus_48mm"
                                szExtTubeDrgKeys(4) = "ext_tube_smart_focus_120mm"
                            End If
                        Else
                            nItem = 1
                            GetExtTubePartNosM72M90M95(nCameraAdapter, nItem, szTubePartNos, szExtTubeDrgKeys)
                        End If
                    Case CyneTiaFocusType.enFT_FocusAdapter
                        szTubePartNos(1) = "2408-005-106-00" '25mm
                        szExtTubeDrgKeys(1) = "fas_ext_tube_106"
                    Case CyneTiaFocusType.enFT_FocusUnit
                        'No ext tube
                    Case CyneTiaFocusType.enFT_FocusTubeInspec
                        'No ext tube
                    Case CyneTiaFocusType.enFT_FocusClamp54
                        'Fixed length clamp item is listed in Fixed length adaptors'
                        'N.B. It works (just) at the far end
                        nNosTubesAvailable = 1
                        ' Slot 1 holds the fixed Clamp54 tube for every adapter; slot 2 is added
                        ' only for accepted adapters.
                        szTubePartNos(nNosTubesAvailable) = "2408-006-103-00"
                        szExtTubeDrgKeys(nNosTubesAvailable) = "fclamp_ext_tube_103"
                        If Not bCameraAdapterM72M90M95M35TFLM48TFLII Then
                        Else
                            nNosTubesAvailable = 2
                            GetExtTubePartNosM72M90M95(nCameraAdapter, nNosTubesAvailable, szTubePartNos, szExtTubeDrgKeys)
                        End If
                    Case CyneTiaFocusType.enFT_FocusUnitHR54
                        szTubePartNos(1) = "2408-025-106-00"
                        szTubePartNos(2) = "2408-025-107-00"
                        szTubePartNos(3) = "2408-025-108-00"
                        szTubePartNos(4) = "2408-025-109-00"
                        szExtTubeDrgKeys(1) = "fUnitHR_ext_tube_106"
                        szExtTubeDrgKeys(2) = "fUnitHR_ext_tube_107"
                        szExtTubeDrgKeys(3) = "fUnitHR_ext_tube_108"
                        szExtTubeDrgKeys(4) = "fUnitHR_ext_tube_109"

                    Case CyneTiaFocusType.enFT_DIY
                        ' DIY gets a part label but no drawing key, so szExtTubeDrgKeys(1) keeps
                        ' its previous content.
                        szTubePartNos(1) = "Custom"
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one tube at nItem: M72 and M95 get their own parts and any other adapter, not only
    ''' M90, gets the third part. All three share one drawing key.
    ''' </summary>
    Private Sub GetExtTubePartNosM72M90M95(ByVal nCameraAdapter As CyneTiaCameraAdapt, ByVal nItem As Integer, ByRef szTubePartNos() As String, ByRef szExtTubeDrgKeys() As String)
        If nCameraAdapter = CyneTiaCameraAdapt.enCA_M72 Then
            szTubePartNos(nItem) = "2408-009-135-00"
            szExtTubeDrgKeys(nItem) = ("ext_tube_m72")
        ElseIf nCameraAdapter = CyneTiaCameraAdapt.enCA_M95 Then
            szTubePartNos(nItem) = "2408-009-156-00"
            szExtTubeDrgKeys(nItem) = ("ext_tube_m72")
        Else
            '(nCameraAdapter = CyneTiaCameraAdapt.enCA_M90)
            szTubePartNos(nItem) = "2408-009-167-00"
            szExtTubeDrgKeys(nItem) = ("ext_tube_m72")
        End If
    End Sub

    ''' <summary>
    ''' Only enFT_FocusUnit is stored; calls for any other type change nothing. The one flag also
    ''' enables the focus adapter in UsableFocusTypes.
    ''' </summary>
    Public Sub ReqsSetUseFocusType(ByVal nFocusType As CyneTiaFocusType, ByVal bUsable As Boolean)
        If nFocusType = CyneTiaFocusType.enFT_FocusUnit Then
            mbUseFocusUnit = bUsable
        End If
    End Sub

    ''' <summary>
    ''' Returns the stored flag for Focus Unit and False, the Boolean default, for every other type.
    ''' </summary>
    Public Function ReqsGetUseFocusType(ByVal nFocusType As CyneTiaFocusType) As Boolean
        Select Case nFocusType
            Case CyneTiaFocusType.enFT_FocusUnit
                Return mbUseFocusUnit
            Case Else
                'Not applicable
        End Select
    End Function

    ''' <summary>
    ''' Mask applied at the end of GetFocusTypesForLens. The range -1 to 1 covers not-needed,
    ''' Modular and Smart; those, the tube, DIY, Clamp54 and HR54 are always allowed, while focus
    ''' adapter and focus unit follow mbUseFocusUnit. A number outside -1 to 7 matches nothing and
    ''' returns False.
    ''' </summary>
    Private Function UsableFocusTypes(ByVal nFocusType As CyneTiaFocusType) As Boolean
        Select Case CInt(nFocusType)
            Case CyneTiaFocusType.enFT_NotNeeded To CyneTiaFocusType.enFT_SmartFocus _
                , CyneTiaFocusType.enFT_FocusTubeInspec _
                , CyneTiaFocusType.enFT_DIY
                Return True
            Case CyneTiaFocusType.enFT_FocusAdapter _
                , CyneTiaFocusType.enFT_FocusUnit
                Return mbUseFocusUnit
            Case CyneTiaFocusType.enFT_FocusClamp54
                Return True
            Case CyneTiaFocusType.enFT_FocusUnitHR54
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Writes one flag per focus type into bFocusTypes, type t at index t - nTypeOffset; with
    ''' nTypeOffset -1 the types -1 to 7 fill indexes 0 to 8, so the array needs nine slots from
    ''' that base. It clears all nine, sets what family and name allow, applies part-number
    ''' exclusions, then ANDs each with UsableFocusTypes. Example: a plain large-format lens gets
    ''' types 0 to 3, and with mbUseFocusUnit False only Modular and Smart remain.
    ''' </summary>
    Public Sub GetFocusTypesForLens(ByRef nLensType As Short, ByRef szLensName As String, ByVal szPartNos As String, ByRef bFocusTypes() As Boolean, ByVal nTypeOffset As Short)
        Dim i As Short
        Dim j As Integer
        Dim szcase As String

        '#############################################################################################
        'Focus Type sequence:
        'enFT_NotNeeded = -1
        'EnFT_ModularFocus = 0
        'EnFT_SmartFocus
        'EnFT_FocusAdapter
        'EnFT_FocusUnit
        'EnFT_FocusTubeInspec
        'EnFT_FocusClamp54
        'EnFT_FocusUnitHR54
        'EnFT_DIY
        '############################################################################################
        'Clear all
        For i = -1 To 7
            ' Clearing first matters because the branches below only set flags; without it a
            ' reused array would keep flags from an earlier lens.
            bFocusTypes(i - nTypeOffset) = False
        Next i
        'Overrides
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            ' Every family other than large-format may run without a focuser; only names passing
            ' IsLensInspecFloat also get Modular Focus.
            bFocusTypes(-1 - nTypeOffset) = True 'enFT_NotNeeded = -1
            If IsLensInspecFloat(szLensName) Then
                bFocusTypes(0 - nTypeOffset) = True
            End If
        Else
            'Lenses suitable for Mod Foc
            If Not IsLensInspec_DFine(szLensName) Then
                bFocusTypes(0 - nTypeOffset) = True 'enFT_ModularFocus = 0
                bFocusTypes(1 - nTypeOffset) = True 'enFT_SmartFocus = 1
                bFocusTypes(2 - nTypeOffset) = True 'enFT_FocusAdapter
                bFocusTypes(3 - nTypeOffset) = True 'enFT_FocusUnit
                'Have to exclude
                szcase = szPartNos
                ' Part-number exclusions override the four defaults: the first part keeps only
                ' Modular and gains the tube, the second keeps only Modular, and the three parts
                ' in the last list lose just Smart Focus.
                Select Case szcase
                    Case "0703-109-000-20"
                        bFocusTypes(1 - nTypeOffset) = False 'enFT_SmartFocus = 1
                        bFocusTypes(2 - nTypeOffset) = False 'enFT_FocusAdapter
                        bFocusTypes(3 - nTypeOffset) = False 'enFT_FocusUnit
                        bFocusTypes(4 - nTypeOffset) = True 'enFT_FocusTubeInspec

                    Case "0701-404-000-20"
                        bFocusTypes(1 - nTypeOffset) = False
                        bFocusTypes(2 - nTypeOffset) = False
                        bFocusTypes(3 - nTypeOffset) = False
                    Case "0701-389-000-20", "0801-272-000-20", "0801-273-000-20"
                        bFocusTypes(1 - nTypeOffset) = False
                    Case Else
                        'no further exclusions
                End Select
            Else
                ' Names that pass IsLensDFine_M also pass IsLensDFine, so the M test has to sit
                ' inside. Non-M lenses get the tube and the HR54 unit; M lenses get Modular, Smart
                ' and Clamp54, with Clamp54 taken away again for the two 0703-145 parts.
                If IsLensDFine(szLensName) Then
                    If Not IsLensDFine_M(szLensName) Then
                        bFocusTypes(4 - nTypeOffset) = True 'enFT_FocusTubeInspec = 4,
                        bFocusTypes(6 - nTypeOffset) = True 'enFT_FocusUnitHR54
                    Else
                        bFocusTypes(0 - nTypeOffset) = True 'enFT_ModularFocus = 0
                        bFocusTypes(1 - nTypeOffset) = True 'enFT_SmartFocus = 1
                        bFocusTypes(5 - nTypeOffset) = True 'enFT_FocusClamp54
                        If szPartNos = "0703-145-000-20" Or szPartNos = "0703-145-000-30" Then
                            bFocusTypes(5 - nTypeOffset) = False
                        End If
                    End If
                Else
                    ' The remaining names pass IsLensInspec: those IsLensInspec_WorkWithFocusTube
                    ' accepts get the tube as well as Modular, the others Modular alone.
                    If Not IsLensInspec_WorkWithFocusTube(szLensName) Then
                        bFocusTypes(0 - nTypeOffset) = True
                    Else
                        'Have to support this preferably as Insert/Spacer(s)
                        bFocusTypes(4 - nTypeOffset) = True 'enFT_FocusTubeInspec = 4,
                        bFocusTypes(0 - nTypeOffset) = True
                    End If
                End If
            End If
        End If
        'Set opposite for dissallow
        For j = -1 To 7
            ' j is the focus type and i its array slot; the mask is applied per type, so a flag
            ' set above still ends False when its type is not usable.
            i = j - nTypeOffset
            bFocusTypes(i) = bFocusTypes(i) And UsableFocusTypes(CShort(j))
        Next j

    End Sub

    ''' <summary>
    ''' Display name for a focus type, empty for families this focuser set does not serve: only
    ''' large-format lenses, and specials that Lenses.IsInspecFloatOkForFocuser accepts, get a name.
    ''' Smart Focus takes a variant name for four listed part numbers.
    ''' </summary>
    Public Function GetFocusTypeName_MV52imf(ByRef nLensType As Short, ByRef nFocusType As Short, ByVal szLensPartNos As String) As String

        Select Case nLensType
            Case CyneTiaLensType.enLT_CCDLargeFormat
                'allow
            Case CyneTiaLensType.enLT_Specials
                'Allow those that work with Focus Tube
                If Not Lenses.IsInspecFloatOkForFocuser(szLensPartNos, nFocusType) Then
                    Return ""
                End If
            Case Else
                Return ""
        End Select

        Select Case nFocusType
            Case CyneTiaFocusType.enFT_ModularFocus
                Return "Modular Focus"
            Case CyneTiaFocusType.enFT_SmartFocus
                Dim szPartNos As String
                Dim bLensIsDFineHR_M As Boolean

                szPartNos = szLensPartNos
                bLensIsDFineHR_M = (szPartNos = "0703-145-000-20") Or (szPartNos = "0703-145-000-30") _
                    Or (szPartNos = "0703-146-000-20") Or (szPartNos = "0703-146-000-30")

                If bLensIsDFineHR_M Then
                    Return "Smart Focus HR-M"
                Else
                    Return "Smart Focus"
                End If

            Case CyneTiaFocusType.enFT_FocusAdapter
                Return "Focus Adapter"
            Case CyneTiaFocusType.enFT_FocusUnit
                Return "Focus Unit"
            Case CyneTiaFocusType.enFT_FocusTubeInspec
                Return "Focus Tube"
            Case CyneTiaFocusType.enFT_FocusClamp54
                Return "Focus Clamp 54a"
            Case CyneTiaFocusType.enFT_FocusUnitHR54
                Return "Focus Unit HR"
            Case CyneTiaFocusType.enFT_DIY
                Return "Engineered"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Number of focuser variants for a type. The counts line up with the cases
    ''' GetFocuserPartNos_MV52imf can return: Focus Unit has units 1 to 3, and the tube path for
    ''' IsLensInspec names has units 1 to 6 plus a seventh from its Case Else. For large-format
    ''' lenses, not-needed and unknown types match no case and return 0, as DIY does.
    ''' </summary>
    Public Function GetFocuserNosEffective(ByRef nLensType As Short, ByRef nLINOFocusType As Short, ByVal bInspec As Boolean) As Short
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            'Not applicable
            Return 1
        Else
            Select Case nLINOFocusType
                Case CyneTiaFocusType.enFT_ModularFocus
                    Return 1
                Case CyneTiaFocusType.enFT_SmartFocus
                    Return 1
                Case CyneTiaFocusType.enFT_FocusAdapter
                    Return 1
                Case CyneTiaFocusType.enFT_FocusUnit
                    Return 3
                Case CyneTiaFocusType.enFT_FocusTubeInspec
                    If bInspec Then
                        Return 7
                    Else
                        Return 1
                    End If
                Case CyneTiaFocusType.enFT_FocusClamp54
                    Return 1
                Case CyneTiaFocusType.enFT_FocusUnitHR54
                    Return 1
                Case CyneTiaFocusType.enFT_DIY
                    Return 0
                Case Else
                    'UNEXPECTED getFocuserNosEffective
            End Select
        End If
    End Function

    ''' <summary>
    ''' Focuser part for a family, focus type and unit number. Outside large-format, lenses accepted
    ''' by IsInspecFloatOkForFocuser share the Modular Focus part and all others get "---". The part
    ''' returned for the tube is also the key that GetFocuserDistMin_MV52imf and
    ''' GetFocuserDistMax_MV52imf expect in szFocuserPartNosIFT.
    ''' </summary>
    Public Function GetFocuserPartNos_MV52imf(ByRef nLensType As Short, nCameraAdapter As Short, ByRef nFocusType As Short, ByRef nFocusUnitNos As Short, ByRef szLensName As String, ByRef szLensPartNos As String, ByRef bIsReversed As Boolean) As String
        Dim szcase As String

        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            'Lenses that work with Insp Focus Tube
            If Lenses.IsInspecFloatOkForFocuser(szLensPartNos, nFocusType) Then
                Return "2408-009-000-42"
            Else
                Return "---"
            End If
        Else
            Select Case nFocusType
                Case CyneTiaFocusType.enFT_ModularFocus
                    Return "2408-009-000-42"
                Case CyneTiaFocusType.enFT_SmartFocus
                    If IsLensDFine_M(szLensName) Then
                        Return "2408-021-000-46"
                    Else
                        Return "2408-021-000-43"
                    End If
                Case CyneTiaFocusType.enFT_FocusAdapter
                    Return ""
                Case CyneTiaFocusType.enFT_FocusUnit
                    szcase = szLensPartNos
                    ' Eight listed lens parts take one set of focus unit parts and every other
                    ' lens the second set; unit numbers other than 1 to 3 give an empty string.
                    Select Case szcase
                        Case "0701-398-000-40", "0703-096-000-40", "0703-096-000-41", "0703-101-000-40", "0703-028-000-24", "0703-043-000-22", "0703-043-000-20" _
                            , "0701-277-000-40"
                            Select Case nFocusUnitNos
                                Case 1
                                    Return "2408-012-000-35"
                                Case 2
                                    Return "2408-012-000-36"
                                Case 3
                                    Return "2408-012-000-37"
                                Case Else
                                    Return ""
                            End Select
                        Case Else
                            Select Case nFocusUnitNos
                                Case 1
                                    Return "2408-012-000-23"
                                Case 2
                                    Return "2408-012-000-28"
                                Case 3
                                    Return "2408-012-000-29"
                                Case Else
                                    Return ""
                            End Select
                    End Select

                Case CyneTiaFocusType.enFT_FocusTubeInspec
                    ' Name tests run in this order; a tube lens whose name matches none of the
                    ' three returns Nothing, since the empty Else sets no value.
                    If IsLensInspec(szLensName) Then
                        Return GetFocuserPartNos_InspecFocusType_M72M95(szLensPartNos, bIsReversed, nCameraAdapter, nFocusUnitNos)
                    ElseIf IsLensApoRodagonHR(szLensName) Then
                        Return GetFocuserPartNos_InspecFocusType_M72M95(szLensPartNos, bIsReversed, nCameraAdapter, nFocusUnitNos)
                    ElseIf IsLensDFine(szLensName) Then
                        Return GetFocuserPartNos_dFineFocusType_M72M90M95(szLensPartNos, bIsReversed, nCameraAdapter, nFocusUnitNos)
                    Else
                    End If
                Case CyneTiaFocusType.enFT_FocusClamp54
                    Return "2408-006-820-00"
                Case CyneTiaFocusType.enFT_FocusUnitHR54
                    Return "2408-025-000-20"
                Case CyneTiaFocusType.enFT_DIY
                    Return ""
                Case Else
                    Return ""
            End Select
        End If
    End Function

    ''' <summary>
    ''' One part per adapter, for unit 1 only: M72, M90 and M95 each have their own. Another unit
    ''' number on those adapters falls through the empty Case Else and returns Nothing; other
    ''' adapters return an empty string. Each of these parts has its own row in both distance
    ''' tables.
    ''' </summary>
    Private Function GetFocuserPartNos_dFineFocusType_M72M90M95(ByVal szLensPartNos As String, ByVal bIsReversed As Boolean _
            , ByVal nCameraAdapter As CyneTiaCameraAdapt, ByVal nFocusUnitNos As Integer) As String
        Select Case nCameraAdapter
            Case CyneTiaCameraAdapt.enCA_M72
                Select Case nFocusUnitNos
                    Case 1
                        Return "2408-012-000-52"
                    Case Else
                End Select

            Case CyneTiaCameraAdapt.enCA_M90
                Select Case nFocusUnitNos
                    Case 1 'dFine HR
                        Return "2408-012-000-51"
                    Case Else
                End Select

            Case CyneTiaCameraAdapt.enCA_M95
                Select Case nFocusUnitNos
                    Case 1 'dFine HR
                        Return "2408-012-000-50"
                    Case Else
                End Select

            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' M95 has its own six units and every other adapter uses the second table. A unit number
    ''' beyond 6, or below 1, takes the Case Else part, which is how the seventh variant counted by
    ''' GetFocuserNosEffective is reached. The M95 Case Else part carries a trailing asterisk, so
    ''' the distance tables tell it apart from the M95 part of the other helper with the same
    ''' digits, which has different distances (300 against 309.6 minimum).
    ''' </summary>
    Private Function GetFocuserPartNos_InspecFocusType_M72M95(ByVal szLensPartNos As String, ByVal bIsReversed As Boolean _
          , ByVal nCameraAdapter As CyneTiaCameraAdapt, ByVal nFocusUnitNos As Integer) As String

        If nCameraAdapter = CyneTiaCameraAdapt.enCA_M95 Then
            Select Case nFocusUnitNos
                Case 1
                    Return "2408-012-000-43"
                Case 2
                    Return "2408-012-000-41"
                Case 3
                    Return "2408-012-000-45"
                Case 4
                    Return "2408-012-000-48"
                Case 5
                    Return "2408-012-000-46"
                Case 6
                    Return "2408-012-000-49"
                Case Else
                    Return "2408-012-000-50*"
            End Select
        Else
            Select Case nFocusUnitNos
                Case 1
                    Return "2408-012-000-30"
                Case 2
                    Return "2408-012-000-31"
                Case 3
                    Return "2408-012-000-33"
                Case 4
                    Return "2408-012-000-38"
                Case 5
                    Return "2408-012-000-47"
                Case 6
                    Return "2408-012-000-39"
                Case Else
                    Return "2408-012-000-40"
            End Select
        End If

    End Function

    ''' <summary>
    ''' Minimum focuser distance; the Max function has the same cases, so max minus min is the focus
    ''' travel: 25 for Modular (40.8 - 15.8), 12.4 for Smart, 30 for focus unit 1 and 24 for HR54.
    ''' Families other than large-format and accepted specials return 0. For the tube the distance
    ''' comes from the part number in szFocuserPartNosIFT, not from nFocusUnitNos.
    ''' </summary>
    Public Function GetFocuserDistMin_MV52imf(ByRef nLensType As Short, ByRef nCameraAdapter As Integer, ByRef nFocusType As Short, ByRef nFocusUnitNos As Short, ByRef szLensPartNos As String _
        , ByRef bIsReversed As Boolean, szFocuserPartNosIFT As String) As Single
        Dim sVal As Single = 0
        Dim szcase As String

        'Distance = back focal distances of focuser components
        Select Case nLensType
            Case CyneTiaLensType.enLT_CCDLargeFormat
                'Allow
            Case CyneTiaLensType.enLT_Specials
                'Allow those that work with Focus Tube
                If Not Lenses.IsInspecFloatOkForFocuser(szLensPartNos, nFocusType) Then
                    Return 0
                End If
            Case Else
                Return 0
        End Select

        Select Case nFocusType
            Case CyneTiaFocusType.enFT_ModularFocus
                sVal = 15.8

            Case CyneTiaFocusType.enFT_SmartFocus
                sVal = 15

            Case CyneTiaFocusType.enFT_FocusAdapter
                sVal = 0

            Case CyneTiaFocusType.enFT_FocusUnit
                ' Unit numbers other than 1 to 3 leave sVal at 0.
                Select Case nFocusUnitNos
                    Case 1
                        sVal = 63.6
                    Case 2
                        sVal = 93
                    Case 3
                        sVal = 120.7
                    Case Else
                End Select
            Case CyneTiaFocusType.enFT_FocusTubeInspec
                sVal = GetFocuserDistMin_InspecFocusType_V41(szFocuserPartNosIFT, bIsReversed, nCameraAdapter)
            Case CyneTiaFocusType.enFT_FocusClamp54
                'Need test for F-Clamp, d.fine & Inspec
                szcase = szLensPartNos
                ' Clamp54 with the four listed parts returns at once, so the M32 width below is
                ' never added to it; other lenses on Clamp54 keep 0. The Max function returns -1
                ' for the same parts, a travel of 6.5.
                If szcase = "0703-146-000-20" Or szcase = "0703-146-000-30" _
                    Or szcase = "0703-145-000-20" Or szcase = "0703-145-000-30" Then
                    Return -7.5
                End If
            Case CyneTiaFocusType.enFT_FocusUnitHR54
                ' Returns directly, so this value also skips the M32 width.
                Return 31.5
            Case CyneTiaFocusType.enFT_DIY
                sVal = 0
            Case Else
                'do nothing
        End Select
        szcase = szLensPartNos
        ' Added after the Select for any focus type that reached this point, so minimum and
        ' maximum both move by 3.5 and the travel is kept. Example: Modular Focus gives 15.8 + 3.5
        ' = 19.3.
        If szcase = "0801-272-000-20" Or szcase = "0801-273-000-20" Then
            sVal += M32_adaptor_width '#Trombone type adapter
        End If
        Return sVal

    End Function

    ''' <summary>
    ''' Distances keyed by focuser part: each Case pairs the M95 part with the other-adapter part of
    ''' the same unit, so both share one distance. Debug.Assert only fires in debug builds; a
    ''' release build returns the table value for reversed lenses too. An unknown part falls out of
    ''' the Select and returns 0.
    ''' </summary>
    Private Function GetFocuserDistMin_InspecFocusType_V41(ByVal szFocuserPartNos As String, ByVal bIsReversed As Boolean, nCameraAdapter As CyneTiaCameraAdapt) As Single
        Debug.Assert(Not bIsReversed, "26Jul2017 - Reversed lens option not supported. Ignore distance values returned when retrofocus lens")

        Select Case szFocuserPartNos
            Case "2408-012-000-43", "2408-012-000-30"
                Return 108.6 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-41", "2408-012-000-31"
                Return 71 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-46", "2408-012-000-47"
                Return 335 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-45", "2408-012-000-33"
                Return 531 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-48", "2408-012-000-38"
                Return 172.9 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-49", "2408-012-000-39"
                Return 220 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-50*", "2408-012-000-40"
                Return 300 'mm Distance from MvxC lens /adaptor face to sensor face

            Case "2408-012-000-52"
                Return 317.3 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-51"
                Return 309.6 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-50"
                Return 309.6 'mm Distance from MvxC lens /adaptor face to sensor face

            Case Else
        End Select
    End Function

    ''' <summary>
    ''' Same gates and structure as the minimum, with each value extended by the focuser's travel;
    ''' add a case to both when adding one. Example: focus unit 3 runs from 120.7 to 161.4, a travel
    ''' of 40.7.
    ''' </summary>
    Public Function GetFocuserDistMax_MV52imf(ByRef nLensType As Short, ByRef nCameraAdapter As Integer, ByRef nFocusType As Short, ByRef nFocusUnitNos As Short, ByRef szLensPartNos As String _
        , ByRef bIsReversed As Boolean, szFocuserPartNosIFT As String) As Single
        Dim sVal As Single = 0
        Dim szcase As String

        'Distance = back focal distances of focuser components + focuser travel
        Select Case nLensType
            Case CyneTiaLensType.enLT_CCDLargeFormat
                'Allow
            Case CyneTiaLensType.enLT_Specials
                'Allow those that work with Focus Tube
                If Not Lenses.IsInspecFloatOkForFocuser(szLensPartNos, nFocusType) Then
                    Return 0
                End If
            Case Else
                Return 0
        End Select
        Select Case nFocusType
            Case CyneTiaFocusType.enFT_ModularFocus
                sVal = 40.8 'mm extension in ValteLix config
            Case CyneTiaFocusType.enFT_SmartFocus
                sVal = 27.4
            Case CyneTiaFocusType.enFT_FocusAdapter
                sVal = 0
            Case CyneTiaFocusType.enFT_FocusUnit
                Select Case nFocusUnitNos
                    Case 1
                        sVal = 93.6
                    Case 2
                        sVal = 124.5
                    Case 3
                        sVal = 161.4
                    Case Else
                End Select
            Case CyneTiaFocusType.enFT_FocusTubeInspec
                sVal = GetFocuserDistMax_InspecFocusType_V41(szFocuserPartNosIFT, bIsReversed, nCameraAdapter)
            Case CyneTiaFocusType.enFT_FocusClamp54
                'Need test for F-Clamp, d.fine & Inspec
                szcase = szLensPartNos
                If szcase = "0703-146-000-20" Or szcase = "0703-146-000-30" _
                    Or szcase = "0703-145-000-20" Or szcase = "0703-145-000-30" Then
                    Return -1
                End If
            Case CyneTiaFocusType.enFT_FocusUnitHR54
                Return 55.5
            Case CyneTiaFocusType.enFT_DIY
                sVal = 0
            Case Else
                'nothing
        End Select
        szcase = szLensPartNos
        If szcase = "0801-272-000-20" Or szcase = "0801-273-000-20" Then
            ' Same 3.5 shift as in the minimum: the Modular maximum of 40.8 becomes 44.3.
            sVal += M32_adaptor_width
        End If
        Return sVal
    End Function

    ''' <summary>
    ''' Same keys as the minimum table, so each row's difference is that tube's travel: 108.6 to 186
    ''' for the first pair is 77.4. Unknown parts return 0.
    ''' </summary>
    Private Function GetFocuserDistMax_InspecFocusType_V41(ByVal szFocuserPartNos As String, ByVal bIsReversed As Boolean, ByVal nCameraAdapter As CyneTiaCameraAdapt) As Single
        Debug.Assert(Not bIsReversed, "26Jul2017 - Reversed lens option not supported. Ignore distance values returned when retrofocus lens")

        Select Case szFocuserPartNos
            Case "2408-012-000-43", "2408-012-000-30"
                Return 186 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-41", "2408-012-000-31"
                Return 127.6 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-46", "2408-012-000-47"
                Return 390 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-45", "2408-012-000-33"
                Return 589 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-48", "2408-012-000-38"
                Return 256 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-49", "2408-012-000-39"
                Return 330 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-50*", "2408-012-000-40"
                Return 490 'mm Distance from MvxC lens /adaptor face to sensor face

            Case "2408-012-000-52"
                Return 493 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-51"
                Return 481 'mm Distance from MvxC lens /adaptor face to sensor face
            Case "2408-012-000-50"
                Return 493 'mm Distance from MvxC lens /adaptor face to sensor face
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' Lens adapter part; its branches match GetLensAdapterLen_MV52imf and
    ''' GetLensAdapterLen_ModFocus case for case, so part and length stay paired. Outside
    ''' large-format, only lenses accepted by IsInspecFloatOkForFocuser get an adapter, whatever the
    ''' focus type.
    ''' </summary>
    Public Function GetLensAdapterPartNos_MV52imf(ByRef nLensType As Short, ByRef nLINOFocusType As Short, ByRef sEFL As Single, ByRef szLensPartNos As String _
        , bRetro As Boolean) As String
        Dim szcase As String
        Dim szPN As String
        Dim bLensUseVGroove As Boolean

        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            If Lenses.IsInspecFloatOkForFocuser(szLensPartNos, nLINOFocusType) Then
                If szLensPartNos = "0703-116-000-21" Then
                    Return "2408-009-173-00"
                Else
                    Return "2408-009-147-00"
                End If
            Else
                Return ""
            End If
        Else
            Select Case nLINOFocusType
                Case CyneTiaFocusType.enFT_ModularFocus

                    szcase = szLensPartNos
                    ' The two part-number pairs are tested before the EFL limit, so they keep
                    ' their own adapters at any EFL.
                    If szcase = "0703-145-000-20" Or szcase = "0703-145-000-30" Then
                        Return "2408-009-177-00"   '"Ext Adap"
                    ElseIf szcase = "0703-146-000-20" Or szcase = "0703-146-000-30" Then
                        Return "2408-009-176-00"   '"Ext Adap"
                    ElseIf sEFL > MOD_FOC_EFL_LIM_FOR_M32 Then '34.99 Then
                        ' bRetro only matters for the 0703-109 part, which takes the V-groove
                        ' adapter only when not reversed and otherwise reaches the no-adapter case
                        ' below.
                        bLensUseVGroove = IsLensUseVGrooveAdaptorforModFocus_MV52imf(szLensPartNos, bRetro)
                        If bLensUseVGroove Then
                            'M42 Focus Tube adapters used with the Modular Focus option
                            If szLensPartNos = "0703-116-000-21" Then
                                Return "2408-009-173-00" '"Ext Adap"
                            Else
                                Return "2408-009-147-00"   '"Ext Adap"
                            End If
                        Else
                            szPN = Trim(szLensPartNos)

                            ' Eight listed parts share one adapter (length 3.7), one part has its
                            ' own (14.3), one needs none (0), and every other part takes the
                            ' default (also 3.7).
                            Select Case szPN

                                Case "0701-398-000-40", "0703-096-000-40", "0703-096-000-41", "0703-101-000-40", "0703-028-000-24", "0703-043-000-22", "0703-043-000-20" _
                                  , "0701-277-000-40"
                                    Return "2408-009-112-00"   '"Ext Adap"
                                Case "0701-404-000-20"
                                    Return "2408-009-157-00"   '"M42 Focus Adapter (M105xM42)"
                                Case "0703-109-000-20"
                                    Return ""   '"No Adapter needed"
                                Case Else
                                    Return "2408-009-118-00"   '"Adapter"
                            End Select
                        End If
                    Else
                        Return "2408-009-111-00"   '"Adapter"
                    End If

                Case CyneTiaFocusType.enFT_SmartFocus

                    szcase = szLensPartNos
                    ' Smart Focus needs a lens adapter only for the two 0703-145 parts;
                    ' GetLensAdapterLen_MV52imf gives them LEN_LA_HRM54_177, 4.65.
                    If szcase = "0703-145-000-20" Or szcase = "0703-145-000-30" Then
                        Return "2408-009-177-00"   '"Ext Adap"
                    Else
                        Return ""
                    End If

                Case CyneTiaFocusType.enFT_FocusAdapter
                    ' Paired with a length of 3 in GetLensAdapterLen_MV52imf and 5 of fine focus
                    ' in GetLensAdapterFineFocus.
                    Return "2408-005-101-00"
                Case CyneTiaFocusType.enFT_FocusUnit
                    Return ""
                Case CyneTiaFocusType.enFT_FocusTubeInspec
                    Return ""
                Case CyneTiaFocusType.enFT_FocusClamp54
                    szcase = szLensPartNos
                    If szcase = "0703-145-000-20" Or szcase = "0703-145-000-30" Then
                        Return "2408-009-XXX-00"   '"Id not yet known"
                    Else
                        Return ""
                    End If
                Case CyneTiaFocusType.enFT_FocusUnitHR54
                    Return ""
                Case CyneTiaFocusType.enFT_DIY
                    Return ""
                Case Else
                    Return ""
            End Select
        End If

    End Function

    ''' <summary>
    ''' Lens adapter length, gated like the focuser distances: large-format lenses pass, specials
    ''' only when IsInspecFloatOkForFocuser accepts them, other families get 0. Modular Focus defers
    ''' to GetLensAdapterLen_ModFocus; the other types return fixed values, negative for Clamp54
    ''' with the two 0703-145 parts (-4.6).
    ''' </summary>
    Public Function GetLensAdapterLen_MV52imf(ByRef nLensType As Short, ByRef nFocusType As Short, ByVal sEFL As Single, ByVal szLensPartNos As String, bRetro As Boolean) As Single
        Dim szcase As String

        Select Case nLensType
            Case CyneTiaLensType.enLT_CCDLargeFormat
                'Allow
            Case CyneTiaLensType.enLT_Specials
                'Allow some
                If Not Lenses.IsInspecFloatOkForFocuser(szLensPartNos, nFocusType) Then
                    Return 0
                End If
            Case Else
                Return 0
        End Select

        Select Case nFocusType
            Case CyneTiaFocusType.enFT_ModularFocus
                Return GetLensAdapterLen_ModFocus(nLensType, nFocusType, sEFL, szLensPartNos, bRetro)

            Case CyneTiaFocusType.enFT_SmartFocus
                szcase = szLensPartNos
                If szcase = "0703-145-000-20" Or szcase = "0703-145-000-30" Then
                    Return LEN_LA_HRM54_177
                Else
                    Return 0
                End If
            Case CyneTiaFocusType.enFT_FocusAdapter
                Return 3
            Case CyneTiaFocusType.enFT_FocusUnit
                Return 0
            Case CyneTiaFocusType.enFT_FocusTubeInspec
                Return 0
            Case CyneTiaFocusType.enFT_FocusClamp54
                szcase = szLensPartNos
                Select Case szcase
                    Case "0703-145-000-20", "0703-145-000-30"
                        Return -4.6
                    Case Else
                        Return 0
                End Select
            Case CyneTiaFocusType.enFT_FocusUnitHR54
                Return 0
            Case CyneTiaFocusType.enFT_DIY
                Return 0
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Same branch order as the Modular Focus part of GetLensAdapterPartNos_MV52imf: dedicated part
    ''' pairs first, then the EFL limit, the V-groove test and the part-number table. Example: a 50
    ''' mm lens in no list gives 3.7, a 25 mm lens gives -6.5, and the 0703-109 part reversed with
    ''' EFL above the limit gives 0.
    ''' </summary>
    Private Function GetLensAdapterLen_ModFocus(ByRef nLensType As Short, ByRef nFocusType As Short, ByVal sEFL As Single, ByVal szLensPartNos As String, bRetro As Boolean) As Single
        Dim szcase As String
        Dim bLensUseVGroove As Boolean
        Dim szPN As String

        szcase = szLensPartNos
        If szcase = "0703-145-000-20" Or szcase = "0703-145-000-30" Then
            Return LEN_LA_HRM54_177
        ElseIf szcase = "0703-146-000-20" Or szcase = "0703-146-000-30" Then
            Return LEN_LA_HRM54_176
        ElseIf sEFL > MOD_FOC_EFL_LIM_FOR_M32 Then '34.99 Then
            '#'Trombone type adaptor length 5.54mm is already included in the base module
            bLensUseVGroove = IsLensUseVGrooveAdaptorforModFocus_MV52imf(szLensPartNos, bRetro)
            If bLensUseVGroove Then
                If szLensPartNos = "0703-116-000-21" Then
                    '#V-groove type adaptor plus part of M42 thread in relation to the base module
                    Return 15
                Else
                    Return 20
                End If
            Else

                szPN = Trim(szLensPartNos)

                Select Case szPN
                    Case "0701-398-000-40", "0703-096-000-40", "0703-096-000-41", "0703-101-000-40", "0703-028-000-24", "0703-043-000-22", "0703-043-000-20" _
                          , "0701-277-000-40"
                        Return 3.7 '#3.5 (Distance from top of adpt to pt where innerwall increases dia (m42 thrd) + 0.2 for clearance
                    Case "0701-404-000-20"
                        Return 14.3 '#3.5 (Distance from c-mount flange to pt where innerwall increases dia (m42 thrd) + 10.8 m42 x 0.75 thread @ 1mm pitch over 14mm (based on HRL_A_2408-009-013-00)
                    Case "0703-109-000-20"
                        Return 0 '#No Adapter needed
                    Case Else
                        Return 3.7 '#3.5 (Distance from top of adpt to pt where innerwall increases dia (m42 thrd) + 0.2 for clearance
                End Select
            End If
        Else
            Return -6.5 '#5.5 (Distance from c-mount flange to pt where innerwall increases dia (m42 thrd) + 1 to take into account the outer shoulder of the adaptor ring (m42 thrd) + endstop (dummy value)
        End If
    End Function

    ''' <summary>
    ''' Only the focus adapter on a large-format lens has fine focus, 5; every other case, Clamp54
    ''' included, gives 0.
    ''' </summary>
    Public Function GetLensAdapterFineFocus(ByRef nLensType As Short, ByRef nFocusType As Short) As Single
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            Return 0
        Else
            Select Case nFocusType
                Case CyneTiaFocusType.enFT_FocusAdapter
                    Return 5
                Case CyneTiaFocusType.enFT_FocusClamp54
                    Return 0
                Case Else
                    Return 0
            End Select
        End If
    End Function

    ''' <summary>
    ''' Part by prism module choice: none, 1AS and 2PR each map to a part and any other value to an
    ''' empty string. The none and 2PR parts are the ones zGetPrismModulePartNos returns with the
    ''' prism flag set, and the 1AS part is its alternative.
    ''' </summary>
    Public Function GetPrismModulePartNos(ByVal dFineHR As v5_3notes.dFineHRModule) As String
        Select Case dFineHR
            Case v5_3notes.dFineHRModule.dFM_0None
                Return "0703-107-824-00"
            Case v5_3notes.dFineHRModule.dFM_1AS
                Return "0703-130-825-00"
            Case v5_3notes.dFineHRModule.dFM_2PR
                Return "0703-130-823-00"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' With the stored prism flag set, the lens name picks between two parts; without it, the
    ''' alternative part is returned only when bLensHasPrismAlt is True, else an empty string.
    ''' </summary>
    Public Function zGetPrismModulePartNos(ByVal bLensHasPrism As Boolean, ByVal bLensHasPrismAlt As Boolean, ByVal szLensName As String) As String
        'Prism - EFL 106.52mm Transmitter Ø26.16mm, Length 129.5mm (2.4x magnification lens)
        'Prism - EFL 112.97mm Transmitter Ø24.86mm, Length 183.2mm (0.7x magnification lens)
        If Requirements.ReqsGetLensFlag(ValteLixConsts.LensFlags.enLFg_02Prism) Then
            If IsLensDFine(szLensName) Then
                Return "0703-130-823-00"
            Else
                Return "0703-107-824-00"
            End If
        Else
            If bLensHasPrismAlt Then
                Return "0703-130-825-00"
            Else
                Return ""
            End If
        End If
    End Function

    'Prism
    Public Function GetPrismModuleLenOld(ByVal bLensHasPrism As Boolean, ByVal szLensName As String) As Single
        ' 64.5 for names passing IsLensDFine, the combined 48.1 for other prism lenses, and 0
        ' without a prism.
        Const PRISM_B_DFHRHD_CD As Double = 48.1 'Combined Prism for std & HR prism (Also inc 16mm window thickness)

        If bLensHasPrism Then
            If IsLensDFine(szLensName) Then
                Return 64.5 '(dFineHR - only)
            Else
                Return PRISM_B_DFHRHD_CD '"/Std dfhr window thickness )"
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' The module choice wins over the flag: 1AS gives 33.9 and 2PR 65 even when bLensHasPrism is
    ''' False; only the remaining values fall back to 48.1 with a prism or 0 without.
    ''' </summary>
    Public Function GetPrismModuleLen(ByVal bLensHasPrism As Boolean, ByVal dFineHR As v5_3notes.dFineHRModule) As Single
        Select Case dFineHR
            Case v5_3notes.dFineHRModule.dFM_1AS
                Return 33.9
            Case v5_3notes.dFineHRModule.dFM_2PR
                Return 65
            Case Else
                If bLensHasPrism Then
                    Return 48.1
                Else
                    Return 0
                End If
        End Select
    End Function
    ''' <summary>
    ''' Reads the stored prism flag: with it set, 64.5 for names passing IsLensDFine and 48.1 for
    ''' others; without it, 33.4 when bLensHasPrismdFineAlt is True, else 0. Same branch shape as
    ''' zGetPrismModulePartNos, so part and length come from one case.
    ''' </summary>
    Public Function GetPrismModuleLen(ByVal bLensHasPrism As Boolean, ByVal bLensHasPrismdFineAlt As Boolean, ByVal szLensName As String) As Single
        Const PRISM_B_DFHRHD_CD As Double = 48.1 'Combined Prism for std & HR prism (Also inc 16mm window thickness)
        Const PRISM_B_DFHRHD_CD_ALT As Double = 33.4 'Combined Prism for std & HR prism (Also inc 16mm window thickness) MM Laser - alt part

        If Requirements.ReqsGetLensFlag(ValteLixConsts.LensFlags.enLFg_02Prism) Then
            If IsLensDFine(szLensName) Then
                Return 64.5 '(dFineHR - only)
            Else
                Return PRISM_B_DFHRHD_CD '"/Std dfhr window thickness )"
            End If
        Else
            If bLensHasPrismdFineAlt Then
                Return PRISM_B_DFHRHD_CD_ALT '"/Std dfhr window thickness )"

            Else
                Return 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Denylist: four listed parts have no retro ring, and every other string, an empty or unknown
    ''' part number included, counts as having one.
    ''' </summary>
    Public Function LensHasRetroRing(ByRef szPartNos As String) As Boolean
        'True returned if Lens HAS retro ring
        Select Case szPartNos
            'No Retro Ring
            Case "0703-082-000-20", "0703-083-000-20", "0703-084-000-20", "0703-085-000-20"
                Return False

            'Else Retro Ring
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Makes no LensHasRetroRing check; GetRetroRingLen does, while this returns a ring part even
    ''' for the four parts without one.
    ''' </summary>
    Public Function GetRetroRingPartNos(ByVal szLensPartNos As String) As String
        If szLensPartNos = "0703-109-000-20" Then
            Return "2408-009-152-00"
        Else
            Return "2408-009-158-00"
        End If
    End Function

    ''' <summary>
    ''' Only large-format lenses contribute: 7 for 0703-109, 1.1 for any other part with a ring, 0
    ''' for the four without.
    ''' </summary>
    Public Function GetRetroRingLen(ByRef nLensType As Short, ByRef szLensPartNos As String) As Single
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            Return 0
        Else
            If LensHasRetroRing(szLensPartNos) Then
                If szLensPartNos = "0703-109-000-20" Then
                    Return 7
                Else
                    Return 1.1
                End If
            Else
                'No Retro Ring
                Return 0
            End If
        End If
    End Function

    ''' <summary>
    ''' True only for the four line-scan sizes; both area-format groups return False, and a value
    ''' outside SpecImgSize matches no Case and also gives False, the Boolean default.
    ''' </summary>
    Public Function IsStandardSensorLinear(ByRef nSensorStandard As Short) As Boolean
        Select Case nSensorStandard

            '4 x 3 Sensor sizes (Standard Video & Photo formats)
            Case SpecImgSize.enSIS_a_Cust _
            , SpecImgSize.enSIS_d_0_555 _
            , SpecImgSize.enSIS_e_0_666 _
            , SpecImgSize.enSIS_i_1_333 _
            , SpecImgSize.enSIS_g_35mm _
            , SpecImgSize.enSIS_n_APS_C

                'Standard video formats using the 4:3 aspect ratio
                Return False

            Case SpecImgSize.enSIS_b_0_333 _
            , SpecImgSize.enSIS_c_0_5 _
            , SpecImgSize.enSIS_f_1_0 _
            , SpecImgSize.enSIS_h_0_25

                Return False

            'Line Scan sensors
            Case SpecImgSize.enSIS_j_ls8k_7u _
            , SpecImgSize.enSIS_k_ls12k_5u _
            , SpecImgSize.enSIS_l_ls12k_5_2u _
            , SpecImgSize.enSIS_m_ls16k_5u

                Return True

        End Select
    End Function

    ''' <summary>
    ''' Compact labels: the doubled quote inside each literal yields a single inch mark in the text.
    ''' ChrW(&amp;HB5) is the Unicode micro sign, so the line-scan labels give pixel sizes in
    ''' micrometres.
    ''' </summary>
    Public Function GetNameSpecImgSizeShort(ByRef nItem As SpecImgSize) As String

        Select Case nItem
            Case SpecImgSize.enSIS_a_Cust
                Return "Custom"
            Case SpecImgSize.enSIS_b_0_333
                Return "1/3"" CCD"
            Case SpecImgSize.enSIS_c_0_5
                Return "1/2"" CCD"
            Case SpecImgSize.enSIS_d_0_555
                Return "1/1.8"" CCD"
            Case SpecImgSize.enSIS_e_0_666
                Return "2/3"" CCD"
            Case SpecImgSize.enSIS_f_1_0
                Return "1"" CCD"
            Case SpecImgSize.enSIS_g_35mm
                Return "35mm"
            Case SpecImgSize.enSIS_h_0_25
                Return "1/4"" CCD"
            Case SpecImgSize.enSIS_i_1_333
                Return "4/3"" CCD"
            Case SpecImgSize.enSIS_j_ls8k_7u
                Return "8k 7" & ChrW(&HB5) & "m ls"
            Case SpecImgSize.enSIS_k_ls12k_5u
                Return "12k 5" & ChrW(&HB5) & "m ls"
            Case SpecImgSize.enSIS_l_ls12k_5_2u
                Return "12k 5.2" & ChrW(&HB5) & "m TDI ls"
            Case SpecImgSize.enSIS_m_ls16k_5u
                Return "16k 5" & ChrW(&HB5) & "m ls"
            Case SpecImgSize.enSIS_n_APS_C
                Return "APS-C"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Long labels used by FillComboSpecImgSize; same cases as the short form with inch and line
    ''' scan written out. Takes a Short so the value from SensorDisplayOrderToSensorItem can be
    ''' passed straight in.
    ''' </summary>
    Public Function GetNameSpecImgSize(ByRef nItem As Short) As String

        Select Case nItem
            Case SpecImgSize.enSIS_a_Cust
                Return "Custom"
            Case SpecImgSize.enSIS_b_0_333
                Return "1/3 inch CCD"
            Case SpecImgSize.enSIS_c_0_5
                Return "1/2 inch CCD"
            Case SpecImgSize.enSIS_d_0_555
                Return "1/1.8 inch CCD"
            Case SpecImgSize.enSIS_e_0_666
                Return "2/3 inch CCD"
            Case SpecImgSize.enSIS_f_1_0
                Return "1 inch CCD"
            Case SpecImgSize.enSIS_g_35mm
                Return "35mm"
            Case SpecImgSize.enSIS_h_0_25
                Return "1/4 inch CCD"
            Case SpecImgSize.enSIS_i_1_333
                Return "4/3 inch CCD"
            Case SpecImgSize.enSIS_j_ls8k_7u
                Return "8k 7" & ChrW(&HB5) & "m line scan"
            Case SpecImgSize.enSIS_k_ls12k_5u
                Return "12k 5" & ChrW(&HB5) & "m line scan"
            Case SpecImgSize.enSIS_l_ls12k_5_2u
                Return "12k 5.2" & ChrW(&HB5) & "m TDI line scan"
            Case SpecImgSize.enSIS_m_ls16k_5u
                Return "16k 5" & ChrW(&HB5) & "m line scan"
            Case SpecImgSize.enSIS_n_APS_C
                Return "APS-C"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Names indexed by SpecObjType; any other value gives an empty label.
    ''' </summary>
    Public Function GetNameSpecObjType(ByRef nItem As Short) As String

        Select Case nItem
            Case SpecObjType.enSOT_size
                Return "Object Size"
            Case SpecObjType.enSOT_mag
                Return "Magnification"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Names for rows 0 to 2 of FillComboSpecObjSizeDim; enSOS_undefined and other values give an
    ''' empty label.
    ''' </summary>
    Public Function GetNameSpecObjSizeDim(ByRef nItem As Short) As String

        Select Case nItem
            Case SpecObjSizeDim.enSOS_height
                Return "Height"
            Case SpecObjSizeDim.enSOS_width
                Return "Width"
            Case SpecObjSizeDim.enSOS_dia
                Return "Full diameter"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Names for the two SpecCong rows; other values give an empty label.
    ''' </summary>
    Public Function GetNameSpecObjCong(ByRef nItem As Short) As String
        Select Case nItem
            Case SpecCong.enSC_FrontWD
                Return "Free Working Distance"
            Case SpecCong.enSC_TotalWD
                Return "Total Working Distance"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Only the 5% label names what the tolerance is measured against; the others give just the
    ''' percentage.
    ''' </summary>
    Public Function GetResOptEFLName(ByRef nItem As Short) As String
        Select Case nItem
            Case ResOptEFL.enROE_05
                Return "<5% of theory value"
            Case ResOptEFL.enROE_10
                Return "<10% "
            Case ResOptEFL.enROE_15
                Return "<15% "
            Case ResOptEFL.enROE_20
                Return "<20% "
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Turns the stored tolerance choice into a fraction: enROE_15 gives 0.15. A stored value
    ''' outside the enum matches nothing and returns 0.
    ''' </summary>
    Public Function GetResOptEFLVal() As Single
        Select Case Requirements.ReqsGetResOptEFL()
            Case ResOptEFL.enROE_05
                GetResOptEFLVal = 0.05
            Case ResOptEFL.enROE_10
                GetResOptEFLVal = 0.1
            Case ResOptEFL.enROE_15
                GetResOptEFLVal = 0.15
            Case ResOptEFL.enROE_20
                GetResOptEFLVal = 0.2
        End Select
    End Function

    ''' <summary>
    ''' Specials need an adapter only when IsLensRodagonM42 matches the name or
    ''' IsInspecFloatOkForFocuser accepts the part; every other family needs one, except with the
    ''' focus adapter on M42.
    ''' </summary>
    Public Function IsCameraAdaptorNeeded_MV52imf(ByRef nLensFamily As Short, ByVal szLensName As String, ByRef nCameraAdapter As Short, ByRef nFocusType As Short, ByVal szLensPartNos As String) As Boolean
        If nLensFamily = CyneTiaLensType.enLT_Specials Then
            If IsLensRodagonM42(szLensName) Then
                Return True
            ElseIf Lenses.IsInspecFloatOkForFocuser(szLensPartNos, nFocusType) Then
                Return True
            Else
                Return False
            End If
        Else
            If nFocusType = CyneTiaFocusType.enFT_FocusAdapter Then
                If nCameraAdapter = CyneTiaCameraAdapt.enCA_M42 Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Upper-cases the name but not szType, so the type text must be passed already upper-case; it
    ''' matches anywhere in the name, since InStr gives a 1-based position or 0.
    ''' </summary>
    Private Function IsLensOfType(ByVal szLensName As String, ByVal szType As String) As Boolean
        If InStr(UCase(szLensName), szType) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Fixed-marker substring test on the upper-cased name; an empty name gives False.
    ''' </summary>
    Public Function IsLensFloX(ByVal szLensName As String) As Boolean
        If InStr(UCase(szLensName), "FLO.X") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsLensRogonar(ByVal szLensName As String) As Boolean
        If InStr(UCase(szLensName), "ROGONAR-S") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Also True for every name that IsLensApoRodagonHR, IsLensRodagonM42 or IsLensRodagonF
    ''' accepts, since each of their markers contains this one.
    ''' </summary>
    Public Function IsLensRodagon(ByVal szLensName As String) As Boolean
        If InStr(UCase(szLensName), "RODAGON") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsLensApoRodagonHR(ByVal szLensName As String) As Boolean
        If InStr(UCase(szLensName), "APO-RODAGON HR") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsLensRodagonM42(ByVal szLensName As String) As Boolean
        If InStr(UCase(szLensName), "RODAGON M42") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsLensRodagonF(ByVal szLensName As String) As Boolean
        If InStr(UCase(szLensName), "RODAGON F") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Also True for every name IsLensDFine_M accepts, because this marker is the start of that
    ''' one; test the M form inside this one, as GetFocusTypesForLens does.
    ''' </summary>
    Public Function IsLensDFine(ByRef szLensName As String) As Boolean
        If InStr(UCase(szLensName), "D.FINE HR") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsLensDFine_M(ByRef szLensName As String) As Boolean
        If InStr(UCase(szLensName), "D.FINE HR-M") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' True when either marker is present; GetFocusTypesForLens and IsLensOKForCameraAdapter use it
    ''' to send both groups into one branch and split them there.
    ''' </summary>
    Public Function IsLensInspec_DFine(ByRef szLensName As String) As Boolean
        If IsLensInspec(szLensName) Then
            Return True
        ElseIf IsLensDFine(szLensName) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsLensInspec(ByRef szLensName As String) As Boolean
        If InStr(UCase(szLensName), "INSPEC") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Both markers are required, in any order in the name.
    ''' </summary>
    Private Function IsLensInspecFloat(ByRef szLensName As String) As Boolean
        If Not IsLensInspec(szLensName) Then
            Return False
        ElseIf InStr(UCase(szLensName), "FLOAT") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The first test upper-cases the name, but the three designation tests match the name as
    ''' written, so their letter case must match exactly.
    ''' </summary>
    Private Function IsLensInspec_WorkWithFocusTube(ByRef szLensName As String) As Boolean
        If IsLensInspec(szLensName) Then
            If InStr(UCase(szLensName), "L 5.6") > 0 Then
                Return True
            ElseIf InStr(szLensName, "105 3x") > 0 Or InStr(szLensName, "105 3.5x") > 0 Or InStr(szLensName, "105 5x") > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Also True for names IsLensMeVisCF accepts, since that marker extends this one.
    ''' </summary>
    Public Function IsLensMeVisC(ByRef szLensName As String) As Boolean
        If InStr(UCase(szLensName), "MEVIS-C") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsLensMeVisCF(ByRef szLensName As String) As Boolean
        If InStr(UCase(szLensName), "MEVIS-CF") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Allowlist of parts that use the V-groove adapter under Modular Focus; the 0703-109 part uses
    ''' it only when not reversed. The 0703-145 parts return True, but both adapter functions test
    ''' those parts first, so their own adapter is chosen. Unknown parts return False.
    ''' </summary>
    Public Function IsLensUseVGrooveAdaptorforModFocus_MV52imf(ByVal szPartNos As String, ByVal bRetro As Boolean) As Boolean
        Select Case szPartNos
            Case "0703-082-000-20", "0703-083-000-20", "0703-084-000-20", "0703-085-000-20", "0703-104-000-20", "0703-105-000-20" _
                , "0703-095-000-21", "0703-107-000-20", "0703-102-000-20", "0703-108-000-20"
                Return True
            Case "0703-116-000-21", "0703-114-000-20"
                Return True
            Case "0703-109-000-20"
                Return Not bRetro
            Case "0703-145-000-20", "0703-145-000-30"
                Return True
            Case "0703-146-000-20", "0703-146-000-30"
                Return False
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Checks run in a fixed order and the first match decides, so a name carrying two markers gets
    ''' the earlier result; an unrecognised name keeps the starting 20. Sub-types under the
    ''' IsLensInspec marker are told apart by longer marker text through IsLensOfType. Example: a
    ''' name with the L 4 marker and part 0019-002-000-50 gives 60, the same name with another part
    ''' 50.
    ''' </summary>
    Public Function GetLensMaxLpmm(ByVal szPartCode As String, ByVal szLensName As String) As Single
        Dim sLpmm As Single = 20

        If IsLensDFine(szLensName) Then
            sLpmm = 80
        ElseIf IsLensInspec(szLensName) Then
            If IsLensOfType(szLensName, "INSPEC.X M") Then
                sLpmm = 40
            ElseIf IsLensOfType(szLensName, "INSPEC.X L 3.5") Then
                Select Case szPartCode
                    Case "0703-114-000-20", "0703-116-000-21"
                        sLpmm = 50
                    Case Else
                        sLpmm = 40
                End Select
            ElseIf IsLensOfType(szLensName, "INSPEC.X L 4") Then
                Select Case szPartCode
                    Case "0019-002-000-50", "0019-003-000-50"
                        sLpmm = 60
                    Case Else
                        sLpmm = 50
                End Select
            ElseIf IsLensOfType(szLensName, "INSPEC.X L 5.6") Then
                sLpmm = 72
            Else
                sLpmm = 40
            End If
        ElseIf IsLensMeVisC(szLensName) Then
            sLpmm = 80
        ElseIf IsLensRodagon(szLensName) Then
            If IsLensOfType(szLensName, "APO") Then
                If szPartCode = "0703-109-000-20" Then
                    sLpmm = 80
                Else
                    sLpmm = 40
                End If
            Else
                sLpmm = 40
            End If
        ElseIf IsLensRogonar(szLensName) Then
            sLpmm = 40
        ElseIf IsLensFloX(szLensName) Then
            sLpmm = 100
        Else
            sLpmm = 20
        End If
        Return sLpmm
    End Function

    ''' <summary>
    ''' Rules in priority order: S-Mount allows only not-needed focus; Focus Unit needs M72; the
    ''' tube needs M72 or M95 when bFocusTubeInspec is set, otherwise whatever IsCA_M72M90M95
    ''' accepts; the focus adapter needs C, F or M42; HR54 needs M72, M58, M95 or M90. Clamp54 and
    ''' every remaining type pass on any other adapter. Example: HR54 on C-Mount gives False,
    ''' Clamp54 on M90 True.
    ''' </summary>
    Public Function IsFocusTypeOKForCameraAdapter(ByRef nCameraAdapter As CyneTiaCameraAdapt, ByRef nFocusType As CyneTiaFocusType, ByVal bFocusTubeInspec As Boolean) As Boolean
        If nCameraAdapter = CyneTiaCameraAdapt.enCA_SMount Then
            If nFocusType = CyneTiaFocusType.enFT_NotNeeded Then
                Return True
            Else
                Return False
            End If
        ElseIf nFocusType = CyneTiaFocusType.enFT_FocusUnit Then
            If nCameraAdapter = CyneTiaCameraAdapt.enCA_M72 Then
                Return True
            Else
                Return False
            End If
        ElseIf nFocusType = CyneTiaFocusType.enFT_FocusTubeInspec Then
            If bFocusTubeInspec Then
                If nCameraAdapter = CyneTiaCameraAdapt.enCA_M72 Or nCameraAdapter = CyneTiaCameraAdapt.enCA_M95 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return Systems.IsCA_M72M90M95(nCameraAdapter)
            End If
        Else
            If nFocusType = CyneTiaFocusType.enFT_FocusAdapter Then
                Select Case nCameraAdapter
                    Case CyneTiaCameraAdapt.enCA_CMount, CyneTiaCameraAdapt.enCA_FMount, CyneTiaCameraAdapt.enCA_M42
                        Return True
                    Case CyneTiaCameraAdapt.enCA_M35TFL
                        Return False
                    Case Else
                        Return False
                End Select
            End If
            If nFocusType = CyneTiaFocusType.enFT_FocusClamp54 Then
                Select Case nCameraAdapter
                    Case CyneTiaCameraAdapt.enCA_FMount
                        Return True
                    Case CyneTiaCameraAdapt.enCA_SMount
                        Return False
                    Case Else
                        Return True
                End Select
            End If
            If nFocusType = CyneTiaFocusType.enFT_FocusUnitHR54 Then
                Select Case nCameraAdapter
                    Case CyneTiaCameraAdapt.enCA_M72, CyneTiaCameraAdapt.enCA_M58, CyneTiaCameraAdapt.enCA_M95, CyneTiaCameraAdapt.enCA_M90
                        Return True
                    Case Else
                        Return False
                End Select
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Per family: fixed macro lenses only on C-Mount; focusing lenses by name, each name type on
    ''' one adapter and unknown names rejected; specials by name, with S-Mount open only to names
    ''' passing IsLensFloX; the two custom families delegate to their configuration modules.
    ''' Remaining families pass, except names passing IsLensDFine but not IsLensDFine_M, which need
    ''' M72, M95, M90 or M58.
    ''' </summary>
    Public Function IsLensOKForCameraAdapter(ByRef nCameraAdapter As CyneTiaCameraAdapt, ByRef tLens As Lenses.LensData) As Boolean
        Dim nLensFamily As Short = tLens.n_LensFamily
        Dim szName As String = tLens.szName
        Dim szPartNos As String = tLens.szPartNos

        If nLensFamily = CyneTiaLensType.enLT_CCDMacroFixed Then
            If nCameraAdapter = CyneTiaCameraAdapt.enCA_CMount Then
                Return True
            Else
                Return False
            End If
        ElseIf nLensFamily = CyneTiaLensType.enLT_CCDFocusing Then
            If IsLensMeVisC(szName) Then
                If nCameraAdapter = CyneTiaCameraAdapt.enCA_CMount Then
                    Return True
                Else
                    Return False
                End If
            ElseIf IsLensInspec(szName) Then
                If nCameraAdapter = CyneTiaCameraAdapt.enCA_FMount Then
                    Return True
                Else
                    Return False
                End If
            ElseIf IsLensRodagonF(szName) Then
                If nCameraAdapter = CyneTiaCameraAdapt.enCA_FMount Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        ElseIf nLensFamily = CyneTiaLensType.enLT_Specials Then
            If nCameraAdapter = CyneTiaCameraAdapt.enCA_SMount Then
                If IsLensFloX(szName) Then
                    Return True
                Else
                    Return False
                End If
            ElseIf IsLensRodagonM42(szName) Then
                If nCameraAdapter = CyneTiaCameraAdapt.enCA_M42 Then
                    Return True
                Else
                    Return False
                End If
            ElseIf IsLensInspec(szName) Then
                ' Both cases return True, so an IsLensInspec special is accepted on any adapter
                ' other than S-Mount.
                Select Case szPartNos
                    Case "0703-116-000-21"
                        Return True
                    Case Else
                        Return True
                End Select
            Else
                Return False
            End If
        ElseIf nLensFamily = CyneTiaLensType.enLT_MagX Then
            Return SystemMagXConfiguration.IsLensOKForCameraAdapter_MagX(nCameraAdapter, szPartNos)
        ElseIf nLensFamily = CyneTiaLensType.enLT_Mivanex Then
            Return SystemMivanexConfiguration.IsLensOKForCameraAdapter_Mivanex(nCameraAdapter, szPartNos)
        ElseIf IsLensInspec_DFine(szName) Then
            If IsLensDFine(szName) Then
                If IsLensDFine_M(szName) Then
                    Return True
                End If
                Select Case nCameraAdapter
                    Case CyneTiaCameraAdapt.enCA_M72, CyneTiaCameraAdapt.enCA_M95, CyneTiaCameraAdapt.enCA_M90
                        Return True
                    Case CyneTiaCameraAdapt.enCA_M58
                        Return True
                    Case Else
                        Return False
                End Select
            End If
            Return True
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Afocal systems are judged by free working distance through PlotMagFWDAfocal with the current
    ''' FWD limit type; others by EFL minus the offset lying inside the theory range, both ends
    ''' inclusive. Example: EFL 50 with offset 2 gives 48, inside 45 to 48, so True.
    ''' </summary>
    Public Function IsSuitableLensEfl_FWD(ByVal bAfocal As Boolean, ByVal sEFLLens As Single, ByVal sEFLLensOffset As Single, ByVal sEFLTheoryMin As Single, ByVal sEFLTheoryMax As Single _
        , ByVal sFWDTheory As Single, ByVal sFWDLens As Single, ByVal sFWDLensMin As Single, ByVal sFWDLensMax As Single) As Boolean
        Dim nLimFWDType As PlotMagFWDAfocal.AfocalLimFWDType
        Dim sEFL As Single

        If bAfocal Then
            nLimFWDType = PlotMagFWDAfocal.SystemsAfocalFWDType()
            Return PlotMagFWDAfocal.IsSuitableLensFWDAfocal(sFWDTheory, sFWDLens, sFWDLensMin, sFWDLensMax, nLimFWDType)
        Else
            sEFL = sEFLLens - sEFLLensOffset
            If sEFL >= sEFLTheoryMin And sEFL <= sEFLTheoryMax Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' One part number is always suitable. For the rest, each set requirement flag can make the
    ''' lens suitable by matching its lens flag, an OR across flags; the standard flag matches only
    ''' a lens with none of the seven listed flags. With the prism flag off, a lens with
    ''' bLensFlag_PrismdFineAlt is accepted anyway. The SWIR-only rule runs last and can turn an
    ''' earlier True back to False.
    ''' </summary>
    Public Function IsSuitableLensType(ByRef tLens As Lenses.LensData) As Boolean
        Dim bSuitable As Boolean = False

        If tLens.szPartNos = "0701-404-000-20" Then
            Return True
        Else
            If Requirements.ReqsGetLensFlag(LensFlags.enLFg_00Standard) Then
                If Not tLens.bLensFlag_NIR And Not tLens.bLensFlag_Prism And Not tLens.bLensFlag_Redundant And Not tLens.bLensFlag_Metal _
                    And Not tLens.bLensFlag_Azimuth And Not tLens.bLensFlag_spare1 And Not tLens.bLensFlag_spare2 Then
                    bSuitable = True
                End If
            End If
            If Requirements.ReqsGetLensFlag(LensFlags.enLFg_01NIR) Then
                If tLens.bLensFlag_NIR Then
                    bSuitable = True
                End If
            End If
            If Requirements.ReqsGetLensFlag(LensFlags.enLFg_02Prism) Then
                If tLens.bLensFlag_Prism Then
                    bSuitable = True
                End If
            Else
                If tLens.bLensFlag_PrismdFineAlt Then
                    bSuitable = True
                End If
            End If
            If Requirements.ReqsGetLensFlag(LensFlags.enLFg_03Redundant) Then
                If tLens.bLensFlag_Redundant Then
                    bSuitable = True
                End If
            End If
            If Requirements.ReqsGetLensFlag(LensFlags.enLFg_04Metal) Then
                If tLens.bLensFlag_Metal Then
                    bSuitable = True
                End If
            End If
            If Requirements.ReqsGetLensFlag(LensFlags.enLFg_05Azimuth) Then
                If tLens.bLensFlag_Azimuth Then
                    bSuitable = True
                End If
            End If
            If Requirements.ReqsGetLensFlag(LensFlags.enLFg_07spare2) Then
                If tLens.bLensFlag_spare2 Then
                    bSuitable = True
                End If
            End If
            If tLens.n_LensFamily = CyneTiaLensType.enLT_Mivanex Then
                If SystemMivanexSWIR.MivanexSWIROnly Then
                    If Not tLens.tAfocalMivanex.bSWIRAlt Then
                        bSuitable = False
                    End If
                End If
            End If
            ' Example: standard flag on and NIR flag off, with a lens flagged NIR only: the
            ' standard test fails and no other test sets bSuitable, so False.
            If bSuitable Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Only large-format lenses can be reversed, minus seven listed parts and any name passing
    ''' IsLensDFine_M; every other family returns False.
    ''' </summary>
    Public Function IsLensReversible(ByRef tLens As Lenses.LensData) As Boolean
        If tLens.n_LensFamily = CyneTiaLensType.enLT_CCDLargeFormat Then
            Select Case tLens.szPartNos
                Case "0703-104-000-20", "0703-105-000-20", "0703-095-000-21", "0703-107-000-20"
                    Return False
                Case "0019-003-000-50", "0019-002-000-50"
                    Return False
                Case "0703-005-000-40"
                    Return False
                Case Else
                    If IsLensDFine_M(tLens.szName) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
        Else
            Return False
        End If
    End Function

    Public Sub AboutRalvefen()
        Dim oApp As CSApplication
        Dim szAddress As String = ""
        Dim szContact As String = ""
        oApp = New CSApplication()
        Dim szTitle As String = Customisation.CustCompanyName() & " " & oApp.Title & ": About..."
        szAddress &= Customisation.CustAboutAddr()
        szContact = Customisation.CustAbout(Customisation.CustomData.CD_AboutTel)
        szContact &= Customisation.CustAbout(Customisation.CustomData.CD_AboutFax)
        szContact &= Customisation.CustAbout(Customisation.CustomData.CD_AboutEmail)
        szContact &= Customisation.CustAbout(Customisation.CustomData.CD_AboutWeb)
        szContact = szContact & Customisation.CustAbout(Customisation.CustomData.CD_AboutTwitter) & vbCrLf
        szContact = szContact & oApp.Copyright & vbCrLf
        szContact &= oApp.Author
        My.Forms.frmAbout.Display(szAddress, szContact)
    End Sub

    ''' <summary>
    ''' Indexes passed to Requirements.ReqsGetLensFlag; IsSuitableLensType tests most of them
    ''' against a matching lens field. Values run 0 to 7.
    ''' </summary>
    Public Enum LensFlags
        enLFg_00Standard = 0
        enLFg_01NIR
        enLFg_02Prism
        enLFg_03Redundant
        enLFg_04Metal
        enLFg_05Azimuth

        enLFg_06MivanexSWIR
        enLFg_07spare2
    End Enum

    ''' <summary>
    ''' Stored camera adapter values in data order, not display order (see CADisplayOrderToAdapter).
    ''' The aliases below share these numbers, so a Select Case on an alias acts on the base value,
    ''' and turning a value back into its name can yield any of the names sharing it. Loops here run
    ''' to enCA_M48TFLII, so a new adapter must follow it and those bounds move with it.
    ''' </summary>
    Public Enum CyneTiaCameraAdapt As Short
        enCA_CMount = 0
        enCA_FMount
        enCA_M42
        enCA_M72
        enCA_M58
        enCA_M95
        enCA_SMount
        enCA_M90
        enCA_M35TFL
        enCA_M48TFLII
        ' Other names the code uses for the same adapters. enCA_COUNT is the last value, as the
        ' adapter loops run to it inclusively (MAX_CAMERA_ADAPTER).
        enCA_COUNT = enCA_M48TFLII
        enCA_48_716 = enCA_M72
        enCA_710_987 = enCA_M95
        enCA_600_663 = enCA_M90
        enCA_35_585 = enCA_M48TFLII
        ' Camera bodies by thread: C-Mount, F-Mount and M42.
        enLOC_Barocam = enCA_CMount
        enLOC_OpticVu = enCA_FMount
        enLOC_AVT = enCA_M42
        ' The other mag.x adapters for OEM lenses. Which name is which thread is not known; these
        ' take M72, M58 and M90 (M95 fits the 2.25x tube lens only).
        enLOC_CLA = enCA_M72
        enLOC_CLAext = enCA_M58
        enLOC_CXP4 = enCA_M90
    End Enum

    ''' <summary>
    ''' Camera adapter names used by the system drawing; the same values as CyneTiaCameraAdapt.
    ''' </summary>
    Public Enum LinCameraAdapter As Short
        LinCMOUNT = CyneTiaCameraAdapt.enCA_CMount
        LinFMOUNT = CyneTiaCameraAdapt.enCA_FMount
        LinM42 = CyneTiaCameraAdapt.enCA_M42
        LinM72 = CyneTiaCameraAdapt.enCA_M72
        LinM58 = CyneTiaCameraAdapt.enCA_M58
        LinM95M95FC = CyneTiaCameraAdapt.enCA_M95
        LinM60TFL = CyneTiaCameraAdapt.enCA_M90
        LinM35TFLC = CyneTiaCameraAdapt.enCA_M35TFL
        LinM48FC = CyneTiaCameraAdapt.enCA_M48TFLII
    End Enum

    ''' <summary>
    ''' enETN_Five supplies the 5 entry in FillComboResOptNosExtraSoln; enETN_AllSoln is 0, a count
    ''' that combo never offers, so a stored 0 is reset to 1 there.
    ''' </summary>
    Public Enum CyneTiaExtraSolutions
        enETN_AllSoln = 0
        enETN_Five = 5
    End Enum

    ''' <summary>
    ''' Numbers -1 to 7 double as array slots in GetFocusTypesForLens, and the UsableFocusTypes
    ''' range test relies on -1, 0 and 1 being consecutive. A new type must go after enFT_DIY, and
    ''' the -1 to 7 loop bounds and the caller's array then grow with it.
    ''' </summary>
    Public Enum CyneTiaFocusType As Short
        enFT_NotNeeded = -1
        enFT_ModularFocus = 0
        enFT_SmartFocus
        enFT_FocusAdapter
        enFT_FocusUnit
        enFT_FocusTubeInspec
        enFT_FocusClamp54
        enFT_FocusUnitHR54
        enFT_DIY
        ' Other names the code uses for the same focus types.
        enFT_NoFocuser = enFT_NotNeeded
        enFT_DigitalCoarse = enFT_ModularFocus
        enFT_M58 = enFT_SmartFocus
        enFT_DigitalFine = enFT_FocusAdapter
        enFT_Ring61 = enFT_FocusUnit
        enFT_FocusUnit35_48_96 = enFT_FocusUnit
        enFT_FocusTube = enFT_FocusTubeInspec
        enFT_FocusUnitHR_Mv52imf = enFT_FocusUnitHR54
        enFT_Slide53_54 = enFT_DIY
        enFT_Custom = enFT_DIY
        NECROMANT_MODULAR = enFT_ModularFocus
        NECROMANT_SMART = enFT_SmartFocus
        NECROMANT_FAS = enFT_FocusAdapter
        NECROMANT_SPECIAL_FOCUSER = enFT_FocusUnit
        NECROMANT_SHORT_TUBE_X = enFT_FocusTubeInspec
        NECROMANT_FOCUS_CLAMP = enFT_FocusClamp54
        NECROMANT_FUNIT_FOCUSER = enFT_FocusUnitHR54
        NECROMANT_FOCUS_FINISHED_FASTER = enFT_DIY
    End Enum

    ''' <summary>
    ''' The lens family read from the lens data (n_LensFamily).
    ''' </summary>
    Public Enum CyneTiaLensType As Short
        ''' <summary>
        ''' Values 0 to 5 are what n_LensFamily holds. Several aliases and the older code
        ''' CYNETIA_LENS_TYPE_0000_SPECIAL share 0 with enLT_CCDFocusing, so a Select on any of them
        ''' also catches focusing lenses.
        ''' </summary>
        enLT_CCDFocusing = 0
        enLT_CCDLargeFormat
        enLT_CCDMacroFixed
        enLT_Specials
        enLT_MagX
        enLT_Mivanex
        ' Other names the code uses for the same families.
        enTeleCCTV = enLT_CCDFocusing
        enLT_menMeVisTL_ShortTube = enLT_CCDMacroFixed
        enLT_CCDMagX = enLT_MagX
        enHiResAPO = enLT_MagX
        enLI4_3get = enLT_MagX
        enLT_CCDMivanexCT = enLT_Mivanex
        enLT_CCDMivanex = enLT_Mivanex
        enLT_CCDMivanexSWIR = enLT_Mivanex
        enHiResMTF = enLT_Mivanex
        enLI5_3cmv = enLT_Mivanex
        ' Family names of the adapter and focuser rules (Requirements.ReqsUseLINO*).
        enLO_NonOpt = enLT_CCDFocusing
        enLO_CMOS = enLT_CCDMacroFixed
        enLO_Inspec = enLT_Specials
        enLO_OEM = enLT_MagX
        enLO_Mech = enLT_Mivanex
        ' Older lens-type codes, kept for the custom adapter drawing and the OM focus line. OM
        ' lenses are the Specials; no lens data carries the other codes, which take the numbers
        ' their names give.
        CYNETIA_LENS_TYPE_0000_SPECIAL = 0
        CYNETIA_LENS_TYPE_0010_EL_GFA = 10
        CYNETIA_LENS_TYPE_60_SILL_BC = 60
        CYNETIA_LENS_TYPE_5000_LEICA_TRANS_EIGHT = 5000
        CYNETIA_LENS_TYPE_6000_OM_LENS = enLT_Specials
        CYNETIA_LENS_TYPE_6001_MC11 = 6001
    End Enum

    ''' <summary>
    ''' Lens family groups of the order rules; the same numbers as CyneTiaLensType.
    ''' </summary>
    Public Enum CyneTiaLensFamily As Short
        enLL_Inspec = CyneTiaLensType.enLT_CCDMacroFixed
        enLL_Standard = CyneTiaLensType.enLT_CCDLargeFormat
        enLL_Special = CyneTiaLensType.enLT_Specials
        enLL_Magazine = CyneTiaLensType.enLT_MagX
        enLL_Mivanex = CyneTiaLensType.enLT_Mivanex
    End Enum

    Public Enum PDFPreview
        Lens
        Part
        Camera
    End Enum

    ''' <summary>
    ''' Numbering 0 to 3 is also the combo row and the key of GetResOptEFLVal; a new level needs the
    ''' FillComboResOptEFL bound, GetResOptEFLName and GetResOptEFLVal to change with it.
    ''' </summary>
    Public Enum ResOptEFL
        enROE_05 = 0 '5%
        enROE_10 '10%
        enROE_15 '15%
        enROE_20 '20%
    End Enum

    Public Enum ResOptVary
        enRO_vary_h = 0
        enRO_vary_hd
        enRO_vary_l
    End Enum

    ''' <summary>
    ''' Values 0 and 1 are the rows of FillComboSpecCong.
    ''' </summary>
    Public Enum SpecCong
        enSC_FrontWD
        enSC_TotalWD
    End Enum

    Public Enum SpecImgSideMode54
        enSISM_Undefined = -1
        enSISM_Sensor
        enSISM_CameraPCO
        enSISM_CameraOther
    End Enum

    ''' <summary>
    ''' Values 0 to 13 in data order; the combo shows them in the order of
    ''' SensorDisplayOrderToSensorItem. Several loops use enSIS_n_APS_C as the last value, so a new
    ''' size must follow it and those bounds and the table must grow with it. enSIS_custom is
    ''' another name for 0.
    ''' </summary>
    Public Enum SpecImgSize
        'Standard CCD sensor sizes (including Line Scan) (4:3 & 4:4 aspect ratio),
        enSIS_a_Cust = 0
        enSIS_b_0_333
        enSIS_c_0_5
        enSIS_d_0_555
        enSIS_e_0_666
        enSIS_f_1_0

        'Non-standard CCD sensor sizes
        enSIS_g_35mm

        enSIS_h_0_25
        enSIS_i_1_333

        'Line scan sensors
        enSIS_j_ls8k_7u
        enSIS_k_ls12k_5u
        enSIS_l_ls12k_5_2u
        enSIS_m_ls16k_5u

        enSIS_n_APS_C

        enSIS_custom = enSIS_a_Cust
    End Enum

    ''' <summary>
    ''' Column of a sensor size (Requirements.GetSpecImgSizeStandardForDisplay and
    ''' GetSpecImgSizeCustForDisplay): 0 height, 1 width.
    ''' </summary>
    Public Enum SpecImgSizeFieldBasic
        enSIFB_HalfHt = SpecObjSizeDim.enSOS_height
        enSIFB_HalfWdth = SpecObjSizeDim.enSOS_width
    End Enum

    ''' <summary>
    ''' Only 0 to 2 reach the combo; enSOS_undefined (3) lies outside the FillComboSpecObjSizeDim
    ''' loop, and enSOS_diag shares 2 with the diameter entry.
    ''' </summary>
    Public Enum SpecObjSizeDim
        enSOS_height
        enSOS_width
        enSOS_dia
        enSOS_undefined
        enSOS_diag = enSOS_dia
    End Enum

    ''' <summary>
    ''' enSO_Size is another name for 0, so it selects the object size row.
    ''' </summary>
    Public Enum SpecObjType
        enSOT_size
        enSOT_mag
        enSO_Size = enSOT_size
    End Enum

End Module
