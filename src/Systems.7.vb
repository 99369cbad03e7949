Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Systems

    '----------------------------------------------------------------
    'Maintains order in CollisionCheckSystemsAll
    'No gaps in (non-theory) collection
    'Added=Add to end
    'ensures that first in list of 2 equal systems is better
    Private Sub SystemsColAdd(ByRef lSystem As Object, ByRef colToAdd As Microsoft.VisualBasic.Collection, ByRef sMeritFn As Single)
        ' Keeps the collection in ascending sMeritFn order, so a lower score sorts nearer the top.
        ' The strict < puts a new system after any existing system with an equal score, so ties
        ' keep their insertion order. The items are indexes into mtSystems, and sMeritFn must be
        ' on the same scale as the stored tRes.sMeritFn values.
        Dim n As Short, nPrev As Integer, nLast As Short
        Dim sPrev As Single
	
        nLast = colToAdd.Count
        If nLast = 0 Then
            colToAdd.Add((lSystem))
        Else
	        For n = 1 To nLast
		    ' Each item is read back as a system index, so anything in the collection must convert
		    ' to an Integer that is within mtSystems.
		    nPrev = colToAdd.Item(n)
		    sPrev = SystemMeritFnGet((nPrev))
		    ' Inserting before the first entry with a higher score keeps the list sorted without a
		    ' separate sort step. For example, with scores 1.2, 3.4, 3.4 and a new 3.4, the new
		    ' entry goes to the end.
		    If sMeritFn < sPrev Then
			    ' insert before n
			    colToAdd.Add((lSystem), , n)
			    Exit Sub
		    End If
	    Next n
	    ' Last comes bottom of list
        colToAdd.Add((lSystem))
        End If
    End Sub
    
    Private Function SystemMeritFnGet(ByRef lSystem As Integer) As Single
	
        ' lSystem must be a valid index into mtSystems.
        SystemMeritFnGet = mtSystems(lSystem).tRes.sMeritFn
	
    End Function
    
    Private Sub SystemsColClear(ByRef colToClear As Microsoft.VisualBasic.Collection)
	
        With colToClear
            ' Collection indexes are 1-based and shift down after each Remove, so item 1 is always
            ' the next one to go. An empty collection is left as it is.
            While colToClear.Count > 0
                .Remove((1))
            End While
        End With
	
    End Sub

    Public Structure SystemData
    	Dim nSys1CameraAdapt As Short 'link portion of system - camera type/ microscope eyepiece
    	Dim nSys2FocusType As Short 'leashes etc
	
    	Dim tLens As Lenses.LensData
    	Dim sLensAdapLen As Single
    	Dim sRetroRingLen As Single
    	Dim sCounterRingLen As Single

    	'UPGRADE_WARNING: Arrays in structure SystemData must be fixed in length when passed to the unmanaged world. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="814DF224-76BD-4BB4-BFFB-EA8AA00A0CCC"'
    	Dim nExtTubesTotal As Short 'number of extentions installed in the system
    	Dim sExtTubeLenTotMin As Single
    	Dim sExtTubeLenTotMax As Single
    	'UPGRADE_WARNING: Arrays in structure SystemData may need to be initialized before they can be used. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="814DF224-76BD-4BB4-BFFB-EA8AA00A0CCC"'
    	Dim sExtTubeLenMin() As Single
    	'UPGRADE_WARNING: Arrays in structure SystemData may need to be initialized before they can be used. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="814DF224-76BD-4BB4-BFFB-EA8AA00A0CCC"'
    	Dim sExtTubeLenMax() As Single
    	'UPGRADE_WARNING: Arrays in structure SystemData may need to be initialized before they can be used. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="814DF224-76BD-4BB4-BFFB-EA8AA00A0CCC"'
    	Dim szExtTubes() As String
    	'UPGRADE_WARNING: Arrays in structure SystemData may need to be initialized before they can be used. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="814DF224-76BD-4BB4-BFFB-EA8AA00A0CCC"'
    	Dim szExtTubesDrgKeys() As String
	
    	
    	Dim sCameraAdapLen_ As Single ' see ReqCam2Len
    	Dim sCameraBodyLen As Single 'distance from chip to flange
    	
    	Dim nFocusUnitNos As Short
    	
    	Dim sHdSensorMin As Single
    	Dim sHdSensorMax As Single

        Dim s_Hd_ChangeApprox As Single 'fairly small change in HdSensorNominal for diff HDs. 0.5-5mm

    	Dim sPrismLen As Single 'size of prism
	   	
    	Dim tRes As Results
	
    	
    	Dim bIsLensReversed As Boolean 'True if lens is modified to go in retro to macro
    	
    	Dim szSystemCode As String
    	Dim szSystemCodeShort As String

        Dim sCustomCAALen As Single ' 0 if uses default lens CAA / lens to chip. Else a different length - for cases where have different microscopes or need offset for IFT camera - eg Mivanex Infin SWIR - removes the cam adaptor ring.

    	Dim szFocuserIFT As String 'IFT option if used
        Dim sMagFracForMF As Single 'fraction of the mivanex / olypmpus magnification to multiply the Mag field by to get the IFT lens mag for focuser
    	Dim bHasPentaxRings As Boolean
    	
    	'diffraction limited fine hr module.
    	Dim dFineHR As v5_3notes.dFineHRModule

    	
        ''' <summary>
        ''' Structures have no parameterless constructor, so these defaults only apply after
        ''' Initialize is called. The arrays stay Nothing until they are dimensioned.
        ''' </summary>
        Public Sub Initialize()
            bIsLensReversed = False
            bHasPentaxRings = False
            sCustomCAALen = 0 'means default is camera
            szFocuserIFT = "" 'blank if normal else, ie, blank for macro. not specified otherwise
            dFineHR = v5_3notes.dFineHRModule.dFM_0None
        End Sub
    End Structure
	
	public Structure Results
        Dim sObjDistMV As Single 'distance from object to front face of lens/ microscope.
        Dim sFreeWDist As Single 'back focal dist from back flange to intermediate image (=free back focal distance) - includes rear cell adjustment
        Dim sFreeWDmPrism As Single 'free back focal distance - intermediate image - includes prism dist but excludes rear cell adjustment
        Dim sObjDia As Single
        Dim sImgDia As Single '=chip size
        Dim sFocalLenCalc As Single 'effective focal length of lens to chip with system adaption - ignoring airy cell spacing
        Dim sMag As Single 'linear system mag = -image dia/object size
        Dim sFOV As Single 'field of view at current mag = 2 * obj dia /3 size
        Dim sImgDist As Single 'lens to chip distance for specified mag including effect of ext tubes and adapters etc
        Dim sTrack As Single 'lens to chip distance excluding the effect of rear mount adapter

        Dim bCalcValid As Boolean

        Dim sDOF_FnEff As Single
        Dim sDOF_DepthOfFocus As Single
        Dim sDOF_DepthOfField As Single
        Dim sDOF_DepthOfField_FNosUser As Single
        Dim sDOF_NearDis As Single
        Dim sDOF_FarDis As Single
        Dim sDOF_Hyp As Single
        Dim sAiryDiskDia As Single
        Dim bDOF_Valid As Boolean


        Dim nResClass As Short
        Dim sMeritFn As Single

        ''' <summary>
        ''' Only bCalcValid is set here. All other result fields keep their zero defaults until they
        ''' are calculated.
        ''' </summary>
        Public Sub Initialize()
            bCalcValid = False
        End Sub
    End Structure
	
	Public Enum ColsShowHide
		enCSH_Distance
		enCSH_Size
		enCSH_Mech
		enCSH_DOF
	End Enum
	
    Public Enum SysResCols
		enSR_Row
		enSR_SysNos
		enSR_LensName
		enSR_Status
		enSR_FocusType
		enSR_ExtNos
		enSR_Cost 'cost
		enSR_EFL
		enSR_TotalWD
		enSR_FreeWD
		enSR_ObjDist
		enSR_ObjSize
		enSR_ImgSize
		enSR_ImgSizeLimit
		enSR_Mag
		enSR_MagRange
        enSR_ImgDist
        enSR_HdChip
		enSR_TotOptoMechLen
		enSR_FlangeChip
		enSR_FlangeChipRange
		enSR_MeritFn
		enSR_Airy
		enSR_DofFocus
		enSR_DofField
		enSR_DOFNear
		enSR_DOFFar
		enSR_DOFHyp
        enSR_PartCode
    End Enum

	
    ''' <summary>
    ''' The printout's names for the grid items it prints: lens name, EFL, the two working distances,
    ''' the flange focal distance and the lens-to-camera length.
    ''' </summary>
    Public Enum DE
        enNDE_L = SysResCols.enSR_LensName
        enNDE_DM = SysResCols.enSR_EFL
        enNDE_ZOOM = SysResCols.enSR_FreeWD
        enNDE_ZOOM_PXS = SysResCols.enSR_TotalWD
        enNDE_D_F = SysResCols.enSR_FlangeChip
        enNDE_DB = SysResCols.enSR_TotOptoMechLen
    End Enum

    ' The grid's distances: one or two decimals and the unit.
    Public Const FMTmm As String = "0.0#mm"

	Private Function GridHeader(ByRef nItem As Short) As String
		
		Select Case nItem
			Case SysResCols.enSR_Row : GridHeader = "     "
			Case SysResCols.enSR_LensName : GridHeader = "    " & Customisation.CompanyName() & " Lens Name    "
			Case SysResCols.enSR_Status : GridHeader = " Remark "
			Case SysResCols.enSR_FocusType : GridHeader = " Focus Device "
			Case SysResCols.enSR_ExtNos : GridHeader = "Ext"
			Case SysResCols.enSR_Cost : GridHeader = "Cost"
			Case SysResCols.enSR_SysNos : GridHeader = " # "
			
			Case SysResCols.enSR_EFL : GridHeader = " Lens EFL "
			Case SysResCols.enSR_TotalWD : GridHeader = " Total W.D. "
			Case SysResCols.enSR_FreeWD : GridHeader = " Free W.D.  "
			Case SysResCols.enSR_ObjDist : GridHeader = " Front W.D. "
			Case SysResCols.enSR_ImgDist : GridHeader = " Image Dist "
			Case SysResCols.enSR_ObjSize : GridHeader = " Object Size "
			Case SysResCols.enSR_ImgSize : GridHeader = " Image Size "
			Case SysResCols.enSR_ImgSizeLimit : GridHeader = " Image Max"
			Case SysResCols.enSR_Mag : GridHeader = " Mag Value "
			Case SysResCols.enSR_MagRange
				' The header changes when a magnification scale above 1 is in use, so it matches
				' the scaled values in the column cells.
				If Requirements.ReqsGetResOptMagScale > 1 Then
					GridHeader = "  Scaled Mag Range "
				Else
					GridHeader = "  Mag Range "
				End If
			Case SysResCols.enSR_HdChip : GridHeader = "   H' - Chip   "
			Case SysResCols.enSR_TotOptoMechLen : GridHeader = "Lens to Camera"
			Case SysResCols.enSR_FlangeChip : GridHeader = "Flange F.D."
            Case SysResCols.enSR_FlangeChipRange : GridHeader = "Flange F.D. Range"
			
			Case SysResCols.enSR_MeritFn : GridHeader = "  MeritFn  "
			
			Case SysResCols.enSR_Airy : GridHeader = "Airy Disk Dia"
			Case SysResCols.enSR_DofFocus : GridHeader = "Depth of Focus"
			Case SysResCols.enSR_DofField : 
				' With no user F-number chosen, the column shows the nominal DOF. Otherwise the
				' header names the chosen F-number.
				If (Requirements.ReqsGetResOptDoFFn = DOF_FN_DEFAULT) Then
					GridHeader = "Depth of Field" 'FNos are nominal, not ok ones
				Else
                    GridHeader = "Depth of Field F/" & CStr(ValteLixConsts.DoFFnValue((Requirements.ReqsGetResOptDoFFn)))
				End If
			Case SysResCols.enSR_DOFNear : GridHeader = "Near Sharp Plane"
			Case SysResCols.enSR_DOFFar : GridHeader = "Far Sharp Plane"
			Case SysResCols.enSR_DOFHyp : GridHeader = "Hyperfocal dist."
				
			' enSR_PartCode and any unlisted column get an empty header.
			Case Else : GridHeader = ""
		End Select
		
	End Function
	
	Private Function GridColWidth(ByRef nItem As Short) As Integer
        Select Case nItem
            ' A width of 0 hides the row-number column.
            Case SysResCols.enSR_Row : GridColWidth = 0
            Case SysResCols.enSR_LensName : GridColWidth = 2400 ' made bigger to suit smugmug
            Case SysResCols.enSR_Status : GridColWidth = 700
            Case SysResCols.enSR_FocusType : GridColWidth = 1150
            Case SysResCols.enSR_ExtNos : GridColWidth = 350
            Case SysResCols.enSR_Cost : GridColWidth = 600
            Case SysResCols.enSR_SysNos : GridColWidth = 1000
            Case SysResCols.enSR_EFL : GridColWidth = 900

            Case SysResCols.enSR_ImgDist, SysResCols.enSR_ObjDist, SysResCols.enSR_TotalWD, SysResCols.enSR_FreeWD, _
                SysResCols.enSR_ObjSize, SysResCols.enSR_ImgSize, SysResCols.enSR_ImgSizeLimit, _
                SysResCols.enSR_Mag, SysResCols.enSR_HdChip : GridColWidth = 1000
            Case SysResCols.enSR_MagRange : GridColWidth = 1200


            Case SysResCols.enSR_FlangeChip : GridColWidth = 1000
            Case SysResCols.enSR_TotOptoMechLen : GridColWidth = 1000
            Case SysResCols.enSR_FlangeChipRange : GridColWidth = 1500

            Case SysResCols.enSR_MeritFn : GridColWidth = 1300

            Case SysResCols.enSR_DofFocus, SysResCols.enSR_DofField, SysResCols.enSR_DOFNear, SysResCols.enSR_DOFFar, SysResCols.enSR_DOFHyp, SysResCols.enSR_Airy : GridColWidth = 1000
            ' Unlisted columns, including enSR_PartCode, return 0 and so are hidden like the row
            ' column.
            Case Else
        End Select

	End Function
	
	Private Function GridContent(ByRef nItem As Short, ByRef nRow As Short, ByRef lSystem As Integer, ByRef tSystem As Systems.SystemData, _
        Optional ByRef bTheory As Boolean = False) As String
		Dim bAfocal As Boolean
		Dim sStatus, sStatusMag As String
        Dim sMagMaxMod, sMagMinMod As Single
        Dim sHD As Single

		bAfocal = tSystem.tLens.bAFFocal
		
		sStatus = ""
		sStatusMag = ""
		Select Case nItem
			Case SysResCols.enSR_Row
                If Not bTheory Then
                    ' Grid rows start two below the data, so grid row 3 shows as 1. The theory row
                    ' has no number.
                    GridContent = Format(nRow - 2, "0")
                Else
                    GridContent = ""
                End If
            Case SysResCols.enSR_SysNos
                If Not bTheory Then
                    GridContent = Format(lSystem, "0")
                Else
                    GridContent = ""
                End If

			Case SysResCols.enSR_LensName
				If Not bTheory Then
					If Not (tSystem.bIsLensReversed) Then
						GridContent = tSystem.tLens.szName
					Else
						GridContent = tSystem.tLens.szName & " [Retro]"
					End If
				Else
					GridContent = "Theory"
				End If
				
			Case SysResCols.enSR_Status
                If Not bTheory Then
                    sStatus = Lenses.LensStatusInSys(tSystem)
                    ' "Mag" is appended to any lens status with a comma. For example, a status "X"
                    ' becomes "X,Mag", and an empty status becomes just "Mag".
                    If Not IsLensInNominalMagRange(tSystem.tLens, tSystem.tLens.n_LensFamily, tSystem.tRes.sMag, tSystem.bIsLensReversed) Then
                        sStatusMag = "Mag"
                    End If
                    If sStatusMag <> "" Then
                        If sStatus = "" Then
                            sStatus = sStatusMag
                        Else
                            sStatus = sStatus & "," & sStatusMag
                        End If
                    End If
                    GridContent = sStatus
                Else
					GridContent = " "
                End If
				
			Case SysResCols.enSR_FocusType
				
                If Not bTheory Then 'this is the hr but dont show
                    GridContent = ValteLixConsts.GetFocusTypeName_MV52imf(tSystem.tLens.n_LensFamily, tSystem.nSys2FocusType, tSystem.tLens.szPartNos)
                Else
                    GridContent = " "
                End If
			
			Case SysResCols.enSR_ExtNos
				If Not bTheory Then
					GridContent = Format(tSystem.nExtTubesTotal, "0")
				Else
					GridContent = ""
				End If
	
			Case SysResCols.enSR_Cost
                If Not bTheory Then
                    GridContent = RelCost.GetSystemCost(lSystem)
                Else
					GridContent = ""
                End If
				
			Case SysResCols.enSR_EFL
				' Afocal lenses have no single EFL, so the cell shows "Micro".
				If bAfocal Then
					GridContent = "Micro"
				Else
					GridContent = Format(LensOM.getOMLensEFL(tSystem.tLens, tSystem.tRes.sMag), FMTmm)
				End If
			
			Case SysResCols.enSR_TotalWD
                ' Push-on lenses leave this blank. Theory rows still show sTrack.
                If tSystem.tLens.n_LensFamily <> CyneTiaLensType.enLT_Specials Then
                    GridContent = Format(tSystem.tRes.sTrack, FMTmm)

                Else
                    GridContent = ""
                End If
			Case SysResCols.enSR_FreeWD
                If Not bTheory Then
                    ' Real systems show the free distance including the prism. The theory row
                    ' shows sFreeWDist instead.
                    GridContent = Format(tSystem.tRes.sFreeWDmPrism, FMTmm) 'plus the leash
                Else
                    GridContent = Format(tSystem.tRes.sFreeWDist, FMTmm)
                End If
            Case SysResCols.enSR_ObjDist
                GridContent = Format(tSystem.tRes.sObjDistMV, FMTmm)

            Case SysResCols.enSR_ImgDist
                GridContent = Format(tSystem.tRes.sImgDist, FMTmm)


            ' The results hold half-heights, so they are converted to display sizes before
            ' formatting.
            Case SysResCols.enSR_ObjSize : GridContent = Format(Calcs.CnvHalfHeightToDispSize(tSystem.tRes.sObjDia), FMTmm)
            Case SysResCols.enSR_ImgSize : GridContent = Format(Calcs.CnvHalfHeightToDispSize(tSystem.tRes.sImgDia), FMTmm)
            Case SysResCols.enSR_ImgSizeLimit
                If Not bTheory Then
                    GridContent = Format(tSystem.tLens.sImgSizeDesign, FMTmm)
                Else
                    GridContent = ""
                End If

            Case SysResCols.enSR_Mag
                ' Very small magnifications switch to exponent form so they don't display as 0.0x.
                ' For example, 0.005 shows as "5.0e-3".
                If Math.Abs(tSystem.tRes.sMag) > 0.01 Then
                    GridContent = Format(tSystem.tRes.sMag, "0.0##x")
                Else
                    GridContent = Format(tSystem.tRes.sMag, "0.0#e+0")
                End If
            Case SysResCols.enSR_MagRange
                If bAfocal Then
                    GridContent = Format(tSystem.tLens.sMagMin, "0.0##")

                Else

                    ' The scaled range is based on the theory system's magnification, so
                    ' mtSysTheory must already hold current results before this column is filled.
                    sMagMaxMod = mtSysTheory.tRes.sMag
                    MagMaxMinModified(tSystem.tLens.bAFFocal, sMagMaxMod, ReqsGetResOptMagScale, _
                        tSystem.tLens.sMagMin, tSystem.tLens.sMagMax, _
                        tSystem.bIsLensReversed, sMagMaxMod, sMagMinMod)
                    If Math.Abs(sMagMinMod) > 0 Or Math.Abs(sMagMaxMod) > 0 Then
                        'don't put the lens name in, only mag values / x150 spacings
                        If tSystem.tLens.sMagMin = 0 Then
                            GridContent = GridContent & Format(sMagMinMod, "0.0##") & " to 0"
                        Else
                            GridContent = GridContent & Format(sMagMinMod, "0.0##") & " to " & Format(sMagMaxMod, "0.0##")
                        End If
                    Else
                        GridContent = ""
                    End If
                End If

            Case SysResCols.enSR_HdChip
                If Not bTheory Then

                    ' "0.0-" puts a literal dash after the first value. For example, 12.3 and 14.5
                    ' give "12.3-14.5". Equal values are shown once with two decimals.
                    If tSystem.sHdSensorMin <> tSystem.sHdSensorMax Then
                        GridContent = Format(tSystem.sHdSensorMin, "0.0-") & Format(tSystem.sHdSensorMax, "0.0")
                    Else
                        GridContent = Format(tSystem.sHdSensorMin, "0.00") 'HD minimum!
                    End If
                Else
                    GridContent = ""
                End If

            Case SysResCols.enSR_TotOptoMechLen
                If Not bTheory Then
                    If tSystem.tLens.n_LensFamily = CyneTiaLensType.enLT_Specials Then
                        GridContent = "" 'blank
                    Else
                        ' This is the length between the lens and camera, with the free distance
                        ' and the camera body length removed. For example, track 120, free 30 and
                        ' body 17.5 give 72.5.
                        GridContent = Format(tSystem.tRes.sTrack - tSystem.tRes.sFreeWDist - tSystem.sCameraBodyLen, FMTmm)

                    End If
                Else
                    GridContent = ""
                End If

            Case SysResCols.enSR_FlangeChip 'enSR_FlangeDistMinMax
                GridContent = GridContent_FFD(tSystem, bTheory, bAfocal)
            Case SysResCols.enSR_FlangeChipRange
                GridContent = GridContent_FFDRange(tSystem, bTheory)
            Case SysResCols.enSR_MeritFn
                If Not bTheory Then
                    GridContent = Format(tSystem.tRes.sMeritFn, "0.00")
                Else
                    GridContent = ""
                End If



            Case SysResCols.enSR_Airy
                If Not bTheory Then
                    GridContent = CofCValueFormated(tSystem.tRes.sAiryDiskDia)
                Else
                    GridContent = ""
                End If
            Case SysResCols.enSR_DofFocus
                If Not bTheory Then
                    GridContent = DOFFormat(tSystem.tRes.sDOF_DepthOfFocus, True)
                Else
                    GridContent = ""
                End If


            Case SysResCols.enSR_DofField

                If Not bTheory Then
                    If tSystem.tLens.bAFFocal Then
                        If True Then 'bDoMicroDofs Then
                            ' Afocal lenses show a DOF from lens data, not the calculated system
                            ' value. The MagX family uses its magnified value, and other families
                            ' go through the waveband lookup.
                            If tSystem.tLens.n_LensFamily = CyneTiaLensType.enLT_MagX Then
                                GridContent = DOFFormat(tSystem.tLens.tAfocal.sDOF_magX, True)
                            Else
                                sHD = SystemMivanexSWIR.MivanexSWIRDataWaveBand(tSystem.tLens.tAfocalMivanex.sDOF)
                                GridContent = DOFFormat(sHD, True)
                            End If
                        Else
                            sStatus = ""
                            If tSystem.tLens.n_LensFamily = CyneTiaLensType.enLT_MagX Then
                                sStatus = DOFFormat(tSystem.tLens.tAfocal.sDOF_magX, True)
                            Else
                                sHD = SystemMivanexSWIR.MivanexSWIRDataWaveBand(tSystem.tLens.tAfocalMivanex.sDOF)
                                sStatus = DOFFormat(sHD, True)
                            End If
                            GridContent = sStatus & "/" & Trim(DOFFormat(tSystem.tRes.sDOF_DepthOfField, True))
                        End If
                    Else 'macro

                        If Requirements.ReqsGetResOptDoFFn = DOF_FN_DEFAULT Then
                            GridContent = DOFFormat(tSystem.tRes.sDOF_DepthOfField, True)
                        Else
                            ' The F-number DOF is only shown when the lens can reach the chosen
                            ' F-number, that is, when its infinity F-number is no larger.
                            ' Otherwise the cell reads "N/A".
                            If tSystem.tLens.sFNosInfin <= ValteLixConsts.DoFFnValue(Requirements.ReqsGetResOptDoFFn) Then
                                GridContent = DOFFormat(tSystem.tRes.sDOF_DepthOfField_FNosUser, True)
                            Else
                                GridContent = "N/A" 'cann achieve any match in field
                            End If
                        End If
                    End If

                Else
                    GridContent = ""
                End If


            Case SysResCols.enSR_DOFNear
                If Not bTheory Then
                    If bAfocal Then
                        GridContent = DOFFormat(tSystem.tRes.sDOF_NearDis, True)
                    Else
                        GridContent = DOFFormat(tSystem.tRes.sDOF_NearDis, True)
                    End If
                Else
                    GridContent = ""
                End If
            Case SysResCols.enSR_DOFFar
                If Not bTheory Then
                    GridContent = DOFFormat(tSystem.tRes.sDOF_FarDis, True)
                Else
                    GridContent = ""
                End If
            Case SysResCols.enSR_DOFHyp
                If Not bTheory Then
                    GridContent = DOFFormat(tSystem.tRes.sDOF_Hyp, True)
                Else
                    GridContent = ""
                End If
            Case SysResCols.enSR_PartCode
                If Not bTheory Then
                    GridContent = tSystem.tLens.szPartNos
                Else
                    GridContent = " "
                End If
            Case Else
                GridContent = ""
		End Select
		
	End Function

    Private Function GridContent_FFD(ByVal tSystem As Systems.SystemData, _
        ByVal bTheory As Boolean, ByVal bAfocal As Boolean) As String


        Dim sDist, sHdChangeApprox, sHdFlangeAtCurrentMag As Single

        ' Push-on lenses have no flange distance shown.
        If tSystem.tLens.n_LensFamily = CyneTiaLensType.enLT_Specials Then
            GridContent_FFD = ""
            Exit Function
        End If

        sHdChangeApprox = LensOM.getOMLensSysHdChangeApprox(tSystem)
        sHdFlangeAtCurrentMag = GridContent_HdFlangeAtMag(tSystem.tLens, _
            tSystem.bIsLensReversed, tSystem.tRes.sMag)
        ' The approximate system H change is added on top of the lens's H at the current
        ' magnification. For example, an image distance of 60, H of 8 and a change of 1.5 give
        ' 50.5.
        sHdFlangeAtCurrentMag = sHdFlangeAtCurrentMag + sHdChangeApprox


        If bAfocal Then

            ' Afocal lenses take their flange distance from the lens data, because they have no
            ' meaningful sImgDist.
            sDist = tSystem.tLens.tAfocal.sFFD - sHdFlangeAtCurrentMag
        Else

            sDist = tSystem.tRes.sImgDist - sHdFlangeAtCurrentMag
        End If

        GridContent_FFD = Format(sDist, FMTmm)

    End Function

    Private Function GridContent_FFDRange(ByVal tSystem As Systems.SystemData, _
         ByVal bTheory As Boolean) As String
        'now changes, so do HD
        Dim sFFDRange_Min, sFFDRange_Max, sHdFlange0, sHdFlangeNow As Single
        Dim sOut As String


        ' The theory row has no sensor H range, so it is left blank.
        If bTheory Then
            GridContent_FFDRange = ""
            Exit Function
        End If


        ' Lenses with a custom H-to-flange only show a single value. That value is measured from H
        ' at magnification 0, not at the current magnification.
        If LensOM.hasOMLensCustomHdFlange_MV52imf(tSystem.tLens.tSpecial, tSystem.nSys2FocusType, tSystem.tLens.szPartNos) Then
            sHdFlange0 = GridContent_HdFlangeAtMag(tSystem.tLens, _
            tSystem.bIsLensReversed, 0)
            sFFDRange_Min = tSystem.sHdSensorMin - sHdFlange0
            GridContent_FFDRange = Format(sFFDRange_Min, "0.00mm")
            Exit Function
        End If

        'Hd at current mag
        sHdFlangeNow = GridContent_HdFlangeAtMag(tSystem.tLens, _
            tSystem.bIsLensReversed, tSystem.tRes.sMag)
        sFFDRange_Min = tSystem.sHdSensorMin - sHdFlangeNow
        ' The upper end also allows for the lens's approximate H shift. For example, sensor H 20
        ' to 25, H now 5 and range 2 give min 15 and max 18, shown as "15.0-18.0mm".
        sFFDRange_Max = tSystem.sHdSensorMax - (sHdFlangeNow + tSystem.tLens.sHdRange_Approx)

        sOut = ""

        ' Ends closer than 0.0001 are treated as equal and shown as a single value, so float noise
        ' does not produce a range like "15.0-15.0mm".
        If Math.Abs(sFFDRange_Min - sFFDRange_Max) > 0.0001 Then
            sOut = sOut & Format(sFFDRange_Min, "0.0-") & Format(sFFDRange_Max, "0.0mm")
            GridContent_FFDRange = sOut
        Else
            GridContent_FFDRange = Format(sFFDRange_Min, "0.00mm")
        End If
    End Function

    Private Function GridContent_HdFlangeAtMag(ByVal tLens As Lenses.LensData, ByVal bIsLensReversed As Boolean, ByVal sMag As Single) As Single
        Dim sOut As Single = 0

        ' A reversed (retro) lens is measured from its front-side H instead of its rear H.
        If Not bIsLensReversed Then
            sOut = LensOM.getOMLensHd(tLens, sMag)
        Else

            sOut = LensOM.getOMLensHFront(tLens, sMag)
        End If

        GridContent_HdFlangeAtMag = sOut

    End Function

    Private Enum ARROW_DIRN
        UP
        RIGHT
        LEFT
        DOWN
    End Enum

End Module
