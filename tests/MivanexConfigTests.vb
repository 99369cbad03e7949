''' <summary>
''' Mivanex configurator: undo and redo of configuration changes (SystemMivanexConfigBackup), the
''' accessory editor (frmMivanexAccessories) working on a copy, and the parts grid export
''' (ExcelExport). The editor and the grid are controls, so those tests need a display (Xvfb under
''' Mono).
''' </summary>
<Collection("MivanexConfig")>
Public Class MivanexConfigTests

    ''' <summary>
    ''' Part codes for the accessories the tests add. The editor test builds the mirror cube as
    ''' clockwise and the inline mount with no handedness, so that the turn of the added entry can
    ''' be checked.
    ''' </summary>
    Private Const PART_MIRROR_CUBE As String = "35-07-00-000"
    Private Const PART_INLINE_MOUNT As String = "35-07-11-000"

    ''' <summary>
    ''' The test starts from a fresh configuration and clears both backup stacks, so the counts it
    ''' asserts are exact. Each change is preceded by SysBackup with the event that names it, and
    ''' the undo and redo tooltips report that event.
    ''' </summary>
    <Fact>
    Public Sub UndoRedoStepsBackAndForthAcrossThreeChanges()
        ' These hold the starting values and the values each change sets. The new values are
        ' chosen to differ from whatever ConfigMakeNew gives, so every undo and redo shows in the
        ' asserts.
        Dim nLayout0, nLayout1 As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT
        Dim nLight0, nLight1 As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING
        Dim nAccess0 As Integer
        Dim tAccessories As List(Of SystemMivanexConfiguration.MivanexAccessory)

        SystemMivanexConfiguration.ConfigMakeNew()
        SystemMivanexConfigBackup.SysBackupClearAll()

        nLayout0 = SystemMivanexConfiguration.ConfigTypeLayout
        nLight0 = SystemMivanexConfiguration.ConfigTypeLighting
        ' Accessory count of list LVL4LW at index 0 before any change. After the accessory change
        ' is redone, the count must be one more than this.
        nAccess0 = SystemMivanexConfiguration.AccessoryList(0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL4LW).Count
        ' If the default layout is OCT1_DUAL_IN_LVL2CT, OCT2_DUAL_IN_LVL3ZM is used, otherwise
        ' OCT1_DUAL_IN_LVL2CT. The lighting below picks COAX or RINGLIGHT the same way.
        If nLayout0 = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT Then
            nLayout1 = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
        Else
            nLayout1 = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
        End If
        If nLight0 = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX Then
            nLight1 = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
        Else
            nLight1 = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX
        End If

        ' Three changes, each backed up first as the configurator does
        SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_LAYOUT)
        SystemMivanexConfiguration.ConfigTypeLayout = nLayout1
        SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_LIGHTING)
        SystemMivanexConfiguration.ConfigTypeLighting = nLight1
        SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_ACCESSORY_LIST)
        ' The accessory is added to a clone, and the clone is then assigned back. The list held
        ' before the change is not altered in place, and undo is checked by its count.
        tAccessories = SystemMivanexConfiguration.OClone(SystemMivanexConfiguration.AccessoryList(0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL4LW))
        tAccessories.Add(New SystemMivanexConfiguration.MivanexAccessory(PART_MIRROR_CUBE, SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, True))
        SystemMivanexConfiguration.AccessoryList(0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL4LW) = tAccessories

        ' There is one undo entry for each of the three SysBackup calls and nothing to redo yet.
        ' The undo tooltip names the last event, the accessory change.
        Assert.Equal(3, SystemMivanexConfigBackup.CountInUndo())
        Assert.Equal(0, SystemMivanexConfigBackup.CountInRedo())
        Assert.Contains("accessory", SystemMivanexConfigBackup.ToolTipForUndo())

        ' Back, one step at a time
        SystemMivanexConfigBackup.SysUndoOne()
        ' One undo reverts only the accessory change: the count is back to nAccess0 while the
        ' lighting is still the new value. The undone step moves to redo, and the undo tooltip now
        ' names the lighting change.
        Assert.Equal(nAccess0, SystemMivanexConfiguration.AccessoryList(0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL4LW).Count)
        Assert.Equal(nLight1, SystemMivanexConfiguration.ConfigTypeLighting)
        Assert.Contains("accessory", SystemMivanexConfigBackup.ToolTipForRedo())
        Assert.Contains("lighting", SystemMivanexConfigBackup.ToolTipForUndo())

        ' The second undo reverts the lighting, and the layout keeps its new value.
        SystemMivanexConfigBackup.SysUndoOne()
        Assert.Equal(nLight0, SystemMivanexConfiguration.ConfigTypeLighting)
        Assert.Equal(nLayout1, SystemMivanexConfiguration.ConfigTypeLayout)

        ' The third undo restores the layout and empties the undo stack, so all three entries are
        ' now on the redo stack.
        SystemMivanexConfigBackup.SysUndoOne()
        Assert.Equal(nLayout0, SystemMivanexConfiguration.ConfigTypeLayout)
        Assert.Equal(0, SystemMivanexConfigBackup.CountInUndo())
        Assert.Equal(3, SystemMivanexConfigBackup.CountInRedo())

        ' Nothing left to undo: no change
        SystemMivanexConfigBackup.SysUndoOne()
        ' Undo on an empty stack leaves the configuration as it was.
        Assert.Equal(nLayout0, SystemMivanexConfiguration.ConfigTypeLayout)

        ' Forth again
        SystemMivanexConfigBackup.SysRedoOne()
        Assert.Equal(nLayout1, SystemMivanexConfiguration.ConfigTypeLayout)
        Assert.Equal(nLight0, SystemMivanexConfiguration.ConfigTypeLighting)
        SystemMivanexConfigBackup.SysRedoOne()
        Assert.Equal(nLight1, SystemMivanexConfiguration.ConfigTypeLighting)
        SystemMivanexConfigBackup.SysRedoOne()
        ' The last redo brings back the added accessory, giving a count of nAccess0 + 1. The
        ' stacks return to 3 undo entries and 0 redo entries.
        Assert.Equal(nAccess0 + 1, SystemMivanexConfiguration.AccessoryList(0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL4LW).Count)
        Assert.Equal(3, SystemMivanexConfigBackup.CountInUndo())
        Assert.Equal(0, SystemMivanexConfigBackup.CountInRedo())

        ' A new change after an undo drops what could have been redone
        SystemMivanexConfigBackup.SysUndoOne()
        ' After one undo the redo stack holds one entry, and a new backup empties it.
        ' CHANGE_SYS_MISC only serves as the event here; no value is changed after it.
        SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_MISC)
        Assert.Equal(0, SystemMivanexConfigBackup.CountInRedo())

        ' The backup stacks are shared static state, so they are emptied for the other tests in
        ' the MivanexConfig collection. xUnit does not run those tests in parallel.
        SystemMivanexConfigBackup.SysBackupClearAll()
        Assert.Equal(0, SystemMivanexConfigBackup.CountInUndo())
    End Sub

    ''' <summary>
    ''' Display returns only after the form closes, so the clicks are made from the Shown handler,
    ''' and each handler ends with the button that closes the form. Display returns False on Cancel
    ''' and True on OK.
    ''' </summary>
    <Fact>
    Public Sub AccessoryEditorLeavesTheListUntouchedUntilOK()
        Dim tOptions As New List(Of SystemMivanexConfiguration.MivanexAccessory)
        Dim tOriginal As New List(Of SystemMivanexConfiguration.MivanexAccessory)
        Dim tCurrent As List(Of SystemMivanexConfiguration.MivanexAccessory)
        ' Starts at -1 so that, if the Shown handler never ran, the row count assertion fails.
        Dim nRowsInEditor As Integer = -1
        Dim frm As frmMivanexAccessories

        SystemMivanexConfiguration.Mivanex_PartDescDictionarySetup()
        ' Option 0 is the mirror cube. The current list holds only the inline mount, so adding
        ' option 0 gives two rows.
        tOptions.Add(New SystemMivanexConfiguration.MivanexAccessory(PART_MIRROR_CUBE, SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, True))
        tOptions.Add(New SystemMivanexConfiguration.MivanexAccessory(PART_INLINE_MOUNT, SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.NONE, True))
        tOriginal.Add(New SystemMivanexConfiguration.MivanexAccessory(PART_INLINE_MOUNT, SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.NONE, True))

        ' Cancel: the edited copy is dropped
        tCurrent = tOriginal
        ' A fresh form is used for each run of the editor.
        frm = New frmMivanexAccessories
        AddHandler frm.Shown, Sub(sender As Object, e As EventArgs)
                                  frm.lstOptions.SelectedIndex = 0
                                  frm.butAdd.PerformClick()
                                  nRowsInEditor = frm.lstCurrent.Items.Count
                                  frm.butCancel.PerformClick()
                              End Sub
        ' On Cancel, tCurrent still refers to tOriginal and that list still holds one entry. The
        ' row added in the editor therefore went to a copy.
        Assert.False(frm.Display("Accessories", SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL4LW, tOptions, tCurrent))
        Assert.Equal(2, nRowsInEditor)
        Assert.Same(tOriginal, tCurrent)
        Assert.Equal(1, tOriginal.Count)

        ' OK: a new list comes back (mirror cube added, turned and moved to the top), the
        ' original and the options are as they were
        frm = New frmMivanexAccessories
        AddHandler frm.Shown, Sub(sender As Object, e As EventArgs)
                                  frm.lstOptions.SelectedIndex = 0
                                  frm.butAdd.PerformClick()
                                  ' butHand turns the added mirror cube from CLOCKWISE to
                                  ' ANTICLOCKWISE. butUp then moves it above the inline mount, to
                                  ' index 0.
                                  frm.butHand.PerformClick()
                                  frm.butUp.PerformClick()
                                  nRowsInEditor = frm.lstCurrent.Items.Count
                                  frm.butOK.PerformClick()
                              End Sub
        Assert.True(frm.Display("Accessories", SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL4LW, tOptions, tCurrent))
        ' On OK, tCurrent is replaced by a new list, while tOriginal keeps its single inline
        ' mount.
        Assert.NotSame(tOriginal, tCurrent)
        Assert.Equal(1, tOriginal.Count)
        Assert.Equal(PART_INLINE_MOUNT, tOriginal(0).szPartCode)
        Assert.Equal(2, tCurrent.Count)
        Assert.Equal(PART_MIRROR_CUBE, tCurrent(0).szPartCode)
        Assert.Equal(SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.ANTICLOCKWISE, tCurrent(0).nHand)
        Assert.Equal(PART_INLINE_MOUNT, tCurrent(1).szPartCode)
        ' The option entry is still clockwise, so the turn was made on the added entry and not on
        ' the option object.
        Assert.Equal(SystemMivanexConfiguration.MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, tOptions(0).nHand)
    End Sub

    ''' <summary>
    ''' The grid has Section, an image column, Part number and Cost. The export writes a header line
    ''' plus one line per row, leaves out the image column and puts each field in double quotes. A
    ''' cost header gets the currency symbol in parentheses.
    ''' </summary>
    <Fact>
    Public Sub ExportHoldsEachGridRow()
        ' The currency symbol is the euro sign, which is not ASCII. The file is read back as
        ' UTF-8, so the symbol must come through unchanged.
        Dim szEuro As String = ChrW(&H20AC)
        ' GetTempFileName creates an empty file, which each export overwrites. The Finally block
        ' deletes the file.
        Dim szFile As String = Path.GetTempFileName()
        Dim szLines() As String
        Dim grd As New DataGridView
        Dim colPic As New DataGridViewImageColumn

        Try
            ' Without this setting the grid keeps a blank new-row line, which would add a line and
            ' break the count of 4.
            grd.AllowUserToAddRows = False
            grd.Columns.Add("grdcol0", "Section")
            colPic.HeaderText = "Graphic"
            grd.Columns.Add(colPic)
            grd.Columns.Add("grdcol4", "Part number")
            grd.Columns.Add("grdcol6", "Cost")
            grd.Rows.Add("Camera adapter, C-mount", Nothing, "35-01-00-000", szEuro & "120")
            ' The quotes inside the lens name must be doubled in the output: Lens "LL" becomes
            ' "Lens ""LL""".
            grd.Rows.Add("Lens ""LL""", Nothing, "35-05-00-000", szEuro & "80")
            ' The Totals row has an empty part number, which is written as an empty quoted field.
            grd.Rows.Add("Totals", Nothing, "", szEuro & "200")

            ExcelExport.ExportDataGridViewToCSV(grd, szFile, szEuro, True)
            szLines = File.ReadAllLines(szFile, System.Text.Encoding.UTF8)
            Assert.Equal(4, szLines.Length)
            ' The header drops the image column's "Graphic" and writes the cost heading as "Cost
            ' (€)".
            Assert.Equal("""Section"",""Part number"",""Cost (" & szEuro & ")""", szLines(0))
            Assert.Equal("""Camera adapter, C-mount"",""35-01-00-000"",""" & szEuro & "120""", szLines(1))
            Assert.Equal("""Lens """"LL"""""",""35-05-00-000"",""" & szEuro & "80""", szLines(2))
            Assert.Equal("""Totals"","""",""" & szEuro & "200""", szLines(3))

            ' Without costs the cost column is left out
            ExcelExport.ExportDataGridViewToCSV(grd, szFile, "", False)
            szLines = File.ReadAllLines(szFile, System.Text.Encoding.UTF8)
            Assert.Equal(4, szLines.Length)
            Assert.Equal("""Section"",""Part number""", szLines(0))
            Assert.Equal("""Totals"",""""", szLines(3))
        Finally
            grd.Dispose()
            File.Delete(szFile)
        End Try
    End Sub

End Class
