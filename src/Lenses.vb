' Loads a lens catalogue from up to three comma-separated text files in the application folder
' into a 1-based module array, and indexes it by trimmed part number in a Collection. LensDataRead
' must run before anything else reads the array. Each reader parses its records in a fixed field
' order, and LensDataReadOneCleanUp derives extra values, validates each record and appends it.
' For browsing, LensesDisplay rebuilds a DataGridView filtered by the module's DisplayType and
' DisplayTypeStd state, taking each cell from LensGridContent or LensGridContentNum. The rest of
' the module gives status text, datasheet lookup and opening, 3D model names, and the
' working-range calculations done while loading or customising.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module Lenses

    ''' <summary>
    ''' LensDataReadStandard reads this file and LensDataReadSetup resolves it against the
    ''' executable's folder. If the file is missing, that reader returns without error and no
    ''' standard lenses are loaded.
    ''' </summary>
    Private Const LENS_DATA_FILE As String = "CCD5.txt"
    Public Const LENS_DATA_FILE_SPECIALS As String = "CCD5sp.txt"
    Private Const LENS_DATA_FILE_AFOCAL_MAGX As String = "CCD53afocal.txt"
    Private Const LENS_DATA_FILE_AFOCAL_MIVANEX As String = "CCD53AfocalMivanex.txt"

    ''' <summary>
    ''' IsValidLens matches these names with InStr against the uppercased lens name, so they must
    ''' stay uppercase. Some contain others (NAME_INSPEC_L_5_6_105 contains NAME_INSPEC_L, and
    ''' NAME_MEVisTRAFIC contains NAME_MEVisC), so the longer names are tested first there.
    ''' </summary>
    Public Const NAME_INSPEC As String = "INSPEC"
    Public Const NAME_INSPEC_M As String = "INSPEC.X M"
    Public Const NAME_INSPEC_L As String = "INSPEC.X L"
    Public Const NAME_INSPEC_HR As String = "INSPEC.X HR"
    Public Const NAME_D_FINE_HR As String = "D.FINE HR"
    Public Const NAME_INSPEC_L_3_5 As String = "INSPEC.X L 3.5"
    Public Const NAME_INSPEC_L_4 As String = "INSPEC.X L 4"
    Public Const NAME_INSPEC_L_5_6 As String = "INSPEC.X L 5.6"
    Public Const NAME_INSPEC_L_5_6_105 As String = "INSPEC.X L 5.6/105 MAG="
    Public Const NAME_MEVisC As String = "MEVIS-C"
    Public Const NAME_MEVisCF As String = "MEVIS-CF"
    Public Const NAME_MEVisTRAFIC As String = "MEVIS-C TRAFFIC"
    Public Const NAME_MEVisTRAFIC_CF As String = "MEVIS-CF TRAFFIC"
    Public Const NAME_ROGONAR As String = "ROGONAR-S"
    Public Const NAME_RODOGON As String = "RODAGON"
    ''' <summary>
    ''' NameForLensDisplayTypeStd returns this short text for APO_RODAGON, and DisplayThisLensStd
    ''' then keeps every lens whose uppercased name begins with it.
    ''' </summary>
    Public Const NAME_RODOGON_APO As String = "APO"
    Public Const NAME_RODOGON_APO_HR As String = "APO-RODAGON HR"
    Public Const NAME_RODOGON_F As String = "RODAGON F"
    Public Const NAME_RODOGON_M42 As String = "RODAGON M42"
    Public Const NAME_MACRO_CCD As String = "MACRO-CCD-LENS"
    Public Const NAME_FLOX As String = "FLO.X"
    Public Const NAME_FLOAT As String = "FLOAT"

    ''' <summary>
    ''' Per-lens custom coefficient set. It is replaced through LensSetSpecial, which immediately
    ''' reruns CalcHdRange_Specials19 on the stored lens.
    ''' </summary>
    Public Structure LensDataSpecial
        Public bCustomCAA As Boolean ' set by Mivanex Afocal Lenses
        Public bHasOMCustomVars As Boolean
        Public bOMVarTypeUsed() As Boolean
        Public nOMVarTypePoly() As Short
        Public dOMVarTypeCoeffs(,) As Double
        Public sOMChkValIn As Single '  if High Zoom lens, this is Mag
        Public sOMChkValOut() As Single
        ''' <summary>
        ''' Resets only the two flags. A fresh value keeps its arrays as Nothing, so code that
        ''' indexes bOMVarTypeUsed after this overload alone has no array to read.
        ''' </summary>
        Public Sub Initialize()
            bHasOMCustomVars = False
            bCustomCAA = False
        End Sub
        ''' <summary>
        ''' ReDim (4) gives five elements, indices 0 to 4, in each flag, poly and check array. The
        ''' coefficient table is 5 by 4, indices (0..4, 0..3).
        ''' </summary>
        Public Sub Initialize(bVar As Boolean)
            bHasOMCustomVars = bVar
            bCustomCAA = False
            ReDim bOMVarTypeUsed(4)
            ReDim nOMVarTypePoly(4)
            ReDim dOMVarTypeCoeffs(4, 3)
            ReDim sOMChkValOut(4)
        End Sub

    End Structure

    ''' <summary>
    ''' This holds the zoom data of an Mivanex lens. Index 0 of the waveband arrays is the visible
    ''' band, and index 1 is SWIR where the record supplies it.
    ''' </summary>
    Public Structure LensDataAfocalMivanex
        Public sObjSz As Single     ' commoninfo: OBJECTSIZE
        Public sNA_obj As Single()   ' commoninfo: PREFERENCES: OBJECTIVE APERTURE (F/NO.)
        Public sRes As Single()      ' commoninfo: PREFERENCES: LATERAL RESOLUTION
        Public sDOF As Single()     ' commoninfo: PREFERENCES: DEPTH OF FOCUS
        Public sImgSz_Unused As Single  ' commoninfo: PREFERENCES: SENSOR IMAGE SIZE
        Public sObjSzCoaxz As Single
        Public bObjSzCoax As Boolean
        Public sImgSzMax_CamTube As Single

        ''' <summary>
        ''' ReDim (2) in Initialize gives three slots. LensDataReadAfocalMivanex fills indices 0 and
        ''' 1 only, so index 2 stays 0.
        ''' </summary>
        Public sNALo() As Single     ' commoninfo: PREFERENCES: ZOOM: MIN  and MAX
        Public sNAHi() As Single     ' commoninfo: PREFERENCES: ZOOM: MIN  and MAX   or LINEAR MID
        Public sResLo() As Single
        Public sResHi() As Single
        Public sMagLo() As Single
        Public sMagHi() As Single
        Public sDOFLo() As Single
        Public sDOFHi() As Single
        Public sObjSzZ() As Single
        Public szObjSzCoaxZ() As String   ' could be say 0.14x9
        Public bSWIRAltLL As Boolean
        Public bSWIRAltCT As Boolean
        Public bSWIRAlt As Boolean
        ''' <summary>
        ''' Must run before the reader writes any index, otherwise the arrays are Nothing and
        ''' assignment throws. Each call allocates new arrays, so a record already stored in
        ''' mtLensData keeps its own arrays when the reused reader variable is initialised for the
        ''' next record.
        ''' </summary>
        Public Sub Initialize()
            ReDim sNALo(2)
            ReDim sNAHi(2)
            ReDim sResLo(2)
            ReDim sResHi(2)
            ReDim sMagLo(2)
            ReDim sMagHi(2)
            ReDim sDOFLo(2)
            ReDim sDOFHi(2)
            ReDim sObjSzZ(2)
            ReDim szObjSzCoaxZ(2)
            ReDim sNA_obj(1)
            ReDim sRes(1)
            ReDim sDOF(1)
        End Sub

    End Structure

    ''' <summary>
    ''' Only the two afocal readers fill this, so standard lenses keep zeros here. CalcMagAfocal
    ''' divides sEFL_tube by sEFL_obj, and LensGridContent builds the FWD range text from sFWDMin
    ''' and sFWDMax.
    ''' </summary>
    Public Structure LensDataAfocal
        Public sFWD As Single
        Public sFWDMin As Single
        Public sFWDMax As Single
        Public sEFL_obj As Single  ' could be stored in common info
        Public sNA_objxx As Single
        Public sEFL_tube As Single
        Public sFFD As Single     ' feed for DOF
        Public sNA_tube As Single  ' set in common info
        Public sDOF_magX As Single
    End Structure
    ''' <summary>
    ''' This is one catalogue entry, shared by the standard, MagX and Mivanex readers.
    ''' </summary>
    Public Structure LensData
        Public n_LensFamily As Short ' as per Enums, 1-indexed
        Public szPartNos As String
        Public szName As String
        Public s_FocalLen As Single
        Public s_HHd As Single
        Public s_HdMagInfin As Single
        Public s_HdMagOptimal As Single
        Public s_HFront As Single
        Public sFNosInfin As Single ' aperture stop is at coupler. F/Nos = focal length/aperture stop
        Public sMOD As Single       ' by convention, relative to lens front group in infinity position.
        Public sLenn As Single         ' overall lens (not nec flange) length
        ''' <summary>
        ''' CalcHdRange writes this during loading and sets it to 0 for the afocal families and for
        ''' lenses without a minimum object distance.
        ''' </summary>
        Public sHdRange_Approx As Single   ' calc on the fly can be poor for short lens designs
        Public sHdFrig0809 As Single   ' upper bound of the HdFlange range when customising on lens length
        Public s_Back As Single ' This is the back of the head to the far end of the lens. (RodagonF)
        Public sAL As Single
        Public sImgSizeDesign As Single
        Public sMagMax As Single
        Public sMagMin As Single
        Public szDataSheet As String
        Public sCost As Single
        Public sz3DModelStep As String
        Public sz3DModelParaSolid As String

        Public bLensFlag_Prism As Boolean
        Public bLensFlag_NIR As Boolean
        Public bLensFlag_Redundant As Boolean
        Public bLensFlag_Metal As Boolean
        Public bLensFlag_Azimuth As Boolean
        Public bLensFlag_spare1 As Boolean
        Public bLensFlag_spare2 As Boolean
        Public bLensFlag_PrismdFineAlt As Boolean

        Public bAFFocal As Boolean ' if this is true, the lens is from the afocal range

        Public tAfocal As LensDataAfocal

        Public tAfocalMivanex As LensDataAfocalMivanex

        Public tSpecial As LensDataSpecial
        ' from 5.3.1
        Public sEFLOffsetH As Single    ' purely for customisation
        ''' <summary>
        ''' Only CalcHdRange_Specials19 writes these two, and only for lenses whose
        ''' tSpecial.bHasOMCustomVars is set.
        ''' </summary>
        Public sMOD_MagMax19 As Single
        Public sHdRange_MagMax19 As Single
        ''' <summary>
        ''' Resets the three strings and listed flags and reallocates both sub-structures. Every
        ''' other field keeps whatever the reused variable held before, so each reader must read or
        ''' set those fields again for every record.
        ''' </summary>
        Public Sub Initialize()
            szDataSheet = ""
            szName = ""
            szPartNos = ""
            bAFFocal = False
            tSpecial.Initialize()
            tAfocalMivanex.Initialize()
            bLensFlag_PrismdFineAlt = False
            bLensFlag_Prism = False
        End Sub
    End Structure
    ''' <summary>
    ''' 1-based. Element 0 is never filled, and mnLenses is both the count and the highest valid
    ''' index. LensDataReadOneCleanUp grows it one element at a time.
    ''' </summary>
    Private mtLensData() As LensData
    Private mnLenses As Short


    ''' <summary>
    ''' The key is the trimmed part number and the value is the array index. Collection keys compare
    ''' case-insensitively, and adding a key that already exists throws ArgumentException.
    ''' </summary>
    Private mColLensCrossRef As New Collection


    ''' <summary>
    ''' Values 1 to 22 are the columns LensesDisplay always builds, and enLDC_ZGraphic (23) is added
    ''' only when pictures are shown. The same values select headers, widths and cell content in the
    ''' helper functions below.
    ''' </summary>
    Public Enum LensDataCols As Integer
        enLDC_Row = 0
        enLDC_SysNos = 1
        enLDC_LensName = 2
        enLDC_PartCode = 3
        enLDC_GraphicName = 4
        enLDC_PartCodeRalvefen = 5
        enLDC_Notes = 6
        enLDC_EFL = 7
        enLDC_FWD = 8
        enLDC_FWDRange = 9
        enLDC_Len = 10
        enLDC_FNos = 11
        enLDC_ImageCirc = 12
        enLDC_H = 13
        enLDC_HHdash = 14
        enLDC_HdashMagOptimal = 15
        enLDC_HdashMagInfin = 16
        enLDC_MOD = 17
        enLDC_MagMid = 18
        enLDC_MagRange = 19
        enLDC_Price = 20
        enLDC_3DStep = 21
        enLDC_3DParaSolidz = 22
        enLDC_ZGraphic = 23
    End Enum
    ''' <summary>
    ''' Chooses which families the lens loop in LensesDisplay keeps. ALL keeps everything, the two
    ''' afocal-only values keep one family each, and STANDARD_ONLY hands the rest to
    ''' DisplayThisLensStd.
    ''' </summary>
    Public Enum LensDisplayType
        ALL = 0
        STANDARD_ONLY = 1
        MAG_X_ONLY = 2
        MIVANEX_ONLY = 3
    End Enum
    ''' <summary>
    ''' Indexes the two-element waveband arrays sNA_obj, sRes and sDOF in LensDataAfocalMivanex.
    ''' </summary>
    Public Enum MivanexWaveBand
        VISIBLE = 0
        SWIR = 1
    End Enum
    ''' <summary>
    ''' FillDisplayTypeStd binds the enum names in value order, so the combo index equals the value.
    ''' The last two values are dropped outside debug mode, so new entries must go before
    ''' ALL_NO_MACRO to stay visible there.
    ''' </summary>
    Public Enum LensDisplayTypeStd
        ALL_STANDARDS = 0
        ROGONAR = 1
        RODAGON = 2
        APO_RODAGON = 3
        MEVISC = 4
        INSPEC = 5
        D_FINE = 6
        MACRO = 7
        FLO_X = 8
        ALL_NO_MACRO = 9
        SPECIALS = 10
    End Enum

    ''' <summary>
    ''' These are compared exactly, without trimming, against szPartNos: PC_Rodagon_150 in
    ''' LensStatus_Extras and the two FLOAT codes in IsInspecFloatOkForFocuser. The dash pattern
    ''' matches the 15-character form that IsValidLens enforces.
    ''' </summary>
    Public Const PC_Rogonar_S_25 As String = "0801-272-000-20"
    Public Const PC_Rogonar_S_35 As String = "0801-273-000-20"
    Public Const PC_Rodagon_28 As String = "0701-389-000-20"
    Public Const PC_Rodagon_135 As String = "0701-398-000-40"
    Public Const PC_Rodagon_150 As String = "0701-404-000-20"
    Public Const PC_Apo_Rodagon_N_105 As String = "0703-096-000-40"
    Public Const PC_Apo_Rodagon_N_105_METAL As String = "0703-096-000-41"
    Public Const PC_Rodagon_WA_80 As String = "0701-277-000-40"
    Public Const PC_Apo_Rodagon_D_2x As String = "0703-101-000-40"
    Public Const PC_Apo_Rodagon_D_2xNIR As String = "0703-028-000-24"
    Public Const PC_Apo_Rodagon_D_120 As String = "0703-043-000-22"
    Public Const PC_Apo_Rodagon_D_120_METAL As String = "0703-043-000-20"
    Public Const PC_Apo_Rodagon_D_1x As String = "0703-005-000-40"
    Public Const PC_Apo_Rodagon_HR_0p5x As String = "0703-109-000-20"
    Public Const PC_INSPECL_4_100 As String = "0019-003-000-50"
    Public Const PC_INSPECL_4_60 As String = "0019-002-000-50"
    Public Const PC_INSPECL_56_105m0_85_1_2 As String = "0703-082-000-20"
    Public Const PC_INSPECL_56_105m06_09 As String = "0703-083-000-20"
    Public Const PC_INSPECL_56_105m04_065 As String = "0703-084-000-20"
    Public Const PC_INSPECL_56_105m025_045 As String = "0703-085-000-20"
    Public Const PC_INSPECL_4_105_3x As String = "0703-104-000-20"
    Public Const PC_INSPECL_4_105_3xPRISM As String = "0703-105-000-20"
    Public Const PC_INSPECL_4_105_3p5x As String = "0703-095-000-21"
    Public Const PC_INSPECL_4_105_3p5xPRISM As String = "0703-107-000-20"
    Public Const PC_INSPECL_3p5_105_5x As String = "0703-102-000-20"
    Public Const PC_INSPECL_3p5_105_5xPRISM As String = "0703-108-000-20"
    Public Const PC_SPECIAL_INSPECL_FLOAT_105 As String = "0703-114-000-20"
    Public Const PC_SPECIAL_FLO_X As String = "G612-149-000"  ' has PC_SPECIAL_INSPECL_FLOAT
    ''' <summary>
    ''' These join two numbers with a slash and do not fit the 15-character pattern of IsValidLens.
    ''' Only a lens of a family that IsValidLens accepts without checks can carry one.
    ''' </summary>
    Public Const PC_MAGX_2x As String = "G192-011-000/G192-031-000"
    Public Const PC_MAGX_4_5x As String = "G192-011-000/G192-032-000"
    Public Const PC_MAGX_5x As String = "G192-012-000/G192-031-000"
    Public Const PC_MAGX_11x As String = "G192-012-000/G192-032-000"
    Public Const PC_MAGX_8x As String = "4401-552-830-00/G192-031-000"
    Public Const PC_MAGX_18x As String = "4401-552-830-00/G192-032-000"
    Public Const PC_MAGX_3_5x As String = "G192-011-000/G192-034-000"
    Public Const PC_MAGX_8_7x As String = "G192-012-000/G192-034-000"
    Public Const PC_MAGX_13_8x As String = "4401-552-830-00/G192-034-000"

    Public Const PC_SPECIAL_INSPECL_FLOAT_120 As String = "0703-116-000-21"  ' has PC_SPECIAL_INSPECL_FLOAT

    ' 17.9.19

    Public Const PC_D_FINE_HR_24_128_3p33x As String = "0703-134-000-20"

    Public Const PC_D_FINE_HRM_26_50_0p15x As String = "0703-145-000-20"
    Public Const PC_D_FINE_HRM_26_50_0p06x As String = "0703-145-000-30"
    Public Const PC_D_FINE_HRM_28_80_0p2x As String = "0703-146-000-20"
    Public Const PC_D_FINE_HRM_28_80_0p09x As String = "0703-146-000-30"

    ''' <summary>
    ''' PDFLoad and LensPDFPreview put the file name straight after this folder, so the trailing
    ''' backslash is needed.
    ''' </summary>
    Private Const DIR_DATASHEETS As String = "datasheets\"

    ''' <summary>
    ''' These start as standard lenses only and all standard types. They change only through the two
    ''' properties below.
    ''' </summary>
    Private mnLensDisplayType As LensDisplayType = LensDisplayType.STANDARD_ONLY
    Private mnLensDisplayTypeStd As LensDisplayTypeStd = LensDisplayTypeStd.ALL_STANDARDS

    ''' <summary>
    ''' The lens list's number format: one or two decimals.
    ''' </summary>
    Public Function FMT() As String
        ' For example, 5 shows as "5.0", 12.3 as "12.3" and 12.346 as "12.35".
        Return "0.0#"
    End Function

    ''' <summary>
    ''' Builds readable captions from the LensDisplayTypeStd names and binds them to the combo, so
    ''' the selected index can be cast straight back to the enum.
    ''' </summary>
    Public Sub FillDisplayTypeStd(ByVal tlbCmbLensTypesStd As System.Windows.Forms.ToolStripComboBox)
        Dim nLensType As Integer
        Dim szTemp As String
        Dim szHeadings() As String
        szHeadings = [Enum].GetNames(GetType(LensDisplayTypeStd))
        Dim nUBound As Integer = [Enum].GetValues(GetType(LensDisplayTypeStd)).GetLength(0) - 1

        szTemp = ""
        ' Outside debug mode, the upper bound drops by two and the array is cut with ReDim
        ' Preserve. This removes ALL_NO_MACRO (9) and SPECIALS (10), the last two names.
        If Not (IsInDebugMode()) Then
            nUBound = nUBound - 2
            ReDim Preserve szHeadings(nUBound)
        End If

        For nLensType = 0 To nUBound
            ' Underscores become spaces and everything is lowercased, and then only the first
            ' letter is raised. For example, "FLO_X" becomes "flo x" and then "Flo x".
            szHeadings(nLensType) = szHeadings(nLensType).Replace("_", " ").ToLower
            szTemp = Left(szHeadings(nLensType), 1).ToUpper

            szHeadings(nLensType) = szTemp & Right(szHeadings(nLensType), szHeadings(nLensType).Length - 1)
            ' A few indices get fixed captions that the generated form cannot give. The case index
            ' is the enum value because the array is in value order.
            Select Case nLensType
                Case 0
                    szHeadings(nLensType) = "All Lenses"
                Case 4
                    szHeadings(nLensType) = "MeVis.C"
                Case 6
                    szHeadings(nLensType) = "d.fine HR"

                Case 3
                    szHeadings(nLensType) = "Apo Rodagon"

                Case 9
                    szHeadings(nLensType) = "No Macros"
            End Select
        Next nLensType
        tlbCmbLensTypesStd.ComboBox.DataSource = szHeadings
    End Sub

    ''' <summary>
    ''' Returns the uppercase prefix that DisplayThisLensStd compares with lens names. Case Else
    ''' uses the enum name itself, so ROGONAR gives "ROGONAR" and MACRO gives "MACRO". The texts for
    ''' ALL_STANDARDS, SPECIALS and ALL_NO_MACRO are never used for matching, because
    ''' DisplayThisLensStd returns before reaching this call for them.
    ''' </summary>
    Public Function NameForLensDisplayTypeStd(ByVal nLensTypeStd As LensDisplayTypeStd) As String
        Select Case nLensTypeStd
            Case LensDisplayTypeStd.ALL_STANDARDS
                Return ""
            Case LensDisplayTypeStd.FLO_X
                Return NAME_FLOX '  has PC_SPECIAL_INSPECL_FLOAT
            Case LensDisplayTypeStd.MEVISC
                Return "MEVIS"
            Case LensDisplayTypeStd.APO_RODAGON
                Return NAME_RODOGON_APO
            Case LensDisplayTypeStd.D_FINE
                Return NAME_D_FINE_HR
            Case LensDisplayTypeStd.SPECIALS
                Return "specials"
            Case LensDisplayTypeStd.ALL_NO_MACRO
                Return "no Macros"
            Case Else
                Return nLensTypeStd.ToString()
        End Select
    End Function

    ''' <summary>
    ''' Filters one standard lens by the current DisplayTypeStd: all pass, specials are checked by
    ''' LensOM, "no macros" looks for MACRO in the name, and any other type uses a prefix match.
    ''' </summary>
    Public Function DisplayThisLensStd(ByVal tLensSpecial As LensDataSpecial, ByVal szLensName As String) As Boolean
        Dim bIsMacro As Boolean
        Dim szDispType As String
        Dim szLensNameU As String
        Dim nLensLen As Integer
        Dim nDispTypeLen As Integer
        If DisplayTypeStd = LensDisplayTypeStd.ALL_STANDARDS Then
            Return True
        End If

        ' The specials filter works only in debug mode. Elsewhere it hides every lens, which
        ' matches FillDisplayTypeStd not offering it there.
        If DisplayTypeStd = LensDisplayTypeStd.SPECIALS Then
            If IsInDebugMode() Then
                Return LensOM.hasOMLensCustomANY(tLensSpecial)
            Else
                Return False
            End If
        End If

        szLensNameU = UCase$(szLensName)
        nLensLen = Len(szLensNameU)
        ' Any name containing MACRO, in any case, counts as a macro lens for the ALL_NO_MACRO
        ' filter.
        If InStr(szLensNameU, "MACRO") > 0 Then
            bIsMacro = True
        End If
        If DisplayTypeStd = LensDisplayTypeStd.ALL_NO_MACRO Then
            Return (Not (bIsMacro))
        End If

        szDispType = NameForLensDisplayTypeStd(DisplayTypeStd)
        nDispTypeLen = Len(szDispType)
        ' Whichever string is shorter must be the start of the other. For example, filter "INSPEC"
        ' (6 characters) against a longer name compares the name's first 6 characters. A name
        ' shorter than the filter must equal the filter's first characters, so an empty name
        ' passes every prefix filter.
        If nDispTypeLen >= nLensLen Then
            Return (Left$(szDispType, nLensLen) = szLensNameU)
        Else
            Return (Left$(szLensNameU, nDispTypeLen) = szDispType)
        End If
    End Function

    ''' <summary>
    ''' Changing this only stores the value. The grid follows the new setting only when
    ''' LensesDisplay is called again.
    ''' </summary>
    Public Property DisplayType() As LensDisplayType
        Get
            Return mnLensDisplayType
        End Get
        Set(value As LensDisplayType)
            mnLensDisplayType = value
        End Set
    End Property

    ''' <summary>
    ''' LensesDisplay, DisplayThisLensStd and NameForLensDisplayTypeStd all read this. Setting it
    ''' does not refresh the grid.
    ''' </summary>
    Public Property DisplayTypeStd() As LensDisplayTypeStd
        Get
            Return mnLensDisplayTypeStd
        End Get
        Set(value As LensDisplayTypeStd)
            mnLensDisplayTypeStd = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as True, so the two FLOAT part codes fall through their empty Case branches and keep
    ''' it. A focuser type of -1 or any other part code returns False. The comparison is exact and
    ''' case-sensitive.
    ''' </summary>
    Public Function IsInspecFloatOkForFocuser(ByVal szPartNosLens_MV52imf As String, _
        ByVal nFocusType As Short) As Boolean
        IsInspecFloatOkForFocuser = True
        If nFocusType = -1 Then
            Return False
        End If
        Select Case szPartNosLens_MV52imf
            Case PC_SPECIAL_INSPECL_FLOAT_105
            Case PC_SPECIAL_INSPECL_FLOAT_120
            Case Else
                Return False
        End Select   ' pc

    End Function

    ''' <summary>
    ''' For example, " 0703 096 000 40 " becomes "0703.096.000.40" after the outer spaces are
    ''' trimmed.
    ''' </summary>
    Public Function LensCodeDotted(ByVal szLensPartNos As String) As String
        Dim szB As String
        szB = Trim$(szLensPartNos)
        LensCodeDotted = Replace(szB, " ", ".")
    End Function

    ''' <summary>
    ''' Columns and rows are rebuilt from scratch on every call. The column loop starts at 1, so
    ''' enLDC_Row never becomes a column, and item n of LensDataCols is grid column n - 1.
    ''' </summary>
    Public Sub LensesDisplay(ByVal bDuringLoad As Boolean, _
                       ByVal grdLensesNET As System.Windows.Forms.DataGridView)
        Dim bLensHasSpecial As Boolean
        Dim bLensIsMacro As Boolean
        Dim nFontsize As Integer
        Dim eFontStyle As System.Drawing.FontStyle
        Dim bDisplayThisLens As Boolean
        Dim szAddText As String = ""      '<- potentially varies DUE TO CCD SIZE
        Dim szFontName As String
        Dim bPicturesToDisplay As Boolean = False
        Dim bContentAsWrapText As Boolean = False
        Dim m_nWidth As Integer ' not currently going to be a problem

        Dim nCol As Short
        Dim nRow As Short
        Dim nLensNoGrid As Short
        Dim nLensNos As Short
        Dim nCols As Integer
        Dim nColDisplay As Short
        Dim nLensGridCol As Short
        Dim m_nAlignment As Integer
        Dim m_nFloatPt As Boolean
        Dim m_szFormat As String

        Dim szLensNameCodedUpper As String = ""
        ' One slot for each grid column from 0 to 21. It is reused for every row, and each column
        ' assigns its slot before SetValues copies the array into the row.
        Dim lensContent(21) As Object
        Dim szCode As String     ' this is to pass the part code to the graphics file
        Dim szCodeShrt As String = "" ' remains as "", to find the graphics file for that display row
        Dim b3DVisModels As Boolean = False
        Dim bIsVisible As Boolean
        Dim sCost As Single
        Dim szCurrSymb As String = ""
        Dim bHasPrice As Boolean

        nFontsize = 8
        eFontStyle = System.Drawing.FontStyle.Regular
        szFontName = ""

        nColDisplay = 23
        ' This holds the lens count. The row loop below reuses the same variable as its counter,
        ' and the upper bound is fixed once when that loop starts.
        nLensNos = LensNos()

        ' In debug mode with STANDARD_ONLY, text wrapping turns on, so rows autosize below and the
        ' Notes column wraps.
        If IsInDebugMode() Then
            If mnLensDisplayType = LensDisplayType.STANDARD_ONLY Then
                bPicturesToDisplay = False
            End If
            If mnLensDisplayType = LensDisplayType.STANDARD_ONLY Then
                bContentAsWrapText = True
            End If
        End If
        ' Twenty-two columns, from enLDC_SysNos to enLDC_3DParaSolidz. One more, enLDC_ZGraphic,
        ' is added only when pictures are shown.
        nCols = 22
        If bPicturesToDisplay Then
            nCols = nCols + 1
        End If


        With grdLensesNET
            .AllowUserToAddRows = False

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            If (bPicturesToDisplay Or bContentAsWrapText) Then
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            End If

            With .Columns
                ' Clearing first lets repeated calls rebuild the grid without appending a second
                ' set of columns.
                .Clear()
                For nCol = 1 To nCols
                    ' All format variables are reset to defaults for each column, so an override
                    ' set below for one column never carries into the next.
                    LensesDisplayColDefaults(nCol, m_szFormat, m_nWidth, m_nAlignment, m_nFloatPt, bIsVisible, szFontName, nFontsize, eFontStyle)
                    Select Case nCol
                        Case LensDataCols.enLDC_Row
                            bIsVisible = False
                        Case LensDataCols.enLDC_SysNos
                            m_nWidth = 16
                            szFontName = "Arial"
                            eFontStyle = System.Drawing.FontStyle.Bold
                        Case LensDataCols.enLDC_PartCode
                            m_nWidth = 16
                        Case LensDataCols.enLDC_GraphicName
                            m_nWidth = 16
                            bIsVisible = bContentAsWrapText
                        Case LensDataCols.enLDC_Notes
                            m_nWidth = 32
                        Case LensDataCols.enLDC_Price
                            ' Price cells carry the currency symbol in their format, and the
                            ' column shows only when RelCost reports cost data.
                            m_szFormat = RelCost.GetCurrSymb() & "0.0"
                            m_nFloatPt = True
                            bIsVisible = RelCost.HasCosts()
                        ' This range (7 to 16) also covers FWD range, length and F/Nos. Those
                        ' cells get strings from LensGridContent, so the numeric format has no
                        ' effect on them.
                        Case LensDataCols.enLDC_EFL To LensDataCols.enLDC_HdashMagInfin, LensDataCols.enLDC_ImageCirc, _
                            LensDataCols.enLDC_MOD, LensDataCols.enLDC_MagMid
                            m_szFormat = FMT()
                            m_nFloatPt = True
                        Case LensDataCols.enLDC_PartCodeRalvefen
                            m_szFormat = FMT()
                            m_nFloatPt = True
                            bIsVisible = RelCost.HasCosts()
                        Case LensDataCols.enLDC_MagRange
                            m_szFormat = FMT()
                            m_nFloatPt = True
                        Case LensDataCols.enLDC_3DStep, LensDataCols.enLDC_3DParaSolidz
                            szFontName = "Georgia"
                            m_nWidth = 32
                        Case LensDataCols.enLDC_ZGraphic
                            m_nWidth = 32
                    End Select
                    ' Outside debug mode, columns 5 to 22 are hidden here. The display-type
                    ' settings further down then show the second part-number, F/Nos, FWD range and
                    ' image-size columns again when they apply. Lens number, name and part number
                    ' always stay visible.
                    Select Case nCol
                        Case LensDataCols.enLDC_PartCodeRalvefen To LensDataCols.enLDC_3DStep, LensDataCols.enLDC_3DParaSolidz
                            If Not (IsInDebugMode()) Then
                                bIsVisible = False
                            End If
                        Case Else
                    End Select
                    ' The two part-number columns are built with DGV_CreateColLink. The
                    ' resource-name column becomes an image column only when pictures are shown.
                    Select Case nCol
                        Case LensDataCols.enLDC_PartCode, LensDataCols.enLDC_PartCodeRalvefen
                            .Add(DataGridViewRoutines.DGV_CreateColLink( _
                                LensGridHeader(nCol), m_nWidth, m_nFloatPt, bIsVisible, szFontName, nFontsize, eFontStyle))
                        Case LensDataCols.enLDC_GraphicName
                            If bPicturesToDisplay Then
                                .Add(DataGridViewRoutines.DGV_CreatColGraphics( _
                                    LensGridHeader(nCol), m_nWidth, m_nFloatPt, bIsVisible))
                            Else
                                .Add(DataGridViewRoutines.DGV_CreateCol( _
                                    LensGridHeader(nCol), m_szFormat, m_nWidth, m_nAlignment, m_nFloatPt, bIsVisible, szFontName, nFontsize, eFontStyle))
                            End If
                        Case Else
                            .Add(DataGridViewRoutines.DGV_CreateCol( _
                                LensGridHeader(nCol), m_szFormat, m_nWidth, m_nAlignment, m_nFloatPt, bIsVisible, szFontName, nFontsize, eFontStyle))
                    End Select

                Next nCol
            End With
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight

            .RowHeadersWidth = 60
            Dim bCustLensPartNo As Boolean = Customisation.IsCustomised()
            Dim bShowImperial As Boolean = False, bShowDefault As Boolean = False, bShowAfocal As Boolean = False
            Select Case DisplayType()
                Case LensDisplayType.ALL
                    bShowImperial = True
                    bShowAfocal = True
                Case LensDisplayType.STANDARD_ONLY
                    bShowImperial = True

                Case LensDisplayType.MAG_X_ONLY, LensDisplayType.MIVANEX_ONLY
                    bShowAfocal = True
                    bShowDefault = True
            End Select
            ' Grid columns are indexed as LensDataCols value minus 1. ALL shows F/Nos and FWD
            ' range, STANDARD_ONLY shows only F/Nos, and either afocal-only type shows FWD range
            ' and image size. These settings override the debug-mode hiding above.
            .Columns(LensDataCols.enLDC_PartCodeRalvefen - 1).Visible = bCustLensPartNo
            .Columns(LensDataCols.enLDC_FNos - 1).Visible = bShowImperial
            .Columns(LensDataCols.enLDC_FWDRange - 1).Visible = bShowAfocal
            .Columns(LensDataCols.enLDC_ImageCirc - 1).Visible = bShowDefault

            If bContentAsWrapText Then
                .Columns(LensDataCols.enLDC_Notes - 1).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            End If

            ' Counts rows actually added. This differs from the catalogue index once lenses are
            ' filtered out, and LensGridContent receives both numbers.
            nLensNoGrid = 0
            With .Rows
                .Clear()
                For nLensNos = 1 To nLensNos
                    ' MAG_X_ONLY and MIVANEX_ONLY keep only their own family. The remaining types
                    ' drop both afocal families and then apply the standard-type filter.
                    Select Case DisplayType()
                        Case LensDisplayType.ALL
                            bDisplayThisLens = True
                        Case LensDisplayType.MAG_X_ONLY
                            If mtLensData(nLensNos).n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_CCDMagX Then
                                bDisplayThisLens = True
                            Else
                                bDisplayThisLens = False
                            End If
                        Case LensDisplayType.MIVANEX_ONLY
                            If mtLensData(nLensNos).n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_CCDMivanexCT Then
                                bDisplayThisLens = True
                            Else
                                bDisplayThisLens = False
                            End If
                        Case Else
                            If (mtLensData(nLensNos).n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_CCDMivanexCT Or mtLensData(nLensNos).n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_CCDMagX) Then
                                bDisplayThisLens = False
                            Else
                                bDisplayThisLens = DisplayThisLensStd(mtLensData(nLensNos).tSpecial, mtLensData(nLensNos).szName)
                            End If
                    End Select
                    ' The customisation check can still veto a lens that the family and type
                    ' filters kept.
                    bDisplayThisLens = bDisplayThisLens And (Customisation.CustCanShowLensesWithNoEquivPartNos(mtLensData(nLensNos)))
                    If bDisplayThisLens Then
                        ' Rows were cleared and the user's new row is turned off, so the row just
                        ' added is at index nLensNoGrid.
                        .Add()

                        ' The row header shows 1-based numbering that has no gaps, unlike the
                        ' catalogue index in the # column.
                        .Item(nLensNoGrid).HeaderCell.Value = CStr(nLensNoGrid + 1)
                        For nLensGridCol = 1 To nCols
                            ' Converts the 1-based LensDataCols value to the 0-based slot in
                            ' lensContent and in the grid.
                            nCol = nLensGridCol - 1
                            Select Case nLensGridCol
                                Case LensDataCols.enLDC_PartCode
                                    szCodeShrt = LensGridContent(nLensNoGrid, nLensNos, nLensGridCol)
                                    ' The shown part code passes through
                                    ' Customisation.CustomPartNos_UIOnly and then has its spaces
                                    ' turned into dots. The stored szPartNos stays unchanged.
                                    szCode = Customisation.CustomPartNos_UIOnly(szCodeShrt)
                                    szCurrSymb = LensGridContent(nLensNoGrid, nLensNos, LensDataCols.enLDC_Price)
                                    sCost = LensGridContentNum(nLensNos, LensDataCols.enLDC_Price)
                                    bHasPrice = Not (sCost = 0)
                                    lensContent(nCol) = LensCodeDotted(szCode)
                                Case LensDataCols.enLDC_PartCodeRalvefen
                                    lensContent(nCol) = LensCodeDotted(LensGridContent(nLensNoGrid, nLensNos, nLensGridCol))
                                Case LensDataCols.enLDC_EFL, LensDataCols.enLDC_FWD, _
                                    LensDataCols.enLDC_HdashMagInfin, LensDataCols.enLDC_HdashMagOptimal, LensDataCols.enLDC_HHdash, LensDataCols.enLDC_H, _
                                     LensDataCols.enLDC_MagMid
                                    ' These columns receive Single values, not text, so the FMT()
                                    ' format given to them when the columns were built is applied.
                                    lensContent(nCol) = LensGridContentNum(nLensNos, nLensGridCol)
                                Case LensDataCols.enLDC_ZGraphic + 1 ' or 23
                                    If bPicturesToDisplay Then
                                        LensesDisplayGraphic(grdLensesNET, nLensNoGrid, mtLensData(nLensNos))
                                    End If

                                Case LensDataCols.enLDC_GraphicName
                                    szLensNameCodedUpper = LensGridContent(nLensNoGrid, nLensNos, nLensGridCol)
                                    lensContent(nCol) = szLensNameCodedUpper
                                Case Else
                                    ' From here to the end of the procedure, runtime errors are
                                    ' skipped and execution continues with the next statement.
                                    On Error Resume Next
                                    lensContent(nCol) = LensGridContent(nLensNoGrid, nLensNos, nLensGridCol)
                            End Select
                        Next nLensGridCol
                        With .Item(nLensNoGrid)
                            ' SetValues fills the cells in array order. ReadOnly keeps the
                            ' catalogue values from being edited in the grid.
                            .SetValues(lensContent)
                            .ReadOnly = True
                        End With
                        nLensNoGrid = nLensNoGrid + 1
                    End If
                Next nLensNos
            End With
        End With

    End Sub

    ''' <summary>
    ''' This puts the lens drawing into the grid's last column. MagX and Mivanex lenses get none, and
    ''' a resource key with no image leaves the cell empty.
    ''' </summary>
    Private Sub LensesDisplayGraphic(ByVal grdPartsList As System.Windows.Forms.DataGridView, _
                                    ByVal nRow As Integer, _
                                    ByRef tLens As LensData)
        Dim bOkay As Boolean
        Dim szCode As String = tLens.szPartNos
        ' The graphic always goes into the last grid column, whatever the column count.
        Dim nCol As Integer = grdPartsList.ColumnCount - 1
        Dim pbGraphic As System.Drawing.Image = Nothing
        Dim szGraphicsFileName As String

        With tLens

            Select Case .n_LensFamily
                Case ValteLixConsts.CyneTiaLensType.enLT_CCDMagX, ValteLixConsts.CyneTiaLensType.enLT_CCDMivanexCT
                Case Else

                    szGraphicsFileName = ""

                    szGraphicsFileName = Systems.DrawLens_GetKey(tLens)
                    ' ResourceManager.GetObject returns Nothing for an unknown key, and the bOkay
                    ' test turns that into an empty cell.
                    pbGraphic = CType(My.Resources.ResourceManager.GetObject(szGraphicsFileName), System.Drawing.Image)
                    bOkay = True
                    bOkay = Not (pbGraphic Is Nothing)
                    If bOkay Then
                        pbGraphic = SystemConfigDrgs.ScaleImage(pbGraphic, 100)
                        ' In the PICS_MIN_HEIGHT mode, images taller than they are wide are turned
                        ' a quarter turn so the row height stays small.
                        If SystemMivanexConfiguration.CompDrgShowInSpreadGet() = SystemMivanexConfiguration.DrgShowCompsInSpread.PICS_MIN_HEIGHT Then
                            If pbGraphic.Height > pbGraphic.Width Then
                                pbGraphic.RotateFlip(RotateFlipType.Rotate90FlipNone)
                            End If
                        End If
                        Dim dgvrRow As System.Windows.Forms.DataGridViewRow = grdPartsList.Rows.Item(nRow)
                        Dim dgvcCell As System.Windows.Forms.DataGridViewCell = dgvrRow.Cells(nCol)
                        dgvcCell.Value = pbGraphic
                        dgvcCell = Nothing
                        dgvrRow = Nothing
                    Else
                    End If

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Resets every ByRef output. Width comes from LensGridColWidth, and LensesDisplay then
    ''' overrides individual values for particular columns.
    ''' </summary>
    Private Sub LensesDisplayColDefaults(ByVal nCol As Integer, _
                                 ByRef szFormat As String, _
                                 ByRef nWidth As Integer, _
                                 ByRef nAlignment As Integer, _
                                 ByRef bFloatPoint As Boolean, _
                                 ByRef bVisible As Boolean, _
                                 ByRef szFontName As String, _
                                 ByRef nFontsize As Integer, _
                                 ByRef nFontStyle As System.Drawing.FontStyle)
        bVisible = True
        nAlignment = DataGridViewContentAlignment.MiddleRight
        bFloatPoint = False
        szFormat = ""
        nWidth = LensGridColWidth(nCol)
        szFontName = "Arial"
        nFontsize = 8
        nFontStyle = System.Drawing.FontStyle.Regular
    End Sub

    ''' <summary>
    ''' The two part-number headers start with the name from Customisation, so their wording follows
    ''' the active customisation. Values outside the enum give "".
    ''' </summary>
    Private Function LensGridHeader(ByRef nItem As Short) As String
        Select Case nItem
            Case LensDataCols.enLDC_Row : LensGridHeader = "     "
            Case LensDataCols.enLDC_SysNos : LensGridHeader = " # "
            Case LensDataCols.enLDC_LensName : LensGridHeader = " Lens Name"
            Case LensDataCols.enLDC_PartCode : LensGridHeader = Customisation.CustCompanyName() & " Part Number"
            Case LensDataCols.enLDC_GraphicName : LensGridHeader = " Resource"
            Case LensDataCols.enLDC_PartCodeRalvefen : LensGridHeader = Customisation.CompanyName() & " Part Number"
            Case LensDataCols.enLDC_Notes : LensGridHeader = "Remark"
            Case LensDataCols.enLDC_EFL : LensGridHeader = "Lens EFL [mm]"
            Case LensDataCols.enLDC_FWD : LensGridHeader = "Lens FWD [mm]"
            Case LensDataCols.enLDC_FWDRange : LensGridHeader = "FWD range"
            Case LensDataCols.enLDC_Len : LensGridHeader = "Length [mm]"
            Case LensDataCols.enLDC_FNos : LensGridHeader = "Lens F/Nos"
            Case LensDataCols.enLDC_H : LensGridHeader = "H [mm]"
            Case LensDataCols.enLDC_HHdash : LensGridHeader = "HH' [mm]"
            Case LensDataCols.enLDC_HdashMagOptimal : LensGridHeader = "H'Flange Mag mid [mm]"
            Case LensDataCols.enLDC_HdashMagInfin : LensGridHeader = "H'Flange Mag 0 [mm]"
            Case LensDataCols.enLDC_ImageCirc : LensGridHeader = "Image Size [mm]"
            Case LensDataCols.enLDC_MOD : LensGridHeader = "M.O.D. [mm]"
            Case LensDataCols.enLDC_MagMid : LensGridHeader = "Mag mid"
            Case LensDataCols.enLDC_MagRange : LensGridHeader = "Mag Range"
            Case LensDataCols.enLDC_Price : LensGridHeader = "Price"
            Case LensDataCols.enLDC_3DStep : LensGridHeader = "3DModel: STEP"
            Case LensDataCols.enLDC_3DParaSolidz : LensGridHeader = "3DModel: PARASOLID"
            Case LensDataCols.enLDC_ZGraphic : LensGridHeader = "Graphics"
            Case Else
                LensGridHeader = ""
        End Select
    End Function

    ''' <summary>
    ''' Default widths. LensesDisplay replaces several of them: the # column's 30 becomes 16, for
    ''' example. Any value not listed here gets 100.
    ''' </summary>
    Private Function LensGridColWidth(ByRef nItem As Short) As Short
        Select Case nItem
            Case LensDataCols.enLDC_SysNos : LensGridColWidth = 30
            Case LensDataCols.enLDC_LensName : LensGridColWidth = 200
            Case LensDataCols.enLDC_PartCode, LensDataCols.enLDC_PartCodeRalvefen : LensGridColWidth = 110
            Case LensDataCols.enLDC_GraphicName : LensGridColWidth = 160
            Case LensDataCols.enLDC_Notes : LensGridColWidth = 60
            Case LensDataCols.enLDC_EFL : LensGridColWidth = 50
            Case LensDataCols.enLDC_FWD : LensGridColWidth = 50
            Case LensDataCols.enLDC_FWDRange : LensGridColWidth = 75
            Case LensDataCols.enLDC_Len : LensGridColWidth = 50
            Case LensDataCols.enLDC_FNos : LensGridColWidth = 50
            Case LensDataCols.enLDC_H : LensGridColWidth = 50
            Case LensDataCols.enLDC_HHdash : LensGridColWidth = 50
            Case LensDataCols.enLDC_HdashMagOptimal, LensDataCols.enLDC_HdashMagInfin : LensGridColWidth = 50
            Case LensDataCols.enLDC_ImageCirc : LensGridColWidth = 50
            Case LensDataCols.enLDC_MOD : LensGridColWidth = 50
            Case LensDataCols.enLDC_MagMid : LensGridColWidth = 50
            Case LensDataCols.enLDC_MagRange : LensGridColWidth = 75
            Case LensDataCols.enLDC_Price : LensGridColWidth = 50
            Case LensDataCols.enLDC_3DStep : LensGridColWidth = 70
            Case LensDataCols.enLDC_3DParaSolidz : LensGridColWidth = 70
            Case LensDataCols.enLDC_ZGraphic : LensGridColWidth = 70
            Case Else
                LensGridColWidth = 100
        End Select
    End Function

    ''' <summary>
    ''' nCol must be a LensDataCols value. enLDC_3DStep gives the step model and enLDC_3DParaSolidz
    ''' the other. A grid column index is one lower, so it would pick the neighbouring entry or "".
    ''' A blank model field gives "".
    ''' </summary>
    Public Function Lens3DModelFile(ByVal nLens As Short, ByVal nCol As Integer) As String
        Dim szData As String = ""
        Dim szFile As String = ""
        Select Case nCol - LensDataCols.enLDC_3DStep
            Case 0
                szData = Trim$(mtLensData(nLens).sz3DModelStep)
                If Not (szData = "") Then
                    szFile = Models3DSingle.Model3DFileName(szData)
                End If
            Case 1
                szData = Trim$(mtLensData(nLens).sz3DModelParaSolid)
                If Not (szData = "") Then
                    szFile = Models3DSingle.Model3DFileName(szData)
                End If
            Case Else
                szFile = ""
        End Select

        Lens3DModelFile = szFile
    End Function

    ''' <summary>
    ''' Uses the same column choice as Lens3DModelFile, but returns Models3DSingle's remote path for
    ''' the stored name instead of a file name.
    ''' </summary>
    Public Function Lens3DModelFilePath(ByVal nLens As Short, ByVal nCol As Integer) As String
        Dim szData As String = ""
        Dim szFile As String = ""
        Select Case nCol - LensDataCols.enLDC_3DStep
            Case 0
                szData = Trim$(mtLensData(nLens).sz3DModelStep)
                If Not (szData = "") Then
                    szFile = Models3DSingle.Model3DRemotePathFileFromNameStandard(szData)
                End If
            Case 1
                szData = Trim$(mtLensData(nLens).sz3DModelParaSolid)
                If Not (szData = "") Then
                    szFile = Models3DSingle.Model3DRemotePathFileFromNameStandard(szData)
                End If
            Case Else
                szFile = ""
        End Select

        Lens3DModelFilePath = szFile
    End Function

    ''' <summary>
    ''' This is the status text for a lens inside a system. The system's d.fine HR module takes
    ''' precedence over the lens's own prism flag: dFM_1AS (area) and dFM_2PR (prism) name the
    ''' module, and only other systems fall back to the prism requirement flag.
    ''' </summary>
    Public Function LensStatusInSys(tSystem As Systems.SystemData) As String

        Dim szStatus As String = ""

        ' The parts are joined with ", " in a fixed order: OLD, then the module or prism text,
        ' then the extras. A redundant lens in a dFM_2PR system with the NIR flag gives "OLD,
        ' Prism, NIR".
        If tSystem.tLens.bLensFlag_Redundant Then
            szStatus = "OLD"
        End If
        Select Case tSystem.dFineHR
            Case v5_3notes.dFineHRModule.dFM_1AS
                If (szStatus = "") Then
                    szStatus = "Area"
                Else
                    szStatus = szStatus & ", Area"
                End If
            Case v5_3notes.dFineHRModule.dFM_2PR
                If (szStatus = "") Then
                    szStatus = "Prism"
                Else
                    szStatus = szStatus & ", Prism"
                End If
            Case Else
                ' Only systems without one of the two module values reach here, and then "Prism"
                ' appears only when the prism requirement is set and the lens has the prism flag.
                If Requirements.ReqsGetLensFlag(ValteLixConsts.LensFlags.enLFg_02Prism) Then
                    If tSystem.tLens.bLensFlag_Prism Then
                        If (szStatus = "") Then
                            szStatus = "Prism"
                        Else
                            szStatus = szStatus & ", Prism"
                        End If
                    End If
                End If
        End Select

        szStatus = LensStatus_Extras(tSystem.tLens, szStatus)

        LensStatusInSys = szStatus
    End Function ' LensStatusInSys


    ''' <summary>
    ''' Status text for a lens on its own. When the prism requirement is off, a prism lens that the
    ''' reader marked with bLensFlag_PrismdFineAlt shows "Area" instead. Such a lens therefore shows
    ''' "Prism" with the requirement on and "Area" with it off.
    ''' </summary>
    Public Function LensStatus(ByVal tLens As LensData) As String
        Dim szStatus As String = ""
        If tLens.bLensFlag_Redundant Then
            szStatus = "OLD"
        End If

        If Requirements.ReqsGetLensFlag(ValteLixConsts.LensFlags.enLFg_02Prism) Then
            If tLens.bLensFlag_Prism Then
                If (szStatus = "") Then
                    szStatus = "Prism"
                Else
                    szStatus = szStatus & ", Prism"
                End If
            End If
        Else
            If tLens.bLensFlag_PrismdFineAlt Then
                If (szStatus = "") Then
                    szStatus = "Area"
                Else
                    szStatus = szStatus & ", Area"
                End If
            End If
        End If
        szStatus = LensStatus_Extras(tLens, szStatus)

        LensStatus = szStatus
    End Function ' LensStatus

    ''' <summary>
    ''' Appends NIR and Afocal to the text passed in, using the same ", " joining.
    ''' </summary>
    Private Function LensStatus_Extras(tLens As LensData, ByVal szNotesIn As String) As String
        Dim szStatus As String = szNotesIn
        If tLens.bLensFlag_NIR Then
            If (szStatus = "") Then
                szStatus = "NIR"
            Else
                szStatus = szStatus & ", NIR"
            End If
        End If

        ' hacks for various 58.10 errors
        If tLens.szPartNos = PC_Rodagon_150 Then
            ' The whole text built so far, including OLD, Prism or NIR, is replaced by "M50" for
            ' this one exact, untrimmed part code. Afocal can still be appended after it.
            szStatus = "M50"
        End If

        If (tLens.bAFFocal) Then
            If (szStatus = "") Then
                szStatus = "Afocal"
            Else
                szStatus = szStatus & ", Afocal"
            End If
        End If
        LensStatus_Extras = szStatus
    End Function

    ''' <summary>
    ''' Text for one grid cell. nRow is the grid row and nLens the catalogue index. A catalogue
    ''' index outside 1 to LensNos() gives "" for every column.
    ''' </summary>
    Private Function LensGridContent(ByRef nRow As Short, _
                                 ByRef nLens As Short, _
                                 ByRef nItem As Short) As String
        Dim sMagAfocal As Single
        Dim bAfocal As Boolean
        Dim szTemp As String = ""
        Dim nLensGrid As Integer

        If (nLens < 1 Or nLens > LensNos()) Then
            LensGridContent = ""
            Exit Function
        End If

        nLensGrid = nLens
        bAfocal = mtLensData(nLensGrid).bAFFocal
        Select Case nItem
            Case LensDataCols.enLDC_Row
                ' The row column numbers grid rows, while the next case shows the catalogue index,
                ' which has gaps when lenses are filtered out.
                szTemp = VB6.Format(nRow, "0")
            Case LensDataCols.enLDC_SysNos
                szTemp = VB6.Format(nLens, "0")
            Case LensDataCols.enLDC_LensName
                szTemp = mtLensData(nLensGrid).szName  '  index will not necessarily correspond here
            Case LensDataCols.enLDC_PartCode, LensDataCols.enLDC_PartCodeRalvefen
                If Not Systems.SysResShowUSAPart() Then
                    szTemp = mtLensData(nLensGrid).szPartNos
                Else
                    szTemp = mtLensData(nLensGrid).szPartNos
                End If
            Case LensDataCols.enLDC_GraphicName
                ' The key from Systems.DrawLens_GetKey is shown with ".gif" appended. It is the
                ' same key LensesDisplayGraphic uses to look up the resource.
                szTemp = Systems.DrawLens_GetKey(mtLensData(nLens)) & ".gif" '   actual graphic name is irrelevant
            Case LensDataCols.enLDC_Notes
                szTemp = LensStatus(mtLensData(nLens))
            Case LensDataCols.enLDC_EFL
                ' Empty here because LensesDisplay fills EFL and FWD from LensGridContentNum as
                ' numbers.
                szTemp = ""
            Case LensDataCols.enLDC_FWD
                szTemp = ""
            Case LensDataCols.enLDC_FWDRange
                If Not bAfocal Then
                    szTemp = ""
                Else
                    ' Only afocal lenses have a working-distance range. For example, minimum 10
                    ' and maximum 250 give "10 - 250mm".
                    szTemp = Format$(mtLensData(nLensGrid).tAfocal.sFWDMin, "0") & " - " & Format$(mtLensData(nLensGrid).tAfocal.sFWDMax, "0mm")
                End If
            Case LensDataCols.enLDC_Len
                szTemp = Format$(mtLensData(nLensGrid).sLenn, "0.0")

            Case LensDataCols.enLDC_FNos
                If Not bAfocal Then
                    ' Standard lenses use the stored infinity F-number: 4 shows as "F/4.0". Afocal
                    ' lenses use CalcsDOF.CalcFnEffAfocal on the tube value, with one decimal.
                    szTemp = "F/" & VB6.Format(mtLensData(nLensGrid).sFNosInfin, "0.0#")
                Else
                    szTemp = "F/" & Format$(CalcsDOF.CalcFnEffAfocal(mtLensData(nLensGrid).tAfocal.sNA_tube), "0.0")
                End If

            Case LensDataCols.enLDC_H
                szTemp = Format$(LensOM.getOMLensHFrontDef(mtLensData(nLens)), "0.0#")

            Case LensDataCols.enLDC_HHdash
                szTemp = Format$(LensOM.getOMLensHHdDef(mtLensData(nLens)), "0.0#")
            Case LensDataCols.enLDC_HdashMagOptimal
                szTemp = VB6.Format(LensOM.getOMLensHdOptimalMag(mtLensData(nLens)), "0.0#")
            Case LensDataCols.enLDC_HdashMagInfin
                szTemp = VB6.Format(LensOM.getOMLensHdDef(mtLensData(nLens)), "0.0#")

            Case LensDataCols.enLDC_ImageCirc
                szTemp = VB6.Format(mtLensData(nLensGrid).sImgSizeDesign, "0.0mm")

            Case LensDataCols.enLDC_MOD
                ' A minimum object distance of 0 counts as not given and shows as a blank cell.
                If Not (mtLensData(nLensGrid).sMOD = 0) Then
                    szTemp = VB6.Format(mtLensData(nLensGrid).sMOD, FMT())
                Else
                    szTemp = ""
                End If

            Case LensDataCols.enLDC_MagMid
                If Not bAfocal Then
                    ' The middle of the range is the mean: magnifications 0.2 and 0.6 give "0.4".
                    szTemp = Format$((mtLensData(nLensGrid).sMagMin + mtLensData(nLensGrid).sMagMax) / 2, "0.0#")
                Else
                    ' For afocal lenses the readers store CalcMagAfocal's result in sMagMin, so
                    ' the threshold test and the printed value come from the same number. A value
                    ' of 10 or more is printed without decimals.
                    sMagAfocal = mtLensData(nLensGrid).sMagMin
                    If sMagAfocal >= 10 Then
                        szTemp = Format$(CalcMagAfocal(mtLensData(nLens)), "0")
                    Else
                        szTemp = Format$(CalcMagAfocal(mtLensData(nLens)), "0.0#")
                    End If
                End If

            Case LensDataCols.enLDC_MagRange
                ' The largest magnification is written first. A minimum of 0 prints as a plain
                ' "0", so maximum 0.5 gives "0.5 to 0", and both zero give a blank cell.
                If (mtLensData(nLensGrid).sMagMax <> 0 Or mtLensData(nLensGrid).sMagMin <> 0) Then
                    If (mtLensData(nLensGrid).sMagMin = 0) Then
                        szTemp = VB6.Format(mtLensData(nLensGrid).sMagMax, "0.0#") & " to 0"
                    Else
                        szTemp = VB6.Format(mtLensData(nLensGrid).sMagMax, "0.0#") & " to " _
                            & VB6.Format(mtLensData(nLensGrid).sMagMin, "0.0#")
                    End If
                Else
                    szTemp = ""
                End If
            Case LensDataCols.enLDC_Price
                ' The two afocal families show "---" instead of a price. Other lenses show the
                ' currency symbol and a whole-number cost.
                If ((mtLensData(nLensGrid).n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_CCDMagX) Or (mtLensData(nLensGrid).n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_CCDMivanexCT)) Then
                    szTemp = "---"
                Else
                    szTemp = RelCost.GetCurrSymb() & VB6.Format(mtLensData(nLensGrid).sCost, "0")
                End If
            Case LensDataCols.enLDC_3DStep
                ' The cell says "Download" whenever a model name is stored, and
                ' Lens3DModelFilePath resolves the location later.
                If Not (Trim$(mtLensData(nLensGrid).sz3DModelStep) = "") Then
                    szTemp = "Download"
                Else
                    szTemp = ""
                End If
            Case LensDataCols.enLDC_3DParaSolidz
                If Not (Trim$(mtLensData(nLensGrid).sz3DModelParaSolid) = "") Then
                    szTemp = "Download"
                Else
                    szTemp = ""
                End If
            Case Else
                szTemp = ""
        End Select
        LensGridContent = szTemp
    End Function

    ''' <summary>
    ''' Numeric values for the columns LensesDisplay fills as numbers. Any other item leaves the
    ''' function result unassigned, which returns 0.
    ''' </summary>
    Private Function LensGridContentNum(ByRef nLens As Short, _
                                 ByRef nItem As Short) As Single
        Dim sMag As Single
        Dim nLensGrid As Integer
        nLensGrid = nLens
        ' EFL is asked for at the lens's minimum magnification.
        sMag = mtLensData(nLensGrid).sMagMin
        Select Case nItem
            Case LensDataCols.enLDC_EFL
                LensGridContentNum = LensOM.getOMLensEFL(mtLensData(nLens), sMag)
            Case LensDataCols.enLDC_FWD
                LensGridContentNum = mtLensData(nLens).tAfocal.sFWD
            Case LensDataCols.enLDC_Len
                LensGridContentNum = LensOM.getOMLensLen(mtLensData(nLens), 0)
            Case LensDataCols.enLDC_H
                LensGridContentNum = LensOM.getOMLensHFrontDef(mtLensData(nLens))
            Case LensDataCols.enLDC_HHdash
                LensGridContentNum = LensOM.getOMLensHHdDef(mtLensData(nLens))
            Case LensDataCols.enLDC_HdashMagOptimal
                Dim sMagOpt As Single
                ' H' at the middle magnification is the mean of the range: 0.2 and 0.6 give 0.4,
                ' which is passed to LensOM.getOMLensHd. The infinity column passes magnification
                ' 0 instead.
                sMagOpt = (mtLensData(nLensGrid).sMagMin + mtLensData(nLensGrid).sMagMax) / 2

                LensGridContentNum = LensOM.getOMLensHd(mtLensData(nLens), sMagOpt)
            Case LensDataCols.enLDC_HdashMagInfin
                LensGridContentNum = LensOM.getOMLensHd(mtLensData(nLens), 0)
            Case LensDataCols.enLDC_ImageCirc
                LensGridContentNum = mtLensData(nLensGrid).sImgSizeDesign
            Case LensDataCols.enLDC_Price
                LensGridContentNum = mtLensData(nLensGrid).sCost
            Case LensDataCols.enLDC_MagMid
                If Not (mtLensData(nLensGrid).bAFFocal) Then
                    ' Afocal lenses return their single magnification. The readers set sMagMax
                    ' equal to sMagMin for them, so the mean would give the same value.
                    LensGridContentNum = (mtLensData(nLensGrid).sMagMin + mtLensData(nLensGrid).sMagMax) / 2
                Else
                    LensGridContentNum = mtLensData(nLensGrid).sMagMin
                End If
        End Select
    End Function

    ''' <summary>
    ''' Count of stored lenses, which is also the highest valid index for LensGet and the other
    ''' index-based calls.
    ''' </summary>
    Public Function LensNos() As Short
        Return mnLenses
    End Function


    ''' <summary>
    ''' Returns a copy of the structure, but its array fields still refer to the same arrays as the
    ''' stored lens. No bounds check is done, so an index outside 1 to LensNos() throws.
    ''' </summary>
    Public Function LensGet(ByRef nLensNos As Short) As LensData
        LensGet = mtLensData(nLensNos)
    End Function

    Public Sub LensSetHELFOffset(ByVal nLensNos As Short, ByVal sEFLOffsetH As Single, ByVal sEFLOffsetHFrac As Single)
        ' With on the array element writes into the stored lens itself, not into a copy.
        With mtLensData(nLensNos)
            .sEFLOffsetH = sEFLOffsetH
        End With
    End Sub

    Public Function LensGetSpecial(ByRef nLensNos As Short) As LensDataSpecial
        LensGetSpecial = mtLensData(nLensNos).tSpecial
    End Function

    ''' <summary>
    ''' Stores the new set and reruns CalcHdRange_Specials19. That call can lower the stored sMOD
    ''' and set the two *_MagMax19 fields.
    ''' </summary>
    Public Sub LensSetSpecial(ByRef nLensNos As Short, ByVal tLensSpecial As LensDataSpecial)
        mtLensData(nLensNos).tSpecial = tLensSpecial
        CalcHdRange_Specials19(mtLensData(nLensNos))
    End Sub

    ''' <summary>
    ''' The key is matched case-insensitively against the trimmed part numbers stored at load. A
    ''' missing key makes Collection.Item throw, so callers can check IsLensWithPartCode first.
    ''' </summary>
    Public Function LensGetSeqNos(ByRef szPartCode As String) As Integer
        LensGetSeqNos = CInt(mColLensCrossRef.Item(szPartCode))
    End Function

    Public Function LensGetByCode(ByRef szPartCode As String) As LensData
        Dim nLensNum As Short
        ' Looks up the index and copies the lens. A missing code throws in the same way as in
        ' LensGetSeqNos.
        nLensNum = CShort(mColLensCrossRef.Item(szPartCode))
        LensGetByCode = LensGet(nLensNum)
    End Function

    Public Function IsLensWithPartCode(ByRef szPartCode As String) As Boolean
        IsLensWithPartCode = mColLensCrossRef.Contains(szPartCode)
    End Function

    ''' <summary>
    ''' The order matters. Standard lenses take the lowest indices, then MagX, then Mivanex, and the
    ''' Mivanex components are set up only after all three files have been read.
    ''' </summary>
    Public Sub LensDataRead()
        ' Call once per run. The readers append without resetting mnLenses or the collection, so a
        ' second call adds the same part numbers again and Collection.Add throws on the first
        ' repeated key.
        LensDataReadStandard()
        LensDataReadAfocalMagX()
        LensDataReadAfocalMivanex()
        ' note that with Mivanex Lens Comps Loaded at 5.2, system components cannot yet, be loaded
        SystemMivanex.SetupMivanexLensComps()

    End Sub

    ''' <summary>
    ''' Initialises the record, reserves a file number and builds the full path from the
    ''' executable's folder, adding a backslash if needed. It returns False when Dir$ finds no file,
    ''' and the caller then skips that family without error. The file is not opened here.
    ''' </summary>
    Private Function LensDataReadSetup(ByRef tLensData As LensData, _
                                      ByRef nFreeFile As Short, _
                                      ByRef szAppPath As String, _
                                      ByRef szAppPathFull As String, _
                                      ByVal szFileName As String) As Boolean
        tLensData.Initialize()
        nFreeFile = FreeFile()
        szAppPath = My.Application.Info.DirectoryPath
        If Not (Right$(szAppPath, 1) = "\") Then
            szAppPath = szAppPath & "\"
        End If
        szAppPathFull = szAppPath & szFileName
        If Dir$(szAppPathFull) = "" Then
            LensDataReadSetup = False
            Exit Function
        End If

        LensDataReadSetup = True

    End Function
    Private Sub LensDataReadStandard()
        Dim bBackLightOnAv As Integer
        Dim nLintel As Integer
        Dim szLineSpecials As String = ""
        Dim szAppPath As String = ""
        Dim szAppPathFull As String = ""
        Dim nFreeFile As Short
        Dim tLens As LensData

        tLens = New LensData
        Dim szTemp As String = ""
        If Not (LensDataReadSetup(tLens, nFreeFile, szAppPath, szAppPathFull, LENS_DATA_FILE)) Then
            Exit Sub
        End If

        FileOpen(nFreeFile, szAppPathFull, OpenMode.Input)

        ' The first line holds column descriptions and is read only to skip it.
        szLineSpecials = LineInput(nFreeFile)  ' for the column descriptions

        Do While Not EOF(nFreeFile)  ' until end-of-file.

            tLens.Initialize()
            ' Empty fields before the family number are skipped, so blank lines between records do
            ' not shift the field order.
            Do
                Input(nFreeFile, szTemp)
                szTemp = szTemp.Trim
            Loop Until szTemp <> ""
            ' CInt on a field that is not numeric throws, and that stops reading the rest of the
            ' file.
            tLens.n_LensFamily = CInt(szTemp)
            Input(nFreeFile, tLens.szPartNos)
            Input(nFreeFile, tLens.szName)
            ' Both flags come from the name text, case-insensitively, before any tab suffix is cut
            ' off.
            If tLens.szName.ToUpper.Contains("AZIMUTH") Then
                tLens.bLensFlag_Azimuth = True
            Else
                tLens.bLensFlag_Azimuth = False
            End If
            If tLens.szName.ToUpper.Contains("METAL") Then
                tLens.bLensFlag_Metal = True
            Else
                tLens.bLensFlag_Metal = False
            End If
            ' Only the text before the first tab is kept: "NAME<tab>note" becomes "NAME".
            nLintel = InStr(tLens.szName, vbTab)
            If nLintel > 0 Then
                tLens.szName = Left$(tLens.szName, nLintel - 1)
            End If

            ' Every following Input depends on the record's field order. One missing field shifts
            ' all later values into the wrong members.
            Input(nFreeFile, tLens.s_FocalLen)


            Input(nFreeFile, tLens.sFNosInfin)

            Input(nFreeFile, tLens.sMOD)

            Input(nFreeFile, tLens.sLenn)

            Input(nFreeFile, tLens.s_HdMagOptimal)
            Input(nFreeFile, tLens.sImgSizeDesign)

            Input(nFreeFile, tLens.s_Back)
            '  this is to limit the extent of movement to avoid collision of motor with fan mtg flange

            Input(nFreeFile, tLens.s_HHd) ' also for RodagonF this is the HHd while below is Hpr
            Input(nFreeFile, tLens.sAL)
            Input(nFreeFile, tLens.sMagMax)
            Input(nFreeFile, tLens.sMagMin)

            Input(nFreeFile, tLens.szDataSheet)
            ' Both branches of HdFlangeInfin return the optimal value unchanged, so s_HdMagInfin
            ' starts equal to s_HdMagOptimal.
            tLens.s_HdMagInfin = HdFlangeInfin(tLens.n_LensFamily, tLens.s_HdMagOptimal, tLens.s_FocalLen, tLens.sMagMin, tLens.sMagMax)
            Input(nFreeFile, tLens.sz3DModelStep)
            ' File names are normalised before IsValidLens compares their first four characters
            ' with the part number.
            validateName3DFileStep(tLens.sz3DModelStep)
            Input(nFreeFile, tLens.sz3DModelParaSolid)
            ' another self correcting hack for ProE to solidworks conversion 2017
            validateName3DFileParaSolid(tLens.sz3DModelParaSolid)

            ' Integer fields become Booleans: 0 gives False and any other value True. The same
            ' variable is reused for the prism, NIR and redundant fields.
            Input(nFreeFile, bBackLightOnAv)
            tLens.bLensFlag_Prism = bBackLightOnAv
            If tLens.bLensFlag_Prism Then
                ' A prism lens whose name IsLensDFine accepts also gets the alternate flag, which
                ' LensStatus shows as "Area" when the prism requirement is off.
                If ValteLixConsts.IsLensDFine(tLens.szName) Then
                    tLens.bLensFlag_PrismdFineAlt = True
                End If
            End If

            Input(nFreeFile, bBackLightOnAv)
            tLens.bLensFlag_NIR = bBackLightOnAv

            Input(nFreeFile, bBackLightOnAv)
            tLens.bLensFlag_Redundant = bBackLightOnAv

            LensDataReadOneCleanUp(tLens)

        Loop

        FileClose(nFreeFile)
        ' This runs after all standard lenses are stored and before the MagX and Mivanex files are
        ' read.
        LensOM.LensDataSpecialRead(szAppPath)
    End Sub
    ''' <summary>
    ''' "-step" becomes "_step". If underscores remain once that suffix is removed, they become
    ''' hyphens and "_step" is added back. For example, "0703_096-step" becomes "0703_096_step",
    ''' then "0703_096", then "0703-096_step". A name without other underscores, and an empty name,
    ''' keep their form.
    ''' </summary>
    Private Sub validateName3DFileStep(ByRef szFile As String)
        Dim szTemp As String
        If InStr(szFile, "-step") > 0 Then
            szFile = szFile.Replace("-step", "_step")
        End If
        szTemp = szFile.Replace("_step", "")
        '  now if szTemp has underscores, replace them, then
        If InStr(szTemp, "_") > 0 Then
            szTemp = szTemp.Replace("_", "-")
            szTemp = szTemp & "_step"
            szFile = szTemp
        End If
    End Sub
    ''' <summary>
    ''' Follows the same rule with "para": "0703_096-para" becomes "0703-096_para".
    ''' </summary>
    Private Sub validateName3DFileParaSolid(ByRef szFile As String)
        Dim szTemp As String
        If InStr(szFile, "-para") > 0 Then
            szFile = szFile.Replace("-para", "_para")
        End If
        szTemp = szFile.Replace("_para", "")
        '  now if szTemp has underscores, replace them, then
        If InStr(szTemp, "_") > 0 Then
            szTemp = szTemp.Replace("_", "-")
            szTemp = szTemp & "_para"
            szFile = szTemp
        End If
    End Sub
    ''' <summary>
    ''' Both branches return sHdMagOptimal, so the family value and the other arguments do not
    ''' change the result.
    ''' </summary>
    Private Function HdFlangeInfin(ByVal n_LensFamily As ValteLixConsts.CyneTiaLensType, _
                                   ByVal sHdMagOptimal As Single, _
                                   ByVal sEFL As Single, _
                                   ByVal sMagMin As Single, _
                                   ByVal sMagMax As Single) As Single
        Dim sMag As Single = 0
        Dim sHdFlangeMagInfin As Single = 0
        Dim sHdDefault As Single = 0
        Dim sHdMagOptimal_wrong As Single = 0
        Select Case n_LensFamily
            Case ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing
                HdFlangeInfin = sHdMagOptimal
            Case Else

                HdFlangeInfin = sHdMagOptimal
        End Select

    End Function

    Private Sub LensDataReadAfocalMagX()
        Dim nLintel As Integer
        Dim bBackLightOnAv As Integer
        Dim szLineSpecials As String = ""
        Dim szAppPath As String = ""
        Dim szAppPathFull As String = ""
        Dim nFreeFile As Short
        Dim tLens As LensData

        tLens = New LensData
        Dim szTemp As String = ""
        If Not (LensDataReadSetup(tLens, nFreeFile, szAppPath, szAppPathFull, LENS_DATA_FILE_AFOCAL_MAGX)) Then
            Exit Sub
        End If

        FileOpen(nFreeFile, szAppPathFull, OpenMode.Input)

        szLineSpecials = LineInput(nFreeFile)  ' for the column descriptions
        szTemp = ""
        ' The header line can name the shared brochure after "defaultpdfbrochure==".
        ' LensPDFPreview and LensPDFLoad then use it for every lens of this family.
        If SystemMagXConfiguration.PDFNameExtract(szLineSpecials, "defaultpdfbrochure==", szTemp) Then
            SystemMagXConfiguration.PDFBrochureMagX = szTemp
        End If

        Do While Not EOF(nFreeFile)
            tLens.Initialize()

            ' Unlike the standard reader, empty fields are not skipped here, so a blank line
            ' between records shifts the fields.
            Input(nFreeFile, tLens.n_LensFamily)
            Input(nFreeFile, tLens.szPartNos)
            Input(nFreeFile, tLens.szName)
            nLintel = InStr(tLens.szName, vbTab)
            If nLintel > 0 Then
                tLens.szName = Left$(tLens.szName, nLintel - 1)
            End If
            Input(nFreeFile, tLens.tAfocal.sFWD)
            Input(nFreeFile, tLens.tAfocal.sFWDMin)
            Input(nFreeFile, tLens.tAfocal.sFWDMax)
            Input(nFreeFile, tLens.tAfocal.sEFL_obj)  '  MAG X objective AND TUBE values
            Input(nFreeFile, tLens.tAfocal.sNA_objxx) '  MAG X objective AND TUBE values
            Input(nFreeFile, tLens.tAfocal.sDOF_magX)  '  from objective
            ' The stored value is doubled before saving, so sDOF_magX holds twice the file figure.
            tLens.tAfocal.sDOF_magX = 2 * tLens.tAfocal.sDOF_magX ' change to total focus removal, per sensor
            Input(nFreeFile, tLens.tAfocal.sEFL_tube) '  MAG X objective AND TUBE values
            Input(nFreeFile, tLens.tAfocal.sFFD)      '  MAG X objective AND TUBE values
            Input(nFreeFile, tLens.tAfocal.sNA_tube)  '  Tube parameters aka F-No
            Input(nFreeFile, tLens.sLenn)    '  Tube
            Input(nFreeFile, tLens.sImgSizeDesign)  '  Objective
            ' Magnification comes from the two focal lengths, and the minimum and maximum are set
            ' equal because these lenses have one fixed magnification.
            tLens.sMagMin = CalcMagAfocal(tLens)
            tLens.sMagMax = tLens.sMagMin
            ' saved to save calculation time in Collimated Afocal Apps
            Input(nFreeFile, tLens.szDataSheet)
            Input(nFreeFile, tLens.sz3DModelStep)
            Input(nFreeFile, tLens.sz3DModelParaSolid)
            Input(nFreeFile, bBackLightOnAv)

            tLens.bLensFlag_Redundant = CBool(bBackLightOnAv)

            LensDataReadOneCleanUp(tLens)
        Loop

        FileClose(nFreeFile)
    End Sub

    Private Sub LensDataReadAfocalMivanex()
        Dim nLintel As Integer
        Dim i As Integer
        Dim nIndex As Integer
        Dim nLensCtr As Integer = 0
        Dim szLine As String
        Dim szLineSpecials As String = ""
        Dim szDataSheet As String = ""
        Dim szAppPath As String = ""
        Dim szAppPathFull As String = ""
        Dim nFreeFile As Short
        Dim tLens As LensData
        Dim szPartNosKey As String = ""
        Dim sNALowObj As Single = 0
        Dim szSwirInfo As String = ""

        tLens = New LensData
        Dim szTemp As String = ""
        If Not (LensDataReadSetup(tLens, nFreeFile, szAppPath, szAppPathFull, LENS_DATA_FILE_AFOCAL_MIVANEX)) Then
            Exit Sub
        End If

        FileOpen(nFreeFile, szAppPathFull, OpenMode.Input)

        szLineSpecials = LineInput(nFreeFile)  ' for the column descriptions
        szDataSheet = ""    ' for row one only
        ' "defaultpdfguide==" in the header names the guide used for every Mivanex datasheet.
        If SystemMagXConfiguration.PDFNameExtract(szLineSpecials, "defaultpdfguide==", szDataSheet) Then
            SystemMivanexConfiguration.PDFBrochureMivanex = szDataSheet
        End If
        ' Split on the marker gives at least two parts once InStr has found it, so nArray(1)
        ' exists.
        If InStr(szLineSpecials, "datasheet==") > 0 Then
            Dim nArray() As String
            nArray = Split(szLineSpecials, "datasheet==")
            szLine = Trim$(nArray(1))
        End If

        Do While Not EOF(nFreeFile)

            tLens.Initialize()
            nLensCtr = nLensCtr + 1

            Input(nFreeFile, tLens.n_LensFamily)

            Input(nFreeFile, tLens.szPartNos)
            ' The raw part number is kept as the key for the SWIR name check below.
            szPartNosKey = tLens.szPartNos


            Input(nFreeFile, tLens.szName)
            nLintel = InStr(tLens.szName, vbTab)
            If nLintel > 0 Then
                tLens.szName = Left$(tLens.szName, nLintel - 1)
            End If
            Input(nFreeFile, tLens.tAfocal.sFWD)
            Input(nFreeFile, tLens.tAfocal.sFWDMin)
            Input(nFreeFile, tLens.tAfocal.sFWDMax)

            Input(nFreeFile, tLens.tAfocal.sEFL_obj)  '  from common.txt
            Input(nFreeFile, tLens.tAfocal.sNA_objxx) '  from Common.txt
            ' Kept so it can go into the visible-band slot of sNA_obj once the zoom fields are
            ' read.
            sNALowObj = tLens.tAfocal.sNA_objxx

            Input(nFreeFile, tLens.tAfocal.sEFL_tube) '  from common.txt
            Input(nFreeFile, tLens.tAfocal.sFFD)      '  from common.txt
            Input(nFreeFile, tLens.tAfocal.sNA_tube)  '  from option.txt
            Input(nFreeFile, tLens.sLenn)    '  Tube
            Input(nFreeFile, tLens.sImgSizeDesign)  '  Objective
            tLens.sMagMin = CalcMagAfocal(tLens)
            tLens.sMagMax = tLens.sMagMin
            ' saved to save calculation time in Collimated Afocal Apps
            Input(nFreeFile, tLens.szDataSheet)
            Input(nFreeFile, tLens.sz3DModelStep)
            Input(nFreeFile, tLens.sz3DModelParaSolid)

            Input(nFreeFile, nIndex)
            tLens.bLensFlag_Redundant = CBool(nIndex)
            ' MivanexSWIRSysNameChk gets the part number and the three SWIR flag fields of this
            ' record.
            SystemMivanexSWIR.MivanexSWIRSysNameChk(szPartNosKey, tLens.tAfocalMivanex.bSWIRAltLL, _
                                                tLens.tAfocalMivanex.bSWIRAltCT, tLens.tAfocalMivanex.bSWIRAlt)
            Input(nFreeFile, tLens.tAfocalMivanex.sObjSz)
            Input(nFreeFile, tLens.tAfocalMivanex.sDOF(0))
            Input(nFreeFile, tLens.tAfocalMivanex.sRes(0))
            Input(nFreeFile, tLens.tAfocalMivanex.sImgSz_Unused)
            Input(nFreeFile, tLens.tAfocalMivanex.sObjSzCoaxz)
            ' Two passes fill index 0 and then index 1. Each pass reads all ten fields in turn, so
            ' the file holds ten values for the first index followed by ten for the second.
            For i = 1 To 2
                nIndex = i - 1
                Input(nFreeFile, tLens.tAfocalMivanex.sNALo(nIndex))
                Input(nFreeFile, tLens.tAfocalMivanex.sNAHi(nIndex))
                Input(nFreeFile, tLens.tAfocalMivanex.sResLo(nIndex))
                Input(nFreeFile, tLens.tAfocalMivanex.sResHi(nIndex))
                Input(nFreeFile, tLens.tAfocalMivanex.sMagLo(nIndex))
                Input(nFreeFile, tLens.tAfocalMivanex.sMagHi(nIndex))
                Input(nFreeFile, tLens.tAfocalMivanex.sDOFLo(nIndex))
                Input(nFreeFile, tLens.tAfocalMivanex.sDOFHi(nIndex))
                Input(nFreeFile, tLens.tAfocalMivanex.sObjSzZ(nIndex))
                Input(nFreeFile, tLens.tAfocalMivanex.szObjSzCoaxZ(nIndex))

            Next i

            ' When this field does not contain "NO SWIR", five more fields follow: two label
            ' fields read into szLine and discarded, then the second NA, DOF and resolution.
            ' Otherwise those index-1 values stay 0 from Initialize.
            Input(nFreeFile, szSwirInfo)
            tLens.tAfocalMivanex.sNA_obj(0) = sNALowObj
            If (InStr(szSwirInfo, "NO SWIR") = 0) Then

                szLine = ""
                Input(nFreeFile, szLine)
                Input(nFreeFile, tLens.tAfocalMivanex.sNA_obj(1))
                Input(nFreeFile, szLine)
                Input(nFreeFile, tLens.tAfocalMivanex.sDOF(1))
                Input(nFreeFile, tLens.tAfocalMivanex.sRes(1))
            End If
            LensDataReadOneCleanUp(tLens)
        Loop

        FileClose(nFreeFile)

    End Sub


    ''' <summary>
    ''' The order is: front distance from LensOM, family flags, working range, then validation and
    ''' storage. CalcHdRange reads the family and sMOD, which are final by that point.
    ''' </summary>
    Private Sub LensDataReadOneCleanUp(ByRef tLensData As LensData)
        ' comprise extra calcs and then add to the end of the list

        LensOM.CalcOMLensFrontDef(tLensData)

        ' Both flags are cleared first so the reused record never keeps them from the previous
        ' lens. The family case below sets them again for afocal lenses.
        tLensData.bAFFocal = False
        tLensData.tSpecial.bCustomCAA = False

        Select Case tLensData.n_LensFamily
            Case ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing
            Case ValteLixConsts.CyneTiaLensType.enLT_CCDMagX
                tLensData.bAFFocal = True
                tLensData.tSpecial.bCustomCAA = True
            Case ValteLixConsts.CyneTiaLensType.enLT_CCDMivanexCT
                tLensData.bAFFocal = True

                tLensData.tSpecial.bCustomCAA = True

                ' Only enLT_CCDMivanexCT records get this image-size limit, and it comes before
                ' the range calculation and storage.
                SystemMivanex.CalcMivanexCTImageSizeLimit(tLensData)

        End Select
        CalcHdRange(tLensData)

        ' A rejected record is not stored and is not counted. IsValidLens has already shown its
        ' message box.
        If IsValidLens(tLensData.n_LensFamily, tLensData.szName, tLensData.szPartNos, tLensData.sz3DModelStep) Then
            mnLenses = mnLenses + 1
            ReDim Preserve mtLensData(mnLenses)
            ' After the array grows by one and the lens is stored, the trimmed part number is
            ' keyed to the new index. Part numbers must be unique across all three files, since a
            ' repeated key makes Collection.Add throw.
            mtLensData(mnLenses) = tLensData
            ' Note that before V56 this is adding backwards to the collection
            ' (effectively a FIFO pseudo stack)
            mColLensCrossRef.Add(mnLenses, tLensData.szPartNos.Trim())
        Else
        End If

    End Sub
    ''' <summary>
    ''' Magnification is minus the tube focal length over the objective focal length, rounded to two
    ''' places. Tube 200 and objective 60 give -3.333, which rounds to -3.33. An objective value of
    ''' 0 gives an infinite or NaN result instead of an exception.
    ''' </summary>
    Public Function CalcMagAfocal(ByVal tLens As LensData) As Single
        Dim sMagAfocal As Single = -(tLens.tAfocal.sEFL_tube / tLens.tAfocal.sEFL_obj)
        CalcMagAfocal = Math.Round(sMagAfocal, 2)
    End Function
    ''' <summary>
    ''' Linear search against the trimmed stored part numbers. Only the first match gets the cost.
    ''' The argument itself is not trimmed, and no match leaves every lens unchanged.
    ''' </summary>
    Public Sub LensCostSave(ByRef szPartNos As String, ByRef sCost As Single)
        Dim nLensNum As Short
        Dim nlens As Short
        nLensNum = mnLenses

        For nlens = 1 To nLensNum
            If szPartNos = Trim$(mtLensData(nlens).szPartNos) Then
                mtLensData(nlens).sCost = sCost
                Exit For
            End If
        Next nlens
    End Sub
    ''' <summary>
    ''' The datasheet is looked for under the current part number, then under the old one. Spaces
    ''' become underscores, e.g. "0703 096" gives "0703_096.pdf". MagX and Mivanex lenses use their
    ''' shared brochure in the first attempt only. The browser is shown on a hit and hidden when
    ''' neither file exists, and szFile holds the last name tried.
    ''' </summary>
    Public Function LensPDFPreview(ByVal szPartNos As String, _
                                  ByVal szPartNosOld As String, _
                                  ByVal nLensType As Short, _
                                  ByVal browserToUse As System.Windows.Forms.WebBrowser, _
                                  ByRef szFile As String, ByRef szLensFileNav As String) As Boolean

        Dim app As New CSApplication

        Dim szPartsNo As String = ""
        Dim szPath As String = ""
        Dim szFileWithPath As String = ""

        szLensFileNav = ""

        szPartsNo = Replace(Trim$(szPartNos), " ", "_")
        szPath = app.Path & DIR_DATASHEETS ' the appropriate folder
        ' A blank current part number skips straight to the old-number attempt.
        If Trim(szPartsNo) <> "" Then
            szFile = szPartsNo & ".pdf"
            ' The family brochure replaces the part-number file name, but only in this first
            ' attempt.
            If nLensType = ValteLixConsts.CyneTiaLensType.enLT_CCDMagX Then
                szFile = SystemMagXConfiguration.PDFBrochureMagX & ".pdf"

            ElseIf nLensType = ValteLixConsts.CyneTiaLensType.enLT_CCDMivanexCT Then
                szFile = SystemMivanexConfiguration.PDFBrochureMivanex & ".pdf"
            End If
            szFileWithPath = szPath & szFile

            ' Dir$ returns "" when the file is absent, so only an existing file is shown.
            If Not (Dir$(szFileWithPath) = "") Then
                szLensFileNav = szFileWithPath
                browserToUse.Navigate(szFileWithPath)
                browserToUse.Visible = True
                Return True
            End If
        End If

        szPartsNo = Replace(Trim$(szPartNosOld), " ", "_")
        If Trim$(szPartsNo) <> "" Then

            szFile = szPartsNo & ".pdf"
            szFileWithPath = szPath & szFile

            If Not (Dir$(szFileWithPath) = "") Then
                szLensFileNav = szFileWithPath
                browserToUse.Navigate(szFileWithPath)
                browserToUse.Visible = True
                Return True
            End If
        End If

        ' Both attempts failed, so the browser is hidden and szFile keeps the last name tried.
        browserToUse.Visible = False
        Return False
    End Function 'LensPDFPreview
    ''' <summary>
    ''' Counts page objects by searching the whole file as text. For example, "/Type /Page "
    ''' matches, while "/Type /Pages" is skipped by the [^s] class. Each match needs one character
    ''' after "Page".
    ''' </summary>
    Public Function GetNoOfPagesPDF(ByVal FileName As String) As Integer
        Dim txtFileData As String
        Dim Rgx As System.Text.RegularExpressions.Regex
        Dim collection As System.Text.RegularExpressions.MatchCollection
        Dim noOfPages As Integer = 0
        Dim fileStream As New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
        Dim fileReader As New System.IO.StreamReader(CType(fileStream, IO.Stream))
        txtFileData = fileReader.ReadToEnd()

        ' regex to find page count
        Rgx = New System.Text.RegularExpressions.Regex("/Type\s*/Page[^s]")
        collection = Rgx.Matches(txtFileData)
        noOfPages = collection.Count

        Return noOfPages
    End Function
    ''' <summary>
    ''' MagX and Mivanex lenses open their shared brochure instead of a datasheet named after the
    ''' part.
    ''' </summary>
    Public Sub LensPDFLoad(ByRef szPartNos As String, _
                            ByVal nLensType As Short, _
                            ByVal szPDFNotIn As String)
        Dim app As New CSApplication

        Dim szPartsNoU As String
        ' Spaces become underscores so the name matches the datasheet files: "0703 096" becomes
        ' "0703_096".
        szPartsNoU = Replace(Trim$(szPartNos), " ", "_")

        If nLensType = ValteLixConsts.CyneTiaLensType.enLT_CCDMagX Then
            szPartsNoU = SystemMagXConfiguration.PDFBrochureMagX
        ElseIf nLensType = ValteLixConsts.CyneTiaLensType.enLT_CCDMivanexCT Then
            szPartsNoU = SystemMivanexConfiguration.PDFBrochureMivanex
        End If

        ' The original part number is passed for the message text, and the adjusted name is used
        ' for the file pattern.
        PDFLoad(szPartNos, szPartsNoU, szPDFNotIn)
    End Sub
    ''' <summary>
    ''' This overload uses the text exactly as given for the file pattern, with no trimming or
    ''' underscore replacement.
    ''' </summary>
    Public Sub LensPDFLoad(ByRef szPartNos As String, _
                           ByVal szPDFNotIn As String)
        Dim app As New CSApplication

        Dim szPartsNoU As String

        szPartsNoU = szPartNos

        PDFLoad(szPartNos, szPartsNoU, szPDFNotIn)
    End Sub

    Private Sub PDFLoad(szPartNos As String, _
                           szPartNosU As String, _
                           szPDFNotIn As String)
        Dim app As New CSApplication
        Dim lRet As Integer
        Dim szPathFileLoc As String
        Dim szPDFNo As String
        Dim szPath As String = app.Path & DIR_DATASHEETS ' the appropriate folder
        ' The wildcard takes any file whose name starts with the given text, so "0703_096" also
        ' finds "0703_096 datasheet.pdf". Dir$ returns the first match.
        Dim szPathFileName As String = szPath & szPartNosU & "*.pdf"

        szPDFNo = Dir$(szPathFileName)
        If Trim$(szPDFNo) <> "" Then
            szPathFileLoc = szPath & szPDFNo
            ' ShellExecute opens the file with its associated program. A return value of 32 or
            ' less means failure, and a message box reports it.
            lRet = ShellExecute(0, "open", szPath & szPDFNo, "", "", 1)
            If lRet <= 32 Then
                MsgBox("Unable to load " & szPDFNo & " from " & szPath, MsgBoxStyle.Information)
            End If

        Else
            ' No matching file gives an information box built from the caller's text, the part
            ' number and the folder.
            MsgBox(szPDFNotIn.Trim & " " & szPartNos & " is not in folder " & szPath, MsgBoxStyle.Information)

        End If

    End Sub

    ''' <summary>
    ''' Runs only for lenses with a nonzero sMOD and custom variables. It finds the working distance
    ''' at the largest magnification, keeps the smaller of that distance and the stored MOD, rounded
    ''' to 3 significant figures, and sets the range as image distance minus the EFL at 0, plus 2
    ''' percent. For example, if getOMLensEFL returns 50 both times and sMagMax is -0.5, the back
    ''' distance is 150, the image distance is 75, and the range is 25 × 1.02 = 25.5.
    ''' </summary>
    Public Sub CalcHdRange_Specials19(ByRef tLensData As LensData)
        Dim sHdRange_MagMin19 As Single, sEFL_0_19 As Single, sEFL_infin_19 As Single, sHdRange_MagMax19 As Single
        Dim sMOD As Single = 0
        Dim sMOD_Min_19 As Single, sMOD_Max_19 As Single
        Dim sMOD_fromBack_19 As Single, sMO_D_Max_19 As Single, sMO_D_Min_19 As Single

        If tLensData.sMOD = 0 Then
            Exit Sub
        End If

        With tLensData
            If .tSpecial.bHasOMCustomVars Then
                sMOD = .sMOD
                sMOD_Max_19 = .sMagMax
                sEFL_infin_19 = LensOM.getOMLensEFL(tLensData, sMOD_Max_19)  '  using constant image size type EFL calc
                ' Object distance from the back for magnification m is f × (1 - 1/m). With f = 50
                ' and m = -0.5 this gives 150.
                sMOD_fromBack_19 = sEFL_infin_19 * (1 - 1 / sMOD_Max_19)
                sMO_D_Max_19 = Systems.CalcFWD(tLensData, sMOD_fromBack_19, sMOD_Max_19, 0, False)

                If sMOD = 0 Then
                    sMOD_Min_19 = sMO_D_Max_19
                Else
                    sMOD_Min_19 = Math.Min(sMOD, sMO_D_Max_19)
                End If
                sMOD_Min_19 = sMOD_Min_19 / 1
                ' For example, 123.456 becomes 123.
                sMO_D_Min_19 = RoundToSigFig(sMOD_Min_19, 3)
                sEFL_0_19 = LensOM.getOMLensEFL(tLensData, 0)
                sHdRange_MagMin19 = sEFL_0_19
                ' Thin-lens image distance f × d / (d - f). With f = 50 and d = 150 this gives 75.
                sEFL_infin_19 = sEFL_infin_19 * sMOD_fromBack_19 / (sMOD_fromBack_19 - sEFL_infin_19)
                sHdRange_MagMax19 = sEFL_infin_19 - sHdRange_MagMin19

                sHdRange_MagMax19 = sHdRange_MagMax19 * 1.02  ' done here for conformity, otherwise upper bounds of slider bar above targets upper bound

                tLensData.sHdRange_MagMax19 = sHdRange_MagMax19
                ' The stored sMOD is replaced, so later calls, including another LensSetSpecial,
                ' start from the reduced value.
                tLensData.sMOD = sMOD_Min_19
                tLensData.sMOD_MagMax19 = sMOD_Min_19
            End If
        End With

    End Sub

    ''' <summary>
    ''' nPrec is the number of decimals that keeps nSigFig digits. For 0.012345 it is 3 - (1 - 2) =
    ''' 4, giving 0.0123. For 12345 it is -2, and Math.Round rejects negative digits, so the scaled
    ''' branch divides by 100, rounds 123.45 to 123 and gives 12300. An input of 0 makes the digit
    ''' count infinite, and converting it to Integer throws OverflowException.
    ''' </summary>
    Private Function RoundToSigFig(sValToRound As Single, nSigFig As Integer) As Single
        Dim nPrec As Integer
        nPrec = nSigFig - (1 + Int(Math.Log10(Math.Abs(sValToRound))))
        If nPrec < 0 Then
            Dim dScale As Double = 10 ^ (-nPrec)
            Return CSng(Math.Round(sValToRound / dScale) * dScale)
        End If
        RoundToSigFig = Math.Round(sValToRound, nPrec)

    End Function

    ''' <summary>
    ''' Sets the approximate range of H' positions for standard lenses from the thin-lens relation.
    ''' The afocal families, and any lens with sMOD 0, get 0.
    ''' </summary>
    Private Sub CalcHdRange(ByRef tLensData As LensData)
        Dim sHdRange As Single
        Dim sHdFlangeMinClosest As Single, sEFLMagMaxMin As Single, sHdFlangeMaxFurthest As Single

        Select Case tLensData.n_LensFamily
            Case ValteLixConsts.CyneTiaLensType.enLT_CCDMivanex, ValteLixConsts.CyneTiaLensType.enLT_CCDMivanexSWIR, _
                ValteLixConsts.CyneTiaLensType.enLT_CCDMagX
                tLensData.sHdRange_Approx = 0
                Exit Sub
            Case ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing
                If tLensData.sMOD = 0 Then
                    tLensData.sHdRange_Approx = 0
                    Exit Sub
                End If
            Case ValteLixConsts.CyneTiaLensType.enLT_CCDMivanexCT
                tLensData.sHdRange_Approx = 0
                Exit Sub
            Case Else
        End Select

        If tLensData.sMOD = 0 Then
            tLensData.sHdRange_Approx = 0
            tLensData.sHdFrig0809 = 0
            Exit Sub
        End If

        ' The closest object distance is measured to the front principal plane: for example, MOD
        ' 200 plus an H of 25 gives 225.
        sHdFlangeMinClosest = tLensData.sMOD + LensOM.getOMLensHFrontDef(tLensData)
        sHdFlangeMaxFurthest = LensOM.getOMLensEFL(tLensData, 0)
        ' Image distance f × d / (d - f). With f = 50 and d = 225 this is 64.29, and minus f gives
        ' 14.29 as the range. When d equals f the division gives infinity.
        sHdRange = sHdFlangeMaxFurthest * sHdFlangeMinClosest / (sHdFlangeMinClosest - sHdFlangeMaxFurthest)
        sEFLMagMaxMin = sHdRange - sHdFlangeMaxFurthest
        tLensData.sHdFrig0809 = 0
        tLensData.sHdRange_Approx = sEFLMagMaxMin
    End Sub ' CalcHdRange

    ''' <summary>
    ''' Focusing, MagX and Mivanex lenses are accepted without checks. Any other name must contain a
    ''' known family name and stay within that family's length limit, and then its part number is
    ''' checked. A failure shows the name and part number in a message box and returns False, so the
    ''' lens is never stored.
    ''' </summary>
    Private Function IsValidLens(ByRef nLensFamily As Short, ByRef szLensName As String, _
                                ByRef szPartNos As String, ByVal szStepFileName As String) As Boolean
        Dim szTemp As String
        Dim nNameLen As Short
        Dim nLensCompare As Short = 0
        Dim szLensNameU As String
        Dim nTemp As Integer
        Dim szCode As String
        Dim szStepHeaderCode As String

        Select Case nLensFamily
            Case ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing, ValteLixConsts.CyneTiaLensType.enLT_CCDMagX
                Return True
            Case ValteLixConsts.CyneTiaLensType.enLT_CCDMivanexCT
                Return True
        End Select

        szLensNameU = UCase$(Trim(szLensName))  ' for the "stored" name
        nNameLen = Len(szLensNameU)
        nLensCompare = 0
        ' A " FULL METAL" or " AZIMUTH" suffix does not count toward the length limits. A
        ' 30-character name containing " AZIMUTH" is checked as 22.
        If InStr(szLensNameU, " FULL METAL") > 0 Then
            nLensCompare = Len(" FULL METAL")
        ElseIf InStr(szLensNameU, " AZIMUTH") > 0 Then
            nLensCompare = Len(" AZIMUTH")
        Else
        End If
        nNameLen = nNameLen - nLensCompare
        ' Families are tested from the most specific name to the least. The families that Return
        ' True here accept the name without the part-number checks at the end.
        If InStr(szLensNameU, NAME_INSPEC_L_5_6_105) > 0 Then
            If nNameLen > 33 Then
                GoTo Bad
            End If
            Return True

        ElseIf InStr(szLensNameU, NAME_INSPEC_L) > 0 Or InStr(szLensNameU, NAME_INSPEC_M) > 0 Then
            ' Names ending in PRISM are allowed five more characters than the plain limit in this
            ' and the next two families.
            If Right$(szLensNameU, 5) = "PRISM" Then
                If nNameLen > 29 Then
                    GoTo Bad
                End If
            Else
                If nNameLen > 24 Then
                    GoTo Bad
                End If
            End If
            Return True
        ElseIf InStr(szLensNameU, NAME_INSPEC_HR) > 0 Then
            If Right$(szLensNameU, 5) = "PRISM" Then
                If nNameLen > 30 Then
                    GoTo Bad
                End If
            Else
                If nNameLen > 25 Then
                    GoTo Bad
                End If
            End If
            Return True
        ElseIf InStr(szLensNameU, NAME_D_FINE_HR) > 0 Then
            If Right$(szLensNameU, 5) = "PRISM" Then
                If nNameLen > 29 Then
                    GoTo Bad
                End If
            Else
                If nNameLen > 24 Then
                    GoTo Bad
                End If
            End If
            Return True
        ElseIf InStr(szLensNameU, NAME_MEVisC) > 0 Then
            If InStr(szLensNameU, NAME_MEVisTRAFIC) > 0 Then
                If nNameLen > 23 Then
                    GoTo Bad
                End If
            ElseIf InStr(szLensNameU, NAME_MEVisTRAFIC_CF) > 0 Then
                If nNameLen > 24 Then
                    GoTo Bad
                End If
            Else
                If nNameLen > 18 Then
                    GoTo Bad
                End If
            End If

        ElseIf InStr(szLensNameU, NAME_ROGONAR) > 0 Then
            If nNameLen > 13 Then
                GoTo Bad
            End If

        ElseIf InStr(szLensNameU, NAME_MACRO_CCD) > 0 Then
            If nNameLen > 26 Then
                GoTo Bad
            End If
        ElseIf InStr(szLensNameU, NAME_RODOGON) > 0 Then
            ' Character positions are fixed for these names: position 13 must start "D" or "HR",
            ' and a "D" name may be at most 20 characters.
            If InStr(szLensNameU, "APO ") > 0 Then
                If nNameLen > 22 Then
                    GoTo Bad
                End If
                If Mid$(szLensNameU, 13, 1) = "D" And nNameLen > 20 Then
                    GoTo Bad
                End If
                If Not ((Mid$(szLensNameU, 13, 1) = "D") Or (Mid$(szLensNameU, 13, 2) = "HR")) Then
                    GoTo Bad
                End If
            ElseIf InStr(szLensNameU, "WA ") > 0 Then
                If nNameLen > 13 Then
                    GoTo Bad
                End If
                If Not (Mid$(szLensNameU, 11, 1) = " ") Then
                    GoTo Bad
                End If
            ElseIf InStr(szLensNameU, "APO-") > 0 Then
                ' An "APO-" name that is not an NAME_RODOGON_APO_HR name must be at most 17
                ' characters with "D" or "N" at position 13. HR names pass with no further name
                ' checks.
                If (Not (InStr(szLensNameU, NAME_RODOGON_APO_HR) > 0)) Then
                    If nNameLen > 17 Then
                        GoTo Bad
                    End If
                    If Not ((Mid$(szLensNameU, 13, 1) = "D") Or (Mid$(szLensNameU, 13, 1) = "N")) Then
                        GoTo Bad
                    End If
                Else
                    ' now supports 5x score

                End If

            ElseIf InStr(szLensNameU, NAME_RODOGON_F) > 0 Then
                If nNameLen > 13 Then
                    GoTo Bad
                End If
                If Not (Mid$(szLensNameU, 10, 1) = " ") Then
                    GoTo Bad
                End If
            ElseIf InStr(szLensNameU, NAME_RODOGON_M42) > 0 Then
                If nNameLen > 15 Then
                    GoTo Bad
                End If
                If Not (Mid$(szLensNameU, 12, 1) = " ") Then
                    GoTo Bad
                End If
            Else
                ' so just "rodagon" -N, -W or -D
                If nNameLen > 11 Then
                    GoTo Bad
                End If
                ' NAME_RODOGON is seven characters, so a name starting with it must have a space
                ' at position 8.
                If Not (Mid$(szLensNameU, 8, 1) = " ") Then
                    GoTo Bad
                End If
            End If
        Else
            ' A name containing none of the known family names is rejected.
            GoTo Bad
        End If

        szTemp = Trim$(szPartNos)
        szStepHeaderCode = Left$(Trim$(szStepFileName), 4)
        ' A non-blank 3D file name must begin with the same four characters as the trimmed part
        ' number.
        If Not (szStepHeaderCode = "") And Not (szStepHeaderCode = Left$(szTemp, 4)) Then
            GoTo Bad
        End If
        ' part code format: 0704-028-000-00
        nTemp = Len(szPartNos)
        ' The length is taken from the untrimmed argument, so leading or trailing spaces make it
        ' fail.
        If Not (nTemp = 15) Then
            GoTo Bad
        End If

        ' Dashes must sit at positions 5, 9 and 13, as in "0701-389-000-20".
        If Not (Mid$(szTemp, 5, 1) = "-") Then
            GoTo Bad
        End If

        If Not (Mid$(szTemp, 9, 1) = "-") Then
            GoTo Bad
        End If

        If Not (Mid$(szTemp, 13, 1) = "-") Then
            GoTo Bad
        End If
        szCode = Mid$(szTemp, 1, 4)
        ' The first group must start with one of five allowed three-character prefixes.
        If Not (Left$(szCode, 3) = "080") And Not (Left$(szCode, 3) = "070") And
                Not (Left$(szCode, 3) = "002") And Not (Left$(szCode, 3) = "000") And Not (Left$(szCode, 3) = "001") Then
            GoTo Bad
        End If

        szCode = Mid$(szTemp, 6, 3)
        szCode = Mid$(szTemp, 10, 3)
        ' Only the third group is tested here, and it must be "000".
        If Not (szCode = "000") Then
            GoTo Bad
        End If
        szCode = Mid$(szTemp, 14, 2)
        ' The last two characters must be one of the listed suffixes. Any other value is rejected.
        If Not (szCode = "00") And
                Not (szCode = "20") And
                Not (szCode = "21") And
                Not (szCode = "22") And
                Not (szCode = "23") And
                Not (szCode = "23") And
                Not (szCode = "24") And
                Not (szCode = "25") And
                Not (szCode = "26") And
                Not (szCode = "30") And
                Not (szCode = "40") And
                Not (szCode = "41") And
                Not (szCode = "42") And
                Not (szCode = "43") And
                Not (szCode = "44") And
                Not (szCode = "45") And
                Not (szCode = "49") Then
            GoTo Bad
        End If

        Return True
Bad:
        ' Every failed check jumps here: the uppercased name and trimmed part number are shown,
        ' and False keeps the record out of the catalogue.
        MsgBox(szLensNameU & vbTab & Trim$(szPartNos), MsgBoxStyle.Information, "Lenses::IsValidLens")
        Return False
    End Function  'IsValidLens

End Module
