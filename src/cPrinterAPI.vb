''' <summary>
''' The printer utility of the old print path: text placed at page positions (x, y in the page's
''' units), kept in order for the page that prints them.
''' </summary>
Public Class cPrinterAPI

    Public Structure PrintTextItem
        Dim szText As String
        Dim sX As Single
        Dim sY As Single
    End Structure

    Private mtItems As New List(Of PrintTextItem)

    Public Sub PrintText(ByVal szText As String, ByVal sX As Single, ByVal sY As Single)
        Dim tItem As PrintTextItem

        tItem.szText = szText
        tItem.sX = sX
        tItem.sY = sY
        mtItems.Add(tItem)
    End Sub

End Class
