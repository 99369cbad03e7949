Option Strict Off
Option Explicit On

''' <summary>
''' Depth of field of afocal (microscope) systems and the text of depth of field values. Lengths
''' in mm.
''' </summary>
Module CalcsDOF

    ''' <summary>
    ''' Wavelength for the diffraction terms (Airy disk, microscope depth of field), in mm. The code
    ''' names none, so 550 nm (green, the middle of the visible band) was picked.
    ''' </summary>
    Public Const DOF_WAVELENGTH_MM As Single = 0.00055!

    ''' <summary>
    ''' Text of a length in mm such as a depth of field, a sharp plane or a hyperfocal distance.
    ''' With the unit: 100 mm and more whole mm ("250mm"), from 1 mm "2.5mm", below 1 mm in um
    ''' ("50um", "4.2um"). Without the unit the number in mm ("0.05"). An infinite value (far sharp
    ''' plane beyond the hyperfocal distance) gives "Infinity", 0 or less (not calculated) "-".
    ''' </summary>
    Public Function DOFFormat(ByVal sDOF As Single, ByVal bShowUnit As Boolean) As String
        Dim sDOFum As Single

        If Single.IsPositiveInfinity(sDOF) Then
            DOFFormat = "Infinity"
        ElseIf Not (sDOF > 0) Then
            DOFFormat = "-"
        ElseIf Not bShowUnit Then
            DOFFormat = Format(sDOF, "0.0##")
        ElseIf sDOF >= 100 Then
            DOFFormat = Format(sDOF, "0") & "mm"
        ElseIf sDOF >= 1 Then
            DOFFormat = Format(sDOF, "0.0#") & "mm"
        Else
            sDOFum = CSng(ValteLixConsts.CNV_MM_to_UM * sDOF)
            If sDOFum >= 10 Then
                DOFFormat = Format(sDOFum, "0") & "um"
            Else
                DOFFormat = Format(sDOFum, "0.0") & "um"
            End If
        End If
    End Function

    ''' <summary>
    ''' Total depth of field of a microscope (refractive index 1): the diffraction term λ/NA² plus
    ''' the pixel term c/(M·NA), with NA the objective NA, M the magnification and c the pixel size
    ''' (circle of confusion) in mm. Example: NA 0.1, M 5, c 0.005 gives 0.055 + 0.01 = 0.065 mm.
    ''' </summary>
    Public Function DOFCalcAfocal_MicroTotal(ByVal sNA As Single, ByVal sMag As Single, ByVal sCofC As Single) As Single
        Dim sDOF As Single

        sDOF = 0.0!
        If sNA > 0 Then
            sDOF = DOF_WAVELENGTH_MM / (sNA * sNA)
            If sMag <> 0 Then
                sDOF = sDOF + sCofC / (Math.Abs(sMag) * sNA)
            End If
        End If
        DOFCalcAfocal_MicroTotal = sDOF
    End Function

    ''' <summary>
    ''' Effective F-number for a numerical aperture, N = 1/(2 NA): NA 0.05 gives F/10. 0 for no NA.
    ''' </summary>
    Public Function CalcFnEffAfocal(ByVal sNA As Single) As Single
        If sNA > 0 Then
            CalcFnEffAfocal = 1.0! / (2.0! * sNA)
        Else
            CalcFnEffAfocal = 0.0!
        End If
    End Function

End Module
