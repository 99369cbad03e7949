''' <summary>
''' Start-up (AMain) and the data files shipped in src/Data, which the build copies beside the
''' program and, through the project reference, beside the test assembly, where the loaders look
''' for them. The loaders keep what they read in modules and report every record as a duplicate on
''' a second read, so each is read once per test process (as the other "LensData" tests do).
''' </summary>
<Collection("LensData")>
Public Class StartupAndDataTests
    Implements IDisposable

    Private Const TOL As Integer = 4

    Public Sub New()
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
        ' the start-up state before the loaders (AMain.Old_Main)
        Requirements.SetupImgFormats()
        ValteLixConsts.SetupCofCPresetValues()
        ValteLixConsts.SetupDoFFn()
        ValteLixConsts.SetupMagScaleValues()
        Requirements.ReqsDefault()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Requirements.ReqsDefault()
    End Sub

    ''' <summary>
    ''' The folder the loaders read (the program's folder), without its closing "\".
    ''' </summary>
    Private Shared Function DataFolder() As String
        Dim szFolder As String = Models3DMultiple.MyAppPath().TrimEnd("\"c)
        Assert.True(File.Exists(Path.Combine(szFolder, "CCD5.txt")), "the data files of src/Data must lie in " & szFolder)
        Return szFolder
    End Function

    ''' <summary>
    ''' Reads the shipped files that are not read yet, in AMain.Old_Main's order: lenses, parts,
    ''' cameras, prices (prices.txt stores the lens prices with the lenses).
    ''' </summary>
    Private Shared Sub DataLoad()
        Dim szFolder As String = DataFolder()
        If Lenses.LensNos() = 0 Then
            Lenses.LensDataRead()
        End If
        If Not PartsList.HasPartsList() Then
            PartsList.PartsListDataRead()
            PartsList.PartsListDataReadMivanex()
        End If
        If CameraData.TotalCameras() = 0 Then
            CameraRead(szFolder)
        End If
        If Not RelCost.HasCosts() Then
            RelCost.CostDataRead()
            RelCost.CostDataReadSYSALIOCam_MV54()
        End If
        If Not RelCostMivanex.HasCostsMivanex() Then
            RelCostMivanex.CostDataReadMivanex()
        End If
    End Sub

    ''' <summary>
    ''' CameraDataRead takes the Camera*.csv files of the camera folder but opens them by name, so
    ''' that folder is made the current one while it reads.
    ''' </summary>
    Private Shared Sub CameraRead(ByVal szFolder As String)
        Dim szCurrent As String = Environment.CurrentDirectory
        CameraData.CameraFilePathCSVsSet(szFolder)
        Environment.CurrentDirectory = szFolder
        Try
            CameraData.CameraDataRead()
        Finally
            Environment.CurrentDirectory = szCurrent
        End Try
    End Sub

    <Fact>
    Public Sub LensLoaderReadsTheShippedLensFiles()
        Dim tLens As Lenses.LensData
        DataLoad()

        ' CCD5.txt 5, CCD53afocal.txt 3, CCD53AfocalMivanex.txt 15
        Assert.Equal(CShort(23), Lenses.LensNos())

        tLens = Lenses.LensGetByCode("0703-068-000-20")
        Assert.Equal(CShort(ValteLixConsts.CyneTiaLensType.enLT_CCDLargeFormat), tLens.n_LensFamily)
        Assert.Equal("Rogonar-S 100", tLens.szName)
        Assert.Equal(100.0, CDbl(tLens.s_FocalLen), TOL)
        Assert.Equal(-0.5, CDbl(tLens.sMagMax), TOL)
        Assert.False(tLens.bAFFocal)

        ' CCD5sp.txt: a linear H-H' fit, 2.0 + 0.5 m
        tLens = Lenses.LensGetByCode("0703-066-000-20")
        Assert.True(LensOM.hasOMLensCustomANY(tLens.tSpecial))
        Assert.Equal(1.88, CDbl(LensOM.getOMLensHHd(tLens, -0.24!)), TOL)

        ' CCD53afocal.txt: the half DOF is doubled on reading, the mag is -EFL tube / EFL objective
        tLens = Lenses.LensGetByCode("G192-012-000/G192-031-000")
        Assert.True(tLens.bAFFocal)
        Assert.Equal(-5.0, CDbl(tLens.sMagMin), TOL)
        Assert.Equal(0.0138, CDbl(tLens.tAfocal.sDOF_magX), TOL)

        ' CCD53AfocalMivanex.txt: a record without SWIR data (43 fields) ...
        tLens = Lenses.LensGetByCode("35-00-11-000/35-08-02-000")
        Assert.Equal(CShort(ValteLixConsts.CyneTiaLensType.enLT_Mivanex), tLens.n_LensFamily)
        Assert.Equal(-0.24, CDbl(tLens.sMagMin), TOL)
        Assert.Equal(1.68, CDbl(tLens.tAfocalMivanex.sMagHi(1)), TOL)
        Assert.Equal(14.4, CDbl(tLens.tAfocalMivanex.sImgSzMax_CamTube), TOL)
        ' ... and one with it (48 fields)
        tLens = Lenses.LensGetByCode("35-00-10-000/35-08-04-000")
        Assert.True(tLens.tAfocalMivanex.bSWIRAlt)
        Assert.Equal(16.4, CDbl(tLens.tAfocalMivanex.sRes(1)), TOL)
        Assert.Equal("32", tLens.tAfocalMivanex.szObjSzCoaxZ(1).Trim())
    End Sub

    <Fact>
    Public Sub PartsLoadersReadTheShippedPartsLists()
        DataLoad()

        ' partslist5.txt 92 and partslistMivanex53.txt 88 parts; PartsListNos is the highest index
        Assert.Equal(179, PartsList.PartsListNos())
        Assert.True(PartsList.PartListContains("2408-009-000-42"))
        Assert.True(PartsList.PartListContains("4401-535-844-00"))
        Assert.Equal(66.0, CDbl(PartsList.PartListGetName("35-08-02-000").sMivanexLen), TOL)
    End Sub

    <Fact>
    Public Sub CameraLoaderReadsTheShippedCameraList()
        Dim oCamera As Camera
        DataLoad()

        oCamera = CameraData.GetCamera(CameraData.CameraForPartNos("SY-2300-M42", "2"))
        Assert.Equal("Evvovia", oCamera.Maker)
        Assert.Equal("SYSALIO 2.3 GigE", oCamera.CameraName)
        Assert.Equal(CShort(ValteLixConsts.CyneTiaCameraAdapt.enCA_M42), oCamera.CameraAdaptor)
        Assert.False(oCamera.IsLineScan)
        Assert.Equal(12.0, CDbl(oCamera.CameraBodyDepth), TOL)
        ' full sizes and um in the file, half sizes and mm in the camera
        Assert.Equal(3.515, CDbl(oCamera.SensorHalfHeight), TOL)
        Assert.Equal(5.625, CDbl(oCamera.SensorHalfWidth), TOL)
        Assert.Equal(0.00586, CDbl(oCamera.PixelWidth), 6)
        Assert.Equal("SY-2300-M42_step", oCamera.ThreeDModel)
        Assert.True(oCamera.HasDataSheet)
        Assert.Equal("SY-2300-M422", oCamera.CameraKey)
        Assert.True(CameraData.CameraForPartNos("SY-1300-C", "0") > 0)
        Assert.True(CameraData.CameraMakerIsUnique())
    End Sub

    <Fact>
    Public Sub PriceLoadersReadTheShippedPriceFiles()
        DataLoad()

        Assert.True(RelCost.HasCosts())
        Assert.Equal("$", RelCost.GetCurrSymb())
        Assert.Equal(1150.0, CDbl(RelCost.GetCost("2408-009-000-42")), TOL)
        ' lens prices are kept with the lenses
        Assert.Equal(380.0, CDbl(Lenses.LensGetByCode("0703-068-000-20").sCost), TOL)
        ' pricesSYSALIO.txt
        Assert.Equal(1490.0, CDbl(RelCost.GetCost("SY-2300-M42")), TOL)
        ' pricesMivanex.txt
        Assert.True(RelCostMivanex.HasCostsMivanex())
        Assert.Equal("$", RelCostMivanex.GetCurrSymbMivanex())
        Assert.Equal(950.0, CDbl(RelCostMivanex.GetCostMivanex("35-08-02-000")), TOL)
    End Sub

    ''' <summary>
    ''' Camera.ReadData through CameraDataRead, on a camera file holding a good and a short record:
    ''' the good one is listed, the short one skipped.
    ''' </summary>
    <Fact>
    Public Sub CameraReadDataTakesAGoodRecordAndSkipsAShortOne()
        Dim szFolder As String = Path.Combine(Path.GetTempPath(), "ValteLixTests_" & Guid.NewGuid().ToString("N"))
        Dim nBefore As Long
        Dim oCamera As Camera
        DataLoad()

        Directory.CreateDirectory(szFolder)
        File.WriteAllText(Path.Combine(szFolder, "CameraTest.csv"), _
            "Test cameras" & vbLf & _
            "Maker,Camera name,Part number,Camera adapter,Line scan,Camera body depth,Sensor height,Sensor width,Pixel width,3D model,Datasheet" & vbLf & _
            "Evvovia,""SYSALIO 16k Line"",SY-T16K-C,0,1,17.53,0.005,81.92,5.0,,""SYSALIO 16k.pdf""" & vbLf & _
            "Evvovia,SYSALIO short,SY-T00-C,0" & vbLf)
        nBefore = CameraData.TotalCameras()
        Try
            CameraRead(szFolder)
        Finally
            CameraFolderRestore()
            Directory.Delete(szFolder, True)
        End Try

        Assert.Equal(nBefore + 1, CameraData.TotalCameras())
        Assert.Equal(0, CameraData.CameraForPartNos("SY-T00-C", "0"))
        oCamera = CameraData.GetCamera(CameraData.CameraForPartNos("SY-T16K-C", "0"))
        Assert.Equal("SYSALIO 16k Line", oCamera.CameraName)
        Assert.True(oCamera.IsLineScan)
        Assert.Equal(40.96, CDbl(oCamera.SensorHalfWidth), TOL)
        Assert.Equal(40.96, CDbl(oCamera.ImageDimHalf(ValteLixConsts.SpecObjSizeDim.enSOS_width)), TOL)
        Assert.Equal("", oCamera.ThreeDModel)
        Assert.Equal("SYSALIO 16k.pdf", oCamera.DataSheet)
    End Sub

    Private Shared Sub CameraFolderRestore()
        CameraData.CameraFilePathCSVsSet(DataFolder())
    End Sub

    <Fact>
    Public Sub ChoosingACameraSetsTheSensor()
        DataLoad()

        ' as Do07ViewCameras_MV54 applies the camera chosen in frmCamera
        Requirements.ReqsSetCD_ActivateCameraDataOptions(True)
        Requirements.SetCameraDataFromList(CameraData.CameraForPartNos("SY-5000-C", "0"))
        Assert.Equal(3.535, CDbl(Requirements.ReqsGetSpecSizeImgVal()), TOL)
        Assert.Equal(0.00345, CDbl(Requirements.ReqsGetSpecCircOfConf()), 6)
    End Sub

    <Fact>
    Public Sub ProjectFileNamedOnTheCommandLineIsOpened()
        Dim szFolder As String = Path.Combine(Path.GetTempPath(), "ValteLixTests_" & Guid.NewGuid().ToString("N"))
        Dim szFile As String = Path.Combine(szFolder, "Bench.SPEC")
        Dim szTitle As String

        Directory.CreateDirectory(szFolder)
        ' the records FileSaveData writes, requirements only
        File.WriteAllText(szFile, """reqSpecCongVal"",""350""" & vbCrLf & """ReqsDataEnd"",""-1""" & vbCrLf)
        Try
            Assert.Equal("", AMain.ProjectFileOpen(New String() {"--no-file"}))
            szTitle = AMain.ProjectFileOpen(New String() {"--no-file", szFile})
        Finally
            Directory.Delete(szFolder, True)
        End Try

        Assert.Equal("Bench.SPEC", szTitle)
        Assert.Equal(350.0, CDbl(Requirements.ReqsGetSpecCongVal()), TOL)
    End Sub

    ''' <summary>
    ''' The shipped data gives standard and Mivanex systems for the default specification (1/2"
    ''' sensor, 20 mm object at 500 mm, m = -0.24): the three standard lenses of 90 to 105 mm with
    ''' both focus types, and the Mivanex 0.4x lower lens with the 0.5x and 0.6x camera tubes.
    ''' </summary>
    <Fact>
    Public Sub SearchFindsStandardAndMivanexSystemsForTheDefaultSpecification()
        Dim lItem As Integer
        Dim lSystem As Integer
        Dim colStandard As New List(Of String)
        Dim colMivanex As New List(Of String)
        DataLoad()

        Systems.SystemsFindBest()
        For lItem = 1 To CInt(Systems.TotalSystemsGood())
            lSystem = Systems.FindSystemForItem(lItem)
            Select Case Systems.GetSysDataLensFamily(lSystem)
                Case ValteLixConsts.CyneTiaLensType.enLT_CCDLargeFormat
                    If Not colStandard.Contains(Systems.GetSysDataLensPartNos(lSystem)) Then colStandard.Add(Systems.GetSysDataLensPartNos(lSystem))
                Case ValteLixConsts.CyneTiaLensType.enLT_Mivanex
                    colMivanex.Add(Systems.GetSysDataLensPartNos(lSystem).Trim())
            End Select
        Next

        Assert.Equal(3, colStandard.Count)
        Assert.Contains("0703-068-000-20", colStandard)
        Assert.Equal(2, colMivanex.Count)
        Assert.Contains("35-00-11-000/35-08-02-000", colMivanex)
    End Sub

End Class
