''' <summary>
''' Builds the columns of the program's grids: plain text, link, button and image columns, each with
''' its header, width, alignment, visibility and font.
''' </summary>
Module DataGridViewRoutines

    ''' <summary>
    ''' A text column. szFormat is the cell format, used only for floating-point data; an empty
    ''' font name keeps the grid's font.
    ''' </summary>
    Public Function DGV_CreateCol(ByVal szHeader As String, ByVal szFormat As String, ByVal nWidth As Integer, _
                                  ByVal nAlignment As Integer, ByVal bFloatPoint As Boolean, ByVal bVisible As Boolean, _
                                  ByVal szFontName As String, ByVal nFontSize As Single, ByVal nFontStyle As FontStyle) As DataGridViewTextBoxColumn
        Dim col As New DataGridViewTextBoxColumn

        DGV_ColSetup(col, szHeader, nWidth, nAlignment, bVisible, szFontName, nFontSize, nFontStyle)
        If bFloatPoint Then col.DefaultCellStyle.Format = szFormat
        Return col
    End Function

    Public Function DGV_CreateColLink(ByVal szHeader As String, ByVal nWidth As Integer, ByVal nAlignment As Integer, _
                                      ByVal bVisible As Boolean, ByVal szFontName As String, ByVal nFontSize As Single, _
                                      ByVal nFontStyle As FontStyle) As DataGridViewLinkColumn
        Dim col As New DataGridViewLinkColumn

        DGV_ColSetup(col, szHeader, nWidth, nAlignment, bVisible, szFontName, nFontSize, nFontStyle)
        CType(col.CellTemplate, DataGridViewLinkCell).TrackVisitedState = False
        Return col
    End Function

    Public Function DGV_CreateColButton(ByVal szHeader As String, ByVal nWidth As Integer, ByVal bVisible As Boolean) As DataGridViewButtonColumn
        Dim col As New DataGridViewButtonColumn

        DGV_ColSetup(col, szHeader, nWidth, DataGridViewContentAlignment.MiddleCenter, bVisible, "", 0, FontStyle.Regular)
        Return col
    End Function

    Public Function DGV_CreatColGraphics(ByVal szHeader As String, ByVal nWidth As Integer, ByVal nAlignment As Integer, _
                                         ByVal bVisible As Boolean) As DataGridViewImageColumn
        Dim col As New DataGridViewImageColumn

        DGV_ColSetup(col, szHeader, nWidth, nAlignment, bVisible, "", 0, FontStyle.Regular)
        col.ImageLayout = DataGridViewImageCellLayout.Zoom
        Return col
    End Function

    ''' <summary>
    ''' An alignment that is not a DataGridViewContentAlignment value (a caller passes a flag) is
    ''' left at the column's default.
    ''' </summary>
    Private Sub DGV_ColSetup(ByVal col As DataGridViewColumn, ByVal szHeader As String, ByVal nWidth As Integer, _
                             ByVal nAlignment As Integer, ByVal bVisible As Boolean, ByVal szFontName As String, _
                             ByVal nFontSize As Single, ByVal nFontStyle As FontStyle)
        col.HeaderText = szHeader
        col.Name = szHeader
        If nWidth > 0 Then col.Width = nWidth
        col.Visible = bVisible
        If [Enum].IsDefined(GetType(DataGridViewContentAlignment), nAlignment) Then
            col.DefaultCellStyle.Alignment = CType(nAlignment, DataGridViewContentAlignment)
        End If
        If szFontName <> "" And nFontSize > 0 Then
            col.DefaultCellStyle.Font = New Font(szFontName, nFontSize, nFontStyle)
        End If
    End Sub

End Module
