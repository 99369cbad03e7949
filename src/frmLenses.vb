''' <summary>
''' Modeless lens catalogue. The family list sets Lenses.DisplayType and the type list
''' Lenses.DisplayTypeStd (used for standard lenses only); LensesDisplay then rebuilds the grid.
''' A click on a part number opens the lens's datasheet; a click on a 3D model cell offers its
''' download.
''' </summary>
Public Class frmLenses

    Private mbDuringLoad As Boolean = False

    Public Sub Display()

        If Me.Visible Then
            Me.Activate()
        Else
            Me.Show(frmMain)
        End If

    End Sub

    ''' <summary>
    ''' Refills the grid, e.g. when the choice of USA part numbers changes. A hidden form (also one
    ''' that My.Forms has only just made for this call) is left alone, as Load fills it when shown.
    ''' </summary>
    Public Sub ForceUpdate()

        If Me.Visible Then
            Lenses.LensesDisplay(False, Me.grdLensesNET)
        End If

    End Sub

#Region " Screen and control layout "

    Private Sub LensFiltersSync()

        ' The type list filters standard lenses only.
        Me.tlbCmbLensTypesStd.Enabled = (Lenses.DisplayType = Lenses.LensDisplayType.STANDARD_ONLY)

    End Sub

    ''' <summary>
    ''' The # column holds the lens number, so a row still finds its lens after sorting.
    ''' </summary>
    Private Function LensNosOfRow(ByVal nRow As Integer) As Short

        LensNosOfRow = CShort(Me.grdLensesNET.Rows(nRow).Cells(Lenses.LensDataCols.enLDC_SysNos - 1).Value)

    End Function

    Private Sub LensModel3DDownload(ByVal nLens As Short, ByVal nLensCol As Integer)
        Dim tLens As Lenses.LensData
        Dim szFile As String
        Dim oAstudyitems(0) As Models3DMultiple.Model3DInfo

        ' Lens3DModelFilePath is this file under the standard models folder.
        szFile = Lenses.Lens3DModelFile(nLens, nLensCol)
        If szFile = "" Then
            Exit Sub
        End If

        tLens = Lenses.LensGet(nLens)
        oAstudyitems(0) = New Models3DMultiple.Model3DInfo(tLens.szPartNos, tLens.szName, szFile, "")
        Models3DMultiple.Model3DDownloadDialog(Models3DMultiple.Model3DFilePathRemoteStandard(), Models3DMultiple.Model3DFilePathLocal(), _
            Models3DMultiple.enFile3DFamily.f0_STANDARD, "", oAstudyitems, "for selected lens")

    End Sub

#End Region

#Region " Button and GUI events "

    Private Sub frmLenses_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oApp As New CSApplication

        mbDuringLoad = True
        oApp.FormPosnGet(Me, False)

        Me.Icon = frmMain.Icon

        FormFormat.ExUIUpdt_ReStyleFormCtrls(Me, True, True)

        Me.tlbCmbLensFamily.SelectedIndex = Lenses.DisplayType
        Lenses.FillDisplayTypeStd(Me.tlbCmbLensTypesStd)
        Me.tlbCmbLensTypesStd.SelectedIndex = Lenses.DisplayTypeStd
        LensFiltersSync()

        Lenses.LensesDisplay(True, Me.grdLensesNET)

        mbDuringLoad = False

    End Sub

    Private Sub frmLenses_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim oApp As New CSApplication

        oApp.FormPosnSave(Me, False, 0)

    End Sub

    Private Sub tlbCmbLensFamily_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbCmbLensFamily.SelectedIndexChanged

        If mbDuringLoad Then Exit Sub

        Lenses.DisplayType = Me.tlbCmbLensFamily.SelectedIndex
        LensFiltersSync()
        Lenses.LensesDisplay(False, Me.grdLensesNET)

    End Sub

    Private Sub tlbCmbLensTypesStd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbCmbLensTypesStd.SelectedIndexChanged

        If mbDuringLoad Then Exit Sub

        Lenses.DisplayTypeStd = Me.tlbCmbLensTypesStd.SelectedIndex
        Lenses.LensesDisplay(False, Me.grdLensesNET)

    End Sub

    Private Sub grdLensesNET_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdLensesNET.CellClick
        Dim nLens As Short
        Dim tLens As Lenses.LensData

        If e.RowIndex < 0 Then Exit Sub

        nLens = LensNosOfRow(e.RowIndex)
        ' Grid column n - 1 holds item n of LensDataCols.
        Select Case e.ColumnIndex + 1
            Case Lenses.LensDataCols.enLDC_PartCode, Lenses.LensDataCols.enLDC_PartCodeRalvefen
                tLens = Lenses.LensGet(nLens)
                Lenses.LensPDFLoad(tLens.szPartNos, tLens.n_LensFamily, "PDF for Lens")
            Case Lenses.LensDataCols.enLDC_3DStep, Lenses.LensDataCols.enLDC_3DParaSolidz
                LensModel3DDownload(nLens, e.ColumnIndex + 1)
        End Select

    End Sub

    Private Sub tlbbuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuClose.Click

        Me.Close()

    End Sub

#End Region

End Class
