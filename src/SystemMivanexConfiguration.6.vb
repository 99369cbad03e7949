' Builds lookup data for optical part codes and turns it into list-box rows and item/type pairs.
' Mivanex_PartDescDictionarySetup fills mdictionParts once with a description for each part code.
' Mivanex_PartDesc, IsTrueMivanexPart and the list-box fillers read only that dictionary, so setup
' must run before they return anything useful. Per-level collections hold the allowed codes, and
' the list helpers convert between collection positions and list positions with two offset
' constants. getVigFOVDrgInfo and GetCurrSysItems report the current lower lens and camera tubes
' from module-level selection state. Option Strict Off lets Object values from Collection.Item be
' assigned to and compared with String without casts.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports System.Collections.Generic

Partial Module SystemMivanexConfiguration

    ''' <summary>
    ''' Reads the lower-lens code from branch 0 and the camera-tube codes from branches 0 and 1
    ''' through LvlPartNosZ(branch, level). The two converter routines then turn each code into an
    ''' item number and a type, which they write straight into the returned structure's fields
    ''' through ByRef arguments.
    ''' </summary>
    Public Function getVigFOVDrgInfo(lSystem As Long) As SystemMivanexVignet.VignetFOVData_MivanexLensTypesNums
        Dim szSysPartNos As String
        Dim sztempLowerLens, sztempCamTubeBr1, sztempCamTubeBr2 As String
        Dim szSysPartNos_LL As String
        Dim tVigFOVDrgInfo As SystemMivanexVignet.VignetFOVData_MivanexLensTypesNums

        szSysPartNos = Systems.GetSysDataLensPartNos(lSystem)
        szSysPartNos_LL = "#" : sztempLowerLens = "#"
        sztempCamTubeBr1 = "#" : sztempCamTubeBr2 = "#"
        sztempLowerLens = LvlPartNosZ(0, MIVANEX_LEVEL.LVL5_LOWER_LENS)
        sztempCamTubeBr1 = LvlPartNosZ(0, MIVANEX_LEVEL.LVL2_CAMERA_TUBE)
        sztempCamTubeBr2 = LvlPartNosZ(1, MIVANEX_LEVEL.LVL2_CAMERA_TUBE)
        Call MivanexLensLowerCompRowFromPartCode(sztempLowerLens, tVigFOVDrgInfo.nItemLL, tVigFOVDrgInfo.nTypeLL)
        ' The converter gets False for the first camera-tube branch and True for the second, so
        ' each branch is resolved with its own setting of that flag.
        Call MivanexCamTubeCompRowFromPartCode(sztempCamTubeBr1, tVigFOVDrgInfo.nItemCT_Br1, tVigFOVDrgInfo.nTypeCT_Br1, False)
        Call MivanexCamTubeCompRowFromPartCode(sztempCamTubeBr2, tVigFOVDrgInfo.nItemCT_Br2, tVigFOVDrgInfo.nTypeCT_Br2, True)
        Return tVigFOVDrgInfo
    End Function
    ''' <summary>
    ''' Copies the module's current selection out through ByRef arguments: a part code, a row and a
    ''' type for the lower lens and for each camera-tube branch. It does not check the values, so
    ''' callers receive whatever was last stored in the m-prefixed fields.
    ''' </summary>
    Public Sub GetCurrSysItems(ByRef szLowerLens As String, ByRef nSelSysLLRow As Integer, ByRef nSelSysLLType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER,
                               ByRef szCamTubeBr1 As String, ByRef nSelSysCTBr1Row As Integer, ByRef nSelSysCTBr1Type As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE,
                               ByRef szCamTubeBr2 As String, ByRef nSelSysCTBr2Row As Integer, ByRef nSelSysCTBr2Type As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE)
        szLowerLens = mszSelSysLL
        nSelSysLLType = mnSelSysLLType
        nSelSysLLRow = mnSelSysLLRow
        szCamTubeBr1 = mszSelSysCTBr1
        nSelSysCTBr1Type = mnSelSysCTBr1Type
        nSelSysCTBr1Row = mnSelSysCTBr1Row
        szCamTubeBr2 = mszSelSysCTBr2
        nSelSysCTBr2Type = mnSelSysCTBr2Type
        nSelSysCTBr2Row = mnSelSysCTBr2Row
    End Sub
    ''' <summary>
    ''' Passes each array element with its part number, magnification, working distance, EFL and
    ''' caption to SetupMivanexLensCompOneOLD, using fixed indices. The arrays must hold at least
    ''' 10, 8, 5 and 6 elements, in parameter order, or the indexing raises an error. Each caption
    ''' is the magnification text followed by the current family suffix in szCompOpticDisplay.
    ''' </summary>
    Public Sub SetupMivanexLensCompsOLD(ByRef tLensObjStandard() As TempLensDataMivanexComp, ByRef tLensObjMicroscope() As TempLensDataMivanexComp, ByRef tLensCamTube() As TempLensDataMivanexComp, ByRef tLensCamTubeMini() As TempLensDataMivanexComp)
        Dim szCompOpticDisplay As String

        ' For lower lenses the EFL argument is close to 200 divided by the magnification, rounded.
        ' 0.4x gives 500, 1x gives 200 and 4x gives 50, while 0.67x gives about 298.5, passed as
        ' 300, and 3x gives about 66.7, passed as 67. The working distance falls as magnification
        ' rises, from 490 down to 32.
        szCompOpticDisplay = " Lower Lens"
        Call SetupMivanexLensCompOneOLD(tLensObjStandard(0), OPTM_GR5_LENS_0_4x, 0.4, 490, 500, "0.4x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjStandard(1), OPTM_GR5_LENS_0_5x, 0.5, 390, 400, "0.5x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjStandard(2), OPTM_GR5_LENS_0_67x, 0.67, 290, 300, "0.67x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjStandard(3), OPTM_GR5_LENS_1_0x, 1, 190, 200, "1x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjStandard(4), OPTM_GR5_LENS_1_25x, 1.25, 155, 160, "1.25x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjStandard(5), OPTM_GR5_LENS_1_43x, 1.43, 135, 140, "1.43x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjStandard(6), OPTM_GR5_LENS_1_67x, 1.67, 110, 120, "1.67x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjStandard(7), OPTM_GR5_LENS_2_0x, 2.0, 95, 100, "2x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjStandard(8), OPTM_GR5_LENS_3_0x, 3.0, 50, 67, "3x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjStandard(9), OPTM_GR5_LENS_4_0x, 4.0, 32, 50, "4x" & szCompOpticDisplay)

        szCompOpticDisplay = " M Plan Apo"
        ' The M Plan Apo focal lengths also follow 200 divided by the magnification: 2x gives 100,
        ' 10x gives 20 and 50x gives 4. The 5x entries pass MIVANEX_UNIT_HEIGHT_MIN instead of a
        ' computed value.
        Call SetupMivanexLensCompOneOLD(tLensObjMicroscope(0), OPTM_GR5_LENS_LWD_APO_2x, 2.0, 34, 100, "2x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjMicroscope(1), OPTM_GR5_LENS_LWD_APO_5x, 5.0, 41, MIVANEX_UNIT_HEIGHT_MIN, "5x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjMicroscope(2), OPTM_GR5_LENS_LWD_APO_10x, 10.0, 34, 20, "10x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjMicroscope(3), OPTM_GR5_LENS_LWD_APO_20x, 20.0, 20, 10, "20x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjMicroscope(4), OPTM_GR5_LENS_LWD_APO_50x, 50.0, 13, 4, "50x" & szCompOpticDisplay)

        ' The HiRes entries continue in the microscope array at index 5, after the five M Plan Apo
        ' entries at 0 to 4. Because of this the array needs eight elements.
        szCompOpticDisplay = " HiRes"
        Call SetupMivanexLensCompOneOLD(tLensObjMicroscope(5), OPTM_GR5_LENS_LWD_HIRES_5x, 5, 34, MIVANEX_UNIT_HEIGHT_MIN, "5x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjMicroscope(6), OPTM_GR5_LENS_LWD_HIRES_10x, 10.0, 19, 20, "10x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensObjMicroscope(7), OPTM_GR5_LENS_LWD_HIRES_20x, 20.0, 13, 10, "20x" & szCompOpticDisplay)

        ' For camera tubes the working distance is 0 and the EFL is 200 times the magnification.
        ' 0.4x gives 80, 0.8x gives 160 and 1x gives 200.
        szCompOpticDisplay = " CamTube"
        Call SetupMivanexLensCompOneOLD(tLensCamTube(0), OPTM_GR2_CAMTUBE_0_4x, 0.4, 0, 80, "0.4x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensCamTube(1), OPTM_GR2_CAMTUBE_0_5x, 0.5, 0, 100, "0.5x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensCamTube(2), OPTM_GR2_CAMTUBE_0_6x, 0.6, 0, 120, "0.6x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensCamTube(3), OPTM_GR2_CAMTUBE_0_8x, 0.8, 0, 160, "0.8x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensCamTube(4), OPTM_GR2_CAMTUBE_1_0x, 1.0, 0, 200, "1x" & szCompOpticDisplay)

        ' Mini camera tubes use the same 200-times rule: 1.5x gives 300 and 3x gives 600. Their
        ' 0.8x and 1x entries share the EFLs of the standard tubes.
        szCompOpticDisplay = " MiniCT"
        Call SetupMivanexLensCompOneOLD(tLensCamTubeMini(0), OPTM_GR2_CAMTUBEMINI_0_8x, 0.8, 0, 160, "0.8x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensCamTubeMini(1), OPTM_GR2_CAMTUBEMINI_1_0x, 1.0, 0, 200, "1x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensCamTubeMini(2), OPTM_GR2_CAMTUBEMINI_1_5x, 1.5, 0, 300, "1.5x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensCamTubeMini(3), OPTM_GR2_CAMTUBEMINI_2_0x, 2, 0, 400, "2x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensCamTubeMini(4), OPTM_GR2_CAMTUBEMINI_2_5x, 2.5, 0, 500, "2.5x" & szCompOpticDisplay)
        Call SetupMivanexLensCompOneOLD(tLensCamTubeMini(5), OPTM_GR2_CAMTUBEMINI_3_0x, 3.0, 0, 600, "3x" & szCompOpticDisplay)
    End Sub
    Private Sub SetupMivanexLensCompOneOLD(ByRef tComp As TempLensDataMivanexComp, szPartNos As String, sMag As Single, sWD As Single, sEFL As Single, szCaption As String)
    End Sub

    ''' <summary>
    ''' Turns a list position into a VB Collection index by adding CNV_INDEX_LIST_TO_VBCOL. Only the
    ''' upper bound is checked, so a position past the end returns "". A resulting index below 1
    ''' goes on to Collection.Item, which raises an error.
    ''' </summary>
    Private Function GetPartCodeForListItem(colToChk As Collection, nItemInList As Integer) As String
        Dim nRow As Integer
        nRow = nItemInList + CNV_INDEX_LIST_TO_VBCOL
        If (nRow > colToChk.Count) Then
            Return ""
        Else
            Return colToChk.Item(nRow)
        End If
    End Function
    ''' <summary>
    ''' Only the zoom-module level depends on nBranch, through Lvl3ZM_TypesCollection. The other
    ''' levels return the same module collection for any branch. An unknown level gets a new empty
    ''' collection on every call, so callers see Count 0 rather than Nothing.
    ''' </summary>
    Private Function GetPartsColforLevel(nBranch As Integer, nLevel As MIVANEX_LEVEL) As Collection
        Select Case nLevel
            Case MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER : Return mcolPartsLvl1CA
            Case MIVANEX_LEVEL.LVL2_CAMERA_TUBE : Return mcolPartsLvl2CT
            Case MIVANEX_LEVEL.LVL3_ZOOM_MODULE : Return Lvl3ZM_TypesCollection(nBranch)
            Case MIVANEX_LEVEL.LVL4_LENS_FOCUS : Return mcolPartsLvl4LF
            Case MIVANEX_LEVEL.LVL5_LOWER_LENS : Return mcolPartsLvl5LL
            Case Else
                Dim colEmpty As New VB.Collection
                Return colEmpty
        End Select
    End Function
    ''' <summary>
    ''' Scans the collection linearly from index 1 and stops at the first match. If a code appears
    ''' twice, the earlier position wins. The match is turned back into a list position with
    ''' CNV_INDEX_VBCOL_TO_LIST. An empty collection or a missing code yields -1.
    ''' </summary>
    Private Function GetListItemFromPartCode(colToChk As Collection, szPartCode As String) As Integer
        Dim nCount As Integer
        Dim idx As Integer
        nCount = colToChk.Count
        For idx = 1 To nCount
            If szPartCode = colToChk.Item(idx) Then
                ' Assigning the function name and then returning it ends the loop on the first
                ' match.
                GetListItemFromPartCode = idx + CNV_INDEX_VBCOL_TO_LIST
                Return GetListItemFromPartCode
            End If
        Next
        'May throw a runtime error if lower lens or branch1 are not filled in..
        GetListItemFromPartCode = -1
    End Function

    ''' <summary>
    ''' Clears the list and adds each raw code as it is. Each item's data value is Items.Count taken
    ''' before the add, so it equals the item's zero-based position in the list.
    ''' </summary>
    Private Sub SetupListBoxFromColConfigType(colSrc As Collection, ByRef lstBoxTrg As ListBox)
        Dim nTot As Integer
        Dim idx As Integer
        Dim szItemCode As String
        nTot = colSrc.Count
        With lstBoxTrg
            .Items.Clear()
            For idx = 1 To nTot
                szItemCode = colSrc.Item(idx)
                .Items.Add(New VB6.ListBoxItem(szItemCode, .Items.Count))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Clears the target list, then adds one row per collection entry in collection order.
    ''' listAddItemWithPartDesc builds each row's text from the part description.
    ''' </summary>
    Private Sub SetupListBoxFromColParts(colSrc As Collection, ByRef lstBoxTrg As ListBox)
        Dim nTot As Integer
        Dim idx As Integer
        nTot = colSrc.Count
        With lstBoxTrg
            .Items.Clear()
            For idx = 1 To nTot
                'call with idx value is correct..
                listAddItemWithPartDesc(colSrc.Item(idx), lstBoxTrg)
            Next
        End With
    End Sub
    ''' <summary>
    ''' Builds the display row "description: code". The dictionary and SWIR lookups use the raw
    ''' szPartCode, while the text shows the customised code from
    ''' Customisation.CustomPartNos_UIOnly. The item data is the zero-based position, as in the
    ''' config-type list.
    ''' </summary>
    Private Sub listAddItemWithPartDesc(szPartCode As String, ByRef lstBox As ListBox)
        Dim szPartDesc As String = ""
        Dim szPartCodeForDisp As String
        'When SWIR has been cancelled for the first time removed (or latest OEM lens disabled for SWIR)
        'Then all parts must display - also those not allowed in SWIR
        'So cannot remove them from the collections of allowed parts.  That would remove the current part from showing in the list.
        'need to find the OEM lens specifically, so cannot use Ordered part list.
        szPartCodeForDisp = Customisation.CustomPartNos_UIOnly(szPartCode)
        ' A code missing from mdictionParts, or any code before the dictionary is set up, gets the
        ' description "" and so starts as just ": ".
        szPartDesc = Mivanex_PartDesc(szPartCode) & ": "

        ' Outside SWIR-only mode, the only change to the text is removing "/ " from camera-tube
        ' descriptions before the display code is appended.
        If Not MivanexSWIROnly Then
            If InStr(szPartDesc, "Camera Tube") > 0 Then
                szPartDesc = szPartDesc.Replace("/ ", "")
            End If
            szPartDesc = szPartDesc & szPartCodeForDisp
        Else
            ' In SWIR-only mode the text depends on the part's SWIR status, with three outcomes. A
            ' part with an alternate shows the alternate code. A part without one is marked "NO
            ' SWIR alt". Any other status shows the normal display code.
            Select Case MivanexSWIRCompStatus(szPartCode)
                Case MivanexCompSVIRStatus.SWIRpartAlternate
                    If InStr(szPartDesc, "Camera Tube") > 0 Then
                        szPartDesc = szPartDesc.Replace("/ ", "")
                    End If
                    ' This branch appends the code from MivanexSWIRPartCodeAlt in place of
                    ' szPartCodeForDisp, so the customised display code is not shown for parts
                    ' that have an alternate.
                    szPartDesc = szPartDesc & MivanexSWIRPartCodeAlt(szPartCode, False)
                Case MivanexCompSVIRStatus.NoSWIRalternate
                    ' For camera tubes the description is shortened: "Camera Tube" is removed and
                    ' "Mini " becomes "m". Removing ":" also deletes the separator added above, so
                    ' the code follows the description directly after the "NO SWIR alt" prefix.
                    If InStr(szPartDesc, "Camera Tube") > 0 Then
                        szPartDesc = szPartDesc.Replace("Camera Tube", "")
                        szPartDesc = szPartDesc.Replace("Mini ", "m")
                        szPartDesc = szPartDesc.Replace("/ ", "")
                        szPartDesc = szPartDesc.Replace(":", "")
                    End If
                    szPartDesc = "  NO SWIR alt " & szPartDesc & szPartCodeForDisp
                Case Else
                    szPartDesc += szPartCodeForDisp
            End Select
        End If
        lstBox.Items.Add(New VB6.ListBoxItem(szPartDesc, lstBox.Items.Count))
    End Sub

    Private Sub zz_mivanex_part_cases()
        'Set dictionarypart in ctor.
        'linkmenutexttobutton
        '&each case must be unique.

        'FC30LF Lens Focus Mods
        'Basic: Focus Lens + Focus Lens Mod
        'with Focus Motor

        'Fluorescence Holders (HIRES)
        'LF Fluoresence Holder
        'UF Fluoresence Holder

        'CoaxIllum MOD (not HIRES)
        'Coaxial Illuminator
        'Coax Illuminator + analyser slot
        'CI5mm FL + Focus manual
        'CoaxIllumana5mm FL + Focus manual
        'CI5mm FL + Focus stepper
        'CoaxIllumana5mm FL + Focus stepper

        'Tunable Liquid Lens Focus Module

        'Zoom modules - with standard power cable
        'ZM_Module 7.1 Manual (Integrated Focus and Zoom)
        'ZM_Module 7.1 Manual (detent - SAME AS Integrated)
        'ZM_Module 7.1 Stepper
        'ZMmoduleModule I/frame71 stepper
        'ZM_Module 12.1 Manual (Integrated Focus and Zoom)
        'ZM_Module 12.1 Stepper (Integrated Focus and Zoom)
        'ZM_Module 12.1 Fetura zoom

        'Camera tubes
        'Camera Tube 0.4x
        'Camera Tube 0.5x
        'Camera Tube 0.6x
        'Camera Tube 0.8x
        'Camera Tube 1.0x
        'Mini Camera Tube 0.8x
        'Mini Camera Tube 1.0x
        'Mini Camera Tube 1.5x
        'Mini Camera Tube 2.0x
        'Mini Camera Tube 2.5x
        'Mini Camera Tube 3.0x

        'Camera Tube Clamp

        'using textupadate and passed textbox.  
        'Pass the index to avoid having to store in the method

    End Sub
    ''' <summary>
    ''' Clears mszInitSysPartNos and replaces ConfigDefn with a new MivanexConfig built with True.
    ''' Any earlier configuration object is dropped from this reference.
    ''' </summary>
    Public Sub ConfigMakeNew()
        mszInitSysPartNos = ""
        ConfigDefn = New MivanexConfig(True)
    End Sub

    Public Sub Mivanex_PartDescDictionarySetup()
        ' The Count check makes setup run once: a second call exits without re-adding keys. If an
        ' earlier call stopped partway, later calls also exit and leave the dictionary partly
        ' filled. Every constant below needs a distinct value, because each one is added as a key.
        If mdictionParts.Count > 0 Then Exit Sub
        SavePartInDictionary(OPTM_GR6_LENS_MACRO)
        SavePartInDictionary(OPTM_GR5_LENS_0_4x)
        SavePartInDictionary(OPTM_GR5_LENS_0_5x)
        SavePartInDictionary(OPTM_GR5_LENS_0_67x)
        SavePartInDictionary(OPTM_GR5_LENS_1_0x)
        SavePartInDictionary(OPTM_GR5_LENS_1_25x)
        SavePartInDictionary(OPTM_GR5_LENS_1_43x)
        SavePartInDictionary(OPTM_GR5_LENS_1_67x)
        SavePartInDictionary(OPTM_GR5_LENS_2_0x)
        SavePartInDictionary(OPTM_GR5_LENS_3_0x)
        SavePartInDictionary(OPTM_GR5_LENS_4_0x)
        SavePartInDictionary(OPTM_GR5_LENS_ADAPTER)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_APO_2x)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_APO_5x)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_APO_10x)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_APO_20x)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_APO_50x)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_HIRES_5x)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_HIRES_10x)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_HIRES_20x)
        SavePartInDictionary(OPTM_GR4_LFMOD_15MMFOCUS_MANUAL)
        SavePartInDictionary(OPTM_GR4_LFMOD_15MMFOCUS_STEPPER)
        SavePartInDictionary(OPTM_GR4_LFMOD_BASIC)
        SavePartInDictionary(OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER)
        SavePartInDictionary(OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER)
        SavePartInDictionary(OPTM_GR4_LFMOD_COAXILLUM)
        SavePartInDictionary(OPTM_GR4_LFMOD_COAXILLUM_ANALYZER)
        SavePartInDictionary(OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL)
        SavePartInDictionary(OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL)
        SavePartInDictionary(OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER)
        SavePartInDictionary(OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER)
        SavePartInDictionary(OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD)
        SavePartInDictionary(OPTM_GR3_ZOOMMOD_7_1_MANUAL)
        SavePartInDictionary(OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT)
        SavePartInDictionary(OPTM_GR3_ZOOMMOD_7_1_STEPPER)
        ' This entry is added from a literal code rather than a named constant.
        SavePartInDictionary("35-07-20-000")
        'ZMmoduleModule I/frame71 stepper
        SavePartInDictionary(OPTM_GR3_ZOOMMOD_12_1_MANUAL)
        SavePartInDictionary(OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT)
        SavePartInDictionary(OPTM_GR3_ZOOMMOD_12_1_STEPPER)
        SavePartInDictionary(OPTM_GR3_ZOOMMOD_12_1_FETURA)
        SavePartInDictionary(OPTM_GR2_CAMTUBE_0_4x)
        SavePartInDictionary(OPTM_GR2_CAMTUBE_0_5x)
        SavePartInDictionary(OPTM_GR2_CAMTUBE_0_6x)
        SavePartInDictionary(OPTM_GR2_CAMTUBE_0_8x)
        SavePartInDictionary(OPTM_GR2_CAMTUBE_1_0x)
        SavePartInDictionary(OPTM_GR2_CAMTUBEMINI_0_8x)
        SavePartInDictionary(OPTM_GR2_CAMTUBEMINI_1_0x)
        SavePartInDictionary(OPTM_GR2_CAMTUBEMINI_1_5x)
        SavePartInDictionary(OPTM_GR2_CAMTUBEMINI_2_0x)
        SavePartInDictionary(OPTM_GR2_CAMTUBEMINI_2_5x)
        SavePartInDictionary(OPTM_GR2_CAMTUBEMINI_3_0x)
        SavePartInDictionary(OPTM_GR2_CAMTUBE_CLAMP)
        SavePartInDictionary(OPTM_GR1_CAMADAPT_EOS)
        SavePartInDictionary(OPTM_GR1_CAMADAPT_F)
        SavePartInDictionary(OPTM_GR1_CAMADAPT_C)
        SavePartInDictionary(OPTM_GR1_CAMADAPT_4_3)
        SavePartInDictionary(OPTM_GR1_CAMADAPT_4_3_MICRO)
        SavePartInDictionary(OPTM_GR1_CAMADAPT_SONY)
        SavePartInDictionary(OPTM_GR1_CAMADAPT_PENTAX_K)
        SavePartInDictionary(OPTM_ACCESSORY_50_50_CUBE)
        SavePartInDictionary(OPTM_ACCESSORY_MIRROR_CUBE)
        SavePartInDictionary(OPTM_ACCESSORY_MIRROR_CUBE_CUST_MICROOG)
        SavePartInDictionary(OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER)
        SavePartInDictionary(OPTM_ACCESSORY_INLINE_MOUNT)
        SavePartInDictionary(OPTM_ACCESSORY_25MM_FILTER_HOLDER)
        SavePartInDictionary(OPTM_ACCESSORY_ADJUSTABLE_IRIS)
        SavePartInDictionary(MIVANEX_LIGHT_COAX_LED)
        SavePartInDictionary(MIVANEX_LIGHT_COAX_LED_90deg)

        SavePartInDictionary(MIVANEX_LIGHT_COAX_HALO_POLARISER)
        SavePartInDictionary(MIVANEX_LIGHT_COAX_HALO_LAMPHOUSE)
        SavePartInDictionary(MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER)
        SavePartInDictionary(MIVANEX_LIGHT_COAX_HALO_FIBER)
        SavePartInDictionary(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V)
        SavePartInDictionary(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V)
        SavePartInDictionary(MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER_7MM)
        SavePartInDictionary(MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER_8MM)
        SavePartInDictionary(MIVANEX_LIGHT_OBLIQ_RING_LED)
        SavePartInDictionary(MIVANEX_LIGHT_OBLIQ_RING_LED_ADAPTER)
        SavePartInDictionary(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER)
        SavePartInDictionary(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_ADAPTER)
        SavePartInDictionary(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_OBJ)
        SavePartInDictionary(MIVANEX_CONTROL_POWER)
        SavePartInDictionary(MIVANEX_CONTROL_OEM_BOARD)
        SavePartInDictionary(MIVANEX_CONTROL_FOCUS_ADAPTER_BOARD)
        SavePartInDictionary(MIVANEX_CONTROL_CORD_USA)
        SavePartInDictionary(MIVANEX_CONTROL_CORD_EU)
        SavePartInDictionary(MIVANEX_CONTROL_CORD_UK)
        SavePartInDictionary(MIVANEX_STAND_X95)
        SavePartInDictionary(OPTM_PRINT_EMPTY)

    End Sub
    ''' <summary>
    ''' PartDescInitial is called once per code here. Mivanex_PartDesc later returns this stored
    ''' text without calling it again.
    ''' </summary>
    Private Sub SavePartInDictionary(szKey As String)
        mdictionParts.Add(szKey, PartDescInitial(szKey))
    End Sub
    ''' <summary>
    ''' Returns "" for a code that is not in the dictionary, and for every code if setup has not run
    ''' yet. Unlike IsTrueMivanexPart, it shows no message.
    ''' </summary>
    Public Function Mivanex_PartDesc(szPartCode As String) As String
        If mdictionParts.ContainsKey(szPartCode) Then
            Return mdictionParts.Item(szPartCode)
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Gives a short label only for the coaxial LED, the two fibre halogen sources and the three
    ''' coaxial fibre adapters. Every other code, including MIVANEX_LIGHT_COAX_LED_90deg, returns
    ''' "".
    ''' </summary>
    Public Function Mivanex_DescShortCoaxShort(szPartCode As String) As String
        'Short version to tell illumination type
        Select Case szPartCode
            Case MIVANEX_LIGHT_COAX_LED
                Return "source LED"
            Case MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V
                Return "source 110V"
            Case MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V
                Return "source 220V"
            Case MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER
                Return "10mm"
            Case MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER_8MM
                Return "8mm"
            Case MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER_7MM
                Return "7mm"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Returns True only for codes held in mdictionParts. A non-blank unknown code shows an
    ''' exclamation message box before returning False. A blank or all-space code returns False
    ''' silently.
    ''' </summary>
    Private Function IsTrueMivanexPart(szPartCode As String) As Boolean
        If mdictionParts.ContainsKey(szPartCode) Then
            Return True
        End If
        If Trim(szPartCode) <> "" Then
            MsgBox("True Mivanex Part? " & szPartCode & " not in database", MsgBoxStyle.Exclamation)
        End If
        Return False
    End Function

End Module
