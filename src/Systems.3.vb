Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module Systems
	
	'============================================================================================================
	'============================================================================================================
	'----------------------------------------------------------------------------------------------------
	Private Sub DrawSystemFocusUnitHR54(ByRef lSystem As Integer, _
		ByRef nItem As Short, _
		ByRef lXCuml As Integer, _
		ByRef lXOffset As Integer, _
		ByRef lYMid As Integer, _
		ByVal objGraphicsPartsDrg As System.Drawing.Graphics, _
		ByVal objBrush As System.Drawing.Brush, _
		ByVal objFont As System.Drawing.Font)

		'Draw Prism module:
		Call DrawPrismModule(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
		'Draw Lens:
		Call DrawLens(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
		'Draw Focuser (including bare Tubes section):
		Call DrawFocuser(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
		'Draw Extension Tubes:
		Call DrawExtTubesV2(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)

		'Draw Camera Adapter:
		Call DrawCameraAdapter_MV52imf(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
		'Draw Camera:
		Call DrawCamera_MV54(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)

	End Sub

	
	Private Sub DrawLens(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As System.Drawing.Font)
		Dim bIsLensReversed As Boolean
		Dim nLensType As Short
		Dim szLensName As String
		Dim szLensKey As String
		Dim szLensPartNos As String
		Dim szLensDrgKey As String
		Dim szLensPartCoded As String
		Dim sLensCst As Single
		
		szLensName = ""
		szLensDrgKey = ""
		szLensPartCoded = ""
		szLensKey = ""
		With mtSystems(lSystem)
			'Get basic lens data:
			nLensType = .tLens.n_LensFamily
			szLensName = .tLens.szName
			szLensPartNos = .tLens.szPartNos
			'Get lens costs:
			sLensCst = RelCost.GetCostLens(lSystem, szLensDrgKey, "")
			'Get displayable part codes:
			szLensPartCoded = SystemDisplayPartCodeLocalised(lSystem)
			
			'Get lens image key:
			szLensKey = DrawLens_GetKey(nLensType, .tLens.sMagMax, szLensPartNos, szLensName)
			
			'------------------------------------------------------------------------
			'Draw Lens element graphic:
			Call DrawEleGraphic(szLensKey, szLensName, szLensPartCoded, "", sLensCst, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, .bIsLensReversed)
			
		End With
		
	End Sub

	
	Private Sub DrawLensOnSchematic(ByRef lSystem As Integer, ByRef lWidth As Long, ByRef lHeight As Long, ByRef lXMid As Integer, ByRef lYMid As Integer, ByVal lYSizeMax As Integer, ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As System.Drawing.Font)
		Dim bIsLensReversed As Boolean
		Dim nLensType As Short
		Dim szLensName As String
		Dim szLensKey As String
		Dim szLensKey2 As String
		Dim szLensPartNos As String
		Dim szLensPartNos2 As String
		Dim szLensDrgKey As String
		Dim szLensDrgKey2 As String
		Dim szLensCapt2 As String
		
		szLensName = ""
		szLensDrgKey = ""
		szLensDrgKey2 = ""
		szLensKey = ""
		szLensKey2 = ""
		szLensCapt2 = ""
		szLensPartNos2 = ""
		
		With mtSystems(lSystem)
			'Get basic lens data:
			nLensType = .tLens.n_LensFamily
			szLensName = .tLens.szName
			szLensPartNos = .tLens.szPartNos
			'Get lens image key:
			szLensKey = "L" & DrawLens_GetKey(nLensType, .tLens.sMagMax, szLensPartNos, szLensName)

			' Either prism flag switches to the paired drawing, whereas DrawPrismModule tests only
			' bLensFlag_Prism.
			If (.tLens.bLensFlag_Prism = False) And (.tLens.bLensFlag_PrismdFineAlt = False) Then
				'------------------------------------------------------------------------
				'Draw Lens element graphic:
				Call DrawEleGraphicCentered(szLensKey, lWidth, lHeight, lXMid, lYMid, lYSizeMax, objGraphicsPartsDrg, objBrush, objFont, .bIsLensReversed)
			Else
				'Doing a double-drawing of the Lens/Prism This shouldn't really be done and needs to be reorganised ########
				szLensDrgKey = GetSysPrismModulePartNos(lSystem, szLensName, szLensKey2)
				' The prefix goes on after the call, so whatever key the call leaves in szLensKey2
				' is prefixed the same way as the lens key built from DrawLens_GetKey.
				szLensKey2 = "L" & szLensKey2
				' The reversal flag is passed only on the single-lens path.
				Call DrawEleGraphicTwoCentered(szLensKey, szLensKey2, lWidth, lHeight, lXMid, lYMid, lYSizeMax, objGraphicsPartsDrg, objBrush, objFont)
			End If
		End With
		
	End Sub

	''' <summary>
	''' This overload lets callers holding a whole LensData record get the same key as the drawing
	''' code.
	''' </summary>
	Function DrawLens_GetKey(ByVal tLens As Lenses.LensData) As String
		DrawLens_GetKey = DrawLens_GetKey(tLens.n_LensFamily, tLens.sMagMax, tLens.szPartNos, tLens.szName)
		
	End Function
	
	Private Function DrawLens_GetKey(ByVal nLensType As Short, ByVal sMagMax As Single, ByVal szPartNos As String, ByVal szCaption As String) As String
		
		Dim szLensKey As String
		szLensKey = ""
		
		' Families not listed below, including 1 and any negative or larger code, fall through to
		' the DFine and large-format branch at the end.
		Select Case nLensType
			'Mag:
			Case 2
				'MAG: CCD:
				If Math.Abs(sMagMax) > 1.5 Then
					' The sign of the magnification is ignored, so -2 and 2 both pick the 2x-8x
					' key. A value of exactly 1.5 still takes the lower key.
					szLensKey = SYSDRG_KEY_MACRO_CCD_2x_8x
				Else
					szLensKey = SYSDRG_KEY_MACRO_CCD_p14x_1x
				End If

			'Special Lenses:
			Case 3
				'SPECIAL:
				Select Case szPartNos
					' Exact part-number matches are checked before the caption test, so these two
					' lenses get the float key whatever their caption says.
					Case "0703-114-000-20", "0703-116-000-21"
						'Special : High mag flo:
						szLensKey = SYSDRG_KEY_SPECIAL_INSPECL_FLOAT
					Case Else
						'Inspec Rodagon 42 mm old lens:
						If ValteLixConsts.IsLensRodagonM42(szCaption) Then
							szLensKey = SYSDRG_KEY_LENS_RODAGON_M42
						Else
							szLensKey = SYSDRG_KEY_SPECIAL_FLO_X
						End If
				End Select
				
				'FIXED:
			Case 4
				Select Case szPartNos
					' Part numbers are matched as whole strings, lens part first and mag part
					' second. A pair in another order or case matches nothing and falls to the 2x
					' default.
					Case "G192-011-000/G192-031-000"
						'MAG: 1, Mag: B: G192-011-000/G192-031-000  : 0703-151-000
						szLensKey = SYSDRG_KEY_MAGX_2x
					Case "G192-011-000/G192-034-000"
						'MAG: 1, Mag: C: G192-011-000/G192-034-000   : 0703-152-000
						szLensKey = SYSDRG_KEY_MAGX_3_5x
					Case "G192-012-000/G192-031-000"
						'MAG: 1, Mag: A: G192-012-000/G192-031-000   : 0703-153-000
						szLensKey = SYSDRG_KEY_MAGX_5x
					Case "4401-552-830-00/G192-031-000"
						'MAG: 1, Mag: A: 4401-552-830-00/G192-031-000: 0703-154-000
						szLensKey = SYSDRG_KEY_MAGX_8x
					Case "G192-012-000/G192-034-000"
						'MAG: 1, Mag: C: G192-012-000/G192-034-000   : 0703-155-000
						szLensKey = SYSDRG_KEY_MAGX_8_7x
					Case "G192-011-000/G192-032-000"
						'MAG: 1, Mag: D: G192-011-000/G192-032-000   : 0703-156-000
						szLensKey = SYSDRG_KEY_MAGX_4_5x
					Case "G192-012-000/G192-032-000"
						'MAG: 1, Mag: D: G192-012-000/G192-032-000   : 0703-157-000
						szLensKey = SYSDRG_KEY_MAGX_11x
					Case "4401-552-830-00/G192-034-000"
						'MAG: 1, Mag: C: 4401-552-830-00/G192-034-000: 0703-158-000
						szLensKey = SYSDRG_KEY_MAGX_13_8x
					Case "4401-552-830-00/G192-032-000"
						'MAG: 1, Mag: D: 4401-552-830-00/G192-032-000: 0703-159-000
						szLensKey = SYSDRG_KEY_MAGX_18x
					Case Else
						'MAG: Default :
						szLensKey = SYSDRG_KEY_MAGX_2x
				End Select
				
				'MIVANEX:
			Case 5
				'Mivanex:
				szLensKey = SYSDRG_KEY_MIVANEX
				
				'INSPEC:
			Case 0
				If ValteLixConsts.IsLensInspec(szCaption) Then
					' Any Inspec caption whose upper-cased text holds "M 1" gets the 140 key.
					' Every other Inspec caption gets the 280 key.
					If (InStr(UCase(szCaption), "M 1")) > 0 Then
						szLensKey = SYSDRG_KEY_LENS_INSPEC_XM_f14 'Inspec-M 140/0.12
					Else
						szLensKey = SYSDRG_KEY_LENS_INSPEC_XM_f28 'Inspec-M 280/0.23 and Inspec.280/0.23.B
					End If
					'Rodago F:
				ElseIf ValteLixConsts.IsLensRodagonF(szCaption) Then
					szLensKey = SYSDRG_KEY_LENS_RODAGON_F
				ElseIf ValteLixConsts.IsLensMeVisCF(szCaption) Then
					szLensKey = SYSDRG_KEY_LENS_ME_VIS_CF
				Else
					szLensKey = SYSDRG_KEY_LENS_ME_VIS_C
				End If
				
				'DFINE:
			Case Else
				'DFine: 4.1 in HRM BLP
				If ValteLixConsts.IsLensInspec_DFine(szCaption) Then
					'Check for DFine HR - differently specified in HRM:
					If ValteLixConsts.IsLensDFine(szCaption) Then
						' A DFine caption is tested for "-M" before "6/50". A DFine caption
						' without "-M" gets the plain HR key whatever else it contains.
						If InStr(UCase(szCaption), "-M") > 0 Then
							If InStr(UCase(szCaption), "6/50") > 0 Then
								szLensKey = SYSDRG_KEY_LENS_DFINE_HR_6_50
							Else
								'DFine HR 8/5/80:
								szLensKey = SYSDRG_KEY_LENS_DFINE_HR_8_80
							End If
						Else
							szLensKey = SYSDRG_KEY_LENS_DFINE_HR
						End If
						'DFine HR
					ElseIf InStr(UCase(szCaption), "L 4") > 0 Then
						'DFine 4
						If InStr(UCase(szCaption), "/60") > 0 Then
							' "/60" is tested before "/100", so a caption holding both gets the 60
							' key. An "L 4" caption with none of the four markers falls back to
							' the 100 key.
							szLensKey = SYSDRG_KEY_LENS_INSPEC_XL_f4_60
						ElseIf InStr(UCase(szCaption), "/100") > 0 Then
							szLensKey = SYSDRG_KEY_LENS_INSPEC_XL_f4_100
						ElseIf InStr(szCaption, "105 3.5x") > 0 Then
							szLensKey = SYSDRG_KEY_LENS_INSPEC_XL_f4_105_3_5x
						ElseIf InStr(szCaption, "105 3x") > 0 Then
							szLensKey = SYSDRG_KEY_LENS_INSPEC_XL_f4_105_3_5x
						Else
							szLensKey = SYSDRG_KEY_LENS_INSPEC_XL_f4_100
						End If
						'if a 5 103 lens is incompatible with the scanning head on a dfine
					ElseIf InStr(szCaption, "105 5x") > 0 Then 
						szLensKey = SYSDRG_KEY_LENS_INSPEC_XL_f4_105_3_5x
					Else
						szLensKey = SYSDRG_KEY_LENS_INSPEC_XL_f56
					End If
				Else
					' These are exact part-number matches for lenses that fail the DFine caption
					' test. Anything else is drawn as a large-format lens.
					Select Case szPartNos
						Case "0703-109-000-20"
							szLensKey = SYSDRG_KEY_APO_RODAGON_HR_05x
						Case "0701-389-000-20"
							szLensKey = SYSDRG_KEY_LENS_LFORMAT_F28
						Case Else
							szLensKey = SYSDRG_KEY_LENS_LFORMAT
					End Select
				End If
		End Select

		Return szLensKey
		
	End Function
	
	
	Private Sub DrawLensAdapter(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As System.Drawing.Font)
		Dim nLensType As Short
		Dim nSys2FocusType As Short
		Dim sLensAdaptCst As Single
		Dim szCaption As String
		Dim szDrgKey As String
		Dim szPartNos As String
		Dim szSecCmtLensAdp As String
		Dim szLensCapt As String
		Dim szLensPartNos As String
		
		szCaption = ""
		szDrgKey = ""
		szPartNos = ""
		
		With mtSystems(lSystem)
			'----------------------------------------------------------------------------------------
			'New capability for a Lens Adapter if required (Not used for MV54 as of today).
			szLensCapt = .tLens.szName
			szLensPartNos = .tLens.szPartNos
			nLensType = .tLens.n_LensFamily
			nSys2FocusType = .nSys2FocusType
			
			' When this returns False nothing is drawn, and the item counter and x position are
			' left as passed in.
			If Requirements.ReqsUseLINOLensAdapt_MV52imf(nLensType, nSys2FocusType, szLensCapt, szLensPartNos, .bIsLensReversed) Then
				'Lens-Adapt.
				szCaption = "Lens Adapter"
				szPartNos = SysCaptionLensAdapterPartNos(lSystem)
				sLensAdaptCst = RelCost.GetCost(szPartNos)
				
				' Part numbers are checked before the focus type, so these lenses keep their HRM
				' adapter keys even on a FAS focus system.
				Select Case szLensPartNos
					Case "0703-145-000-20", "0703-145-000-30"
						'V-groove type adapt for HRM camera mounts:
						szDrgKey = SYSDRG_KEY_ADAPT_LENS_VGROOVE_HRM
					Case "0703-146-000-20", "0703-146-000-30"
						'HRM adapt lens windows and friction-fit:
						szDrgKey = SYSDRG_KEY_ADAPT_LENS_HRM
					Case Else
						If nSys2FocusType = ValteLixConsts.CyneTiaFocusType.NECROMANT_FAS Then
							'Lens adapter adds a pair of custom FAS focus support rods:
							szDrgKey = SYSDRG_KEY_FAS_ADAPT_LENS
						Else
							'Selector: Width of lens:
							If ValteLixConsts.IsLensUseVGrooveAdaptorforModFocus_MV52imf(.tLens.szPartNos, .bIsLensReversed) Then
								' This lens gets its own adapter key only when the V-groove
								' selector accepts it. Otherwise it takes the round friction-grip
								' key.
								If .tLens.szPartNos = "0703-116-000-21" Then
									szDrgKey = SYSDRG_KEY_ADAPT_LENS_FLOAT120
								Else
									szDrgKey = SYSDRG_KEY_ADAPT_LENS_VGROOVE
								End If
							Else
								'Round friction grip lens adapter:
								szDrgKey = SYSDRG_KEY_ADAPT_LENS
							End If
						End If
				End Select
				
				szSecCmtLensAdp = ""
				'rem ^Needs to be co-ordinated with SysCaptionLensAdapterPartNos
				Call DrawEleGraphic(szDrgKey, szCaption, szPartNos, szSecCmtLensAdp, sLensAdaptCst, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, False)
				
			End If
			'----------------------------------------------------------------------------------
			
		End With
	End Sub

	
	Private Sub DrawPrismModule(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As System.Drawing.Font)
		Dim sLensCst As Single
		Dim szSecCmt As String
		Dim szCaption As String
		Dim szDrgKey As String
		Dim szPartNos As String
		
		szCaption = ""
		' The call receives this default in szDrgKey, and whatever it leaves there is the key
		' drawn.
		szDrgKey = SYSDRG_KEY_PRISM_ADAPTER

		With mtSystems(lSystem)
			
			' Only bLensFlag_Prism is tested. A lens with just the DFine-alt prism flag draws no
			' prism module here.
			If Not .tLens.bLensFlag_Prism Then Exit Sub
			
			szPartNos = GetSysPrismModulePartNos(lSystem, szCaption, szDrgKey)
			sLensCst = RelCost.GetCost(szPartNos)
			
			szSecCmt = ""
			
			'----------------------------------------------------------------------------------
			
			Call DrawEleGraphic(szDrgKey, szCaption, szPartNos, szSecCmt, sLensCst, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, False)
		End With
	End Sub

	Private Sub DrawCounterRing(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As System.Drawing.Font)
		Dim nLensType As Short
		Dim nSys2FocusType As Short
		Dim sLensCst As Single
		Dim szCaption As String
		Dim szDrgKey As String
		Dim szPartNos As String
		Dim szSecCmtLensAdp As String
		
		With mtSystems(lSystem)
			'----------------------------------------------------------------------------------------
			'rem New capability for a Counter Ring for LINO lenses in some circumstances in LINO Modular HRM systems:
			nLensType = .tLens.n_LensFamily
			nSys2FocusType = .nSys2FocusType
			
			' Both the need for a counter ring and its part number depend only on lens family and
			' focus type.
			If Requirements.ReqsUseLINOCounterRing(nLensType, nSys2FocusType) Then
				'Lens-Adapt.
				szCaption = "Counter Ring"
				szPartNos = ValteLixConsts.GetCounterRingPartNos(nLensType, nSys2FocusType)
				sLensCst = RelCost.GetCost(szPartNos)
				szDrgKey = SYSDRG_KEY_FAS_COUNTER_RING
				szSecCmtLensAdp = ""
				'rem ^Needs to be co-ordinated with SysCaptionLensAdapterPartNos
				Call DrawEleGraphic(szDrgKey, szCaption, szPartNos, szSecCmtLensAdp, sLensCst, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, False)
			End If
			'----------------------------------------------------------------------------------------
			
		End With
		
	End Sub

	Private Sub DrawRetroRing(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As System.Drawing.Font)
		Dim szCaption As String
		Dim szPartNos As String
		Dim sLensCst As Single
		
		With mtSystems(lSystem)
			'----------------------------------------------------------------------------------------
			'Optional Retro ring adapter:
			'REM Draw a retro ring adapter in HRM systems that are equipped with a retro adapt ring:
			If .bIsLensReversed Then
				' This is drawn only for a reversed lens whose part number has a retro ring, so an
				' unreversed lens never shows one.
				If ValteLixConsts.LensHasRetroRing(.tLens.szPartNos) Then
					'Lens-Adapt.
					szCaption = "Retro Ring"
					szPartNos = ValteLixConsts.GetRetroRingPartNos(.tLens.szPartNos)
					sLensCst = RelCost.GetCost(szPartNos)
					
					Call DrawEleGraphic(SYSDRG_KEY_RETRO_RING, szCaption, szPartNos, "", sLensCst, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, False)
				End If
			End If
			'----------------------------------------------------------------------------------
			
		End With
		
	End Sub

	
	Private Sub DrawExtTubesV2(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As System.Drawing.Font)
		Dim nsz As Short
		Dim nLensType As Short
		Dim nSys2FocusType As Short
		Dim nSys1CameraAdapt As Short
		Dim i_Renamed As Short
		
		Dim sExtTubeCst As Single
		Dim szCaption As String
		
		Dim tabExtTubes(1) As PrintData.ExtTubeDesc
		
		'rem New code for call to new extension tube sub to sort out extension tube list:
		Call SysCaptionExtTubesSorted(lSystem, nsz, tabExtTubes)
		
		With mtSystems(lSystem)
			nLensType = .tLens.n_LensFamily
			nSys2FocusType = .nSys2FocusType
			nSys1CameraAdapt = .nSys1CameraAdapt
			
			'Done this way anyway b/c it's tidy code: using af loop:
			For i_Renamed = 1 To nsz
				
				' Entries 1 to nsz are read and index 0 never is, so the table filled above must
				' hold at least nsz+1 slots. An nsz of 0 draws nothing. Cost covers all units: a
				' unit cost of 2.5 with nUnits 3 gives 7.5.
				sExtTubeCst = RelCost.GetCost(tabExtTubes(i_Renamed).szPartNos) * tabExtTubes(i_Renamed).nUnits
				
				' Format with "0x" keeps the x literal, so 3 units give a caption ending " [3x]".
				szCaption = tabExtTubes(i_Renamed).szCapt & " [" & Format(tabExtTubes(i_Renamed).nUnits, "0x") & "]"
				
				'----------------------------------------------------------------------------------
				
				Call DrawEleGraphic(tabExtTubes(i_Renamed).szDrgKey, szCaption, tabExtTubes(i_Renamed).szPartNos, "", sExtTubeCst, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, False)
			Next i_Renamed
		End With
	End Sub

	Private Sub DrawExtTubesSubsetHRM54(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As System.Drawing.Font, ByVal szPartNosChk As String, ByVal bShow As Boolean)
		Dim nsz As Short
		Dim nLensType As Short
		Dim nSys2FocusType As Short
		Dim nSys1CameraAdapt As Short
		Dim i_Renamed As Short
		
		Dim sExtTubeCst As Single
		Dim szCaption As String
		Dim szPartNos As String
		
		Dim tabExtTubes(1) As PrintData.ExtTubeDesc
		
		Dim bDoComp As Boolean
		
		Call SysCaptionExtTubesSorted(lSystem, nsz, tabExtTubes)
		
		With mtSystems(lSystem)
			nLensType = .tLens.n_LensFamily
			nSys2FocusType = .nSys2FocusType
			nSys1CameraAdapt = .nSys1CameraAdapt
			
			For i_Renamed = 1 To nsz
				szPartNos = tabExtTubes(i_Renamed).szPartNos
				bDoComp = False
				
				' With bShow True only tubes whose part number equals szPartNosChk exactly are
				' drawn. With bShow False every other tube is drawn. Two calls with the same part
				' number and opposite bShow therefore draw each tube once between them.
				If szPartNos = szPartNosChk Then
					If bShow Then
						bDoComp = True
					End If
				Else
					If Not bShow Then
						bDoComp = True
					End If
				End If
				If bDoComp Then
					
					sExtTubeCst = RelCost.GetCost(tabExtTubes(i_Renamed).szPartNos) * tabExtTubes(i_Renamed).nUnits
					
					szCaption = tabExtTubes(i_Renamed).szCapt & " [" & Format(tabExtTubes(i_Renamed).nUnits, "0x") & "]"
					
					'----------------------------------------------------------------------------------
					
					Call DrawEleGraphic(tabExtTubes(i_Renamed).szDrgKey, szCaption, tabExtTubes(i_Renamed).szPartNos, "", sExtTubeCst, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, False)
				End If
			Next i_Renamed
		End With
	End Sub
	
	Private Sub DrawFocuser(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As System.Drawing.Font)
		Dim nLensType As Short
		Dim nSys2FocusType As Short
		Dim sFocusCst As Single
		Dim szCaption As String
		Dim szDrgKey As String
		Dim szPartNos As String
		Dim szSecCmtPT As String
		Dim szLensCapt As String
		Dim szLensPartNos As String
		
		szCaption = ""
		szSecCmtPT = ""
		szDrgKey = ""
		szPartNos = ""
		
		With mtSystems(lSystem)
			nLensType = .tLens.n_LensFamily
			nSys2FocusType = .nSys2FocusType
			szLensPartNos = .tLens.szPartNos
			szLensCapt = .tLens.szName
			
			'Calling sub to return part no. and short text caption for a given Num2SysColPos & product ID  (LINO)
			Call SysCaptionFocuserPartNos(lSystem, nLensType, nSys2FocusType, szCaption, szPartNos)
			
			' The cost is looked up even when the requirement check below leads to nothing being
			' drawn.
			sFocusCst = RelCost.GetCost(szPartNos)
			
			'----------------------------------------------------------------------------------------
			'Finally: we select a drawing number...
			'NOTE: DO NOT ALLOW THIS DRAWING TO ALLOW PRINTING UNLESS WE ARE ALLOWING MANUAL ASSEMBLY TO OCCUR.
			
			'Modular LINO F-Unit:
			If Requirements.ReqsUseLINOFocuser_MV52imf(nLensType, nSys2FocusType, szLensPartNos) Then
				
				Select Case nSys2FocusType
					
					'Modular:
					Case ValteLixConsts.CyneTiaFocusType.NECROMANT_MODULAR
						'The modular focus Unit does not actually have an order code as it doesn't exist as an orderable item,
						'hence there is an issue about the PART CODE FOR THE MODULAR FOCUS UNIT.
						szDrgKey = SYSDRG_KEY_FOCUS_MODULAR
						szSecCmtPT = ""
						Call DrawEleGraphic(szDrgKey, szCaption, szPartNos, szSecCmtPT, sFocusCst, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, False)
						
					Case ValteLixConsts.CyneTiaFocusType.NECROMANT_SMART ' 1
						szDrgKey = SYSDRG_KEY_FOCUS_SMART
						szSecCmtPT = ""
						Call DrawEleGraphic(szDrgKey, szCaption, szPartNos, szSecCmtPT, sFocusCst, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, False)
						
					' FAS and FOCUS_FINISHED_FASTER draw nothing. Any focus type not listed in
					' this Select draws nothing either.
					Case ValteLixConsts.CyneTiaFocusType.NECROMANT_FAS '2 'No change as system drawing starts at focus clamp.
						
					Case ValteLixConsts.CyneTiaFocusType.NECROMANT_SPECIAL_FOCUSER ' 3
						'Special Focuser - aka Low angle adapter.
						szDrgKey = SYSDRG_KEY_FOCUS_FUNIT
						szSecCmtPT = ""
						Call DrawEleGraphic(szDrgKey, szCaption, szPartNos, szSecCmtPT, sFocusCst, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, False)
						
					Case ValteLixConsts.CyneTiaFocusType.NECROMANT_SHORT_TUBE_X ' 4 'MV54.
						
						'The "Short Focuser" - aka, the BARE TUBES!
						If ValteLixConsts.IsLensInspec(szLensCapt) Then
							' Inspec and Apo-Rodagon HR lenses share the Inspec 56 tube key, and
							' all other lenses get the DFine HR tube.
							szDrgKey = SYSDRG_KEY_FOCUS_TUBE_INSPEC56
						ElseIf ValteLixConsts.IsLensApoRodagonHR(szLensCapt) Then
							szDrgKey = SYSDRG_KEY_FOCUS_TUBE_INSPEC56
						Else
							szDrgKey = SYSDRG_KEY_FOCUS_TUBE_DFINE_HR
						End If
						
						szSecCmtPT = ""
						Call DrawEleGraphic(szDrgKey, szCaption, szPartNos, szSecCmtPT, sFocusCst, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, False)
						
					Case ValteLixConsts.CyneTiaFocusType.NECROMANT_FOCUS_CLAMP ' 5
						szDrgKey = SYSDRG_KEY_FCLAMP_FOCUSER
						szSecCmtPT = ""
						Call DrawEleGraphic(szDrgKey, szCaption, szPartNos, szSecCmtPT, sFocusCst, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, False)
						
					Case ValteLixConsts.CyneTiaFocusType.NECROMANT_FUNIT_FOCUSER ' 6
						szDrgKey = SYSDRG_KEY_FUNIT_FOCUSER
						szSecCmtPT = ""
						Call DrawEleGraphic(szDrgKey, szCaption, szPartNos, szSecCmtPT, sFocusCst, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, False)
						
						
					Case ValteLixConsts.CyneTiaFocusType.NECROMANT_FOCUS_FINISHED_FASTER ' 7
						
				End Select
			End If
			
		End With
	End Sub

	Private Sub DrawCameraAdapter_MV52imf(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As System.Drawing.Font)
		Dim nLensType As Short
		Dim nSys2FocusType As Short
		Dim nSys1CameraAdapt As Short
		Dim sCamAdaptCst As Single
		Dim szCaption As String
		Dim szDrgKey As String
		Dim szPartNos As String
		Dim szLensPartNos As String
		Dim szSecCmtCA As String
		Dim bCustomCAA52imf As Boolean
		
		szCaption = ""
		szDrgKey = ""
		szSecCmtCA = ""
		szPartNos = ""
		
		With mtSystems(lSystem)
			nLensType = .tLens.n_LensFamily
			nSys2FocusType = .nSys2FocusType
			nSys1CameraAdapt = .nSys1CameraAdapt
			szLensPartNos = .tLens.szPartNos
			bCustomCAA52imf = .tLens.tSpecial.bCustomCAA And (nLensType = 4 Or nLensType = 5)
			
		End With
		
		'----------------------------------------------------------------------------------------
		'Finally: we select a drawing number...
		'NOTE: DO NOT ALLOW THIS DRAWING TO ALLOW PRINTING UNLESS WE ARE ALLOWING MANUAL ASSEMBLY TO OCCUR.
		'Camera adapter for MacroScope lenses:
		If Requirements.ReqsUseLINOCameraAdapt_MV52imf(nLensType, nSys2FocusType, nSys1CameraAdapt, szLensPartNos) Then
			
			szCaption = "Camera Adapter"
			
			' The part numbers come from the adapter chosen by Requirements, while the drawing key
			' below is chosen from nSys1CameraAdapt.
			szPartNos = ValteLixConsts.GetCameraAdapterPartNos(lSystem, nLensType, Requirements.ReqsGetLINOCameraAdapter(), nSys2FocusType)
			
			sCamAdaptCst = RelCost.GetCost(szPartNos)
			
			' Branch order decides the key. Families 4 and 5 are keyed by family before the FAS
			' and DFine HR checks, so those families never get a FAS or F-unit adapter key. On a
			' FAS system only adapter code 0 gets the FAS C-mount key, and other codes go on to
			' the later checks.
			If nLensType = 4 Then
				' 'MAG Lens Camera Adapter: 54
				Select Case nSys1CameraAdapt
					' Codes 0, 1 and 4 share the generic key. Any other code leaves the key empty,
					' and the adapter is still drawn with its caption and cost.
					Case 2
						szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_MAGX_M42
					Case 3
						szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_MAGX_M72
					Case 5
						szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_MAGX_M95
					Case 0 'CC: Generic names used for all other CAA can be renamed later if different CAA needed for these items:
						szDrgKey = "adapter_camera_magx_generic"
					Case 1
						szDrgKey = "adapter_camera_magx_generic"
					Case 4
						szDrgKey = "adapter_camera_magx_generic"
				End Select
				
			ElseIf nLensType = 5 Then
				'Flo X lens camera adapter:
				szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_MAGX_M42
			ElseIf (nSys2FocusType = ValteLixConsts.CyneTiaFocusType.NECROMANT_FAS) And (nSys1CameraAdapt = 0) Then
				'FAS CMOUNT:
				szDrgKey = SYSDRG_KEY_FAS_ADAPT_CAMERA_CMOUNT
			ElseIf IsdFineHR_FocusUnitCombo54(nSys2FocusType, szLensPartNos) Then
				
				' Only codes 3, 4, 5 and 7 have F-unit keys. Other codes leave the key empty.
				Select Case nSys1CameraAdapt
					Case 4
						szDrgKey = SYSDRG_KEY_FUNIT_CAM_ADAPT_M58
					Case 3
						szDrgKey = SYSDRG_KEY_FUNIT_CAM_ADAPT_M72
					Case 7
						szDrgKey = SYSDRG_KEY_FUNIT_CAM_ADAPT_M90
					Case 5
						szDrgKey = SYSDRG_KEY_FUNIT_CAM_ADAPT_M95
				End Select
			Else ' 0
				'Modular (normal)
				Select Case nSys1CameraAdapt
					
					Case ValteLixConsts.LinCameraAdapter.LinCMOUNT ' CAMERA ADAPTER: CMount:
						szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_CMOUNT
						
					Case ValteLixConsts.LinCameraAdapter.LinM35TFLC ' 8 'Added for MV54 support.
						szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_M35TFL
						
					Case ValteLixConsts.LinCameraAdapter.LinFMOUNT
						'CAMERA ADAPTER: F-mount:
						szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_FMOUNT
						
					Case ValteLixConsts.LinCameraAdapter.LinM42 ' 'M42 thread
						'CAMERA ADAPTER: M42 thread:
						szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_SLR_M42
						
					Case ValteLixConsts.LinCameraAdapter.LinM48FC ' 9 'Added for MV54 support.
						szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_M48
						
					Case ValteLixConsts.LinCameraAdapter.LinM72 ' 3 ' CAMERA ADAPTER: M72 thread Camera
						' Literal keys must match the drawing names exactly. M72, M60-tFL and M95
						' all draw the M72 adapter.
						szDrgKey = "adapter_camera_m72"
						
					Case ValteLixConsts.LinCameraAdapter.LinM58 ' 4 ' CAMERA ADAPTER: M58 thread Camera
						szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_M58
						
					Case ValteLixConsts.LinCameraAdapter.LinM60TFL ' 7 'M60-tFL
						szDrgKey = "adapter_camera_m72" 'Added for MV52, same as M72.
						
					Case ValteLixConsts.LinCameraAdapter.LinM95M95FC ' 5
						szDrgKey = "adapter_camera_m72" 'Default until we get an m95 camera adapter in the back
						
				End Select
			End If
			
			Call DrawEleGraphic(szDrgKey, szCaption, szPartNos, szSecCmtCA, sCamAdaptCst, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, False)
		End If
		
	End Sub
End Module
