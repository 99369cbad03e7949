Partial Public Class frmMivanexConfiguration
    Inherits System.Windows.Forms.Form

#Region "Results_GridUpdate"

    ''' <summary>
    ''' Fills the quantity, cost, weight, length and 3D model columns of one parts-list row from the
    ''' part number. As in the mag.x parts list, the row shows the unit cost and weight, while the
    ''' running totals grow by nQuantity times them. sz3DModel returns the part's model file as the
    ''' server holds it (Model3DFileName, "" for none), which is recorded once for the "All Files"
    ''' download of the totals row. A part missing from the price or parts list counts as 0.
    ''' </summary>
    Private Sub UpdateResGridFindCostWeightLengthLink(ByVal szPartNo As String, ByVal szText() As String, _
            ByRef sz3DModel As String, ByVal nQuantity As Integer, _
            ByRef sCostCuml As Single, ByRef sWeightCuml As Single)

        Dim tPart As PartsList.PartListData = PartsList.PartListGetName(szPartNo)
        Dim sCost As Single = GetCostMivanex(szPartNo)

        sCostCuml = sCostCuml + (nQuantity * sCost)
        sWeightCuml = sWeightCuml + (nQuantity * tPart.sMivanexWeight)

        szText(RES_COLS_MIVANEX.RC6_Qty) = CStr(nQuantity)
        szText(RES_COLS_MIVANEX.RC7_Price) = GetCurrSymbMivanex() & CStr(sCost)
        szText(RES_COLS_MIVANEX.RC8_Weight) = Format(tPart.sMivanexWeight, "0g")
        szText(RES_COLS_MIVANEX.RC9_Length) = Format(SystemMivanexConfiguration.partLength(tPart), "0mm")

        sz3DModel = Models3DSingle.Model3DFileName(Trim(PartsList.PartListModel3D(szPartNo)))
        If sz3DModel = "" Then
            szText(RES_COLS_MIVANEX.RC9_SOLIDMODEL) = ""
        Else
            szText(RES_COLS_MIVANEX.RC9_SOLIDMODEL) = "Download"
            '*** one entry per model file for the download of all files
            If Not mcol3DModels.Contains(sz3DModel) Then
                ReDim Preserve mt3DModels(mcol3DModels.Count)
                mt3DModels(mcol3DModels.Count) = New Models3DMultiple.Model3DInfo(szPartNo, _
                        szText(RES_COLS_MIVANEX.RC3_COMPONENT), sz3DModel, Models3DMultiple.Model3DFilePathRemoteMivanex())
                mcol3DModels.Add(sz3DModel, sz3DModel)
            End If
        End If

    End Sub

#End Region

End Class
