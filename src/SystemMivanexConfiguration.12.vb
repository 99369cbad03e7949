' Defines the enumerations and structures that describe a Mivanex optical configuration (zoom,
' analysis, lighting, layout, stack levels, accessory groups, light sources and control units),
' along with the private types used to lay out and scale part drawings. Several enums supply array
' indices: MivanexConfigBranch sizes its stage-part slots from MIVANEX_LEVEL and its accessory
' lists from MIVANEX_ACCESS_LIST. MX_DrawEle_SetSizeDrgRect finds a part's drawing size in three
' tiers: a stored graphic, then the part's length from the parts list, then a fixed height table
' per part code. MX_DrawGetDrgDim reads cached drawing dimensions through mdictDrgDim, which maps
' a part code to an index in mtDrgDims, and the two key accessors build on it.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Partial Module SystemMivanexConfiguration

#Region "MIVANEX CONFIGURATION DEFINITIONS"

    Public Enum MIVANEX_CONFIG_TYPES
        OCT_LAYOUT
        OCT_ANALYSIS
        OCT_LIGHTING
        OCT_ZOOM
    End Enum
    Public Enum MIVANEX_CONFIG_TYPE_ZOOM
        FIXED
        ZOOM7
        ZOOM12
    End Enum
    Public Enum MIVANEX_CONFIG_TYPE_ANALYSIS
        STANDARD
        FLUORESCENSE
        POLARISATION
    End Enum
    Public Enum MIVANEX_CONFIG_TYPE_LIGHTING
        NONE
        COAX
        RINGLIGHT
        COAX_AND_RINGLIGHT
    End Enum
    Public Enum MIVANEX_CONFIG_TYPE_LAYOUT
        OCT0_SINGLE
        OCT1_DUAL_IN_LVL2CT
        OCT2_DUAL_IN_LVL3ZM
    End Enum

    ''' <summary>
    ''' The primary levels take the values 0 to 5 in stack order from the camera end down. Aliases
    ''' share those values, so calling ToString on an aliased value may return any of the names that
    ''' share it.
    ''' </summary>
    Public Enum MIVANEX_LEVEL
        LVL1_CAMERA_ADAPTER
        LVL2_CAMERA_TUBE
        LVL3_ZOOM_MODULE
        LVL4_LOWER_MODULE
        LVL5_LOWER_LENS
        LVL6_MACRO
        ' Other names the code uses for the same levels.
        MIVANEX_1_GR1_CAMADAPT = LVL1_CAMERA_ADAPTER
        MIVANEX_2_GR2_CAMTUBE = LVL2_CAMERA_TUBE
        MIVANEX_3_GR3_ZOOM_DETENT = LVL3_ZOOM_MODULE
        LVL3_ZOOM_BODY = LVL3_ZOOM_MODULE
        MIVANEX_4_GR4_LOW_FUNC_MOD = LVL4_LOWER_MODULE
        LVL4_LENS_FORMER = LVL4_LOWER_MODULE
        LVL4_LENS_FOCUS = LVL4_LOWER_MODULE
        MIVANEX_5_GR_5_ZOOMLEVEL_OR_MAG_OR_LWDAPO = LVL5_LOWER_LENS
    End Enum

    ''' <summary>
    ''' The six primary members run from 0 to 5, and the aliases reuse those values. The above/below
    ''' pairs split accessories at a level by their side of that level's beamsplitter.
    ''' </summary>
    Public Enum MIVANEX_ACCESS_LIST
        LVL2CT_SPL_ABOVE    'Above the 2CT Beamsplitter
        LVL2CT_SPL_BELOW
        LVL3ZM_SPL_ABOVE
        LVL3ZM_SPL_BELOW
        LVL4LW
        LVL5LL
        ' Other names the code uses for the same lists.
        CtList = LVL2CT_SPL_ABOVE
        CtList_Joint = LVL2CT_SPL_BELOW
        SmcList = LVL3ZM_SPL_ABOVE
        SmcList_Joint = LVL3ZM_SPL_BELOW
        LFMList = LVL4LW
        LlList = LVL5LL
        LVL5_BOTTOMLENS = LVL5LL
    End Enum
    ''' <summary>
    ''' NONE is 0, CLOCKWISE is 1 and ANTICLOCKWISE is 2. The reverse names are aliases, not extra
    ''' values.
    ''' </summary>
    Public Enum MIVANEX_ACCESS_HANDEDNESS
        NONE
        CLOCKWISE
        ANTICLOCKWISE
        ' DrawChangeDir turns one step forward for RightHandedReverse and back for LeftHandedReverse.
        RightHandedReverse = CLOCKWISE
        LeftHandedReverse = ANTICLOCKWISE
    End Enum
    ''' <summary>
    ''' Pairs a part code with its handedness and a flag. The implicit parameterless constructor of
    ''' a Structure leaves szPartCode as Nothing, so use the three-argument constructor for a
    ''' complete entry.
    ''' </summary>
    Public Structure MivanexAccessory
        Public szPartCode As String
        Public nHand As MIVANEX_ACCESS_HANDEDNESS
        Public bOptimalFoLevel As Boolean
        Public Sub New(ByVal iszPartCode As String, ByVal inHand As MIVANEX_ACCESS_HANDEDNESS, ByVal ibOptimalFoLevel As Boolean)
            szPartCode = iszPartCode
            nHand = inHand
            bOptimalFoLevel = ibOptimalFoLevel
        End Sub
    End Structure ' MivanexAccessory

    ''' <summary>
    ''' One optical branch of the configuration. A default-initialised instance has szStagePart and
    ''' listLvlAccess as Nothing; only the Boolean constructor allocates them.
    ''' </summary>
    Public Structure MivanexConfigBranch
        Public nConfigTypeZoom As MIVANEX_CONFIG_TYPE_ZOOM
        Public szStagePart() As String
        Public listLvlAccess() As List(Of MivanexAccessory)
        Public szBeamSplitLvl2CT As String
        Public szBeamSplitLvl3ZM As String
        Public bCameraTubeClamp As Boolean
        Public bControlMotorZoom As Boolean
        Public Sub New(ByVal bDef As Boolean)
            Dim nAccess As MIVANEX_ACCESS_LIST
            ' There are five slots, one for each level from the camera adapter to the lower lens
            ' and indexed by MIVANEX_LEVEL. LVL6_MACRO has no slot.
            ReDim szStagePart(MIVANEX_LEVEL.LVL5_LOWER_LENS)
            ' Only the camera adapter slot starts filled. The other four get empty strings rather
            ' than Nothing, so string comparisons and Trim on them do not throw.
            szStagePart(0) = OPTM_GR1_CAMADAPT_C
            szStagePart(1) = ""
            szStagePart(2) = ""
            szStagePart(3) = ""
            szStagePart(4) = ""
            ' There is one list per MIVANEX_ACCESS_LIST value, indexed by the enum, so adding or
            ' reordering members changes the array size and the slot each accessory group uses.
            ReDim listLvlAccess(MIVANEX_ACCESS_LIST.LVL5LL)
            ' ReDim leaves each element as Nothing, so every list from index 0 to 5 must be
            ' created here before accessories can be added.
            For nAccess = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To MIVANEX_ACCESS_LIST.LVL5LL
                listLvlAccess(nAccess) = New List(Of MivanexAccessory)
            Next
        End Sub
    End Structure ' MivanexConfigBranch

    Public Enum MIVANEX_SYS_LIGHT
        COAXIAL
        RING
    End Enum
    Public Enum MIVANEX_SYS_LIGHT_SOURCE_FORMAT
        NONE
        LED
        HALOGEN_FIBER
        ' The ring format list rows: 0 LED, 1 fiber (lstSysLightRing_Type_SelectedIndexChanged).
        LIGHTING_RING = LED
        LIGHTING_RING_FRONTLIGHT = HALOGEN_FIBER
    End Enum
    Public Enum MIVANEX_SYS_LIGHT_HALO_POWER
        V110
        V220
    End Enum
    Public Enum MIVANEX_SYS_FIBRE_SOURCE
        HALOV110
        HALOV220
        CUSTOM
        LEDzzz
    End Enum
    Public Enum MIVANEX_SYS_CTRL_UNIT
        INC_POWER
        OEM
        CUST_CTRL
        ' The separate unit comes with power supply and cord; the combined one adds no parts.
        MIVANEX_ZOOM_SEPARATE = INC_POWER
        COMBINED_AA = CUST_CTRL
    End Enum
    Public Enum MIVANEX_SYS_CTRL_CORD
        USA
        EU
        UK
        ''' <summary>
        ''' USE is an alias of USA (value 0), not a separate cord.
        ''' </summary>
        USE = USA
    End Enum

    ''' <summary>
    ''' Index of a sensor's FOV column in the printed Mivanex table (rectTableFOVTextPosn): 0 is the
    ''' title column, 1 branch 1, 2 branch 2 and 3 the selected sensor.
    ''' </summary>
    Public Enum LiveFOVField
        ''' <summary>
        ''' The values start at 1 because column 0 is the title column.
        ''' </summary>
        FOV = 1
        FOV2 = 2
    End Enum

