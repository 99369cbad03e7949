''' <summary>
''' The lens list (frmLenses, Lenses.LensesDisplay), the accessory list (frmParts,
''' PartsList.PartsListDisplay) and the Options dialog (frmOptions). The lists read the shipped
''' data (CCD5*.txt, partslist*.txt beside the test assembly); the Options test shows the dialog,
''' so it needs a display (Xvfb under Mono).
''' </summary>
<Collection("LensData")>
Public Class ListsAndOptionsTests

    ' Where CameraData keeps the camera data folder (CameraData.vb: REG_SECT_CAMERA, REG_KEY_CAMERA_PATH).
    Private Const REG_SECT_CAMERA As String = "Camera"
    ''' <summary>
    ''' GetSetting, SaveSetting and DeleteSetting use these with the application title, so the test
    ''' can read what saving the camera folder as default stored and can put the earlier value back
    ''' in Finally.
    ''' </summary>
    Private Const REG_KEY_CAMERA_PATH As String = "Data Path"

    ''' <summary>
    ''' Reads the lens data only when no lens is loaded yet, so tests in the LensData collection
    ''' share one read. The assertion turns a missing data file into one clear failure instead of
    ''' empty-list mismatches later.
    ''' </summary>
    Private Shared Sub LensDataLoad()
        If Lenses.LensNos() = 0 Then
            Lenses.LensDataRead()
        End If
        Assert.True(Lenses.LensNos() > 0, "no lenses read: CCD5.txt must lie beside the test assembly")
    End Sub

    ''' <summary>
    ''' Reads the standard parts list and then the Mivanex one only when HasPartsList reports none.
    ''' If a list is already loaded, neither reader runs again, and the assertion catches a missing
    ''' file.
    ''' </summary>
    Private Shared Sub PartsDataLoad()
        If Not PartsList.HasPartsList() Then
            PartsList.PartsListDataRead()
            PartsList.PartsListDataReadMivanex()
        End If
        Assert.True(PartsList.HasPartsList(), "no accessories read: partslist5.txt must lie beside the test assembly")
    End Sub

    ''' <summary>
    ''' The lens numbers a family choice should list, in lens order, as LensesDisplay chooses them
    ''' (standard lenses with the type filter at All).
    ''' </summary>
    Private Shared Function LensNosExpected(ByVal nFamily As Lenses.LensDisplayType) As List(Of Short)
        Dim anLens As New List(Of Short)
        Dim nLens As Short
        Dim tLens As Lenses.LensData
        Dim bAfocalFamily As Boolean
        Dim bShow As Boolean

        ' Lens numbers run from 1 to LensNos(), so the list is built in ascending lens number, the
        ' order LensNosShown must match row for row.
        For nLens = 1 To Lenses.LensNos()
            tLens = Lenses.LensGet(nLens)
            ' A lens counts as afocal when its family is CCDMagX or CCDMivanexCT. Only the Case
            ' Else branch, reached by STANDARD_ONLY, uses this, so a CCDMagX lens shows under ALL
            ' and MAG_X_ONLY but not under STANDARD_ONLY.
            bAfocalFamily = (tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_CCDMagX) Or _
                            (tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_CCDMivanexCT)
            Select Case nFamily
                Case Lenses.LensDisplayType.ALL
                    bShow = True
                Case Lenses.LensDisplayType.MAG_X_ONLY
                    bShow = (tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_CCDMagX)
                Case Lenses.LensDisplayType.MIVANEX_ONLY
                    bShow = (tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_CCDMivanexCT)
                Case Else
                    bShow = Not bAfocalFamily
            End Select
            ' The customisation check applies under every family choice, ALL included, so a lens
            ' it rejects is never expected in the grid.
            If bShow And Customisation.CustCanShowLensesWithNoEquivPartNos(tLens) Then
                anLens.Add(nLens)
            End If
        Next
        Return anLens
    End Function

    ''' <summary>The lens numbers in the # column, row by row.</summary>
    Private Shared Function LensNosShown(ByVal grd As DataGridView) As List(Of Short)
        Dim anLens As New List(Of Short)
        For Each row As DataGridViewRow In grd.Rows
            ' LensDataCols values count columns from 1 while grid cells count from 0, hence the
            ' minus one. The value is converted to Short so it compares with LensNosExpected.
            anLens.Add(CShort(row.Cells(Lenses.LensDataCols.enLDC_SysNos - 1).Value))
        Next
        Return anLens
    End Function

    <Fact>
    Public Sub LensList_ShowsEachLensNameAndPartNumberInTheirColumns()
        ' Lenses.DisplayType is shared by all tests, so it is kept here and put back in Finally
        ' whatever the assertions do.
        Dim nDisplayTypeWas As Lenses.LensDisplayType = Lenses.DisplayType
        Dim tLens As Lenses.LensData

        LensDataLoad()
        Try
            Lenses.DisplayType = Lenses.LensDisplayType.ALL
            Using grd As New DataGridView()
                Lenses.LensesDisplay(True, grd)

                ' The lens name header is compared exactly, leading space included; for the part
                ' number header only the ending is checked.
                Assert.Equal(" Lens Name", grd.Columns(Lenses.LensDataCols.enLDC_LensName - 1).HeaderText)
                Assert.EndsWith("Part Number", grd.Columns(Lenses.LensDataCols.enLDC_PartCode - 1).HeaderText)
                ' Assert.Equal on the two lists checks count and order, so a lens that is missing,
                ' extra or out of order fails here.
                Assert.Equal(LensNosExpected(Lenses.LensDisplayType.ALL), LensNosShown(grd))
                For Each row As DataGridViewRow In grd.Rows
                    ' Each row is looked up by its own lens number, so the name and part code
                    ' checks hold wherever the grid puts the row.
                    tLens = Lenses.LensGet(CShort(row.Cells(Lenses.LensDataCols.enLDC_SysNos - 1).Value))
                    Assert.Equal(tLens.szName, CStr(row.Cells(Lenses.LensDataCols.enLDC_LensName - 1).Value))
                    ' The part code column holds the customised part number in dotted form, not
                    ' szPartNos as read.
                    Assert.Equal(Lenses.LensCodeDotted(Customisation.CustomPartNos_UIOnly(tLens.szPartNos)), _
                                 CStr(row.Cells(Lenses.LensDataCols.enLDC_PartCode - 1).Value))
                Next
            End Using
        Finally
            Lenses.DisplayType = nDisplayTypeWas
        End Try
    End Sub

    <Fact>
    Public Sub LensList_FiltersByFamily()
        Dim nDisplayTypeWas As Lenses.LensDisplayType = Lenses.DisplayType
        ' DisplayTypeStd is set to ALL_STANDARDS below because LensNosExpected applies no standard
        ' filter; both values are restored in Finally.
        Dim nDisplayTypeStdWas As Lenses.LensDisplayTypeStd = Lenses.DisplayTypeStd

        LensDataLoad()
        ' Without these, an empty grid could match an empty expected list, and the STANDARD_ONLY
        ' and MAG_X_ONLY comparisons would prove nothing.
        Assert.NotEmpty(LensNosExpected(Lenses.LensDisplayType.STANDARD_ONLY))
        Assert.NotEmpty(LensNosExpected(Lenses.LensDisplayType.MAG_X_ONLY))
        Try
            Lenses.DisplayTypeStd = Lenses.LensDisplayTypeStd.ALL_STANDARDS
            Using frm As New frmLenses()
                ' The form is not shown: each choice in the family list refills the grid itself.
                For Each nFamily As Lenses.LensDisplayType In New Lenses.LensDisplayType() { _
                        Lenses.LensDisplayType.STANDARD_ONLY, Lenses.LensDisplayType.MAG_X_ONLY, _
                        Lenses.LensDisplayType.MIVANEX_ONLY, Lenses.LensDisplayType.ALL}
                    ' The enum value is used as the combo index, so the combo items must be in
                    ' LensDisplayType order. The next assertion checks that the choice reached
                    ' Lenses.DisplayType.
                    frm.tlbCmbLensFamily.SelectedIndex = nFamily

                    Assert.Equal(nFamily, Lenses.DisplayType)
                    Assert.Equal(LensNosExpected(nFamily), LensNosShown(frm.grdLensesNET))
                Next
            End Using
        Finally
            Lenses.DisplayType = nDisplayTypeWas
            Lenses.DisplayTypeStd = nDisplayTypeStdWas
        End Try
    End Sub

    <Fact>
    Public Sub PartsList_FiltersByType()
        ' PartsList.DisplayType is shared state, so it is kept here and restored in Finally.
        Dim nDisplayTypeWas As PartsList.PartListTypes = PartsList.DisplayType
        Dim anPartExpected As List(Of Integer)
        Dim anPartShown As List(Of Integer)
        Dim nPart As Integer
        Dim tPart As PartsList.PartListData

        PartsDataLoad()
        Try
            Using frm As New frmParts()
                ' The columns are made as on Load; each choice in the type list then refills the rows.
                PartsList.PartsListDisplay(True, frm.grdPartsList, PartsList.PartListTypes.enPLT_ALL_TYPES)
                For Each nType As PartsList.PartListTypes In New PartsList.PartListTypes() { _
                        PartsList.PartListTypes.enPLT_STANDARD, PartsList.PartListTypes.enPLT_MAGX, _
                        PartsList.PartListTypes.enPLT_MIVANEX, PartsList.PartListTypes.enPLT_ALL_TYPES}
                    ' As with the lens families, the PartListTypes value doubles as the combo
                    ' index.
                    frm.tlbCmbPartTypes.SelectedIndex = nType

                    anPartExpected = New List(Of Integer)
                    ' Part numbers run from 0 to PartsListNos() inclusive, unlike lens numbers,
                    ' which start at 1. The expected list comes out in ascending part number.
                    For nPart = 0 To PartsList.PartsListNos()
                        tPart = PartsList.PartListGet(CShort(nPart))
                        ' ALL_TYPES takes every part; otherwise nPartListTypeU must equal the
                        ' chosen type. In both cases the customisation check must let the part
                        ' code through.
                        If (nType = PartsList.PartListTypes.enPLT_ALL_TYPES Or tPart.nPartListTypeU = nType) And _
                                Customisation.CustCanShowPartsWithNoEquivPartNos(tPart.szPartCode) Then
                            anPartExpected.Add(nPart)
                        End If
                    Next
                    ' Only the standard type is required to have parts; the other types may come
                    ' out empty and still compare equal.
                    If nType = PartsList.PartListTypes.enPLT_STANDARD Then
                        Assert.NotEmpty(anPartExpected)
                    End If

                    anPartShown = New List(Of Integer)
                    For Each row As DataGridViewRow In frm.grdPartsList.Rows
                        ' The row header holds the unsorted row number from 1.
                        nPart = PartsList.CnvUnsortedRowToPartNos(CInt(row.HeaderCell.Value) - 1)
                        tPart = PartsList.PartListGet(CShort(nPart))
                        ' Checking the description ties each row's content to the part its header
                        ' names.
                        Assert.Equal(tPart.szDesc, CStr(row.Cells(PartsList.PartListCols.enPLC_PartNamez - 1).Value))
                        anPartShown.Add(nPart)
                    Next

                    Assert.Equal(nType, PartsList.DisplayType)
                    ' Order matters here too, so the grid must list the parts of the type in
                    ' ascending part number.
                    Assert.Equal(anPartExpected, anPartShown)
                Next
            End Using
        Finally
            ' Restores the shared parts display type whatever happened above.
            PartsList.DisplayType = nDisplayTypeWas
        End Try
    End Sub

    <Fact>
    Public Sub Options_ChangedCameraFolder_IsSavedAndReadBack()
        Dim szTitle As String = Global.ValteLix.My.MyProject.Application.Info.Title
        ' An empty default stands for no stored value; Finally uses this to choose between
        ' deleting and restoring the setting.
        Dim szSavedWas As String = GetSetting(szTitle, REG_SECT_CAMERA, REG_KEY_CAMERA_PATH, "")
        Dim szCameraPathWas As String = CameraData.CameraFilePathCSVs()
        ' A fresh folder per run, named from a GUID in N format, keeps runs apart; Finally deletes
        ' the whole tree.
        Dim szRoot As String = Path.Combine(Path.GetTempPath(), "ValteLixOptions_" & Guid.NewGuid().ToString("N"))
        Dim szOld As String = Path.Combine(szRoot, "old")
        Dim szNew As String = Path.Combine(szRoot, "new")
        Dim szINIPath As String
        Dim szModel3DPath As String
        Dim szCameraPath As String
        Dim szCameraPathDef As String

        ' A camera folder of this test's own, so the change copies only its files.
        Directory.CreateDirectory(Path.Combine(szOld, "camera_datasheets"))
        File.WriteAllText(Path.Combine(szOld, "CameraTest.csv"), "test")
        File.WriteAllText(Path.Combine(Path.Combine(szOld, "camera_datasheets"), "CameraTest.pdf"), "test")
        ' The new folder has datasheets of its own already.
        Directory.CreateDirectory(Path.Combine(szNew, "camera_datasheets"))
        ' This datasheet is what the move must set aside: the later assertions expect it under
        ' Bkup1camera_datasheets, not left in camera_datasheets.
        File.WriteAllText(Path.Combine(Path.Combine(szNew, "camera_datasheets"), "CameraStale.pdf"), "test")
        ' CameraData must point at the old folder before the dialog opens, so the change moves
        ' this folder's files.
        CameraData.CameraFilePathCSVsSet(szOld)
        Try
            szINIPath = INICode.INIFilePath()
            szModel3DPath = Models3DMultiple.Model3DFilePathLocal()
            ' Read back after setting, so it is in whatever form CameraData returns. It is the
            ' baseline for deciding whether the folder changed.
            szCameraPathDef = CameraData.CameraFilePathCSVs()
            szCameraPath = szCameraPathDef
            ' The program's folders end in "\"; without this the move below stops on a message box.
            Assert.True(Directory.Exists(szCameraPathDef), "camera folder not found: run under MONO_IOMAP=all")

            Using frm As New frmOptions()
                ' Shown fires once the dialog is up. The handler types the new folder and clicks
                ' OK, so Display returns without user input.
                AddHandler frm.Shown, _
                    Sub(sender As Object, e As EventArgs)
                        frm.txtCameraCSVPath.Text = szNew
                        frm.btnOK.PerformClick()
                    End Sub
                ' Display hands the folders back through its arguments: szCameraPath goes in as
                ' the old folder and comes back as the new one.
                Assert.True(frm.Display(szINIPath, szModel3DPath, szCameraPath))
            End Using

            ' FolderCorrectEnd gives the folder with the ending the program uses, which the
            ' returned path must already have.
            Assert.Equal(Models3DMultiple.FolderCorrectEnd(szNew), szCameraPath)
            ' The folders left alone come back as they went in, so the caller saves nothing for them.
            Assert.Equal(INICode.INIFilePath(), szINIPath)
            Assert.Equal(Models3DMultiple.Model3DFilePathLocal(), szModel3DPath)

            ' As frmMain.Do11Options: a changed folder is saved as the default.
            If szCameraPath <> szCameraPathDef Then CameraData.CameraFilePathCSVsSetAsDefault(szCameraPath)

            ' Saving as default both writes the setting under the Camera section and makes it the
            ' current camera path.
            Assert.Equal(szCameraPath, GetSetting(szTitle, REG_SECT_CAMERA, REG_KEY_CAMERA_PATH, ""))
            Assert.Equal(szCameraPath, CameraData.CameraFilePathCSVs())
            ' The old folder's CSV and datasheet are copied into the new folder, and the new
            ' folder's own datasheet folder is renamed to Bkup1camera_datasheets.
            Assert.True(File.Exists(Path.Combine(szNew, "CameraTest.csv")))
            Assert.True(File.Exists(Path.Combine(Path.Combine(szNew, "camera_datasheets"), "CameraTest.pdf")))
            Assert.False(File.Exists(Path.Combine(Path.Combine(szNew, "camera_datasheets"), "CameraStale.pdf")))
            Assert.True(File.Exists(Path.Combine(Path.Combine(szNew, "Bkup1camera_datasheets"), "CameraStale.pdf")))

            ' A camera folder without datasheets moves too. (A message box that a failed move shows
            ' is closed, so the failure is seen here.)
            Directory.Delete(Path.Combine(szNew, "camera_datasheets"), True)
            ' A Windows Forms timer ticks on the UI thread even while a modal message box runs. It
            ' can therefore close any modal form every 500 ms and let the call below return.
            Using tmrMsgClose As New Timer With {.Interval = 500}
                AddHandler tmrMsgClose.Tick, Sub(sender As Object, e As EventArgs)
                                                 For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                     If frmOpen.Modal Then frmOpen.Close()
                                                 Next
                                             End Sub
                tmrMsgClose.Start()
                ' Moves back to the old folder, this time from a new folder that has no
                ' camera_datasheets.
                CameraData.CameraFilePathCSVsSetAsDefault(szOld)
            End Using
            ' The current path must now be the old folder, which shows the move went through.
            Assert.Equal(Models3DMultiple.FolderCorrectEnd(szOld), CameraData.CameraFilePathCSVs())
        Finally
            ' The in-memory path is put back first, then the stored setting.
            CameraData.CameraFilePathCSVsSet(szCameraPathWas)
            If szSavedWas = "" Then
                ' When no value was stored before the test, one is deleted only if the test left
                ' one behind.
                If GetSetting(szTitle, REG_SECT_CAMERA, REG_KEY_CAMERA_PATH, "") <> "" Then
                    DeleteSetting(szTitle, REG_SECT_CAMERA, REG_KEY_CAMERA_PATH)
                End If
            Else
                SaveSetting(szTitle, REG_SECT_CAMERA, REG_KEY_CAMERA_PATH, szSavedWas)
            End If
            ' Removes both the old and new folders with every file the test made or moved.
            Directory.Delete(szRoot, True)
        End Try
    End Sub

End Class
