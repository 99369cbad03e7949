''' <summary>
''' The program's embedded resources (src/Resources.resx and each form's .resx): a drawing key that the schematic
''' code computes loads through My.Resources, and every form whose designer reads its .resx can be created.
''' </summary>
Public Class ResourcesTests

    <Fact>
    Public Sub DrawLensKey_MagXLens_LoadsItsDrawing()
        Dim tLens As New Lenses.LensData
        Dim objCompPic As System.Drawing.Image = Nothing
        Dim lWidth As Integer
        Dim lHeight As Integer

        ' Family 4 with the 5x pair of part numbers (Systems.3.vb DrawLens_GetKey).
        tLens.n_LensFamily = 4
        tLens.szPartNos = "G192-012-000/G192-031-000"
        tLens.szName = "MagX 5x"

        Dim szKey As String = Systems.DrawLens_GetKey(tLens)

        Assert.Equal("lens_magx_5x", szKey)
        Assert.True(SystemConfigDrgs.MX_DrawEleGraphicFindSize(szKey, objCompPic, lWidth, lHeight))
        Assert.NotNull(objCompPic)
        Assert.True(lWidth > 0 AndAlso lHeight > 0)
    End Sub

    <Fact>
    Public Sub FrmMain_Created_ImageListsAndIconComeFromItsResources()
        Using frm As New frmMain()
            ' At least as many images as the designer names with SetKeyName.
            Assert.True(frm.imlToolbar.Images.Count >= 10)
            Assert.True(frm.imlComps.Images.Count >= 41)
            Assert.NotNull(frm.Icon)
            Assert.NotNull(frm.picLogoMain.Image)
        End Using
    End Sub

    <Fact>
    Public Sub FrmMivanexConfiguration_Created_NotesComeFromItsResources()
        ' At start-up Old_Main makes the configuration the form draws.
        SystemMivanexConfiguration.ConfigMakeNew()
        Using frm As New frmMivanexConfiguration()
            Assert.False(String.IsNullOrEmpty(frm.lblSysLight_NoteCoax.Text))
            Assert.False(String.IsNullOrEmpty(frm.lblSysLight_NoteRing.Text))
        End Using
    End Sub

End Class
