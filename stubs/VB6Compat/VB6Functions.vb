' Replaces the functions of Microsoft.VisualBasic.Compatibility.VB6 (the VB6 compatibility library, which is not to
' be had here) that ValteLix calls: Format, CopyArray, GetItemData, SetItemData, PixelsToTwipsX/Y, TwipsPerPixelX.
' Module members are reached through the namespace, so callers write VB6.Format(...).

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' The VB6 run-time functions the program calls, done with .NET's own.
    ''' </summary>
    Public Module VB6Functions

#Region "Constants"

        ''' <summary>Twips in one inch (1 twip = 1/20 point).</summary>
        Private Const TWIPS_PER_INCH As Single = 1440

#End Region

#Region "Format"

        ''' <summary>
        ''' Formats a number or date with a VB6 style. The numeric styles the program uses ("0.0#", "0.0##x", "0mm",
        ''' ...) read the same in .NET. A string that reads as a number is formatted as that number, as VB6 did
        ''' (Systems.GetDataActual returns String); other text comes back unchanged, as in VB6. For a date, the VB6 tokens the program uses ("mmmm" month
        ''' name, "AM/PM") become .NET's ("MMMM", "tt"); "mm" after "hh" stays minutes in both.
        ''' </summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            If TypeOf Expression Is String AndAlso Not IsNumeric(Expression) Then
                Return CStr(Expression)
            ElseIf TypeOf Expression Is String Then
                Expression = CDbl(Expression)
            ElseIf TypeOf Expression Is Date Then
                Style = Style.Replace("mmmm", "MMMM").Replace("AM/PM", "tt")
            End If
            Return Strings.Format(Expression, Style)
        End Function

#End Region

#Region "Arrays"

        ''' <summary>
        ''' Returns a copy of the array, so changing the copy leaves the source as it was.
        ''' </summary>
        Public Function CopyArray(ByVal Source As Array) As Array
            Return CType(Source.Clone(), Array)
        End Function

#End Region

#Region "List and combo item data"

        ''' <summary>
        ''' The number stored with item nIndex of a ListBox or ComboBox by SetItemData or a New ListBoxItem;
        ''' 0 for an item added as plain text.
        ''' </summary>
        Public Function GetItemData(ByVal ctl As Control, ByVal nIndex As Integer) As Integer
            Dim oItem As Object = ListItems(ctl)(nIndex)

            If TypeOf oItem Is ListBoxItem Then
                Return DirectCast(oItem, ListBoxItem).nItemData
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Stores nData with item nIndex of a ListBox or ComboBox. A plain text item is replaced by a ListBoxItem
        ''' with the same text, so the list still shows that text.
        ''' </summary>
        Public Sub SetItemData(ByVal ctl As Control, ByVal nIndex As Integer, ByVal nData As Integer)
            Dim lstItems As System.Collections.IList = ListItems(ctl)
            Dim oItem As Object = lstItems(nIndex)

            If TypeOf oItem Is ListBoxItem Then
                DirectCast(oItem, ListBoxItem).nItemData = nData
            Else
                lstItems(nIndex) = New ListBoxItem(oItem.ToString(), nData)
            End If
        End Sub

        ''' <summary>
        ''' The item collection of a ComboBox, or of a ListBox (CheckedListBox included).
        ''' </summary>
        Private Function ListItems(ByVal ctl As Control) As System.Collections.IList
            If TypeOf ctl Is ComboBox Then
                Return DirectCast(ctl, ComboBox).Items
            End If
            Return DirectCast(ctl, ListBox).Items
        End Function

#End Region

#Region "Screen units"

        ''' <summary>
        ''' Twips per screen pixel across, from the screen's horizontal resolution (15 at 96 dpi).
        ''' </summary>
        Public Function TwipsPerPixelX() As Single
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return TWIPS_PER_INCH / g.DpiX
            End Using
        End Function

        ''' <summary>
        ''' Twips per screen pixel down, from the screen's vertical resolution.
        ''' </summary>
        Private Function TwipsPerPixelY() As Single
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return TWIPS_PER_INCH / g.DpiY
            End Using
        End Function

        ''' <summary>A horizontal distance in pixels, in twips.</summary>
        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixelX()
        End Function

        ''' <summary>A vertical distance in pixels, in twips.</summary>
        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * TwipsPerPixelY()
        End Function

#End Region

    End Module

End Namespace
