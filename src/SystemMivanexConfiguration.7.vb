' Maps a part code string to the short human-readable description shown for that part. A single
' Select Case checks the code against named part constants, grouped in turn as lenses, lens/focus
' modules, zoom modules, camera tubes, camera adapters, accessories, lighting, controller parts
' and the stand, plus a few literal codes. Nothing is stored or changed, so the lookup can be
' called in any order and as often as needed. The blank and "..." results let a caller tell an
' unknown code from the designated empty-print marker.
Partial Module SystemMivanexConfiguration
    ''' <summary>
    ''' Pure lookup with no side effects or shared state. The result is decided only by which Case
    ''' first equals szPartCode. A code that matches none of the listed constants or literals yields
    ''' the Case Else result.
    ''' </summary>
    Private Function PartDescInitial(ByVal szPartCode As String) As String
        ' Cases are tested top to bottom and the first match returns at once. String equality
        ' follows the module's Option Compare setting, so case sensitivity is set there and not
        ' here.
        Select Case szPartCode
            Case OPTM_GR6_LENS_MACRO : Return "Infinity Macro"
            ' Each lens text gives magnification and focal length, and the two always multiply to
            ' 200mm in this group: 0.4 × 500 = 200, 2 × 100 = 200, 4 × 50 = 200.
            Case OPTM_GR5_LENS_0_4x : Return "0.4x / 500mm"
            Case OPTM_GR5_LENS_0_5x : Return "0.5x / 400mm"
            Case OPTM_GR5_LENS_0_67x : Return "0.67x / 300mm"
            Case OPTM_GR5_LENS_1_0x : Return "1x / 200mm"
            Case OPTM_GR5_LENS_1_25x : Return "1.25x / 160mm"
            Case OPTM_GR5_LENS_1_43x : Return "1.43x / 140mm"
            Case OPTM_GR5_LENS_1_67x : Return "1.67x / 120mm"
            Case OPTM_GR5_LENS_2_0x : Return "2x / 100mm"
            Case OPTM_GR5_LENS_3_0x : Return "3x / 67mm"
            Case OPTM_GR5_LENS_4_0x : Return "4x / 50mm"
            ' The adapter and the M Plan Apo and HiRes objectives below are listed as plain
            ' magnifications without a focal length, unlike the lenses above.
            Case OPTM_GR5_LENS_ADAPTER : Return "Objective Adapter"
            Case OPTM_GR5_LENS_LWD_APO_2x : Return "2x M Plan Apo"
            Case OPTM_GR5_LENS_LWD_APO_5x : Return "5x M Plan Apo"
            Case OPTM_GR5_LENS_LWD_APO_10x : Return "10x M Plan Apo"
            Case OPTM_GR5_LENS_LWD_APO_20x : Return "20x M Plan Apo"
            Case OPTM_GR5_LENS_LWD_APO_50x : Return "50x M Plan Apo"
            Case OPTM_GR5_LENS_LWD_HIRES_5x : Return "5x HiRes"
            Case OPTM_GR5_LENS_LWD_HIRES_10x : Return "10x HiRes"
            Case OPTM_GR5_LENS_LWD_HIRES_20x : Return "20x HiRes"
            ' The GR4 entries spell out focus travel, manual or stepper drive, and extras such as
            ' an analyzer, so similar parts can be told apart from the text alone.
            Case OPTM_GR4_LFMOD_15MMFOCUS_MANUAL : Return "15mm Focus Manual"
            Case OPTM_GR4_LFMOD_15MMFOCUS_STEPPER : Return "15mm Focus Stepper"
            Case OPTM_GR4_LFMOD_BASIC : Return "Basic LFM"
            Case OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER : Return "Fluorescent Cube Holder"
            Case OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER : Return "Fluorescent Cube Holder Upper"
            Case OPTM_GR4_LFMOD_COAXILLUM : Return "Coax Illumination "
            Case OPTM_GR4_LFMOD_COAXILLUM_ANALYZER : Return "Coax Illumination Analyzer"
            Case OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL : Return "Coax Illumination 5mm Focus Manual"
            Case OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL : Return "Coax Illumination 5mm Focus Manual + Analyzer"
            Case OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER : Return "Coax Illumination 5mm Focus Stepper"
            Case OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER : Return "Coax Illumination 5mm Focus Stepper + Analyzer"
            Case OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD : Return "Tunable Lens Focus Module"

            ' Zoom modules give the zoom ratio first, then the drive type.
            Case OPTM_GR3_ZOOMMOD_7_1_MANUAL : Return "7:1 Zoom Manual"
            Case OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT : Return "7:1 Zoom Manual Detent"
            Case OPTM_GR3_ZOOMMOD_7_1_STEPPER : Return "7:1 Zoom Stepper"
            ' Matched against the raw code string rather than a named constant.
            Case "35-07-20-000" : Return "Aperture Set"
            Case OPTM_GR3_ZOOMMOD_12_1_MANUAL : Return "12.5:1 Zoom Manual"
            Case OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT : Return "12.5:1 Zoom Manual Detent"
            Case OPTM_GR3_ZOOMMOD_12_1_STEPPER : Return "12.5:1 Zoom Stepper"
            Case OPTM_GR3_ZOOMMOD_12_1_FETURA : Return "12.5:1 Fetura+"

            ' Camera tube texts follow the same magnification-to-focal-length pattern at 200mm per
            ' 1x: 0.4X gives 80mm, 0.8X gives 160mm.
            Case OPTM_GR2_CAMTUBE_0_4x : Return "Camera Tube 0.4X / 80mm"
            Case OPTM_GR2_CAMTUBE_0_5x : Return "Camera Tube 0.5X / 100mm"
            Case OPTM_GR2_CAMTUBE_0_6x : Return "Camera Tube 0.6X / 120mm"
            Case OPTM_GR2_CAMTUBE_0_8x : Return "Camera Tube 0.8X / 160mm"
            Case OPTM_GR2_CAMTUBE_1_0x : Return "Camera Tube 1X / 200mm"
            ' Mini tubes extend that pattern above 1x: 1.5x gives 300mm and 3x gives 600mm.
            Case OPTM_GR2_CAMTUBEMINI_0_8x : Return "Mini Camera Tube 0.8x / 160mm"
            Case OPTM_GR2_CAMTUBEMINI_1_0x : Return "Mini Camera Tube 1x / 200mm"
            Case OPTM_GR2_CAMTUBEMINI_1_5x : Return "Mini Camera Tube 1.5x / 300mm"
            Case OPTM_GR2_CAMTUBEMINI_2_0x : Return "Mini Camera Tube 2x / 400mm"
            Case OPTM_GR2_CAMTUBEMINI_2_5x : Return "Mini Camera Tube 2.5x / 500mm"
            Case OPTM_GR2_CAMTUBEMINI_3_0x : Return "Mini Camera Tube 3x / 600mm"
            Case OPTM_GR2_CAMTUBE_CLAMP : Return "Camera Tube Clamp"

            ' Camera adapters are described by mount name only.
            Case OPTM_GR1_CAMADAPT_EOS : Return "EOS"
            Case OPTM_GR1_CAMADAPT_F : Return "F Mount"
            Case OPTM_GR1_CAMADAPT_C : Return "C Mount"
            Case OPTM_GR1_CAMADAPT_4_3 : Return "4/3"
            Case OPTM_GR1_CAMADAPT_4_3_MICRO : Return "Micro 4/3"
            Case OPTM_GR1_CAMADAPT_SONY : Return "Sony Alpha"
            Case OPTM_GR1_CAMADAPT_PENTAX_K : Return "Pentax K"

            Case OPTM_ACCESSORY_50_50_CUBE : Return "50/50 Cube"
            Case OPTM_ACCESSORY_MIRROR_CUBE : Return "Mirror Cube"
            ' Two different part codes return the identical text, so the description alone cannot
            ' tell these mirror cubes apart.
            Case OPTM_ACCESSORY_MIRROR_CUBE_CUST_MICROOG : Return "Mirror Cube"
            Case OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER : Return "Mirror Cube Adapter"
            Case OPTM_ACCESSORY_INLINE_MOUNT : Return "Inline Mount"
            Case OPTM_ACCESSORY_25MM_FILTER_HOLDER : Return "25.4mm Filter Holder"
            ' Select Case stops at the first equal Case, so this literal is answered by the
            ' identical Case in the zoom group and returns the same text.
            Case "35-07-20-000" : Return "Aperture Set"
            Case OPTM_ACCESSORY_ADJUSTABLE_IRIS : Return "Adjustable Iris"

            ' Coax lighting parts, covering both the LED and fiber-optic halogen chains.
            Case MIVANEX_LIGHT_COAX_LED : Return "LED Coax Illuminator"
            Case MIVANEX_LIGHT_COAX_LED_90deg : Return "LED Coax Right Angle"
            Case MIVANEX_LIGHT_COAX_HALO_POLARISER : Return "Polariser"
            Case MIVANEX_LIGHT_COAX_HALO_LAMPHOUSE : Return "Fiber Optic Lamphouse"
            Case MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER : Return "10mm Fiber Optic Adapter"
            Case MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER_8MM : Return "8mm Fiber Optic Adapter"
            Case MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER_7MM : Return "7mm Fiber Optic Adapter"
            Case MIVANEX_LIGHT_COAX_HALO_FIBER : Return "60inch Flexible Fiber Optic"

            ' Halogen sources are told apart only by supply voltage in the text.
            Case MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V : Return "110v Halogen Illuminator"
            Case MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V : Return "220v Halogen Illuminator"
            Case MIVANEX_LIGHT_OBLIQ_RING_LED : Return "LED Optic Ringlight"
            Case MIVANEX_LIGHT_OBLIQ_RING_LED_ADAPTER : Return "LED Optic Ringlight Adapter"
            Case MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER : Return "Fiber Optic Ringlight"
            Case MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_ADAPTER : Return "Fiber Optic Ringlight Adapter"
            Case MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_OBJ : Return "Objective Ringlight 40inches"

            ' Controller parts, including the mains cords that differ only by region.
            Case MIVANEX_CONTROL_POWER : Return "Stepper Controller 24v Power Supply"
            Case MIVANEX_CONTROL_OEM_BOARD : Return "Stepper Controller OEM Board"
            Case MIVANEX_CONTROL_FOCUS_ADAPTER_BOARD : Return "Controller Adapter for Focus Module"
            Case MIVANEX_CONTROL_CORD_USA : Return "N Amer Cord"
            Case MIVANEX_CONTROL_CORD_EU : Return "EU Cord"
            Case MIVANEX_CONTROL_CORD_UK : Return "UK Cord"

            Case MIVANEX_STAND_X95 : Return "X95 System Stand"
            ' This marker code returns "..." rather than a blank, so the caller can show it
            ' differently from an unknown code.
            Case OPTM_PRINT_EMPTY
                Return "..."
            ' Any code not listed, including a mistyped one, falls here rather than raising an
            ' error.
            Case Else : Return ""
        End Select
    End Function
End Module
