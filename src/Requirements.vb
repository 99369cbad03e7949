' Holds one module-wide set of optical requirements in mtReqs, read and written through getter and
' setter pairs, plus a table of standard sensor dimensions that SetupImgFormats fills. Several
' getters change their source: when both the specific-camera flag and the activation flag are set,
' sensor size, line-scan mode, camera adapter, body length and circle of confusion come from the
' camera held in DCamera instead of the stored requirement fields. The lens flag array and DCamera
' exist only after Initialize has run, through ReqsDefault or inside a structure passed to
' ReqsSet. The later Boolean functions are fixed decision tables over lens family, focus type,
' camera adapter and lens part number.
Option Strict On
Option Explicit On

Imports System.Drawing
Imports System.Windows
Imports Microsoft.VisualBasic.Compatibility
Module Requirements

    ''' <summary>
    ''' Every requirement the module tracks, held by value in mtReqs. The sImgDim*Cust fields are
    ''' the user's custom sensor size; ReqsDefault and SetSpecImagSizeCust keep the diagonal in step
    ''' with height and width, while fields prefixed CD_ and DCamera belong to the camera-data path.
    ''' </summary>
    Structure Reqs  '13NOV2006
        Dim szFileTitle As String
        Dim nSpecCongType As Int16
        Dim sSpecCongVal As Single
        Dim nSpecObjType As Int16
        Dim nSpecObjSizeDim As Int16
        Dim sSpecObjSizeVal As Single
        Dim sSpecObjSize_Mag As Single

        Dim nSpecImgSizeType As Int16
        Dim sSpecImgSizeVal As Single
        Dim sImgDimHeightCust As Single   '05JUN2014
        Dim sImgDimWidthCust As Single
        Dim sImgDimDiaCust As Single
        Dim bSpecImgIsLineScan As Boolean
        Dim sSpecCircOfConf As Single   '11JUN2014

        Dim nLINOCameraAdapter As Int16
        Dim nLINOLensType As Int16  '?20160216
        Dim nLINOFocusType As Int16  '?20160216

        Dim sLINOCamBodyCustLen As Single

        Dim nResOptVary As Int16
        Dim nResOptEFL As Int16
        Dim nResOptNosSolnExtra As Int16
        Dim szNotes As String
        Dim sResOptMagScale As Single   '30SEP2011
        Dim nResOptDoFFn As Int16       '01DEC2015

        'Camera Data
        Dim bCD_UsingSpecificCameraData As Boolean
        Dim bCD_ActivatedCameraData As Boolean
        ''' <summary>
        ''' Filled from the camera catalogue by SetCameraDataFromList; the sizing getters read it
        ''' only when ReqsGetCD_UseCameraData is True, but the maker, name, part-number and adapter
        ''' getters read it whatever the flags are.
        ''' </summary>
        Dim DCamera As Camera
        ''' <summary>
        ''' Array fields of a structure start as Nothing, so this stays unallocated until Initialize
        ''' runs; ReqsGetLensFlag and ReqsSetLensFlag index it by LensFlags values.
        ''' </summary>
        Dim bLensFlags() As Boolean
        Dim bEFLOffset As Boolean
        Dim nCD_ImageSideMode54 As SpecImgSideMode54    '07MAY2018

        ''' <summary>
        ''' Resets only the fields it names; the spec sizes, circle of confusion and line-scan mode
        ''' keep their values, which is why ReqsDefault sets those afterwards. Each call creates a
        ''' fresh Camera and a fresh flag array, dropping the previous ones.
        ''' </summary>
        Public Sub Initialize()    '21MAY2016
            szFileTitle = ""
            szNotes = ""
            bCD_UsingSpecificCameraData = False
            bCD_ActivatedCameraData = False
            nCD_ImageSideMode54 = SpecImgSideMode54.enSISM_Sensor
            DCamera = New Camera
            ' ReDim with upper bound 7 gives eight flags, indices 0 to 7: the first six default to
            ' True and the last two to False.
            ReDim bLensFlags(7)
            bLensFlags(0) = True
            bLensFlags(1) = True
            bLensFlags(2) = True
            bLensFlags(3) = True
            bLensFlags(4) = True
            bLensFlags(5) = True
            bLensFlags(6) = False
            bLensFlags(7) = False
            sResOptMagScale = 1
            nResOptNosSolnExtra = 5
            bEFLOffset = False
        End Sub
    End Structure
    ''' <summary>
    ''' Standard sensor dimensions indexed as (sensor type, dimension), with dimension 0 height, 1
    ''' width and 2 diagonal, matching the Select Case in GetSpecImgSize. Row 0 is never filled
    ''' because sensor type 0 selects the custom size instead; rows 1 to 13 read as zero until
    ''' SetupImgFormats runs.
    ''' </summary>
    Dim msImgDims(13, 2) As Single

    ''' <summary>
    ''' The one shared requirements record; every getter and setter here reads or writes it, and
    ''' ReqsGet and ReqsSet copy it out and in as a whole.
    ''' </summary>
    Private mtReqs As Reqs

    '!INT HEADER!6
    ''CNT SUB 16
    '! TITLE "Function Routines"
    '! COMMENT "Requirements"
    Function ReqsGetLensFlag(ByVal nIndex As LensFlags) As Boolean
        ' Throws if the index lies outside 0 to 7, or if Initialize has never run and the array is
        ' still Nothing.
        Return mtReqs.bLensFlags(nIndex)
    End Function

    Sub ReqsSetLensFlag(ByVal nIndex As LensFlags, ByVal bVal As Boolean)
        mtReqs.bLensFlags(nIndex) = bVal
    End Sub

    Public Sub SetCameraDataFromList(ByVal nCamera As Int32)    '05DEC2016
        ' The catalogue entry is cloned rather than referenced. Setting the using flag alone does
        ' not switch the getters over, because ReqsGetCD_UseCameraData also needs the activation
        ' flag.
        mtReqs.DCamera = CType(CameraData.GetCamera(nCamera).Clone, Camera)
        mtReqs.bCD_UsingSpecificCameraData = True
    End Sub

    Sub ReqsCheckObjSizeMag()

        ' Both sizes at zero marks a record that was never set up, such as a freshly declared
        ' Reqs, and it is replaced wholesale by defaults; any other state is left untouched.
        If mtReqs.sSpecImgSizeVal = 0 And mtReqs.sSpecObjSize_Mag = 0 Then
            ReqsDefault()
        Else

        End If

    End Sub

    Sub ReqsDefault()
        'New.css (No change)
        mtReqs.Initialize()
        mtReqs.nSpecCongType = 0
        mtReqs.sSpecCongVal = 500
        mtReqs.nSpecObjType = 0
        mtReqs.nSpecObjSizeDim = 0
        mtReqs.sSpecObjSizeVal = 10
        mtReqs.sSpecObjSize_Mag = -0.2
        mtReqs.nSpecImgSizeType = 2
        ' Type 2 is non-zero, so this reads msImgDims(2, 0), because nSpecObjSizeDim was just set
        ' to 0; that is 2.4 after SetupImgFormats and 0 before it. Initialize has just cleared
        ' both camera-data flags, so the camera branch is not taken.
        mtReqs.sSpecImgSizeVal = GetSpecImgSize(mtReqs.nSpecImgSizeType)

        mtReqs.bSpecImgIsLineScan = False
        mtReqs.sImgDimHeightCust = 10   '05JUN2014
        mtReqs.sImgDimWidthCust = 10
        ' Diagonal of the 10 by 10 default custom size: sqrt(100 + 100), about 14.14.
        mtReqs.sImgDimDiaCust = CSng(Math.Sqrt(((mtReqs.sImgDimHeightCust ^ 2) + (mtReqs.sImgDimWidthCust ^ 2))))

        mtReqs.nLINOCameraAdapter = 0
        ' Taken from the preset table so it matches the value ReqsGetSpecCircOfConf writes back
        ' when the stored value is not positive.
        mtReqs.sSpecCircOfConf = CofCPresetValue(CofCValueDefItem)
        mtReqs.nResOptDoFFn = 0
        mtReqs.nResOptVary = 2
        mtReqs.nResOptEFL = 1
        mtReqs.nResOptNosSolnExtra = 5
        mtReqs.szNotes = ""
        mtReqs.bCD_UsingSpecificCameraData = False
        mtReqs.bCD_ActivatedCameraData = False
        mtReqs.nCD_ImageSideMode54 = SpecImgSideMode54.enSISM_Sensor


    End Sub 'ReqsDefault

    '!INT HEADER!6
    ''CNT FUN 1381173612 Get name of camera maker
    '! TITLE "Function Routines"
    '! COMMENT "Requirements"
    Function GetCD_Maker() As String    '06NOV2016
        ' Reads DCamera whatever the camera-data flags are, and throws if Initialize has never
        ' created it.
        Return (Trim(mtReqs.DCamera.Maker))
    End Function
    Function GetCD_CameraName() As String    '06NOV2016
        Return (Trim(mtReqs.DCamera.CameraName))
    End Function
    '!INT HEADER!6
    ''CNT FUN 1381173612 Get part nos of camera
    '! TITLE "Function Routines"
    '! COMMENT "Requirements"
    Function GetCD_PartNos() As String    '06NOV2016
        Return (Trim(mtReqs.DCamera.PartNos))
    End Function

    '!INT HEADER!6
    ''CNT FUN 1381173612 read depth of cam body custom value
    '! TITLE "Function Routines"
    '! COMMENT "Requirements"
    Function GetCameraBodyCustLen() As Single    '22OCT2013
        ' The body length comes from the camera's depth only when camera data is both chosen and
        ' activated; otherwise it is the custom length stored by SetCameraBodyCustLenVal.
        If ReqsGetCD_UseCameraData() = False Then
            Return mtReqs.sLINOCamBodyCustLen
        Else '06NOV2016
            Return GetCD_CameraBodyCustLen()
        End If

    End Function

    Private Function GetCD_CameraBodyCustLen() As Single    '06NOV2016
        Return (CSng(mtReqs.DCamera.CameraBodyDepth))
    End Function

    '!INT HEADER!6
    ''CNT FUN 1381173612 Get project notes
    '! TITLE "Function Routines"
    '! COMMENT "Requirements"
    Function GetProjectNotes() As Object
       ' The notes string is returned boxed as Object.
       Return (mtReqs.szNotes)
    End Function

    '!INT HEADER!6
    ''CNT FUN 1381173612 Get Standard Sensor Size
    '! TITLE "Function Routines"
    '! COMMENT "Requirements"
    Function GetSensorSizeStandard(nSensorType As Short, _
        bLineSensor As Boolean, nReqsGetSpecObjSizeDim As Short) As Single   '19NOV2016
        Dim sTmp As Single
        ' Unlike GetSpecImgSize, this never consults camera data: a non-zero type reads the
        ' standard table and type 0 reads the custom fields of mtReqs.
        If nSensorType <> 0 Then
            sTmp = msImgDims(nSensorType, nReqsGetSpecObjSizeDim)
        Else
            With mtReqs 'NB: simplify after GetSpecImgSize
                If bLineSensor = False Then
                    ' A dimension other than 0, 1 or 2 matches no case, and the result stays 0.
                    Select Case nReqsGetSpecObjSizeDim
                        Case 2 'The value is a dia N/A to an odd-sided array
                            sTmp = .sImgDimDiaCust
                        Case 0 'enSOS_height
                            sTmp = .sImgDimHeightCust
                        Case 1 'enSOS_width
                            sTmp = .sImgDimWidthCust
                    End Select
                Else 'if linescan then width is 'side'
                    ' A line-scan sensor has only one side, so the width is returned whatever
                    ' dimension was asked for.
                    sTmp = .sImgDimWidthCust
                End If
            End With
        End If

        GetSensorSizeStandard = sTmp
    End Function

    ''' <summary>
    ''' Core of the three overloads; the other two fill their arguments from mtReqs. With camera
    ''' data in use, the sensor type is ignored and the camera's ImageDimHalf supplies the value.
    ''' Without it, a non-zero type reads msImgDims and type 0 reads the custom fields of tReqs. For
    ''' example, type 3 with dimension 1 gives msImgDims(3, 1) = 3.59.
    ''' </summary>
    Function GetSpecImgSize(ByRef nSensorType As Int16, ByVal bReqsGetCD_UseCameraData As Boolean, _
        ByVal bLineSensor As Boolean, nReqsGetSpecObjSizeDim As Int16, tReqs As Reqs) As Single   '19NOV2016
        Dim sTmp As Single

        If bReqsGetCD_UseCameraData = False Then
            If nSensorType <> 0 Then
                sTmp = msImgDims(nSensorType, nReqsGetSpecObjSizeDim)
            Else
                With tReqs 'NB: simplify after GetSpecImgSize
                    If bLineSensor = False Then
                        Select Case nReqsGetSpecObjSizeDim
                            Case 2 'The value is a dia N/A to an odd-sided array
                                sTmp = .sImgDimDiaCust
                            Case 0 'enSOS_height
                                sTmp = .sImgDimHeightCust
                            Case 1 'enSOS_width
                                sTmp = .sImgDimWidthCust
                        End Select
                    Else 'if linescan then width is 'side'
                        sTmp = .sImgDimWidthCust
                    End If
                End With
            End If
        Else
            If bLineSensor = False Then
                sTmp = tReqs.DCamera.ImageDimHalf(CType(nReqsGetSpecObjSizeDim, SpecObjSizeDim))
            Else
                ' Line scan again ignores the requested dimension and asks for the width.
                sTmp = tReqs.DCamera.ImageDimHalf(SpecObjSizeDim.enSOS_width)
            End If
        End If

        Return sTmp
    End Function

    ''' <summary>
    ''' Public form: uses the stored sensor type and the live camera-data state, while the caller
    ''' chooses line-scan mode and dimension.
    ''' </summary>
    Function GetSpecImgSize(ByVal bLineSensor As Boolean, ByVal nObjSizeDim As Short) As Single   '06DEC2016
        Return GetSpecImgSize(mtReqs.nSpecImgSizeType, ReqsGetCD_UseCameraData(), bLineSensor, nObjSizeDim, mtReqs)
    End Function

    ''' <summary>
    ''' Private form: takes line-scan mode, which may come from the camera, and dimension from the
    ''' current requirements. It refreshes the cached sSpecImgSizeVal and serves
    ''' ReqsGetSpecSizeImgVal.
    ''' </summary>
    Private Function GetSpecImgSize(ByRef nSensorType As Int16) As Single   '06DEC2016
        Return GetSpecImgSize(nSensorType, ReqsGetCD_UseCameraData(), ReqsGetSpecImgIsLineScan(), ReqsGetSpecObjSizeDim(), mtReqs)
    End Function

    Function GetSpecImgSizeStandardForDisplay(ByVal nSensorType As Int32, ByVal nDim As Int32) As Single   '19NOV2016
        ' Reads the table directly with no range check, so a type outside 0 to 13 or a dimension
        ' outside 0 to 2 throws.
        Return msImgDims(nSensorType, nDim)
    End Function
    ''' <summary>
    ''' Display counterpart for the custom size: the stored custom height, width or diagonal, or
    ''' with camera data in use the camera's ImageDimHalf for that dimension. An unmatched dimension
    ''' gives 0.
    ''' </summary>
    Function GetSpecImgSizeCustForDisplay(ByRef nDim As Int16, ByVal bReqsGetCD_UseCameraData As Boolean, _
        tReqs As Reqs) As Single '22JUN2016
        Dim sTmp As Single
        If bReqsGetCD_UseCameraData = False Then
            Select Case nDim
                Case 2
                    sTmp = tReqs.sImgDimDiaCust
                Case 0
                    sTmp = tReqs.sImgDimHeightCust
                Case 1
                    sTmp = tReqs.sImgDimWidthCust
            End Select
        Else
            sTmp = GetCD_ImgSizeCustForDisplay(nDim)
        End If

        Return sTmp
    End Function
    Function GetSpecImgSizeCustForDisplay(ByRef nDim As Int16) As Single '22JUN2016
        Return GetSpecImgSizeCustForDisplay(nDim, ReqsGetCD_UseCameraData(), mtReqs)
    End Function

    Private Function GetCD_ImgSizeCustForDisplay(ByRef nDim As Int16) As Single    '06NOV2016 confusion: half v full
        Return mtReqs.DCamera.ImageDimHalf(CType(nDim, SpecObjSizeDim))
    End Function

    Function ReqsGet() As Reqs
        ' Returns a copy of the structure, but the bLensFlags array inside it is the same array
        ' object, so writing a flag through the copy also changes mtReqs.
        Return mtReqs
    End Function

    Function ReqsGetCD_ActivateCameraDataOptions() As Boolean
        Return mtReqs.bCD_ActivatedCameraData
    End Function

    Function ReqsGetCD_ImageSideMode54() As SpecImgSideMode54    '07MAY2018
        Return mtReqs.nCD_ImageSideMode54
    End Function
    '22JAN2019 Get Sensor Type
    Function IsCustomSensor() As Boolean    '22JAN2019 Get Sensor Type
        ' Activation alone forces False here, even when no specific camera is set; only without it
        ' does a size type of 0 mean a custom sensor.
        If ReqsGetCD_ActivateCameraDataOptions() = True Then
            Return False
        Else
            If ReqsGetSpecImgSizeType() = 0 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
    Function ReqsGetCD_UsingSpecificCameraData_INI() As Boolean
        Return ReqsGetCD_UsingSpecificCameraData()
    End Function

    Function ReqsGetCD_UsingSpecificCameraData() As Boolean
        Return mtReqs.bCD_UsingSpecificCameraData
    End Function

    Function ReqsGetCD_UseCameraData() As Boolean
        ' Camera data drives the getters only when a specific camera has been set and its options
        ' activated; And evaluates both flags, which are plain field reads.
        Return ReqsGetCD_UsingSpecificCameraData() And ReqsGetCD_ActivateCameraDataOptions()
    End Function

    Function ReqsGetLINOCameraAdapter() As Int16    '06NOV2016
        If ReqsGetCD_UseCameraData() = False Then
            Return mtReqs.nLINOCameraAdapter
        Else
            ' Under camera data, the camera record's adapter value is converted to Int16.
            Return ReqsGetCD_CameraAdapter()
        End If
    End Function
    Function ReqsGetCD_CameraAdapter() As Int16    '06NOV2016
        Return CShort(mtReqs.DCamera.CameraAdaptor)
    End Function
    Function ReqsGetResOptDoFFn() As Int16
        Return mtReqs.nResOptDoFFn
    End Function

    Function ReqsGetResOptEFL() As Int16
        Return mtReqs.nResOptEFL
    End Function

    Function ReqsGetResOptMagScale() As Single  '30SEP2011
        Return mtReqs.sResOptMagScale
    End Function

    Function ReqsGetResOptNosExtraSoln() As Int16
        Return mtReqs.nResOptNosSolnExtra
    End Function

    Function ReqsGetResOptVary() As Int16
        Return mtReqs.nResOptVary
    End Function
    Function ReqsGetResOptEFLOffset() As Boolean    '14MAR2017
        Return False
    End Function

    Function ReqsGetSpecCongType() As Int16
        Return mtReqs.nSpecCongType
    End Function

    Function ReqsGetSpecCongVal() As Single
        Return mtReqs.sSpecCongVal
    End Function

    Function ReqsGetSpecImgSizeType() As Int16
        ' Under camera data the size type is always reported as custom, since the camera supplies
        ' its own dimensions.
        If ReqsGetCD_UseCameraData() = False Then
            Return (mtReqs.nSpecImgSizeType)
        Else
            Return ReqsGetCD_ImgSizeType()
        End If
    End Function
    Private Function ReqsGetCD_ImgSizeType() As Int16    '19NOV2016
        Return (CShort(SpecImgSize.enSIS_custom))
    End Function

    Function ReqsGetSpecSizeImgVal() As Single
        ' Computed fresh on every call instead of returning the cached sSpecImgSizeVal, so it
        ' follows a change in camera-data state at once.
        Return GetSpecImgSize(mtReqs.nSpecImgSizeType)
    End Function

    Function ReqsGetSpecImgIsLineScan() As Boolean
        If ReqsGetCD_UseCameraData() = False Then
            Return (mtReqs.bSpecImgIsLineScan)
        Else
            Return ReqsGetCD_ImgSizeIsLineScan()
        End If
    End Function
    Private Function ReqsGetCD_ImgSizeIsLineScan() As Boolean    '19NOV2016
        Return (mtReqs.DCamera.IsLineScan)
    End Function
    Function ReqsGetSpecObjType() As Int16
        Return (mtReqs.nSpecObjType)
    End Function
    Function ReqsGetSpecObjSizeDim() As Int16
        Return (mtReqs.nSpecObjSizeDim)
    End Function
    Function ReqsGetSpecObjSizeVal() As Single
        Return (mtReqs.sSpecObjSizeVal)
    End Function
    Function ReqsGetSpecObjSize_Mag() As Single
        Return (mtReqs.sSpecObjSize_Mag)
    End Function
    Function ReqsGetSpecCircOfConf() As Single
        If ReqsGetCD_UseCameraData() = False Then
            ' This getter also repairs state: a non-positive stored value, such as the zero of an
            ' uninitialised record, is replaced by the preset default and written back before it
            ' is returned.
            If mtReqs.sSpecCircOfConf <= 0 Then
                mtReqs.sSpecCircOfConf = CofCPresetValue(CofCValueDefItem)
            End If
            Return (mtReqs.sSpecCircOfConf)
        Else
            ' With camera data, the camera's pixel width serves as the circle of confusion.
            Return mtReqs.DCamera.PixelWidth
        End If
    End Function

    Sub ReqsSpecCongValShow(ByRef txtBox As TextBox)
        Dim szUnitTxt As String = ""
        ' The number is formatted with one to two decimal places, followed by the unit text.
        szUnitTxt = VB6.Format(ReqsGetSpecCongVal, "0.0#mm")
        txtBox.Text = szUnitTxt
    End Sub

    Sub ReqsSet(ByRef tReq As Reqs)
        ' Replaces the whole record by value; after this the array inside tReq is shared with the
        ' caller's copy.
        mtReqs = tReq
    End Sub

    Sub ReqsSetCD_HasSpecificCameraData(ByVal bUse As Boolean)
        mtReqs.bCD_UsingSpecificCameraData = bUse
    End Sub

    Sub ReqsSetCD_ImageSideMode54(ByVal nMode As SpecImgSideMode54)    '07MAY2018
        mtReqs.nCD_ImageSideMode54 = nMode
    End Sub
    Sub ReqsSetCD_ActivateCameraDataOptions(ByVal bUse As Boolean)
        ' Together with ReqsSetCD_HasSpecificCameraData, this flag decides whether the getters
        ' take their camera-data branches.
        mtReqs.bCD_ActivatedCameraData = bUse
    End Sub

    Sub ReqsSetLINOCameraAdapter(ByRef nReqVal As Int16)
        mtReqs.nLINOCameraAdapter = nReqVal
    End Sub

    Sub ReqsSetResOptDoFFn(ByRef nReqVal As Int16)
        mtReqs.nResOptDoFFn = nReqVal
    End Sub
    Sub ReqsSetResOptEFL(ByRef nReqVal As Int16)
        mtReqs.nResOptEFL = nReqVal
    End Sub

    Sub ReqsSetResOptMagScale(ByRef sReqVal As Single)  '30SEP2011
        mtReqs.sResOptMagScale = sReqVal
    End Sub
    Sub ReqsSetResOptNosSolnExtra(ByRef nReqVal As Int16)
        mtReqs.nResOptNosSolnExtra = nReqVal
    End Sub
    Sub ReqsSetResOptVary(ByRef nReqVal As Int16)
        mtReqs.nResOptVary = nReqVal
    End Sub
    Sub ReqsSetResOptEFLOffset(ByVal bVal As Boolean)    '14MAR2017 
        mtReqs.bEFLOffset = bVal
    End Sub
    Sub ReqsSetSpecCongType(ByRef nReqVal As Int16)
        mtReqs.nSpecCongType = nReqVal
    End Sub
    Sub ReqsSetSpecCongVal(ByRef sVal As Single)
        mtReqs.sSpecCongVal = sVal
    End Sub

    Sub ReqsSetSpecImgSizeCustHeight(ByRef sVal As Single)  '08JUN2014
        ' SetSpecImagSizeCust treats dimension 0 as height and any other value as width, matching
        ' the table layout.
        SetSpecImagSizeCust(sVal, 0)
    End Sub

    Sub ReqsSetSpecImgSizeCustWidth(ByRef sVal As Single)  '11JUN2014
        SetSpecImagSizeCust(sVal, 1)
    End Sub

    Sub ReqsSetSpecImgSizeTypeVal(ByRef nReqVal As Int16)  '06DEC2016
        mtReqs.nSpecImgSizeType = nReqVal
        ' The cached size is recomputed straight after the type changes, because
        ' ReqsCheckObjSizeMag tests that cache.
        mtReqs.sSpecImgSizeVal = GetSpecImgSize(mtReqs.nSpecImgSizeType)


    End Sub

    Sub ReqsSetSpecImgSizeDimRefresh()
        ' Call this after changing the object dimension, line-scan mode or custom sizes, because
        ' those setters do not refresh the cache themselves.
        mtReqs.sSpecImgSizeVal = GetSpecImgSize(mtReqs.nSpecImgSizeType)
    End Sub

    Sub ReqsSetSpecImgSizeLineSensor(ByRef bLine As Boolean)
        mtReqs.bSpecImgIsLineScan = bLine
    End Sub

    Sub ReqsSetSpecObjType(ByRef nReqVal As Int16)
        mtReqs.nSpecObjType = nReqVal
    End Sub
    Sub ReqsSetSpecObjSizeDim(ByRef nReqVal As Int16)
        mtReqs.nSpecObjSizeDim = nReqVal
    End Sub
    Sub ReqsSetSpecObjSizeVal(ByRef sVal As Single)
        mtReqs.sSpecObjSizeVal = sVal
    End Sub
    Sub ReqsSetSpecObjSize_Mag(ByRef sVal As Single)
        mtReqs.sSpecObjSize_Mag = sVal
    End Sub
    Sub ReqsSetSpecCircOfConf(ByRef sVal As Single)
        ' Zero and negative values are ignored, so the last positive value stays.
        If sVal > 0 Then mtReqs.sSpecCircOfConf = sVal
    End Sub

    Function ReqsUseLINOCameraBodyCustom() As Boolean
        ' Passes the adapter from camera data when that is active, otherwise the stored adapter.
        Return ReqsUseLINOCameraBodyCustom(ReqsGetLINOCameraAdapter)
    End Function
    Function ReqsUseLINOCameraBodyCustom(ByVal nLINOCameraAdapter As Int16) As Boolean
        ' Barocam, OpticVu and adapter value 6 give False; every other value, including 8 and 9,
        ' gives True.
        Select Case nLINOCameraAdapter
            Case CyneTiaCameraAdapt.enLOC_Barocam, CyneTiaCameraAdapt.enLOC_OpticVu, _
                6
                Return False
            Case 8, 9
                Return True
            Case Else
                Return True 'NB: correct?
        End Select

    End Function

    ''' <summary>
    ''' Decides first by lens family, then by focus type, then by part number and lens-name tests.
    ''' NonOpt, CMOS, OEM and Mech families give False outright, and Inspec defers to
    ''' IsInspecFloatOkForFocuser.
    ''' </summary>
    Function ReqsUseLINOLensAdapt_MV52imf(ByRef nLensFamily As Short, _
        ByRef nFocusType As Short, ByRef szLensName As String, _
        ByVal szPartNosLens As String, ByVal bRetro As Boolean) As Boolean '04OCT19
        'NB: Cameraadapter of camerabody not working? 
        Select Case nLensFamily
            Case CyneTiaLensType.enLO_NonOpt, CyneTiaLensType.enLO_CMOS
                Return False
            Case CyneTiaLensType.enLO_Inspec
                Return IsInspecFloatOkForFocuser(szPartNosLens, nFocusType)
            Case CyneTiaLensType.enLO_OEM
                Return False '11FEB2019 was true
            Case CyneTiaLensType.enLO_Mech    '24OCT2017
                Return False
            Case Else
                Select Case nFocusType
                    Case CyneTiaFocusType.enFT_DigitalCoarse
                        ' Order matters for DigitalCoarse: a lens passing IsLensDFine_M with one
                        ' of the listed part numbers returns True before the V-groove test. After
                        ' that, one part number is excluded, then lens names passing
                        ' IsLensInspec_DFine, and anything left gives True.
                        If IsLensDFine_M(szLensName) Then
                            Select Case szPartNosLens
                                Case "0703-145-000-20", "0703-145-000-30"
                                    Return True
                                Case "0703-146-000-20", "0703-146-000-30"
                                    Return True
                            End Select
                        End If
                        ' bRetro affects the result only through this call.
                        If IsLensUseVGrooveAdaptorforModFocus_MV52imf(szPartNosLens, bRetro) Then  '09OCT19
                            Return True
                        ElseIf szPartNosLens = "0703-109-000-20" Then    '01MAY2019
                            Return False
                        ElseIf IsLensInspec_DFine(szLensName) Then
                            Return False
                        Else
                            Return True
                        End If
                    Case CyneTiaFocusType.enFT_M58
                        ' For M58 focus, only these two part numbers give True; FocusAdapter below
                        ' accepts the same pair.
                        Select Case szPartNosLens
                            Case "0703-145-000-20", "0703-145-000-30"
                                Return True
                            Case Else
                                Return False
                        End Select
                    Case CyneTiaFocusType.enFT_DigitalFine
                        ' For DigitalFine, every lens except one whose name passes
                        ' IsLensInspec_DFine gives True.
                        If IsLensInspec_DFine(szLensName) Then
                            Return False
                        Else
                            Return True
                        End If
                    Case CyneTiaFocusType.enFT_FocusAdapter
                        Select Case szPartNosLens
                            Case "0703-145-000-20", "0703-145-000-30"
                                Return True
                        End Select
                        Return False
                    Case CyneTiaFocusType.enFT_FocusClamp54
                        Return False
                    Case CyneTiaFocusType.enFT_Ring61, CyneTiaFocusType.enFT_Slide53_54, _
                        CyneTiaFocusType.enFT_NotNeeded  '22SEP16 'The focus type returned is N/A there is no focus choice for nLensFamily
                        Return False
                    Case Else 'Fix-focus
                        Return False
                End Select
        End Select
    End Function
    '23DEC16
    Function ReqsUseLINOFocuser_MV52imf(ByRef nLensFamily As Short, _
        ByRef nFocusType As Short, szPartNosLens_MV52imf As String) As Boolean '07APR19
        'NB: Cameraadapter of camerabody not working? 
        Select Case nLensFamily
            ' Uses the same family gating as ReqsUseLINOLensAdapt_MV52imf. Other families then
            ' depend on focus type alone: M58, DigitalCoarse, Ring61, NotNeeded, FocusAdapter and
            ' FocusClamp54 give True, while Slide53_54, DigitalFine and any other type give False.
            Case CyneTiaLensType.enLO_NonOpt, CyneTiaLensType.enLO_CMOS
                Return False
            Case CyneTiaLensType.enLO_Inspec
                Return IsInspecFloatOkForFocuser(szPartNosLens_MV52imf, nFocusType)
            Case CyneTiaLensType.enLO_OEM
                Return False
            Case CyneTiaLensType.enLO_Mech    '24OCT2017
                Return False
            Case Else
                Select Case nFocusType

                    Case CyneTiaFocusType.enFT_M58, CyneTiaFocusType.enFT_DigitalCoarse, _
                        CyneTiaFocusType.enFT_Ring61, CyneTiaFocusType.enFT_NotNeeded
                        Return True

                    Case CyneTiaFocusType.enFT_Slide53_54, CyneTiaFocusType.enFT_DigitalFine

                        Return False
                    Case CyneTiaFocusType.enFT_FocusAdapter

                        Return True
                    Case CyneTiaFocusType.enFT_FocusClamp54

                        Return True
                    Case Else 'Fix-focus
                        Return False
                End Select
        End Select
    End Function
    Function ReqsUseLINOCounterRing(ByRef nLensFamily As Short, ByRef nFocusType As Short) As Boolean

        'NB: Cameraadapter of camerabody not working? 
        Select Case nLensFamily
            ' Every family named here gives False; for the remaining families only DigitalFine
            ' focus gives True.
            Case CyneTiaLensType.enLO_NonOpt, CyneTiaLensType.enLO_CMOS, CyneTiaLensType.enLO_Inspec, _
                CyneTiaLensType.enLO_OEM, CyneTiaLensType.enLO_Mech
                Return False
            Case Else
                Select Case nFocusType
                    Case CyneTiaFocusType.enFT_DigitalFine
                        Return True
                    Case CyneTiaFocusType.enFT_M58, _
                        CyneTiaFocusType.enFT_Slide53_54, CyneTiaFocusType.enFT_DigitalCoarse, _
                        CyneTiaFocusType.enFT_Ring61, CyneTiaFocusType.enFT_NotNeeded  '22SEP16 'The focus type returned is N/A there is no focus choice for nLensFamily
                        Return False   '17JAN18
                    Case Else 'Fix-focus
                        Return False
                End Select
        End Select
    End Function

    Function ReqsUseLINOCameraAdapt_MV52imf(ByRef nLensFamily As Short, _
        ByRef nFocusType As Short, ByRef nCameraAdapter As Short, ByVal szPartNosLens As String) As Boolean       '24OCT2017
        'NB: Cameraadapter of camerabody not working? 
        Select Case nLensFamily
            Case CyneTiaLensType.enLO_NonOpt, CyneTiaLensType.enLO_CMOS
                Return False
            Case CyneTiaLensType.enLO_Inspec
                Return IsInspecFloatOkForFocuser(szPartNosLens, nFocusType)
            Case CyneTiaLensType.enLO_OEM
                ' An OEM lens uses a camera adapter only with focus type -1 and one of the six
                ' listed adapters; any other focus type gives False.
                If nFocusType = -1 Then
                    Select Case nCameraAdapter
                        Case CyneTiaCameraAdapt.enLOC_CLA, CyneTiaCameraAdapt.enLOC_AVT, CyneTiaCameraAdapt.enLOC_CXP4
                            Return True
                        Case CyneTiaCameraAdapt.enLOC_Barocam, CyneTiaCameraAdapt.enLOC_OpticVu, CyneTiaCameraAdapt.enLOC_CLAext
                            Return True
                        Case Else
                            Return False
                    End Select
                Else
                    Return False
                End If
            Case CyneTiaLensType.enLO_Mech            '24OCT2017            '22FEB2019
                ' A Mech lens with focus type -1 accepts only the Barocam and OpticVu adapters.
                If nFocusType = -1 Then
                    Select Case nCameraAdapter
                        Case CyneTiaCameraAdapt.enLOC_Barocam, CyneTiaCameraAdapt.enLOC_OpticVu
                            Return True
                        Case Else
                            Return False
                    End Select
                Else
                    Return False
                End If
            Case Else
                Select Case nFocusType
                    Case CyneTiaFocusType.enFT_M58, CyneTiaFocusType.enFT_DigitalCoarse
                        Return True
                    Case CyneTiaFocusType.enFT_DigitalFine
                        ' DigitalFine uses a camera adapter except with the AVT adapter.
                        If nCameraAdapter = CyneTiaCameraAdapt.enLOC_AVT Then
                            Return False
                        Else
                            Return True
                        End If
                    Case CyneTiaFocusType.enFT_Slide53_54, CyneTiaFocusType.enFT_Ring61, _
                        CyneTiaFocusType.enFT_NotNeeded
                        Return False
                    Case CyneTiaFocusType.enFT_FocusAdapter
                        Return True
                    Case CyneTiaFocusType.enFT_FocusClamp54
                        Return True
                    Case Else 'Fix-focus
                        Return False
                End Select
        End Select
    End Function
    '01FEB2019
    Function ReqsUseLINOCameraAdaptAdapter(ByRef nLensFamily As ValteLixConsts.CyneTiaLensType, _
        ByRef bCustomCAA As Boolean, _
        ByRef nCameraAdapter As ValteLixConsts.CyneTiaCameraAdapt, _
        ByRef nFocusType As ValteLixConsts.CyneTiaFocusType) As Boolean

        'NB: Cameraadapter of camerabody not working? 
        Select Case nLensFamily
            Case CyneTiaLensType.enLO_NonOpt, CyneTiaLensType.enLO_CMOS
                Return False
            Case CyneTiaLensType.enLO_Inspec
                ' An Inspec lens needs both NotNeeded focus and bCustomCAA set to True.
                If nFocusType = CyneTiaFocusType.enFT_NotNeeded Then
                    If bCustomCAA = True Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Case CyneTiaLensType.enLO_OEM, CyneTiaLensType.enLO_Mech
                Return False
            Case Else
                ' For other families, FocusAdapter gives True for every adapter except Barocam and
                ' AVT, FocusClamp54 always gives True, and any other focus type gives False.
                If nFocusType = CyneTiaFocusType.enFT_FocusAdapter Then
                    Select Case nCameraAdapter
                        Case CyneTiaCameraAdapt.enLOC_Barocam, CyneTiaCameraAdapt.enLOC_AVT
                            Return False
                        Case CyneTiaCameraAdapt.enLOC_OpticVu
                            Return True
                        Case Else
                            Return True
                    End Select
                ElseIf nFocusType = CyneTiaFocusType.enFT_FocusClamp54 Then
                    Return True
                Else
                    Return False
                End If
        End Select
    End Function

    Sub SetProjectNotes(ByRef szNotes As String)
        mtReqs.szNotes = szNotes
    End Sub

    Sub SetSpecImagSizeCust(ByRef sVal As Single, ByRef dDim As Int16)
        If dDim = 0 Then
            ' Math.Abs stores a negative entry as positive. The diagonal is then recomputed from
            ' both sides, so height 3 and width 4 give a diagonal of 5. The cached sSpecImgSizeVal
            ' is not refreshed here.
            mtReqs.sImgDimHeightCust = CSng(Math.Abs(sVal))    '20JAN2019
        Else
            mtReqs.sImgDimWidthCust = CSng(Math.Abs(sVal))    '20JAN2019
        End If
        mtReqs.sImgDimDiaCust = CSng(Math.Sqrt((mtReqs.sImgDimHeightCust ^ 2) + (mtReqs.sImgDimWidthCust ^ 2)))
    End Sub

    Sub SetCameraBodyCustLenVal(ByRef sVal As Single)
        mtReqs.sLINOCamBodyCustLen = sVal
    End Sub

    Sub SetupImgFormats()
        '05DEC2008 Image sizes updated from ImgSensorFormats.txt
        msImgDims(1, 0) = 1.8     '1/3 height
        ' Fills rows 1 to 13 of msImgDims, each as height, width and diagonal; it must run before
        ' any standard size is read, or lookups return zero.
        msImgDims(1, 1) = 2.4     '1/3 width
        msImgDims(1, 2) = 3.0     '1/3 diag
        msImgDims(2, 0) = 2.4     '1/2
        msImgDims(2, 1) = 3.2
        msImgDims(2, 2) = 4.0
        msImgDims(3, 0) = 2.66   '2/3
        msImgDims(3, 1) = 3.59
        msImgDims(3, 2) = 4.465
        msImgDims(4, 0) = 3.3   'SigF
        msImgDims(4, 1) = 4.4
        msImgDims(4, 2) = 5.5
        msImgDims(5, 0) = 4.8   '1"
        msImgDims(5, 1) = 6.4
        msImgDims(5, 2) = 8.0
        'Etc: e.g. Midabex Sheet 1 of N(Sensor) UC29-Febr12.doc
        msImgDims(6, 0) = 12   '6WH
        msImgDims(6, 1) = 18
        msImgDims(6, 2) = 21.65
        'Linear other (high-res)
        msImgDims(7, 0) = 1.2
        msImgDims(7, 1) = 1.6
        msImgDims(7, 2) = 2
        'etc keep
        msImgDims(8, 0) = 6.5
        msImgDims(8, 1) = 8.65
        msImgDims(8, 2) = 10.8

        msImgDims(9, 0) = 0
        ' Rows 9 to 12 have zero height and a diagonal equal to the width, so a height lookup on
        ' them returns 0.
        msImgDims(9, 1) = 28.672
        msImgDims(9, 2) = 28.672

        msImgDims(10, 0) = 0
        msImgDims(10, 1) = 30.72
        msImgDims(10, 2) = 30.72

        msImgDims(11, 0) = 0
        msImgDims(11, 1) = 31.2 '2016_09_22_G1432    '22SEP16 CMOSIS    25000x25000 Sq 5um
        msImgDims(11, 2) = 31.2

        msImgDims(12, 0) = 0
        msImgDims(12, 1) = 40.96
        msImgDims(12, 2) = 40.96

        'Thermal likely to be logoutm bolometer arrays from Protea
        msImgDims(13, 0) = 8.35
        msImgDims(13, 1) = 12.55
        msImgDims(13, 2) = 15

    End Sub
End Module