#End Region

#Region "DRAWING DEFINITIONS"

    Public Enum DrgShowCompsInSpread
        NO_PICS
        PICS_VERT
        PICS_MIN_HEIGHT
    End Enum

    ''' <summary>
    ''' The values are ordered clockwise from up, so stepping one value forward turns a quarter
    ''' clockwise on screen. Stepping from DD3_LEFT back to DD0_UP needs wraparound.
    ''' </summary>
    Private Enum DrawDirection
        DD0_UP
        DD1_RIGHT
        DD2_DOWN
        DD3_LEFT
    End Enum

    Private Enum DrawMirrorDirn
        DMD0_NONE
        DMD1_LT_TO_RB
        DMD2_LB_TO_RT
    End Enum

    ''' <summary>
    ''' Drawing dimensions and graphic keys for one part. The constructor sets only the two keys;
    ''' bDefined stays False and every size stays 0 until filled in.
    ''' </summary>
    Private Structure DrgDims
        Public bDefined As Boolean
        Public lWidth As Integer
        Public lHeight As Integer
        Public lHalfWidth As Integer
        Public lHalfHeight As Integer
        Public szGraphicKeyGrouped As String
        Public szGraphicKeyIndiv As String
        Public Sub New(ByVal szUfdef As String)
            szGraphicKeyGrouped = szUfdef
            szGraphicKeyIndiv = szUfdef
        End Sub
    End Structure ' DrgDims

    ''' <summary>
    ''' Scale factors and pixel offsets for mapping drawing coordinates. The constructor copies its
    ''' arguments into the correspondingly ordered fields.
    ''' </summary>
    Private Structure DrawScales
        Public sSFXX As Single
        Public sSFYY As Single
        Public nOffsetX As Integer
        Public nOffsetYY As Integer
        Public Sub New(ByVal isSFX As Single, ByVal isSFY As Single, ByVal inOffsetX As Integer, ByVal inOffsetY As Integer)
            sSFXX = isSFX
            sSFYY = isSFY
            nOffsetX = inOffsetX
            nOffsetYY = inOffsetY
        End Sub
    End Structure ' DrawScales

    Private Structure DrawLengths
        Public sDLenTot As Single
        Public bBelowSplitter As Boolean
        Public sDLenToSplitter As Single
        Public sDLenFromSplitter As Single
        ''' <summary>
        ''' All three lengths start at the same value and the item starts as below the splitter.
        ''' </summary>
        Public Sub New(ByVal initval As Single)
            bBelowSplitter = True
            sDLenTot = initval
            sDLenFromSplitter = initval
            sDLenToSplitter = initval
        End Sub
    End Structure ' DrawLengths

    ''' <summary>
    ''' Running bounds and up/down counters for a drawing pass. Its constructor never calls the
    ''' DrawLengths constructor, so tDrawLengths keeps default values: all lengths 0 and
    ''' bBelowSplitter False, unlike DrawLengths(initval).
    ''' </summary>
    Private Structure DrawMinMax
        Public nDrawXMin As Integer
        Public nDrawYMin As Integer
        Public nDrawXMax As Integer
        Public nDrawYMax As Integer
        Public nUpCount As Integer
        Public nUpLen As Integer
        Public nDownCount As Integer
        Public nDownStartY As Integer
        Public nDownLen As Integer
        Public tDrawLengths As DrawLengths
        Public Sub New(ByVal nXMin As Integer, ByVal nXMax As Integer, ByVal nYMax As Integer)
            nDrawXMin = nXMin
            nDrawXMax = nXMax
            ' The minimum Y always starts at 0, while the X range and the maximum Y come from the
            ' caller.
            nDrawYMin = 0
            nDrawYMax = nYMax
            nUpCount = 0
            nUpLen = 0
            nDownCount = 0
            nDownStartY = 0
            nDownLen = 0
        End Sub
    End Structure ' DrawMinMax

    ''' <summary>
    ''' One drawable part. The US fields hold a position and rectangle and the SC fields a second
    ''' one, each with a start point, end point and rectangle.
    ''' </summary>
    Private Structure DrawItem
        Public szPartNos As String
        Public szDesc As String
        Public szLevel As String
        Public bKeyLevelItem As Boolean
        Public bShow As Boolean
        Public lColour As Color
        Public nHand As MIVANEX_ACCESS_HANDEDNESS
        Public tDirnStart As DrawDirection
        Public tDirnEnd As DrawDirection
        Public tDrgDim As DrgDims
        Public tUSCoordStart As Point
        Public tUSCoordEnd As Point
        Public tUSRect As Rectangle
        Public tSCCoordStart As Point
        Public tSCCoordEnd As Point
        Public tSCRect As Rectangle
        Public Sub New(ByVal iszPartCode As String, ByVal iszLevel As String, ByVal idirn As DrawDirection, ByVal ibShow As Boolean)
            szPartNos = iszPartCode
            ' The description is looked up once, when the item is built, from the part code.
            szDesc = Mivanex_PartDesc(szPartNos)
            ' Trim throws if iszLevel is Nothing, so non-key items must pass an empty string.
            szLevel = iszLevel.Trim()
            ' Only a level label that is non-blank after trimming makes a key level item; a label
            ' of "  " gives False.
            If szLevel = "" Then
                bKeyLevelItem = False
            Else
                bKeyLevelItem = True
            End If
            ' Start and end direction begin equal.
            tDirnStart = idirn
            tDirnEnd = idirn
            bShow = ibShow
            tUSRect = New Rectangle
            tSCRect = New Rectangle
            lColour = MIVANEX_GREEN_LITE_PLUS
        End Sub
    End Structure ' DrawItem

