' Builds the pick lists for a magX configuration, in WinForms list boxes and VB Collections of
' part codes, and keeps the part-code-to-description dictionary mdictionParts that the list
' helpers read. MagX_PartDescDictionarySetup must run before any helper that looks up
' descriptions. Until it runs, MagX_PartDesc returns an empty string for every code, and
' IsTrueMagXPart rejects every code. Each list box entry gets as its item data the entry count at
' the moment it was added. After a Clear, that item data therefore equals the entry's zero-based
' position.
Partial Module SystemMagXConfiguration

#Region "list setup"

    ''' <summary>
    ''' Clears the list and rebuilds it in a fixed order, so entries 0, 1 and 2 carry the
    ''' Gr3FilterText descriptions for FPP0_DD, FPP1_PP and FPP2_PD. Code that reads the selected
    ''' index depends on this order.
    ''' </summary>
    Private Sub SetupListofFilterPairs(ByVal lstBoxTrg As System.Windows.Forms.ListBox)
        Dim szListCode As String = ""
        Dim szListText As String = ""

        With lstBoxTrg
            .Items.Clear()
            ' The code here is plain text rather than a part code, so the entry shows as "No
            ' polarising filters: " followed by the FPP0_DD text.
            szListCode = "No polarising filters"
            szListText = Gr3FilterText(MAGX_FILTERS_POL.FPP0_DD)
            Call listAddItemWithCustomDesc(szListCode, szListText, lstBoxTrg)

            szListCode = MAGX_FILTER_POLARIZ & " [2x]"
            szListText = Gr3FilterText(MAGX_FILTERS_POL.FPP1_PP)
            Call listAddItemWithCustomDesc(szListCode, szListText, lstBoxTrg)

            szListCode = MAGX_FILTER_POLARIZ & " [1x]"
            szListText = Gr3FilterText(MAGX_FILTERS_POL.FPP2_PD)
            Call listAddItemWithCustomDesc(szListCode, szListText, lstBoxTrg)
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds a fixed list of seven entries. The item data runs from 0 to 6 in the order added,
    ''' so reordering these blocks changes what each index means.
    ''' </summary>
    Private Sub SetupListofFilterPairsDiscont(ByVal lstBoxTrg As System.Windows.Forms.ListBox)
        Dim szListCode As String = ""
        Dim szListText As String = ""

        With lstBoxTrg
            .Items.Clear()
            ' These paired codes are literals with their own descriptions. They are never looked
            ' up in mdictionParts, so they need no dictionary entry.
            szListCode = "G192-063-000 / G192-062-000"
            szListText = "Polarising filter pair"
            Call listAddItemWithCustomDesc(szListCode, szListText, lstBoxTrg)

            szListCode = "G192-066-000 / G192-065-000"
            szListText = "Dummy filter pair"
            Call listAddItemWithCustomDesc(szListCode, szListText, lstBoxTrg)

            szListCode = MAGX_FILTER_POLARIZ_LONG_DISCONT
            szListText = "Polarising filter long"
            Call listAddItemWithCustomDesc(szListCode, szListText, lstBoxTrg)

            szListCode = MAGX_FILTER_POLARIZ_SHORT_DISCONT
            szListText = "Polarising filter short"
            Call listAddItemWithCustomDesc(szListCode, szListText, lstBoxTrg)

            szListCode = MAGX_FILTER_DUMMY_LONG_DISCONT
            szListText = "Dummy filter long"
            Call listAddItemWithCustomDesc(szListCode, szListText, lstBoxTrg)

            szListCode = MAGX_FILTER_DUMMY_SHORT_DISCONT
            szListText = "Dummy filter short"
            Call listAddItemWithCustomDesc(szListCode, szListText, lstBoxTrg)

            ' An empty code makes listAddItemWithCustomDesc show the description alone, with no
            ' leading ": ".
            szListCode = ""
            szListText = "No filter units"
            Call listAddItemWithCustomDesc(szListCode, szListText, lstBoxTrg)
        End With
    End Sub

    ''' <summary>
    ''' Appends to the collection without clearing it first. If the collection starts empty,
    ''' MAGX_BASE_UNIT_DIRECT gets key "0" and the last unit gets key "5".
    ''' </summary>
    Private Sub SetupColGr1BaseUnits(ByVal col As Microsoft.VisualBasic.Collection)
        Call colAddItem(MAGX_BASE_UNIT_DIRECT, col)
        Call colAddItem("G192-080-000", col)
        Call colAddItem(MAGX_BASE_UNIT_STANDARD_PLUS_EXT, col)
        Call colAddItem(MAGX_BASE_UNIT_STANDARD_FILTER, col)
        Call colAddItem(MAGX_BASE_UNIT_STANDARD_AUTOFOCUS, col)
        Call colAddItem(MAGX_BASE_UNIT_STANDARD_AUTOFOCUS_FILTER_ROT, col)
    End Sub

    ''' <summary>
    ''' The comment on each call tells the two adaptors apart, and the order sets their keys: "0"
    ''' and "1" when the collection starts empty.
    ''' </summary>
    Private Sub SetupColGr2FiberAdapters(ByVal col As Microsoft.VisualBasic.Collection)
        Call colAddItem("G192-045-000", col)  'magX-SC fiber adaptor for 0.55 LA (non MEU)
        Call colAddItem(MAGX_LIGHT_FIBER_ADAPTER_9MM, col)  'magX-SC fiber adaptor for 0.55 LA (MEU)
    End Sub

    Private Sub SetupColGr2IllumenTube(ByVal col As Microsoft.VisualBasic.Collection)
        Call colAddItem("G192-035-000", col)
        Call colAddItem(MAGX_LIGHT_ILLUM_TUBE_ADAPTER, col)  'Adapter to abut light T-connector to Source End of illum tube
    End Sub

    ''' <summary>
    ''' Adds only the no-light-source option. An empty collection therefore ends with a single
    ''' entry, under key "0".
    ''' </summary>
    Private Sub SetupColGr2LightSourceOptions(ByVal col As Microsoft.VisualBasic.Collection)
        Call colAddItem(MAGX_LIGHT_SOURCE_NONE, col)
    End Sub

    ''' <summary>
    ''' The short and long variants alternate here, unlike their order in
    ''' SetupListofFilterPairsDiscont. Keys and list indexes for the same part can differ.
    ''' </summary>
    Private Sub SetupColFilterPairsDiscont(ByVal col As Microsoft.VisualBasic.Collection)
        Call colAddItem(MAGX_FILTER_POLARIZ_SHORT_DISCONT, col)
        Call colAddItem(MAGX_FILTER_POLARIZ_LONG_DISCONT, col)
        Call colAddItem(MAGX_FILTER_DUMMY_SHORT_DISCONT, col)
        Call colAddItem(MAGX_FILTER_DUMMY_LONG_DISCONT, col)
    End Sub

    Private Sub SetupColFilterPairs(ByVal col As Microsoft.VisualBasic.Collection)
        Call colAddItem(MAGX_FILTER_POLARIZ, col)
        Call colAddItem(MAGX_FILTER_DUMMY, col)
    End Sub


    ''' <summary>
    ''' The key is the count before the add, converted to a string. In an empty collection, the
    ''' first item therefore gets key "0" and sits at the Collection's 1-based index 1.
    ''' </summary>
    Private Sub colAddItem(ByVal szItem As String, ByVal col As Microsoft.VisualBasic.Collection)
        Dim iKey As Integer

        iKey = col.Count
        ' The Collection's Add raises an error if the key is already taken. That happens when
        ' items were removed and the count falls back onto an existing key.
        col.Add(szItem, CStr(iKey), Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Despite its name, bAltText is a string. Any non-empty value replaces the generated "code:
    ''' description" text entirely.
    ''' </summary>
    Private Sub listChkAddItem(ByVal szPartCode As String, ByVal bAltText As String, ByVal lstChkBox As System.Windows.Forms.CheckedListBox)
        Dim szUseText As String

        If bAltText <> "" Then
            szUseText = bAltText
        Else
            ' An unknown code, or one looked up before the dictionary is set up, gives an empty
            ' description, so the entry reads "code: ".
            szUseText = szPartCode & ": " & MagX_PartDesc(szPartCode)
        End If
        ' The item data is the entry count before the add, which is the new entry's index if the
        ' list was built only through these helpers.
        lstChkBox.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(szUseText, lstChkBox.Items.Count))
    End Sub

    ''' <summary>
    ''' With a non-empty szCodes, the entry text is "codes: desc". With an empty one it is desc
    ''' alone, so placeholder rows need no code.
    ''' </summary>
    Private Sub listAddItemWithCustomDesc(ByVal szCodes As String, ByVal szDesc As String, ByVal lstBox As System.Windows.Forms.ListBox)

        If szCodes <> "" Then
            lstBox.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(szCodes & ": " & szDesc, lstBox.Items.Count))
        Else
            lstBox.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(szDesc, lstBox.Items.Count))
        End If
    End Sub


    Private Sub listAddItemWithPartDesc(ByVal szPartCode As String, ByVal lstBox As System.Windows.Forms.ListBox)
        Dim szUseText As String

        ' This check keeps codes with no dictionary description from showing a dangling ": ". Such
        ' entries show the bare code instead.
        If MagX_PartDesc(szPartCode) <> "" Then
            szUseText = szPartCode & ": " & MagX_PartDesc(szPartCode)
        Else
            szUseText = szPartCode
        End If

        lstBox.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(szUseText, lstBox.Items.Count))
    End Sub

    ''' <summary>
    ''' Formats a description shaped like a camera adaptor's: it strips the leading magnification
    ''' and expands the rest. Take a description such as "1.7x M72od12": szParts(0) is "1.7", and
    ''' removing "1.7x " leaves "M72od12", which becomes "M72 - opt.dist. 12mm".
    ''' </summary>
    Private Sub listAddItemWithPartDescCA(ByVal szPartCode As String, ByVal lstBox As System.Windows.Forms.ListBox)
        Dim szUseText As String
        Dim szPartText As String
        Dim szParts() As String
        Dim szES As String

        szPartText = MagX_PartDesc(szPartCode)
        ' Only the text before the first 'x' matters. If there is no 'x', szParts(0) is the whole
        ' text, and the Replace on the next line finds nothing to remove.
        szParts = szPartText.Split("x"c)
        ' Replace removes every occurrence of the prefix plus "x ", not just the first. If the
        ' description is empty, nothing is removed and the entry ends as "code: mm".
        szES = szPartText.Replace(szParts(0) + "x ", "")
        ' Mount-type names are matched case-insensitively and must be the whole remaining text.
        ' Only those skip the colon and "od" rewriting and the "mm" suffix.
        If Not ((szES.ToLower = "f-mount") Or (szES.ToLower = "c-mount")) Then
            szES = szES.Replace(":", "x")
            szES = szES.Replace("od", " - opt.dist. ") & "mm"
        End If

        szUseText = szPartCode & ": " & szES
        lstBox.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(szUseText, lstBox.Items.Count))
    End Sub

