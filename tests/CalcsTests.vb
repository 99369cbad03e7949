Option Strict Off
Option Explicit On

''' <summary>
''' Calcs and CalcsDOF against hand-computed values. The specification used throughout: a custom
''' sensor of half height 2.4 mm, an object of half height 10 mm, FWD 500 mm, pixel 0.005 mm, so
''' m = -2.4/10 = -0.24.
''' </summary>
Public Class CalcsTests

    ''' <summary>
    ''' Relative tolerance of 0.05%. An expected 500 accepts 499.75 to 500.25, widened by the small
    ''' absolute term added in AssertNear.
    ''' </summary>
    Private Const TOL As Double = 0.0005

    Public Sub New()
        ' Fixes number formatting to the invariant culture so the strings DOFFormat returns, such
        ' as "1.25mm", do not depend on the machine's culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
    End Sub

    Private Shared Sub AssertNear(ByVal dExpected As Double, ByVal dActual As Double, Optional ByVal dTolRel As Double = TOL)
        ' Math.Abs keeps the lower bound below the upper for negative expectations such as -0.24.
        ' The 0.000001 term leaves a nonzero window when the expected value is 0.
        Assert.InRange(dActual, dExpected - Math.Abs(dExpected) * dTolRel - 0.000001, dExpected + Math.Abs(dExpected) * dTolRel + 0.000001)
    End Sub

    ''' <summary>
    ''' Sets the requirements (the calculations read the camera and pixel settings through them) and
    ''' returns the copy that is passed in.
    ''' </summary>
    Private Shared Function ReqsForTest(ByVal nCongType As Short, ByVal sCongVal As Single) As Requirements.Reqs
        ' Nothing gives a zero-filled structure, so every field not set below stays at its
        ' default.
        Dim tReqs As Requirements.Reqs = Nothing
        tReqs.nSpecCongType = nCongType
        tReqs.sSpecCongVal = sCongVal
        tReqs.nSpecObjType = 0
        tReqs.nSpecObjSizeDim = 0
        tReqs.sSpecObjSizeVal = 10
        ' The tests expect -0.24, not this value, so with these settings the sizes decide the
        ' magnification.
        tReqs.sSpecObjSize_Mag = -0.2
        tReqs.nSpecImgSizeType = 0
        tReqs.sImgDimHeightCust = 2.4
        tReqs.sImgDimWidthCust = 3.2
        tReqs.sImgDimDiaCust = 4.0
        tReqs.bSpecImgIsLineScan = False
        ' A circle of confusion of 0.005 feeds 2cNeff = 2 x 0.005 x 4.96 = 0.0496 and the
        ' hyperfocal distance in the actual-lens test.
        tReqs.sSpecCircOfConf = 0.005
        tReqs.nResOptDoFFn = 0
        tReqs.nResOptVary = 2
        ' The values are stored before they are returned, and the calculations read the camera and
        ' pixel settings from that store. Each test must therefore call this before calling Calcs.
        Requirements.ReqsSet(tReqs)
        Return tReqs
    End Function

    ''' <summary>
    ''' A standard lens: EFL 100, F/4, H-H' 5, front to H 10, no fitted (OM) data.
    ''' </summary>
    Private Shared Function StandardLens() As Lenses.LensData
        Dim tLens As Lenses.LensData = Nothing
        ' Initialize runs first so the fields set afterwards are not reset.
        tLens.Initialize()
        tLens.n_LensFamily = 0
        tLens.szName = "Test 4/100"
        tLens.szPartNos = "0000-000-000-00"
        tLens.s_FocalLen = 100
        tLens.sFNosInfin = 4
        tLens.s_HHd = 5
        tLens.s_HFront = 10
        ' The magnification range -0.1 to -0.5 brackets the -0.24 the tests ask for.
        tLens.sMagMin = -0.1
        tLens.sMagMax = -0.5
        Return tLens
    End Function

    ''' <summary>
    ''' Requirements spec type 0 with value 500 fixes the free working distance. The theoretical
    ''' result reads no lens data, so an empty lens is enough.
    ''' </summary>
    <Fact>
    Public Sub CalcResTheory_FWDSpec_ThinLens()
        Dim tReqs As Requirements.Reqs = ReqsForTest(0, 500)
        Dim tLens As Lenses.LensData = Nothing
        Dim tRes As Systems.Results

        tRes = Calcs.CalcResTheory(tReqs, tLens)

        Assert.True(tRes.bCalcValid)
        AssertNear(-0.24, tRes.sMag)
        AssertNear(500.0, tRes.sObjDistMV)
        AssertNear(500.0, tRes.sFreeWDist)
        ' v = |m| x u = 0.24 x 500 = 120, and the track is u + v = 620.
        AssertNear(120.0, tRes.sImgDist)
        AssertNear(620.0, tRes.sTrack)
        ' f = u x v / (u + v) = 500 x 120 / 620 = 96.7742. The next line expects the same focal
        ' length from the empty lens.
        AssertNear(96.7742, tRes.sFocalLenCalc)
        AssertNear(96.7742, LensOM.getOMLensEFLDef(tLens))
        AssertNear(2.4, tRes.sImgDia)
        AssertNear(10.0, tRes.sObjDia)
    End Sub

    <Fact>
    Public Sub CalcResTheory_TWDSpec_SplitsObjectAndImageDistance()
        ' Spec type 1 gives the total distance. 620 splits in the ratio 1 : 0.24, so u = 620 /
        ' 1.24 = 500 and v = 120.
        Dim tReqs As Requirements.Reqs = ReqsForTest(1, 620)
        Dim tLens As Lenses.LensData = Nothing
        Dim tRes As Systems.Results

        tRes = Calcs.CalcResTheory(tReqs, tLens)

        AssertNear(500.0, tRes.sObjDistMV)
        AssertNear(120.0, tRes.sImgDist)
        AssertNear(620.0, tRes.sTrack)
    End Sub

    <Fact>
    Public Sub CalcResActual_StandardLens_KeepsMagnification()
        Dim tReqs As Requirements.Reqs = ReqsForTest(0, 500)
        Dim tRes As Systems.Results

        tRes = Calcs.CalcResActual(tReqs, StandardLens())

        ' u = 100(1 + 1/0.24), v = 100(1 + 0.24), FWD = u - 10, track = u + 5 + v
        Assert.True(tRes.bCalcValid)
        AssertNear(-0.24, tRes.sMag)
        AssertNear(100.0, tRes.sFocalLenCalc)
        AssertNear(516.6667, tRes.sObjDistMV)
        AssertNear(124.0, tRes.sImgDist)
        AssertNear(506.6667, tRes.sFreeWDist)
        AssertNear(645.6667, tRes.sTrack)
        AssertNear(10.0, tRes.sObjDia)
        ' N(1 + M) = 4.96; 2cNeff = 0.0496; /M² = 0.8611; Airy 2.44 x 0.00055 x 4.96
        Assert.True(tRes.bDOF_Valid)
        AssertNear(4.96, tRes.sDOF_FnEff)
        AssertNear(0.0496, tRes.sDOF_DepthOfFocus)
        AssertNear(0.861111, tRes.sDOF_DepthOfField)
        AssertNear(0.861111, tRes.sDOF_DepthOfField_FNosUser)
        AssertNear(0.00665632, tRes.sAiryDiskDia)
        ' H = 100²/(4 x 0.005) + 100
        AssertNear(500100.0, tRes.sDOF_Hyp)
        ' The limits lie 0.4302 before and 0.4309 beyond the object distance 516.6667; together
        ' they make the 0.8611 depth of field.
        AssertNear(516.2365, tRes.sDOF_NearDis)
        AssertNear(517.0976, tRes.sDOF_FarDis)
    End Sub

    <Fact>
    Public Sub CalcResActual_NoEFL_IsNotValid()
        Dim tReqs As Requirements.Reqs = ReqsForTest(0, 500)
        Dim tLens As Lenses.LensData = StandardLens()
        ' A lens with zero focal length yields an invalid result.
        tLens.s_FocalLen = 0

        Assert.False(Calcs.CalcResActual(tReqs, tLens).bCalcValid)
    End Sub

    ''' <summary>
    ''' Builds a system whose image distance is tested against the sensor range sHdMin to sHdMax.
    ''' Class 0 means inside, 1 beyond the maximum, 2 short of the minimum.
    ''' </summary>
    Private Shared Function SystemWithRange(ByVal sImgDist As Single, ByVal sHdMin As Single, ByVal sHdMax As Single) As Systems.SystemData
        Dim tSys As Systems.SystemData = Nothing
        tSys.tLens = StandardLens()
        tSys.tRes.sMag = -0.24
        tSys.tRes.sImgDist = sImgDist
        tSys.sHdSensorMin = sHdMin
        tSys.sHdSensorMax = sHdMax
        Return tSys
    End Function

    <Fact>
    Public Sub ResClassGet_InsideAboveAndBelowRange()
        Dim tTheory As Systems.SystemData = Nothing
        Dim tSys As Systems.SystemData = Nothing

        tSys = SystemWithRange(124, 110, 130)
        ' 124 lies between 110 and 130.
        Assert.Equal(CShort(0), Calcs.ResClassGet_MV52imf(tSys, tTheory, 0, tSys.tLens.szPartNos))
        ' image beyond the longest sensor distance: more tubes would help
        tSys = SystemWithRange(124, 100, 120)
        Assert.Equal(CShort(1), Calcs.ResClassGet_MV52imf(tSys, tTheory, 0, tSys.tLens.szPartNos))
        ' image short of the shortest sensor distance
        tSys = SystemWithRange(124, 125, 140)
        Assert.Equal(CShort(2), Calcs.ResClassGet_MV52imf(tSys, tTheory, 0, tSys.tLens.szPartNos))
    End Sub

    <Fact>
    Public Sub ResClassGet_Afocal_TargetIsFFD()
        Dim tTheory As Systems.SystemData = Nothing
        Dim tSys As Systems.SystemData = Nothing

        ' An image distance of 0 does not matter here, because an afocal lens is judged by its
        ' FFD.
        tSys = SystemWithRange(0, 150.0001!, 160)
        tSys.tLens.bAFFocal = True
        tSys.tLens.tAfocal.sFFD = 150
        ' FFD 150 is 0.0001 short of the minimum yet counts as inside, so a difference that small
        ' is accepted.
        Assert.Equal(CShort(0), Calcs.ResClassGet_MV52imf(tSys, tTheory, 0, tSys.tLens.szPartNos))
        tSys.tLens.tAfocal.sFFD = 170
        Assert.Equal(CShort(1), Calcs.ResClassGet_MV52imf(tSys, tTheory, 0, tSys.tLens.szPartNos))
        tSys.tLens.tAfocal.sFFD = 140
        Assert.Equal(CShort(2), Calcs.ResClassGet_MV52imf(tSys, tTheory, 0, tSys.tLens.szPartNos))
    End Sub

    <Fact>
    Public Sub DOFCalcAfocal_MicroTotal_DiffractionPlusPixelTerm()
        ' 0.00055/0.1² + 0.005/(5 x 0.1) = 0.055 + 0.01; the magnification's sign does not matter
        AssertNear(0.065, CalcsDOF.DOFCalcAfocal_MicroTotal(0.1!, -5.0!, 0.005!))
        ' Zero NA gives 0 rather than an infinite result.
        AssertNear(0.0, CalcsDOF.DOFCalcAfocal_MicroTotal(0.0!, 5.0!, 0.005!))
    End Sub

    <Fact>
    Public Sub CalcFnEffAfocal_IsOneOverTwoNA()
        ' 1 / (2 x 0.05) = 10.
        AssertNear(10.0, CalcsDOF.CalcFnEffAfocal(0.05!))
        AssertNear(0.0, CalcsDOF.CalcFnEffAfocal(0.0!))
    End Sub

    <Fact>
    Public Sub CalcResActual_AfocalLens_UsesLensData()
        Dim tReqs As Requirements.Reqs = ReqsForTest(0, 65)
        Dim tLens As Lenses.LensData = Nothing
        Dim tRes As Systems.Results

        tLens.Initialize()
        tLens.n_LensFamily = 4
        tLens.bAFFocal = True
        tLens.sMagMin = -5
        tLens.sMagMax = -5
        tLens.sLenn = 100
        tLens.tAfocal.sFWD = 65
        tLens.tAfocal.sFFD = 150
        tLens.tAfocal.sEFL_obj = 40
        tLens.tAfocal.sNA_objxx = 0.1
        tLens.tAfocal.sNA_tube = 0.02

        tRes = Calcs.CalcResActual(tReqs, tLens)

        Assert.True(tRes.bCalcValid)
        AssertNear(-5.0, tRes.sMag)
        AssertNear(65.0, tRes.sFreeWDist)
        AssertNear(150.0, tRes.sImgDist)
        ' 65 FWD + 100 sLenn + 150 FFD = 315.
        AssertNear(315.0, tRes.sTrack)
        ' The 2.4 image half height divided by |-5| gives 0.48.
        AssertNear(0.48, tRes.sObjDia)
        ' This matches DOFCalcAfocal_MicroTotal(0.1, -5, 0.005) above.
        AssertNear(0.065, tRes.sDOF_DepthOfField)
        ' 25 equals both 1 / (2 x 0.02) and 5 / (2 x 0.1).
        AssertNear(25.0, tRes.sDOF_FnEff)
        ' The near and far limits sit 0.0325, half of 0.065, on each side of the 65 working
        ' distance.
        AssertNear(64.9675, tRes.sDOF_NearDis)
        AssertNear(65.0325, tRes.sDOF_FarDis)
    End Sub

    <Fact>
    Public Sub DOFFormat_PicksUnitBySize()
        Assert.Equal("250mm", CalcsDOF.DOFFormat(250.0!, True))
        Assert.Equal("1.25mm", CalcsDOF.DOFFormat(1.25!, True))
        ' Below 1 mm the value switches to micrometres: 0.05 mm x 1000 = 50um.
        Assert.Equal("50um", CalcsDOF.DOFFormat(0.05!, True))
        Assert.Equal("4.2um", CalcsDOF.DOFFormat(0.0042!, True))
        ' With False the number comes back without a unit.
        Assert.Equal("0.05", CalcsDOF.DOFFormat(0.05!, False))
        Assert.Equal("Infinity", CalcsDOF.DOFFormat(Single.PositiveInfinity, True))
        ' Zero shows as a dash, not "0mm".
        Assert.Equal("-", CalcsDOF.DOFFormat(0.0!, True))
    End Sub

End Class
