' Maps the optical system's enum values to display text, and maps element part codes to drawing
' keys. Two functions give a long and a short name for each of five stacked levels, from the
' camera adapter down to the lower lens, and return "" for any other level. Four private
' description functions do the same for the layout, zoom, analysis and lighting choices, and each
' returns "" for an unlisted value. MX_DrawingKeyAsEleGrouped groups part codes by level, so the
' elements of one level share a drawing key, while accessories get keys of their own. All of these
' functions are plain lookups with no shared state, so they can be called in any order.
Partial Module SystemMivanexConfiguration

    'PartCodes for Modules ------------------------------------------------------------    

    'Drawing Keys for Modules ---------------------------------------------------------

    Private Const MIVANEX_DRG_KEY_CUBE_MIRROR_CUST_VALVITO = "t10c_MirrorCubeCust175"

#Region "Display Descriptions for enum values"

    ''' <summary>
    ''' A level added to MIVANEX_LEVEL shows as "" here until it gets a case, and
    ''' EnumDescMivanexLevelShort needs the same case to stay in step.
    ''' </summary>
    Public Function EnumDescMivanexLevel(nLevel As MIVANEX_LEVEL) As String
        ' Descriptions for Optique sub system
        Select Case nLevel
            Case MIVANEX_LEVEL.MIVANEX_1_GR1_CAMADAPT
                Return "Camera Adapter"
            Case MIVANEX_LEVEL.MIVANEX_2_GR2_CAMTUBE
                Return "Camera Tube"
            Case MIVANEX_LEVEL.MIVANEX_3_GR3_ZOOM_DETENT
                Return "Zoom Mod"
            Case MIVANEX_LEVEL.MIVANEX_4_GR4_LOW_FUNC_MOD
                Return "Lower Func Mod"
            Case MIVANEX_LEVEL.MIVANEX_5_GR_5_ZOOMLEVEL_OR_MAG_OR_LWDAPO
                Return "Lower Lens"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Returns the abbreviated name of a level, in the same order as EnumDescMivanexLevel. Unlisted
    ''' levels return "".
    ''' </summary>
    Public Function EnumDescMivanexLevelShort(nLevel As MIVANEX_LEVEL) As String
        ' Each short code is made of the initials of the matching long name, so "Lower Func Mod"
        ' gives "LFM" and "Lower Lens" gives "LL".
        Select Case nLevel
            Case MIVANEX_LEVEL.MIVANEX_1_GR1_CAMADAPT
                Return "CA"
            Case MIVANEX_LEVEL.MIVANEX_2_GR2_CAMTUBE
                Return "CT"
            Case MIVANEX_LEVEL.MIVANEX_3_GR3_ZOOM_DETENT
                Return "ZM"
            Case MIVANEX_LEVEL.MIVANEX_4_GR4_LOW_FUNC_MOD
                Return "LFM"
            Case MIVANEX_LEVEL.MIVANEX_5_GR_5_ZOOMLEVEL_OR_MAG_OR_LWDAPO
                Return "LL"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' The three layouts differ in where the light path splits: not at all, at the camera tube
    ''' level with two tubes and adapters after it, or at the zoom level with two zoom modules as
    ''' well. Unmatched values keep the starting "".
    ''' </summary>
    Private Function ConfigTypeDescLayout(nType As MIVANEX_CONFIG_TYPE_LAYOUT) As String
        Dim szDesc As String = ""
        Select Case nType
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE
                szDesc = "Basic system - no path splitter"
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                szDesc = "Split system with two sets of camera tubes & adapters"
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                szDesc = "Split system with two sets of zoom modules, camera tubes & adapters"
            Case Else
        End Select
        Return szDesc
    End Function

    Private Function ConfigTypeDescZoom(nType As MIVANEX_CONFIG_TYPE_ZOOM) As String
        Dim szDesc As String = ""
        Select Case nType
            Case MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                szDesc = "Fixed Magnification"
            ' The text states the zoom range as a ratio, and ZOOM12 reads "12.5:1", not "12:1".
            Case MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                szDesc = "Zoom 7:1"
            Case MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                szDesc = "Zoom 12.5:1"
            Case Else
        End Select
        Return szDesc
    End Function

    Private Function ConfigTypeDescAnalysis(nType As MIVANEX_CONFIG_TYPE_ANALYSIS) As String
        Dim szDesc As String = ""
        Select Case nType
            ' Unlisted analysis types reach the empty Case Else and return the starting "".
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.STANDARD
                szDesc = "Standard light analysis"
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE
                szDesc = "Fluorescence analysis"
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
                szDesc = "Polarisation analysis"
            Case Else
        End Select
        Return szDesc
    End Function

    ''' <summary>
    ''' An unlisted lighting type returns "".
    ''' </summary>
    Private Function ConfigTypeDescLighting(nType As MIVANEX_CONFIG_TYPE_LIGHTING) As String
        Dim szDesc As String = ""
        Select Case nType
            ' NONE has its own text, so a "" result means an unlisted value, not a system with no
            ' lighting.
            Case MIVANEX_CONFIG_TYPE_LIGHTING.NONE
                szDesc = "No illumination systems"
            Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                szDesc = "Coaxial illumination"
            Case MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
                szDesc = "Ring light"
            Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                szDesc = "Coaxial & ring light"
            Case Else
        End Select
        Return szDesc
    End Function

#End Region