#End Region

#Region "Parts and Assy List"
    Public Sub MagX_PartDescDictionarySetup()
        'creates the part name lookup list
        'only once!
        If mdictionParts.Count > 0 Then
            ' The exit keeps a second call from re-adding keys, since the dictionary's Add throws
            ' on a duplicate key.
            Exit Sub
        End If
        SavePartInDictionary(MAGX_LENS_OBJ_8X)
        SavePartInDictionary(MAGX_LENS_OBJ_5X)
        SavePartInDictionary(MAGX_LENS_OBJ_2X)
        SavePartInDictionary(MAGX_LENS_TUBE_1X)
        SavePartInDictionary(MAGX_LENS_TUBE_1_7X)
        SavePartInDictionary(MAGX_LENS_TUBE_2_25X)
        SavePartInDictionary(MAGX_BASE_UNIT_NO_TURRET_DISCONT)
        SavePartInDictionary(MAGX_BASE_UNIT_TURRET_MAN_DISCONT)
        SavePartInDictionary(MAGX_BASE_UNIT_TURRET_AUTO_DISCONT)
        SavePartInDictionary(MAGX_BASE_UNIT_DIRECT)
        ' These literal codes are the same ones the collection and list setups use. Keeping both
        ' places in step is what lets MagX_PartDesc find their descriptions.
        SavePartInDictionary("G192-080-000")
        SavePartInDictionary(MAGX_BASE_UNIT_STANDARD_PLUS_EXT)
        SavePartInDictionary(MAGX_BASE_UNIT_STANDARD_FILTER)
        SavePartInDictionary(MAGX_BASE_UNIT_STANDARD_AUTOFOCUS)
        SavePartInDictionary(MAGX_BASE_UNIT_STANDARD_AUTOFOCUS_FILTER_ROT)
        SavePartInDictionary(MAGX_BASE_UNIT_OBJ_ADPT)
        SavePartInDictionary(MAGX_LIGHT_SOURCE_DISCONT)
        SavePartInDictionary(MAGX_LIGHT_SOURCE_NONE)
        SavePartInDictionary(MAGX_LIGHT_SOURCE_XCITE)
        SavePartInDictionary(MAGX_LIGHT_FIBER_GUIDE)
        SavePartInDictionary(MAGX_LIGHT_FIBER_ADAPTER_9MM)
        SavePartInDictionary("G192-045-000")
        SavePartInDictionary(MAGX_LIGHT_ILLUM_TUBE_ADAPTER)
        SavePartInDictionary("G192-035-000")
        SavePartInDictionary(MAGX_FILTER_POLARIZ_SHORT_DISCONT)
        SavePartInDictionary(MAGX_FILTER_POLARIZ_LONG_DISCONT)
        SavePartInDictionary(MAGX_FILTER_DUMMY_SHORT_DISCONT)
        SavePartInDictionary(MAGX_FILTER_DUMMY_LONG_DISCONT)
        SavePartInDictionary(MAGX_FILTER_POLARIZ)
        SavePartInDictionary(MAGX_FILTER_DUMMY)
        SavePartInDictionary(MAGX_MOVER_PIEZO)
        SavePartInDictionary(MAGX_MOVER_PIEZO_CTRLz)
        SavePartInDictionary(MAGX_MOVER_PIEZO_AUTOFOCUS)
        SavePartInDictionary(MAGX_MOVER_STEPPER)
        SavePartInDictionary(MAGX_MOVER_STEPPER_CTRL_ONLY)
        SavePartInDictionary(MAGX_MOVER_STEPPER_AUTOFOCUS)
        SavePartInDictionary(MAGX_BASE_UNIT_ROT_ATF_KIT)
        SavePartInDictionary(MAGX_CA_1p0x_M42_od11)
        SavePartInDictionary(MAGX_CA_1p0x_M42_od12)
        SavePartInDictionary(MAGX_CA_1p0x_M58_od12)
        SavePartInDictionary(MAGX_CA_1p0x_M90_od12)
        SavePartInDictionary(MAGX_CA_1p0x_CMTyy)
        SavePartInDictionary(MAGX_CA_1p0x_FMT)
        SavePartInDictionary(MAGX_CA_1p0x_M72_od_0d22)
        SavePartInDictionary(MAGX_CA_1p7x_M42x1p0_od12)
        SavePartInDictionary(MAGX_CA_1p7x_M72_od_06)
        SavePartInDictionary(MAGX_CA_1p7x_M72_od_10)
        SavePartInDictionary(MAGX_CA_1p7x_M72_od_12)
        SavePartInDictionary(MAGX_CA_1p7x_M72_od_19p5)
        SavePartInDictionary(MAGX_CA_1p7x_M72_od_19p6)
        SavePartInDictionary(MAGX_CA_1p7x_M72_od_22)
        SavePartInDictionary(MAGX_CA_1p7x_M90_12)
        SavePartInDictionary(MAGX_CA_1p7x_FMT)
        SavePartInDictionary(MAGX_CA_2p3x_M42_od12)
        SavePartInDictionary(MAGX_CA_2p3x_M58_od11)
        SavePartInDictionary(MAGX_CA_2p3x_M58_od12)
        SavePartInDictionary(MAGX_CA_2p3x_M58_od20)
        SavePartInDictionary(MAGX_CA_2p3x_M72_od07)
        SavePartInDictionary(MAGX_CA_2p3x_M72_od09)
        SavePartInDictionary(MAGX_CA_2p3x_M72_od10)
        SavePartInDictionary(MAGX_CA_2p3x_M72_od12)
        SavePartInDictionary(MAGX_CA_2p3x_M72_od19)
        SavePartInDictionary(MAGX_CA_2p3x_M72_od22)
        SavePartInDictionary(MAGX_CA_2p3x_M90_od12)
        SavePartInDictionary(MAGX_CA_2p3x_M95_od09)
        SavePartInDictionary(MAGX_CA_2p3x_M95_od12)
        SavePartInDictionary(MAGX_CA_2p3x_FMT)
        SavePartInDictionary(MAGX_MOUNT_X95_CARRIER)
        SavePartInDictionary(MAGX_MOUNT_X95_DA)
        SavePartInDictionary(MAGX_MOUNT_X95_TUBELENS_1_73x)
        SavePartInDictionary(MAGX_MOUNT_X95_TUBELENS_2_25x)
        SavePartInDictionary(MAGX_OBJACC_DARKFIELD)
        SavePartInDictionary(MAGX_OBJACC_DIC_NO_PIEZO)
        SavePartInDictionary(MAGX_OBJACC_DIC_FOR_PIEZO)
    End Sub

    ''' <summary>
    ''' Stores the description PartDescInitial gives for the code. The dictionary's Add throws if
    ''' the same code appears twice in the setup sequence.
    ''' </summary>
    Private Sub SavePartInDictionary(ByVal szKey As String)
        mdictionParts.Add(szKey, PartDescInitial(szKey))
    End Sub

    ''' <summary>
    ''' Returns an empty string for any code not in the dictionary. Callers use the empty string to
    ''' decide whether to show a bare code.
    ''' </summary>
    Public Function MagX_PartDesc(ByVal szPartCode As String) As String
        If mdictionParts.ContainsKey(szPartCode) Then
            Return mdictionParts.Item(szPartCode)
        Else
            Return ""
        End If
    End Function


    ''' <summary>
    ''' Returns True only for codes in the dictionary. A non-blank unknown code also raises a modal
    ''' warning box before False is returned.
    ''' </summary>
    Private Function IsTrueMagXPart(ByVal szPartCode As String) As Boolean
        Dim bValue As Boolean
        bValue = mdictionParts.ContainsKey(szPartCode)
        If bValue Then
            Return True
        Else
            ' Blank or all-space codes return False without a warning, so empty selections pass
            ' through quietly.
            bValue = Not (Trim(szPartCode) = "")
            If bValue Then
                MsgBox("True magX Part? " & szPartCode & " not in database", MsgBoxStyle.Exclamation)
            End If
            Return False
        End If

    End Function

#End Region

End Module