#End Region

#Region "DRAWING ELEMENT SIZES"

    ''' <summary>
    ''' Returns True when the size comes from a stored graphic or from a parts-list length, and
    ''' False when the fixed table below was used. The table still sets both ByRef sizes, so a False
    ''' result means the size is approximate, not that nothing was set.
    ''' </summary>
    Private Function MX_DrawEle_SetSizeDrgRect(ByRef lWidthPx As Integer, ByRef lHeightPx As Integer, ByVal szPartNos As String) As Boolean
        Dim oGraphic As Image = Nothing
        Dim sLen, sUnitWidth As Single
        Dim tPart As PartsList.PartListData
        If SystemConfigDrgs.MX_DrawEleGraphicFind(szPartNos, oGraphic) Then
            With oGraphic
                lHeightPx = .Height
                lWidthPx = .Width
            End With
            ' Only the pixel size is needed, so the graphic is disposed as soon as it has been
            ' read.
            oGraphic.Dispose()
            Return True
        Else
            sUnitWidth = MIVANEX_UNIT_WIDTH
            sLen = 0
            ' A part missing from the parts list keeps sLen at 0 and falls through to the fixed
            ' table.
            If PartsList.PartListContains(szPartNos) Then
                tPart = PartsList.PartListGetName(szPartNos)
                sLen = tPart.sMivanexLen
            End If
            ' Length-based sizes always use a width of 175 px.
            lWidthPx = 175
            If sLen <> 0 Then
                If sLen > MIVANEX_UNIT_HEIGHT_MIN Then
                    ' Height scales at 175 px per MIVANEX_UNIT_WIDTH of length. For example, a
                    ' length of twice sUnitWidth gives 350 px. CInt rounds to the nearest integer,
                    ' with halves going to the even integer.
                    lHeightPx = CInt(175 * sLen / sUnitWidth)
                Else
                    ' 7000 is 175 × 40, so a length at or below MIVANEX_UNIT_HEIGHT_MIN is drawn
                    ' as if it were 40 units long.
                    lHeightPx = CInt(7000 / sUnitWidth)
                End If
                Return True
            Else
                ' 100 is the starting height. A Case branch with no statements keeps it; for
                ' example, OPTM_GR2_CAMTUBE_1_0x ends at 100 × 175. Select Case runs only the
                ' first matching branch.
                lHeightPx = 100
                Select Case szPartNos
                    Case OPTM_GR6_LENS_MACRO
                        lHeightPx = 300
                    Case OPTM_GR5_LENS_0_4x, OPTM_GR5_LENS_0_5x, OPTM_GR5_LENS_0_67x, OPTM_GR5_LENS_1_0x, OPTM_GR5_LENS_1_25x, OPTM_GR5_LENS_1_43x, OPTM_GR5_LENS_1_67x, OPTM_GR5_LENS_2_0x
                        lHeightPx = 100
                    Case OPTM_GR5_LENS_3_0x, OPTM_GR5_LENS_4_0x
                        lHeightPx = 140
                    Case OPTM_GR5_LENS_ADAPTER
                        lHeightPx = 140
                    Case OPTM_GR5_LENS_LWD_APO_2x, OPTM_GR5_LENS_LWD_APO_5x, OPTM_GR5_LENS_LWD_APO_10x, OPTM_GR5_LENS_LWD_APO_20x, OPTM_GR5_LENS_LWD_APO_50x
                        lHeightPx = 300
                    Case OPTM_GR5_LENS_LWD_HIRES_5x, OPTM_GR5_LENS_LWD_HIRES_10x, OPTM_GR5_LENS_LWD_HIRES_20x
                        lHeightPx = 300
                    Case OPTM_GR4_LFMOD_BASIC, OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD
                        lHeightPx = 140
                    Case OPTM_GR4_LFMOD_15MMFOCUS_MANUAL, OPTM_GR4_LFMOD_15MMFOCUS_STEPPER, OPTM_GR4_LFMOD_COAXILLUM, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER
                        lHeightPx = 250
                    Case "35-07-20-000"
                        lHeightPx = 140
                    Case OPTM_GR3_ZOOMMOD_7_1_MANUAL, OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT, OPTM_GR3_ZOOMMOD_7_1_STEPPER
                        lHeightPx = 250
                    Case OPTM_GR3_ZOOMMOD_12_1_MANUAL, OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT, OPTM_GR3_ZOOMMOD_12_1_STEPPER, OPTM_GR3_ZOOMMOD_12_1_FETURA
                        lHeightPx = 400
                    Case OPTM_GR2_CAMTUBE_0_4x, OPTM_GR2_CAMTUBE_0_5x, OPTM_GR2_CAMTUBE_0_6x, OPTM_GR2_CAMTUBE_0_8x, OPTM_GR2_CAMTUBE_1_0x
                    Case OPTM_GR2_CAMTUBEMINI_0_8x, OPTM_GR2_CAMTUBEMINI_1_0x, OPTM_GR2_CAMTUBEMINI_1_5x, OPTM_GR2_CAMTUBEMINI_2_0x, OPTM_GR2_CAMTUBEMINI_2_5x, OPTM_GR2_CAMTUBEMINI_3_0x
                    Case OPTM_GR2_CAMTUBE_CLAMP
                        lHeightPx = 75
                    Case OPTM_GR1_CAMADAPT_EOS, OPTM_GR1_CAMADAPT_F, OPTM_GR1_CAMADAPT_4_3_MICRO, OPTM_GR1_CAMADAPT_SONY, OPTM_GR1_CAMADAPT_PENTAX_K
                        lHeightPx = 100
                    Case OPTM_GR1_CAMADAPT_C, OPTM_GR1_CAMADAPT_4_3
                        lHeightPx = 150
                    Case OPTM_ACCESSORY_50_50_CUBE, OPTM_ACCESSORY_MIRROR_CUBE, OPTM_ACCESSORY_MIRROR_CUBE_CUST_VALVITO, OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER, OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER, MIVANEX_LIGHT_COAX_LED_90deg
                        lHeightPx = 175
                    Case OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER, OPTM_ACCESSORY_INLINE_MOUNT, OPTM_ACCESSORY_25MM_FILTER_HOLDER, "35-07-20-000", OPTM_ACCESSORY_ADJUSTABLE_IRIS
                        lHeightPx = 140
                    Case MIVANEX_LIGHT_COAX_LED
                        ' The light-source entries widen to 300 px; every other entry keeps the
                        ' 175 px width set above.
                        lWidthPx = 300
                        lHeightPx = 140
                    Case MIVANEX_LIGHT_COAX_HALO_FIBER, MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER
                        lWidthPx = 300
                        lHeightPx = 140
                    Case MIVANEX_LIGHT_COAX_HALO_POLARISER, MIVANEX_LIGHT_COAX_HALO_LAMPHOUSE, MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER
                    Case MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V, MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V
                        lWidthPx = 300
                        lHeightPx = 140
                    Case MIVANEX_LIGHT_OBLIQ_RING_LED
                        lWidthPx = 300
                        lHeightPx = 140
                    Case MIVANEX_LIGHT_OBLIQ_RING_LED_ADAPTER, MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_ADAPTER, MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_OBJ
                    Case Else
                        ' Any part code not listed falls back to 75 × 175.
                        lHeightPx = 75
                End Select
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' An unknown part never throws. It gets a blank DrgDims with bDefined False, zero sizes and
    ''' both keys set to MIVANEX_DRG_KEY_EMPTY.
    ''' </summary>
    Private Function MX_DrawGetDrgDim(ByVal szPartNos As String) As DrgDims
        If mdictDrgDim.ContainsKey(szPartNos) Then
            ' mdictDrgDim gives the index into mtDrgDims. Because DrgDims is a Structure, the
            ' caller receives a copy, and changing it does not alter the cached entry.
            Dim nIndex As Integer = mdictDrgDim(szPartNos)
            Return mtDrgDims(nIndex)
        Else
            Dim tDrgDim As New DrgDims(MIVANEX_DRG_KEY_EMPTY)
            Return tDrgDim
        End If
    End Function

    ''' <summary>
    ''' Returns the grouped graphic key. An unknown part returns MIVANEX_DRG_KEY_EMPTY instead of
    ''' throwing.
    ''' </summary>
    Public Function MX_DrgKeyEleGrouped(ByVal szPartNos As String) As String
        Return MX_DrawGetDrgDim(szPartNos).szGraphicKeyGrouped
    End Function

    ''' <summary>
    ''' Returns the individual graphic key, with the same MIVANEX_DRG_KEY_EMPTY fallback for unknown
    ''' parts.
    ''' </summary>
    Public Function MX_DrgKeyEleGIndiv(ByVal szPartNos As String) As String
        Return MX_DrawGetDrgDim(szPartNos).szGraphicKeyIndiv
    End Function

#End Region

End Module
