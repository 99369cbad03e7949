''' <summary>
''' One camera of the camera list (Camera*.csv), as CameraData reads, lists and keys it and as the
''' requirements use it when its data is chosen for the sensor. Sizes are held as half sizes in mm,
''' the pixel width in mm, as the requirements hold them.
''' </summary>
Public Class Camera

    ''' <summary>
    ''' Fields of one Camera*.csv record, in the order of CameraData.CameraDataCols less the columns
    ''' the program works out itself (number, select, diagonal, price):
    ''' Maker, CameraName, PartNos, CameraAdaptor (CyneTiaCameraAdapt 0 to 9), LineScan (0 area,
    ''' 1 line), CameraBodyDepth (mm), SensorHeight (mm, full), SensorWidth (mm, full),
    ''' PixelWidth (um), ThreeDModel, DataSheet.
    ''' </summary>
    Private Enum CameraCSVCols
        enCCC_Maker = 0
        enCCC_CameraName
        enCCC_PartNos
        enCCC_CameraAdaptor
        enCCC_LineScan
        enCCC_CBD
        enCCC_SensorHeight
        enCCC_SensorWidth
        enCCC_PixelWidth
        enCCC_3DModel
        enCCC_DataSheet
    End Enum
    Private Const CAMERA_CSV_FIELDS As Integer = CameraCSVCols.enCCC_DataSheet + 1

    Private mszThreeDModel As String = ""
    Private mszDataSheet As String = ""

    Public Property Maker As String = ""
    Public Property CameraName As String = ""
    Public Property PartNos As String = ""
    Public Property IsLineScan As Boolean
    ''' <summary>
    ''' A CyneTiaCameraAdapt value, 0 to 9.
    ''' </summary>
    Public Property CameraAdaptor As Short
    Public Property CameraBodyDepth As Single
    Public Property SensorHalfHeight As Single
    Public Property SensorHalfWidth As Single
    ''' <summary>
    ''' mm, e.g. 0.0055 for a 5.5 um pixel.
    ''' </summary>
    Public Property PixelWidth As Single

    ''' <summary>
    ''' The camera's 3D model file name on the download server; "" when there is none.
    ''' </summary>
    Public ReadOnly Property ThreeDModel As String
        Get
            Return mszThreeDModel
        End Get
    End Property

    ''' <summary>
    ''' The datasheet file name in camera_datasheets; "" when there is none.
    ''' </summary>
    Public ReadOnly Property DataSheet As String
        Get
            Return mszDataSheet
        End Get
    End Property

    Public ReadOnly Property HasDataSheet As Boolean
        Get
            Return Trim(mszDataSheet) <> ""
        End Get
    End Property

    ''' <summary>
    ''' The collection key: part number and adaptor, so one camera model may be listed once per
    ''' adaptor. CameraData.CameraForPartNos matches it against part number &amp; adaptor text.
    ''' </summary>
    Public ReadOnly Property CameraKey As String
        Get
            Return PartNos & CStr(CameraAdaptor)
        End Get
    End Property

    Public Sub New()
    End Sub

    Public Function Clone() As Object
        Return Me.MemberwiseClone()
    End Function

    ''' <summary>
    ''' Half the sensor size in one dimension: height, width or diagonal (2.4, 3.2 and 4.0 for a
    ''' 4.8 x 6.4 mm sensor). Friend, as the dimension type is the project's own.
    ''' </summary>
    Friend Function ImageDimHalf(ByVal nDim As SpecObjSizeDim) As Single
        Select Case nDim
            Case SpecObjSizeDim.enSOS_height
                Return SensorHalfHeight
            Case SpecObjSizeDim.enSOS_width
                Return SensorHalfWidth
            Case SpecObjSizeDim.enSOS_dia
                Return CSng(Math.Sqrt(SensorHalfHeight ^ 2 + SensorHalfWidth ^ 2))
        End Select
    End Function

    ''' <summary>
    ''' Reads the next line of the open file as one camera record (comma separated, fields may be in
    ''' double quotes, '.' decimals). The file holds display units, full sensor sizes and the pixel
    ''' width in um, which are stored as half sizes and mm. Returns False, with the line consumed,
    ''' for a blank line or a record with fewer fields than CAMERA_CSV_FIELDS, which the caller then
    ''' skips. dChecksum is not read or set here.
    ''' </summary>
    Public Function ReadData(ByRef dChecksum As Date, ByVal nFreeFile As Short) As Boolean
        Dim szFields() As String
        Dim oParser As New FileIO.TextFieldParser(New System.IO.StringReader(LineInput(nFreeFile)))

        oParser.SetDelimiters(",")
        oParser.HasFieldsEnclosedInQuotes = True
        szFields = oParser.ReadFields()
        oParser.Close()
        If szFields Is Nothing Then
            Return False
        End If
        If szFields.Length < CAMERA_CSV_FIELDS Then
            Return False
        End If

        Maker = szFields(CameraCSVCols.enCCC_Maker)
        CameraName = szFields(CameraCSVCols.enCCC_CameraName)
        PartNos = szFields(CameraCSVCols.enCCC_PartNos)
        CameraAdaptor = CShort(Val(szFields(CameraCSVCols.enCCC_CameraAdaptor)))
        IsLineScan = Val(szFields(CameraCSVCols.enCCC_LineScan)) <> 0
        CameraBodyDepth = CSng(Val(szFields(CameraCSVCols.enCCC_CBD)))
        SensorHalfHeight = CnvDispSizeToHalfHeight(CSng(Val(szFields(CameraCSVCols.enCCC_SensorHeight))))
        SensorHalfWidth = CnvDispSizeToHalfHeight(CSng(Val(szFields(CameraCSVCols.enCCC_SensorWidth))))
        PixelWidth = CSng(Val(szFields(CameraCSVCols.enCCC_PixelWidth)) * CNV_UM_to_MM)
        mszThreeDModel = szFields(CameraCSVCols.enCCC_3DModel)
        mszDataSheet = szFields(CameraCSVCols.enCCC_DataSheet)
        Return True
    End Function

End Class
