''' <summary>
''' The Setup button's dialogs: frmStandardSetup (one standard lens) and frmBasicSetup (set-up
''' from basics). OK followed by what the main window then does (SLS_ / BLS_SetSpecsForStandardLenses)
''' puts the choices in the requirements; Cancel on the standard lens dialog leaves them as they
''' were. The dialogs are shown, so a display is needed (Xvfb under Mono); the standard lens tests
''' read the shipped lens data (CCD5*.txt beside the test assembly).
''' </summary>
<Collection("LensData")>
Public Class StandardSetupTests
    Implements IDisposable

    Private Const TOL_MAG As Double = 0.001

    Public Sub New()
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
        ' the start-up state the dialogs work on (AMain.Old_Main)
        Requirements.SetupImgFormats()
        ValteLixConsts.SetupCofCPresetValues()
        Requirements.ReqsDefault()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Requirements.ReqsDefault()
    End Sub

    Private Shared Sub LensDataLoad()
        If Lenses.LensNos() = 0 Then
            Lenses.LensDataRead()
        End If
        Assert.True(Lenses.LensNos() > 0, "no lenses read: CCD5.txt must lie beside the test assembly")
        SystemStandardSetup.SLS_SearchParamsInit()
    End Sub

    ''' <summary>
    ''' The current lens's part number, as SLS_SyncLensInfo shows it: "name  [part number]".
    ''' </summary>
    Private Shared Function PartNosShown(ByVal frm As frmStandardSetup) As String
        Dim szText As String = frm.lblLensCurr.Text
        Dim nStart As Integer = szText.IndexOf("[") + 1
        Return szText.Substring(nStart, szText.IndexOf("]") - nStart)
    End Function

    ''' <summary>
    ''' Picks lens nItem of the list and types a magnification in the middle of its range (so keeping
    ''' it in range leaves it alone), in the standard orientation; returns the lens and the mag.
    ''' </summary>
    Private Shared Sub ChooseLensAndMag(ByVal frm As frmStandardSetup, ByVal nItem As Integer, _
                                        ByRef tLens As Lenses.LensData, ByRef sMag As Single)
        frm.chkRetro.Checked = False
        frm.chkKeepMagInRange.Checked = True
        frm.lstLenses.SelectedIndex = nItem
        tLens = Lenses.LensGetByCode(PartNosShown(frm))
        sMag = CSng(Math.Round((tLens.sMagMin + tLens.sMagMax) / 2, 3))
        frm.txtMag.Text = sMag.ToString(System.Globalization.CultureInfo.InvariantCulture) & "x"
    End Sub

    <Fact>
    Public Sub StandardSetupOKPutsTheLensAndMagInTheRequirements()
        Dim frm As New frmStandardSetup
        Dim tLens As Lenses.LensData = Nothing
        Dim sMag As Single
        Dim sMagSet As Single
        Dim nAdapter As ValteLixConsts.CyneTiaCameraAdapt
        Dim szMsg As String = ""
        Dim szTitle As String = ""

        LensDataLoad()
        AddHandler frm.Shown, Sub(sender As Object, e As EventArgs)
                                  ChooseLensAndMag(frm, frm.lstLenses.Items.Count - 1, tLens, sMag)
                                  frm.comOK.PerformClick()
                              End Sub
        Assert.True(frm.Display())

        ' what the main window does on OK (frmMain.Standard_SetupSingleLens)
        Assert.True(SystemStandardSetup.SLS_CheckChangeSensorDims(0, 0, szMsg, szTitle))
        SystemStandardSetup.SLS_SetSpecsForStandardLenses()

        ' the magnification chosen, as the object spec
        Assert.Equal(CShort(ValteLixConsts.SpecObjType.enSOT_mag), Requirements.ReqsGetSpecObjType())
        sMagSet = Requirements.ReqsGetSpecObjSize_Mag()
        Assert.InRange(sMagSet, sMag - TOL_MAG, sMag + TOL_MAG)
        ' the lens chosen: its object distance at that magnification, EFL * (1 - 1/m), as the
        ' working distance spec
        Assert.Equal(CShort(ValteLixConsts.SpecCong.enSC_FrontWD), Requirements.ReqsGetSpecCongType())
        Dim sObjDist As Single = LensOM.getOMLensEFL(tLens, sMagSet) * (1 - 1 / sMagSet)
        Assert.InRange(Requirements.ReqsGetSpecCongVal(), sObjDist - Math.Abs(sObjDist) * 0.0001 - 0.001, sObjDist + Math.Abs(sObjDist) * 0.0001 + 0.001)
        ' and a camera adapter that fits it
        nAdapter = Requirements.ReqsGetLINOCameraAdapter()
        Assert.True(ValteLixConsts.IsLensOKForCameraAdapter(nAdapter, tLens))
    End Sub

    <Fact>
    Public Sub StandardSetupCancelLeavesTheRequirements()
        Dim frm As New frmStandardSetup
        Dim tLens As Lenses.LensData = Nothing
        Dim sMag As Single
        Dim tBefore As Requirements.Reqs = Requirements.ReqsGet()
        Dim tAfter As Requirements.Reqs

        LensDataLoad()
        AddHandler frm.Shown, Sub(sender As Object, e As EventArgs)
                                  ChooseLensAndMag(frm, 0, tLens, sMag)
                                  frm.comCancel.PerformClick()
                              End Sub
        Assert.False(frm.Display())

        tAfter = Requirements.ReqsGet()
        Assert.Equal(tBefore.nSpecCongType, tAfter.nSpecCongType)
        Assert.Equal(tBefore.sSpecCongVal, tAfter.sSpecCongVal)
        Assert.Equal(tBefore.nSpecObjType, tAfter.nSpecObjType)
        Assert.Equal(tBefore.sSpecObjSize_Mag, tAfter.sSpecObjSize_Mag)
        Assert.Equal(tBefore.nSpecObjSizeDim, tAfter.nSpecObjSizeDim)
        Assert.Equal(tBefore.nLINOCameraAdapter, tAfter.nLINOCameraAdapter)
        Assert.Equal(tBefore.nSpecImgSizeType, tAfter.nSpecImgSizeType)
    End Sub

    <Fact>
    Public Sub BasicSetupOKPutsTheObjectAndSensorInTheRequirements()
        Dim frm As New frmBasicSetup

        AddHandler frm.Shown, Sub(sender As Object, e As EventArgs)
                                  frm.cmbSpecImgSize.SelectedIndex = ValteLixConsts.SensorItemToDisplayOrder(ValteLixConsts.SpecImgSize.enSIS_f_1_0)
                                  frm.cmbObjSizeDim.SelectedIndex = ValteLixConsts.SpecObjSizeDim.enSOS_width
                                  frm.txtWorkDist.Text = "321.5"
                                  frm.txtObjSize.Text = "12.5"
                                  frm.comOK.PerformClick()
                              End Sub
        Assert.True(frm.Display())

        ' what the main window does on OK (frmMain.Standard_SetupBasic)
        SystemStandardBasic.BLS_SetSpecsForStandardLenses()

        Assert.Equal(CShort(ValteLixConsts.SpecCong.enSC_FrontWD), Requirements.ReqsGetSpecCongType())
        Assert.Equal(321.5!, Requirements.ReqsGetSpecCongVal())
        Assert.Equal(CShort(ValteLixConsts.SpecObjType.enSOT_size), Requirements.ReqsGetSpecObjType())
        Assert.Equal(CShort(ValteLixConsts.SpecObjSizeDim.enSOS_width), Requirements.ReqsGetSpecObjSizeDim())
        ' kept as a half size
        Assert.Equal(6.25!, Requirements.ReqsGetSpecObjSizeVal())
        Assert.Equal(CShort(ValteLixConsts.SpecImgSize.enSIS_f_1_0), Requirements.ReqsGetSpecImgSizeType())
        Assert.False(Requirements.ReqsGetSpecImgIsLineScan())
    End Sub

    ''' <summary>
    ''' A custom sensor typed into the dialog's size boxes (full sizes, each box left as a user
    ''' leaves it) reaches the requirements on OK, kept as half sizes; a box left with no number
    ''' keeps the size it had.
    ''' </summary>
    <Fact>
    Public Sub StandardSetupCustomSensorReachesTheRequirements()
        Dim frm As New frmStandardSetup
        Dim szMsg As String = ""
        Dim szTitle As String = ""
        Dim szRefused As String = ""
        Dim leave As Action(Of TextBox, String) = Sub(txt As TextBox, szText As String)
                                                      txt.Text = szText
                                                      GetType(Control).GetMethod("OnLeave", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(txt, New Object() {EventArgs.Empty})
                                                  End Sub

        LensDataLoad()
        AddHandler frm.Shown, Sub(sender As Object, e As EventArgs)
                                  frm.chkUseCurrSensor.Checked = False
                                  frm.cmbSpecImgSize.SelectedIndex = ValteLixConsts.SensorItemToDisplayOrder(ValteLixConsts.SpecImgSize.enSIS_a_Cust)
                                  leave(frm.txtSpecImgSizeCustHeight, "6.6")
                                  leave(frm.txtSpecImgSizeCustWidth, "8.8")
                                  leave(frm.txtSpecImgSizeCustWidth, "wide")
                                  szRefused = frm.txtSpecImgSizeCustWidth.Text
                                  frm.comOK.PerformClick()
                              End Sub
        Assert.True(frm.Display())
        Assert.Equal("8.8mm", szRefused)

        ' what the main window does on OK (frmMain.Standard_SetupSingleLens)
        Assert.True(SystemStandardSetup.SLS_CheckChangeSensorDims(0, 0, szMsg, szTitle))
        SystemStandardSetup.SLS_SetSpecsForStandardLenses()

        Assert.Equal(CShort(ValteLixConsts.SpecImgSize.enSIS_a_Cust), Requirements.ReqsGetSpecImgSizeType())
        Assert.Equal(3.3!, Requirements.GetSpecImgSizeCustForDisplay(0S))
        Assert.Equal(4.4!, Requirements.GetSpecImgSizeCustForDisplay(1S))
    End Sub

End Class
