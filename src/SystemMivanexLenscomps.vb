Option Explicit On

Imports System
Imports ValteLix.Lenses

Module SystemMivanexLensComps


	''' <summary>
	''' This creates the Objective and CamTube components for lens combos. This should be called each time the application is opened.
	''' Hopefully this will be an adaptive method, they will always be output, with no init call, but if a part number is added, their 
	''' needs to be an addition :-( and unfortnuately the AFOCAL curve needs to be created again!. OK Maybe a bit of funny business!
	''' </summary>
	''' <remarks></remarks>
	Public Sub SetupMivaNexLensCompsNew(ByRef tLensObjStandard() As ValteLix.SystemMivanex.TempLensDataMivanexComp, ByRef tLensObjMicroscope() As ValteLix.SystemMivanex.TempLensDataMivanexComp, _
									  ByRef tLensCamTube() As ValteLix.SystemMivanex.TempLensDataMivanexComp, ByRef tLensCamTubeMini() As ValteLix.SystemMivanex.TempLensDataMivanexComp, _
									  ByVal bSWIROnly As Boolean)

		Dim nCount As Integer
		Dim nCompsMax As Integer
		Dim tLensAfocalLens As LensDataAfocal
		Dim csvComps() As String
		Dim csvTitles() As String
		Dim Title As String
		Dim tLensData As Lenses.LensData
		Dim colLensObj As Collection
		Dim colLensCamTube As Collection


		nCompsMax = LensNos()

		colLensObj = New Collection
		colLensCamTube = New Collection

		For nCount = 1 To nCompsMax
			' Start with the most basic LensCombo
			tLensData = LensGet(nCount)

			If (tLensData.n_LensFamily = CyneTiaLensType.enLT_Mivanex) Then

				' szPartNos must hold a "/" and szName a ":", or indexing element 1 throws.
				' Element 0 is the objective part and element 1 the camera-tube part.
				csvComps = tLensData.szPartNos.Split("/")
				csvTitles = tLensData.szName.Split(":")
				' The title is split on spaces later, e.g. "5xLL 2xCT". The first word feeds the
				' objective and the second feeds the camera tube.
				Title = csvTitles(1).Trim()
				tLensAfocalLens = tLensData.tAfocal

				' With bSWIROnly False every part is added. With True only the listed SWIR parts
				' are added.
				If SystemMivanexSWIR.MivanexSWIR_5LL(csvComps(0), bSWIROnly) Then
					SetupMivanexLensComps_Obj(csvComps(0), Title, tLensAfocalLens, colLensObj, tLensObjStandard, tLensObjMicroscope)
				End If
				If SystemMivanexSWIR.MivanexSWIR_2CT(csvComps(1), bSWIROnly) Then
					SetupMivanexLensComps_CamTube(csvComps(1), Title, tLensAfocalLens, colLensCamTube, tLensCamTube, tLensCamTubeMini)
				End If
			End If

		Next

		Return

	End Sub

	''' <summary>
	''' Compares elements 0 to UBound(tLCOld) - 1, so tLCNew needs at least as many elements. All
	''' results appear in one message box.
	''' </summary>
	Private Sub CompareLensCompArrays(ByVal tLCOld() As SystemMivanex.TempLensDataMivanexComp, ByVal tLCNew() As SystemMivanex.TempLensDataMivanexComp)
		Dim szCompMess As String
		Dim i As Integer
		Dim nCount As Integer
		nCount = UBound(tLCOld) - 1

		szCompMess = ""

		For i = 0 To nCount
			szCompMess = szCompMess & tLCOld(i).szCaptionLO & vbTab & tLCNew(i).szCaptionLO & vbCrLf
			szCompMess = szCompMess & "  " & tLCOld(i).sEFL & vbTab & tLCNew(i).sEFL

			If (CompareLensCompItem(tLCOld(i), tLCNew(i))) Then
				szCompMess = szCompMess & vbTab & " ok" & vbCrLf
			Else
				szCompMess = szCompMess & vbTab & " BADMATCH :-(" & vbCrLf & vbCrLf
				tLCNew(i).sNA = 0
			End If

		Next

		MsgBox(szCompMess)

	End Sub

	Private Function CompareLensCompItem(ByVal tLCOld As SystemMivanex.TempLensDataMivanexComp, ByVal tLCNew As SystemMivanex.TempLensDataMivanexComp) As Boolean
		Dim bMatch As Boolean

		bMatch = True

		If (tLCOld.szCaptionLO <> tLCNew.szCaptionLO) Then
			bMatch = False
		End If
		If (tLCOld.szPartNos <> tLCNew.szPartNos) Then
			bMatch = False
		End If
		' EFL matches within 1% of the new value, e.g. a new value of 100 accepts an old value
		' from 99 to 101.
		If (tLCOld.sEFL < (tLCNew.sEFL * 0.99F)) Or (tLCOld.sEFL > (tLCNew.sEFL * 1.01F)) Then
			bMatch = False
		End If
		If (tLCOld.sMagMivanexLO <> tLCNew.sMagMivanexLO) Then
			bMatch = False
		End If
		If (tLCOld.sWD <> tLCNew.sWD) Then
			bMatch = False
		End If

		Return bMatch

	End Function

	''' <summary>
	''' A repeated part code is ignored, so the first lens combo that uses it sets its title,
	''' magnification and afocal data.
	''' </summary>
	Private Sub SetupMivanexLensComps_Obj(ByVal szSysPartCodeObj As String,
										ByVal szCompTitles As String,
										ByVal tLensAfocal As LensDataAfocal,
										ByRef colLensObj As Microsoft.VisualBasic.Collection,
										ByRef tLensObjStandard() As SystemMivanex.TempLensDataMivanexComp,
										ByRef tLensObjMicroscope() As SystemMivanex.TempLensDataMivanexComp)

		Dim csvTitles() As String
		Dim szCompCode1 As String
		Dim szCompObjCode As String
		Dim szCompObjMagCode As String
		Dim szObjStagePow As String
		Dim sObjMag As Single

		szCompCode1 = ""
		szObjStagePow = ""
		sObjMag = 0.0
		szCompObjCode = ""

		If (colLensObj.Contains(szSysPartCodeObj)) Then
			Return
		End If

		csvTitles = szCompTitles.Split(" ")
		szCompCode1 = csvTitles(0)
		Dim csvComp() As String
		' Splitting on "x" is case-sensitive, so a word without a lower-case "x" makes csvComp(1)
		' throw. "5xLL" gives magnification 5 and code "LL", and Val reads only the leading
		' number.
		csvComp = szCompCode1.Split("x")
		szObjStagePow = csvComp(0)
		sObjMag = CSng(Val(szObjStagePow))
		szCompObjMagCode = UCase$(csvComp(1))
		' LL goes to the standard array, MPAPO and HIRES go to the microscope array, and any other
		' code adds nothing.
		Select Case szCompObjMagCode
			Case "LL"
				szCompObjCode = szObjStagePow & "x Lower Lens"
				SetupMivanexLensCompOne(tLensObjStandard, szSysPartCodeObj, sObjMag, tLensAfocal.sFWD, tLensAfocal.sEFL_obj, szCompObjCode)
				' MIVANEX LENS_SYS_12_ZOOM_COMPS
			Case "MPAPO"
				szCompObjCode = szObjStagePow & "x M Plan Apo"
				SetupMivanexLensCompOne(tLensObjMicroscope, szSysPartCodeObj, sObjMag, tLensAfocal.sFWD, tLensAfocal.sEFL_obj, szCompObjCode)
			Case "HIRES"
				szCompObjCode = szObjStagePow & "x HiRes"
				SetupMivanexLensCompOne(tLensObjMicroscope, szSysPartCodeObj, sObjMag, tLensAfocal.sFWD, tLensAfocal.sEFL_obj, szCompObjCode)
			Case Else

		End Select


		' This also runs for an unknown code, so that part is not parsed again. Add throws on a
		' duplicate key, which the Contains check prevents.
		colLensObj.Add(szSysPartCodeObj, szSysPartCodeObj)	' as add key-pair of same value means just in it once, use key to return key. Othere way round gives number.


	End Sub
	Private Sub SetupMivanexLensComps_CamTube(ByVal szSysPartCodeCamTube As String,
										ByVal szCompTitles As String,
										ByVal tLensAfocal As LensDataAfocal,
										ByRef colLensCamTube As Microsoft.VisualBasic.Collection,
										ByRef tLensCamTubeTT() As SystemMivanex.TempLensDataMivanexComp,
										ByRef tLensCamTubeMiniTT() As SystemMivanex.TempLensDataMivanexComp)


		Dim csvTitles() As String
		Dim szCompCode2 As String
		Dim szCompCamTubeCode As String
		Dim szCompCamTubeMagCode As String
		Dim szCamTubeMag As String
		Dim sCamTubeMag As Single
		szCompCode2 = ""
		szCamTubeMag = ""
		sCamTubeMag = 0.0
		szCompCamTubeCode = ""

		If (colLensCamTube.Contains(szSysPartCodeCamTube)) Then
			Return
		End If

		csvTitles = szCompTitles.Split(" ")
		szCompCode2 = csvTitles(1)

		Dim csvComp() As String
		csvComp = szCompCode2.Split("x")
		szCamTubeMag = csvComp(0)
		sCamTubeMag = CSng(Val(szCamTubeMag))
		szCompCamTubeMagCode = UCase$(csvComp(1))

		' Camera tubes get a working distance of 0. CTM goes to the mini array and CT to the
		' standard array.
		Select Case szCompCamTubeMagCode
			Case "CTM"
				szCompCamTubeCode = szCamTubeMag & "x MiniCT"
				' MIVANEX MinCAmTube -- No FWD
				SetupMivanexLensCompOne(tLensCamTubeMiniTT, szSysPartCodeCamTube, sCamTubeMag, 0, tLensAfocal.sEFL_tube, szCompCamTubeCode)
			Case "CT"
				szCompCamTubeCode = szCamTubeMag & "x CamTube"
				' MIVANEX LENS_SYS_12_ZOOM_COMPS
				SetupMivanexLensCompOne(tLensCamTubeTT, szSysPartCodeCamTube, sCamTubeMag, 0, tLensAfocal.sEFL_tube, szCompCamTubeCode)
			Case Else
		End Select

		colLensCamTube.Add(szSysPartCodeCamTube, szSysPartCodeCamTube)	' as add key-pair of same value means just in it once, use key to return key. Othere way round gives number.

	End Sub

	''' <summary>
	''' Appends one element. Nothing becomes a single element at index 0; otherwise UBound 2 grows
	''' to 3 and earlier entries are kept. Fields not set here keep their defaults.
	''' </summary>
	Private Sub SetupMivanexLensCompOne(ByRef tComp() As SystemMivanex.TempLensDataMivanexComp,
									  ByVal szPartNos As String, ByVal sMag As Single, ByVal sWD As Single, ByVal sEFL As Single, ByVal szCaption As String)
		Dim i As Integer

		i = 0
		If (tComp Is Nothing) Then
			i = 0
			ReDim tComp(i)
		Else
			i = UBound(tComp) ' NO -1, get last exituing elem in array, size as 1 smaller still due to it being from 0 based array, and cout is +1
			i = i + 1
			ReDim Preserve tComp(i)	' We already had an array, so pad out with blank at end
		End If
		tComp(i).szPartNos = szPartNos
		tComp(i).sMagMivanexLO = sMag
		tComp(i).sWD = sWD
		tComp(i).sEFL = sEFL
		tComp(i).szCaptionLO = szCaption

	End Sub

End Module
