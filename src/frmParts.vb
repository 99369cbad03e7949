''' <summary>
''' Accessory list. The type list sets PartsList.DisplayType, the product line PartsListDisplay
''' shows; Load PDF opens the current accessory's datasheet and a click on a 3D model link offers
''' its download.
''' </summary>
Public Class frmParts

    ''' <summary>
    ''' Shows the accessory list modally and turns clicks on it into datasheet and 3D model actions
    ''' for the clicked row's part. Load sets the type combo to the stored PartsList.DisplayType and
    ''' fills the grid for it, while later type changes store the new type and fill the grid again.
    ''' The PDF button and the two model-link columns both find a row's part through PartNosOfRow,
    ''' which reads the row header rather than the row index.
    ''' </summary>
    Private mbDuringLoad As Boolean = False

    Public Sub Display()

        Me.ShowDialog()

    End Sub

#Region " Screen and control layout "

    ''' <summary>
    ''' The row header holds the unsorted row number from 1, so a row still finds its part after
    ''' sorting.
    ''' </summary>
    Private Function PartNosOfRow(ByVal nRow As Integer) As Short

        ' The header is 1-based and the converter takes a 0-based unsorted row, so a header of 3
        ' looks up unsorted row 2.
        PartNosOfRow = CShort(PartsList.CnvUnsortedRowToPartNos(CInt(Me.grdPartsList.Rows(nRow).HeaderCell.Value) - 1))

    End Function

    Private Sub PartModel3DDownload(ByVal nPart As Short, ByVal nPartCol As PartsList.PartListCols)
        Dim tPart As PartsList.PartListData
        Dim szModel As String = ""
        Dim szRemotePath As String = ""
        Dim file3DFamily As Models3DMultiple.enFile3DFamily
        Dim oAstudyitems(0) As Models3DMultiple.Model3DInfo

        tPart = PartsList.PartListGet(nPart)
        ' Parts3DModelFile fills szModel and szRemotePath for the clicked column's format; an
        ' empty model name means there is nothing to offer.
        PartsList.Parts3DModelFile(nPart, nPartCol, tPart.nPartListTypeU, szModel, szRemotePath)
        If szModel = "" Then
            Exit Sub
        End If

        ' Only the MAGX and MIVANEX product lines have their own file family; every other type
        ' uses the standard one.
        Select Case tPart.nPartListTypeU
            Case PartsList.PartListTypes.enPLT_MAGX
                file3DFamily = Models3DMultiple.enFile3DFamily.f1_MAGX
            Case PartsList.PartListTypes.enPLT_MIVANEX
                file3DFamily = Models3DMultiple.enFile3DFamily.f2_MIVANEX
            Case Else
                file3DFamily = Models3DMultiple.enFile3DFamily.f0_STANDARD
        End Select

        ' The download dialog takes a list of models, here an array of one, and saves to the local
        ' model folder.
        oAstudyitems(0) = New Models3DMultiple.Model3DInfo(tPart.szPartCode, tPart.szDesc, szModel, szRemotePath)
        Models3DMultiple.Model3DDownloadDialog(szRemotePath, Models3DMultiple.Model3DFilePathLocal(), file3DFamily, "", oAstudyitems, "for selected accessory")

    End Sub

#End Region

#Region " Button and GUI events "

    Private Sub frmParts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oApp As New CSApplication

        mbDuringLoad = True
        oApp.FormPosnGet(Me, False)

        Me.Icon = frmMain.Icon

        FormFormat.ExUIUpdt_ReStyleFormCtrls(Me, True, True)

        Me.tlbCmbPartTypes.SelectedIndex = PartsList.DisplayType
        PartsList.PartsListDisplay(True, Me.grdPartsList, PartsList.DisplayType)

        mbDuringLoad = False

    End Sub

    Private Sub frmParts_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim oApp As New CSApplication

        oApp.FormPosnSave(Me, False, 0)

    End Sub

    Private Sub tlbCmbPartTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbCmbPartTypes.SelectedIndexChanged

        ' Setting SelectedIndex in Load raises this event; without the guard the grid would be
        ' filled a second time with the other flag.
        If mbDuringLoad Then Exit Sub

        PartsList.DisplayType = Me.tlbCmbPartTypes.SelectedIndex
        PartsList.PartsListDisplay(False, Me.grdPartsList, PartsList.DisplayType)

    End Sub

    Private Sub grdPartsList_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPartsList.CellClick

        ' A click on the column header row gives RowIndex -1, which has no part.
        If e.RowIndex < 0 Then Exit Sub

        ' Grid column n - 1 holds item n of PartListCols.
        Select Case e.ColumnIndex + 1
            ' Only the two model-link columns start a download; clicks in other columns do
            ' nothing.
            Case PartsList.PartListCols.enPLC_3DStep, PartsList.PartListCols.enPLC_3DParaSolid
                PartModel3DDownload(PartNosOfRow(e.RowIndex), e.ColumnIndex + 1)
        End Select

    End Sub

    Private Sub tlbbuViewPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuViewPDF.Click

        ' An empty list (e.g. a type with no accessories) has no current row.
        If Me.grdPartsList.CurrentRow Is Nothing Then
            Exit Sub
        End If
        PartsList.PartsListPDFLoad(PartNosOfRow(Me.grdPartsList.CurrentRow.Index))

    End Sub

    Private Sub tlbbuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuClose.Click

        Me.Close()

    End Sub

#End Region

End Class
