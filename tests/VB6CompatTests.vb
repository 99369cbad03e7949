''' <summary>
''' The VB6 compatibility stand-in (stubs/VB6Compat) doing what the program relies on: Format with a numeric style
''' and with the date style of PrintData/WebEmail, item data on a list, and the check-box array's event as frmMain
''' handles it.
''' </summary>
Public Class VB6CompatTests

    <Fact>
    Public Sub Format_NumericStyle_RoundsAndKeepsSuffix()
        Assert.Equal("12.35mm", Compatibility.VB6.Format(12.3456!, "0.0#mm"))
        ' Systems.GetDataActual hands PrintData its numbers as text.
        Assert.Equal("12.35mm", Compatibility.VB6.Format("12.3456", "0.0#mm"))
    End Sub

    <Fact>
    Public Sub Format_DateStyle_GivesMonthNameAndAmPm()
        Dim dt As New Date(2024, 3, 5, 14, 7, 0)

        Assert.Equal("Tuesday, March 05, 2024 02:07 PM",
                     Compatibility.VB6.Format(dt, "dddd, mmmm dd, yyyy hh:mm AM/PM"))
    End Sub

    <Fact>
    Public Sub SetItemData_OnListBox_IsReadBackAndKeepsText()
        Using lst As New ListBox()
            lst.Items.Add("F/2.8")
            lst.Items.Add("F/4")

            Compatibility.VB6.SetItemData(lst, 1, 7)

            Assert.Equal(7, Compatibility.VB6.GetItemData(lst, 1))
            Assert.Equal(0, Compatibility.VB6.GetItemData(lst, 0))
            Assert.Equal("F/4", lst.Items(1).ToString())
        End Using
    End Sub

    <Fact>
    Public Sub CheckBoxArray_CheckStateChanged_LeadsBackToTheBox()
        Using components As New System.ComponentModel.Container()
            Dim chkResShowCols As New Compatibility.VB6.CheckBoxArray(components)
            Dim chk As New CheckBox()
            Dim nIndex As Short = -1
            Dim bChecked As Boolean = False

            chkResShowCols.SetIndex(chk, 2)
            ' As frmMain.chkResShowCols_CheckStateChanged: index from the sender, then the box by index.
            AddHandler chkResShowCols.CheckStateChanged,
                Sub(eventSender As Object, eventArgs As EventArgs)
                    nIndex = chkResShowCols.GetIndex(eventSender)
                    bChecked = (chkResShowCols.Item(nIndex).CheckState = CheckState.Checked)
                End Sub

            chk.CheckState = CheckState.Checked

            Assert.Equal(2S, nIndex)
            Assert.True(bChecked)
            chk.Dispose()
        End Using
    End Sub

End Class
