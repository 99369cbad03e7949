' Holds the MagX configuration state as module-level values shared by every caller: part-code
' constants grouped by component, the default and current choice for each group, and the selection
' flags. The tube lens choice is kept twice, as a part code and as a Gr5CATubeLensID, and the
' property setter updates both together. The lookup functions convert between those two forms.
' PDFNameExtract pulls a brochure name out of a text line, and PDFBrochureMagX supplies that name
' or falls back to the built-in default. DrawingKeyCA picks a drawing resource key and falls back
' to a generic key when the specific one is absent.
Option Strict Off
Option Explicit On

Partial Module SystemMagXConfiguration
    Public Const MAGX_PDF_MATRIX As String = "mag.x_125_optical_config"

    Public Const MAGX_PDF_BROCHURE As String = "Ralvefen MagX system 125 brochure_2016"
    Public Const MAGX_PDF_BROCHURE_KEY As String = "defaultpdfbrochure=="
    Private mbDuringLoad As Boolean = False
    Private mcolDrgDim As New Collection

    Private mtDrgDims() As DrgDims

    ''' <summary>
    ''' An empty stored name means "use the default", so the getter returns MAGX_PDF_BROCHURE until
    ''' a non-empty value is set. Setting "" later restores the default.
    ''' </summary>
    Public Property PDFBrochureMagX() As String
        Get
            If mszDefaultPDFGuide <> "" Then
                PDFBrochureMagX = mszDefaultPDFGuide
            Else
                PDFBrochureMagX = MAGX_PDF_BROCHURE
            End If
        End Get
        Set(ByVal Value As String)
            mszDefaultPDFGuide = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True and writes a cleaned name only when the key occurs in szLine and usable text
    ''' follows it. For example, "defaultpdfbrochure== guide.pdf," gives the trimmed text
    ''' "guide.pdf,", then "guide.pdf" once commas are removed, then "guide" once the extension is
    ''' stripped.
    ''' </summary>
    Public Function PDFNameExtract(ByVal szLine As String, ByVal szKey As String, ByRef szPDFName As String) As Boolean
        Dim nPos As Integer
        Dim szPDFNameTot As String = ""
        Dim szPDFNameExt As String
        Dim szPDFNameUp As String
        Dim szSplit() As String
        Dim szExt As String

        If InStr(szLine, szKey) > 0 Then
            'split line into key and Name
            szSplit = Split(szLine, szKey)
            szPDFNameTot = Trim(szSplit(1))
            If szPDFNameTot = "" Then Return False
        Else : Return False
        End If

        szPDFNameExt = ""
        ' Every comma is removed, including any inside the name, so "a,b.pdf" becomes "a,b"
        ' without its comma, that is "ab".
        szPDFNameExt = szPDFNameTot.Replace(",", "")
        szPDFNameExt = szPDFNameExt.Trim()

        'remove extension if present
        szPDFNameUp = szPDFNameExt.ToUpper()
        ' The search runs on an upper-cased copy, so ".pdf", ".PDF" and ".Pdf" all match. The
        ' substring is then taken from the original text to keep its own casing.
        nPos = szPDFNameUp.IndexOf(".PDF")
        ' The test is > 0, not >= 0, so a name that starts with ".pdf" at position 0 keeps it.
        ' Only a name with at least one character before the extension is stripped.
        If nPos > 0 Then
            szExt = szPDFNameExt.Substring(nPos, 4)
            ' Replace removes every occurrence of the matched text, so "a.pdf b.pdf" becomes "a
            ' b".
            szPDFNameExt = szPDFNameExt.Replace(szExt, "").Trim()
        End If

        ' This catches input that only becomes empty after cleaning, such as ",," after the key.
        If szPDFNameExt = "" Then Return False

        ' The ByRef argument is written only on this path, so on a False return the caller's
        ' variable keeps its earlier value.
        szPDFName = szPDFNameExt

        Return True


    End Function


    Private Const MAGX_DEFAULT_PIC As String = "DefaultPic"
    Private Const MAGX_LENS_OBJ_8X As String = "4401-552-830-00"
    Private Const MAGX_LENS_OBJ_5X As String = "G192-012-000"
    Private Const MAGX_LENS_OBJ_2X As String = "G192-011-000"

    Private Const MAGX_LENS_TUBE_1X As String = "G192-031-000"
    Private Const MAGX_LENS_TUBE_1_7X As String = "G192-034-000"
    Private Const MAGX_LENS_TUBE_2_25X As String = "G192-032-000"
    ''' <summary>
    ''' The part code and the ID start on the same tube lens, and the setter keeps them paired from
    ''' then on.
    ''' </summary>
    Private mszPartNosTubeLensCurr As String = MAGX_LENS_TUBE_1X
    Private mnPartNosTubeLensCurr As Gr5CATubeLensID = Gr5CATubeLensID.enGr5TL_1p0x

    Public Property MX_PartNosTubeLensCurr() As String
        Get

            MX_PartNosTubeLensCurr = mszPartNosTubeLensCurr
        End Get
        Set(ByVal Value As String)
            Dim szPartCodeMin As String
            ' The incoming code is first passed through PartCodeLensTubeForSystem, and the result
            ' is what gets stored and mapped to an ID.
            szPartCodeMin = PartCodeLensTubeForSystem(Value)
            mszPartNosTubeLensCurr = szPartCodeMin
            ' If the normalized code matches none of the three tube lens constants, the mapping
            ' returns the enum's zero value rather than raising an error.
            mnPartNosTubeLensCurr = Gr5TubeLensIDFromPartCode(szPartCodeMin)
        End Set
    End Property

    Private Function TubeLensCurrID() As Gr5CATubeLensID
        TubeLensCurrID = mnPartNosTubeLensCurr
    End Function
    ''' <summary>
    ''' There is no assignment under Case Else, so an unknown code leaves the function at its
    ''' default, the enum's zero value.
    ''' </summary>
    Private Function Gr5TubeLensIDFromPartCode(ByVal szPartCodeTubeLens As String) As Gr5CATubeLensID
        Select Case szPartCodeTubeLens
            Case MAGX_LENS_TUBE_1X : Gr5TubeLensIDFromPartCode = Gr5CATubeLensID.enGr5TL_1p0x
            Case MAGX_LENS_TUBE_1_7X : Gr5TubeLensIDFromPartCode = Gr5CATubeLensID.enGr5TL_1p7x
            Case MAGX_LENS_TUBE_2_25X : Gr5TubeLensIDFromPartCode = Gr5CATubeLensID.enGr5TL_2p25x
            Case Else
        End Select
    End Function
    ''' <summary>
    ''' An ID outside the three listed cases returns Nothing, because the function value is never
    ''' assigned.
    ''' </summary>
    Private Function Gr5TubeLensPartCodeFromID(ByVal nTubeLensID As Gr5CATubeLensID) As String
        Select Case nTubeLensID
            Case Gr5CATubeLensID.enGr5TL_1p0x : Gr5TubeLensPartCodeFromID = MAGX_LENS_TUBE_1X
            Case Gr5CATubeLensID.enGr5TL_1p7x : Gr5TubeLensPartCodeFromID = MAGX_LENS_TUBE_1_7X
            Case Gr5CATubeLensID.enGr5TL_2p25x : Gr5TubeLensPartCodeFromID = MAGX_LENS_TUBE_2_25X
        End Select
    End Function


    Private Const MAGX_BASE_UNIT_NO_TURRET_DISCONT As String = "G192-001-000"
    Private Const MAGX_BASE_UNIT_TURRET_MAN_DISCONT As String = "G192-006-000"
    Private Const MAGX_BASE_UNIT_TURRET_AUTO_DISCONT As String = "G192-003-000"
    Private Const MAGX_BASE_UNIT_DIRECT As String = "G192-009-000"
    Private Const MAGX_BASE_UNIT_STANDARD As String = "G192-080-000"
    Private Const MAGX_BASE_UNIT_STANDARD_PLUS_EXT As String = "G192-081-000"
    Private Const MAGX_BASE_UNIT_STANDARD_FILTER As String = "G192-082-000"
    Private Const MAGX_BASE_UNIT_STANDARD_AUTOFOCUS As String = "G192-083-000"
    Private Const MAGX_BASE_UNIT_STANDARD_AUTOFOCUS_FILTER_ROT As String = "G192-089-000"
    ''' <summary>
    ''' This alias fixes the starting base unit in mszGr1BaseUnit, so changing it changes the
    ''' initial selection.
    ''' </summary>
    Private Const MAGX_DEFAULT_BASE_UNIT As String = MAGX_BASE_UNIT_STANDARD
    Private Const MAGX_BASE_UNIT_OBJ_ADPT As String = "G192-080-906"

    Private Const MAGX_LIGHT_SOURCE_DISCONT As String = "G405-607-000"
    Private Const MAGX_LIGHT_SOURCE_NONE As String = "oooo"


    Private Const MAGX_LIGHT_SOURCE_XCITE As String = "010-00340R805-00039"


    Private Const MAGX_LIGHT_FIBER_GUIDE As String = "G405-524-000"
    Private Const MAGX_LIGHT_CHOOSE_FIBER_ADAPTER As String = "Fiber Adapter..."

    Private Const MAGX_LIGHT_FIBER_ADAPTER_9MM As String = "G192-043-000"
    Private Const MAGX_LIGHT_FIBER_ADAPTER_7MM As String = "G192-045-000"
    ''' <summary>
    ''' This default seeds mszGr2FiberAdapter further down.
    ''' </summary>
    Private Const MAGX_DEFAULT_LIGHT_FIBER_ADAPTER As String = MAGX_LIGHT_FIBER_ADAPTER_7MM

    Private Const MAGX_LIGHT_ILLUM_TUBE_ADAPTER As String = "G192-080-905"
    Private Const MAGX_LIGHT_CHOOSE_ILLUMEN_TUBE As String = "Illumination Tube..."
    Private Const MAGX_LIGHT_ILLUM_TUBE_ADAPTER_VARIO As String = "G192-035-000"

    ''' <summary>
    ''' This default seeds mszGr2IllumenTube further down.
    ''' </summary>
    Private Const MAGX_DEFAULT_LIGHT_ILLUM_TUBE As String = MAGX_LIGHT_ILLUM_TUBE_ADAPTER_VARIO

    Private Const MAGX_FILTER_POLARIZ_SHORT_DISCONT As String = "G192-062-000"
    Private Const MAGX_FILTER_POLARIZ_LONG_DISCONT As String = "G192-063-000"
    Private Const MAGX_FILTER_DUMMY_SHORT_DISCONT As String = "G192-065-000"
    Private Const MAGX_FILTER_DUMMY_LONG_DISCONT As String = "G192-066-000"
    Private Const MAGX_FILTER_EMPTY_DISCONT As String = ".."

    Private Const MAGX_FILTER_POLARIZ As String = "G192-080-919"
    Private Const MAGX_FILTER_DUMMY As String = "G192-080-082"

    Private mdictionParts As New Dictionary(Of String, String)
    Private Const MAGX_FILTER_PAIR_SPLIT As String = " / "
    Private Const MAGX_DEFAULT_FILTER_PAIR As zMAGX_FILTERS_DISCONT = zMAGX_FILTERS_DISCONT.FP0_Pp

    Private Const MAGX_MOVER_PIEZO As String = "4401-535-822-01"
    Private Const MAGX_MOVER_PIEZO_CTRLz As String = "2421-003-313-00"
    Private Const MAGX_MOVER_PIEZO_AUTOFOCUS As String = "2421-004-274-00"
    Private Const MAGX_MOVER_STEPPER As String = "2421-004-809-00"
    Private Const MAGX_MOVER_STEPPER_CTRL_ONLY As String = "2421-004-362-00"
    Private Const MAGX_MOVER_STEPPER_AUTOFOCUS As String = "2421-004-364-00"
    Private Const MAGX_BASE_UNIT_ROT_ATF_KIT As String = "2421-004-889-00"

    Private Const MAGX_MOUNT_X95_CARRIER As String = "G192-080-912"

    Private Const MAGX_MOUNT_X95_DA As String = "4401-535-138-00"
    Private Const MAGX_MOUNT_X95_TUBELENS_2_25x As String = "G192-080-911"
    Private Const MAGX_MOUNT_X95_TUBELENS_1_73x As String = "G612-436-901"
    Private Const MAGX_MOUNT_X95_TUBELENS_1_00x As String = ""

    Private Const MAGX_OBJACC_DARKFIELD As String = "G192-044-901"
    Private Const MAGX_OBJACC_DIC_NO_PIEZO As String = "4401-574-823-00"
    Private Const MAGX_OBJACC_DIC_FOR_PIEZO As String = "4401-574-824-00"
    Public Const MAGX_DIC_TO_BE_HIDDEN As Boolean = True

    Private Const MAGX_CA_1p0x_M42_od11 As String = "G192-073-000"
    Private Const MAGX_CA_1p0x_M42_od12 As String = "G192-091-000"

    Private Const MAGX_CA_1p0x_M58_od12 As String = "G192-094-000"
    Private Const MAGX_CA_1p0x_M90_od12 As String = "G192-087-000"

    Private Const MAGX_CA_1p0x_CMTyy As String = "4401-535-844-00"
    Private Const MAGX_CA_1p0x_FMT As String = "2408-009-175-00"
    Private Const MAGX_CA_1p0x_M72_od_0d22 As String = "G192-103-000"

    Private Const MAGX_CA_1p7x_M42x1p0_od12 As String = "G192-098-000"
    Private Const MAGX_CA_1p7x_M72_od_06 As String = "G192-078-000"
    Private Const MAGX_CA_1p7x_M72_od_10 As String = "G192-097-000"
    Private Const MAGX_CA_1p7x_M72_od_12 As String = "G192-086-000"
    Private Const MAGX_CA_1p7x_M72_od_19p5 As String = "G192-100-000"
    Private Const MAGX_CA_1p7x_M72_od_19p6 As String = "G192-079-000"
    Private Const MAGX_CA_1p7x_M72_od_22 As String = "G192-096-000"
    Private Const MAGX_CA_1p7x_M90_12 As String = "G192-093-000"
    Private Const MAGX_CA_1p7x_FMT As String = "4401-535-825-00"

    Private Const MAGX_CA_2p3x_M42_od12 As String = "4401-535-182-00"
    Private Const MAGX_CA_2p3x_M58_od11 As String = "4401-535-843-00"
    Private Const MAGX_CA_2p3x_M58_od12 As String = "G192-101-000"
    Private Const MAGX_CA_2p3x_M58_od20 As String = "4401-535-845-00"
    Private Const MAGX_CA_2p3x_M72_od07 As String = "G192-071-000"
    Private Const MAGX_CA_2p3x_M72_od09 As String = "G192-092-000"
    Private Const MAGX_CA_2p3x_M72_od10 As String = "G192-088-000"
    Private Const MAGX_CA_2p3x_M72_od12 As String = "G192-077-000"
    Private Const MAGX_CA_2p3x_M72_od19 As String = "G192-099-000"
    Private Const MAGX_CA_2p3x_M72_od22 As String = "G192-095-000"
    Private Const MAGX_CA_2p3x_M90_od12 As String = "G192-102-000"
    Private Const MAGX_CA_2p3x_M95_od09 As String = "G192-074-000"
    Private Const MAGX_CA_2p3x_M95_od12 As String = "G192-090-000"
    Private Const MAGX_CA_2p3x_FMT As String = "4401-535-824-00"

    Private Const MAGX_CA_CUSTOM As String = "CA_Custom"

    Private mszDefaultPDFGuide As String = ""

    Private mcolGr1BaseUnits As New Collection
    Private mcolGr2FiberAdapters As New Collection
    Private mcolGr2IllumenTubes As New Collection
    Private mcolGr2LightSourceOptions As New Collection
    Private mcolGr6MountAdapters As New Collection

    Private mszGr1BaseUnit As String = MAGX_DEFAULT_BASE_UNIT
    ''' <summary>
    ''' Holds four flags (indices 0 to 3), all on at start.
    ''' </summary>
    Private mbGr2LightChainItems() As Boolean = {True, True, True, True}
    Private mnGr2LightSourceOption As OrderGr2LightSourceOptions = OrderGr2LightSourceOptions.ORDER_LSOP_0_NONE
    Private mszGr2FiberAdapter As String = MAGX_DEFAULT_LIGHT_FIBER_ADAPTER
    Private mszGr2IllumenTube As String = MAGX_DEFAULT_LIGHT_ILLUM_TUBE
    Private mnGr3FilterPairDiscont As zMAGX_FILTERS_DISCONT = MAGX_DEFAULT_FILTER_PAIR
    Private mnGr3FilterPair As MAGX_FILTERS_POL = MAGX_FILTERS_POL.FPP0_DD
    Private mnGr4MoverAct As OrderGr4MoverAct
    Private mnGr4MoverAuto As OrderGr4MoverAct
    Private mbGr6MountX95 As Boolean
    Private mnGr6MountAdapter As OrderGr6MountAdapter
    ''' <summary>
    ''' Holds five flags (indices 0 to 4), all off at start.
    ''' </summary>
    Private mbGr7MiscItems() As Boolean = {False, False, False, False, False}

    Public Const NO_MAGX_ITEM As Integer = -1

    ''' <summary>
    ''' The two values are opposites, 1 and -1, so adding one and then the other returns the
    ''' original index. VB Collection objects are 1-based.
    ''' </summary>
    Private CNV_INDEX_LIST_TO_VBCOL As Integer = 1
    Private CNV_INDEX_VBCOL_TO_LIST As Integer = CNV_INDEX_LIST_TO_VBCOL * -1
    Private Const COST_QUANTITY_TWO As Integer = 2
    Private Const COST_QUANTITY_ONE As Integer = 1
    ''' <summary>
    ''' Equals the first-dimension upper bound of the two Gr5 arrays below.
    ''' </summary>
    Private Const MAX_TUBE_LENS As Integer = 2

    ''' <summary>
    ''' VB array bounds are inclusive upper limits, so (2, 9) allocates 3 by 10, which is 30 slots.
    ''' Each slot starts as Nothing until a Collection is assigned.
    ''' </summary>
    Private mcolGr5CATypesAllPartCodesNew(2, 9) As Collection
    Private mbGr5CATypesAllPartCodeDef As Boolean = False
    ''' <summary>
    ''' Has the same 3 by 10 shape as the collection array above, and each string starts as Nothing.
    ''' </summary>
    Private mszGr5CATypePartCodeCurr(2, 9) As String

    Private mcolGr5CATypesTempSubsett As New Collection

    Private Const TEXT_ABOVE_DRG As Boolean = True
    Private Const PIC_GAP_VERT_TEXT_2L As Integer = 40
    Private Const PIC_GAP_VERT_TEXT_1L As Integer = 20
    Private Const PIC_GAP_FILTER_UPLIFT As Integer = 20
    Private Const PIC_GAP_HORIZ As Integer = 5

    Private mbDraw_Col1UpperIncBase As Boolean = True
