Option Strict Off
Option Explicit On

''' <summary>
''' State of the "setup from basics" dialog (frmBasicSetup): the object and sensor inputs of a
''' standard lens search. The dialog edits this state; on OK BLS_SetSpecsForStandardLenses copies it
''' into the requirements, as SystemStandardSetup.SLS_SetSpecsForStandardLenses does for the
''' single-lens set-up. Sizes here are full (displayed) sizes in mm; the requirements hold half
''' sizes. Defaults are those of Requirements.ReqsDefault.
''' </summary>
Module SystemStandardBasic

    ''' <summary>Free working distance, mm.</summary>
    Public Property BLS_WorkDist As Single = 500
    ''' <summary>Dimension the object size is given in (not used for a line sensor).</summary>
    Public Property BLS_ObjSizeDim As SpecObjSizeDim = SpecObjSizeDim.enSOS_height
    ''' <summary>Object size (full), mm.</summary>
    Public Property BLS_ObjSize As Single = 20
    ''' <summary>Sensor size type: a SpecImgSize value, 0 = custom.</summary>
    Public Property BLS_ImgSizeType As Short = SpecImgSize.enSIS_c_0_5
    ''' <summary>Custom sensor only: a line sensor.</summary>
    Public Property BLS_ImgLineSensor As Boolean = False
    ''' <summary>Custom sensor only: height (full), mm.</summary>
    Public Property BLS_ImgHeightCust As Single = 20
    ''' <summary>Custom sensor only: width (full), mm; the length of a line sensor.</summary>
    Public Property BLS_ImgWidthCust As Single = 20

    ''' <summary>
    ''' Takes the state from the current requirements, so the dialog opens on the current spec.
    ''' </summary>
    Public Sub BLS_ReqsGet()
        Dim nDim As Short

        BLS_WorkDist = ReqsGetSpecCongVal()
        BLS_ObjSizeDim = ReqsGetSpecObjSizeDim()
        BLS_ObjSize = Calcs.CnvHalfHeightToDispSize(ReqsGetSpecObjSizeVal())
        BLS_ImgSizeType = ReqsGetSpecImgSizeType()
        BLS_ImgLineSensor = ReqsGetSpecImgIsLineScan()
        nDim = SpecImgSizeFieldBasic.enSIFB_HalfHt
        BLS_ImgHeightCust = Calcs.CnvHalfHeightToDispSize(GetSpecImgSizeCustForDisplay(nDim))
        nDim = SpecImgSizeFieldBasic.enSIFB_HalfWdth
        BLS_ImgWidthCust = Calcs.CnvHalfHeightToDispSize(GetSpecImgSizeCustForDisplay(nDim))
    End Sub

    ''' <summary>
    ''' Copies the state into the requirements: a FWD spec and an object size spec, and the sensor,
    ''' which replaces any camera data in use.
    ''' </summary>
    Public Sub BLS_SetSpecsForStandardLenses()
        Dim sVal As Single
        Dim nVal As Short
        Dim bLine As Boolean

        nVal = SpecCong.enSC_FrontWD
        ReqsSetSpecCongType(nVal)
        sVal = BLS_WorkDist
        ReqsSetSpecCongVal(sVal)

        ReqsSetCD_ActivateCameraDataOptions(False)
        ' A standard sensor brings its own line flag (the dialog keeps BLS_ImgLineSensor in step,
        ' as the main window does); the custom sizes are copied only for a custom sensor.
        bLine = BLS_ImgLineSensor
        ReqsSetSpecImgSizeLineSensor(bLine)
        If BLS_ImgSizeType = SpecImgSize.enSIS_a_Cust Then
            sVal = Calcs.CnvDispSizeToHalfHeight(BLS_ImgHeightCust)
            ReqsSetSpecImgSizeCustHeight(sVal)
            sVal = Calcs.CnvDispSizeToHalfHeight(BLS_ImgWidthCust)
            ReqsSetSpecImgSizeCustWidth(sVal)
        End If

        nVal = SpecObjType.enSOT_size
        ReqsSetSpecObjType(nVal)
        ' The object size dimension is passed on only for area sensors.
        If Not ReqsGetSpecImgIsLineScan() Then
            nVal = BLS_ObjSizeDim
            ReqsSetSpecObjSizeDim(nVal)
        End If
        sVal = Calcs.CnvDispSizeToHalfHeight(BLS_ObjSize)
        ReqsSetSpecObjSizeVal(sVal)

        ' The size type comes last: its setter takes the sensor size for the dimension and sizes
        ' set above.
        nVal = BLS_ImgSizeType
        ReqsSetSpecImgSizeTypeVal(nVal)
    End Sub

End Module
