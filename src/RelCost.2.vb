Partial Module RelCost

    ''' <summary>
    ''' Adds a part's 3D model to the list the cost grid downloads, once per file; a part with no
    ''' model file adds nothing. The first model fills the empty element the grid fill leaves at 0.
    ''' </summary>
    Private Sub Model3DInfoToDict(ByVal szPartName As String, ByVal szPartDesc As String, _
                                  ByVal szFile As String, ByVal szRemotePath As String)
        If Trim(szFile) = "" Or mcol3DModels.Contains(szFile) Then Exit Sub
        If mcol3DModels.Count > 0 Then ReDim Preserve mt3DModels(mcol3DModels.Count)
        mt3DModels(mcol3DModels.Count) = New Models3DMultiple.Model3DInfo(szPartName, szPartDesc, szFile, szRemotePath)
        mcol3DModels.Add(szFile, szFile)
    End Sub

End Module
