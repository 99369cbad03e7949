Imports System.Collections.Generic
Imports System.Drawing
Imports ReportGenerator

Partial Module SystemMivanexConfiguration

    '----------------------------------------------------------------------------------------------------
    ' ITEMS TO ADDRESS LEVELS
    ' for Views maybe better off keeping original system and layering MivanexItems on top(think later)
    ' Initialisation of system functions
    ' (InitialiseForSys is called only once in INITSYS,CHGSYS2 and maybe system configure?)
    ' the intent being each system is set up and so not having to worry about it anywhere else...
    ' NOTES
    ' System configuration drives system defaults so will need to put in Systems_Initialise... et al
    '   - However, AddSysItem() and DelSysItem() and JustifySysItems are used in Systems_Initialise_*
    '       and could used when user changes meaning the system level controls the others (needs to be).
    '       However, Systems_Initialise works on the whole system, and is only called at the stage along with
    '       Refresh()(ok for JustifySysItems but then calls JustifySysItems again), and GOFMain() ("Change Lens").
    '       Whereas Sysytem Mivanex Control changes things one item at a time and so does not reach
    '       Systems_Initialise().
    '       Perhaps can use a "SkipJustify" bool then call it manually at each system level control
    '       which might work but may admittedly be confusing without thought given to each use case.
    '       Actually would require "AllowJustify" bool
    '----------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------

    ' vital for addressing in mivanex manager screen
    Public Const MIVANEX_PDF_GUIDE_SPECIFIER As String = "Mivanex_FUSION_Micro-Imaging_Lens_System_-_Specifiers_Guide"
    ' shorthand marker for entering in ini file, default guide and if copy of field choice to set via ini
    Public Const MIVANEX_PDF_GUIDE_KEY As String = "defaultpdfguide=="
    ' unique part no to monitor in tlfm brochure, (used for initialisation of reports or default choice in accessory field
    Public Const MIVANEX_PDF_BROCHURE_TLFM As String = "35-03-50-000 OUTLINE"

    ' NOTE these should never change, NEVER be used as loops
    Public Const MIVANEX_MAX_BRANCHES As Integer = 1
    ' Branches Index (*1 BRANCHED BOOLS)
    Public Const MIVANEX_BRANCH_1 As Short = 0
    Public Const MIVANEX_BRANCH_2 As Short = 1
    ''' <summary>
    ''' MIVANEX_MAX_BRANCHES is the highest branch index, while this value is the number of branches.
    ''' An array declared with upper bound MIVANEX_MAX_BRANCHES has MIVANEX_ZOOM_NOS elements, at
    ''' MIVANEX_BRANCH_1 = 0 and MIVANEX_BRANCH_2 = 1.
    ''' </summary>
    Public Const MIVANEX_ZOOM_NOS As Integer = 2 ' make sure this remains same as Max branches !!

    ' using an out of bounds index given they would be watching it
    Public Const NO_MIVANEX_ITEM As Integer = -1
    Private CNV_INDEX_LIST_TO_VBCOL As Integer = 1
    Private CNV_INDEX_VBCOL_TO_LIST As Integer = CNV_INDEX_LIST_TO_VBCOL * -1

    Private mtSysConfig As MivanexConfig

    ' config type columns
    Private mbConfigTypeColsSetup As Boolean
    ' config type col addresses
    Private mcolConfigTypeLayout As New Collection
    Private mcolConfigTypeZoom As New Collection
    Private mcolConfigTypeAnalysis As New Collection
    Private mcolConfigTypeLight As New Collection

    ' accessory lists 
    Private mbAccessoryListsSetup As Boolean ' (msut be called once when program opened by user)
    ' level part number col addresses
    Private mcolPartsLvl1CA As New Collection
    Private mcolPartsLvl2CT As New Collection
    ''' <summary>
    ''' Level 3 is the only level with a separate part-number collection for each branch. Levels 1,
    ''' 2, 4 and 5 each have a single collection.
    ''' </summary>
    Private mcolPartsLvl3ZMBr1 As New Collection
    Private mcolPartsLvl3ZMBr2 As New Collection
    Private mcolPartsLvl4LF As New Collection
    Private mcolPartsLvl5LL As New Collection
    ' accessories list 
    '- all must retain same col size
    ' - but may be different len per index 
    ' - each index is different accessory
    Private mListAccessLvl(MIVANEX_LEVEL.LVL5_LOWER_LENS) As System.Collections.Generic.List(Of MivanexAccessory)

    '''''''''''''''''''''''''''''''''''''''''''
    ' ALL BRANCHED ONLY !!! 
    '''''''''''''''''''''''''''''''''''''''''''
    ' set in initialise for system.
    '   selected current item
    'Lvl 1 (common) ' is accessory but treated as level
    ' Lvl 2 (BRANCHED!)
    ' Lvl 3 (BRANCHED!)
    ' Lvl 4 (common BUT NEVER BRANCHED)
    ' Lvl 5 (BRANCHED!)
    Private mszSelSysLL As String
    ' save row in Selected Part Nos Col for direct refrencing, and quick unselecting (each branch)
    Private mnSelSysLLRow As Integer
    Private mnSelSysLLType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER
    Private mszSelSysCTBr1 As String
    Private mnSelSysCTBr1Row As Integer
    Private mnSelSysCTBr1Type As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
    Private mszSelSysCTBr2 As String
    Private mnSelSysCTBr2Row As Integer
    Private mnSelSysCTBr2Type As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
    ' Lvl 6 (BRANCHED!) object: ' same type as Lvl 5

    Public Const OPTM_PRINT_EMPTY As String = "  "
    ' ----------------------------------------------------------------------------------------------------
    ' ITEMS LVL 1: CamAdapter
    ' LINEARITY LEVEL 5 MACRO ZOOM (formerly BX2 TO MEGA ZOOM)
    Private Const OPTM_GR1_CAMADAPT_EOS As String = "25-60-23-000"
    Private Const OPTM_GR1_CAMADAPT_F As String = "25-60-24-000"
    Private Const OPTM_GR1_CAMADAPT_4_3 As String = "25-60-26-000"
    Private Const OPTM_GR1_CAMADAPT_4_3_MICRO As String = "25-60-27-000"
    Private Const OPTM_GR1_CAMADAPT_SONY As String = "25-60-28-000"
    Private Const OPTM_GR1_CAMADAPT_PENTAX_K As String = "25-60-29-000"
    Private Const OPTM_GR1_CAMADAPT_C As String = "35-08-70-000"
    ' ----------------------------------------------------------------------------------------------------
    ' ITEMS LVL 2: CamTube
    Public Const OPTM_GR2_CAMTUBE_0_4x As String = "35-08-00-000"
    Public Const OPTM_GR2_CAMTUBE_0_5x As String = "35-08-01-000"
    Public Const OPTM_GR2_CAMTUBE_0_6x As String = "35-08-02-000"
    Public Const OPTM_GR2_CAMTUBE_0_8x As String = "35-08-04-000"
    Public Const OPTM_GR2_CAMTUBE_1_0x As String = "35-08-06-000"
    Public Const OPTM_GR2_CAMTUBEMINI_0_8x As String = "35-08-11-000"
    Public Const OPTM_GR2_CAMTUBEMINI_1_0x As String = "35-08-12-000"
    Public Const OPTM_GR2_CAMTUBEMINI_1_5x As String = "35-08-13-000"
    Public Const OPTM_GR2_CAMTUBEMINI_2_0x As String = "35-08-14-000"
    Public Const OPTM_GR2_CAMTUBEMINI_2_5x As String = "35-08-15-000"
    Public Const OPTM_GR2_CAMTUBEMINI_3_0x As String = "35-08-16-000"
    Public Const OPTM_GR2_CAMTUBE_CLAMP As String = "35-07-10-000"
    ' ----------------------------------------------------------------------------------------------------
    ' ITEMS LVL 3: ZoomMod
    '
    Public Const OPTM_GR3_ZOOMMOD_7_1_MANUAL As String = "35-31-10-000"
    Public Const OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT As String = "35-31-40-000"
    Public Const OPTM_GR3_ZOOMMOD_7_1_STEPPER As String = "35-31-60-000"
    ''' <summary>
    ''' This has the same part number as OPTM_ACCESSORY_APERTURE_SET. Anything keyed by part number
    ''' alone cannot tell the zoom-level entry from the accessory.
    ''' </summary>
    Private Const OPTM_GR3_ZOOMMOD_APERTURE_SET As String = "35-07-20-000"
    Public Const OPTM_GR3_ZOOMMOD_12_1_MANUAL As String = "35-41-10-000"
    Public Const OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT As String = "35-41-40-000"
    Public Const OPTM_GR3_ZOOMMOD_12_1_STEPPER As String = "35-41-60-000"
    ' -------------------------- !(Formerly known as 'Laser Zoom')
    Public Const old00_OPTM_GR3_ZOOMMOD_12_1_FETURA As String = "4401-572-000-20"
    Public Const old01_OPTM_GR3_ZOOMMOD_12_1_FETURA As String = "4401-592-000-21"
    Public Const OPTM_GR3_ZOOMMOD_12_1_FETURA As String = "4401-592-000-22"
    ' -------------------------------------------------- ' LFMod

    ' ITEMS LVL 4: = new Lower features and modules
    Private Const OPTM_GR4_LFMOD_15MMFOCUS_MANUAL As String = "35-03-10-000"
    Private Const OPTM_GR4_LFMOD_15MMFOCUS_STEPPER As String = "35-03-30-000"
    Private Const OPTM_GR4_LFMOD_BASIC As String = "35-01-00-000"
    Public Const OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER As String = "35-07-03-000"
    Public Const OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER As String = "35-07-04-000"
    ' ----- coax mode
    Public Const OPTM_GR4_LFMOD_COAXILLUM As String = "35-04-00-000"
    Public Const OPTM_GR4_LFMOD_COAXILLUM_ANALYZER As String = "35-04-03-000"
    Public Const OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL As String = "35-04-10-000"
    Public Const OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL As String = "35-04-13-000"
    Public Const OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER As String = "35-04-30-000"
    Public Const OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER As String = "35-04-33-000"
    ' ----- focus mod for use with tunable lens 
    Public Const OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD As String = "35-03-50-000"
    ' ITEMS LVL 5: 'Lens'
    ' --------------------------------------------------
    ' -------------
    Public Const OPTM_GR5_LENS_0_4x As String = "35-00-11-000"
    Public Const OPTM_GR5_LENS_0_5x As String = "35-00-10-000"
    Public Const OPTM_GR5_LENS_0_67x As String = "35-00-09-000"
    Public Const OPTM_GR5_LENS_1_0x As String = "35-00-08-000"
    Public Const OPTM_GR5_LENS_1_25x As String = "35-00-06-000"
    Public Const OPTM_GR5_LENS_1_43x As String = "35-00-05-000"
    Public Const OPTM_GR5_LENS_1_67x As String = "35-00-04-000"
    Public Const OPTM_GR5_LENS_2_0x As String = "35-00-03-000"
    Public Const OPTM_GR5_LENS_3_0x As String = "35-00-01-000"
    Public Const OPTM_GR5_LENS_4_0x As String = "35-00-02-000"
    Public Const OPTM_GR5_LENS_ADAPTER As String = "30-17-03-000"
    Public Const OPTM_GR5_LENS_LWD_APO_2x As String = "28-21-02-001"
    Public Const OPTM_GR5_LENS_LWD_APO_5x As String = "28-21-05-001"
    Public Const OPTM_GR5_LENS_LWD_APO_10x As String = "28-21-10-000"
    Public Const OPTM_GR5_LENS_LWD_APO_20x As String = "28-21-11-001"
    Public Const OPTM_GR5_LENS_LWD_APO_50x As String = "28-21-50-001"
    Public Const OPTM_GR5_LENS_LWD_HIRES_5x As String = "28-20-44-000"
    Public Const OPTM_GR5_LENS_LWD_HIRES_10x As String = "28-20-45-000"
    Public Const OPTM_GR5_LENS_LWD_HIRES_20x As String = "28-20-46-000"

    ' ----------------------------------------------------------------------------------------------------
    ' Accessories 
    ' ------------- START BRANCH NOT BRANCHED SECTION ------------- 

    Public Const OPTM_ACCESSORY_50_50_CUBE As String = "35-07-01-000"
    Public Const OPTM_ACCESSORY_MIRROR_CUBE As String = "35-07-00-000"
    ' --------------------------------------------------
    ' ITEMS : Accessories
    Private Const OPTM_ACCESSORY_INLINE_MOUNT As String = "35-07-11-000"
    Private Const OPTM_ACCESSORY_25MM_FILTER_HOLDER As String = "35-07-21-000"
    Private Const OPTM_ACCESSORY_APERTURE_SET As String = "35-07-20-000"
    Private Const OPTM_ACCESSORY_ADJUSTABLE_IRIS As String = "35-07-25-000"
    Public Const OPTM_ACCESSORY_MIRROR_CUBE_CUST_MICROOG As String = "80-04-87-000"
    Public Const OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER As String = "35-07-02-000"
    ' end accessories

    ' ------------- END NOT BRANCHED SECTION ------------- 

    Private Const OPTM_GR6_LENS_MACRO As String = "42-35-41-000"

    Private Const OPTM_NO_PART As String = ""

    ' ---------------------------------------------------
    ' System Level: LIGHTING (RE Analysis REFLECTION)
    ' LVL SYSTEM.ILLUM: Illuminators & Fibres separated from zoom control
    '----Coax---- Gr 1
    Private Const MIVANEX_LIGHT_COAX_LED As String = "35-07-50-000"
    Private Const MIVANEX_LIGHT_COAX_LED_90deg As String = "29-69-13-000"
    Private Const MIVANEX_LIGHT_COAX_HALO_POLARISER As String = "29-69-02-000"
    Private Const MIVANEX_LIGHT_COAX_HALO_LAMPHOUSE As String = "30-16-02-000"
    Private Const MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER As String = "30-16-01-000"
    Private Const MIVANEX_LIGHT_COAX_HALO_FIBER As String = "30-16-60-000"
    Private Const MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER_8MM As String = "30-16-08-000"
    Private Const MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER_7MM As String = "30-16-07-000"
    '----Ring---- Gr 1
    Private Const MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V As String = "29-60-83-000"
    Private Const MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V As String = "29-60-84-000"
    Private Const MIVANEX_LIGHT_FIBRE_CUSTOM_SOURCE As String = "XX-YY-ZZ-000"
    Private Const MIVANEX_LIGHT_OBLIQ_RING_LED As String = "35-07-41-000"
    Private Const MIVANEX_LIGHT_OBLIQ_RING_LED_ADAPTER As String = "35-07-40-000"
    Private Const MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_ADAPTER As String = "29-69-21-000"
    Private Const MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER As String = "29-60-81-000"
    Private Const MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_OBJ As String = "30-16-50-000"
    ' ---------------------------------------------------
    ' SYSTEM LEVEL: CONTROL
    ' LVL SYSTEM.CTRL : Zoom Control
    Private Const MIVANEX_CONTROL_POWER As String = "35-05-20-000"
    Private Const MIVANEX_CONTROL_OEM_BOARD As String = "35-05-00-000"
    ' not used and we do not publish: Note this is OEM item only
    Public Const MIVANEX_CONTROL_FOCUS_ADAPTER_BOARD As String = "35-05-99-000"
    Private Const MIVANEX_CONTROL_CORD_USA As String = "30-17-37-000"
    Private Const MIVANEX_CONTROL_CORD_EU As String = "30-17-36-000"
    Private Const MIVANEX_CONTROL_CORD_UK As String = "30-17-33-000"
    ' LVL SYSTEM.PC 
    ' not used as final products would be tailored to each application/client

    ' ---------------------------------------------------
    ' SYSTEM LEVEL: OTHER
    Private Const MIVANEX_STAND_X95 As String = "35-07-12-000"
    '

    '----------------------------------- General Software --

    '----------------------------------------------------------------------------------------------------
    ' Parts Nos stored in Dictionary to Provide Description to UI
    Private mdictionParts As New System.Collections.Generic.Dictionary(Of String, String)
    ' default if not found
    Private Const EMPTY_INI As String = ""

    ' --------------------- TEXT DRAWING -------------------------
    ' for parts nos items, and general description text
    Public MIVANEX_FONT_DRG As String
    Public MIVANEX_FONT_GRID As String

    ' colour scheme ruled out Yellow editing as not apparently visible, checks needed
    Public MIVANEX_GREEN As Color = Color.YellowGreen
    ' do not understand this but global .net colour names for webdesign were found to be different to
    ' System.Drawing.Color colourlist here!!!! below is HTML ;ime green
    ' Light Green Backgrounds (also available in dark version)
    Public MIVANEX_GREEN_LITE As Color = Color.PaleGreen

    ' Even Lighter Green Backgrounds (also available in dark version)
    ' good for details text written an brief, background of sub branches on lighter blue
    Public MIVANEX_GREEN_LITE_PLUS As Color = Color.Honeydew

    Public MIVANEX_BLUE As Color = Color.SteelBlue

    ' Light Blue Backgrounds (also available in dark version)
    Public MIVANEX_BLUE_LITE As Color = Color.LightBlue
    ' good for details text written an brief, background of sub branches on lighter blue
    Public MIVANEX_BLUE_LITE_PLUS As Color = Color.AliceBlue
    ' bright pink
    Public MIVANEX_PINK As Color = Color.HotPink
    ' lighter pink
    Public MIVANEX_PINK_LITE As Color = Color.Pink
    ' borders only '
    Public MIVANEX_PINK_TRANS As Color = Color.FromArgb(64, Color.HotPink)
    ' cannot use as drawn on background in Config Types unless background is this colour too
    ' unless use image of dimmer pink maybe very close to this colour, may require work

    ' Assigned Standard Items Colours
    Private COLOUR_BR1 As Color = MIVANEX_GREEN_LITE
    Private COLOUR_BR2 As Color = MIVANEX_BLUE_LITE
    Private COLOUR_SPLIT As Color = MIVANEX_PINK_LITE

    '----------------------------------------------------------------------------------------------------
    ' Dimensions for Drawing
    '  #Fixed for the moment but if required made dynamic
    ' i.e. if (! nminDrawPicAreaH > MIVANEX_UNIT_HEIGHT_MIN) then draw in blank rectangles to line up
    ' if nminDrawPicAreaH < Min() then shrink
    Private Const MIVANEX_UNIT_WIDTH As Single = 55.5
    Private Const MIVANEX_UNIT_HEIGHT_MIN As Single = 40

    ' Drawing Keys (Pictures)
    ' Mivanex unit pic 175 dpi but orig 300dpi so scale factor to orig_175c.brightgreenx300dpi
    ' Bright green areas are 175dpi version versions should show  as being unchanged after drawing
    ' if not(code hidden bug)
    Private Const MIVANEX_DRG_KEY_GR1 As String = "t01_CamAdapter175"
    Private Const MIVANEX_DRG_KEY_GR2 As String = "t02_CamTube175"
    Private Const MIVANEX_DRG_KEY_GR3 As String = "t03_Zoom175"
    Private Const MIVANEX_DRG_KEY_GR4 As String = "t04_LowerMod175"
    Private Const MIVANEX_DRG_KEY_GR5 As String = "t05_LowerLens175"
    Private Const MIVANEX_DRG_KEY_CUBE_50_50 As String = "t10_BeamSplit175"
    Private Const MIVANEX_DRG_KEY_CUBE_MIRROR As String = "t10b_MirrorCube175"
    Private Const MIVANEX_DRG_KEY_MOUNT As String = "t11_Mount"
    Private Const MIVANEX_DRG_KEY_AP_SET As String = "t12_ApertureSet175"
    Private Const MIVANEX_DRG_KEY_IRIS As String = "t13_Iris175"
    Private Const MIVANEX_DRG_KEY_CUBE_MIRROR_CUST_MICROOG As String = "t10c_MirrorCubeCust175"
    Private Const MIVANEX_DRG_KEY_CUBE_MIRROR_CUST_ADAPTER As String = "t10z_MirrorCubeAdapt175"
    ' Public when needed for spare / add items
    Public Const MIVANEX_DRG_KEY_EMPTY As String = "t99_NoPic175"

    ' array of ALL dimensions to be used for drawing
    ' (only a ..t99_NoPic175 ')

    '----------------------------------------------------------------------------------------------------

    ' Draw all comps in all spread areas of Diagram Only
    '  not DrgMivanex
    Private mnDrgShowCompsInSpread As DrgShowCompsInSpread
    ' Flag in Diagram if we are Showing the Items, Currently
    Private mbInDiagCompDrgShow As Boolean
    ' stores the area of all comp Drawn in Diagram,  (if mbInDiagCompDrgShow = true)
    Private mRectInDiagCompDrgShow As Rectangle
    ' Flag in Diagram if we are Showing the Items, Currently
    Private mbInDiagInfoBoxShow As Boolean
    ' stores the area of the Info Box (offset needed by BringToFront() if clicked)
    Private mRectInDiagInfoBoxShow As Rectangle

    ' dimension dictionary
    Private mdictDrgDim As New System.Collections.Generic.Dictionary(Of String, Integer)

    ' dimensions col
    Private mtDrgDims() As DrgDims
    ' updated as drawing happens
    Private mtListDrawItemsBr1 As System.Collections.Generic.List(Of DrawItem)
    Private mtListDrawItemsBr2 As System.Collections.Generic.List(Of DrawItem)
    Private mtDrawMinMaxBr1 As DrawMinMax
    Private mtDrawMinMaxBr2 As DrawMinMax

    ' the offset of the draw canvas used for correct display
    Private mnDrawCnvOffsetY As Integer
    Private mnDrawCnvOffsetX As Integer

    ' system diagrams
    Private Const DRAW_ITEM_X_OFFSET As Integer = 25
    Private Const DRAW_ITEM_Y_OFFSET As Integer = 10

    Private Const PIC_GAP_VERT_TEXT As Integer = 0
    Private Const PIC_GAP_VERT_TEXT_SMALL As Integer = 0
    ' SPARE as system is always reading from here
    Private mszInitSysPartNos As String

    ' INI KEYS etc
    Private Const INI_BRANCH_ONE As String = "_BRONE_"
    Private Const INI_BRANCH_TWO As String = "_BRTWO_"

    ' for printing
    Private mszDefaultPDFGuide As String

    '----------------------------------------------------------------------------------------------------
    ' MIVANEX ACCESSORIES

    Private Const NO_HAND As MIVANEX_ACCESS_HANDEDNESS = MIVANEX_ACCESS_HANDEDNESS.NONE
    Private Const CLOCKWISE As MIVANEX_ACCESS_HANDEDNESS = MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE
    Private Const OPTIMAL As Boolean = True
    Private Const SUB_OPTIMAL As Boolean = False

    '----------------------------------------------------------------------------------------------------
    ' Diagram Drawing

    Private Const TEXT_RECT_GAP As Integer = 0
    ' if pictures: gap vert in pix(can use 0 or +ive or scale by drawing entry scale factor
    Private mnDrawRectVectGap As Integer
    ' Factor to get from pt to pix
    Private msSF_ExtrA As Single

    ' Setup Switch fusions etc
    '----------------------------------------------------------------------------------------------------
    ' Adjust the tube lenses selected for solder unit swapping
    '                           LF Modules
    Public Sub MivanexConfigSWIRSwapMode(ByVal lSystem As Long)

        ' Passing True forces the full set-up even when the system's part numbers have not
        ' changed. The same flag is passed on to LvlsAllPartNosSetupCols.
        InitialiseForSys(lSystem, True)

    End Sub

    ' Initialise all config types to default setups
    ' should call every time a teaching system is loaded up (i.e. each time new file type is loading)
    ' (SystemType has probably been updated, perhaps more always should be?)
    ' Must be called for currently selected system) (INITSYS, CHGSYS2, & when System Configure is opened & closed)
    ' This sets all default combos up when redefine a default part or system 
    ' Also sets and draws everything on all screens e.g. all shutter code etc Option on menu screens a for Configure
    'basically needs setting up again so will always be reverting to defaults
    Public Sub InitialiseForSys(ByVal lSystem As Long, Optional ByVal bOverRideDueSWIR As Boolean = False)

        Dim nSysFamLensPreBV As Short
        Dim szItem As String

        ' config types ' 
        ' may as well but may cause issues.(try here anyway as better to load system then change mod and back again and then . )
        ' figure out the coax

        nSysFamLensPreBV = Systems.GetSysDataLensFamily(lSystem)

        ' Maintains separate Ini file
        If (nSysFamLensPreBV = 5) Then

            ' Only lens family 5 reaches this point. For other families every part list, drawing
            ' dimension and selection stays as it was. The part-number string is compared with the
            ' one stored at the end of the last full set-up. If it is unchanged and there is no
            ' override, only the level 4 accessory list is refreshed.
            szItem = Systems.GetSysDataLensPartNos(lSystem)
            ' KISS if string the same then skip everything (just resetting cmb spread columns really)
            ' if different or (bOverRideDueSWIR)(swir swap) must update
            If (Not szItem = mszInitSysPartNos) Or (bOverRideDueSWIR) Then

                ' Ensure that at top of all new systems this code line is called first

                ' Setup constants for various zoom module setup types
                ' (not effective for each current system type teach N.B. concerning drawings etc)
                ' required for chg system as when we change coaxaill condistions in set lens mod, the default settings must be
                ' filtered forwards as not smart enough to review the system
                LvlsAllPartNosSetupCols(bOverRideDueSWIR)

                ' Set the ini parts
                ' - Sets key partnos
                ' - Sets default setups
                ' - takes some params from the system (could happen in the other zoom module function.)
                LvlsAllPartNosSetDef(lSystem)

                Mivanex_SetupDrgDims()

                ' Initial current system selections
                ' Current system parts selected Save
                FindCurrSysItemsLL()
                ' repeat for others no need to really but just in case 
                FindCurrSysItemsCTBr1()
                ' These searches come after LvlsAllPartNosSetDef. The rows and types they save
                ' therefore belong to the newly set default parts, not to the previous system.
                FindCurrSysItemsCTBr2()

                ConfigTypesSetupCols()
                ' The config type columns and accessory lists are built last. mszInitSysPartNos is
                ' stored only after every step has run. If a step throws, the next call still sees
                ' a different string and repeats the full set-up.
                AccessoriesSetupLists()

                ' Save current part Nos(for quick comparisons)
                mszInitSysPartNos = szItem

            Else

                ' same sys/part nos
                ' - just refresh the accessories list
                AccessoriesRefreshListLvl4LF()

            End If

        End If

    End Sub

    '----------------------------------------------------------------------------------------------------
    ' Mivanex File Reading
    '----------------------------------------------------------------------------------------------------
    ' refreshes whole mivanex system of the give level using the current part nos selected
    ' 
    ' should be only used by zoom nav when restoring zoom steps
    '
    ' is the input/read file data version so cannot check part numbers here or confidently reassume having
    ' read mechanical file entries, or fiber etc
    ' Expects no non mivanex stuff in the spare file entries
    Public Sub FileReadDataMivanex(ByRef nFreeFile As Short, _
                                                ByVal nCAType As ValteLixConsts.CyneTiaCameraAdapt, _
                                                ByRef szItem As String)
        ' Format Specifications (if changes are made these could change(not that i think they should!)
        ' 1. ALL items that are eliminated as possible version have the return between them and next instruction
        ' 2. ONLY the largest version  MUST STOP AT RETURN(RIGHT-JUSTIFIED) before reading anymore if any
        ' 3. This MUST be the case , the decode function reverses read and expects data
        ' #UP-VERSION:
        ' handles different file versions

        Dim nMivanexType As Integer = NO_MIVANEX_ITEM
        Dim nLvl As MIVANEX_LEVEL
        Dim nAccList As MIVANEX_ACCESS_LIST

        Dim nBranch As Integer
        Dim szData As String = ""
        Dim szDataAcc As String
        Dim szPartTypesCol As String = ""
        Dim tList As List(Of MivanexAccessory)
        Dim szDataSysLightCoax As String = ""
        Dim szDataSysLightCoax532 As String = ""
        Dim szDataSysLightRing As String = ""
        Dim szDataSysCtrlFocusZoom As String = ""
        Dim szDataSysMisc As String = ""

        ' LEVELS
        ' 
        ' 2 Config Types /Building Block types
        'SYSTEM.CONFIGTYPEANALYSIS=(int) Fibre,EPI,DIATELECENTRIC,TL,INFINITY,RODSCOPE
        'SYSTEM.CONFIGTYPEZOOM=(int) AptItemType
        Select Case szItem

            ' Each of these five keys reads one integer and casts it straight to its enum. CType
            ' does not check the value against the enum's members.
            Case "mivanexConfigSysLayout"

                Input(nFreeFile, nMivanexType)
                ConfigTypeLayout = CType(nMivanexType, MIVANEX_CONFIG_TYPE_LAYOUT)

            Case "mivanexConfigSysAnalysis"

                Input(nFreeFile, nMivanexType)
                ConfigTypeAnalysis = CType(nMivanexType, MIVANEX_CONFIG_TYPE_ANALYSIS)

            Case "mivanexConfigSysLight"

                Input(nFreeFile, nMivanexType)
                ConfigTypeLighting = CType(nMivanexType, MIVANEX_CONFIG_TYPE_LIGHTING)

            Case "mivanexConfigSysZoomBr1"

                Input(nFreeFile, nMivanexType)
                ' The two zoom keys differ only in the branch index they write. Both store into
                ' the same ConfigTypeZoom property.
                ConfigTypeZoom(MIVANEX_BRANCH_1) = CType(nMivanexType, MIVANEX_CONFIG_TYPE_ZOOM)

            Case "mivanexConfigSysZoomBr2"

                Input(nFreeFile, nMivanexType)
                ConfigTypeZoom(MIVANEX_BRANCH_2) = CType(nMivanexType, MIVANEX_CONFIG_TYPE_ZOOM)

        End Select

        ' nMivanexType leaves NO_MIVANEX_ITEM only when one of the five config-type keys above matched
        ' and read its integer. In that case the entry is fully consumed and nothing more may be
        ' read for it. Every other key falls through to the part, flag, accessory and system
        ' checks below.
        If Not nMivanexType = NO_MIVANEX_ITEM Then Exit Sub

        '----------------------------------------------------------------------------
        ' GROUP LEVEL/KEY
        '----------------------------------------------------------------------------
        szData = ""
        ' Part keys carry their branch and level. Only when the key decodes is one field read,
        ' which keeps the file position in step with the keys.
        If INIKeyDecodeKeyPart(szItem, nBranch, nLvl) Then

            Input(nFreeFile, szData)
            ' Up- Version Control on Read and reassign the proper item (must follow system file entry
            szData = FileRead_UpVersionChk(szData)

            ' Just save the part nos unless Zoom Lvl 3 or Lvl 4 (when we need to update the setup types)
            Select Case nLvl
                ' The level 3 and level 4 setup types are rebuilt here even if IsTrueMivanexPart
                ' rejects the part number just after. Level 3 is rebuilt for the decoded branch
                ' only. Level 4 takes no branch.
                Case MIVANEX_LEVEL.LVL3_ZOOM_MODULE
                    Lvl3ZMSetupTypesCol(nBranch, True)
                Case MIVANEX_LEVEL.LVL4_LOWER_MODULE
                    ' This receives the part number as it stands after up-versioning, before it is
                    ' checked by IsTrueMivanexPart. It runs before Lvl4LFSetupTypesCol.
                    ControlMotorLvl4FocusSetByPart(szData)
                    Lvl4LFSetupTypesCol(True)
            End Select

            ' An unrecognised part number is dropped. Whatever was already selected for that
            ' branch and level stays in place.
            If (IsTrueMivanexPart(szData)) Then
                LvlPartNosSet(nBranch, nLvl, szData)
            Else
                ' cannot just reseting default itmes (except what we want to be reset,
                ' even though with up-to nowe..g have not yet added
                ' all accessories...(will still use updated ifrmation, to add to cannot find.find
                ' in accessory list)
            End If

        Else
            ' Read others
            Dim szCTC As String = ""

            Select Case szItem
                ' CType from String to Boolean accepts "True" or "False" in any letter case, and
                ' numeric text where zero gives False. Any other text raises InvalidCastException.
                Case "mivanexConfigCTClampBr1"

                    Input(nFreeFile, szCTC)
                    CameraTubeClamp(MIVANEX_BRANCH_1) = CType(szCTC, Boolean)

                Case "mivanexConfigCTClampBr2"

                    Input(nFreeFile, szCTC)
                    CameraTubeClamp(MIVANEX_BRANCH_2) = CType(szCTC, Boolean)

                Case "mivanexConfigMirrorCubeBr2LR"

                    Input(nFreeFile, szCTC)
                    MirrorCubeBr2LRCorrection = CType(szCTC, Boolean)

                Case "mivanexConfigMirrorCubeLvl5Tip"

                    Input(nFreeFile, szCTC)
                    MirrorCubeLvl5Tip = CType(szCTC, Boolean)

            End Select

            ' szCTC is non-empty only when one of the four flag keys above has read its value,
            ' which ends the entry. For any other key it stays empty, and the accessory and system
            ' checks below get their turn. This keeps to one field read per matched key.
            If Not szCTC = EMPTY_INI Then Exit Sub
            '----------------------------------------------------------------------------
            ' ACCESSORY KEY
            '----------------------------------------------------------------------------
            szDataAcc = ""

            ' Accessory keys carry their branch and list index. As with part keys, one field is
            ' read only after the key decodes.
            If INIKeyDecodeAccessories(szItem, nBranch, nAccList) = True Then

                Input(nFreeFile, szDataAcc)

                ' no up version needed yet as not in use

                'Call Decode function to parse this data back into the same variables
                tList = New List(Of MivanexAccessory)

                ' INIDataDecode... destroys it on arriving if empty as no useful info
                ' but must keep to re-write the entry for compatibility
                If Not szDataAcc = EMPTY_INI Then tList = INIDataDecodeAccessories(szDataAcc, nBranch, nAccList)

                ' The list is assigned even when the saved entry is empty. An empty entry
                ' therefore replaces that branch's accessory list with an empty one rather than
                ' keeping what was there.
                AccessoryList(nBranch, nAccList) = tList

            Else
                ' read others
                '-----------------------------------------------------------------------------------------
                ' not accessories so system items

                ' Illum
                If szItem = "mivanexSysLightCoax" Then

                    Input(nFreeFile, szDataSysLightCoax)

                    ' The same coax string is then passed to the pre-532 decoder as well. One
                    ' saved coax entry therefore drives both decoders.
                    INIDataDecodeSysLight(szDataSysLightCoax, MIVANEX_SYS_LIGHT.COAXIAL)

                    ' must check this is the last Coax illum part so that previous data drivers cleared of the older variables
                    ' can do this rom by writing all this data in old idx fields 
                    ' otherwiae must continue to retain  the illum tags followng in nFreeFile if was2nd one
                    ' this is a way to do it,however depends on copy file and so the order must remain the  same as below in nFreeFile,
                    '   write and read routines. 
                    SystemMivanexConfigIllum532.INIDataDecodeSysLightPRE532(szDataSysLightCoax)

                End If

                ' A given key matches at most one of these checks. When a file holds both coax
                ' keys, their order in the file decides which decoder in SystemMivanexConfigIllum532
                ' runs last.
                If szItem = "mivanexSysLightCoax532" Then

                    Input(nFreeFile, szDataSysLightCoax532)

                    SystemMivanexConfigIllum532.INIDataDecodeSysLight532(szDataSysLightCoax532)

                End If

                ' Ring, focus/zoom control and misc entries each read one field and hand it to
                ' their own decoder. A key matching none of the checks in this method reads
                ' nothing from the file.
                If szItem = "mivanexSysLightRing" Then

                    Input(nFreeFile, szDataSysLightRing)

                    INIDataDecodeSysLight(szDataSysLightRing, MIVANEX_SYS_LIGHT.RING)

                End If

                If szItem = "mivanexSysControlFocusZoom2" Then

                    Input(nFreeFile, szDataSysCtrlFocusZoom)

                    INIDataDecodeSysCtrlFocZoom(szDataSysCtrlFocusZoom)

                End If

                If szItem = "mivanexSysMisc" Then

                    Input(nFreeFile, szDataSysMisc)

                    INIDataDecodeSysMisc(szDataSysMisc)

                End If

            End If

        End If

    End Sub


    '----------------------------------------------------------------------------
    ' check file back call:
    ' redo aliases not in production or in many versions back so no need for read conversions
    ' at present Dec 2014
    '	M12-1 Fetura old default no detent, i.e. infinitely zoomable
    '		Up versioning by reassignment of the switvch on read repsonsibility, see Ini_compute_configure
    Private Function FileRead_UpVersionChk(ByVal szIn As String) As String

        ' the version checking is flagged in the read routine being the first to catch it according
        ' to the version level gently returning items from nonproduction releases until everyone thinks up-versioned
        ' on own file save or can close it off.
        Select Case szIn

            ' Both retired Fetura numbers become the current one. For example, "4401-572-000-20"
            ' or "4401-592-000-21" read from a file is returned as "4401-592-000-22". Any other
            ' string is returned unchanged, and IsTrueMivanexPart decides whether it is kept.
            Case old00_OPTM_GR3_ZOOMMOD_12_1_FETURA, old01_OPTM_GR3_ZOOMMOD_12_1_FETURA

                Return OPTM_GR3_ZOOMMOD_12_1_FETURA

            Case Else

                Return szIn

        End Select

    End Function



End Module
