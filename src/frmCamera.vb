''' <summary>
''' Runs a modal camera picker: Display shows the form, then hands back the chosen camera number
''' through its ByRef argument and returns whether a choice was confirmed. On load, CameraData fills
''' the grid. A cell click then does one of three things: it picks a camera and closes the dialog,
''' starts a 3D model download for that camera, or, while the PDF preview box is ticked, sends the
''' current camera to a child frmPDFPreview. mbShowPreview and mchildFrmPreviewPDF are the shared
''' state linking the checkbox, cell clicks and form closing. PrepForDownLoad and CameraInfo build
''' the download entry used by both the single-camera and all-camera downloads.
''' </summary>
Public Class frmCamera

	Private mbDuringLoad As Boolean = False
	Private mbUpdate As Boolean = False ' sending user requested update
	Private mbShowPreview As Boolean = False

	Private mnSelIndex As Integer = 0

	Private mchildFrmPreviewPDF As frmPDFPreview

	Public Function Display(ByRef nSelindex As Integer) As Boolean

		mbDuringLoad = True
		' Reset here so a reused form does not return a stale True; only the select-column click
		' or OK sets it again.
		mbUpdate = False
		Me.ShowDialog()
		' mnSelIndex is not reset in Display, so closing without picking returns the previous
		' choice (0 on first use).
		nSelindex = mnSelIndex

		Return mbUpdate

	End Function

	Public Sub PreviewClosed()

		' Unticking fires chkEnablePDFPreview_CheckedChanged, which closes the preview and clears
		' its reference.
		Me.chkEnablePDFPreview.Checked = False

	End Sub


#Region " User dialog defaults and values "


	Private Sub Do3ShowPDF()
		Dim nCameraNos As Integer

		nCameraNos = CameraNosCurrent()
		CameraData.CameraPDFLoad(nCameraNos)
	End Sub

	Private Sub DownloadAllCameras()
		Dim astudyitems() As Models3DMultiple.Model3DInfo
		Dim szTargetLocal As String
		Dim szTargetLoadPath As String
		Dim nPnts As Short
		Dim nCtrPnts As Short
		Dim nCtrUpdgPnts As Integer
		Dim oStudyInfo As Models3DMultiple.Model3DInfo

		szTargetLoadPath = ""
		szTargetLocal = Models3DMultiple.Model3DFilePathLocal()(0)

		nPnts = CameraData.TotalCameras
		' Starting at -1 makes the first camera with a model file land at index 0; cameras without
		' a file are skipped. For example, if only cameras 1 and 3 have files, they fill indexes 0
		' and 1.
		nCtrUpdgPnts = -1
		For nCtrPnts = 1 To nPnts
			' szTargetLoadPath is overwritten on each call, so the dialog gets the remote path
			' from the last camera processed.
			oStudyInfo = PrepForDownLoad(nCtrPnts, szTargetLoadPath)
			If oStudyInfo.szFile <> "" Then
				nCtrUpdgPnts += 1
				If nCtrUpdgPnts = 0 Then
					ReDim astudyitems(0)
				Else
					ReDim Preserve astudyitems(nCtrUpdgPnts)
				End If
				astudyitems(nCtrUpdgPnts) = oStudyInfo
			End If
		Next

		Models3DMultiple.Model3DDownloadDialog(szTargetLoadPath, szTargetLocal, Models3DMultiple.enFile3DFamily.f0_STANDARD, "", astudyitems, "for all cameras")

	End Sub

	Private Function PrepForDownLoad(ByVal nPart As Short, ByRef szPathSrcRemote As String) As Models3DMultiple.Model3DInfo

		Dim szFile As String = ""
		Dim szPartNos As String = ""
		Dim szPartDesc As String = ""

		' This default remote path is set before Camera3DModelFile receives it.
		szPathSrcRemote = Models3DMultiple.Model3DFilePathRemoteCameraPCO

		CameraInfo(nPart, szPartNos, szPartDesc)
		CameraData.Camera3DModelFile(nPart, szFile, szPathSrcRemote)

		' Fields are assigned through the implicit function-name variable, which becomes the
		' return value.
		PrepForDownLoad.szFile = szFile
		PrepForDownLoad.szPartName = szPartNos
		PrepForDownLoad.szPartDesc = szPartDesc
		PrepForDownLoad.szTempSrcRemotePath = szPathSrcRemote

	End Function


	Private Sub CameraInfo(ByVal nPart As Integer, ByRef szPartNos As String, ByRef szPartDesc As String)

		Dim oCurrCamera As Camera
		Dim nAdaptNameLen As Integer = 3

		oCurrCamera = CameraData.GetCamera(nPart)
		szPartNos = oCurrCamera.PartNos
		' The adaptor code sets how many leading characters of the adaptor name are kept: 1 for
		' codes 0, 1 and 6, 6 for code 9, otherwise 3. With name "ABC" and code 2, the result is
		' "..ABC/" plus the first three adaptor-name characters and a space.
		Select Case oCurrCamera.CameraAdaptor
			Case 0, 1, 6
				nAdaptNameLen = 1
			Case 9
				nAdaptNameLen = 6
		End Select
		szPartDesc = ".." & oCurrCamera.CameraName.Trim & "/" & Strings.Left(ValteLixConsts.GetCameraAdapterName(oCurrCamera.CameraAdaptor), nAdaptNameLen) & " "
		oCurrCamera = Nothing

	End Sub

#End Region

#Region " Screen and control layout "

	Private Sub RefreshCaptionsCtrlVis()

		With tlbbu3DDownloadStep
			.Visible = True
			.Text = "All 3D" & vbCrLf & "STEP" & vbCrLf & "files"
		End With

	End Sub

	Private Function CameraNosCurrent() As Integer

		With grdCameraType
			' The camera number comes from the row header cell, not the row index, so the header
			' must hold a number that fits in a Short.
			CameraNosCurrent = CShort(.Rows(.CurrentRow.Index).HeaderCell.Value)
		End With

	End Function

	Private Sub CameraInfoCurrent(ByRef nPart As Integer, ByRef szPartNos As String)

		nPart = CameraNosCurrent()
		' A camera number of 0 means no camera, and szPartNos is left as the caller passed it.
		If nPart = 0 Then
			Exit Sub
		End If

		With CameraData.GetCamera(nPart)
			szPartNos = .CameraName
		End With

	End Sub

#End Region

#Region " Button and GUI events "

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

		mbUpdate = False
		Me.Close()

	End Sub

	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

		mbUpdate = True
		Me.Close()

	End Sub

	Private Sub frmCamera_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

		Dim oApp As New CSApplication

		' An open preview is force-unloaded rather than closed through the checkbox path.
		If mbShowPreview Then
			mchildFrmPreviewPDF.ForceUnload()
			mchildFrmPreviewPDF = Nothing
			' The form is kept for the next Display, so it must not reopen with the box ticked and no preview.
			Me.chkEnablePDFPreview.Checked = False
		End If

		' Saves the window position that FormPosnGet restores on the next load.
		oApp.FormPosnSave(Me, False, 0)

	End Sub

	Private Sub frmCamera_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim oApp As New CSApplication
		oApp.FormPosnGet(Me, False)

		Me.Icon = frmMain.Icon

		FormFormat.ExUIUpdt_ReStyleFormCtrls(Me, True, True)

		CameraData.CamerasDisplay(Me.grdCameraType)

		' The title names the maker only when every listed camera shares one.
		If CameraData.CameraMakerIsUnique = True Then
			Me.Text = CameraData.CameraMakerUniqueName & " Camera Selector"
		End If

		RefreshCaptionsCtrlVis()

		If CameraData.CameraDataSheetsAvailable() = False Then
		End If

		mbDuringLoad = False

	End Sub

	Private Sub frmCamera_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

	End Sub

	Private Sub grdCameraType_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCameraType.CellClick

		Dim nPart As Integer
		Dim szPartNos As String = ""

		Dim szPathTmp As String
		Dim szPathLoad As String
		Dim oAstudyitems() As Models3DMultiple.Model3DInfo

		' RowIndex is -1 for header clicks, which are ignored by every branch here.
		If e.RowIndex >= 0 And e.ColumnIndex = CameraDataCols.enCDC_Select Then
			' Takes the camera number column, not the row index, so the chosen camera survives
			' re-sorting.
			mnSelIndex = grdCameraType.Rows(e.RowIndex).Cells(CameraDataCols.enCDC_SysNos).Value
			mbUpdate = True
			Me.Close()
		ElseIf e.RowIndex >= 0 And e.ColumnIndex = CameraDataCols.enCDC_3DStep Then
			' Uses the grid's current row rather than e.RowIndex to find the camera.
			nPart = CameraNosCurrent()

			ReDim oAstudyitems(0)
			szPathTmp = ""
			szPathLoad = Models3DMultiple.Model3DFilePathLocal()(0)
			oAstudyitems(0) = PrepForDownLoad(CShort(nPart), szPathTmp)

			' The download dialog opens only when the camera has a 3D model file.
			If oAstudyitems(0).szFile <> "" Then
				Models3DMultiple.Model3DDownloadDialog(szPathTmp, szPathLoad, Models3DMultiple.enFile3DFamily.f0_STANDARD, "", oAstudyitems, _
						"for selected camera")
			End If

			' Download clicks never reach the preview update below.
			Exit Sub
		End If

		If mbShowPreview = False Then
			Exit Sub
		End If

		If e.RowIndex >= 0 Then
			CameraInfoCurrent(nPart, szPartNos)
			mchildFrmPreviewPDF.PDFUpdateCamera(nPart, szPartNos)
			Exit Sub
		End If
	End Sub

	Private Sub grdCameraType_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCameraType.CellDoubleClick


	End Sub

	Private Sub chkEnablePDFPreview_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnablePDFPreview.CheckedChanged
		Dim nPart As Integer
		Dim szPartNos As String = ""

		If chkEnablePDFPreview.Checked = True Then
			mbShowPreview = True
		Else
			mbShowPreview = False
		End If

		lblPDFPreview.Visible = mbShowPreview

		' A new preview window is created each time the box is ticked; unticking closes it and
		' drops the reference.
		If mbShowPreview = True Then
			CameraInfoCurrent(nPart, szPartNos)
			mchildFrmPreviewPDF = New frmPDFPreview
			mchildFrmPreviewPDF.DisplayCamera(nPart, szPartNos, Me)
		Else
			If mchildFrmPreviewPDF IsNot Nothing Then
				mchildFrmPreviewPDF.Close()
				mchildFrmPreviewPDF = Nothing
			End If
		End If

	End Sub

	Private Sub tlbbuViewPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuViewPDF.Click

		Do3ShowPDF()

	End Sub
	Private Sub tlbbuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuClose.Click

		Me.Close()

	End Sub

	Private Sub tlbTools_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbTools.Click

		' Centres this form over the main window, offset by the main toolbar's height.
		DemoModeCenterChild(frmMain, frmMain.tlbTools.Height, Me)

	End Sub


	Private Sub pnlStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlStatus.Click

		DemoModeCenterChild(frmMain, frmMain.tlbTools.Height, Me)

	End Sub

	Private Sub tlbbu3DDownloadStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbu3DDownloadStep.Click

		DownloadAllCameras()

	End Sub
#End Region

End Class
