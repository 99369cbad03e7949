' Holds the MagX order choices (base unit, light chain, filter pair, mover, camera adapter, mount
' and misc items) and keeps them in two stores. One store is a sequential data file of tagged
' WriteLine records, which FileReadDataMagX reads back one tag at a time. The other is the INI
' section "magxConfiguration", handled by INIMagXRead and INIMagXSave. The rest fills ListBox and
' CheckBox controls from module collections, building a collection lazily when it is empty.
' SetupCtrlsGr6ListMount fills mcolGr6MountAdapters, which Gr6Mount_RowForType and
' Gr6Mount_TypeForRow then use to map list rows to adapter types, so it must run before them. With
' Option Strict Off, the string-to-enum and Object-to-Boolean conversions below are implicit.
Option Strict Off
Option Explicit On

Partial Module SystemMagXConfiguration


    Public Property Gr4MoverAutofocus As OrderGr4MoverAuto
        Get
            Return mnGr4MoverAuto
        End Get
        Set(value As OrderGr4MoverAuto)
            mnGr4MoverAuto = value
        End Set
    End Property

    ''' <summary>
    ''' Tells whether the chosen actuator needs its own controller. Standard always does. Combined
    ''' needs one when the base unit rule forbids autofocus or autofocus is set to none, so combined
    ''' with autofocus on an allowing base unit gives False. Any other actuator value gives False.
    ''' </summary>
    Private Function Gr4MoverActHasSepController() As Boolean
        Select Case Gr4MoverActuator
            Case OrderGr4MoverAct.ORDER_MOVE_ACT_1_STANDARD
                Return True
            Case OrderGr4MoverAct.ORDER_MOVE_ACT_2_COMBINED
                If Not RuleBaseUnitAllowGr4MoverAuto(Gr1BaseUnit) Then
                    Return True
                ElseIf Gr4MoverAutofocus = OrderGr4MoverAuto.ORDER_MOVE_AUTO_0_NONE Then
                    Return True
                Else
                    Return False
                End If
            Case Else
                Return False
        End Select
    End Function

    Public Property Gr6MountX95Carrier As Boolean
        Get
            Return mbGr6MountX95
        End Get
        Set(value As Boolean)
            mbGr6MountX95 = value
        End Set
    End Property
    Public Property Gr6MountAdaptType As OrderGr6MountAdapter
        Get
            Return mnGr6MountAdapter
        End Get
        Set(value As OrderGr6MountAdapter)
            mnGr6MountAdapter = value
        End Set
    End Property

    ''' <summary>
    ''' Indexed access to mbGr7MiscItems through Array.GetValue and SetValue. The save and read code
    ''' use indices 0 to 4, and an index outside the array's bounds throws.
    ''' </summary>
    Public Property Gr7ItemsUsed(ByVal nItem As Integer) As Boolean
        Get
            Return mbGr7MiscItems.GetValue(nItem)
        End Get
        Set(value As Boolean)
            mbGr7MiscItems.SetValue(value, nItem)
        End Set
    End Property

    ''' <summary>
    ''' Called with a record tag already read into szItem; reads the fields of that record from the
    ''' open file nFreeFile, in the order FileSaveDataMagX writes them. Unmatched tags, including
    ''' the "MagXConfigDataEnd" marker, fall through with nothing read.
    ''' </summary>
    Public Sub FileReadDataMagX(ByRef nFreeFile As Short, ByVal nCAType As CyneTiaCameraAdapt, ByRef szItem As String)
        Dim szTemp As String = ""
        Dim szFilterPair As String = ""

        Dim nGr3FilterPair As MAGX_FILTERS_POL
        Dim nGr4MoverActuator As OrderGr4MoverAct
        Dim nGr4MoverAutofocus As OrderGr4MoverAuto
        Dim szGr5CATypePartCode As String
        Dim bGr6X95 As Boolean
        Dim nGr6MountAdaptType As OrderGr6MountAdapter
        Select Case szItem
            Case "magxBaseUnit"
                Input(CInt(nFreeFile), szTemp)
                ' The code goes through ReplaceDisconUnits before validation; a code that fails
                ' the check leaves Gr1BaseUnit unchanged.
                szTemp = ReplaceDisconUnits(szTemp)
                If IsThisCodeForGr1BaseUnitOK(szTemp) Then Gr1BaseUnit = szTemp
            Case "magxLightChainItem"
                ' Reads the four light chain flags straight into the array, in the same order as
                ' Gr2ItemsUsed(0) to (3) are saved.
                Input(CInt(nFreeFile), mbGr2LightChainItems(0))
                Input(CInt(nFreeFile), mbGr2LightChainItems(1))
                Input(CInt(nFreeFile), mbGr2LightChainItems(2))
                Input(CInt(nFreeFile), mbGr2LightChainItems(3))
            Case "magxLightChainFiberAdapter"
                Input(CInt(nFreeFile), szTemp)
                If IsThisCodeForGr2FiberAdapterOK(szTemp) Then Gr2FiberAdapter = szTemp
            Case "magxLightChainillumenTube"
                Input(CInt(nFreeFile), szTemp)
                If IsThisCodeForGr2IllumenTubeOK(szTemp) Then Gr2IllumenTube = szTemp
            Case "magxFilterPair"
                ' The field is read and discarded so that the next Input starts at the following
                ' record.
                Input(CInt(nFreeFile), szFilterPair)
            Case "magxFilterPairv5"
                Input(CInt(nFreeFile), szFilterPair)
                ' The trimmed text becomes the enum, and only values 0 to 2 are kept. For example,
                ' " 1" sets Gr3FilterPair to 1, while "5" leaves the current value. Text that is
                ' not numeric makes the conversion throw.
                nGr3FilterPair = CType(szFilterPair.Trim, MAGX_FILTERS_POL)
                If nGr3FilterPair >= 0 And nGr3FilterPair <= 2 Then
                    Gr3FilterPair = nGr3FilterPair
                End If
            Case "magxMover"
                ' Actuator then autofocus, matching the order of the "magxMover" record, with no
                ' range check on either.
                Input(CInt(nFreeFile), nGr4MoverActuator)
                Gr4MoverActuator = nGr4MoverActuator
                Input(CInt(nFreeFile), nGr4MoverAutofocus)
                Gr4MoverAutofocus = nGr4MoverAutofocus
            Case "magxCAItem"
                szGr5CATypePartCode = "" 'You only need the old enty in data file, it should always be 3018-005-080
                ' The stored code only advances the file position; Gr5CATypePartCodeSet then gets
                ' TubeLensCurrID() and the caller's nCAType in string form.
                Input(CInt(nFreeFile), szGr5CATypePartCode) 'part code is assigned in another place based on adapter type
                Gr5CATypePartCodeSet(TubeLensCurrID(), CStr(nCAType))
            Case "magxMount"
                Input(CInt(nFreeFile), bGr6X95)
                Gr6MountX95Carrier = bGr6X95
                Input(CInt(nFreeFile), nGr6MountAdaptType)
                Gr6MountAdaptType = nGr6MountAdaptType
            Case "magxMisc"
                ' The two-field "magxMisc" record sets only items 0 and 1, while "magxMiscv5"
                ' below sets all five.
                Input(CInt(nFreeFile), mbGr7MiscItems(0))
                Input(CInt(nFreeFile), mbGr7MiscItems(1))
            Case "magxMiscv5"
                Input(CInt(nFreeFile), mbGr7MiscItems(0))
                Input(CInt(nFreeFile), mbGr7MiscItems(1))
                Input(CInt(nFreeFile), mbGr7MiscItems(2))
                Input(CInt(nFreeFile), mbGr7MiscItems(3))
                Input(CInt(nFreeFile), mbGr7MiscItems(4))
        End Select
    End Sub
    ''' <summary>
    ''' Writes one record per group, each starting with its tag, and ends with "MagXConfigDataEnd".
    ''' WriteLine quotes strings and writes Booleans as #TRUE#/#FALSE#, which Input reads back into
    ''' the same types.
    ''' </summary>
    Public Sub FileSaveDataMagX(ByVal nFreeFile As Integer)
        WriteLine(nFreeFile, "magxBaseUnit", Gr1BaseUnit)
        WriteLine(nFreeFile, "magxLightChainItem", Gr2ItemsUsed(0), Gr2ItemsUsed(1), Gr2ItemsUsed(2), Gr2ItemsUsed(3))
        WriteLine(nFreeFile, "magxLightChainFiberAdapter", Gr2FiberAdapter)
        WriteLine(nFreeFile, "magxLightChainillumenTube", Gr2IllumenTube)
        ' Only the v5 tags are written for the filter pair and misc items; the reader still
        ' accepts the plain tags too.
        WriteLine(nFreeFile, "magxFilterPairv5", Gr3FilterPair)
        WriteLine(nFreeFile, "magxMover", Gr4MoverActuator, Gr4MoverAutofocus)
        WriteLine(nFreeFile, "magxCAItem", Gr5CATypePartCode)
        WriteLine(nFreeFile, "magxMount", Gr6MountX95Carrier, Gr6MountAdaptType)
        WriteLine(nFreeFile, "magxMiscv5", Gr7ItemsUsed(0), Gr7ItemsUsed(1), Gr7ItemsUsed(2), Gr7ItemsUsed(3), Gr7ItemsUsed(4))
        WriteLine(nFreeFile, "MagXConfigDataEnd", "-1")
    End Sub
    ''' <remarks>new items must not be placed within old list, but rather added at file end as [Items]=</remarks>
    Public Sub INIMagXRead()
        Dim szReply As String
        Dim szReplyDefault As String
        Dim szItemB As String
        Dim szItemF As String

        Dim szItemM As String
        Dim szItemCA As String
        Dim szItemMO As String
        Dim szItemSL As String
        Dim szItemDefaultValuePair As String
        Dim szItemDefaultValue As String
        Dim aryTokens() As String

        ' Each key has a default returned by ReadFromINIString when it is missing. Unlike the data
        ' file reader, the base unit code here is not validated, only passed through
        ' ReplaceDisconUnits.
        szReply = INICode.ReadFromINIString("magxConfiguration", "magxBaseUnit", "G192-080-000")
        Gr1BaseUnit = ReplaceDisconUnits(szReply)

        ' The default "-1" tokens become True under CBool, so a missing key switches all four
        ' items on. The reply must hold at least four tokens, or aryTokens indexing throws.
        szReplyDefault = "-1,-1,-1,-1"
        szReply = INICode.ReadFromINIString("magxConfiguration", "magxLightChainItem", szReplyDefault)
        aryTokens = szReply.Split(","c)
        Gr2ItemsUsed(0) = CBool(aryTokens(0))
        Gr2ItemsUsed(1) = CBool(aryTokens(1))
        Gr2ItemsUsed(2) = CBool(aryTokens(2))
        Gr2ItemsUsed(3) = CBool(aryTokens(3))

        szReply = INICode.ReadFromINIString("magxConfiguration", "magxLightChainFiberAdapter", "G192-045-000")
        Gr2FiberAdapter = szReply

        szReply = INICode.ReadFromINIString("magxConfiguration", "magxLightChainillumenTube", "G192-035-000")
        Gr2IllumenTube = szReply

        ' The integer is turned into a string and then into the enum, without the 0 to 2 range
        ' check that FileReadDataMagX applies.
        szItemF = CStr(INICode.ReadFromINIInt("magxConfiguration", "magxFilterPairv5"))
        Gr3FilterPair = CType(szItemF, MAGX_FILTERS_POL)

        ' The default "0,0" yields actuator 0 and autofocus 0. Parsing is skipped only on an empty
        ' reply, and a reply with a single token throws at aryTokens(1).
        szItemDefaultValuePair = CStr(0) & "," & CStr(0)
        szItemM = INICode.ReadFromINIString("magxConfiguration", "magxMover", szItemDefaultValuePair)
        If szItemM <> "" Then
            aryTokens = szItemM.Split(","c)
            Gr4MoverActuator = CType(aryTokens(0), OrderGr4MoverAct)
            Gr4MoverAutofocus = CType(aryTokens(1), OrderGr4MoverAuto)
        End If

        ' The current part code is the default, so a missing key re-applies the present code,
        ' paired with the camera adapter from Requirements.
        szItemDefaultValue = Gr5CATypePartCode()
        szItemCA = INICode.ReadFromINIString("magxConfiguration", "magxCAItem", szItemDefaultValue)
        Gr5CATypePartCodeSet(Requirements.ReqsGetLINOCameraAdapter, szItemCA)

        szItemDefaultValuePair = "0" & "," & CStr(0)
        szItemMO = INICode.ReadFromINIString("magxConfiguration", "magxMount", szItemDefaultValuePair)
        If szItemMO <> "" Then
            aryTokens = szItemMO.Split(","c)
            Gr6MountX95Carrier = CBool(aryTokens(0))
            Gr6MountAdaptType = CType(aryTokens(1), OrderGr6MountAdapter)
        End If

        ' The empty default means this obsolete key is parsed only when present. Because the
        ' magxMiscv5 default below is not empty, that later block sets items 0 and 1 again
        ' whenever its reply is non-empty.
        szItemB = ""
        szItemSL = INICode.ReadFromINIString("magxConfiguration", "magxMisc", szItemB) 'obsolete
        If szItemSL <> "" Then
            aryTokens = szItemSL.Split(","c)
            Gr7ItemsUsed(0) = CBool(aryTokens(0))
            Gr7ItemsUsed(1) = CBool(aryTokens(1))
        End If

        szItemDefaultValuePair = "-1,-1,-1,-1,-1"
        szItemSL = INICode.ReadFromINIString("magxConfiguration", "magxMiscv5", szItemDefaultValuePair)
        If szItemSL <> "" Then
            aryTokens = szItemSL.Split(","c)
            Gr7ItemsUsed(0) = CBool(aryTokens(0))
            Gr7ItemsUsed(1) = CBool(aryTokens(1))
            Gr7ItemsUsed(2) = CBool(aryTokens(2))
            Gr7ItemsUsed(3) = CBool(aryTokens(3))
            Gr7ItemsUsed(4) = CBool(aryTokens(4))
        End If
    End Sub
    ''' <summary>writes old values over with new ones of same name</summary>
    ''' <remarks>new items must not be placed within old list, but rather added at file end as [Items]=</remarks>
    Public Sub INIMagXSave() 'INI file will be a mixture of entries by program user and machine constructor
        Dim szItemDefaultValuePair As String
        Dim szItemDefaultValue As String
        Dim szReplyDefault As String = INICode.INIBoolToIntStr(Gr2ItemsUsed(0)) & "," & _
                                       INICode.INIBoolToIntStr(Gr2ItemsUsed(1)) & "," & _
                                       INICode.INIBoolToIntStr(Gr2ItemsUsed(2)) & "," & _
                                       INICode.INIBoolToIntStr(Gr2ItemsUsed(3))

        INICode.WriteToINIString("magxConfiguration", "magxBaseUnit", Gr1BaseUnit) 'Internally encoded

        INICode.WriteToINIString("magxConfiguration", "magxLightChainItem", szReplyDefault)

        INICode.WriteToINIString("magxConfiguration", "magxLightChainFiberAdapter", Gr2FiberAdapter)

        INICode.WriteToINIString("magxConfiguration", "magxLightChainillumenTube", Gr2IllumenTube)

        INICode.WriteToINIString("magxConfiguration", "magxFilterPairv5", Gr3FilterPair)

        ' For example, actuator 2 with autofocus 1 is stored as "2,1" and read back as
        ' aryTokens(0) and aryTokens(1).
        szItemDefaultValuePair = CStr(CInt(Gr4MoverActuator)) & "," & CStr(CInt(Gr4MoverAutofocus))
        INICode.WriteToINIString("magxConfiguration", "magxMover", szItemDefaultValuePair)

        szItemDefaultValue = Gr5CATypePartCode() 'pass current
        INICode.WriteToINIString("magxConfiguration", "magxCAItem", szItemDefaultValue) 'will over-write with same value if default does not match
        ' The X95 flag comes first and the adapter second, the token order INIMagXRead expects for
        ' "magxMount".
        szItemDefaultValuePair = INICode.INIBoolToIntStr(Gr6MountX95Carrier) & "," & CStr(CInt(Gr6MountAdaptType))
        INICode.WriteToINIString("magxConfiguration", "magxMount", szItemDefaultValuePair)

        szReplyDefault = INICode.INIBoolToIntStr(Gr7ItemsUsed(0)) & "," & _
                         INICode.INIBoolToIntStr(Gr7ItemsUsed(1)) & "," & _
                         INICode.INIBoolToIntStr(Gr7ItemsUsed(2)) & "," & _
                         INICode.INIBoolToIntStr(Gr7ItemsUsed(3)) & "," & _
                         INICode.INIBoolToIntStr(Gr7ItemsUsed(4))
        INICode.WriteToINIString("magxConfiguration", "magxMiscv5", szReplyDefault)
    End Sub

    Public Sub SetupCtrlsGr1ListBaseUnits(ByVal lstBox As ListBox)
        ' The base unit collection is filled only on first use, so later calls reuse it.
        If mcolGr1BaseUnits.Count = 0 Then SetupColGr1BaseUnits(mcolGr1BaseUnits)
        SetupListBox(mcolGr1BaseUnits, lstBox, False)
    End Sub

    Public Sub SetupCtrlsGr2LightChainSource(ByVal lstBoxGr2FiberAdapters As ListBox, ByVal lstGr2IllumenTube As ListBox, ByVal lstGr2LightSourceOptions As ListBox, ByVal chkGr2_0LightSource As CheckBox, ByVal chkGr2_1FiberGuide As CheckBox, ByVal chkGr2_2FiberAdapter As CheckBox, ByVal chkGr2_3IllumTube As CheckBox)
        ' Checkbox items 2 and 3 show the part codes of the fiber adapter and illumination tube.
        chkGr2_2FiberAdapter.Text = PartCodeForOrderGr2LightChain(2)
        chkGr2_3IllumTube.Text = PartCodeForOrderGr2LightChain(3)

        If mcolGr2FiberAdapters.Count = 0 Then SetupColGr2FiberAdapters(mcolGr2FiberAdapters)
        ' Each entry becomes "code description", trimmed, with "Fiber adapter" shortened to
        ' "F.A."; the tube list below does the same with "Illumination tube" to "I.T.".
        SetupListBox(mcolGr2FiberAdapters, lstBoxGr2FiberAdapters, "Fiber adapter", "F.A.")
        ' The fiber-only light source option disables both the adapter list and the tube list.
        If Gr2LightSourceOption = OrderGr2LightSourceOptions.ORDER_LSOP_1_FIBER_ONLY Then lstBoxGr2FiberAdapters.Enabled = False

        If mcolGr2IllumenTubes.Count = 0 Then SetupColGr2IllumenTube(mcolGr2IllumenTubes)
        SetupListBox(mcolGr2IllumenTubes, lstGr2IllumenTube, "Illumination tube", "I.T.")
        If Gr2LightSourceOption = OrderGr2LightSourceOptions.ORDER_LSOP_1_FIBER_ONLY Then lstGr2IllumenTube.Enabled = False

        If mcolGr2LightSourceOptions.Count = 0 Then SetupColGr2LightSourceOptions(mcolGr2LightSourceOptions)
        SetupListofLightSources(mcolGr2LightSourceOptions, lstGr2LightSourceOptions)

    End Sub
    ''' <summary>
    ''' The light chain items handled start at index 2, the fiber adapter entry.
    ''' </summary>
    Private Function Gr2LightChainItemFirst() As Integer
        Return 2
    End Function
    ''' <summary>
    ''' Index 3, the illumination tube, is included only when the base unit rule allows a tube;
    ''' otherwise the range is just 2 to 2.
    ''' </summary>
    Private Function Gr2LightChainItemLast() As Integer
        If RuleBaseUnitAllowIllumTubeInLightChain(Gr1BaseUnit) Then
            Return 3
        Else
            Return 2
        End If
    End Function

    Public Sub SetupCtrlsGr3ListFilters(ByVal lstBoxPair As ListBox)
        SetupListofFilterPairs(lstBoxPair)
    End Sub

    ''' <summary>
    ''' Row 0 is a fixed text, and rows 1 and 2 hold the part codes for actuator orders 1 and 2, so
    ''' a row number matches the number passed to PartCodeForOrderGr4MoverAct.
    ''' </summary>
    Public Sub SetupCtrlsGr4ListMoverAct(ByVal lstBoxAct As ListBox)
        Dim colAct As Collection = New Collection
        Dim szCode As String = ""
        With colAct
            .Add("No Actuator unit needed")
            szCode = PartCodeForOrderGr4MoverAct(1)
            .Add(szCode)
            szCode = PartCodeForOrderGr4MoverAct(2)
            .Add(szCode)
        End With
        SetupListBox(colAct, lstBoxAct, False)
    End Sub

    ''' <summary>
    ''' Row 0 means no autofocus, and row 1 holds the part code for autofocus order 1.
    ''' </summary>
    Public Sub SetupCtrlsGr4ListMoverAuto(ByVal lstBoxAuto As ListBox)
        Dim colAuto As Collection = New Collection
        Dim szCode As String = ""
        With colAuto
            .Add("No Autofocus unit needed")
            szCode = PartCodeForOrderGr4MoverAuto(1)
            .Add(szCode)
        End With
        SetupListBox(colAuto, lstBoxAuto, False)
    End Sub

    Public Sub SetupCtrlsGr5ListCAOptions(ByVal lstBox As ListBox)
        Dim nMyOType As Integer
        ' The camera adapter part codes are set once, guarded by the mbGr5CATypesAllPartCodeDef
        ' flag. The subset collection is then listed with the camera adapter formatter (bCA True).
        If Not mbGr5CATypesAllPartCodeDef Then Gr5CATypesAllPartCodeSetDefNew()
        nMyOType = Requirements.ReqsGetLINOCameraAdapter
        SetupListBox(mcolGr5CATypesTempSubsett, lstBox, True)
    End Sub

    Public Sub SetupCtrlsGr6X95Carrier(ByVal chkX95 As CheckBox)
        Dim colCarrier As Collection = New Collection
        Dim szCode As String = ""
        ' The checkbox label is "code: description" for the X95 carrier part.
        szCode = MAGX_MOUNT_X95_CARRIER
        chkX95.Text = szCode & ": " & MagX_PartDesc(szCode)
    End Sub
    ''' <summary>
    ''' Rebuilds the list box and mcolGr6MountAdapters together so that list row N and collection
    ''' key CStr(N) always describe the same adapter. Row 0 is always "none". DA and tube lens rows
    ''' are added only where the base unit rule allows them, and the tube lens row also needs a
    ''' non-empty part code. For example, with DA forbidden and tube lens allowed, key "1" maps to
    ''' ORDER_MOUNT_c_TUBE_LENS.
    ''' </summary>
    Public Sub SetupCtrlsGr6ListMount(ByVal lstBoxMount As ListBox)
        Dim colMount As Collection = New Collection
        Dim szCode As String = ""
        Dim nType As Integer
        Dim szItem As String
        mcolGr6MountAdapters.Clear()
        With colMount
            .Clear()
            .Add("No mount adapter needed")
            nType = 0
            szItem = CStr(nType)
            mcolGr6MountAdapters.Add(OrderGr6MountAdapter.ORDER_MOUNT_a_NONE, szItem) ' This collection is like colUnitGr6MountAdapt
            If RuleBaseUnitAllowGr6MountAdapter(Gr1BaseUnit, OrderGr6MountAdapter.ORDER_MOUNT_b_DA) Then
                szCode = PartCodeForOrderGr6Mount(1)
                .Add(szCode & ": " & MagX_PartDesc(szCode))
                nType += 1
                szItem = CStr(nType)
                mcolGr6MountAdapters.Add(OrderGr6MountAdapter.ORDER_MOUNT_b_DA, szItem)
            End If
            If RuleBaseUnitAllowGr6MountAdapter(Gr1BaseUnit, OrderGr6MountAdapter.ORDER_MOUNT_c_TUBE_LENS) Then
                szCode = PartCodeForOrderGr6Mount(2)
                If szCode <> "" Then
                    .Add(szCode & ": " & MagX_PartDesc(szCode))
                    nType += 1
                    szItem = CStr(nType)
                    mcolGr6MountAdapters.Add(OrderGr6MountAdapter.ORDER_MOUNT_c_TUBE_LENS, szItem)
                End If
            End If
        End With
        SetupListBox(colMount, lstBoxMount, False)
    End Sub
    ''' <summary>
    ''' Scans keys "0" up to Count-1 for the type. A type missing from the current list falls back
    ''' to row 0, for example DA on a base unit that forbids it.
    ''' </summary>
    Public Function Gr6Mount_RowForType(ByVal nType As OrderGr6MountAdapter) As Integer
        Dim nIndex As Integer = 0
        Dim nRow As Integer = mcolGr6MountAdapters.Count - 1
        Dim szItem As String
        For nIndex = 0 To nRow
            szItem = CStr(nIndex)
            If mcolGr6MountAdapters.Item(szItem) = nType Then
                Return nIndex
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' A row with no key in mcolGr6MountAdapters maps to no adapter.
    ''' </summary>
    Public Function Gr6Mount_TypeForRow(ByVal nRow As Integer) As OrderGr6MountAdapter
        Dim szItem As String = CStr(nRow)
        If mcolGr6MountAdapters.Contains(szItem) Then
            Return mcolGr6MountAdapters.Item(szItem)
        End If
        Return OrderGr6MountAdapter.ORDER_MOUNT_a_NONE
    End Function

    ''' <summary>
    ''' Sets only the Darkfield and DIC labels, to "code: description" for misc orders 1 and 2; the
    ''' other checkboxes passed in keep their text.
    ''' </summary>
    Public Sub SetupCtrlsGr7Misc(ByVal chkPiezo As CheckBox, ByVal chkDarkfield As CheckBox, _
                                 ByVal chkDIC As CheckBox, ByVal chkX95 As CheckBox, ByVal chkX95MountDA As CheckBox)
        Dim szCode As String = ""
        szCode = PartCodeForOrderGr7Misc(1)
        chkDarkfield.Text = szCode & ": " & MagX_PartDesc(szCode)
        szCode = PartCodeForOrderGr7Misc(2)
        chkDIC.Text = szCode & ": " & MagX_PartDesc(szCode)
    End Sub
    ''' <summary>
    ''' Collection items are 1-based, hence the loop from 1 to Count. bCA chooses the camera adapter
    ''' formatter over the plain part-description formatter.
    ''' </summary>
    Private Sub SetupListBox(ByVal colSrc As Collection, ByVal lstBoxTrg As ListBox, _
                             Optional ByVal bCA As Boolean = False)
        Dim nI As Integer
        Dim nAmount As Integer = colSrc.Count
        With lstBoxTrg
            .Items.Clear()
            For nI = 1 To nAmount
                If bCA Then
                    listAddItemWithPartDescCA(colSrc.Item(nI), lstBoxTrg)
                Else
                    listAddItemWithPartDesc(colSrc.Item(nI), lstBoxTrg)
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Builds "code description", trims it, replaces szStrToMod with szStrNew, and passes the
    ''' result on as the item text.
    ''' </summary>
    Private Sub SetupListBox(ByVal colSrc As Collection, ByVal lstBoxTrg As ListBox, _
                             ByVal szStrToMod As String, ByVal szStrNew As String)
        Dim nI As Integer
        Dim nAmount As Integer = colSrc.Count
        Dim szItem As String = ""
        Dim szTemp As String = ""
        With lstBoxTrg
            .Items.Clear()
            For nI = 1 To nAmount
                szItem = colSrc.Item(nI)
                szTemp = (szItem & " " & MagX_PartDesc(szItem)).Trim
                szTemp = CStr(szTemp.Replace(szStrToMod, szStrNew))
                listAddItemWithPartDesc(szTemp, lstBoxTrg)
            Next
        End With
    End Sub
    ''' <summary>
    ''' The MAGX_LIGHT_SOURCE_NONE entry is shown as a custom description with an empty code; every
    ''' other source uses its part description.
    ''' </summary>
    Private Sub SetupListofLightSources(ByVal colSrc As Collection, ByVal lstBoxTrg As ListBox)
        Dim nI As Integer
        Dim nAmount As Integer = colSrc.Count
        With lstBoxTrg
            .Items.Clear()
            For nI = 1 To nAmount
                If colSrc.Item(nI) = MAGX_LIGHT_SOURCE_NONE Then
                    listAddItemWithCustomDesc("", "Customer supplied light source & fibre", lstBoxTrg)
                Else
                    listAddItemWithPartDesc(colSrc.Item(nI), lstBoxTrg)
                End If
            Next
        End With
    End Sub

End Module