#Region "Mag X parts lists"

    Private Sub zPartsList()

    End Sub

    Private Sub zPricesList()

    End Sub

#End Region


    Private Sub CA2020Cases(ByVal szPartCode As String)
        Select Case szPartCode
            Case MAGX_CA_1p0x_M42_od11, MAGX_CA_1p0x_M42_od12
            Case MAGX_CA_1p0x_M58_od12
            Case MAGX_CA_1p0x_M90_od12
            Case MAGX_CA_1p0x_CMTyy
            Case MAGX_CA_1p0x_FMT
            Case MAGX_CA_1p0x_M72_od_0d22

            Case MAGX_CA_1p7x_M42x1p0_od12
            Case MAGX_CA_1p7x_M72_od_06, MAGX_CA_1p7x_M72_od_10
            Case MAGX_CA_1p7x_M72_od_12
            Case MAGX_CA_1p7x_M72_od_19p5

            Case MAGX_CA_1p7x_M72_od_19p6
            Case MAGX_CA_1p7x_M72_od_22
            Case MAGX_CA_1p7x_M90_12
            Case MAGX_CA_1p7x_FMT

            Case MAGX_CA_2p3x_M42_od12, MAGX_CA_2p3x_M58_od11
            Case MAGX_CA_2p3x_M58_od12
            Case MAGX_CA_2p3x_M58_od20

            Case MAGX_CA_2p3x_M72_od07
            Case MAGX_CA_2p3x_M72_od09
            Case MAGX_CA_2p3x_M72_od10
            Case MAGX_CA_2p3x_M72_od12
            Case MAGX_CA_2p3x_M72_od19
            Case MAGX_CA_2p3x_M72_od22
            Case MAGX_CA_2p3x_M90_od12
            Case MAGX_CA_2p3x_M95_od09
            Case MAGX_CA_2p3x_M95_od12

            Case MAGX_CA_2p3x_FMT
        End Select
    End Sub
    ''' <summary>
    ''' Builds the key as prefix plus part code, for example prefix "p_" with code "X" gives "p_X".
    ''' That key is returned only when MX_DrawChkResourcePresent reports it. Otherwise
    ''' "magX_CA_generic" is returned, so the caller always gets a key to draw with.
    ''' </summary>
    Private Function DrawingKeyCA(szPrefix As String, szPartCodeMod As String) As String
        Dim szKey As String

        szKey = szPrefix & szPartCodeMod
        If SystemConfigDrgs.MX_DrawChkResourcePresent(szKey) Then Return szKey

        Return "magX_CA_generic"

    End Function


End Module
