''' <summary>
''' Writes a parts grid to a comma separated (.csv) file that a spreadsheet opens. There is no
''' spreadsheet automation here, so the file is plain text.
''' </summary>
Module ExcelExport

    ''' <summary>
    ''' Offers a save dialog, then writes the Mivanex parts grid of system lSys to the chosen file.
    ''' </summary>
    Public Sub ExportDataGridViewToExcel_Mivanex(ByVal lSys As Long, ByVal grdToExport As DataGridView, _
                                                 ByVal szCurrSymb As String, ByVal bHasCosts As Boolean)
        Dim dlgSave As New SaveFileDialog

        With dlgSave
            .Title = "Export the parts list"
            .Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*"
            .DefaultExt = "csv"
            .AddExtension = True
            .OverwritePrompt = True
            .FileName = "Mivanex parts list " & Trim(Systems.GetSysDataLensPartNos(CInt(lSys))).Replace("/", "-") & ".csv"
            If .ShowDialog() = DialogResult.OK Then
                Try
                    ExportDataGridViewToCSV(grdToExport, .FileName, szCurrSymb, bHasCosts)
                Catch ex As Exception
                    MsgBox("The parts list could not be written to " & .FileName & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
                End Try
            End If
        End With
        dlgSave.Dispose()

    End Sub

    ''' <summary>
    ''' One line of column headers, then one line per grid row. Only visible text columns are
    ''' written (pictures are left out; the cost column only when there are costs, its header
    ''' naming the currency). Fields are quoted, so commas and line breaks stay in their cell.
    ''' UTF-8 with a byte order mark keeps the currency sign readable.
    ''' </summary>
    Public Sub ExportDataGridViewToCSV(ByVal grdToExport As DataGridView, ByVal szFilePath As String, _
                                      ByVal szCurrSymb As String, ByVal bHasCosts As Boolean)
        Dim colsOut As New List(Of DataGridViewColumn)
        Dim szFields As New List(Of String)
        Dim szHdr As String
        Dim swOut As StreamWriter

        For Each col As DataGridViewColumn In grdToExport.Columns
            If col.Visible And Not TypeOf col Is DataGridViewImageColumn _
                And (bHasCosts Or col.HeaderText <> "Cost") Then colsOut.Add(col)
        Next

        swOut = New StreamWriter(szFilePath, False, New System.Text.UTF8Encoding(True))
        Try
            For Each col As DataGridViewColumn In colsOut
                szHdr = col.HeaderText
                If szHdr = "Cost" And szCurrSymb <> "" Then szHdr = szHdr & " (" & szCurrSymb & ")"
                szFields.Add(CSVField(szHdr))
            Next
            swOut.WriteLine(String.Join(",", szFields))

            For Each row As DataGridViewRow In grdToExport.Rows
                If Not row.IsNewRow Then
                    szFields.Clear()
                    For Each col As DataGridViewColumn In colsOut
                        szFields.Add(CSVField(row.Cells(col.Index).Value))
                    Next
                    swOut.WriteLine(String.Join(",", szFields))
                End If
            Next
        Finally
            swOut.Close()
        End Try

    End Sub

    Private Function CSVField(ByVal oValue As Object) As String
        Dim szValue As String = ""
        If oValue IsNot Nothing AndAlso Not IsDBNull(oValue) Then szValue = oValue.ToString()
        Return """" & szValue.Replace("""", """""") & """"
    End Function

End Module
