' Keeps the state and rules behind a standard-lens setup page. It tracks a search filter over the
' standard lenses, the current lens, its camera adapter, the magnification, the derived working
' distances, a retro flag, and a private requirements copy (mtReqs). SLS_FindStandardLensesALL
' must fill mcolStandardLensesALL from the lens table first. After that, INIStandardLensSetupRead
' restores saved settings and rebuilds the filtered selection through SearchCriteriaApply, and the
' Fill/Sync subs copy that state into WinForms controls. Each change to magnification, lens or
' retro must be followed by SLS_CalcFWDFromMag so the stored distances match. Many getters choose
' between the main form's requirement routines and mtReqs, depending on mbUseCurrSensor.
' SLS_SetSpecsForStandardLenses finally copies everything into the main work spec.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' All fields below are module-level, so every form that calls these routines shares one current
''' lens, filter and sensor state.
''' </summary>
Friend Module SystemStandardSetup

    ' =============================================================================================
    ' =============================================================================================
    ' =============================================================================================
    ' #### standard lens search for optics page

    Public Structure StandardLensSearch

        ''' <summary>
        ''' Set only by Initialize. SLS_SearchParamsInit tests it so user edits are not reset, and
        ''' the save routine skips the filter while it is False.
        ''' </summary>
        Public bInitialised As Boolean

        ''' <summary>
        ''' Both pattern strings are semicolon-separated lists of VB Like patterns, matched against
        ''' the uppercased lens name. An empty or blank string disables that test.
        ''' </summary>
        Public szInclude As String
        Public szExclude As String

        ''' <summary>
        ''' When True, SearchCriteriaApply skips the per-subtype test entirely, so bShowSubType is
        ''' ignored.
        ''' </summary>
        Public bShowAllSubTypes As Boolean

        ''' <summary>
        ''' Indexed directly by StandardSubTypes values. It stays unallocated until Initialize runs,
        ''' and SearchCriteriaSubTypes indexes it whenever bShowAllSubTypes is False.
        ''' </summary>
        Public bShowSubType() As Boolean

        ''' <summary>
        ''' Zero means no limit on that side; each nonzero limit is tested on its own by
        ''' SearchCriteriaMag.
        ''' </summary>
        Public sLimitMagMostNeg As Single
        Public sLimitMagLeastNeg As Single

        ''' <summary>
        ''' Read only by SearchCriteriaEFL, where zero again means no limit.
        ''' </summary>
        Public sLimitEFLHi As Single
        Public sLimitEFLLo As Single
        Public sLimitFWDHi As Single
        Public sLimitFWDLo As Single

        ''' <summary>
        ''' Resets the filter to show everything: empty patterns and every subtype enabled. The
        ''' Single limits are left untouched, so they are zero only on a freshly created structure.
        ''' </summary>
        Public Sub Initialize()
            bInitialised = True

            szInclude = ""
            szExclude = ""

            bShowAllSubTypes = True

            ' The upper bound is FINAL_SPECIALS, giving one element per enum member (indices 0 to
            ' 8).
            ReDim bShowSubType(StandardSubTypes.FINAL_SPECIALS)

            For nType As StandardSubTypes = StandardSubTypes.ROGONAR To StandardSubTypes.FINAL_SPECIALS
                bShowSubType(nType) = True
            Next
        End Sub

    End Structure

    ''' <summary>
    ''' The live filter used by the parameterless SLS_FindStandardLensesSel. Its strings and subtype
    ''' array are unset until Initialize runs or a filled copy is stored with SLS_SearchParamsSet.
    ''' </summary>
    Private mtStandardLensSearch As New StandardLensSearch
    Private mtStandardLensSearchBkup As StandardLensSearch

    ''' <summary>
    ''' Initializes only on the first call, so later calls keep whatever the user has set.
    ''' </summary>
    Public Sub SLS_SearchParamsInit()
        If mtStandardLensSearch.bInitialised = False Then
            mtStandardLensSearch.Initialize()
        End If
    End Sub

    ''' <summary>
    ''' Returns a copy of the structure. The bShowSubType array is a reference field, so the copy
    ''' and the module's filter share the same array: changing its elements on the returned copy
    ''' also changes the live filter.
    ''' </summary>
    Public Function SLS_SearchParamsGet() As StandardLensSearch
        SLS_SearchParamsGet = mtStandardLensSearch
    End Function

    ''' <summary>
    ''' Replaces the whole live filter but does not rebuild the selection; call
    ''' SLS_FindStandardLensesSel afterwards, as INIStandardLensSetupRead does.
    ''' </summary>
    Public Sub SLS_SearchParamsSet(ByVal tSearch As StandardLensSearch)
        mtStandardLensSearch = tSearch
    End Sub

    ''' <summary>
    ''' A lens passes only if every test passes, in the order include, exclude, subtype,
    ''' magnification. The first failing test returns False.
    ''' </summary>
    Private Function SearchCriteriaApply(ByVal tLens As Lenses.LensData, ByVal tStandardLensSearch As StandardLensSearch) As Boolean
        Dim szName As String
        szName = tLens.szName
        If SearchCriteriaInclude(szName, tStandardLensSearch) = False Then Return False
        If SearchCriteriaExclude(szName, tStandardLensSearch) = False Then Return False
        If tStandardLensSearch.bShowAllSubTypes = False Then
            If SearchCriteriaSubTypes(szName, tLens.n_LensFamily, tStandardLensSearch) = False Then Return False
        End If
        If SearchCriteriaMag(tLens, tStandardLensSearch) = False Then Return False
        Return True
    End Function

    ''' <summary>
    ''' An empty include string accepts every name; otherwise the name must match at least one term.
    ''' For example, "ROD*; APO*" splits into "ROD*" and "APO*". A term without wildcards must equal
    ''' the whole uppercased name.
    ''' </summary>
    Private Function SearchCriteriaInclude(ByVal szName As String, ByVal tStandardLensSearch As StandardLensSearch) As Boolean
        ' #### handles ";"
        ' #### handles "*" or "?" or more than one search term
        Dim szStr As String
        szStr = tStandardLensSearch.szInclude
        ' Uppercasing both the patterns and the name makes the match case-insensitive, whatever
        ' the compare mode.
        szStr = szStr.Trim.ToUpper
        If szStr = "" Then
            SearchCriteriaInclude = True
            Exit Function
        End If
        Dim szSplit() As String
        Dim nItems As Integer
        Dim nItem As Integer
        ' Splitting ";;" or a trailing ";" yields empty items; the blank check below skips them so
        ' they never match everything.
        szSplit = szStr.Split(";"c)
        nItems = szSplit.Count - 1
        Dim szItem As String
        Dim bLike As Boolean
        For nItem = 0 To nItems
            szItem = szSplit(nItem).Trim

            If szItem <> "" Then
                bLike = szName.ToUpper Like szItem
                If bLike = True Then
                    SearchCriteriaInclude = True
                    Exit Function
                End If
            End If
        Next
        SearchCriteriaInclude = False
    End Function

    ''' <summary>
    ''' The inverse of the include test: it returns False as soon as any term matches the name, and
    ''' an empty exclude string rejects nothing.
    ''' </summary>
    Private Function SearchCriteriaExclude(ByVal szName As String, ByVal tStandardLensSearch As StandardLensSearch) As Boolean
        ' #### handles ";"
        ' #### handles "*" or "?" or more than one search term
        Dim szStr As String
        szStr = tStandardLensSearch.szExclude
        szStr = szStr.Trim.ToUpper
        If szStr = "" Then
            SearchCriteriaExclude = True
            Exit Function
        End If
        Dim szSplit() As String
        Dim nItems As Integer
        Dim nItem As Integer
        szSplit = szStr.Split(";"c)
        nItems = szSplit.Count - 1
        Dim szItem As String
        Dim bLike As Boolean
        For nItem = 0 To nItems
            szItem = szSplit(nItem).Trim()
            If szItem <> "" Then
                bLike = szName.ToUpper Like szItem
                If bLike = True Then
                    SearchCriteriaExclude = False
                    Exit Function
                End If
            End If
        Next
        SearchCriteriaExclude = True
    End Function

    ''' <summary>
    ''' With both limits zero every lens passes; otherwise each nonzero limit is applied
    ''' independently.
    ''' </summary>
    Private Function SearchCriteriaMag(ByVal tLens As Lenses.LensData, ByVal tStandardLensSearch As StandardLensSearch) As Boolean
        If tStandardLensSearch.sLimitMagMostNeg = 0 And tStandardLensSearch.sLimitMagLeastNeg = 0 Then
            SearchCriteriaMag = True
            Exit Function
        End If
        If tStandardLensSearch.sLimitMagMostNeg <> 0 Then
            ' Rejects when the limit is greater than the lens sMagMax. For example, a limit of
            ' -0.2 against sMagMax -0.5 rejects the lens, because -0.2 > -0.5.
            If tStandardLensSearch.sLimitMagMostNeg > tLens.sMagMax Then
                SearchCriteriaMag = False
                Exit Function
            End If
        End If
        If tStandardLensSearch.sLimitMagLeastNeg <> 0 Then
            ' Rejects when the limit is below the lens sMagMin. For example, a limit of -0.1
            ' against sMagMin -0.05 rejects the lens, because -0.1 < -0.05.
            If tStandardLensSearch.sLimitMagLeastNeg < tLens.sMagMin Then
                SearchCriteriaMag = False
                Exit Function
            End If
        End If
        SearchCriteriaMag = True
    End Function

    ''' <summary>
    ''' Checks focal length against the Hi/Lo limits. For example, with Hi 50 and Lo 20 a focal
    ''' length of 60 is rejected and 35 passes; a zero limit is skipped.
    ''' </summary>
    Private Function SearchCriteriaEFL(ByVal tLens As Lenses.LensData, ByVal tStandardLensSearch As StandardLensSearch) As Boolean
        If tStandardLensSearch.sLimitEFLHi = 0 And tStandardLensSearch.sLimitEFLLo = 0 Then
            SearchCriteriaEFL = True
            Exit Function
        End If
        If tStandardLensSearch.sLimitEFLHi <> 0 Then
            If tStandardLensSearch.sLimitEFLHi < tLens.s_FocalLen Then
                SearchCriteriaEFL = False
                Exit Function
            End If
        End If
        If tStandardLensSearch.sLimitEFLLo <> 0 Then
            If tStandardLensSearch.sLimitEFLLo > tLens.s_FocalLen Then
                SearchCriteriaEFL = False
                Exit Function
            End If
        End If
        SearchCriteriaEFL = True
    End Function

    ''' <summary>
    ''' Passes when any enabled subtype matches. FINAL_SPECIALS matches by lens family 3. Every
    ''' other subtype matches only when its uppercased text starts the name (InStr returns 1), so
    ''' the same text later in the name does not count.
    ''' </summary>
    Private Function SearchCriteriaSubTypes(ByVal szLensName As String, ByVal nLensType As Integer, ByVal tStandardLensSearch As StandardLensSearch) As Boolean
        Dim nType As StandardSubTypes
        Const nLastType As StandardSubTypes = StandardSubTypes.FINAL_SPECIALS
        Dim szStr As String
        szStr = szLensName.ToUpper
        Dim szType As String
        szType = ""
        ' Walks every enum value up to FINAL_SPECIALS and stops at the first enabled subtype that
        ' matches.
        For nType = 0 To nLastType
            If tStandardLensSearch.bShowSubType(nType) Then
                If nType = StandardSubTypes.FINAL_SPECIALS Then
                    ' Special lenses are found by family number, not by name, so their names need
                    ' not contain any subtype text.
                    If nLensType = 3 Then
                        SearchCriteriaSubTypes = True
                        Exit Function
                    End If
                Else
                    ' #### check for the first characters in szName equal to a subtype name
                    If InStr(szStr, StandardLensSubTypesNameUCASE(nType), vbBinaryCompare) = 1 Then
                        SearchCriteriaSubTypes = True
                        Exit Function
                    End If
                End If
            End If
        Next
        SearchCriteriaSubTypes = False
    End Function


    ' =============================================================================================
    ' =============================================================================================
    ' =============================================================================================


    Public Enum StandardSubTypes
        ''' <summary>
        ''' The numeric values 0 to 8 serve as bShowSubType indices and as suffixes of the saved
        ''' keys "STDSearchSubtypeOne0" to "STDSearchSubtypeOne8". Reordering or inserting members
        ''' changes which saved flag belongs to which subtype.
        ''' </summary>
        ROGONAR
        RODAGON
        APO_RODAGON
        MEVIS
        INSPECX_M
        INSPECX_L
        D_FINE_HR
        MACRO
        ''' <summary>
        ''' Must stay the last member, because the ReDim and every subtype loop use it as the upper
        ''' bound.
        ''' </summary>
        FINAL_SPECIALS
    End Enum

    ''' <summary>
    ''' Uppercased so it can be compared with names that the callers have already uppercased.
    ''' </summary>
    Public Function StandardLensSubTypesNameUCASE(ByVal nType As StandardSubTypes) As String
        StandardLensSubTypesNameUCASE = StandardLensSubTypesNamez(nType).ToUpper
    End Function
    ''' <summary>
    ''' Returns the text for each subtype. The search and name classification use this text as the
    ''' match string, so editing it changes which lenses fall under a subtype. Unknown values fall
    ''' back to the first subtype's text.
    ''' </summary>
    Public Function StandardLensSubTypesNamez(ByVal nType As StandardSubTypes) As String
        Select Case nType
            Case StandardSubTypes.ROGONAR
                StandardLensSubTypesNamez = "Rogonar"
            Case StandardSubTypes.RODAGON
                StandardLensSubTypesNamez = "Rodagon"
            Case StandardSubTypes.APO_RODAGON
                StandardLensSubTypesNamez = "Apo"
            Case StandardSubTypes.MEVIS
                StandardLensSubTypesNamez = "MeVis"
            Case StandardSubTypes.INSPECX_M
                StandardLensSubTypesNamez = "Inspec.x M"
            Case StandardSubTypes.INSPECX_L
                StandardLensSubTypesNamez = "Inspec.x L"
            Case StandardSubTypes.D_FINE_HR
                StandardLensSubTypesNamez = "d.fine HR"
            Case StandardSubTypes.MACRO
                StandardLensSubTypesNamez = "Macro"
            Case StandardSubTypes.FINAL_SPECIALS
                StandardLensSubTypesNamez = "Special"
            Case Else
                StandardLensSubTypesNamez = "Rogonar"
        End Select
    End Function

    ''' <summary>
    ''' Gives each subtype a fixed plot colour; unknown values get the same colour as the first
    ''' subtype.
    ''' </summary>
    Public Function StandardLensSubTypesColour(ByVal nType As StandardSubTypes) As Color
        Select Case nType
            Case StandardSubTypes.ROGONAR
                StandardLensSubTypesColour = Color.Violet
            Case StandardSubTypes.RODAGON
                StandardLensSubTypesColour = Color.Indigo
            Case StandardSubTypes.APO_RODAGON
                StandardLensSubTypesColour = Color.RosyBrown
            Case StandardSubTypes.MEVIS
                StandardLensSubTypesColour = Color.DarkSlateBlue
            Case StandardSubTypes.INSPECX_M
                StandardLensSubTypesColour = Color.DarkGreen
            Case StandardSubTypes.INSPECX_L
                StandardLensSubTypesColour = Color.Orange
            Case StandardSubTypes.D_FINE_HR
                StandardLensSubTypesColour = Color.Crimson
            Case StandardSubTypes.MACRO
                StandardLensSubTypesColour = Color.MediumSpringGreen
            Case StandardSubTypes.FINAL_SPECIALS
                StandardLensSubTypesColour = System.Drawing.Color.Black
            Case Else
                StandardLensSubTypesColour = Color.Violet
        End Select
    End Function


    ''' <summary>
    ''' Classifies a lens for plotting. Family 3 always gives FINAL_SPECIALS. Otherwise it returns
    ''' the first subtype, in enum order, whose uppercased text appears anywhere in the name, so
    ''' earlier members win when a name contains several texts.
    ''' </summary>
    Private Function xStandardLensSubTypeFromName(ByVal szName As String, ByVal nLensType As Short) As StandardSubTypes
        Dim arr As Array
        Dim vLoop As Integer

        ' Enum.GetValues returns the members in ascending numeric order, which fixes the priority
        ' used by the loop below.
        arr = System.Enum.GetValues(GetType(StandardSubTypes))
        Dim szStr As String
        szStr = szName.ToUpper
        If nLensType = 3 Then
            xStandardLensSubTypeFromName = StandardSubTypes.FINAL_SPECIALS
            Exit Function
        End If
        For Each vLoop In arr
            If InStr(szStr, StandardLensSubTypesNameUCASE(vLoop)) > 0 Then
                xStandardLensSubTypeFromName = vLoop
                Exit Function
            End If
        Next
        ' When no text matches, a message box is shown and the function returns its default value
        ' 0, the first subtype.
        MsgBox("undefined subtype" & szName)
    End Function


    ' =============================================================================================
    ' =============================================================================================
    ' =============================================================================================


    Public Sub INIStandardLensSetupRead()
        ' #### standard lens setup

        If INICode.HiddenSystemStandardShow = False Then
            ' While the hidden flag is off nothing is loaded, and the selection collections are
            ' not rebuilt either.
            Exit Sub
        End If

        Const szSECTION_NAME As String = "STDLensSetup"

        Const szKEY_STD_CURR_LENS As String = "STDSetupCurrLensPartCode"
        Dim tLens As LensData

        Dim szCurrLensPartCode As String
        szCurrLensPartCode = ""
        ' The current lens's part number becomes the INI default, so a missing key keeps the
        ' current lens.
        tLens = LensGet(mnCurrLens)
        szCurrLensPartCode = tLens.szPartNos

        szCurrLensPartCode = INICode.ReadFromINIString( _
           szSECTION_NAME, szKEY_STD_CURR_LENS, szCurrLensPartCode)
        ' The saved camera adapter is applied whenever the saved part number is a standard lens,
        ' whether or not the lens changes. This needs mcolStandardLensesALL to be filled first;
        ' otherwise no part number is found.
        SLS_CurrLensSet(szCurrLensPartCode)
        ' The camera adapter is restored only for a part number that is a key in the standard-lens
        ' collection.
        If mcolStandardLensesALL.Contains(szCurrLensPartCode) Then
            ' Rebuilds the adapter list for the lens first, so the saved value is checked against
            ' adapters that fit it. This call may also move mnLinoCameraAdapter to the first
            ' fitting adapter.
            GetCameraAdaptersForLens(mnCurrLens)

            Const szKEY_CAMERA_ADAPT As String = "STDSetupCamAdapt"
            ' The default is the first fitting adapter. The saved number is applied only if it is
            ' a key (CStr of the adapter value) in the adapter collection.
            Dim nCAdapt As Integer = CInt(INICode.ReadFromINIString( _
               szSECTION_NAME, szKEY_CAMERA_ADAPT, mcolCameraAdapterForLens.Item(FIRST_CA)))
            If mcolCameraAdapterForLens.Contains(CStr(nCAdapt)) Then
                mnLinoCameraAdapter = CType(nCAdapt, CyneTiaCameraAdapt)
            End If
        End If

        Const szKEY_OBJ_SIZE_DIM_TYPE As String = "STDSetupObjSizeDimType"
        ' The object-size dimension type defaults to 2 when no value is saved.
        ObjSizeDimTypeSet(CInt(INICode.ReadFromINIString( _
           szSECTION_NAME, szKEY_OBJ_SIZE_DIM_TYPE, 2)))

        Const szKEY_SHOW_CURVES_OPTION As String = "STDSetupShowCurveOptions"
        ' Without a saved value the curves are labelled by name.
        SLS_ShowCurvesOptionsSet(CInt(INICode.ReadFromINIString( _
           szSECTION_NAME, szKEY_SHOW_CURVES_OPTION, ShowCurvesOptions.CURVES_NAMES)))

        Const szKEY_MAG As String = "STDSetupMag"
        Dim sValMag As Single
        ' A zero or missing magnification is skipped, and SLS_MagSet would ignore zero anyway.
        ' This runs after the lens is restored because SLS_CalcFWDFromMag uses mnCurrLens.
        sValMag = CSng(INICode.ReadFromINIString( _
           szSECTION_NAME, szKEY_MAG, 0.0))
        If sValMag <> 0 Then
            SLS_MagSet(sValMag)
            SLS_CalcFWDFromMag()
        End If


        Const szKEY_CUSTOM_LINO_CAMBODY As String = "STDSetupCameraBodyCustVal"
        Dim sValCamBodyCust As Single
        ' A missing key defaults to 17.5, which is stored in mtReqs.sLINOCamBodyCustLen.
        sValCamBodyCust = CSng(INICode.ReadFromINIString( _
           szSECTION_NAME, szKEY_CUSTOM_LINO_CAMBODY, 17.5))
        SetCameraBodyCustLenSLS(sValCamBodyCust)


        Const szKEY_RETRO As String = "STDSetupRetro"
        ' The default "0" converts to False, so retro is off unless it was saved as set.
        SLS_RetroSet(CBool(INICode.ReadFromINIString( _
           szSECTION_NAME, szKEY_RETRO, "0")))

        Const szKEY_USE_CURR_SENSOR As String = "STDSetupUseCurrSensor"
        ' The default "-1" converts to True, so the main form's sensor is used unless this was
        ' saved as cleared.
        SLS_UseCurrSensorDataMainFormSet(CBool(INICode.ReadFromINIString( _
           szSECTION_NAME, szKEY_USE_CURR_SENSOR, "-1")))


        Const szSECT_STD_CAMERA_DATA As String = "STDCameraData"

        Const szKEY_CAMERA_DATA_HAS_DATA As String = "STDCD_HasData"
        ' Camera details are read only when this flag is set; otherwise the activation flag is
        ' forced off below.
        mtReqs.bCD_UsingSpecificCameraData = CBool(INICode.ReadFromINIString( _
           szSECT_STD_CAMERA_DATA, szKEY_CAMERA_DATA_HAS_DATA, "0"))
        If mtReqs.bCD_UsingSpecificCameraData Then
            With mtReqs.DCamera
                Const szKEY_CAMERA_MAKER As String = "STDCDMaker"
                .Maker = INICode.ReadFromINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_MAKER, "")
                Const szKEY_CAMERA_NAME As String = "STDCDName"
                .CameraName = INICode.ReadFromINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_NAME, "")
                Const szKEY_CAMERA_PART_NOS As String = "STDCDPartnos"
                .PartNos = INICode.ReadFromINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_PART_NOS, "")
                Const szKEY_CAMERA_LINE_SCAN As String = "STDCDLineScan"
                .IsLineScan = CBool(INICode.ReadFromINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_LINE_SCAN, "0"))
                Const szKEY_CAMERA_ADAPTOR As String = "STDCDAdaptor"
                .CameraAdaptor = CInt(INICode.ReadFromINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_ADAPTOR, 0))
                Const szKEY_CAMERA_BODY_DEPTH As String = "STDCD_CBD"
                .CameraBodyDepth = CSng(INICode.ReadFromINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_BODY_DEPTH, ""))
                Const szKEY_CAMERA_SENSOR_H As String = "STDCDSensorHeight"
                ' These keys are written from the same fields by INIStandardLensSetupSave, so the
                ' values round-trip unchanged.
                .SensorHalfHeight = CSng(INICode.ReadFromINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_SENSOR_H, ""))
                Const szKEY_CAMERA_SENSOR_W As String = "STDCDSensorWidth"
                .SensorHalfWidth = CSng(INICode.ReadFromINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_SENSOR_W, ""))
                Const szKEY_CAMERA_PIXEL_W As String = "STDCDPixelWidth"
                .PixelWidth = CSng(INICode.ReadFromINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_PIXEL_W, ""))
            End With

            Const szKEY_CAMERA_DATA_USE_CAMERA_DATA As String = "STDCD_UseData"
            mtReqs.bCD_ActivatedCameraData = CBool(INICode.ReadFromINIString( _
               szSECT_STD_CAMERA_DATA, szKEY_CAMERA_DATA_USE_CAMERA_DATA, "0"))
        Else
            ' Camera data cannot count as activated without camera details being present.
            mtReqs.bCD_ActivatedCameraData = False
        End If

        ' Initialize sets bInitialised, so the block below always runs. Its defaults are then
        ' overwritten by INI values whose own defaults match (empty patterns, subtypes shown).
        Dim tSearch As New SystemStandardSetup.StandardLensSearch
        tSearch.Initialize()
        If tSearch.bInitialised Then
            Const szSECTION_NAME_SEARCH As String = "STDLensSetupSearch"
            Const szKEY_STD_SEARCH_INCLUDE As String = "STDSearchInclude"
            tSearch.szInclude = INICode.ReadFromINIString(szSECTION_NAME_SEARCH, szKEY_STD_SEARCH_INCLUDE, "")
            Const szKEY_STD_SEARCH_EXCLUDE As String = "STDSearchExclude"
            tSearch.szExclude = INICode.ReadFromINIString(szSECTION_NAME_SEARCH, szKEY_STD_SEARCH_EXCLUDE, "")
            Const szKEY_STD_SEARCH_SUBTYPE_ALL As String = "STDSearchSubtypeAll"
            tSearch.bShowAllSubTypes = CBool(INICode.ReadFromINIString( _
           szSECTION_NAME_SEARCH, szKEY_STD_SEARCH_SUBTYPE_ALL, "-1"))
            Dim nType As StandardSubTypes
            Dim szKey As String
            For nType = StandardSubTypes.ROGONAR To StandardSubTypes.FINAL_SPECIALS
                ' CStr of an enum value gives its number, so the first subtype uses
                ' "STDSearchSubtypeOne0" and FINAL_SPECIALS uses "STDSearchSubtypeOne8".
                szKey = "STDSearchSubtypeOne" & CStr(nType)
                tSearch.bShowSubType(nType) = CBool(INICode.ReadFromINIString( _
               szSECTION_NAME_SEARCH, szKey, "-1"))
            Next
            Const szKEY_STD_SEARCH_MAG_HIGH As String = "STDSearchMagMax"
            ' "STDSearchMagMax" holds sLimitMagLeastNeg and "STDSearchMagMin" holds
            ' sLimitMagMostNeg. The save routine uses the same pairing, so both must be changed
            ' together.
            tSearch.sLimitMagLeastNeg = CSng(INICode.ReadFromINIString( _
           szSECTION_NAME_SEARCH, szKEY_STD_SEARCH_MAG_HIGH, 0.0))
            Const szKEY_STD_SEARCH_MAG_LOW As String = "STDSearchMagMin"
            tSearch.sLimitMagMostNeg = CSng(INICode.ReadFromINIString( _
           szSECTION_NAME_SEARCH, szKEY_STD_SEARCH_MAG_LOW, 0.0))
        End If
        ' Stores the loaded filter as the live filter and then rebuilds mcolStandardLensesSel from
        ' it, so the plotted set matches the restored search.
        SLS_SearchParamsSet(tSearch)

        SLS_FindStandardLensesSel()

    End Sub

    Public Sub INIStandardLensSetupSave()

        ' Same gate as the read routine, so nothing is written while the page is hidden.
        If INICode.HiddenSystemStandardShow = False Then
            Exit Sub
        End If

        Const szSECTION_NAME_SETUP As String = "STDLensSetup"

        Const szKEY_STD_CURR_LENS As String = "STDSetupCurrLensPartCode"
        Dim tLens As LensData

        Dim szCurrLensPartCode As String
        ' The part number is saved rather than the lens index; the read routine maps it back
        ' through mcolStandardLensesALL.
        tLens = LensGet(mnCurrLens)
        szCurrLensPartCode = tLens.szPartNos

        INICode.WriteToINIString( _
           szSECTION_NAME_SETUP, szKEY_STD_CURR_LENS, szCurrLensPartCode)


        Const szKEY_CAMERA_ADAPT As String = "STDSetupCamAdapt"
        ' Saves the module's own adapter selection, not the adapter that camera data may supply.
        INICode.WriteToINIString( _
           szSECTION_NAME_SETUP, szKEY_CAMERA_ADAPT, CStr(SLS_CAGet()))

        Const szKEY_OBJ_SIZE_DIM_TYPE As String = "STDSetupObjSizeDimType"
        INICode.WriteToINIString( _
           szSECTION_NAME_SETUP, szKEY_OBJ_SIZE_DIM_TYPE, CStr(ObjSizeDimTypeGet()))

        Const szKEY_SHOW_CURVES_OPTION As String = "STDSetupShowCurveOptions"
        INICode.WriteToINIString( _
           szSECTION_NAME_SETUP, szKEY_SHOW_CURVES_OPTION, CStr(SLS_ShowCurvesOptionsGet()))

        Const szKEY_MAG As String = "STDSetupMag"
        ' A zero magnification is written as well; the read routine ignores zero on load.
        INICode.WriteToINIString( _
           szSECTION_NAME_SETUP, szKEY_MAG, CStr(SLS_MagGet()))


        Const szKEY_CUSTOM_LINO_CAMBODY As String = "STDSetupCameraBodyCustVal"
        ' When camera data is in use this returns the camera's body depth, which is then saved
        ' under the custom key and read back into sLINOCamBodyCustLen.
        INICode.WriteToINIString( _
           szSECTION_NAME_SETUP, szKEY_CUSTOM_LINO_CAMBODY, CStr(GetCameraBodyCustLenSLS()))


        Const szKEY_RETRO As String = "STDSetupRetro"
        INICode.WriteToINIString( _
           szSECTION_NAME_SETUP, szKEY_RETRO, INICode.INIBoolToIntStr(SLS_RetroGet()))

        Const szKEY_USE_CURR_SENSOR As String = "STDSetupUseCurrSensor"
        INICode.WriteToINIString( _
           szSECTION_NAME_SETUP, szKEY_USE_CURR_SENSOR, INICode.INIBoolToIntStr(SLS_UseCurrSensorMainFormGet()))

        Const szSECT_STD_CAMERA_DATA As String = "STDCameraData"

        Const szKEY_CAMERA_DATA_HAS_DATA As String = "STDCD_HasData"
        INICode.WriteToINIString( _
           szSECT_STD_CAMERA_DATA, szKEY_CAMERA_DATA_HAS_DATA, INICode.INIBoolToIntStr(mtReqs.bCD_UsingSpecificCameraData))

        Const szKEY_CAMERA_DATA_USE_CAMERA_DATA As String = "STDCD_UseData"
        INICode.WriteToINIString( _
           szSECT_STD_CAMERA_DATA, szKEY_CAMERA_DATA_USE_CAMERA_DATA, INICode.INIBoolToIntStr(mtReqs.bCD_ActivatedCameraData))

        With mtReqs.DCamera
            ' This test uses this module's copy, the same flag written to STDCD_HasData above, so
            ' the details are written whenever that flag is saved as set.
            If mtReqs.bCD_UsingSpecificCameraData Then
                Const szKEY_CAMERA_MAKER As String = "STDCDMaker"
                INICode.WriteToINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_MAKER, .Maker)
                Const szKEY_CAMERA_NAME As String = "STDCDName"
                INICode.WriteToINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_NAME, .CameraName)
                Const szKEY_CAMERA_PART_NOS As String = "STDCDPartnos"
                INICode.WriteToINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_PART_NOS, .PartNos)
                Const szKEY_CAMERA_LINE_SCAN As String = "STDCDLineScan"
                INICode.WriteToINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_LINE_SCAN, INICode.INIBoolToIntStr(.IsLineScan))
                Const szKEY_CAMERA_ADAPTOR As String = "STDCDAdaptor"
                INICode.WriteToINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_ADAPTOR, CStr(.CameraAdaptor))
                Const szKEY_CAMERA_BODY_DEPTH As String = "STDCD_CBD"
                INICode.WriteToINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_BODY_DEPTH, CStr(.CameraBodyDepth))
                Const szKEY_CAMERA_SENSOR_H As String = "STDCDSensorHeight"
                INICode.WriteToINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_SENSOR_H, CStr(.SensorHalfHeight))
                Const szKEY_CAMERA_SENSOR_W As String = "STDCDSensorWidth"
                INICode.WriteToINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_SENSOR_W, CStr(.SensorHalfWidth))
                Const szKEY_CAMERA_PIXEL_W As String = "STDCDPixelWidth"
                INICode.WriteToINIString( _
                   szSECT_STD_CAMERA_DATA, szKEY_CAMERA_PIXEL_W, CStr(.PixelWidth))
            End If
        End With

        Dim tSearch As StandardLensSearch
        tSearch = SLS_SearchParamsGet()
        ' Skipped for a filter that was never initialised, so any previously saved search values
        ' stay in the file.
        If tSearch.bInitialised Then
            Const szSECTION_NAME_SEARCH As String = "STDLensSetupSearch"
            Const szKEY_STD_SEARCH_INCLUDE As String = "STDSearchInclude"
            INICode.WriteToINIString( _
           szSECTION_NAME_SEARCH, szKEY_STD_SEARCH_INCLUDE, tSearch.szInclude)
            Const szKEY_STD_SEARCH_EXCLUDE As String = "STDSearchExclude"
            INICode.WriteToINIString( _
           szSECTION_NAME_SEARCH, szKEY_STD_SEARCH_EXCLUDE, tSearch.szExclude)
            Const szKEY_STD_SEARCH_SUBTYPE_ALL As String = "STDSearchSubtypeAll"
            INICode.WriteToINIString( _
           szSECTION_NAME_SEARCH, szKEY_STD_SEARCH_SUBTYPE_ALL, INICode.INIBoolToIntStr(tSearch.bShowAllSubTypes))
            Dim nType As StandardSubTypes
            Dim szKey As String
            For nType = StandardSubTypes.ROGONAR To StandardSubTypes.FINAL_SPECIALS
                szKey = "STDSearchSubtypeOne" & CStr(nType)
                INICode.WriteToINIString( _
               szSECTION_NAME_SEARCH, szKey, INICode.INIBoolToIntStr(tSearch.bShowSubType(nType)))
            Next
            Const szKEY_STD_SEARCH_MAG_HIGH As String = "STDSearchMagMax"
            ' Passes a Single where a string is expected; Option Strict Off lets it convert
            ' implicitly.
            INICode.WriteToINIString( _
           szSECTION_NAME_SEARCH, szKEY_STD_SEARCH_MAG_HIGH, tSearch.sLimitMagLeastNeg)
            Const szKEY_STD_SEARCH_MAG_LOW As String = "STDSearchMagMin"
            INICode.WriteToINIString( _
           szSECTION_NAME_SEARCH, szKEY_STD_SEARCH_MAG_LOW, tSearch.sLimitMagMostNeg)
        End If

    End Sub

#Region "standard lens curr and default lens Populate"

    ''' <summary>
    ''' -1 marks "no current lens"; SLS_FindStandardLensesALL and zCurrLensDefaultChk test for a
    ''' negative value.
    ''' </summary>
    Private Const INI_STD_SETUP_CURR_LENS_UNDEF As Integer = -1

    ''' <summary>
    ''' The scale passed to every MagMaxMinModifiedStandard call in this module.
    ''' </summary>
    Private Const MAG_SCALE_FACTOR As Single = 1.0!

    ''' <summary>
    ''' Collection items are 1-based, so this addresses the first standard lens.
    ''' </summary>
    Private Const FIRST_LENS_SEQ_NOS As Integer = 1
    ''' <summary>
    ''' The first item in the 1-based adapter collection; it serves as the fallback adapter.
    ''' </summary>
    Private Const FIRST_CA As Integer = 1

    ''' <summary>
    ''' Converts a 0-based ListBox row into a 1-based Collection item; row 0 becomes item 1.
    ''' </summary>
    Private COL_LIST_OFFSET As Integer = 1

    ''' <summary>
    ''' ALL maps part number to lens-table index, in lens-table order. ALLSeq maps the same keys to
    ''' 0-based list rows. Adding a part number that is already a key raises an error.
    ''' </summary>
    Private mcolStandardLensesALL As New Collection
    Private mcolStandardLensesALLSeq As New Collection

    ''' <summary>
    ''' The same two-map shape for the filtered set, rebuilt by the parameterless
    ''' SLS_FindStandardLensesSel.
    ''' </summary>
    Private mcolStandardLensesSel As New Collection
    Private mcolStandardLensesSelSeq As New Collection

    ''' <summary>
    ''' Holds a lens-table index, not a list row; LensGet takes it directly.
    ''' </summary>
    Private mnCurrLens As Integer = INI_STD_SETUP_CURR_LENS_UNDEF

    ''' <summary>
    ''' Maps CStr(adapter) to the adapter value; the Seq collection maps the same key to its 0-based
    ''' list row. GetCameraAdaptersForLens rebuilds both.
    ''' </summary>
    Private mcolCameraAdapterForLens As New Collection
    Private mcolCameraAdapterSeq As New Collection
    Private mnLinoCameraAdapter As CyneTiaCameraAdapt = CyneTiaCameraAdapt.enCA_CMount
    ''' <summary>
    ''' Zero means no magnification has been set; SetInitialMagFwd relies on that.
    ''' </summary>
    Private msValMag As Single = 0.0!

    Private mbValRetro As Boolean
    ''' <summary>
    ''' These three are always written together by SLS_CalcFWDFromMag, with the theory value equal
    ''' to FWD plus HFront.
    ''' </summary>
    Private msValHFront As Single
    Private msValFWD As Single = 0.0!
    Private msValFWDTheoryLens As Single = 0.0!

    ''' <summary>
    ''' When False, SLS_CheckMagWasInRange leaves the magnification unclamped.
    ''' </summary>
    Private mbKeepMagInRange As Boolean = True

    ''' <summary>
    ''' The central switch. When True, the getters below defer to the main form's requirement
    ''' routines and the mtReqs setters return early; when False, this module's mtReqs is used.
    ''' </summary>
    Private mbUseCurrSensor As Boolean = True
    ''' <summary>
    ''' The page's own sensor and camera settings, used while mbUseCurrSensor is False. It also
    ''' holds the custom body length and the camera-data flags.
    ''' </summary>
    Private mtReqs As Reqs = Nothing

    Public Sub SLS_displayOMLensDebug()
        LensOM.displayOMLensDebug_MagVParams(StandardLensCurrGet())
    End Sub


    ''' <summary>
    ''' Stays undefined until it is first read or set; the getter then turns undefined into
    ''' diameter.
    ''' </summary>
    Private mnObjSizeDimType As SpecObjSizeDim = SpecObjSizeDim.enSOS_undefined
    Public Function ObjSizeDimTypeGet() As SpecObjSizeDim
        If mnObjSizeDimType = SpecObjSizeDim.enSOS_undefined Then
            mnObjSizeDimType = SpecObjSizeDim.enSOS_dia
        End If
        Return mnObjSizeDimType
    End Function
    Public Sub ObjSizeDimTypeSet(ByVal nObjSizeDimType As SpecObjSizeDim)
        mnObjSizeDimType = nObjSizeDimType
    End Sub

    ''' <summary>
    ''' Starts at 0, which is CURVES_NAMES.
    ''' </summary>
    Private mnShowCurvesOptions As ShowCurvesOptions
    Public Enum ShowCurvesOptions
        ''' <summary>
        ''' These values are saved to the INI as numbers, so their order must stay fixed.
        ''' </summary>
        CURVES_NAMES
        CURVES_NUM
        NO_CURVES
    End Enum

    Private Function StandardLensCurrGet() As LensData
        Dim tLens As LensData
        tLens = LensGet(mnCurrLens)
        StandardLensCurrGet = tLens
    End Function

    ''' <summary>
    ''' Rebuilds both adapter collections from every adapter value in range that
    ''' IsLensOKForCameraAdapter accepts for the lens. If the current adapter is not among them, the
    ''' first fitting one is chosen. If none fit, a message box is shown and the adapter stays as it
    ''' was.
    ''' </summary>
    Private Sub GetCameraAdaptersForLens(ByVal nLens As Integer)

        ' #### the back to back LinoCameraAdapter stuff is faffy so I've added bFoundCA

        Dim nCACountSize As Integer
        Dim nCACount As Integer
        Dim nCurrentCA As CyneTiaCameraAdapt
        Dim nCurrentCALENS As CyneTiaLensType
        Dim bFoundCA As Boolean
        Dim tLens As LensData

        nCACountSize = CyneTiaCameraAdapt.enCA_COUNT
        nCACount = mnLinoCameraAdapter
        bFoundCA = False

        ' Cleared first so the previous lens's adapters never remain in the lists.
        mcolCameraAdapterForLens.Clear()
        mcolCameraAdapterSeq.Clear()

        tLens = LensGet(nLens)

        nCurrentCALENS = CType(tLens.n_LensFamily, CyneTiaLensType)

        Dim nListCount As Integer
        Dim szCA As String
        nListCount = 0

        For nCurrentCA = CyneTiaCameraAdapt.enCA_CMount To CType(nCACountSize, CyneTiaCameraAdapt)
            If IsLensOKForCameraAdapter(nCurrentCA, tLens) Then
                szCA = CStr(nCurrentCA)
                mcolCameraAdapterForLens.Add(nCurrentCA, szCA, Nothing, Nothing)
                ' Records each adapter's list row. For example, if adapters 0 and 2 fit, keys "0"
                ' and "2" map to rows 0 and 1.
                mcolCameraAdapterSeq.Add(nListCount, szCA, Nothing, Nothing)
                nListCount = nListCount + 1
                If nCurrentCA = mnLinoCameraAdapter Then
                    bFoundCA = True
                End If
            End If
        Next
        If bFoundCA = False Then
            If mcolCameraAdapterForLens.Count > 0 Then
                ' Falls back to the first fitting adapter so the selection always belongs to the
                ' current lens.
                mnLinoCameraAdapter = CType(mcolCameraAdapterForLens.Item(FIRST_CA), CyneTiaCameraAdapt)
            Else
                MsgBox(nLens & vbTab & tLens.szName & vbTab & "no CA's")
            End If
        End If

    End Sub

    ' =============================================================================================
    ' =============================================================================================
    ' =============================================================================================

    Public Sub SLS_CurrLensSet(ByVal nLstItem As Integer)
        ' Maps a list row to a lens via COL_LIST_OFFSET; row 0 selects ALL item 1. It recomputes
        ' neither adapters nor FWD, so callers must do that themselves.
        Dim nVal As Integer
        nVal = nLstItem + COL_LIST_OFFSET
        mnCurrLens = mcolStandardLensesALL.Item(nVal)
    End Sub

    ''' <summary>
    ''' Selects the lens by part number and returns True only when the lens actually changes. An
    ''' unknown part number leaves the lens unchanged and returns False.
    ''' </summary>
    Public Function SLS_CurrLensSet(ByVal szPartNos As String) As Boolean
        Dim nCurrLens As Integer
        If mcolStandardLensesALL.Contains(szPartNos) Then
            nCurrLens = mcolStandardLensesALL.Item(szPartNos)
            If mnCurrLens <> nCurrLens Then
                mnCurrLens = nCurrLens
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Private Sub SLS_CASet(ByVal nLstItem As Integer)
        Dim nVal As Integer
        nVal = nLstItem + COL_LIST_OFFSET
        ' Row numbers follow mcolCameraAdapterForLens order, so the list must have been filled
        ' from that collection by SLS_FillListCameraAdapterForLens.
        mnLinoCameraAdapter = CType(mcolCameraAdapterForLens.Item(nVal), CyneTiaCameraAdapt)
    End Sub

    Private Function SLS_CAGet() As Short
        SLS_CAGet = CShort(mnLinoCameraAdapter)
    End Function

    Public Function SLS_FWDGet() As Single
        SLS_FWDGet = msValFWD
    End Function

    Private Sub SLS_FWDSet(ByVal sVal As Single)
        msValFWD = sVal
    End Sub

    Private Function SLS_HFrontGet() As Single
        SLS_HFrontGet = msValHFront
    End Function

    Private Sub SLS_HFrontSet(ByVal sVal As Single)
        msValHFront = sVal
    End Sub

    Private Function SLS_FWDTheoryLensGet() As Single
        SLS_FWDTheoryLensGet = msValFWDTheoryLens
    End Function

    Private Sub SLS_FWDTheoryLensSet(ByVal sVal As Single)
        msValFWDTheoryLens = sVal
    End Sub

    Public Function SLS_MagGet() As Single
        SLS_MagGet = msValMag
    End Function

    ''' <summary>
    ''' Zero is ignored, so this setter can never reset the magnification to "unset".
    ''' </summary>
    Public Sub SLS_MagSet(ByVal sVal As Single)
        If sVal <> 0 Then
            msValMag = sVal
        Else
        End If
    End Sub


    Public Function SLS_RetroGet() As Boolean
        SLS_RetroGet = mbValRetro
    End Function

    Public Sub SLS_RetroSet(ByVal bVal As Boolean)
        mbValRetro = bVal
    End Sub

    Public Function SLS_KeepMagInRangeGet() As Boolean
        SLS_KeepMagInRangeGet = mbKeepMagInRange
    End Function

    Public Sub SLS_KeepMagInRangeSet(ByVal bVal As Boolean)
        mbKeepMagInRange = bVal
    End Sub

    Public Function SLS_UseCurrSensorMainFormGet() As Boolean
        SLS_UseCurrSensorMainFormGet = mbUseCurrSensor
    End Function

    Public Sub SLS_UseCurrSensorDataMainFormSet(ByVal bVal As Boolean)
        mbUseCurrSensor = bVal
    End Sub

    Public Function SLS_ShowCurvesOptionsGet() As ShowCurvesOptions
        SLS_ShowCurvesOptionsGet = mnShowCurvesOptions
    End Function

    Public Sub SLS_ShowCurvesOptionsSet(ByVal nVal As ShowCurvesOptions)
        mnShowCurvesOptions = nVal
    End Sub


    ' =============================================================================================
    ' =============================================================================================
    ' =============================================================================================

    Public Function SLS_MagFWDCurveDataCurrLens() As PlotMagFWDStandard.PlotStandardCurves
        ' Builds the curve for the current lens only. It is reversed only when the lens is
        ' reversible and retro is on; the other structure fields are left at their defaults.
        Dim tPointsStandardLensPlot As PlotMagFWDStandard.PlotStandardCurves
        tPointsStandardLensPlot = Nothing
        Dim tLens As LensData
        Dim bReversable As Boolean
        tLens = StandardLensCurrGet()
        bReversable = IsLensReversible(tLens) And SLS_RetroGet()
        tPointsStandardLensPlot.tPoints = CalcMagFWDCurveData(tLens, bReversable)
        SLS_MagFWDCurveDataCurrLens = tPointsStandardLensPlot
    End Function

    ''' <summary>
    ''' Returns one entry per selected lens, in Sel order, with both the normal and the reversed
    ''' curve so the plot can switch between them. A non-reversible lens gets its normal curve
    ''' twice. An empty selection returns an unallocated array.
    ''' </summary>
    Public Function SLS_MagFWDCurveDataLensesSEL() As PlotMagFWDStandard.PlotStandardCurves()
        Dim nStandardLens As Integer
        Dim tPointsStandardLensPlot() As PlotMagFWDStandard.PlotStandardCurves
        Dim tLens As LensData
        Dim nNoList As Integer
        Dim nCount As Integer
        Dim bReversable As Boolean
        nNoList = mcolStandardLensesSel.Count
        nCount = 0
        For nStandardLens = 1 To nNoList
            tLens = LensGet(CShort(mcolStandardLensesSel.Item(nStandardLens)))
            bReversable = IsLensReversible(tLens) And SLS_RetroGet()
            ' Grows the array by one per lens; nCount is 0-based while the collection index is
            ' 1-based.
            ReDim Preserve tPointsStandardLensPlot(nCount)
            With tPointsStandardLensPlot(nCount)
                .szName = tLens.szName
                .szPartNos = tLens.szPartNos
                .nType = CType(tLens.n_LensFamily, CyneTiaLensType)
                ' A name that matches no subtype text triggers the message box in
                ' xStandardLensSubTypeFromName.
                .nSubType = xStandardLensSubTypeFromName(.szName, .nType)
                .tPoints = CalcMagFWDCurveData(tLens, False)
                .bReversed = bReversable
                If IsLensReversible(tLens) Then
                    .tPointsRev = CalcMagFWDCurveData(tLens, True)
                Else
                    .tPointsRev = .tPoints
                End If
            End With
            nCount = nCount + 1
        Next
        Return tPointsStandardLensPlot
    End Function

    ''' <summary>
    ''' Returns nPoints+1 points (indices 0 to nPoints) with X = FWD and Y = magnification. For
    ''' example, for a required range 0.01 to 1 with 15 points, the logs span -2 to 0 in steps of
    ''' 0.1333; point 0 has magnification -1 and point 15 has -0.01.
    ''' </summary>
    Private Function CalcMagFWDCurveData(ByVal tLens As LensData, _
                                         ByVal bIsLensReversed As Boolean _
                                         , Optional ByVal nPoints As Integer = 15 _
                                         ) As PointF()

        '#### ok, crap, instead of a linear increase in magnification in the plot
        '#### it moves up as (magnification)*factor
        '#### always happens with enlargement and 50% of reduction
        '#### in the middle (0.5) there is a switch.... difference between
        ' log10(max)-log10(min)
        ' /nPoints
        ' x = 10^(log10(min) + xx) 
        '

        Dim tPoints(nPoints) As PointF
        Dim nPt As Integer
        Dim sFWD As Single
        Dim sMag As Single
        Dim sRange_Mag As Single
        Dim sRange_MagLogMin As Single
        Dim sRange_MagLogMax As Single
        Dim sMagLog As Single
        Dim sMagLogStep As Single
        Dim sMagMin As Single
        Dim sMagMinReq As Single
        Dim sMagMax As Single
        Dim sMagMaxReq As Single

        sMagMin = tLens.sMagMin
        sMagMax = tLens.sMagMax
        MagMaxMinModifiedStandard(MAG_SCALE_FACTOR, sMagMin, sMagMax, bIsLensReversed, sMagMinReq, sMagMaxReq)
        ' Replaces a zero lower bound, because Log10(0) is negative infinity and would spoil every
        ' point.
        If sMagMinReq = 0 Then sMagMinReq = 0.002
        sRange_Mag = (System.Math.Abs(sMagMaxReq) - System.Math.Abs(sMagMinReq)) / nPoints
        If tLens.n_LensFamily = CyneTiaLensType.enLT_menMeVisTL_ShortTube Then
            Dim sMagMid As Single
            sMagMid = (sMagMin + sMagMax) / 2
        End If

        sMag = sMagMaxReq
        sRange_MagLogMin = Math.Log10(System.Math.Abs(sMagMinReq))
        sRange_MagLogMax = Math.Log10(System.Math.Abs(sMagMaxReq))
        sMagLogStep = (sRange_MagLogMax - sRange_MagLogMin) / nPoints
        sMagLog = sRange_MagLogMax
        For nPt = 0 To nPoints
            ' Absolute values were taken, so every plotted magnification is negative whatever the
            ' sign of the lens limits.
            sMag = -Math.Pow(10, sMagLog)
            sFWD = CalcFWDFromMag(tLens, sMag, bIsLensReversed)
            tPoints(nPt).X = sFWD
            tPoints(nPt).Y = sMag
            sMagLog = sMagLog - sMagLogStep
        Next
        Return tPoints
    End Function

    ''' <summary>
    ''' Returns False only when the magnification had to be clamped. With keep-in-range off, the
    ''' value stays and True is returned. Short-tube lenses are set to their range midpoint and True
    ''' is returned. Every path recomputes FWD. bInvertMag first replaces the value by its
    ''' reciprocal; for example, -2 becomes -0.5.
    ''' </summary>
    Public Function SLS_CheckMagWasInRange(ByVal bInvertMag As Boolean, ByVal bCenterMagForMacroLens As Boolean) As Boolean
        Dim tLens As LensData
        Dim sMag As Single
        Dim bReversed As Boolean
        Dim sMinMag As Single
        Dim sMaxMag As Single
        Dim sMag_MostNeg As Single
        Dim sMag_Max As Single

        tLens = StandardLensCurrGet()
        sMag = SLS_MagGet()
        sMinMag = tLens.sMagMin
        sMaxMag = tLens.sMagMax
        bReversed = IsLensReversible(tLens) And SLS_RetroGet()

        If Not SLS_KeepMagInRangeGet() Then
            GoTo SLS_CheckMagWasInRangeEND
        End If

        MagMaxMinModifiedStandard(MAG_SCALE_FACTOR, sMinMag, sMaxMag, bReversed, sMag_MostNeg, sMag_Max)

        If tLens.n_LensFamily = CyneTiaLensType.enLT_menMeVisTL_ShortTube Then
            ' For example, a modified range of -0.1 to -0.5 gives a midpoint of -0.3.
            sMag = (sMag_MostNeg + sMag_Max) / 2
        End If
        If bInvertMag Then
            If sMag <> 0 Then sMag = 1 / sMag
        End If

        If tLens.n_LensFamily = CyneTiaLensType.enLT_menMeVisTL_ShortTube Then
            SLS_MagSet(sMag)
            SLS_CalcFWDFromMag()

            Return True
        End If

        ' #### not MeVis
        If Math.Abs(sMag) > Math.Abs(sMag_MostNeg) Then
            If Math.Abs(sMag) > Math.Abs(sMag_Max) Then
                sMag = sMag_Max
            Else
                GoTo SLS_CheckMagWasInRangeEND
            End If
        Else
            sMag = sMag_MostNeg
        End If

        ' A zero clamp becomes -0.002, matching the minimum the curve calculation uses.
        If sMag = 0 Then sMag = -2 / 1000
        SLS_MagSet(sMag)
        SLS_CalcFWDFromMag()

        Return False

SLS_CheckMagWasInRangeEND:
        ' The stored value changes here only when it was inverted; otherwise sMag still equals the
        ' stored magnification.
        If bInvertMag Then SLS_MagSet(sMag)
        SLS_CalcFWDFromMag()

        Return True

    End Function


    ' =============================================================================================
    ' =============================================================================================
    ' =============================================================================================

    Public Function ReqsGetLINOCameraAdapterSLS() As Short
        ' With camera data in use, the adapter comes from the camera (the main form's or
        ' mtReqs.DCamera, per mbUseCurrSensor); otherwise it is the adapter selected on this page.
        If Not ReqsGetCD_UseCameraDataSLS() Then
            ReqsGetLINOCameraAdapterSLS = SLS_CAGet()
        Else
            ReqsGetLINOCameraAdapterSLS = ReqsGetCD_CameraAdapterSLS()
        End If
    End Function

    Public Function ReqsGetCD_CameraAdapterSLS() As Short
        If SLS_UseCurrSensorMainFormGet() Then
            ReqsGetCD_CameraAdapterSLS = ReqsGetCD_CameraAdapter()
        Else
            ReqsGetCD_CameraAdapterSLS = mtReqs.DCamera.CameraAdaptor
        End If
    End Function

    ''' <summary>
    ''' Takes a list row, not an adapter value; SLS_CASet converts it.
    ''' </summary>
    Public Sub ReqsSetLINOCameraAdapterSLS(ByRef nReqVal As Short)
        SLS_CASet(nReqVal)
    End Sub


    Public Sub SetCameraBodyCustLenSLS(ByRef sVal As Single)
        ' Writes mtReqs whatever mbUseCurrSensor is, unlike the other setters here.
        mtReqs.sLINOCamBodyCustLen = sVal
    End Sub

    Public Function GetCameraBodyCustLenSLS() As Single
        ' While camera data is in use, the camera's body depth replaces the custom length.
        If Not ReqsGetCD_UseCameraDataSLS() Then
            GetCameraBodyCustLenSLS = mtReqs.sLINOCamBodyCustLen
        Else
            GetCameraBodyCustLenSLS = GetCD_CameraBodyCustLenSLS()
        End If
    End Function

    Private Function GetCD_CameraBodyCustLenSLS() As Single
        GetCD_CameraBodyCustLenSLS = mtReqs.DCamera.CameraBodyDepth
    End Function

    Public Function GetCD_PartNosSLS() As String
        If SLS_UseCurrSensorMainFormGet() Then
            GetCD_PartNosSLS = GetCD_PartNos()
        Else
            GetCD_PartNosSLS = mtReqs.DCamera.PartNos
        End If
    End Function

    Public Function GetSpecImgSizeCustForDisplaySLS(ByRef nDim As Short) As Single
        If SLS_UseCurrSensorMainFormGet() Then
            GetSpecImgSizeCustForDisplaySLS = GetSpecImgSizeCustForDisplay(nDim)
        Else
            GetSpecImgSizeCustForDisplaySLS = GetSpecImgSizeCustForDisplay(nDim, ReqsGetCD_UseCameraDataSLS, mtReqs)
        End If
    End Function

    Public Sub ReqsSetSpecImgSizeCustHeightSLS(ByRef sVal As Single)
        SetSpecImagSizeCustSLS(sVal, 0)
    End Sub

    Public Sub ReqsSetSpecImgSizeCustWidthSLS(ByRef sVal As Single)
        SetSpecImagSizeCustSLS(sVal, 1)
    End Sub


    ''' <summary>
    ''' Does nothing in current-sensor mode. Dimension 0 sets the height and any other value sets
    ''' the width, each stored as an absolute value, and the diagonal is recomputed. For example,
    ''' height 3 and width 4 give a diagonal of 5.
    ''' </summary>
    Public Sub SetSpecImagSizeCustSLS(ByRef sVal As Single, ByRef dDim As Short)
        If SLS_UseCurrSensorMainFormGet() Then
            Exit Sub
        End If
        If dDim = CShort(0) Then
            mtReqs.sImgDimHeightCust = Math.Abs(sVal)
        Else
            mtReqs.sImgDimWidthCust = Math.Abs(sVal)
        End If
        mtReqs.sImgDimDiaCust = Math.Sqrt((mtReqs.sImgDimHeightCust ^ 2) + (mtReqs.sImgDimWidthCust ^ 2))
    End Sub


    ''' <summary>
    ''' Chooses one of three sources: the main form, this page's own setting, or camera data.
    ''' </summary>
    Public Function ReqsGetSpecImgSizeTypeSLS() As Short
        If SLS_UseCurrSensorMainFormGet() Then
            ReqsGetSpecImgSizeTypeSLS = ReqsGetSpecImgSizeType()
        ElseIf Not ReqsGetCD_UseCameraDataSLS() Then
            ReqsGetSpecImgSizeTypeSLS = mtReqs.nSpecImgSizeType
        Else
            ReqsGetSpecImgSizeTypeSLS = ReqsGetCD_ImgSizeTypeSLS
        End If
    End Function

    Private Function ReqsGetCD_ImgSizeTypeSLS() As Short
        ' Camera data always reports type 0, which getSensorDimsSLS and
        ' SLS_SetSpecsForStandardLenses treat as the custom-dimension case.
        Return 0
    End Function

    Public Function ReqsGetSpecSizeImgValSLS() As Single
        If SLS_UseCurrSensorMainFormGet() Then
            ReqsGetSpecSizeImgValSLS = ReqsGetSpecSizeImgVal()
        Else
            Dim nSpecDim As Short
            Dim bUseCamData As Boolean
            Dim bLine As Boolean
            bLine = ReqsGetSpecImgSizeLineSensorSLS()
            bUseCamData = ReqsGetCD_UseCameraDataSLS()
            nSpecDim = ReqsGetSpecObjSizeDim()
            ' Computes the size from mtReqs and this page's line-scan and camera-data choices
            ' rather than the main form's.
            ReqsGetSpecSizeImgValSLS = GetSpecImgSize(mtReqs.nSpecImgSizeType, _
                                                      bUseCamData, bLine, nSpecDim, _
                                                      mtReqs)
        End If
    End Function

    Public Sub ReqsSetSpecImgSizeTypeValSLS(ByRef nReqVal As Short)
        ' Ignored in current-sensor mode. Otherwise it stores the type in mtReqs and immediately
        ' recomputes the matching size value.
        If SLS_UseCurrSensorMainFormGet() Then
            Exit Sub
        End If
        Dim bUseCamData As Boolean
        Dim bLine As Boolean
        bLine = ReqsGetSpecImgSizeLineSensorSLS()
        bUseCamData = ReqsGetCD_UseCameraDataSLS()
        Dim nSpecDim As Short
        nSpecDim = ReqsGetSpecObjSizeDim()
        With mtReqs
            mtReqs.nSpecImgSizeType = nReqVal
            mtReqs.sSpecImgSizeVal = GetSpecImgSize(mtReqs.nSpecImgSizeType, _
                                                    bUseCamData, bLine, nSpecDim, _
                                                    mtReqs)
        End With
    End Sub

    Private Function ReqsGetCD_ImgSizeLineSensorSLS() As Boolean
        ' Camera data decides line scan from the stored camera's IsLineScan flag.
        Return mtReqs.DCamera.IsLineScan
    End Function

    Public Sub ReqsSetSpecImgSizeLineSensorSLS(ByRef bLine As Boolean)
        If SLS_UseCurrSensorMainFormGet() Then
            Exit Sub
        End If
        mtReqs.bSpecImgIsLineScan = bLine
    End Sub

    ''' <summary>
    ''' Uses the same three-way source choice as ReqsGetSpecImgSizeTypeSLS.
    ''' </summary>
    Public Function ReqsGetSpecImgSizeLineSensorSLS() As Boolean
        If SLS_UseCurrSensorMainFormGet() Then
            ReqsGetSpecImgSizeLineSensorSLS = ReqsGetSpecImgIsLineScan()
        ElseIf Not ReqsGetCD_UseCameraDataSLS() Then
            ReqsGetSpecImgSizeLineSensorSLS = mtReqs.bSpecImgIsLineScan
        Else
            ReqsGetSpecImgSizeLineSensorSLS = ReqsGetCD_ImgSizeLineSensorSLS()
        End If
    End Function

    Public Function ReqsGetCD_ActivateCameraDataOptionsSLS() As Boolean
        If SLS_UseCurrSensorMainFormGet() Then
            ReqsGetCD_ActivateCameraDataOptionsSLS = ReqsGetCD_ActivateCameraDataOptions()
        Else
            ReqsGetCD_ActivateCameraDataOptionsSLS = mtReqs.bCD_ActivatedCameraData
        End If
    End Function

    Public Sub ReqsSetCD_ActivateCameraDataOptionsSLS(ByVal bUse As Boolean)
        If SLS_UseCurrSensorMainFormGet() Then
            Exit Sub
        End If
        mtReqs.bCD_ActivatedCameraData = bUse
    End Sub

    Private Function ReqsGetCD_UsingSpecificCameraDataSLS() As Boolean
        If SLS_UseCurrSensorMainFormGet() Then
            ReqsGetCD_UsingSpecificCameraDataSLS = ReqsGetCD_UsingSpecificCameraData()
        Else
            ReqsGetCD_UsingSpecificCameraDataSLS = mtReqs.bCD_UsingSpecificCameraData
        End If
    End Function

    ''' <summary>
    ''' In this page's own mode, camera data counts as used only when details are present and the
    ''' option is activated; either flag alone is not enough.
    ''' </summary>
    Private Function ReqsGetCD_UseCameraDataSLS() As Boolean
        If SLS_UseCurrSensorMainFormGet() Then
            ReqsGetCD_UseCameraDataSLS = ReqsGetCD_UseCameraData()
        Else
            ReqsGetCD_UseCameraDataSLS = ReqsGetCD_UsingSpecificCameraDataSLS() And ReqsGetCD_ActivateCameraDataOptionsSLS()
        End If
    End Function

    Public Sub SetCameraDataFromListSLS(ByVal nCamera As Integer)
        ' Only marks camera details as present; activation is left to
        ' ReqsSetCD_ActivateCameraDataOptionsSLS.
        mtReqs.DCamera = CType(CameraData.GetCamera(nCamera).Clone, Camera)
        mtReqs.bCD_UsingSpecificCameraData = True
    End Sub

    Public Sub ReqsDefaultSLS()
        ' Runs only while no custom height or width has been set, so existing custom dimensions
        ' are never overwritten.
        If mtReqs.sImgDimHeightCust > 0 Or mtReqs.sImgDimWidthCust > 0 Then
            Exit Sub
        End If

        Dim bUseCamData As Boolean
        Dim bLine As Boolean
        Dim nSpecDim As Short

        ' These flags are read before mtReqs.Initialize, so the size is computed from the settings
        ' in effect before the reset.
        bUseCamData = ReqsGetCD_UseCameraDataSLS()
        bLine = ReqsGetSpecImgSizeLineSensorSLS()
        nSpecDim = ReqsGetSpecObjSizeDim()
        mtReqs.Initialize()
        mtReqs.nSpecImgSizeType = 2
        mtReqs.sSpecImgSizeVal = GetSpecImgSize(mtReqs.nSpecImgSizeType, _
                                                bUseCamData, bLine, nSpecDim, _
                                                mtReqs)
        mtReqs.bSpecImgIsLineScan = False

        mtReqs.sImgDimHeightCust = 10
        mtReqs.sImgDimWidthCust = 10
        ' 10 and 10 give a diagonal of about 14.14.
        mtReqs.sImgDimDiaCust = Math.Sqrt((mtReqs.sImgDimHeightCust ^ 2) + (mtReqs.sImgDimWidthCust ^ 2))
        mtReqs.sLINOCamBodyCustLen = 10    ' #### default

    End Sub

    Private Sub zSLS_CalcMagFromFWD()
        Dim tLens As LensData

        tLens = LensGet(mnCurrLens)


    End Sub

    ''' <summary>
    ''' Recomputes everything from the stored magnification and current lens. HFront comes from the
    ''' front-plane function normally, or from Hd when retro is on (whether or not the lens is
    ''' reversible). Must be called after any change to magnification, lens or retro.
    ''' </summary>
    Private Sub SLS_CalcFWDFromMag()
        Dim sEFL As Single
        Dim sFWD As Single
        Dim sMag As Single
        Dim sHFront As Single
        Dim tLens As LensData
        Dim bReversed As Boolean

        sMag = SLS_MagGet()
        tLens = LensGet(mnCurrLens)
        sEFL = LensOM.getOMLensEFL(tLens, sMag)
        sHFront = 0.0!
        If Not SLS_RetroGet() Then
            sHFront = LensOM.getOMLensHFront(tLens, sMag)
        Else
            sHFront = LensOM.getOMLensHd(tLens, sMag)
        End If
        Dim sMagInv As Single
        sMagInv = sEFL * (1 - (1 / sMag))
        ' Reversal needs both a reversible lens and retro on, as in the curve routines.
        bReversed = IsLensReversible(tLens) And SLS_RetroGet()
        sFWD = CalcFWDFromMag(tLens, sMag, bReversed)
        SLS_FWDSet(sFWD)
        SLS_HFrontSet(sHFront)
        ' For example, FWD 100 and HFront 12 give a theory distance of 112.
        SLS_FWDTheoryLensSet(sFWD + sHFront)

    End Sub

    ''' <summary>
    ''' Passes EFL*(1 - 1/m) to CalcFWD with a zero HFront. For example, EFL 50 at m = -0.5 gives
    ''' 50*(1+2) = 150. A zero magnification uses the EFL alone, avoiding division by zero.
    ''' </summary>
    Private Function CalcFWDFromMag(ByVal tLens As LensData, ByVal sMag As Single, ByVal bIsLensReversed As Boolean) As Single
        Dim sEFL As Single
        Dim sFWD As Single
        Dim sHFront As Single
        Dim sMagInv As Single
        sHFront = 0.0!
        sEFL = LensOM.getOMLensEFL(tLens, sMag)
        If sMag <> 0 Then
            sMagInv = sEFL * (1 - (1 / sMag))
        Else
            sMagInv = sEFL
        End If
        sFWD = CalcFWD(tLens, sMagInv, sMag, sHFront, bIsLensReversed)
        CalcFWDFromMag = sFWD
    End Function


    ' =============================================================================================
    ' =============================================================================================
    ' =============================================================================================

    Public Function getVigFOVDrgInfo() As SystemStandardVignet.VignetFOVData_Standard

        '#### this is messy as hell   !!!!

        getVigFOVDrgInfo.nSpecObjSizeDimType = ObjSizeDimTypeGet()
        ' The fields are filled by assigning to the function's return value. The maximum FOV is
        ' the lens's design image size, and the sensor dimensions come from getSensorDimsSLS.
        getVigFOVDrgInfo.sMag = SLS_MagGet
        getVigFOVDrgInfo.sFOVMax = StandardLensCurrGet.sImgSizeDesign

        '#### used in vignet to compare then set initial pos of spinner control !!
        getSensorDimsSLS(getVigFOVDrgInfo.sDim, getVigFOVDrgInfo.sDim2)

    End Function


    Public Sub getFOVData(ByVal tLensFOVData As SystemStandardVignet.VignetFOVData_Standard _
                          , ByRef sSensorHeight As Single _
                          , ByRef sSensorWidth As Single _
                          , ByRef sSensorDia As Single _
                          , ByRef sFOVMax As Single _
                          )


        ' A zero second dimension marks a line sensor: height 0, width = sDim, diagonal = width.
        ' Otherwise the diagonal is Pythagorean; for example, 6 and 8 give 10.
        sFOVMax = tLensFOVData.sFOVMax

        Dim sDim As Single
        Dim sDim2 As Single
        sDim = tLensFOVData.sDim
        sDim2 = tLensFOVData.sDim2
        If sDim2 = 0 Then
            sSensorHeight = sDim2
            sSensorWidth = sDim
            sSensorDia = sSensorWidth
        Else
            sSensorHeight = sDim
            sSensorWidth = sDim2
            sSensorDia = Math.Sqrt((sSensorHeight ^ 2) + (sSensorWidth ^ 2))
        End If

    End Sub

#End Region

    ''' <summary>
    ''' A nonzero size type reads the standard size table. Type 0 takes custom dimensions from the
    ''' main form or mtReqs. Line sensors return the width only, with sDim2 set to 0, which
    ''' getFOVData relies on.
    ''' </summary>
    Private Sub getSensorDimsSLS(ByRef sDim As Single, ByRef sDim2 As Single)
        Dim nSpecImgSizeType As Short
        Dim bLine As Boolean
        Dim bUseCamData As Boolean
        nSpecImgSizeType = ReqsGetSpecImgSizeTypeSLS()
        bLine = ReqsGetSpecImgSizeLineSensorSLS()
        bUseCamData = ReqsGetCD_UseCameraDataSLS()

        If nSpecImgSizeType <> 0 Then
            sDim = GetSpecImgSizeStandardForDisplay(nSpecImgSizeType, 0)
            sDim2 = GetSpecImgSizeStandardForDisplay(nSpecImgSizeType, 1)
        Else
            If SLS_UseCurrSensorMainFormGet() Then
                '#### shouldn't happen (only occurs if standard sensor is selected
                If Not bLine Then
                    sDim = GetSpecImgSizeCustForDisplay(0)
                    sDim2 = GetSpecImgSizeCustForDisplay(1)
                Else
                    sDim = GetSpecImgSizeCustForDisplay(1)
                    sDim2 = 0
                End If
            Else
                If Not bLine Then
                    sDim = GetSpecImgSizeCustForDisplay(0, bUseCamData, mtReqs)
                    sDim2 = GetSpecImgSizeCustForDisplay(1, bUseCamData, mtReqs)
                Else
                    sDim = GetSpecImgSizeCustForDisplay(1, bUseCamData, mtReqs)
                    sDim2 = 0
                End If
            End If
        End If
        ' #### set diameter to diameter on sensor ( = half width * 2)
        sDim = Calcs.CnvHalfHeightToDispSize(sDim)
        sDim2 = Calcs.CnvHalfHeightToDispSize(sDim2)
    End Sub

#Region "standard lens Select and fill list/box"

    ''' <summary>
    ''' Keeps lenses of families 0 to 3, in lens-table order. The collections are appended to, not
    ''' cleared, so a second call would add existing keys and raise an error.
    ''' </summary>
    Public Sub SLS_FindStandardLensesALL()
        Dim nLens As Integer
        Dim nNoLenses As Integer
        Dim tLens As LensData
        Dim szPartNos As String
        Dim nCounter As Integer
        nNoLenses = LensNos()

        nCounter = 0

        For nLens = FIRST_LENS_SEQ_NOS To nNoLenses
            tLens = LensGet(CShort(nLens))
            If tLens.n_LensFamily = 0 Or _
               tLens.n_LensFamily = 1 Or _
               tLens.n_LensFamily = 3 Or _
               tLens.n_LensFamily = 2 Then
                szPartNos = tLens.szPartNos
                mcolStandardLensesALL.Add(nLens, szPartNos, Nothing, Nothing)
                mcolStandardLensesALLSeq.Add(nCounter, szPartNos, Nothing, Nothing)
                nCounter = nCounter + 1
            End If
        Next
        ' On the first fill, with no current lens yet, the first standard lens is selected and
        ' given a starting magnification and FWD.
        If mnCurrLens < 0 Then
            mnCurrLens = mcolStandardLensesALL.Item(FIRST_LENS_SEQ_NOS)
            SetInitialMagFwd(mnCurrLens)
        End If

    End Sub

    Private Sub zCurrLensDefaultChk()
        ' Same default as in SLS_FindStandardLensesALL: pick the first standard lens when none is
        ' current.
        If mnCurrLens < 0 Then
            mnCurrLens = mcolStandardLensesALL.Item(FIRST_LENS_SEQ_NOS)
            SetInitialMagFwd(mnCurrLens)
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the Sel collections from ALL using the live filter, keeping ALL's order; list rows
    ''' and plot entries follow that order.
    ''' </summary>
    Public Sub SLS_FindStandardLensesSel()
        Dim nNoLenses As Integer ' total number of lenses
        Dim nCounterALL As Integer ' current loop line
        Dim nCounterSel As Integer ' current counted and selected
        Dim nLens As Integer ' current loop line
        Dim szPartNos As String

        nNoLenses = mcolStandardLensesALL.Count
        nCounterALL = 0
        nCounterSel = 0

        Dim tLens As LensData
        Dim szSel As String

        szSel = ""

        mcolStandardLensesSel.Clear()
        mcolStandardLensesSelSeq.Clear()
        For nCounterALL = FIRST_LENS_SEQ_NOS To nNoLenses
            nLens = mcolStandardLensesALL.Item(nCounterALL)
            tLens = LensGet(CInt(nLens))
            If SearchCriteriaApply(tLens, mtStandardLensSearch) Then
                szPartNos = tLens.szPartNos
                mcolStandardLensesSel.Add(nLens, szPartNos, Nothing, Nothing)
                mcolStandardLensesSelSeq.Add(nCounterSel, szPartNos, Nothing, Nothing)
                nCounterSel = nCounterSel + 1
            End If

        Next

    End Sub

    ''' <summary>
    ''' Previews a filter that is passed in, filling a list and a count label. It changes neither
    ''' the Sel collections nor the live filter.
    ''' </summary>
    Public Sub SLS_FindStandardLensesSel(ByVal lstLensesSel As System.Windows.Forms.ListBox, _
                                         ByVal lblLensSelNos As System.Windows.Forms.Label, _
                                         ByVal tStandardLensSearch As StandardLensSearch _
                                         )


        '#### yes, this is *diabolical* and what 12yo's code ...

        Dim nNoLenses As Integer ' total number of lenses
        Dim nCounterALL As Integer ' current loop line
        Dim nCounterSel As Integer ' current counted and selected
        Dim nLens As Integer ' current loop line

        nNoLenses = mcolStandardLensesALL.Count
        nCounterALL = 0
        nCounterSel = 0

        Dim tLens As LensData
        Dim szSel As String
        Dim nNoSel As Integer

        lstLensesSel.Items.Clear()
        For nCounterALL = FIRST_LENS_SEQ_NOS To nNoLenses
            nLens = mcolStandardLensesALL.Item(nCounterALL)
            tLens = LensGet(CInt(nLens))
            If SearchCriteriaApply(tLens, tStandardLensSearch) Then
                lstLensesSel.Items.Add(tLens.szName)
                nCounterSel = nCounterSel + 1
            End If
        Next

        szSel = ""
        nNoSel = nCounterSel
        ' For example, 3 matches out of 40 lenses gives "3 of 40 lenses match this search".
        If nNoSel = 0 Then
            szSel = "No lenses match this search"
        ElseIf nNoSel = 1 Then
            szSel = "One lens matches this search"
        ElseIf nNoSel = nNoLenses Then
            szSel = "All " & nNoLenses & " lenses match this search"
        Else
            szSel = nNoSel & " of " & nNoLenses & " lenses match this search"
        End If
        lblLensSelNos.Text = szSel

    End Sub

    Public Sub SLS_FillListStandardLensesALL(ByVal lstLenses As ListBox)
        ' #### used to display selected standard lenses (lenses on list click)
        ' why do I have two standard lens lists ?   all and sel


        Dim nCounterALL As Integer ' current loop line
        Dim nLens As Integer ' current loop line

        Dim nNoLenses As Integer ' total number of lenses
        nNoLenses = mcolStandardLensesALL.Count
        nCounterALL = 0

        Dim tLens As LensData
        lstLenses.Items.Clear()
        ' Rows are added in ALL order, so row i corresponds to item i+1, as
        ' SLS_CurrLensSet(Integer) expects.
        For nCounterALL = FIRST_LENS_SEQ_NOS To nNoLenses
            nLens = mcolStandardLensesALL.Item(nCounterALL)
            tLens = LensGet(CShort(nLens))
            lstLenses.Items.Add(tLens.szName)
        Next

        SLS_SyncListStandardLensesALL(lstLenses)

    End Sub

    ''' <summary>
    ''' Selects the current lens's row through ALLSeq and leaves the selection alone for an unknown
    ''' part number. Setting SelectedIndex raises the ListBox's SelectedIndexChanged event.
    ''' </summary>
    Public Sub SLS_SyncListStandardLensesALL(ByVal lstLenses As ListBox)
        Dim nCounterALL As Integer ' current loop line
        Dim szPartNos As String

        szPartNos = StandardLensCurrGet().szPartNos
        If mcolStandardLensesALLSeq.Contains(szPartNos) Then
            nCounterALL = CInt(mcolStandardLensesALLSeq.Item(szPartNos))
            lstLenses.SelectedIndex = nCounterALL
        End If

        Exit Sub
    End Sub

    Public Sub SLS_FillListStandardLensesSEL(ByVal lstLensesSel As ListBox, _
                                             ByVal lblTitleLensesSel As System.Windows.Forms.Label)
        ' #### used to display in main optics screen under current lens
        '####   also used on selecting the left list excluding ROGONAR&RODAGON
        '####   also used when showcurves option changes display method

        Dim nListCount As Integer ' current loop line
        Dim nLens As Integer ' current loop line
        Dim nNoListSel As Integer ' total number of lenses
        Dim nNoLensAll As Integer ' total number of lenses

        nNoListSel = mcolStandardLensesSel.Count
        nNoLensAll = mcolStandardLensesALL.Count
        nListCount = 0

        Dim tLens As LensData

        lstLensesSel.Items.Clear()

        For nListCount = FIRST_LENS_SEQ_NOS To nNoListSel
            nLens = mcolStandardLensesSel.Item(nListCount)
            tLens = LensGet(CShort(nLens))
            ' In CURVES_NUM mode each name is prefixed with its 1-based position in the Sel list.
            If SLS_ShowCurvesOptionsGet <> ShowCurvesOptions.CURVES_NUM Then
                lstLensesSel.Items.Add(tLens.szName)
            Else
                lstLensesSel.Items.Add(nListCount & " " & tLens.szName)
            End If
        Next

        Dim szLabel As String
        szLabel = "Lenses shown in FWD/Mag plot"
        szLabel = szLabel & " [" & nNoListSel & " of " & nNoLensAll & "]"
        lblTitleLensesSel.Text = szLabel

    End Sub

    Public Sub SLS_FillListCameraAdapterForLens(ByRef lstCamAdapters As ListBox)
        ' ####  .Count is wrong if others are not available .. good enough
        Dim szListItem As String
        Dim nCA As Short
        Dim nCount As Integer
        Dim nTotal As Integer

        szListItem = ""

        ' Rebuilds the adapter list for the current lens before filling the rows, which may also
        ' change mnLinoCameraAdapter.
        GetCameraAdaptersForLens(mnCurrLens)
        nTotal = mcolCameraAdapterForLens.Count

        With lstCamAdapters.Items
            .Clear()
            For nCount = FIRST_CA To nTotal
                nCA = CType(mcolCameraAdapterForLens.Item(nCount), Short)
                szListItem = ValteLixConsts.GetCameraAdapterName(nCA)
                .Add(szListItem)
            Next
        End With

    End Sub

    Public Sub SLS_SyncListCameraAdapterForLens(ByRef lstCamAdapters As ListBox)
        Dim nCounterCA As Integer ' current loop line
        Dim szCA As String

        ' May be the camera-data adapter rather than the page's own one; its row is selected only
        ' if it fits this lens.
        szCA = CStr(ReqsGetLINOCameraAdapterSLS())

        If mcolCameraAdapterSeq.Contains(szCA) Then
            nCounterCA = mcolCameraAdapterSeq.Item(szCA)
            lstCamAdapters.SelectedIndex = nCounterCA
        End If
        ' The list is locked while camera-data options are active, because the adapter then comes
        ' from the camera.
        lstCamAdapters.Enabled = Not ReqsGetCD_ActivateCameraDataOptionsSLS()

    End Sub

#End Region

    ' #### controls and reads vars .. some messy amalgamation of all three

    ' #### handles showing lens info
    Public Sub SLS_SyncLensInfo(ByVal lblLensCurr As System.Windows.Forms.Label)
        Dim sFWDMinReq As Single
        Dim sFWDMaxReq As Single
        Dim bReversible As Boolean
        Dim sOMFwdMax As Single
        Dim sOMMinMaxFWD As Single
        Dim sOMMagMin As Single
        Dim sOMMagMax As Single
        Dim szLensNameAndNos As String
        Dim szFWDLimits As String
        Dim szMagLimits As String
        Dim tLens As LensData
        Dim sMag As Single

        szLensNameAndNos = ""
        ' The label shows name and part number, then the mag and FWD limits from the modified
        ' range, then an orientation line for reversible lenses. Limits are omitted when both
        ' modified values are zero; a lens sMagMin of 0 is shown as open-ended.
        tLens = StandardLensCurrGet()
        sMag = SLS_MagGet()

        sOMMagMin = tLens.sMagMin
        sOMMagMax = tLens.sMagMax
        bReversible = IsLensReversible(tLens) And SLS_RetroGet()
        ' The fourth and fifth arguments receive the modified range; each end is then converted to
        ' a FWD limit.
        MagMaxMinModifiedStandard(MAG_SCALE_FACTOR, sOMMagMin, sOMMagMax, bReversible, sOMMinMaxFWD, sOMFwdMax)
        sFWDMaxReq = CalcFWDFromMag(tLens, sOMFwdMax, bReversible)
        sFWDMinReq = CalcFWDFromMag(tLens, sOMMinMaxFWD, bReversible)

        szFWDLimits = ""
        szMagLimits = ""
        szLensNameAndNos = tLens.szName + "  [" & tLens.szPartNos & "]" & vbCrLf
        If sOMFwdMax <> 0 Or sOMMinMaxFWD <> 0 Then
            If tLens.sMagMin = 0 Then    ' no F limits in spec
                szMagLimits = "Mag:" & VB6.Format(sOMFwdMax, "0.0##x") & " to 0x"
                szFWDLimits = "FWD:" & VB6.Format(sFWDMaxReq, "0mm") & " to infinity"
            Else
                szMagLimits = "Mag:" & VB6.Format(sOMFwdMax, "0.0##x") & " to " & VB6.Format(sOMMinMaxFWD, "0.0##x")
                szFWDLimits = "FWD:" & VB6.Format(sFWDMaxReq, "0mm") & " to " & VB6.Format(sFWDMinReq, "0mm")
            End If
        End If

        szLensNameAndNos = szLensNameAndNos & szMagLimits & "    " & szFWDLimits
        If IsLensReversible(tLens) Then
            If bReversible Then
                szLensNameAndNos = szLensNameAndNos & vbCrLf & "Reversed"
            Else
                szLensNameAndNos = szLensNameAndNos & vbCrLf & "Standard orientation"
            End If
        End If

        lblLensCurr.Text = szLensNameAndNos
    End Sub

    Public Function SLS_LensInfoMagRange(ByVal tLens As LensData) As String
        Dim bReversible As Boolean

        Dim sOMFwdMax As Single
        Dim sOMMinMaxFWD As Single

        Dim sOMMagMin As Single
        Dim sOMMagMax As Single

        Dim szMagLimits As String

        ' Like SLS_SyncLensInfo but returns text, with the prefix "retro: " for a reversed lens.
        ' The open-ended test here uses the modified lower value rather than the lens's sMagMin.
        szMagLimits = "mag: "
        sOMMagMin = tLens.sMagMin
        sOMMagMax = tLens.sMagMax
        bReversible = IsLensReversible(tLens) And SLS_RetroGet()
        MagMaxMinModifiedStandard(MAG_SCALE_FACTOR, sOMMagMin, sOMMagMax, bReversible, sOMMinMaxFWD, sOMFwdMax)

        If IsLensReversible(tLens) Then
            If bReversible Then
                szMagLimits = "retro: "
            End If
        End If

        If sOMFwdMax <> 0 Or sOMMinMaxFWD <> 0 Then
            If sOMMinMaxFWD = 0 Then    ' no F limits in spec
                szMagLimits = szMagLimits & PlotMagFWDStandard.FormatMag(sOMFwdMax, "x") & " to 0x"
            Else
                szMagLimits = szMagLimits & PlotMagFWDStandard.FormatMag(sOMFwdMax, "x") & " to " & PlotMagFWDStandard.FormatMag(sOMMinMaxFWD, "x")
            End If
        End If

        SLS_LensInfoMagRange = szMagLimits
    End Function

    Public Sub SLS_SyncFWD(ByVal txt As System.Windows.Forms.TextBox)
        ' ####  for frmmain only
        txt.Text = Format(SLS_FWDGet(), "0.0#mm")
    End Sub

    Public Sub SLS_SyncFWD(ByVal lblFWDVal As System.Windows.Forms.Label, _
                           ByVal lblFWDValFinal As System.Windows.Forms.Label)
        '     #### for frmStandardSetup only

        Dim szStandardLensName As String
        Dim sFWDTheoryLens As Single
        Dim sEFL As Single
        Dim sMag As Single
        Dim tLens As LensData

        '#### this block - belongs on frmStandardOptics
        tLens = StandardLensCurrGet()
        szStandardLensName = tLens.szName.Trim
        sMag = SLS_MagGet()
        tLens = LensGet(CShort(mnCurrLens))
        sEFL = LensOM.getOMLensEFL(tLens, sMag)
        sFWDTheoryLens = sEFL * (1 - (1 / sMag))

        Dim szMVString As String
        Dim szOMString As String
        Dim szHHdString As String
        Dim szHdString As String

        Dim szFWDDetail As String

        szMVString = Format(sEFL, "//0.00/")
        szOMString = Format(sFWDTheoryLens, "0.00/")
        tLens = StandardLensCurrGet()
        szHHdString = Format(LensOM.getOMLensHHd(tLens, sMag), "0.00/")
        tLens = StandardLensCurrGet()
        szHdString = Format(LensOM.getOMLensHd(tLens, sMag), "0.00/")

        szFWDDetail = szMVString & szOMString & szHHdString & szHdString

        lblFWDVal.Text = "FWD " & szStandardLensName & ": " & Format(SLS_FWDGet(), "0.0#mm") & vbCrLf & _
                         "H[Front]: " & Format(SLS_HFrontGet(), "0.0#mm")

        lblFWDValFinal.Text = "FWD[theory] = H+FWD: " & Format(SLS_FWDTheoryLensGet(), "0.0#mm")
    End Sub

    Public Sub SLS_SyncMag(ByVal txt As System.Windows.Forms.TextBox)
        txt.Text = VB6.Format(SLS_MagGet(), "0.0###x")
    End Sub

    Public Sub SLS_SyncRetro(ByVal chkBox As System.Windows.Forms.CheckBox, ByVal lbl As System.Windows.Forms.Label)
        Dim bRetroIsOn As Boolean
        Dim bRetroIsAvailable As Boolean
        Dim tLens As LensData

        '#### this block - belongs on frmStandardOptics
        tLens = StandardLensCurrGet()
        ' The box is enabled only for reversible lenses, but its checked state always shows the
        ' retro flag.
        bRetroIsAvailable = IsLensReversible(tLens)
        bRetroIsOn = SLS_RetroGet()

        With chkBox
            .Enabled = bRetroIsAvailable
            If bRetroIsOn Then
                .CheckState = CheckState.Checked
            Else
                .CheckState = CheckState.Unchecked
            End If
        End With

    End Sub

    Public Sub SLS_SyncKeepMagInRange(ByVal chkBox As System.Windows.Forms.CheckBox)
        With chkBox
            If SLS_KeepMagInRangeGet() Then
                .CheckState = CheckState.Checked
            Else
                .CheckState = CheckState.Unchecked
            End If
        End With
    End Sub

    Public Sub SLS_SyncUseCurrSensor(ByVal chkBox As System.Windows.Forms.CheckBox)
        '#### this function is amazingly long winded
        With chkBox
            If SLS_UseCurrSensorMainFormGet() Then
                .CheckState = CheckState.Checked
            Else
                .CheckState = CheckState.Unchecked
            End If
        End With
    End Sub

    Public Sub SLS_SyncUseCurrSensorPnl(ByVal pnl As System.Windows.Forms.Panel)
        ' The page's own sensor settings can be edited only while the main form's sensor is not in
        ' use.
        pnl.Enabled = Not SLS_UseCurrSensorMainFormGet()
    End Sub

    Public Function SLS_CheckChangeSensorDims(ByVal nLens As Integer, ByVal nCameraAdapter As Integer _
                                              , ByRef szFail As String _
                                              , ByRef szFailTitle As String _
                                              ) As Boolean

        ' Every combination is accepted.
        Return True
    End Function


#Region "set specs"

    ' #### when you hit the GO! button .. this does the transfer of all values to work spec

    Public Sub SLS_SetSpecsForStandardLenses()
        Dim nCamData As Integer

        Dim sVal As Single
        Dim nVal As Short

        ' Conjugate type 0 with the theory FWD (FWD plus HFront) as its value, then object type 1.
        nVal = 0
        ReqsSetSpecCongType(nVal)

        sVal = SLS_FWDTheoryLensGet()
        ReqsSetSpecCongVal(sVal)

        nVal = 1
        ReqsSetSpecObjType(nVal)

        ' The object-size dimension is passed on only for area sensors.
        If Not ReqsGetSpecImgIsLineScan() Then
            nVal = ObjSizeDimTypeGet()
            ReqsSetSpecObjSizeDim(nVal)
        End If

        sVal = SLS_MagGet()
        ReqsSetSpecObjSize_Mag(sVal)

        ' In current-sensor mode the main spec's sensor settings are kept as they are; otherwise
        ' this page's choices are copied across.
        If Not SLS_UseCurrSensorMainFormGet() Then
            ReqsSetCD_ActivateCameraDataOptions(ReqsGetCD_ActivateCameraDataOptionsSLS())
            If ReqsGetCD_ActivateCameraDataOptions() Then
                ' Looks up the list camera matching the chosen camera's part number and adapter,
                ' and loads it into the main spec.
                nCamData = CameraData.CameraForPartNos(GetCD_PartNosSLS, ReqsGetCD_CameraAdapterSLS)
                SetCameraDataFromList(nCamData)
            End If

            nVal = ReqsGetSpecImgSizeTypeSLS()
            ReqsSetSpecImgSizeTypeVal(nVal)

            If Not ReqsGetCD_UseCameraDataSLS() Then
                ' Custom height and width are copied only for the custom size type when no camera
                ' data applies.
                If ReqsGetSpecImgSizeTypeSLS() = 0 Then

                    Dim bLine As Boolean
                    bLine = ReqsGetSpecImgSizeLineSensorSLS()
                    ReqsSetSpecImgSizeLineSensor(bLine)
                    nVal = 0
                    sVal = GetSpecImgSizeCustForDisplaySLS(nVal)
                    ReqsSetSpecImgSizeCustHeight(sVal)
                    nVal = 1
                    sVal = GetSpecImgSizeCustForDisplaySLS(nVal)
                    ReqsSetSpecImgSizeCustWidth(sVal)
                End If
            End If
        End If

        nVal = ReqsGetLINOCameraAdapterSLS()
        ReqsSetLINOCameraAdapter(nVal)

        sVal = GetCameraBodyCustLenSLS()
        ' A non-positive body length is replaced by 1 before it is passed on.
        If sVal <= 0 Then
            sVal = 1
            SetCameraBodyCustLenVal(sVal)
        Else
            SetCameraBodyCustLenVal(sVal)
        End If

    End Sub

#End Region

#Region "debug"

    Public Sub SLS_DebugValues(ByVal frm As System.Windows.Forms.Form)
        Dim nCounter As Integer
        Dim nCAIndexFirst1 As Integer
        Dim nCameraAdapter As Integer
        Dim nNoList As Integer
        Dim szCA As String
        nCameraAdapter = ReqsGetCD_CameraAdapterSLS()
        szCA = nCameraAdapter
        Dim tLens As LensData
        tLens = LensGet(mnCurrLens)
        frm.Text = mnCurrLens & " " & tLens.szName & "  " & StandardLensCurrGet.szName & "     mnLCA " & mnLinoCameraAdapter & "  " & ValteLixConsts.GetCameraAdapterName(mnLinoCameraAdapter)

        ' From here on, any runtime error is skipped and execution continues with the next
        ' statement.
        On Error Resume Next
        nCAIndexFirst1 = mcolCameraAdapterForLens.Item(COL_LIST_OFFSET + mnLinoCameraAdapter)

        frm.Text = frm.Text & " !! " & nCameraAdapter & " " & nCAIndexFirst1 & "  " & ValteLixConsts.GetCameraAdapterName(nCAIndexFirst1)

        Dim szMsg As String

        szMsg = "nca        mcolCameraAdapterForLens          mcolCameraAdapterSeq" & vbCrLf
        nNoList = mcolCameraAdapterForLens.Count
        For nCounter = 1 To nNoList
            szMsg = szMsg & _
                nCounter & vbTab & mcolCameraAdapterForLens.Item(nCounter) & vbTab & _
                                ValteLixConsts.GetCameraAdapterName(mcolCameraAdapterForLens.Item(nCounter)) & vbTab & _
                                mcolCameraAdapterSeq.Item(nCounter) & vbTab & _
                                ValteLixConsts.GetCameraAdapterName(mcolCameraAdapterSeq.Item(nCounter)) & vbCrLf
        Next
        MsgBox(szMsg, 0, "SLS_DebugValues")

    End Sub


    ''' <summary>
    ''' Acts only while both magnification and FWD are still zero. It sets the magnification to the
    ''' midpoint of the lens limits (for example, -0.1 and -0.5 give -0.3), then computes FWD for
    ''' the current lens.
    ''' </summary>
    Private Sub SetInitialMagFwd(ByVal nLens As Integer)
        Dim tLens As LensData
        Dim sMag As Single
        Dim sFWD As Single

        sMag = SLS_MagGet()
        sFWD = SLS_FWDGet()
        If sMag = 0 And sFWD = 0 Then
            tLens = LensGet(CShort(nLens))
            sMag = (tLens.sMagMax + tLens.sMagMin) / 2
            SLS_MagSet(sMag)
            SLS_CalcFWDFromMag()
        End If

    End Sub


#End Region

End Module
