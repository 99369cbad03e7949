Option Strict Off
Option Explicit On

''' <summary>
''' Lens values come from fitted coefficients per lens, keyed by magnification. Every getter falls
''' back to the lens's own catalogue field when the lens has no custom data or the variable is
''' unused, so a lens with no entry in the data file still returns usable values.
''' </summary>
Module LensOM
	'Lookup of Lens Parameters by magnification, from raw data.
	'Required checks before use:
	' That a Lens has data here.
	'------------------------------------------------------------------------------------------
	
    'Data entities.
    '
    Public Const OM_VAR_TYPE_NOS As Short = 4 'number of distinct variable types
    '
    Public Const OM_VAR_TYPE_POLYNOS As Short = 5 'number of distinct polynomial types used in fitting function
    '
    Public Const OM_VAR_TYPE_MAX_COEFF_NOS As Short = 3 'max number of coeffs per fitting function - currently quadratic fn
    '
    Public Enum OMVarTypePoly
        ''' <summary>
        ''' Stored in nOMVarTypePoly and dispatched by CalcValue. A fit code in the data file is one
        ''' more than these values (code 2 is Linear, code 3 Quadratic, code 4 Cubic). The reader
        ''' never assigns Power or InvPower.
        ''' </summary>
        enOMVTP_Const = 0
        enOMVTP_Linear = 1
        enOMVTP_Quadratic = 2
        enOMVTP_Cubic = 3
        enOMVTP_Power = 4
        enOMVTP_InvPower = 5
    End Enum
    '
    Private Enum OMVarTypes
        ''' <summary>
        ''' These values are the row indices into bOMVarTypeUsed, nOMVarTypePoly and
        ''' dOMVarTypeCoeffs. Renumbering them changes which stored data each getter reads.
        ''' </summary>
        enOMVT_EFL = 0
        enOMVT_HHd = 1
        enOMVT_HdFlange = 2
        enOMVT_H = 3
        enOMVT_LEN = 4
    End Enum

    'Related to OM data file(s) format.
    Private Const FILE_ITEM_LENS_START As String = "lens"
    ''' <summary>
    ''' Matched anywhere in a lowercased line, so any line containing this marker is skipped whole,
    ''' including data on the same line.
    ''' </summary>
    Private Const FILE_ITEM_COMMENT As String = "<comment>"
    Private Const FILE_ITEM_NAME As String = "name"
    Private Const FILE_ITEM_CUSTOM_CAA As String = "custom_caa"
    Private Const FILE_ITEM_VAR_EFL As String = "v_efl"
    Private Const FILE_ITEM_VAR_HHD As String = "v_hhd"
    Private Const FILE_ITEM_VAR_HDFLANGE As String = "v_hdflange"
    Private Const FILE_ITEM_VAR_LEN As String = "v_len"
    Private Const FILE_ITEM_LENS_END As String = "/end-lens"
    Private Const FILE_ITEM_LENS_MATCH As String = "similar_lens"
    '
    Private Const EFLMAG_ZERO As Single = 0
    '
    Private Sub CopySpecialData(ByVal tSpecialSrc As LensDataSpecial, ByRef tSpecialTrg As LensDataSpecial)

        ' Copies only these seven fields; a field added to LensDataSpecial is not carried over
        ' unless it is added here.
        tSpecialTrg.bCustomCAA = tSpecialSrc.bCustomCAA
        tSpecialTrg.bHasOMCustomVars = tSpecialSrc.bHasOMCustomVars
        tSpecialTrg.bOMVarTypeUsed = tSpecialSrc.bOMVarTypeUsed
        tSpecialTrg.dOMVarTypeCoeffs = tSpecialSrc.dOMVarTypeCoeffs
        tSpecialTrg.nOMVarTypePoly = tSpecialSrc.nOMVarTypePoly
        tSpecialTrg.sOMChkValIn = tSpecialSrc.sOMChkValIn
        tSpecialTrg.sOMChkValOut = tSpecialSrc.sOMChkValOut

    End Sub
    '
    Public Sub displayOMLensDebug_MagVParams(ByVal tLens As LensData)
        '------------------------------------------------------------------------------------------
        ' Notes:
        '  This is a legacy implementation: not used by other code
        '   may be useful again for debug in the future, so not deleted yet.
        '------------------------------------------------------------------------------------------

        Dim Mag As Single = 0
        Dim s As Integer = 0
        Dim sMagMax As Single
        Dim sMagMin As Single = 0
        Dim sMagStep As Single = 0
        Dim sMagVals() As Single
        Dim szTmp As String

        sMagMin = 0
            sMagMax = 0

            szTmp = tLens.szName.ToUpper & vbCrLf & tLens.szPartNos & vbCrLf & vbCrLf
            sMagMin = tLens.sMagMin
            sMagMax = tLens.sMagMax
            ' Ten steps give up to 11 rows. For example, min -1 and max 0 give a step of 0.1.
            sMagStep = (sMagMax - sMagMin) / 10
            If sMagStep = 0 Then sMagStep = 1
            szTmp = szTmp & "Mag" & vbTab & "EFL" & vbTab & "HH'" & vbTab & "H'd" & vbTab & "Length" & vbCrLf
            '== display at eqispaced intervals
            szTmp = szTmp & "  equispaced magnifications from min to max:" & vbCrLf
            For Mag = sMagMin To sMagMax Step sMagStep
                szTmp = szTmp & displayParamsAtOneMag(tLens, Mag) & vbCrLf
            Next Mag
            szTmp = szTmp & displayParamsAtRange(tLens, sMagMin, sMagMax) & vbCrLf
            '== display at specified magnifications
            s = 0
            ' Starts as a single zero so the array is defined. It is only replaced when
            ' displayParamsAtKeyMags returns True.
            ReDim sMagVals(0)
            sMagVals(0) = 0
            If displayParamsAtKeyMags(tLens, sMagVals) Then
                szTmp = szTmp & vbCrLf
                szTmp = szTmp & "  magnifications supplied in test data:" & vbCrLf
                For s = 0 To sMagVals.Length - 1
                    szTmp = szTmp & displayParamsAtOneMag(tLens, sMagVals(s)) & vbCrLf
                Next s
            End If

            MsgBox(szTmp, MsgBoxStyle.OkOnly, "Lenses with 'special' data")

    End Sub
    '
    Private Function displayParamsAtOneMag(ByVal tLens As LensData, ByVal sMag As Single) As String
        '------------------------------------------------------------------------------------------
        ' Notes:
        '  This is a legacy implementation: not used by other code
        '   may be useful again for debug in the future, so not deleted yet.
        '------------------------------------------------------------------------------------------

        Dim sEFL As Single = 0
        Dim sHd As Single
        Dim sHHd As Single = 0
        Dim sLen As Single = 0
        Dim szTmp As String = ""

        sEFL = getOMLensEFL(tLens, sMag)
        sHHd = getOMLensHHd(tLens, sMag)
        sHd = getOMLensHd(tLens, sMag)
        sLen = getOMLensLen(tLens, sMag)
        '
        szTmp = "+0.00;-0.00; 0.00"
        displayParamsAtOneMag = Format(sMag, szTmp) & vbTab & Format(sEFL, "0.00") & vbTab & Format(sHHd, "0.00") _
                                & vbTab & Format(sHd, "0.00") _
                                & vbTab & Format(sLen, "0.00")

    End Function
    '
    Private Function displayParamsAtRange(ByVal tLens As LensData, ByVal sMagMin As Single, ByVal sMagMax As Single) As String
        '------------------------------------------------------------------------------------------
        ' Notes:
        '  This is a legacy implementation: not used by other code
        '   may be useful again for debug in the future, so not deleted yet.
        '------------------------------------------------------------------------------------------
        Dim sEFL As Single = 0
        Dim sHd As Single
        Dim sHHd As Single = 0
        Dim sLen As Single = 0
        Dim szTmpFmt As String

        ' A zero difference prints as " ---" to show the value does not change over the range.
        szTmpFmt = "+0.00;-0.00; ---"
        sEFL = getOMLensEFL(tLens, sMagMax) - getOMLensEFL(tLens, sMagMin)
        sHHd = getOMLensHHd(tLens, sMagMax) - getOMLensHHd(tLens, sMagMin)
        sHd = getOMLensHd(tLens, sMagMax) - getOMLensHd(tLens, sMagMin)
        sLen = getOMLensLen(tLens, sMagMax) - getOMLensLen(tLens, sMagMin)
        displayParamsAtRange = "range" & vbTab & Format(sEFL, szTmpFmt) & vbTab & Format(sHHd, szTmpFmt) _
                                & vbTab & Format(sHd, szTmpFmt) _
                                & vbTab & Format(sLen, szTmpFmt)
    End Function
    '
    Private Function displayParamsAtKeyMags(ByVal tLens As LensData, ByRef sMagsCust() As Single) As Boolean
        '------------------------------------------------------------------------------------------
        ' Notes:
        '  This is a legacy implementation: not used by other code
        '   may be useful again for debug in the future, so not deleted yet.
        '------------------------------------------------------------------------------------------
        Dim szaTmp1() As Single = {-0.3, -0.5, -0.75, -1.0, -2.0, -3.0}
        Dim szaTmp2() As Single = {-0.06, -0.14, -0.3, -0.52}
        Dim szaTmp3() As Single = {0, -0.05, -0.1, -0.2, -0.3, -0.04, -0.5}

        If Not hasOMLensCustomANY(tLens.tSpecial) Then
            displayParamsAtKeyMags = False
        Else
            ' The part code is compared exactly, so any difference in the code string falls
            ' through to the name check.
            Select Case tLens.szPartNos 'use part code to avoid case and spelling issues
                Case "0703-114-000-20"
                    sMagsCust = szaTmp1
                    displayParamsAtKeyMags = True
                    '
                Case "0703-116-000-21"
                    sMagsCust = szaTmp2
                    displayParamsAtKeyMags = True
                    '
                Case Else
                    If InStr(UCase(tLens.szName), "RODAGON M42") > 0 Then
                        sMagsCust = szaTmp3
                        displayParamsAtKeyMags = True
                    Else
                        Select Case tLens.szName
                            Case ""
                        End Select
                    End If
            End Select
        End If

    End Function
    '
    Public Function getOMLensHdRangeOffset(ByRef tLens As LensData, ByVal sCameraBodyLen As Single) As Single
        '------------------------------------------------------------------------------------------
        ' Description:
        '  Gets an estimate of the range in which the system has a focusable object.  The
        '  range is the difference between the distance beyond the camera body when focused
        '  to infinity and when focused minimally (near) to the lens. At infinity, the use-able
        '  range starts at about the EFL (actually at about EFLinf+Hd - BackLen), then increases to a maximum at magnif-
        '  ication of about zero.
        ' Applicability:
        '  This adjustment is specific to thin lens systems, that is microscope objectives and
        '  photographic lenses.  It is independent of the type of focusing, e.g. extension of a single
        '  lens or separation of the combined groups of a lens, which is done for the lens in use.
        '------------------------------------------------------------------------------------------
        Dim sEFLDefault As Single
        Dim sEFLDefaultHd As Single
        Dim sEFLDiffHd As Single

        ' Lenses without fitted data get no offset, so callers add nothing for catalogue-only
        ' lenses.
        If Not tLens.tSpecial.bHasOMCustomVars Then
            getOMLensHdRangeOffset = 0
        Else
            sEFLDefault = getOMLensEFL(tLens, EFLMAG_ZERO)
            sEFLDefaultHd = getOMLensHd(tLens, EFLMAG_ZERO)
            ' Both values are taken at magnification zero. For example, EFL 50, Hd 20 and body 25
            ' give 5. With a body of 40 the difference is -10, and Max turns it into 0, so the
            ' result is never negative.
            sEFLDiffHd = sEFLDefault - (sEFLDefaultHd + sCameraBodyLen)
            getOMLensHdRangeOffset = System.Math.Max(sEFLDiffHd, 0)
        End If

    End Function
    '--arbitrary mag
    Public Function getOMLensEFLDef(ByRef tLens As LensData) As Single
        getOMLensEFLDef = tLens.s_FocalLen
        
    End Function
	'
	Public Sub setOMLensEFLDefTheory(ByRef tLens As LensData, ByVal sFocalLenInfin As Single)

		tLens.s_FocalLen = sFocalLenInfin

	End Sub
	'
	Public Function getOMLensEFL(ByRef tLens As LensData, ByVal sMag As Single) As Single

        If Not tLens.tSpecial.bHasOMCustomVars Then
            getOMLensEFL = getOMLensEFLDef(tLens)
        Else
            ' A lens may have fitted data for some variables only. Unused variables keep the
            ' catalogue value rather than a fitted one.
            If Not tLens.tSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_EFL) Then
                getOMLensEFL = getOMLensEFLDef(tLens)
            Else
                getOMLensEFL = CalcValue(tLens.tSpecial, OMVarTypes.enOMVT_EFL, sMag)
            End If
        End If
        
    End Function
    '---

    '--arbitrary mag and default
    Public Function getOMLensHdOptimalMag(ByRef tLens As LensData) As Single
        getOMLensHdOptimalMag = tLens.s_HdMagOptimal

    End Function
    '
    Public Function getOMLensHdDef(ByRef tLens As LensData) As Single
        getOMLensHdDef = tLens.s_HdMagInfin

    End Function
	'
	Public Function getOMLensHd(ByRef tLens As LensData, ByVal sMag As Single) As Single

        If Not tLens.tSpecial.bHasOMCustomVars Then
            getOMLensHd = getOMLensHdDef(tLens)
        Else
            ' Hd reads the flange-fit row (enOMVT_HdFlange), not enOMVT_H. The H flag is set by
            ' the reader but no getter here reads it.
            If Not tLens.tSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_HdFlange) Then
                getOMLensHd = getOMLensHdDef(tLens)
            Else
                getOMLensHd = CalcValue(tLens.tSpecial, OMVarTypes.enOMVT_HdFlange, sMag)
            End If
        End If

    End Function
    '
    Public Function getOMLensSysHdChangeApprox(ByRef tSys As SystemData) As Single
        '------------------------------------------------------------------------------------------
        ' Description:
        '  Only valid in a specific procedure.  the one on which it was created.  It is a simple
        '  override flag that disables the validity of returned Hd for the standard system.
        '------------------------------------------------------------------------------------------

        getOMLensSysHdChangeApprox = tSys.s_Hd_ChangeApprox

	End Function
	'
	Public Sub setOMLensSysHdChangeApprox(ByRef tSys As SystemData, ByVal sVal As Single)

		tSys.s_Hd_ChangeApprox = sVal

	End Sub
	'
    '-

    '--arbitrary mag
    Public Function getOMLensHHdDef(ByRef tLens As LensData) As Single
        '------------------------------------------------------------------------------------------
        ' Notes:
        '   H-H' is always subtractive to the OL, and H' is after H, so Hd is always +ve,
        '    return single but that is this variable sign must be negated here in calculations.
        '------------------------------------------------------------------------------------------


        getOMLensHHdDef = tLens.s_HHd

    End Function
    '
    Public Function getOMLensHHd(ByRef tLens As LensData, ByVal sMag As Single) As Single
        '------------------------------------------------------------------------------------------
        ' Notes:
        '   H-H' is always subtractive to the OL, and H' is after H, so Hd is always +ve,
        '    return single but that is this variable sign must be negated here in calculations.
        '------------------------------------------------------------------------------------------
        If Not tLens.tSpecial.bHasOMCustomVars Then
            getOMLensHHd = getOMLensHHdDef(tLens)
            '
        Else
            If Not tLens.tSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_HHd) Then
                getOMLensHHd = getOMLensHHdDef(tLens)
                '
            Else
                getOMLensHHd = CalcValue(tLens.tSpecial, OMVarTypes.enOMVT_HHd, sMag)
                '
            End If
            '
        End If

    End Function
    '-

    '--arbitrary mag and default only
    Public Function getOMLensHFrontDef(ByRef tLens As LensData) As Single
        '------------------------------------------------------------------------------------------
        ' Description:
        '  The def H is the value at infin, effectively at high 'mag' and not so good up to 0 mag.
        '  We arbitrarily want to insert a new field to lenss, which is, strictly, not needed but
        '  we want here to keep a single value at H for max mag and a single value at H at infin,
        '  which gives a consistent value both for small and large mags.
        '------------------------------------------------------------------------------------------

        getOMLensHFrontDef = tLens.s_HFront
        '
    End Function
    '
    Public Sub CalcOMLensFrontDef(ByRef tLens As LensData)
        '------------------------------------------------------------------------------------------
        ' Description:
        '  The def H is the value at infin, effectively at high 'mag' and not so good up to 0 mag.
        '  We arbitrarily want to insert a new field to lenss, which is, strictly, not needed but
        '  we want here to keep a single value at H for max mag and a single value at H at infin.
        '------------------------------------------------------------------------------------------

        tLens.s_HFront = CalcHFront(tLens.szName, getOMLensLenDef(tLens), tLens.s_Back, getOMLensHdDef(tLens), getOMLensHHdDef(tLens))

    End Sub
    '--arbitrary mag
    Public Function getOMLensHFront(ByRef tLens As LensData, ByVal sMag As Single) As Single
        '------------------------------------------------------------------------------------------
        ' Description:
        '   The old ValteLix used the point of the 'focus mark' as the origin, such that -ve hd represented
        '    the distance from the hf at the hf mark to the back of the camera, and hence should scale with
        '    the hd focus change.
        '   The more reasonable origination is axial and at the front for the back.  Hence, we have hd as the
        '    lens-internal distance, -ve backfocal, but can extend out, and -ve lens interal H-H'.  When set
        '    lens to infin, hf is constant.
        '------------------------------------------------------------------------------------------

        Dim sHfMag As Single
        Dim sHd As Single
        Dim sHHd As Single
        Dim sHLen As Single

        If Not tLens.tSpecial.bHasOMCustomVars Then
            getOMLensHFront = getOMLensHFrontDef(tLens)
            '
        Else
            ' Not binds tighter than And, so the fitted path is taken when either Hd or HHd is
            ' fitted. Length is then taken at the same magnification, fitted or default.
            If Not tLens.tSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_HdFlange) And Not tLens.tSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_HHd) Then
                getOMLensHFront = getOMLensHFrontDef(tLens)
                '
            Else
                '-- two source of changes to hf
                sHd = getOMLensHd(tLens, sMag)
                sHHd = getOMLensHHd(tLens, sMag)
                sHLen = getOMLensLen(tLens, sMag)
                ' This uses the same formula as CalcOMLensFrontDef, so at a magnification where
                ' the fits equal the catalogue values the two results agree.
                sHfMag = CalcHFront(tLens.szName, sHLen, tLens.s_Back, sHd, sHHd)
                '
                getOMLensHFront = sHfMag
                '
            End If

        End If

    End Function
    '-

    '--arbitrary mag and default only
    Public Function getOMLensLenDef(ByRef tLens As LensData) As Single
        '------------------------------------------------------------------------------------------
        ' Assumptions:
        '  H is +ve out from the lens
        '  Hd is -ve in to the lens
        '------------------------------------------------------------------------------------------

        getOMLensLenDef = tLens.sLenn

    End Function
    '
    '--arbitrary mag
    Public Function getOMLensLen(ByRef tLens As LensData, ByVal sMag As Single) As Single
        '------------------------------------------------------------------------------------------
        ' Description:
        '  The def H is the value at a given Mag, effectively at high 'mag' and not so good up to 0 mag.
        '   We arbitrarily want to insert a new field to lenss, which is, strictly, not needed but
        '   we want here to keep a single value at H for max mag and a single value at H at infin.
        '   Actually, V3 loses precision so will just store values and calculate H for min, default and max magnifications.
        'Action:
        '  Assumes that the physically significant change is from change in H'd
        '  calculate H from EFL and H'd
        ' Notes:
        '   Only used by the version 52 code for Inspec and Flox, probably created
        '    before the OM-based lens data were defined.
        '   Lengths are not affected by focal lengths, I think.
        '------------------------------------------------------------------------------------------
        Dim sHLen As Single
        '
        '
        '
        If Not tLens.tSpecial.bHasOMCustomVars Then
            getOMLensLen = getOMLensLenDef(tLens)
            '
        Else
            If Not tLens.tSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_LEN) Then
                getOMLensLen = getOMLensLenDef(tLens)
                '
            Else
                sHLen = CalcValue(tLens.tSpecial, OMVarTypes.enOMVT_LEN, sMag)
                '
                getOMLensLen = sHLen
                '
            End If
            '
        End If

    End Function
    '-

    '--arbitrary mag
