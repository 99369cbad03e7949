' Replaces ListBoxItem of Microsoft.VisualBasic.Compatibility.VB6 (the VB6 compatibility library, which is not to be
' had here): a list or combo item that carries a number (VB6's ItemData) beside its text.

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' An item for ListBox, CheckedListBox and ComboBox with its text and a number, read and written through
    ''' GetItemData/SetItemData. ToString gives the text, which is what lists show, owner-drawn ones included
    ''' (FormFormat draws Items(i).ToString()).
    ''' </summary>
    Public Class ListBoxItem

        Friend szItemString As String
        Friend nItemData As Integer

        Public Sub New(ByVal szItem As String, Optional ByVal nData As Integer = 0)
            szItemString = szItem
            nItemData = nData
        End Sub

        Public Overrides Function ToString() As String
            Return szItemString
        End Function

    End Class

End Namespace
