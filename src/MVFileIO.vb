''' <summary>
''' The project file (*.SPEC): sequential records written with WriteLine and read with Input, each
''' a key followed by its value(s). The requirements come first ("req..." keys, closed by
''' "ReqsDataEnd","-1"), then the mag.x block (FileSaveDataMagX) and the Mivanex block
''' (FileSaveDataMivanex), each closed by its own end record. The requirement records are also the
''' keys of the settings file's [Requirements] section (INICode.INIReqsRead/Save).
''' </summary>
Module MVFileIO

    Private Const REQS_DATA_END As String = "ReqsDataEnd"
    Private Const MAGX_DATA_END As String = "MagXConfigDataEnd"
    Private Const MIVANEX_DATA_END As String = "MivanexConfigDataEnd"
    Private Const MAGX_KEY_PREFIX As String = "magx"
    Private Const MIVANEX_KEY_PREFIX As String = "mivanex"

    Private Const KEY_SPEC_CONG_TYPE As String = "reqSpecCongType"
    Private Const KEY_SPEC_CONG_VAL As String = "reqSpecCongVal"
    Private Const KEY_SPEC_OBJ_TYPE As String = "reqSpecObjType"
    Private Const KEY_SPEC_OBJ_SIZE_DIM As String = "reqSpecObjSizeDim"
    Private Const KEY_SPEC_OBJ_SIZE_VAL As String = "reqSpecObjSizeVal"
    Private Const KEY_SPEC_OBJ_SIZE_MAG As String = "reqSpecObjSizeMag"
    Private Const KEY_SPEC_IMG_CUST_HEIGHT As String = "reqSpecImgSizeCustHeight"
    Private Const KEY_SPEC_IMG_CUST_WIDTH As String = "reqSpecImgSizeCustWidth"
    Private Const KEY_SPEC_IMG_LINE_SCAN As String = "reqSpecImgLineScan"
    Private Const KEY_SPEC_IMG_SIZE_TYPE As String = "reqSpecImgSizeType"
    Private Const KEY_SPEC_CIRC_OF_CONF As String = "reqSpecCircOfConf"
    Private Const KEY_LINO_CAMERA_ADAPTER As String = "reqLINOCameraAdapter"
    Private Const KEY_LINO_CAM_BODY_CUST As String = "reqLINOCamBodyCustLen"
    Private Const KEY_RES_OPT_VARY As String = "reqResOptVary"
    Private Const KEY_RES_OPT_EFL As String = "reqResOptEFL"
    Private Const KEY_RES_OPT_NOS_EXTRA As String = "reqResOptNosSolnExtra"
    Private Const KEY_RES_OPT_MAG_SCALE As String = "reqResOptMagScale"
    Private Const KEY_RES_OPT_DOF_FN As String = "reqResOptDoFFn"
    Private Const KEY_RES_OPT_EFL_OFFSET As String = "reqResOptEFLOffset"
    Private Const KEY_NOTES As String = "reqNotes"
    Private Const KEY_LENS_FLAG As String = "reqLensFlag"
    Private Const KEY_CD_IMAGE_SIDE_MODE As String = "reqCDImageSideMode54"
    Private Const KEY_CD_USING As String = "reqCDUsingCamera"
    Private Const KEY_CD_PART_NOS As String = "reqCDPartNos"
    Private Const KEY_CD_ADAPTOR As String = "reqCDAdaptor"
    Private Const KEY_CD_ACTIVATED As String = "reqCDActivated"

    ''' <summary>
    ''' In the order they are written and applied: the custom sensor sizes, line scan and object
    ''' dimension before the sensor type, which computes the image size from them.
    ''' </summary>
    Private ReadOnly maszReqsKeys() As String = { _
        KEY_SPEC_CONG_TYPE, KEY_SPEC_CONG_VAL, KEY_SPEC_OBJ_TYPE, KEY_SPEC_OBJ_SIZE_DIM, _
        KEY_SPEC_OBJ_SIZE_VAL, KEY_SPEC_OBJ_SIZE_MAG, KEY_SPEC_IMG_CUST_HEIGHT, KEY_SPEC_IMG_CUST_WIDTH, _
        KEY_SPEC_IMG_LINE_SCAN, KEY_SPEC_IMG_SIZE_TYPE, KEY_SPEC_CIRC_OF_CONF, KEY_LINO_CAMERA_ADAPTER, _
        KEY_LINO_CAM_BODY_CUST, KEY_RES_OPT_VARY, KEY_RES_OPT_EFL, KEY_RES_OPT_NOS_EXTRA, _
        KEY_RES_OPT_MAG_SCALE, KEY_RES_OPT_DOF_FN, KEY_RES_OPT_EFL_OFFSET, KEY_NOTES, _
        KEY_LENS_FLAG & "0", KEY_LENS_FLAG & "1", KEY_LENS_FLAG & "2", KEY_LENS_FLAG & "3", _
        KEY_LENS_FLAG & "4", KEY_LENS_FLAG & "5", KEY_LENS_FLAG & "6", KEY_LENS_FLAG & "7", _
        KEY_CD_IMAGE_SIDE_MODE, KEY_CD_USING, KEY_CD_PART_NOS, KEY_CD_ADAPTOR, KEY_CD_ACTIVATED}

    ' The camera is one record set: it is applied by ReqsValuesSetDone once all four are read.
    Private mbCDUsing As Boolean
    Private mszCDPartNos As String = ""
    Private mnCDAdaptor As Short
    Private mbCDActivated As Boolean

#Region "Project file"

    ''' <summary>
    ''' Writes the requirements, then the mag.x and Mivanex configurations, to the open file; the
    ''' title becomes the requirements' file title.
    ''' </summary>
    Public Sub FileSaveData(ByVal nFile As Short, ByVal szTitle As String)
        Dim szKey As String

        For Each szKey In maszReqsKeys
            WriteLine(nFile, szKey, ReqsValueGet(szKey))
        Next
        WriteLine(nFile, REQS_DATA_END, "-1")

        SystemMagXConfiguration.FileSaveDataMagX(nFile)
        SystemMivanexConfiguration.FileSaveDataMivanex(nFile)

        FileTitleSet(szTitle)
    End Sub

    ''' <summary>
    ''' Save As: opens the file for output, writes the project with FileSaveData and closes it.
    ''' The file is opened here, in the program's own code, as AMain.ProjectFileOpen does for
    ''' reading: a Visual Basic file number serves only the assembly that opened it.
    ''' </summary>
    Public Sub ProjectFileSave(ByVal szFile As String, ByVal szTitle As String)
        Dim nFile As Short = FreeFile()

        FileOpen(nFile, szFile, OpenMode.Output)
        FileSaveData(nFile, szTitle)
        FileClose(nFile)
    End Sub

    ''' <summary>
    ''' Reads a file written by FileSaveData to the end. Each record's key is read here; a mag.x or
    ''' Mivanex key is handed to that block's reader, which reads its values. A record whose key is
    ''' not known is skipped to the end of its line. szTitle (the file's name) becomes the
    ''' requirements' file title and is returned unchanged.
    ''' </summary>
    Public Sub FileReadData(ByVal nFile As Short, ByRef szTitle As String)
        Dim szKey As String = ""
        Dim szValue As String = ""

        Do Until EOF(nFile)
            Input(nFile, szKey)
            If Array.IndexOf(maszReqsKeys, szKey) >= 0 Then
                Input(nFile, szValue)
                ReqsValueSet(szKey, szValue)
            ElseIf szKey = REQS_DATA_END Then
                Input(nFile, szValue)
                ReqsValuesSetDone()
            ElseIf szKey = MAGX_DATA_END Or szKey = MIVANEX_DATA_END Then
                Input(nFile, szValue)
            ElseIf szKey.StartsWith(MAGX_KEY_PREFIX) Then
                SystemMagXConfiguration.FileReadDataMagX(nFile, ReqsGetLINOCameraAdapter(), szKey)
            ElseIf szKey.StartsWith(MIVANEX_KEY_PREFIX) Then
                SystemMivanexConfiguration.FileReadDataMivanex(nFile, ReqsGetLINOCameraAdapter(), szKey)
            Else
                LineInput(nFile)
            End If
        Loop

        FileTitleSet(szTitle)
    End Sub

    Private Sub FileTitleSet(ByVal szTitle As String)
        Dim tReqs As Requirements.Reqs = Requirements.ReqsGet()
        tReqs.szFileTitle = szTitle
        Requirements.ReqsSet(tReqs)
    End Sub

#End Region

#Region "Requirement records"

    Public Function ReqsKeys() As String()
        Return maszReqsKeys
    End Function

    ''' <summary>
    ''' The stored value of one requirement as text. Values the getters would replace by the
    ''' chosen camera's are taken as stored (ReqsGet), so they come back as they were when the
    ''' camera is switched off. Numbers are written culture-free and round-trip exactly.
    ''' </summary>
    Public Function ReqsValueGet(ByVal szKey As String) As String
        Dim tReqs As Requirements.Reqs = Requirements.ReqsGet()

        If szKey.StartsWith(KEY_LENS_FLAG) Then
            Return INICode.INIBoolToIntStr(tReqs.bLensFlags(CInt(szKey.Substring(KEY_LENS_FLAG.Length))))
        End If

        Select Case szKey
            Case KEY_SPEC_CONG_TYPE : Return CStr(ReqsGetSpecCongType())
            Case KEY_SPEC_CONG_VAL : Return SngToStr(ReqsGetSpecCongVal())
            Case KEY_SPEC_OBJ_TYPE : Return CStr(ReqsGetSpecObjType())
            Case KEY_SPEC_OBJ_SIZE_DIM : Return CStr(ReqsGetSpecObjSizeDim())
            Case KEY_SPEC_OBJ_SIZE_VAL : Return SngToStr(ReqsGetSpecObjSizeVal())
            Case KEY_SPEC_OBJ_SIZE_MAG : Return SngToStr(ReqsGetSpecObjSize_Mag())
            Case KEY_SPEC_IMG_CUST_HEIGHT : Return SngToStr(tReqs.sImgDimHeightCust)
            Case KEY_SPEC_IMG_CUST_WIDTH : Return SngToStr(tReqs.sImgDimWidthCust)
            Case KEY_SPEC_IMG_LINE_SCAN : Return INICode.INIBoolToIntStr(tReqs.bSpecImgIsLineScan)
            Case KEY_SPEC_IMG_SIZE_TYPE : Return CStr(tReqs.nSpecImgSizeType)
            Case KEY_SPEC_CIRC_OF_CONF : Return SngToStr(tReqs.sSpecCircOfConf)
            Case KEY_LINO_CAMERA_ADAPTER : Return CStr(tReqs.nLINOCameraAdapter)
            Case KEY_LINO_CAM_BODY_CUST : Return SngToStr(tReqs.sLINOCamBodyCustLen)
            Case KEY_RES_OPT_VARY : Return CStr(ReqsGetResOptVary())
            Case KEY_RES_OPT_EFL : Return CStr(ReqsGetResOptEFL())
            Case KEY_RES_OPT_NOS_EXTRA : Return CStr(ReqsGetResOptNosExtraSoln())
            Case KEY_RES_OPT_MAG_SCALE : Return SngToStr(ReqsGetResOptMagScale())
            Case KEY_RES_OPT_DOF_FN : Return CStr(ReqsGetResOptDoFFn())
            Case KEY_RES_OPT_EFL_OFFSET : Return INICode.INIBoolToIntStr(tReqs.bEFLOffset)
            Case KEY_NOTES : Return NotesEncode(CStr(GetProjectNotes()))
            Case KEY_CD_IMAGE_SIDE_MODE : Return CStr(CInt(ReqsGetCD_ImageSideMode54()))
            Case KEY_CD_USING : Return INICode.INIBoolToIntStr(ReqsGetCD_UsingSpecificCameraData_INI())
            Case KEY_CD_PART_NOS : Return GetCD_PartNos()
            Case KEY_CD_ADAPTOR : Return CStr(ReqsGetCD_CameraAdapter())
            Case KEY_CD_ACTIVATED : Return INICode.INIBoolToIntStr(ReqsGetCD_ActivateCameraDataOptions())
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Sets one requirement from its text through the Requirements setters. The camera records are
    ''' kept until ReqsValuesSetDone.
    ''' </summary>
    Public Sub ReqsValueSet(ByVal szKey As String, ByVal szValue As String)
        If szKey.StartsWith(KEY_LENS_FLAG) Then
            ReqsSetLensFlag(CInt(szKey.Substring(KEY_LENS_FLAG.Length)), CBool(szValue))
            Exit Sub
        End If

        Select Case szKey
            Case KEY_SPEC_CONG_TYPE : ReqsSetSpecCongType(CShort(szValue))
            Case KEY_SPEC_CONG_VAL : ReqsSetSpecCongVal(StrToSng(szValue))
            Case KEY_SPEC_OBJ_TYPE : ReqsSetSpecObjType(CShort(szValue))
            Case KEY_SPEC_OBJ_SIZE_DIM : ReqsSetSpecObjSizeDim(CShort(szValue))
            Case KEY_SPEC_OBJ_SIZE_VAL : ReqsSetSpecObjSizeVal(StrToSng(szValue))
            Case KEY_SPEC_OBJ_SIZE_MAG : ReqsSetSpecObjSize_Mag(StrToSng(szValue))
            Case KEY_SPEC_IMG_CUST_HEIGHT : ReqsSetSpecImgSizeCustHeight(StrToSng(szValue))
            Case KEY_SPEC_IMG_CUST_WIDTH : ReqsSetSpecImgSizeCustWidth(StrToSng(szValue))
            Case KEY_SPEC_IMG_LINE_SCAN : ReqsSetSpecImgSizeLineSensor(CBool(szValue))
            Case KEY_SPEC_IMG_SIZE_TYPE : ReqsSetSpecImgSizeTypeVal(CShort(szValue))
            Case KEY_SPEC_CIRC_OF_CONF : ReqsSetSpecCircOfConf(StrToSng(szValue))
            Case KEY_LINO_CAMERA_ADAPTER : ReqsSetLINOCameraAdapter(CShort(szValue))
            Case KEY_LINO_CAM_BODY_CUST : SetCameraBodyCustLenVal(StrToSng(szValue))
            Case KEY_RES_OPT_VARY : ReqsSetResOptVary(CShort(szValue))
            Case KEY_RES_OPT_EFL : ReqsSetResOptEFL(CShort(szValue))
            Case KEY_RES_OPT_NOS_EXTRA : ReqsSetResOptNosSolnExtra(CShort(szValue))
            Case KEY_RES_OPT_MAG_SCALE : ReqsSetResOptMagScale(StrToSng(szValue))
            Case KEY_RES_OPT_DOF_FN : ReqsSetResOptDoFFn(CShort(szValue))
            Case KEY_RES_OPT_EFL_OFFSET : ReqsSetResOptEFLOffset(CBool(szValue))
            Case KEY_NOTES : SetProjectNotes(NotesDecode(szValue))
            Case KEY_CD_IMAGE_SIDE_MODE : ReqsSetCD_ImageSideMode54(CType(CInt(szValue), SpecImgSideMode54))
            Case KEY_CD_USING : mbCDUsing = CBool(szValue)
            Case KEY_CD_PART_NOS : mszCDPartNos = szValue
            Case KEY_CD_ADAPTOR : mnCDAdaptor = CShort(szValue)
            Case KEY_CD_ACTIVATED : mbCDActivated = CBool(szValue)
        End Select
    End Sub

    ''' <summary>
    ''' Applies the camera records: the camera is taken again from the camera list by its part
    ''' number and adapter; one no longer in the list leaves no camera data in use and its options
    ''' off (as INIStandardLensSetupRead does). Then the image size is recomputed from the restored
    ''' sensor settings.
    ''' </summary>
    Public Sub ReqsValuesSetDone()
        Dim nCamera As Integer = 0

        If mbCDUsing Then nCamera = CameraData.CameraForPartNos(mszCDPartNos, CStr(mnCDAdaptor))
        If nCamera > 0 Then
            SetCameraDataFromList(nCamera)
        Else
            ReqsSetCD_HasSpecificCameraData(False)
        End If
        ReqsSetCD_ActivateCameraDataOptions(mbCDActivated And nCamera > 0)

        ReqsSetSpecImgSizeDimRefresh()
    End Sub

    ''' <summary>
    ''' The notes are free text: their quotes and line breaks are written as %22, %0D and %0A (and
    ''' % as %25), since Input ends a value at a quote and a settings-file value is one line.
    ''' </summary>
    Private Function NotesEncode(ByVal szNotes As String) As String
        Return szNotes.Replace("%", "%25").Replace("""", "%22").Replace(vbCr, "%0D").Replace(vbLf, "%0A")
    End Function

    Private Function NotesDecode(ByVal szNotes As String) As String
        Return szNotes.Replace("%0A", vbLf).Replace("%0D", vbCr).Replace("%22", """").Replace("%25", "%")
    End Function

    Private Function SngToStr(ByVal sVal As Single) As String
        Return sVal.ToString("R", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Function StrToSng(ByVal szVal As String) As Single
        Return Single.Parse(szVal, System.Globalization.CultureInfo.InvariantCulture)
    End Function

#End Region

End Module
