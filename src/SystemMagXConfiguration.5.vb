' Turns a MAG-X part code into a short, human-readable description. PartDescInitial compares the
' code it is given against a list of part-code constants, plus one literal code, in a single
' Select Case. Each match returns fixed text, and an unmatched code returns an empty string. The
' module keeps no state, so the function can be called at any time and in any order.
Partial Module SystemMagXConfiguration
    ''' <summary>
    ''' This code is matched in PartDescInitial and turns into the description "Illumination tube
    ''' Vario".
    ''' </summary>
    Private Const MAGX_LIGHT_ILLUM_37MM_TUBE_ADAPTER As String = "G192-035-000"   'Vario tube lens 0.6 - 0.36x,   requires a 37mm illumination tube which is not part of the laser dissection MAG System 


    Private Const MAGX_MOUNT_X95_TUBELENS_1x    As String = "" & ""

    ' part of camera assembly

    Public Function PartDescInitial(ByVal szPartCode As String) As String
        ' Cases are tried from top to bottom and the first match wins. If two constants hold the
        ' same code, only the earlier description can ever be returned. String matching follows
        ' the module's Option Compare setting, which decides whether letter case counts.
        Select Case szPartCode

                'Stand alone parts of the dissection MAG-X system

            Case MAGX_LENS_OBJ_8X : Return "Objective lens LD-Plan Apo 8x/0.32"
            Case MAGX_LENS_OBJ_5X : Return "Objective lens LD-Plan Apo 5x/0.2"
            Case MAGX_LENS_OBJ_2X : Return "Objective lens LD-Plan Apo 2x/0.08"
                ' part of base assembly
            Case MAGX_LENS_TUBE_1X : Return "Tube lens 1x"
                ' Standalone part of the dissection MAG-X system
            Case MAGX_LENS_TUBE_1_7X : Return "Tube lens 1.73x"

                ' part of base assembly, standard
            Case MAGX_LENS_TUBE_2_25X : Return "Tube lens 2.25x"

                ' part of base assembly
            Case MAGX_BASE_UNIT_DIRECT : Return "Direct adapter"

            ' This case matches a literal code rather than a constant, so it does not change when
            ' a constant's value is edited. A constant with the same value placed above it would
            ' take the match first.
            Case "G192-080-000" : Return "Standard base unit"
            Case MAGX_BASE_UNIT_STANDARD_PLUS_EXT : Return "Base unit with externals"
            Case MAGX_BASE_UNIT_STANDARD_FILTER : Return "Base unit: filter capable"
            Case MAGX_BASE_UNIT_STANDARD_AUTOFOCUS : Return "Base unit AutoFocus: filter capable"
            Case MAGX_BASE_UNIT_STANDARD_AUTOFOCUS_FILTER_ROT : Return "Base Unit rotatable AutoFocus: filter capable"

                ' part of objective assembly
            Case MAGX_BASE_UNIT_OBJ_ADPT : Return "Standard objective adapter"

                'Stand alone parts of the dissection MAG-X system
            Case MAGX_LIGHT_SOURCE_DISCONT : Return "Light source CLS-LED"
            ' This entry is a real code with its own description. It is not the fallback, so it
            ' never returns an empty string.
            Case MAGX_LIGHT_SOURCE_NONE : Return "No light source required"

            Case MAGX_LIGHT_SOURCE_XCITE : Return "X-Cite 110LED w/ 5mm fiber"
            Case MAGX_LIGHT_FIBER_GUIDE : Return "Liquid light guide"

                ' part of base assembly
            Case MAGX_LIGHT_FIBER_ADAPTER_9MM : Return "Fiber adapter 9 mm"
            Case MAGX_LIGHT_FIBER_ADAPTER_7MM : Return "Fiber adapter 7 mm"
                ' Stand alone part of the dissection MAG-X system
            Case MAGX_LIGHT_ILLUM_TUBE_ADAPTER : Return "Illumination tube manual 5x"
                ' Stand alone part of the dissection MAG-X system
            Case MAGX_LIGHT_ILLUM_37MM_TUBE_ADAPTER : Return "Illumination tube Vario"


                'Stand alone parts of the dissection MAG-X system
            Case MAGX_FILTER_POLARIZ_SHORT_DISCONT : Return "Polarizing filter slide short"
            Case MAGX_FILTER_POLARIZ_LONG_DISCONT : Return "Polarizing filter slide long"
            Case MAGX_FILTER_DUMMY_SHORT_DISCONT : Return "Dummy slide short"
            Case MAGX_FILTER_DUMMY_LONG_DISCONT : Return "Dummy slide long"

                ' part of base assembly
            Case MAGX_FILTER_POLARIZ : Return "Polarizing filter"
            Case MAGX_FILTER_DUMMY : Return "Dummy filter"

                'Stand alone parts of the dissection MAG-X system
            Case MAGX_MOVER_PIEZO : Return "Piezo-Unit"
            ' "Control unit" is returned here and again for the stepper control code. "Autofocus
            ' unit" is likewise shared by two codes, so a description cannot be mapped back to one
            ' part code.
            Case MAGX_MOVER_PIEZO_CTRLz : Return "Control unit"    'MAGX_MOVER_PIEZO_CONTROL_UNIT_Z 
            Case MAGX_MOVER_PIEZO_AUTOFOCUS : Return "Autofocus unit"

                ' part of base assembly
            Case MAGX_MOVER_STEPPER : Return "Stepper-Unit"
            Case MAGX_MOVER_STEPPER_CTRL_ONLY : Return "Control unit"
            Case MAGX_MOVER_STEPPER_AUTOFOCUS : Return "Autofocus unit"
            ' The ATF adapter kit sits among the stepper entries but is matched through a
            ' base-unit constant. Moving it changes nothing, because each case stands alone.
            Case MAGX_BASE_UNIT_ROT_ATF_KIT : Return "ATF Adapter kit"

                ' part of camera assembly
            Case MAGX_CA_1p0x_M42_od11 : Return "Camera adapter 1x M42x1 od11.5"
            ' Camera adapter descriptions list the magnification factor, then the thread size and
            ' pitch, then the od value. For example, the next line gives 1x, then M42x1, then
            ' od12.0. New adapters should keep this order so the list stays consistent.
            Case MAGX_CA_1p0x_M42_od12 : Return "Camera adapter 1x M42x1 od12.0"
            Case MAGX_CA_1p0x_M58_od12 : Return "Camera adapter 1x M58x0.75 od12.0"
            Case MAGX_CA_1p0x_M90_od12 : Return "Camera adapter 1x M90x1 od12.0"
            Case MAGX_CA_1p0x_CMTyy : Return "Camera adapter 1x C-mount"
            Case MAGX_CA_1p0x_FMT : Return "Camera adapter 1x F-mount"

            Case MAGX_CA_1p0x_M72_od_0d22 : Return "Camera adapter 1x M72x1 od22.2"

            Case MAGX_CA_1p7x_M42x1p0_od12 : Return "Camera adapter 1.73x M42x1 od12.0"
            Case MAGX_CA_1p7x_M72_od_06 : Return "Camera adapter 1.73x M72x0.75 od6.4"
            Case MAGX_CA_1p7x_M72_od_10 : Return "Camera adapter 1.73x M72x0.75 od10.1"
            Case MAGX_CA_1p7x_M72_od_12 : Return "Camera adapter 1.73x M72x0.75 od12.0"
            Case MAGX_CA_1p7x_M72_od_19p5 : Return "Camera adapter 1.73x M72x0.75 od19.5"
            Case MAGX_CA_1p7x_M72_od_19p6 : Return "Camera adapter 1.73x M72x0.75 od19.6"
            Case MAGX_CA_1p7x_M72_od_22 : Return "Camera adapter 1.73x M72x0.75 od22.2"
            Case MAGX_CA_1p7x_M90_12 : Return "Camera adapter 1.73x M90x1 od12.0"
            Case MAGX_CA_1p7x_FMT : Return "Camera adapter 1.73x F-mount"

            ' The 2.25x group is the largest. The M95 threads appear only in this group. Within
            ' each group, entries run by thread and then by od value.
            Case MAGX_CA_2p3x_M42_od12 : Return "Camera adapter 2.25x M42x1 od12.0"
            Case MAGX_CA_2p3x_M58_od11 : Return "Camera adapter 2.25x M58x0.75 od11.5"
            Case MAGX_CA_2p3x_M58_od12 : Return "Camera adapter 2.25x M58x0.75 od12.0"
            Case MAGX_CA_2p3x_M58_od20 : Return "Camera adapter 2.25x M58x0.75 od19.9"
            Case MAGX_CA_2p3x_M72_od07 : Return "Camera adapter 2.25x M72x0.75 od6.6"
            Case MAGX_CA_2p3x_M72_od09 : Return "Camera adapter 2.25x M72x0.75 od9.4"
            Case MAGX_CA_2p3x_M72_od10 : Return "Camera adapter 2.25x M72x0.75 od10.1"
            Case MAGX_CA_2p3x_M72_od12 : Return "Camera adapter 2.25x M72x0.75 od12.0"
            Case MAGX_CA_2p3x_M72_od19 : Return "Camera adapter 2.25x M72x0.75 od19.5"
            Case MAGX_CA_2p3x_M72_od22 : Return "Camera adapter 2.25x M72x0.75 od22.2"
            Case MAGX_CA_2p3x_M90_od12 : Return "Camera adapter 2.25x M90x1 od12.0"
            Case MAGX_CA_2p3x_M95_od09 : Return "Camera adapter 2.25x M95x0.75 od9.4"
            Case MAGX_CA_2p3x_M95_od12 : Return "Camera adapter 2.25x M95x1 od12.0"
            Case MAGX_CA_2p3x_FMT : Return "Camera adapter 2.25x F-mount"

            ' The tube-lens mount plates cover the three factors that appear above: 1x, 1.73x and
            ' 2.25x.
            Case MAGX_MOUNT_X95_CARRIER : Return "X95 Carrier"
            Case MAGX_MOUNT_X95_DA : Return "Mount for Direct Adapter"
            Case MAGX_MOUNT_X95_TUBELENS_1x : Return "Mount plate for 1x tube lens"
            Case MAGX_MOUNT_X95_TUBELENS_1_73x : Return "Mount plate for 1.73x tube lens"
            Case MAGX_MOUNT_X95_TUBELENS_2_25x : Return "Mount plate for 2.25x tube lens"
            Case MAGX_OBJACC_DARKFIELD : Return "Darkfield illumination adapter"
            ' The two DIC modules differ only in whether the piezo unit is used. They have
            ' separate codes, so the caller must already know which one applies.
            Case MAGX_OBJACC_DIC_NO_PIEZO : Return "DIC module for use w/o piezo unit"
            Case MAGX_OBJACC_DIC_FOR_PIEZO : Return "DIC module for use with piezo unit"

            ' Any code without a case returns an empty description rather than raising an error.
            ' Callers should treat an empty result as an unknown code.
            Case Else : Return ""
        End Select

    End Function
End Module
