Option Strict Off
Option Explicit On

''' <summary>
''' The optical calculations behind the results grid: the theoretical system for the specification,
''' the actual result of one lens, the result class and the merit function. Thin-lens model with
''' distances in mm. Magnifications are signed (negative = inverted image). Object and image sizes
''' are held as half sizes, as the requirements hold them; CnvHalfHeightToDispSize gives the full
''' size that is displayed.
''' </summary>
Module Calcs

    ' The merit function weights are not given anywhere in the code, so plain values were picked:
    ' an EFL or magnification that misses the theory by 100% scores 1, each extension tube adds
    ' 0.1, and an image distance at one end of the sensor distance range adds 0.05.
    Private Const MF_WEIGHT_EFL As Single = 1.0!
    Private Const MF_WEIGHT_MAG_RANGE As Single = 1.0!
    Private Const MF_WEIGHT_EXT_TUBE As Single = 0.1!
    Private Const MF_WEIGHT_HD_POSN As Single = 0.05!
    ' Afocal merit function weights, plain values picked as above.
    Private Const MF_WEIGHT_AFOCAL_MAG As Single = 1.0!
    Private Const MF_WEIGHT_AFOCAL_FWD As Single = 1.0!

    ''' <summary>
    ''' A custom camera adapter sets the sensor distance minimum to the target in Single arithmetic,
    ''' so the target can miss the range by rounding. The code gives no value; 0.01 mm was picked.
    ''' </summary>
    Private Const RES_CLASS_TOL_MM As Single = 0.01!

    ''' <summary>
    ''' Diameter of the Airy disk in units of wavelength times effective F-number.
    ''' </summary>
    Private Const AIRY_DISK_FACTOR As Single = 2.44!

    ''' <summary>
    ''' Half size (as held in the requirements and results) to the full size that is displayed:
    ''' 2.4 gives 4.8.
    ''' </summary>
    Public Function CnvHalfHeightToDispSize(ByVal sHalfSize As Single) As Single
        CnvHalfHeightToDispSize = 2.0! * sHalfSize
    End Function

    ''' <summary>
    ''' The inverse of CnvHalfHeightToDispSize: a displayed full size to the half size the
    ''' requirements hold, 20 gives 10.
    ''' </summary>
    Public Function CnvDispSizeToHalfHeight(ByVal sDispSize As Single) As Single
        CnvDispSizeToHalfHeight = sDispSize / 2.0!
    End Function

