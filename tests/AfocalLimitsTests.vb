''' <summary>
''' Afocal limits and the afocal plot (PlotMagFWDAfocal): limits in mm and in % admit and reject
''' the right lenses, the maximum count caps the systems, and a hit test on a plotted system
''' returns it. The last two read the shipped lens data (CCD5*.txt beside the test assembly) and
''' draw on a PictureBox, so they need the data files and a display (Xvfb under Mono).
''' </summary>
<Collection("LensData")>
Public Class AfocalLimitsTests
    Implements IDisposable

    ' Indexes into PlotMagFWDAfocal's value lists: mm {2, 5, 10, 20, 30, 50, 100},
    ' % {5, 10, 20, 30, 50}, counts {All, 1, 2, 3, 5, 10, 20, 50}.
    Private Const IDX_MM_10 As Integer = 2
    Private Const IDX_MM_30 As Integer = 4
    Private Const IDX_PC_10 As Integer = 1
    Private Const IDX_PC_20 As Integer = 2
    Private Const IDX_PC_50 As Integer = 4
    Private Const IDX_NOS_ALL As Integer = 0
    Private Const IDX_NOS_1 As Integer = 1
    Private Const IDX_NOS_2 As Integer = 2

    Private ReadOnly mtLimsBefore As PlotMagFWDAfocal.AfocalConstraints

    Public Sub New()
        mtLimsBefore = PlotMagFWDAfocal.LimValues()
    End Sub

    ''' <summary>
    ''' The applied limits are module state read by the search, so each test puts them back.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Apply(mtLimsBefore)
    End Sub

    Private Shared Sub Apply(ByVal t As PlotMagFWDAfocal.AfocalConstraints)
        PlotMagFWDAfocal.LimValuesTempStore(t)
        PlotMagFWDAfocal.LimValuesTempApply()
    End Sub

    <Fact>
    Public Sub LimitsStoredWaitForApply()
        Dim t As PlotMagFWDAfocal.AfocalConstraints = PlotMagFWDAfocal.LimValues()
        t.nAfocalMaxNos = IDX_NOS_2
        t.nLimFWDType = PlotMagFWDAfocal.AfocalLimFWDType.ALFWD_MM
        Dim nBefore As Integer = PlotMagFWDAfocal.LimValues().nAfocalMaxNos

        PlotMagFWDAfocal.LimValuesTempStore(t)
        Assert.Equal(nBefore, PlotMagFWDAfocal.LimValues().nAfocalMaxNos)

        PlotMagFWDAfocal.LimValuesTempApply()
        Assert.Equal(IDX_NOS_2, PlotMagFWDAfocal.LimValues().nAfocalMaxNos)
        Assert.Equal(PlotMagFWDAfocal.AfocalLimFWDType.ALFWD_MM, PlotMagFWDAfocal.SystemsAfocalFWDType())
    End Sub

    <Fact>
    Public Sub LimitInMmAdmitsAndRejectsLenses()
        Dim t As PlotMagFWDAfocal.AfocalConstraints = PlotMagFWDAfocal.LimValues()
        t.nLimFWDType = PlotMagFWDAfocal.AfocalLimFWDType.ALFWD_MM
        t.nLimFWDMinMM = IDX_MM_10
        t.nLimFWDMaxMM = IDX_MM_30
        Apply(t)

        ' Theory FWD 100 mm: lenses from 90 to 130 mm pass.
        Dim nType As PlotMagFWDAfocal.AfocalLimFWDType = PlotMagFWDAfocal.SystemsAfocalFWDType()
        Assert.True(PlotMagFWDAfocal.IsSuitableLensFWDAfocal(100, 90, 0, 0, nType))
        Assert.True(PlotMagFWDAfocal.IsSuitableLensFWDAfocal(100, 130, 0, 0, nType))
        Assert.False(PlotMagFWDAfocal.IsSuitableLensFWDAfocal(100, 89, 0, 0, nType))
        Assert.False(PlotMagFWDAfocal.IsSuitableLensFWDAfocal(100, 131, 0, 0, nType))

        ' The same through the search's own test (afocal branch).
        Assert.True(ValteLixConsts.IsSuitableLensEfl_FWD(True, 0, 0, 0, 0, 100, 120, 0, 0))
        Assert.False(ValteLixConsts.IsSuitableLensEfl_FWD(True, 0, 0, 0, 0, 100, 80, 0, 0))
    End Sub

    <Fact>
    Public Sub LimitInPercentAdmitsAndRejectsLenses()
        Dim t As PlotMagFWDAfocal.AfocalConstraints = PlotMagFWDAfocal.LimValues()
        t.nLimFWDType = PlotMagFWDAfocal.AfocalLimFWDType.ALFWD_PC
        t.nLimFWDMinPC = IDX_PC_10
        t.nLimFWDMaxPC = IDX_PC_20
        t.nLimMAG = IDX_PC_10
        Apply(t)

        ' Theory FWD 50 mm: 10 % below to 20 % above, 45 to 60 mm.
        Dim nType As PlotMagFWDAfocal.AfocalLimFWDType = PlotMagFWDAfocal.SystemsAfocalFWDType()
        Assert.True(PlotMagFWDAfocal.IsSuitableLensFWDAfocal(50, 45.5, 0, 0, nType))
        Assert.True(PlotMagFWDAfocal.IsSuitableLensFWDAfocal(50, 59.5, 0, 0, nType))
        Assert.False(PlotMagFWDAfocal.IsSuitableLensFWDAfocal(50, 44.5, 0, 0, nType))
        Assert.False(PlotMagFWDAfocal.IsSuitableLensFWDAfocal(50, 60.5, 0, 0, nType))

        ' Mag within 10 % of the theory mag, compared as magnitudes: -5x admits -4.6x to -5.4x.
        Assert.True(PlotMagFWDAfocal.IsLensInGoodMagRangeAfocal(-5, -4.6))
        Assert.True(PlotMagFWDAfocal.IsLensInGoodMagRangeAfocal(-5, -5.4))
        Assert.False(PlotMagFWDAfocal.IsLensInGoodMagRangeAfocal(-5, -4.4))
        Assert.False(PlotMagFWDAfocal.IsLensInGoodMagRangeAfocal(-5, -5.6))
        Dim sMagMin As Single, sMagMax As Single
        PlotMagFWDAfocal.MagMaxMinModifiedAfocal(-5, sMagMin, sMagMax)
        Assert.Equal(4.5, Math.Abs(sMagMin), 3)
        Assert.Equal(5.5, Math.Abs(sMagMax), 3)
    End Sub

    <Fact>
    Public Sub DataFileTypeUsesTheLensRange()
        Dim nType As PlotMagFWDAfocal.AfocalLimFWDType = PlotMagFWDAfocal.AfocalLimFWDType.ALFWD_DEFAULT
        ' The theory FWD must lie in the lens's own range; the lens FWD does not matter.
        Assert.True(PlotMagFWDAfocal.IsSuitableLensFWDAfocal(100, 20, 80, 150, nType))
        Assert.False(PlotMagFWDAfocal.IsSuitableLensFWDAfocal(100, 100, 120, 150, nType))
    End Sub

    <Fact>
    Public Sub MaxCountCapsTheSystemsListed()
        Dim t As PlotMagFWDAfocal.AfocalConstraints = PlotMagFWDAfocal.LimValues()
        Dim lst As New ListBox
        Dim tLens As Lenses.LensData
        Dim tTarg As Lenses.LensData = Nothing
        Dim nAll As Integer = 0
        Dim nCount As Integer
        Dim szBest As String

        t.nLimFWDType = PlotMagFWDAfocal.AfocalLimFWDType.ALFWD_PC
        t.nLimFWDMinPC = IDX_PC_50
        t.nLimFWDMaxPC = IDX_PC_50
        t.nLimMAG = IDX_PC_50
        t.bAfocalMaxNosMivanexOnly = False
        t.nAfocalMaxNos = IDX_NOS_ALL
        ' Target: the afocal system with the most systems within these limits.
        For Each nLens As Short In AfocalLensNos(-1)
            tLens = Lenses.LensGet(nLens)
            nCount = CountListed(lst, tLens.sMagMin, tLens.tAfocal.sFWD, t)
            If nCount > nAll Then
                nAll = nCount
                tTarg = tLens
            End If
        Next
        Assert.True(nAll >= 3, "the shipped data should give at least 3 afocal systems near one target")
        CountListed(lst, tTarg.sMagMin, tTarg.tAfocal.sFWD, t)
        szBest = CStr(lst.Items(0))

        t.nAfocalMaxNos = IDX_NOS_1
        Assert.Equal(1, CountListed(lst, tTarg.sMagMin, tTarg.tAfocal.sFWD, t))
        ' The cap keeps the best system.
        Assert.Equal(szBest, CStr(lst.Items(0)))
        t.nAfocalMaxNos = IDX_NOS_2
        Assert.Equal(2, CountListed(lst, tTarg.sMagMin, tTarg.tAfocal.sFWD, t))
    End Sub

    <Fact>
    Public Sub HitTestOnPlottedSystemReturnsIt()
        Dim tLens As Lenses.LensData = Lenses.LensGet(AfocalLensNos(ValteLixConsts.CyneTiaLensType.enLT_Mivanex)(0))
        Dim pic As New PictureBox
        Dim bmp As Bitmap = Nothing
        Dim nX As Integer, nY As Integer, n As Integer
        Dim sMagCl As Single, sFWDCl As Single, nHits As Integer
        Dim szName As String = ""
        Dim nRowCT As Integer, nColLL As Integer
        Dim nTypeCT As SystemMivanex.MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nTypeLL As SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Dim szLensLower As String = "", szCamTube As String = ""
        Dim bFound As Boolean = False

        pic.Size = New Size(453, 257)
        PlotMagFWDAfocal.PlotAfocalMagFWD(pic, bmp, tLens.sMagMin, tLens.tAfocal.sFWD, PlotMagFWDAfocal.LimValues())
        Assert.NotNull(pic.Image)

        ' Outside the plot area nothing is hit.
        PlotMagFWDAfocal.PlotHitCheckSystems(0, pic.Height - 1, ValteLixConsts.CyneTiaLensType.enLT_Mivanex, sMagCl, sFWDCl, nHits)
        Assert.Equal(0, nHits)

        SystemMivanex.LensComboPartNosSplit(tLens.szPartNos.Trim(), szLensLower, szCamTube)
        ' Click every pixel until one hits this system.
        For nY = 0 To pic.Height - 1
            For nX = 0 To pic.Width - 1
                PlotMagFWDAfocal.PlotHitCheckSystems(nX, nY, ValteLixConsts.CyneTiaLensType.enLT_Mivanex, sMagCl, sFWDCl, nHits)
                For n = 0 To nHits - 1
                    PlotMagFWDAfocal.PlotHitCheckResItemParts(n, szName, nRowCT, nTypeCT, nColLL, nTypeLL)
                    If szName = tLens.szName _
                            And SystemMivanex.MivanexCompCamTube(nTypeCT, nRowCT).szPartNos = szCamTube _
                            And SystemMivanex.MivanexCompLensLower(nTypeLL, nColLL).szPartNos = szLensLower Then
                        bFound = True
                        Assert.StartsWith(tLens.szName, PlotMagFWDAfocal.PlotHitCheckResItemNameFWD(n))
                        Exit For
                    End If
                Next
                If bFound Then Exit For
            Next
            If bFound Then Exit For
        Next
        Assert.True(bFound, "no click on the plot hit " & tLens.szName)
        ' The clicked mag and FWD lie near the system's.
        Assert.True(Math.Abs(Math.Log10(sMagCl / Math.Abs(tLens.sMagMin))) < 0.15)
        Assert.True(Math.Abs(sFWDCl - tLens.tAfocal.sFWD) < 0.15 * tLens.tAfocal.sFWD + 10)
    End Sub

    Private Shared Function CountListed(ByVal lst As ListBox, ByVal sMagTarg As Single, ByVal sFWDTarg As Single, _
                                        ByVal t As PlotMagFWDAfocal.AfocalConstraints) As Integer
        PlotMagFWDAfocal.CalcSysInLimits(sMagTarg, sFWDTarg, t)
        PlotMagFWDAfocal.AfocalSolutionsDisplay(lst, t)
        Return lst.Items.Count
    End Function

    ''' <summary>
    ''' Lens numbers of the afocal lenses of one family (-1: all afocal) in the shipped data, read
    ''' once; the plot's afocal list is then built again from it.
    ''' </summary>
    Private Shared Function AfocalLensNos(ByVal nFamily As Integer) As List(Of Short)
        Dim anLens As New List(Of Short)
        Dim nLens As Short
        Dim tLens As Lenses.LensData
        If Lenses.LensNos() = 0 Then
            Lenses.LensDataRead()
        End If
        PlotMagFWDAfocal.PlotAfocalSWIRSwap()
        For nLens = 1 To Lenses.LensNos()
            tLens = Lenses.LensGet(nLens)
            If tLens.bAFFocal And (nFamily < 0 Or tLens.n_LensFamily = nFamily) Then
                anLens.Add(nLens)
            End If
        Next
        Assert.True(anLens.Count > 0, "no afocal lenses read: CCD53afocal.txt and CCD53AfocalMivanex.txt must lie beside the test assembly")
        Return anLens
    End Function

End Class