Public Function getOMLensHEFLOffset(ByRef tLens As LensData) As Single
        '------------------------------------------------------------------------------------------
        ' Description:
        '   An H offset introduced to deal with uncalibrated H for the 2x adapter lens, the shortest of the InspecFloat lenses.
        '    The OM measurement was inadequate even to get a reliable Hd for this lens, so deduced from the EFL and used.
        '------------------------------------------------------------------------------------------

        getOMLensHEFLOffset = tLens.sEFLOffsetH

    End Function
    '
    Public Function hasOMLensCustomANY(ByVal tLensSpecial As LensDataSpecial) As Boolean
        hasOMLensCustomANY = tLensSpecial.bHasOMCustomVars

	End Function
	'
	Public Function hasOMLensCustomHdFlange_MV52imf(ByVal tLensSpecial As LensDataSpecial, ByVal nFocusType As Short, ByVal szLensPartNos As String) As Boolean
		'------------------------------------------------------------------------------------------
		' Description:
		'  ***ValteLix Vers 5.2 Use cases:
		'   1. Custom lens with OM-data: ( lineary actuator)
		'       use Hd (to H) for focussing: returns TRUE;
		'   2. INSPEC/Flox: extender and lintrav lens change H (with fixed hd),
		'       Flox=InspecFloat use Hd(from H) changes for all positioning and focus changes: returns FALSE;
		'   Otherwise, lens will be shallow interchange lens, return FALSE.
		'------------------------------------------------------------------------------------------

		'2. A case not handled by this function:
		'   InspecFloat (Flox) and Lintrav (new linear translator): extender change the focus by adjusting the lens position;
		'   the OM-data tables give the hd (to H) and H data and readout;
		'   Has custom data in direct by independent files, not in OM data.

		If tLensSpecial.bHasOMCustomVars Then
			' The focuser check comes first, so a lens that passes it reports False even when it
			' has a fitted flange distance.
			If IsInspecFloatOkForFocuser(szLensPartNos, nFocusType) Then
				'//InscecFloat/Lintrav: do NOT treat as custom-OM-data lens; bypass new code below;
				hasOMLensCustomHdFlange_MV52imf = False
			Else
				'For all other lenses: do ONLY if indicated (ie any lens custom, return true, but let custom take over;
				'this only refers to hdflange - which may not always be definitive since hhd may have been measured but it may still also be deduced from lensss.HHd.
				hasOMLensCustomHdFlange_MV52imf = tLensSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_HdFlange)
			End If
		Else    '--no lens specials stored
			' Lenses with no loaded special data always take the non-custom path.
			hasOMLensCustomHdFlange_MV52imf = False
		End If
	End Function
	'
    '   Calculate H front from the specified parameters.
    Private Function CalcHFront(ByVal szLensName As String, ByVal sLen As Single, ByVal sBack As Single, ByVal sHd As Single, ByVal sHHd As Single) As Single
        '------------------------------------------------------------------------------------------
        ' Description:
        '  By definition, H and Hd are always -ve to the lens (half of a thin lens that would give
        '   the given EFL, the -ve OL has a -ve Hd.  H' has the same magnitude as H and is displaced
        '   by H-H'.
        'H-H' is always subtractive to the OL, and H' is after H, so Hd is always +ve,
        'A and S are positive towards the central lens plane, H-H' (from H to H') is always -ve
        '   to the front H and has the same mag and therefore is also -ve to the rear H'.
        '------------------------------------------------------------------------------------------

        'H and Hd are negative to the objective/lens.
        ' H-H' is negative from H to H' (the latter to the synthesised ideal point lens for this lens/configuration).
        '---H = (OL - Hd) - (H-H')
        CalcHFront = sLen - sBack - sHd - sHHd

    End Function
    '
    '   These custom lenses are not currently in the institution's lens database.  In the code,
    '   force hidden flags to be set to default to avoid confusion and avoid using custom lens
    '   equations, which have no physical basis or relevance for these components of the system.
    Public Sub TempSetupSpecials_InspecFloat(ByRef tLens As LensData)

    End Sub
    '
    '
    Public Sub TempSetupSpecials_Flox(ByRef tLens As LensData)

    End Sub
    '
    '
    Private Function CalcValue(ByRef tLensSpecial As LensDataSpecial, ByVal nItem As Short, ByVal sValIn As Single) As Single

        ' A poly value outside the enum matches no case, and the function then returns the Single
        ' default of 0.
        Select Case tLensSpecial.nOMVarTypePoly(nItem)
            Case OMVarTypePoly.enOMVTP_Const
                CalcValue = CalcValueConst(tLensSpecial, nItem, sValIn)
                '
            Case OMVarTypePoly.enOMVTP_Linear
                CalcValue = CalcValueLinear(tLensSpecial, nItem, sValIn)
                '
            Case OMVarTypePoly.enOMVTP_Quadratic
                CalcValue = CalcValueQuadratic(tLensSpecial, nItem, sValIn)
                '
            Case OMVarTypePoly.enOMVTP_Cubic
                CalcValue = CalcValueCubic(tLensSpecial, nItem, sValIn)
                '
            Case OMVarTypePoly.enOMVTP_Power
                CalcValue = CalcValuePower(tLensSpecial, nItem, sValIn)
                '
            Case OMVarTypePoly.enOMVTP_InvPower
                CalcValue = CalcValueInvPower(tLensSpecial, nItem, sValIn)
                '
        End Select
        '
    End Function
    '
    Private Function CalcValueConst(ByRef tLensSpecial As LensDataSpecial, ByVal nOMVarType As Short, ByVal sValIn As Single) As Single
        '"--single-constant value case: v = a"

        With tLensSpecial
            ' Ignores the magnification; only the first coefficient is read.
            CalcValueConst = CSng(.dOMVarTypeCoeffs(nOMVarType, 0))
        End With

    End Function
    '
    '--linear case: v = a + b x
    '--x not affected by anything else in this app
    Private Function CalcValueLinear(ByRef tLensSpecial As LensDataSpecial, ByVal nOMVarType As Short, ByVal sValIn As Single) As Single
        '----------------------------------------------
        ' a = y - b * x
        ' b = inv(x) * y (transpose(c))
        With tLensSpecial
            ' For example, a = 2, b = 3 and x = -0.5 give 0.5.
            CalcValueLinear = CSng(.dOMVarTypeCoeffs(nOMVarType, 0) + (.dOMVarTypeCoeffs(nOMVarType, 1) * sValIn))
        End With
    End Function
    '
    '
    '
    Private Function CalcValueQuadratic(ByRef tLensSpecial As LensDataSpecial, ByVal nOMVarType As Short, ByVal sValIn As Single) As Single
        '--quadratic case: v = a + bx + cx^2

        With tLensSpecial
            ' Coefficients are ordered constant, linear, squared, matching the order they are read
            ' from the file line.
            CalcValueQuadratic = CSng(.dOMVarTypeCoeffs(nOMVarType, 0) + _
                                      (.dOMVarTypeCoeffs(nOMVarType, 1) * sValIn) + _
                                      (.dOMVarTypeCoeffs(nOMVarType, 2) * System.Math.Pow(sValIn, 2)))
        End With

    End Function
    '
    '--arbitrary
    Private Function CalcValueCubic(ByRef tLensSpecial As LensDataSpecial, ByVal nOMVarType As Short, ByVal sValIn As Single) As Single
        '------------------------------------------------------------------------------------------
        ' Description:
        '   There is, at present, no cubic case!
        '------------------------------------------------------------------------------------------

        With tLensSpecial
            CalcValueCubic = CSng(.dOMVarTypeCoeffs(nOMVarType, 0) + _
                                  (.dOMVarTypeCoeffs(nOMVarType, 1) * sValIn) + _
                                  (.dOMVarTypeCoeffs(nOMVarType, 2) * System.Math.Pow(sValIn, 2)) + _
                                  (.dOMVarTypeCoeffs(nOMVarType, 3) * System.Math.Pow(sValIn, 3)))
        End With
        '

    End Function
    '--arbitrary
    Private Function CalcValuePower(ByRef tLensSpecial As LensDataSpecial, ByVal nOMVarType As Short, ByVal sValIn As Single) As Single
        '------------------------------------------------------------------------------------------
        ' Description:
        '  At the moment there is no power case, so this routine returns a linear advance.
        '------------------------------------------------------------------------------------------

        With tLensSpecial
            ' Evaluates the same straight line as CalcValueLinear, a + b x, using the first two
            ' coefficients.
            CalcValuePower = CSng(.dOMVarTypeCoeffs(nOMVarType, 0) + (.dOMVarTypeCoeffs(nOMVarType, 1) * sValIn))
        End With

    End Function
    '
    '--arbitrary
    Private Function CalcValueInvPower(ByRef tLensSpecial As LensDataSpecial, ByVal nOMVarType As Short, ByVal sValIn As Single) As Single
        Dim sVal As Single

        ' For example, a = 0.02, b = 0.01 and x = -1 give 0.01, so the result is 100.
        sVal = CSng(tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 0) + (tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 1) * sValIn))
        If sVal <> 0 Then
            CalcValueInvPower = CSng(1.0 / sVal)
        Else
            ' A zero denominator returns 0 rather than an infinite value, so callers cannot tell
            ' it apart from a genuine zero.
            CalcValueInvPower = 0 '- note this SHOULD NEVER HAPPEN!
        End If

    End Function
    '
    Public Sub LensDataSpecialRead(ByRef szAppPath As String)

        Dim szLine As String
        Dim szLineComp As String
        '
        Dim tLensSpecial As LensDataSpecial
        Dim bInlens As Boolean = False
        Dim bGoodPartCode As Boolean = False
        Dim nLensID As Integer
        Dim szFileName As String = ""

        Dim szFileLine As String = ""

        Dim LENSES_FILE_NOS As Short

        LENSES_FILE_NOS = FreeFile()
        '
        szAppPath = My.Application.Info.DirectoryPath
        If Right(szAppPath, 1) <> "\" Then
            szAppPath = szAppPath & "\"
        End If
        szFileName = szAppPath & "CCD5sp.txt"
        '
        Try
        If Dir(szFileName) <> "" Then

            FileOpen(LENSES_FILE_NOS, szFileName, OpenMode.Input)

            Do While Not EOF(LENSES_FILE_NOS)
                ' Lines are trimmed, and blank lines are skipped before parsing, because
                ' ProcessSpecialData needs a '>' on every line it gets.
                szLine = LineInput(LENSES_FILE_NOS).Trim()
                szLineComp = szLine.ToLower
                If szLine <> "" Then
                    If InStr(szLineComp, FILE_ITEM_COMMENT) = 0 Then
                        '
                        szFileLine = szFileLine & szLine & vbCrLf
                        ' The lens state (block open, part code valid, lens ID, collected data) is
                        ' carried between lines through these ByRef arguments, so lines must
                        ' appear in block order.
                        ProcessSpecialData(szLine, bGoodPartCode, bInlens, nLensID, tLensSpecial)
                        '
                    End If
                End If
            Loop

        End If
        Finally
            FileClose(LENSES_FILE_NOS)
        End Try

    End Sub
    '
    Private Sub ProcessSpecialData(ByVal szLine As String, ByRef bGoodPartCode As Boolean, ByRef bInlens As Boolean, ByRef nLensID As Integer, ByRef tLensSpecial As LensDataSpecial)

        Dim szFileItem As String
        Dim szTmp() As String
        Dim szFileValue As String
        Dim szTmp2() As String

        Dim tLens As LensData
        Dim szLensPartCode As String
        Dim szMsg As String

        Dim szSimilarLensPartcode As String
        Dim szFileItems() As String
        Dim nSimilarLens As Integer

        '
        szTmp = szLine.Split(CChar(">"))
        ' Every line passed here must contain '>', because the second element is read
        ' unconditionally. For example, "<v_efl>2, 10, 0.5</v_efl>" gives item "v_efl" and value
        ' "2, 10, 0.5".
        szFileItem = szTmp(0).Replace("<", "").Trim.ToLower
        szFileValue = szTmp(1)
        szTmp2 = szFileValue.Split(CChar("<"))
        ' Text after the next '<' is dropped, so a closing tag is optional.
        szFileValue = szTmp2(0).Trim
        '
        Select Case szFileItem
            Case FILE_ITEM_LENS_START
                bInlens = True
                szLensPartCode = szFileValue
                ' Fresh special data is created only for a known part code. For an unknown code
                ' nothing from the block is stored, because bGoodPartCode is False at the end
                ' line.
                If IsLensWithPartCode(szLensPartCode) Then
                    nLensID = LensGetSeqNos(szLensPartCode)
                    tLens = LensGetByCode(szLensPartCode)
                    tLensSpecial = New LensDataSpecial
                    ' Each lens block starts from initialised data, so flags from the previous
                    ' lens do not carry over.
                    tLensSpecial.Initialize(True)
                    bGoodPartCode = True
                Else
                    szMsg = "Part Code error in CCD5sp.txt" & vbCrLf & szLensPartCode & " has no matching lens!"
                    MsgBox(szMsg, MsgBoxStyle.Information)
                    bGoodPartCode = False
                End If
                '
            Case FILE_ITEM_NAME
                'Do Nothing - used in lens-editor, not final files
            Case FILE_ITEM_CUSTOM_CAA
                If bInlens Then
                    ' Only the word TRUE, in any case, sets the flag. Any other value leaves it
                    ' unchanged.
                    If szFileValue.Trim.ToUpper = "TRUE" Then
                        tLensSpecial.bCustomCAA = True
                    End If
                    '
                End If
            Case FILE_ITEM_VAR_EFL
                ProcessDataVarType(OMVarTypes.enOMVT_EFL, szFileValue, tLensSpecial)

            Case FILE_ITEM_VAR_HHD
                ProcessDataVarType(OMVarTypes.enOMVT_HHd, szFileValue, tLensSpecial)

                '-- lensss.HHd in old system
            Case FILE_ITEM_VAR_HDFLANGE
                ProcessDataVarType(OMVarTypes.enOMVT_HdFlange, szFileValue, tLensSpecial)

                '-- this replaces the OM hd/back
            Case FILE_ITEM_VAR_LEN
                ProcessDataVarType(OMVarTypes.enOMVT_LEN, szFileValue, tLensSpecial)

            Case FILE_ITEM_LENS_END
                If bGoodPartCode Then
                    ' Data is attached to the lens only here, so a block without an end line is
                    ' never stored.
                    LensSetSpecial(nLensID, tLensSpecial)
                End If
                bInlens = False
                '
            Case FILE_ITEM_LENS_MATCH
                szFileItems = Split(szFileValue, ",")
                ' Only the first comma-separated entry is used. An unknown similar-lens code is
                ' skipped silently, unlike an unknown code on the lens start line.
                szSimilarLensPartcode = szFileItems(0).Trim
                If IsLensWithPartCode(szSimilarLensPartcode) Then
                    nSimilarLens = LensGetSeqNos(szSimilarLensPartcode)
                    If bGoodPartCode Then
                        ' Stores the data collected for the current block up to this line.
                        LensSetSpecial(nSimilarLens, tLensSpecial)
                    End If
                End If
        End Select

    End Sub
    '
    '
    '
    Private Sub ProcessDataVarType(ByVal nVarType As Integer, ByVal szVal As String, ByRef tLensSpecial As LensDataSpecial)
        Dim z As Integer
        Dim v As Integer
        Dim nPolyType As Integer
        Dim szvCoeffs() As String

        '
        szvCoeffs = szVal.Split(CChar(","))
        ' The first field is the fit code and must be an integer. CInt throws on text that is not
        ' numeric.
        nPolyType = CInt(szvCoeffs(0).Trim)
        Select Case nPolyType
            Case 0, 1
                '-- don't use special data for "no vars used" or "single-constant value" cases
                tLensSpecial.bOMVarTypeUsed(nVarType) = False
                tLensSpecial.nOMVarTypePoly(nVarType) = OMVarTypePoly.enOMVTP_Const
                '
            Case Else
                tLensSpecial.bOMVarTypeUsed(nVarType) = True
                Select Case nPolyType
                    Case 2 : tLensSpecial.nOMVarTypePoly(nVarType) = OMVarTypePoly.enOMVTP_Linear
                    Case 3 : tLensSpecial.nOMVarTypePoly(nVarType) = OMVarTypePoly.enOMVTP_Quadratic
                    Case 4 : tLensSpecial.nOMVarTypePoly(nVarType) = OMVarTypePoly.enOMVTP_Cubic
                End Select
                ' The number of coefficients equals the code. For example, "3, 1.0, 0.5, 0.02" is
                ' quadratic with coefficients 1.0, 0.5 and 0.02. The line must have at least that
                ' many fields after the code, and Val gives 0 for a field that is not numeric.
                For v = 1 To nPolyType
                    z = v - 1
                    tLensSpecial.dOMVarTypeCoeffs(nVarType, z) = Val(szvCoeffs(v))
                Next v
                ' Any fitted variable also marks the H row as used and the lens as custom. These
                ' flags are set here and are never cleared by this routine.
                tLensSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_H) = True
                tLensSpecial.bHasOMCustomVars = True
                '
        End Select
    End Sub
    '
    '
    '
End Module
