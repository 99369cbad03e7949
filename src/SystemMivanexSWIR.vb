Option Explicit On
Module SystemMivanexSWIR
	'
	Public Const CAPT_MIVANEX_SWIR As String = "SWIR"
	Public Const CAPT_MIVANEX_SWIR_NONE As String = "VISIBLE"
	Public Const CAPT_MIVANEX_SWIR_NO As String = "NO SWIR"
	Public Enum MivanexCompSVIRStatus
		crossCompatible
		hasSWIRalt
		noSWIRalt
		' A part with a SWIR alternate prints as SWIR; one without prints as VISIBLE.
		SWIR = hasSWIRalt
		SWIRpartAlternate = hasSWIRalt
		enOCSS_SWIR = hasSWIRalt
		OCSSVS_1_SWIR_COMPATIBLE = hasSWIRalt
		NONE_SWIR = noSWIRalt
		NoSWIRalternate = noSWIRalt
		enOCSS_VIS = noSWIRalt
		OCSSVS_2_VIS_COMP = noSWIRalt
	End Enum

	''' <summary>
	''' One module-level setting applies to every caller that omits bSWIROnly. It starts False, the
	''' visible waveband.
	''' </summary>
	Private mbSWIROnly As Boolean = False
	Public Property MivanexSWIROnly() As Boolean
		Get
			Return mbSWIROnly
		End Get
		Set(ByVal value As Boolean)
			mbSWIROnly = value
		End Set
	End Property


	''' <summary>
	''' The waveband enum value is the array index, so sData needs an entry at that position.
	''' </summary>
	Public Function MivanexSWIRDataWaveBand(ByVal sData() As Single) As Single
		Return sData(CInt(MivanexSWIRWaveBand))
	End Function

	Public Function MivanexSWIRDataWaveBand(ByVal sData() As Single, ByVal nWaveband As Lenses.MivanexWaveBand) As Single
		Return sData(CInt(nWaveband))
	End Function
	Public Function MivanexSWIRWaveBand() As Lenses.MivanexWaveBand
		If (MivanexSWIROnly) Then
			Return Lenses.MivanexWaveBand.SWIR
		Else
			Return Lenses.MivanexWaveBand.VISIBLE
		End If

	End Function
	''' <summary>
	''' Outside SWIR-only mode the code comes back unchanged. With bCheck True only hasSWIRalt parts
	''' are converted; with bCheck False any code starting "35-" is.
	''' </summary>
	Public Function MivanexSWIRPartCodeAlt(ByVal szPartCode As String, ByVal bCheck As Boolean) As String
		Dim nNoSWIRonly As Boolean
		Dim tOC As MivanexCompSVIRStatus
		' We will only get here if the current configuration of blocks selected this as a valid SWIR alternative -- so if VISAL thne no change
		If Not MivanexSWIROnly Then
			Return szPartCode
		End If

		If (bCheck = True) Then
			tOC = MivanexSWIRCompStatus(szPartCode)
			nNoSWIRonly = (tOC = MivanexCompSVIRStatus.hasSWIRalt)
			If nNoSWIRonly Then
			Else
				Return szPartCode
			End If
		End If

		' Only a leading "35-" is replaced, once, e.g. "35-08-13-000" becomes "45-08-13-000".
		If (Left(szPartCode, 3) = "35-") Then szPartCode = Replace(szPartCode, "35-", "45-", 1, 1)

		Return szPartCode

	End Function


	''' <summary>
	''' The match is exact, case- and space-sensitive, and any code not listed counts as
	''' crossCompatible.
	''' </summary>
	Public Function MivanexSWIRCompStatus(ByVal szPartCode As String) As MivanexCompSVIRStatus

		Select Case szPartCode
			Case "35-08-01-000", "35-08-04-000", "35-08-06-000"	'1x  ' New 2010_06_08
				Return MivanexCompSVIRStatus.hasSWIRalt
			Case "35-08-13-000", "35-08-14-000"	'5x 
				Return MivanexCompSVIRStatus.hasSWIRalt
			Case "35-31-10-000", "35-31-40-000", "35-31-60-000" 	' 7x
				Return MivanexCompSVIRStatus.hasSWIRalt
			Case "35-04-00-000", "35-04-10-000", "35-04-30-000" 	' 10x
				Return MivanexCompSVIRStatus.hasSWIRalt
			Case "35-00-10-000", "35-00-08-000", "35-00-06-000", "35-00-03-000" ' 5x CT
				Return MivanexCompSVIRStatus.hasSWIRalt
			Case "35-08-00-000", "35-08-02-000" 'CamTube, 1x ass replacment, plus 2x CT
				Return MivanexCompSVIRStatus.noSWIRalt
			Case "35-08-11-000", "35-08-12-000", "35-08-15-000", "35-08-16-000" '0.25x, 2x
				Return MivanexCompSVIRStatus.noSWIRalt
			' Objectives _ noSWIR
			Case "35-41-10-000", "35-41-40-000", "35-41-60-000", "4401-592-000-22" 'Mini CT  as _41_ so visible only, 4401 series 2x Objs (so visible)
				Return MivanexCompSVIRStatus.noSWIRalt
			Case "35-04-03-000", "35-04-13-000", "35-04-33-000" '5x Mitutoyo, but VISIBLE only :-(
				Return MivanexCompSVIRStatus.noSWIRalt
			Case "35-00-11-000", "35-00-09-000", "35-00-05-000", "35-00-04-000" ' So best with 5x CT?   10x,15x and 1.5x CT (and so no point with 5x LL)
				Return MivanexCompSVIRStatus.noSWIRalt
			Case "28-21-02-001", "28-21-05-001", "28-21-10-000", "28-21-11-001", "28-21-50-001" ' Cam Tubes (and so only visible)
				Return MivanexCompSVIRStatus.noSWIRalt
			Case "28-20-44-000", "28-20-45-000", "28-20-46-000" ' Objectives (and so only visible)
				Return MivanexCompSVIRStatus.noSWIRalt
			'no SWIR (so far!)
			Case "35-07-01-000" ' PAin8 mm LL (kind of tube)
				Return MivanexCompSVIRStatus.noSWIRalt
			Case Else
				Return MivanexCompSVIRStatus.crossCompatible
		End Select
	End Function

	Public Sub MivanexSWIRSwapMode(ByVal lSystem As Long)

		SystemMivanex.LensCompsSWIRSwap()
		PlotMagFWDAfocal.PlotAfocalSWIRSwap()

		' The lens-component and afocal-plot swaps always run. The configuration swap runs only in
		' SWIR-only mode for an Mivanex system.
		If (MivanexSWIROnly) Then
			If (Systems.GetSysDataLensFamily(lSystem) = CyneTiaLensType.enLT_Mivanex) Then
				SystemMivanexConfiguration.MivanexConfigSWIRSwapMode(lSystem)
			End If
		End If
	End Sub

	Public Sub MivanexSWIRSysNameChk(ByVal szPartNosSys As String, _
						   ByRef bSWIRAltLL As Boolean, _
						   ByRef bSWIRAltCT As Boolean, _
						   ByRef bSWIRAlt As Boolean)
		' 2012 07 04 : This is just to test in bSWIRAlt is needed, as if not we jsut check and setup a different part 
		' The part is swapped again for betting only PMTs, and that is ok. That code will chnage if those two steps mess


		Dim szSWIRPartNos() As String = szPartNosSys.Split("/")
		' szPartNosSys needs a "/" and both parts are trimmed. The checks pass True, so they test
		' SWIR suitability whatever MivanexSWIROnly holds.
		Dim szSysPartLL As String = szSWIRPartNos(0).Trim
		Dim szSysPartCT As String = szSWIRPartNos(1).Trim

		bSWIRAltCT = MivanexSWIR_2CT(szSysPartCT, True)
		bSWIRAltLL = MivanexSWIR_5LL(szSysPartLL, True)
		' True only when both parts have a SWIR option.
		bSWIRAlt = bSWIRAltLL And bSWIRAltCT

	End Sub

	''' <summary>
	''' Always returns False.
	''' </summary>
	Public Function MivanexSWIR_1CA(ByVal szPartNosCA As String) As Boolean
		Return False
	End Function
	Public Function MivanexSWIR_2CT(ByVal szPartNosCT As String) As Boolean
		Return MivanexSWIR_2CT(szPartNosCT, MivanexSWIROnly)
	End Function
	''' <summary>
	''' In SWIR-only mode only the five listed parts pass and every other code fails.
	''' </summary>
	Public Function MivanexSWIR_2CT(ByVal szPartNosCT As String, ByVal bSWIROnly As Boolean) As Boolean
		If (bSWIROnly = False) Then
			Return True	' Any part is OK if visible only
		End If
		Select Case szPartNosCT
			Case "35-08-01-000", "35-08-04-000", "35-08-06-000"	'1x  New 2010_06_08
				Return True
			Case "35-08-13-000", "35-08-14-000"	'5x 
				Return True
			Case Else	' like the _08_ parts, with 11,12 & 16, no SWIR is an option and so the only
				Return False
		End Select

	End Function
	Public Function MivanexSWIR_5LL(ByVal szPartNosLL As String) As Boolean
		Return MivanexSWIR_5LL(szPartNosLL, MivanexSWIROnly)
	End Function
	Public Function MivanexSWIR_5LL(ByVal szPartNosLL As String, ByVal bSWIROnly As Boolean) As Boolean
		If Not bSWIROnly Then
			Return True	' Any part is OK if visible only
		End If
		Select Case szPartNosLL
			Case "35-00-10-000", "35-00-08-000", "35-00-06-000", "35-00-03-000" ' 5x CT (From SVIR until B17_5L CT coming out!)
				Return True
		End Select
		Return False

	End Function
End Module
