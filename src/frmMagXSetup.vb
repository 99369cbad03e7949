''' <summary>
''' mag.x Setup: choose a mag.x lens, then one of the camera adapters that fit it; the adapter
''' list is filled again whenever the lens changes. OK returns the lens as an index into the lens
''' data (as LensGet takes it) and the adapter as a CyneTiaCameraAdapt value; the main window then
''' puts them in the requirements (SetSpecsForMagX).
''' </summary>
Friend Class frmMagXSetup

    Private mbDuringLoad As Boolean = False
    Private mbUpdate As Boolean = False     ' T if OK pressed
    Private mnLens As Integer = 0
    Private mnCameraAdapter As Integer = 0

    ''' <summary>
    ''' ShowDialog blocks until the form closes; the choices are copied out afterwards. OK can only
    ''' be pressed once a lens and an adapter are chosen.
    ''' </summary>
    Public Function Display(ByRef nLens As Integer, ByRef nCameraAdapter As Integer) As Boolean
        mbDuringLoad = True
        mbUpdate = False
        Me.ShowDialog()
        nLens = mnLens
        nCameraAdapter = mnCameraAdapter
        Return mbUpdate
    End Function

#Region "Lists"

    ''' <summary>
    ''' The lens of the selected row. The lists keep the display index as ItemData, which
    ''' DisplayOrderToLens maps to the lens array index.
    ''' </summary>
    Private Function LensCurrent() As Integer
        LensCurrent = SystemMagX.DisplayOrderToLens(VB6.GetItemData(lstLens, lstLens.SelectedIndex))
    End Function

    ''' <summary>
    ''' The adapters offered are those with a camera adapter part for the lens's tube lens.
    ''' </summary>
    Private Sub FillCameraAdapters()
        Dim tLens As Lenses.LensData

        tLens = Lenses.LensGet(LensCurrent())
        SystemMagX.FillListMagXCameraAdapter(tLens.szPartNos.Trim, lstCameraAdapter)
        comOK.Enabled = False
    End Sub

#End Region

#Region "Form events"

    Private Sub frmMagXSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oApp As New CSApplication
        oApp.FormPosnGet(Me, False)

        Me.Icon = frmMain.Icon
        FormFormat.ExUIUpdt_ReStyleFormCtrls(Me, True, True)

        SystemMagX.FillListMagXLenses(lstLens)
        lstCameraAdapter.Items.Clear()
        comOK.Enabled = False

        mbDuringLoad = False
    End Sub

    Private Sub frmMagXSetup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim oApp As New CSApplication
        oApp.FormPosnSave(Me, False, 0)
    End Sub

    Private Sub lstLens_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLens.SelectedIndexChanged
        If mbDuringLoad Or lstLens.SelectedIndex < 0 Then Exit Sub
        FillCameraAdapters()
    End Sub

    Private Sub lstCameraAdapter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCameraAdapter.SelectedIndexChanged
        comOK.Enabled = (lstLens.SelectedIndex >= 0 And lstCameraAdapter.SelectedIndex >= 0)
    End Sub

    Private Sub comOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOK.Click
        Dim tLens As Lenses.LensData

        mnLens = LensCurrent()
        tLens = Lenses.LensGet(mnLens)
        mnCameraAdapter = SystemMagX.DisplayOrderToCameraAdapter(VB6.GetItemData(lstCameraAdapter, lstCameraAdapter.SelectedIndex), tLens.szPartNos.Trim)
        mbUpdate = True
        Me.Close()
    End Sub

    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click
        mbUpdate = False
        Me.Close()
    End Sub

    ' Owner draw Events: the restyle makes the lists owner-drawn
    Private Sub lstBoxesExcelUI_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstLens.DrawItem, lstCameraAdapter.DrawItem
        FormFormat.ExUIUpdt_OwnerDraw_ListBox(sender, e)
    End Sub

#End Region

End Class