#Region "Drawing Key --------------------------------------------------------------------"

    'Gets Drawing Key For Partcode of Element 
    Private Function MX_DrawingKeyAsEleGrouped(ByVal szPartCode As String) As String

        ' Part codes match only by exact string comparison, so extra spaces or a different format
        ' fall through to MIVANEX_DRG_KEY_EMPTY. A Nothing code also ends there, because it compares
        ' equal only to "".
        Select Case szPartCode
            ' Every fixed lens, from 0.4x to 4.0x, gets the same GR5 key, so the drawing depends
            ' on the level and not on the magnification.
            Case OPTM_GR5_LENS_0_4x, OPTM_GR5_LENS_0_5x, OPTM_GR5_LENS_0_67x, OPTM_GR5_LENS_1_0x, OPTM_GR5_LENS_1_25x, OPTM_GR5_LENS_1_43x, OPTM_GR5_LENS_2_0x, OPTM_GR5_LENS_3_0x, OPTM_GR5_LENS_4_0x
                Return MIVANEX_DRG_KEY_GR5
            ' The lens adapter returns an empty string rather than MIVANEX_DRG_KEY_EMPTY. Callers
            ' get "" for it and the no-picture key for part codes not listed at all.
            Case OPTM_GR5_LENS_ADAPTER
                Return ""
            ' The long working distance lenses sit on separate case lines by family, but they
            ' return the same GR5 key as the plain lenses.
            Case OPTM_GR5_LENS_LWD_APO_2x, OPTM_GR5_LENS_LWD_APO_5x, OPTM_GR5_LENS_LWD_APO_10x, OPTM_GR5_LENS_LWD_APO_20x, OPTM_GR5_LENS_LWD_APO_50x
                Return MIVANEX_DRG_KEY_GR5
            Case OPTM_GR5_LENS_LWD_HIRES_5x, OPTM_GR5_LENS_LWD_HIRES_10x, OPTM_GR5_LENS_LWD_HIRES_20x
                Return MIVANEX_DRG_KEY_GR5

            ' All lower function modules share the GR4 key, whether they are manual, stepper,
            ' coaxial or fluorescence variants.
            Case OPTM_GR4_LFMOD_15MMFOCUS_MANUAL, OPTM_GR4_LFMOD_15MMFOCUS_STEPPER, OPTM_GR4_LFMOD_BASIC, OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER, OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER, OPTM_GR4_LFMOD_COAXILLUM,
                OPTM_GR4_LFMOD_COAXILLUM_ANALYZER, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER,
                OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER, OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD
                Return MIVANEX_DRG_KEY_GR4

            ' Both the 7:1 and the 12.5:1 zoom modules share the GR3 key, whether they are manual,
            ' detent or stepper models.
            Case OPTM_GR3_ZOOMMOD_7_1_MANUAL, OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT, OPTM_GR3_ZOOMMOD_7_1_STEPPER, "35-07-20-000", OPTM_GR3_ZOOMMOD_12_1_MANUAL, OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT, OPTM_GR3_ZOOMMOD_12_1_STEPPER, OPTM_GR3_ZOOMMOD_12_1_FETURA
                Return MIVANEX_DRG_KEY_GR3
            ' Standard camera tubes and mini camera tubes both return the GR2 key.
            Case OPTM_GR2_CAMTUBE_0_4x, OPTM_GR2_CAMTUBE_0_5x, OPTM_GR2_CAMTUBE_0_6x, OPTM_GR2_CAMTUBE_0_8x, OPTM_GR2_CAMTUBE_1_0x
                Return MIVANEX_DRG_KEY_GR2
            Case OPTM_GR2_CAMTUBEMINI_0_8x, OPTM_GR2_CAMTUBEMINI_1_0x, OPTM_GR2_CAMTUBEMINI_1_5x, OPTM_GR2_CAMTUBEMINI_2_0x, OPTM_GR2_CAMTUBEMINI_2_5x, OPTM_GR2_CAMTUBEMINI_3_0x
                Return MIVANEX_DRG_KEY_GR2
            ' The camera tube clamp is the only GR2 part code that does not get the GR2 key. It
            ' shares the mount key with the inline mount below.
            Case OPTM_GR2_CAMTUBE_CLAMP
                Return MIVANEX_DRG_KEY_MOUNT
            ' Every camera adapter mount type shares the GR1 key.
            Case OPTM_GR1_CAMADAPT_EOS, OPTM_GR1_CAMADAPT_F, OPTM_GR1_CAMADAPT_C, OPTM_GR1_CAMADAPT_4_3, OPTM_GR1_CAMADAPT_4_3_MICRO, OPTM_GR1_CAMADAPT_SONY, OPTM_GR1_CAMADAPT_PENTAX_K
                Return MIVANEX_DRG_KEY_GR1

            ' Accessories do not share a level key, and each beam splitter cube type maps to its
            ' own drawing key.
            Case OPTM_ACCESSORY_50_50_CUBE
                Return MIVANEX_DRG_KEY_CUBE_50_50

            Case OPTM_ACCESSORY_MIRROR_CUBE
                Return MIVANEX_DRG_KEY_CUBE_MIRROR

            ' This case uses the private key declared at the top of this module, so this cube
            ' variant can be drawn apart from the standard mirror cube.
            Case OPTM_ACCESSORY_MIRROR_CUBE_CUST_VALVITO
                Return MIVANEX_DRG_KEY_CUBE_MIRROR_CUST_VALVITO
            Case OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER
                Return MIVANEX_DRG_KEY_CUBE_MIRROR_CUST_ADAPTER

            Case OPTM_ACCESSORY_INLINE_MOUNT
                Return MIVANEX_DRG_KEY_MOUNT
            Case OPTM_ACCESSORY_25MM_FILTER_HOLDER, "35-07-20-000"
                Return MIVANEX_DRG_KEY_AP_SET
            Case OPTM_ACCESSORY_ADJUSTABLE_IRIS
                Return MIVANEX_DRG_KEY_IRIS

            Case Else
                Return MIVANEX_DRG_KEY_EMPTY
        End Select
    End Function


#End Region

End Module
