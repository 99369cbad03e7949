''' <summary>
''' Helpers for the specification's entry boxes.
''' </summary>
Module DataEntry

    ''' <summary>
    ''' Selects the whole text, so typing replaces the value the box shows.
    ''' </summary>
    Public Sub TextSelectAll(ByVal txtBox As TextBox)
        txtBox.SelectionStart = 0
        txtBox.SelectionLength = Len(txtBox.Text)
    End Sub

End Module
