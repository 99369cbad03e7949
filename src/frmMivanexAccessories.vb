''' <summary>
''' Accessory list editor of the Mivanex configurator: the user adds, removes and orders the
''' accessories of one level, and turns a mirror cube's handedness, on a copy of the list. Only OK
''' hands the copy back, so the caller can take its undo backup of the old list first.
''' </summary>
Friend Class frmMivanexAccessories

    Private mbUpdate As Boolean = False     ' T if OK pressed
    Private mtOptions As List(Of SystemMivanexConfiguration.MivanexAccessory)
    Private mtCurrent As List(Of SystemMivanexConfiguration.MivanexAccessory)

    ''' <summary>
    ''' Shows the editor for the list tCurrent of level nLevelAccess with the accessories tOptions
    ''' on offer. Returns True on OK, with tCurrent replaced by the edited list; the list passed in
    ''' is never changed.
    ''' </summary>
    Public Function Display(ByVal sCaption As String, _
                            ByVal nLevelAccess As SystemMivanexConfiguration.MIVANEX_ACCESS_LIST, _
                            ByVal tOptions As List(Of SystemMivanexConfiguration.MivanexAccessory), _
                            ByRef tCurrent As List(Of SystemMivanexConfiguration.MivanexAccessory)) As Boolean

        mtOptions = tOptions
        mtCurrent = SystemMivanexConfiguration.OClone(tCurrent)
        lblCaption.Text = sCaption
        mbUpdate = False

        Me.ShowDialog()

        If mbUpdate Then tCurrent = mtCurrent
        Return mbUpdate

    End Function

#Region " Form events "

    Private Sub frmMivanexAccessories_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oApp As New CSApplication
        oApp.FormPosnGet(Me, False)

        Me.Icon = frmMain.Icon

        FormFormat.ExUIUpdt_ReStyleFormCtrls(Me, True, True)

        SystemMivanexConfiguration.AccessoryFillListBox(lstOptions, mtOptions)
        FillListCurrent(-1)
    End Sub

    Private Sub frmMivanexAccessories_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim oApp As New CSApplication
        oApp.FormPosnSave(Me, False, 0)
    End Sub

#End Region

#Region " Button and list events "

    Private Sub butAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAdd.Click
        If lstOptions.SelectedIndex < 0 Then Exit Sub
        ' The option list is filled in order, so the row is the option's index.
        mtCurrent.Add(SystemMivanexConfiguration.OClone(mtOptions(lstOptions.SelectedIndex)))
        FillListCurrent(mtCurrent.Count - 1)
    End Sub

    Private Sub butRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRemove.Click
        Dim nSel As Integer = lstCurrent.SelectedIndex
        If nSel < 0 Then Exit Sub
        mtCurrent.RemoveAt(nSel)
        FillListCurrent(Math.Min(nSel, mtCurrent.Count - 1))
    End Sub

    Private Sub butUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUp.Click
        Dim nSel As Integer = lstCurrent.SelectedIndex
        If nSel < 1 Then Exit Sub
        SwapCurrent(nSel - 1, nSel)
        FillListCurrent(nSel - 1)
    End Sub

    Private Sub butDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDown.Click
        Dim nSel As Integer = lstCurrent.SelectedIndex
        If nSel < 0 Or nSel >= mtCurrent.Count - 1 Then Exit Sub
        SwapCurrent(nSel, nSel + 1)
        FillListCurrent(nSel + 1)
    End Sub

    ''' <summary>
    ''' Turns the selected part the other way: clockwise and anticlockwise swap. Parts without a
    ''' handedness (NONE) do not turn the beam and are left as they are.
    ''' </summary>
    Private Sub butHand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butHand.Click
        Dim nSel As Integer = lstCurrent.SelectedIndex
        Dim tAccessory As SystemMivanexConfiguration.MivanexAccessory
        If nSel < 0 Then Exit Sub
        tAccessory = mtCurrent(nSel)
        Select Case tAccessory.nHand
            Case SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE
                tAccessory.nHand = SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.ANTICLOCKWISE
            Case SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.ANTICLOCKWISE
                tAccessory.nHand = SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE
            Case Else
                Exit Sub
        End Select
        mtCurrent(nSel) = tAccessory
        FillListCurrent(nSel)
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        mbUpdate = True
        Me.Close()
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        mbUpdate = False
        Me.Close()
    End Sub

    Private Sub lstCurrent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCurrent.SelectedIndexChanged
        Dim nSel As Integer = lstCurrent.SelectedIndex
        butHand.Enabled = nSel >= 0 AndAlso _
            mtCurrent(nSel).nHand <> SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.NONE
    End Sub

    ' Owner draw Events
    Private Sub lstBoxesExcelUI_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstOptions.DrawItem, lstCurrent.DrawItem
        FormFormat.ExUIUpdt_OwnerDraw_ListBox(sender, e)
    End Sub

#End Region

#Region " Current list "

    ''' <summary>
    ''' Lists the edited accessories as "description: part number", with the turn of those that
    ''' have one, and selects row nSel (-1 for none).
    ''' </summary>
    Private Sub FillListCurrent(ByVal nSel As Integer)
        Dim szItem As String
        With lstCurrent
            .Items.Clear()
            For Each tAccessory As SystemMivanexConfiguration.MivanexAccessory In mtCurrent
                szItem = SystemMivanexConfiguration.Mivanex_PartDesc(tAccessory.szPartCode) & ": " & _
                         Customisation.CustomPartNos_UIOnly(tAccessory.szPartCode)
                Select Case tAccessory.nHand
                    Case SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE
                        szItem &= " (clockwise)"
                    Case SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.ANTICLOCKWISE
                        szItem &= " (anticlockwise)"
                End Select
                .Items.Add(szItem)
            Next
            .SelectedIndex = nSel
        End With
        butHand.Enabled = nSel >= 0 AndAlso _
            mtCurrent(nSel).nHand <> SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.NONE
    End Sub

    Private Sub SwapCurrent(ByVal nA As Integer, ByVal nB As Integer)
        Dim tAccessory As SystemMivanexConfiguration.MivanexAccessory = mtCurrent(nA)
        mtCurrent(nA) = mtCurrent(nB)
        mtCurrent(nB) = tAccessory
    End Sub

#End Region

End Class