#Region "Results"

    ''' <summary>
    ''' The theoretical system for the specification: a thin lens (H = H' = 0) that gives the
    ''' specified magnification at the specified working distance. The theory EFL is stored in tLens
    ''' (read back with LensOM.getOMLensEFLDef). For a FWD spec the object distance is the spec value;
    ''' for a TWD spec object plus image distance is the spec value.
    ''' Example: half height 2.4 on a 10 mm half object at FWD 500 gives m = -0.24, image distance
    ''' 120 and EFL 96.77.
    ''' </summary>
    Public Function CalcResTheory(ByVal reqs As Requirements.Reqs, ByRef tLens As Lenses.LensData) As Systems.Results
        Dim tRes As Systems.Results
        Dim sImgHalf As Single
        Dim sMagAbs As Single
        Dim sObjDist As Single
        Dim sFocalLen As Single

        tRes.Initialize()
        sImgHalf = CalcSpecImgHalfSize(reqs)
        tRes.sMag = CalcSpecMag(reqs, sImgHalf)
        sMagAbs = Math.Abs(tRes.sMag)

        If reqs.nSpecCongType = ValteLixConsts.SpecCong.enSC_TotalWD Then
            sObjDist = reqs.sSpecCongVal / (1.0! + sMagAbs)
        Else
            sObjDist = reqs.sSpecCongVal
        End If
        sFocalLen = sMagAbs * sObjDist / (1.0! + sMagAbs)

        With tRes
            .sObjDistMV = sObjDist
            .sFreeWDist = sObjDist
            .sFreeWDmPrism = sObjDist
            .sImgDist = sMagAbs * sObjDist
            .sTrack = sObjDist + .sImgDist
            .sFocalLenCalc = sFocalLen
            .sImgDia = sImgHalf
            If sMagAbs > 0 Then .sObjDia = sImgHalf / sMagAbs
            .sFOV = 2.0! * .sObjDia
            .bCalcValid = (sMagAbs > 0) And (sObjDist > 0)
        End With

        LensOM.setOMLensEFLDefTheory(tLens, sFocalLen)
        CalcResTheory = tRes
    End Function

    ''' <summary>
    ''' The result of one lens, shared by its normal and reversed systems; the caller redoes the FWD,
    ''' result class and merit function per system.
    ''' Standard lens: the magnification of the theory is kept and the length varies (ResOptVary
    ''' enRO_vary_l, the only value ever set). With f the lens EFL at that magnification:
    ''' object distance u = f(1 + 1/M) from H, image distance v = f(1 + M) from H', FWD = u - H front,
    ''' track = u + (H-H') + v. Not valid (lens skipped) without a positive EFL and magnification.
    ''' Afocal lens: the magnification is the lens's own, FWD and FFD come from the lens data.
    ''' </summary>
    Public Function CalcResActual(ByVal reqs As Requirements.Reqs, ByVal tLens As Lenses.LensData) As Systems.Results
        Dim tRes As Systems.Results
        Dim sImgHalf As Single
        Dim sMagAbs As Single
        Dim sFocalLen As Single
        Dim sCofC As Single

        tRes.Initialize()
        sImgHalf = CalcSpecImgHalfSize(reqs)
        sCofC = Requirements.ReqsGetSpecCircOfConf()

        If tLens.bAFFocal Then
            tRes.sMag = tLens.sMagMin
            sMagAbs = Math.Abs(tRes.sMag)
            With tLens.tAfocal
                tRes.sObjDistMV = .sFWD
                tRes.sFreeWDist = .sFWD
                tRes.sFreeWDmPrism = .sFWD
                tRes.sImgDist = .sFFD
                tRes.sTrack = .sFWD + tLens.sLenn + .sFFD
                tRes.sFocalLenCalc = .sEFL_obj
            End With
            tRes.bCalcValid = (sMagAbs > 0) And (tLens.tAfocal.sFWD > 0)
            CalcResDOFAfocal(tLens, sMagAbs, sCofC, tRes)
        Else
            tRes.sMag = CalcSpecMag(reqs, sImgHalf)
            sMagAbs = Math.Abs(tRes.sMag)
            sFocalLen = LensOM.getOMLensEFL(tLens, tRes.sMag)
            tRes.sFocalLenCalc = sFocalLen
            If (sMagAbs > 0) And (sFocalLen > 0) Then
                tRes.sObjDistMV = sFocalLen * (1.0! + 1.0! / sMagAbs)
                tRes.sImgDist = sFocalLen * (1.0! + sMagAbs)
                tRes.sFreeWDist = Systems.CalcFWD(tLens, tRes.sObjDistMV, tRes.sMag, 0.0!, False)
                tRes.sFreeWDmPrism = tRes.sFreeWDist
                tRes.sTrack = tRes.sObjDistMV + LensOM.getOMLensHHd(tLens, tRes.sMag) + tRes.sImgDist
                tRes.bCalcValid = True
                CalcResDOFStandard(reqs, tLens, sFocalLen, sMagAbs, sCofC, tRes)
            End If
        End If

        tRes.sImgDia = sImgHalf
        If sMagAbs > 0 Then tRes.sObjDia = sImgHalf / sMagAbs
        tRes.sFOV = 2.0! * tRes.sObjDia
        CalcResActual = tRes
    End Function

    ''' <summary>
    ''' Depth of field of a standard lens, c = pixel size (circle of confusion), N = lens F-number:
    ''' effective F-number N(1 + M); depth of focus 2cN(1 + M) on the image side, depth of field
    ''' 2cN(1 + M)/M² on the object side (again with the user F-number if one is chosen);
    ''' hyperfocal distance H = f²/(Nc) + f; near and far sharp planes u(H - f)/(H + u - 2f) and
    ''' u(H - f)/(H - u), the far plane infinite from u = H on.
    ''' </summary>
    Private Sub CalcResDOFStandard(ByRef reqs As Requirements.Reqs, ByRef tLens As Lenses.LensData, _
                                   ByVal sFocalLen As Single, ByVal sMagAbs As Single, ByVal sCofC As Single, _
                                   ByRef tRes As Systems.Results)
        Dim sFNos As Single
        Dim sFNosUser As Single
        Dim sHyp As Single
        Dim sObjDist As Single

        sFNos = tLens.sFNosInfin
        sObjDist = tRes.sObjDistMV
        With tRes
            .sDOF_FnEff = sFNos * (1.0! + sMagAbs)
            .sDOF_DepthOfFocus = 2.0! * sCofC * .sDOF_FnEff
            .sDOF_DepthOfField = .sDOF_DepthOfFocus / (sMagAbs * sMagAbs)
            If reqs.nResOptDoFFn = ValteLixConsts.DOF_FN_DEFAULT Then
                .sDOF_DepthOfField_FNosUser = .sDOF_DepthOfField
            Else
                sFNosUser = ValteLixConsts.DoFFnValue(reqs.nResOptDoFFn)
                .sDOF_DepthOfField_FNosUser = 2.0! * sCofC * sFNosUser * (1.0! + sMagAbs) / (sMagAbs * sMagAbs)
            End If
            .sAiryDiskDia = AIRY_DISK_FACTOR * CalcsDOF.DOF_WAVELENGTH_MM * .sDOF_FnEff
            .bDOF_Valid = (sFNos > 0) And (sCofC > 0)
            If .bDOF_Valid Then
                sHyp = sFocalLen * sFocalLen / (sFNos * sCofC) + sFocalLen
                .sDOF_Hyp = sHyp
                .sDOF_NearDis = sObjDist * (sHyp - sFocalLen) / (sHyp + sObjDist - 2.0! * sFocalLen)
                If sObjDist < sHyp Then
                    .sDOF_FarDis = sObjDist * (sHyp - sFocalLen) / (sHyp - sObjDist)
                Else
                    .sDOF_FarDis = Single.PositiveInfinity
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Depth of field of an afocal (microscope) system from the objective NA, the magnification and
    ''' the pixel size; the effective F-number from the tube NA. The sharp planes lie half the depth
    ''' of field either side of the FWD; there is no hyperfocal distance.
    ''' </summary>
    Private Sub CalcResDOFAfocal(ByRef tLens As Lenses.LensData, ByVal sMagAbs As Single, ByVal sCofC As Single, _
                                 ByRef tRes As Systems.Results)
        With tRes
            .sDOF_DepthOfField = CalcsDOF.DOFCalcAfocal_MicroTotal(tLens.tAfocal.sNA_objxx, sMagAbs, sCofC)
            .sDOF_DepthOfField_FNosUser = .sDOF_DepthOfField
            .sDOF_FnEff = CalcsDOF.CalcFnEffAfocal(tLens.tAfocal.sNA_tube)
            .sDOF_DepthOfFocus = 2.0! * sCofC * .sDOF_FnEff
            .sAiryDiskDia = AIRY_DISK_FACTOR * CalcsDOF.DOF_WAVELENGTH_MM * .sDOF_FnEff
            .sDOF_NearDis = .sObjDistMV - .sDOF_DepthOfField / 2.0!
            .sDOF_FarDis = .sObjDistMV + .sDOF_DepthOfField / 2.0!
            .sDOF_Hyp = 0.0!
            .bDOF_Valid = .sDOF_DepthOfField > 0
        End With
    End Sub

    ''' <summary>
    ''' The sensor half size in the specified object size dimension (the line length for a line
    ''' sensor), from the camera data when it is in use.
    ''' </summary>
    Private Function CalcSpecImgHalfSize(ByVal reqs As Requirements.Reqs) As Single
        CalcSpecImgHalfSize = Requirements.GetSpecImgSize(reqs.nSpecImgSizeType, Requirements.ReqsGetCD_UseCameraData(), _
                                                          Requirements.ReqsGetSpecImgIsLineScan(), reqs.nSpecObjSizeDim, reqs)
    End Function

    ''' <summary>
    ''' The specified magnification, or -(image half size / object half size) for an object size
    ''' spec (inverted image). 0 when no object size is given.
    ''' </summary>
    Private Function CalcSpecMag(ByVal reqs As Requirements.Reqs, ByVal sImgHalf As Single) As Single
        If reqs.nSpecObjType = ValteLixConsts.SpecObjType.enSOT_mag Then
            CalcSpecMag = reqs.sSpecObjSize_Mag
        ElseIf reqs.sSpecObjSizeVal > 0 Then
            CalcSpecMag = -sImgHalf / reqs.sSpecObjSizeVal
        Else
            CalcSpecMag = 0.0!
        End If
    End Function

    ''' <summary>
    ''' The global focus offset of a lens: its catalogue EFL less its EFL at the magnification, in mm,
    ''' which IsSuitableLensEfl_FWD subtracts from the catalogue EFL. Also stored with the lens.
    ''' </summary>
    Public Function CalcRes_EFLOffset(ByVal nLens As Short, ByVal ltLens As Lenses.LensData, ByVal sMag As Single, _
                                      ByVal reqs As Requirements.Reqs) As Single
        Dim sEFLDef As Single
        Dim sEFLOffset As Single

        sEFLDef = LensOM.getOMLensEFLDef(ltLens)
        sEFLOffset = sEFLDef - LensOM.getOMLensEFL(ltLens, sMag)
        If sEFLDef <> 0 Then
            Lenses.LensSetHELFOffset(nLens, sEFLOffset, sEFLOffset / sEFLDef)
        Else
            Lenses.LensSetHELFOffset(nLens, sEFLOffset, 0.0!)
        End If
        CalcRes_EFLOffset = sEFLOffset
    End Function

#End Region

#Region "Class and merit function"

    ''' <summary>
    ''' Where the image lies against the sensor distances the system can reach (H' to sensor,
    ''' sHdSensorMin to sHdSensorMax): 0 = inside the range, 1 = beyond the maximum (longer tubes
    ''' would help), 2 = short of the minimum (adding tubes makes it worse).
    ''' The target is the image distance, or the FFD for afocal lenses. For a lens whose flange
    ''' distance is fitted against magnification (custom OM data) the range, set up at the lens's
    ''' minimum magnification, is moved by the change of that distance at the system magnification.
    ''' </summary>
    Public Function ResClassGet_MV52imf(ByRef tSystem As Systems.SystemData, ByRef tSysTheory As Systems.SystemData, _
                                        ByVal nFocusType As Short, ByVal szLensPartNos As String) As Short
        Dim sTarget As Single
        Dim sHdShift As Single

        sHdShift = 0.0!
        With tSystem
            If .tLens.bAFFocal Then
                sTarget = .tLens.tAfocal.sFFD
            Else
                sTarget = .tRes.sImgDist
                If Not .bIsLensReversed Then
                    If LensOM.hasOMLensCustomHdFlange_MV52imf(.tLens.tSpecial, nFocusType, szLensPartNos) Then
                        sHdShift = LensOM.getOMLensHd(.tLens, .tRes.sMag) - LensOM.getOMLensHd(.tLens, .tLens.sMagMin)
                    End If
                End If
            End If

            If sTarget > .sHdSensorMax + sHdShift + RES_CLASS_TOL_MM Then
                ResClassGet_MV52imf = 1
            ElseIf sTarget < .sHdSensorMin + sHdShift - RES_CLASS_TOL_MM Then
                ResClassGet_MV52imf = 2
            Else
                ResClassGet_MV52imf = 0
            End If
        End With
    End Function

    ''' <summary>
    ''' Merit function of a standard system, 0 or more, lower is better: the EFL's relative
    ''' distance from the theory EFL, the distance of the magnification from the lens's range
    ''' (sMagFracForMF, 0 inside), the number of extension tubes, and how far the image distance
    ''' lies from the middle of the sensor distance range (0 middle, 1 at an end).
    ''' </summary>
    Public Function ResMFGet(ByRef tSystem As Systems.SystemData, ByRef tSysTheory As Systems.SystemData) As Single
        Dim sEFLTheory As Single
        Dim sEFL As Single
        Dim sMagTerm As Single
        Dim sHdRangeHalf As Single
        Dim sHdTerm As Single
        Dim sEFLTerm As Single

        sEFLTheory = tSysTheory.tRes.sFocalLenCalc
        sEFL = LensOM.getOMLensEFL(tSystem.tLens, tSystem.tRes.sMag)
        sEFLTerm = 0.0!
        If sEFLTheory > 0 Then sEFLTerm = Math.Abs(sEFL - sEFLTheory) / sEFLTheory

        ' MagRangeFracForMF gives NaN when a lens has a single magnification and the system is
        ' exactly on it, which is the best case.
        sMagTerm = tSystem.sMagFracForMF
        If Single.IsNaN(sMagTerm) Then sMagTerm = 0.0!

        sHdTerm = 0.0!
        sHdRangeHalf = (tSystem.sHdSensorMax - tSystem.sHdSensorMin) / 2.0!
        If sHdRangeHalf > 0 Then
            sHdTerm = Math.Abs(tSystem.tRes.sImgDist - (tSystem.sHdSensorMin + sHdRangeHalf)) / sHdRangeHalf
        End If

        ResMFGet = MF_WEIGHT_EFL * sEFLTerm + MF_WEIGHT_MAG_RANGE * sMagTerm + _
                   MF_WEIGHT_EXT_TUBE * tSystem.nExtTubesTotal + MF_WEIGHT_HD_POSN * sHdTerm
    End Function

    ''' <summary>
    ''' Merit function of an afocal system, 0 or more, lower is better: the relative distances of
    ''' the magnification and of the lens's FWD from the theory.
    ''' </summary>
    Public Function ResMFGetAfocal(ByRef tSystem As Systems.SystemData, ByRef tSysTheory As Systems.SystemData, _
                                   ByVal sMag As Single) As Single
        Dim sMagTheory As Single
        Dim sFWDTheory As Single
        Dim sMagTerm As Single
        Dim sFWDTerm As Single

        sMagTheory = Math.Abs(tSysTheory.tRes.sMag)
        sFWDTheory = tSysTheory.tRes.sFreeWDist
        sMagTerm = 0.0!
        sFWDTerm = 0.0!
        If sMagTheory > 0 Then sMagTerm = Math.Abs(Math.Abs(sMag) - sMagTheory) / sMagTheory
        If sFWDTheory > 0 Then sFWDTerm = Math.Abs(tSystem.tLens.tAfocal.sFWD - sFWDTheory) / sFWDTheory

        ResMFGetAfocal = MF_WEIGHT_AFOCAL_MAG * sMagTerm + MF_WEIGHT_AFOCAL_FWD * sFWDTerm
    End Function

#End Region

End Module
