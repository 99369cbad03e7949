Partial Module SystemMagXConfiguration

#Region "MagX Definitions - Common Grid Functions"

    '****************************************************************************************
    '*** MX_SplitCost
    '*** show last created desc as a row in the parts grid, note its 3D model, cleanup desc
    '****************************************************************************************
    ''' <summary>
    ''' The mag.x twin of RelCost.SplitCost. szDesc is one line "part TAB description TAB count TAB
    ''' cost CRLF" as MX_GetCostGrXItem writes it; the row gets description, part, count, cost and
    ''' "Download" when the part has a 3D model, in the RES_COLS_MAGX order, on the colBack
    ''' background. The model file goes in the model cell's Tag and, once per file, into t3DModels and
    ''' col3DModels (keyed by file) for the "All files" download. A blank szDesc adds no row. nRow
    ''' moves on past an added row, and szDesc is cleared for the next part either way.
    ''' </summary>
    Public Sub MX_SplitCost(ByRef nRow As Short, _
                            ByRef grdCostsNet As System.Windows.Forms.DataGridView, _
                            ByRef szDesc As String, _
                            ByVal sz3DModel As String, _
                            ByVal colBack As System.Drawing.Color, _
                            ByRef t3DModels() As Models3DMultiple.Model3DInfo, _
                            ByRef col3DModels As Microsoft.VisualBasic.Collection)

        Dim szParts As String()
        Dim nParts(RES_COLS_MAGX.enCC4_SOLIDMODEL) As String

        '*** if szdesc blank, dont update grid
        If Trim(szDesc) <> "" Then
            szParts = Split(szDesc, vbTab)
            sz3DModel = Trim(sz3DModel)
            ' The part number is field 0 of the line but column 1 of the grid, and the description
            ' field 1 but column 0.
            nParts(RES_COLS_MAGX.enCC0_COMPONENT) = szParts(1)
            nParts(RES_COLS_MAGX.enCC1_PARTCODE) = szParts(0)
            nParts(RES_COLS_MAGX.enCC2_QUANTITY) = szParts(2)
            ' Strips the trailing CRLF from the cost field.
            nParts(RES_COLS_MAGX.enCC3_COST) = MX_SplitCostCleanup(szParts(3))
            If sz3DModel = "" Then
                nParts(RES_COLS_MAGX.enCC4_SOLIDMODEL) = ""
            Else
                nParts(RES_COLS_MAGX.enCC4_SOLIDMODEL) = "Download"
            End If

            With grdCostsNet
                .Rows.Add()
                With .Rows(nRow)
                    .DefaultCellStyle.BackColor = colBack
                    .SetValues(nParts)
                    With .Cells(RES_COLS_MAGX.enCC4_SOLIDMODEL)
                        If sz3DModel = "" Then
                            .Tag = ""
                            .ToolTipText = "no model file yet"
                        Else
                            .Tag = sz3DModel
                            .ToolTipText = sz3DModel
                        End If
                    End With
                End With
            End With

            '*** one entry per model file for the download of all files
            If sz3DModel <> "" And Not col3DModels.Contains(sz3DModel) Then
                ReDim Preserve t3DModels(col3DModels.Count)
                t3DModels(col3DModels.Count) = New Models3DMultiple.Model3DInfo(nParts(RES_COLS_MAGX.enCC1_PARTCODE), _
                        nParts(RES_COLS_MAGX.enCC0_COMPONENT), sz3DModel, Models3DMultiple.Model3DFilePathRemoteMagX())
                col3DModels.Add(sz3DModel, sz3DModel)
            End If

            '*** next row
            nRow = CShort(nRow + 1)
        End If

        ' Every MX_GetCost* appends to szDesc, so it is cleared for the next part.
        szDesc = ""
    End Sub

#End Region

End Module
