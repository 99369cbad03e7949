Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Module Resources

    Private resourceMan As Global.System.Resources.ResourceManager

    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ValteLix.Resources", GetType(Resources).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_adapter_custom() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_adapter_custom", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_adapter_custom_var() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_adapter_custom_var", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_camera_c_mount() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_camera_c_mount", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_camera_f_mount() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_camera_f_mount", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_camera_m35TFL() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_camera_m35TFL", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_camera_m48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_camera_m48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_camera_m58() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_camera_m58", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_camera_m72() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_camera_m72", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_camera_magx_generic() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_camera_magx_generic", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_camera_magx_m42() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_camera_magx_m42", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_camera_magx_m72() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_camera_magx_m72", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_camera_magx_m95() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_camera_magx_m95", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_camera_SLR() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_camera_SLR", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_lens() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_lens", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_lens_float120() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_lens_float120", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_lens_HRM() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_lens_HRM", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_lens_vgroove() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_lens_vgroove", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_lens_vgrooveHRM() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_lens_vgrooveHRM", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_prism() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_prism", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_prism_dfine_hr() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_prism_dfine_hr", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property adapter_prism_dfine_hr_alt() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("adapter_prism_dfine_hr_alt", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property CamGeneric() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CamGeneric", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property CamPCO_dicamC1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CamPCO_dicamC1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property CamPCO_dicamC4() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CamPCO_dicamC4", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property CamPCO_dicamC8() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CamPCO_dicamC8", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property CamPCO_dimaxcs() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CamPCO_dimaxcs", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property CamPCO_edge() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CamPCO_edge", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property CamPCO_flim() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CamPCO_flim", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property CamPCO_panda() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CamPCO_panda", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property CamPCO_pixelflySWIR() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CamPCO_pixelflySWIR", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_m72() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_m72", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_mod_focus_25mm() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_mod_focus_25mm", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_mod_focus_60mm() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_mod_focus_60mm", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_mod_focus_87_5mm() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_mod_focus_87_5mm", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_pentax_0_5mm() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_pentax_0_5mm", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_pentax_10mm() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_pentax_10mm", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_pentax_1mm() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_pentax_1mm", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_pentax_20mm() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_pentax_20mm", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_pentax_40mm() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_pentax_40mm", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_pentax_5mm() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_pentax_5mm", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_smart_focus_120mm() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_smart_focus_120mm", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_smart_focus_12mm() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_smart_focus_12mm", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_smart_focus_24mm() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_smart_focus_24mm", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_smart_focus_48mm() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_smart_focus_48mm", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ext_tube_sml() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ext_tube_sml", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ExUI_Logo164x47() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ExUI_Logo164x47", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fas_2408_005_103() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fas_2408_005_103", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fas_adapter_adapter_104() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fas_adapter_adapter_104", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fas_adapter_camera_105() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fas_adapter_camera_105", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fas_adapter_lens_101() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fas_adapter_lens_101", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fas_counter_ring_102() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fas_counter_ring_102", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fas_ext_tube_106() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fas_ext_tube_106", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fclamp_adaptor_adaptor_102() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fclamp_adaptor_adaptor_102", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fclamp_ext_tube_103() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fclamp_ext_tube_103", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fclamp_focuser_820() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fclamp_focuser_820", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property focus_focustube() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("focus_focustube", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property focus_focustube_dfine() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("focus_focustube_dfine", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property focus_focustube_orig() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("focus_focustube_orig", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property focus_focusunit() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("focus_focusunit", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property focus_modular() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("focus_modular", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property focus_smart() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("focus_smart", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fUnitHR_CA_M58_117() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fUnitHR_CA_M58_117", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fUnitHR_CA_M72_111() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fUnitHR_CA_M72_111", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fUnitHR_CA_M90_113() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fUnitHR_CA_M90_113", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fUnitHR_CA_M95_115() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fUnitHR_CA_M95_115", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fUnitHR_ext_tube_106() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fUnitHR_ext_tube_106", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fUnitHR_ext_tube_107() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fUnitHR_ext_tube_107", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fUnitHR_ext_tube_108() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fUnitHR_ext_tube_108", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fUnitHR_ext_tube_109() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fUnitHR_ext_tube_109", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property fUnitHR_focuser() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("fUnitHR_focuser", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Ladapter_prism() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Ladapter_prism", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Ladapter_prism_dfine_hr() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Ladapter_prism_dfine_hr", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Ladapter_prism_dfine_hr_alt() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Ladapter_prism_dfine_hr_alt", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_apo_rodagon_hr_05x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_apo_rodagon_hr_05x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_dfine_hr_f2p4_128_3p33x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_dfine_hr_f2p4_128_3p33x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_dfine_hr_f2p6_50() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_dfine_hr_f2p6_50", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_dfine_hr_f2p8_80() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_dfine_hr_f2p8_80", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_inspec_xL_f4() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_inspec_xL_f4", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_inspec_xL_f4_100() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_inspec_xL_f4_100", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_inspec_xL_f4_100_175() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_inspec_xL_f4_100_175", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_inspec_xL_f4_105_3p5x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_inspec_xL_f4_105_3p5x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_inspec_xL_f4_60_175() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_inspec_xL_f4_60_175", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_inspec_xL_f41() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_inspec_xL_f41", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_inspec_xL_f5_6() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_inspec_xL_f5_6", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_inspec_xM_f1_4() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_inspec_xM_f1_4", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_inspec_xM_f2_8() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_inspec_xM_f2_8", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_lformat_rodagon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_lformat_rodagon", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_lformat_rodagon_28() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_lformat_rodagon_28", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_macro_ccd_mag0_14x_1_0x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_macro_ccd_mag0_14x_1_0x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_macro_ccd_mag2_0x_8_0x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_macro_ccd_mag2_0x_8_0x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_magx_11x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_magx_11x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_magx_13_8x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_magx_13_8x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_magx_18x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_magx_18x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_magx_2x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_magx_2x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_magx_3_5x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_magx_3_5x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_magx_4_5x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_magx_4_5x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_magx_5x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_magx_5x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_magx_8_7x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_magx_8_7x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_magx_8x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_magx_8x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_MeVis_C() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_MeVis_C", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_MeVis_CF() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_MeVis_CF", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_mivanex() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_mivanex", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_rodagon_f() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_rodagon_f", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_rodagon_M42() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_rodagon_M42", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_special_flo_x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_special_flo_x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property lens_special_inspec_l_float() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("lens_special_inspec_l_float", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_apo_rodagon_hr_05x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_apo_rodagon_hr_05x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_apo_rodagon_hr_05x1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_apo_rodagon_hr_05x1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_dfine_hr_f2p4_128_3p33x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_dfine_hr_f2p4_128_3p33x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_dfine_hr_f2p6_50() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_dfine_hr_f2p6_50", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_dfine_hr_f2p8_80() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_dfine_hr_f2p8_80", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_inspec_xL_f4() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_inspec_xL_f4", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_inspec_xL_f4_100() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_inspec_xL_f4_100", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_inspec_xL_f4_100_175() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_inspec_xL_f4_100_175", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_inspec_xL_f4_105_3p5x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_inspec_xL_f4_105_3p5x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_inspec_xL_f4_60_175() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_inspec_xL_f4_60_175", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_inspec_xL_f4_old() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_inspec_xL_f4_old", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_inspec_xL_f5_6() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_inspec_xL_f5_6", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_inspec_xM_f1_4() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_inspec_xM_f1_4", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_inspec_xM_f2_8() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_inspec_xM_f2_8", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_lformat_rodagon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_lformat_rodagon", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_lformat_rodagon_28() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_lformat_rodagon_28", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_macro_ccd_mag0_14x_1_0x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_macro_ccd_mag0_14x_1_0x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_macro_ccd_mag2_0x_8_0x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_macro_ccd_mag2_0x_8_0x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_magx_11x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_magx_11x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_magx_13_8x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_magx_13_8x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_magx_18x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_magx_18x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_magx_2x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_magx_2x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_magx_3_5x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_magx_3_5x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_magx_4_5x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_magx_4_5x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_magx_5x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_magx_5x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_magx_8_7x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_magx_8_7x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_magx_8x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_magx_8x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_MeVis_C() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_MeVis_C", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_MeVis_CF() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_MeVis_CF", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_mivanex() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_mivanex", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_rodagon_f() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_rodagon_f", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_rodagon_M42() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_rodagon_M42", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_special_flo_x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_special_flo_x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Llens_special_inspec_l_float() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Llens_special_inspec_l_float", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p0x_2408_009_175_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p0x_2408_009_175_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p0x_4401_535_844_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p0x_4401_535_844_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p0x_G192_073_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p0x_G192_073_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p0x_G192_087_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p0x_G192_087_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p0x_G192_091_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p0x_G192_091_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p0x_G192_094_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p0x_G192_094_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p0x_G192_103_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p0x_G192_103_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p7x_4401_535_825_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p7x_4401_535_825_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p7x_G192_078_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p7x_G192_078_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p7x_G192_079_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p7x_G192_079_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p7x_G192_086_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p7x_G192_086_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p7x_G192_093_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p7x_G192_093_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p7x_G192_096_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p7x_G192_096_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p7x_G192_098_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p7x_G192_098_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_1p7x_G192_100_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_1p7x_G192_100_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_2p2x_4401_535_824_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_2p2x_4401_535_824_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_2p2x_4401_535_843_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_2p2x_4401_535_843_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_2p2x_4401_535_844_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_2p2x_4401_535_844_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_2p2x_G192_071_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_2p2x_G192_071_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_2p2x_G192_074_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_2p2x_G192_074_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_2p2x_G192_077_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_2p2x_G192_077_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_2p2x_G192_088_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_2p2x_G192_088_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_2p2x_G192_090_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_2p2x_G192_090_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_2p2x_G192_092_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_2p2x_G192_092_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_2p2x_G192_095_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_2p2x_G192_095_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_2p2x_G192_099_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_2p2x_G192_099_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_2p2x_G192_101_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_2p2x_G192_101_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_2p2x_G192_102_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_2p2x_G192_102_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_custom() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_custom", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_CA_generic() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_CA_generic", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_DefaultPic() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_DefaultPic", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr0_4401_552_830_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr0_4401_552_830_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr0_G192_011_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr0_G192_011_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr0_G192_012_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr0_G192_012_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr0_G192_031_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr0_G192_031_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr0_G192_032_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr0_G192_032_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr0_G192_034_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr0_G192_034_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr1_empty() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr1_empty", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr1_G192_009_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr1_G192_009_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr1_G192_080_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr1_G192_080_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr1_G192_080_906() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr1_G192_080_906", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr1_G192_081_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr1_G192_081_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr1_G192_082_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr1_G192_082_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr1_G192_083_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr1_G192_083_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr1_G192_089_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr1_G192_089_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr2_010_00340R805_00039() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr2_010_00340R805_00039", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr2_G192_035_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr2_G192_035_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr2_G192_043_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr2_G192_043_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr2_G192_045_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr2_G192_045_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr2_G192_080_905() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr2_G192_080_905", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr2_G405_524_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr2_G405_524_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr3_empty() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr3_empty", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr3_G192_080_082() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr3_G192_080_082", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr3_G192_080_919() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr3_G192_080_919", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr4_2421_004_274_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr4_2421_004_274_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr4_2421_004_364_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr4_2421_004_364_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr4_2421_004_809_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr4_2421_004_809_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr4_2421_004_889_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr4_2421_004_889_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr4_4401_535_822_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr4_4401_535_822_01", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr6_4401_535_138_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr6_4401_535_138_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr6_G192_080_911() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr6_G192_080_911", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr6_G192_080_912() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr6_G192_080_912", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr6_G612_436_901() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr6_G612_436_901", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr7_4401_574_823_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr7_4401_574_823_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr7_4401_574_824_00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr7_4401_574_824_00", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property magX_Gr7_G192_044_901() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("magX_Gr7_G192_044_901", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Access_35_07_11_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Access_35_07_11_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Access_35_07_20_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Access_35_07_20_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Access_35_07_21_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Access_35_07_21_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Access_35_07_25_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Access_35_07_25_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr1_25_60_23_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr1_25_60_23_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr1_25_60_24_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr1_25_60_24_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr1_25_60_26_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr1_25_60_26_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr1_25_60_27_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr1_25_60_27_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr1_25_60_28_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr1_25_60_28_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr1_25_60_29_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr1_25_60_29_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr1_35_08_70_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr1_35_08_70_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr2_35_08_00_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr2_35_08_00_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr2_35_08_01_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr2_35_08_01_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr2_35_08_02_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr2_35_08_02_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr2_35_08_04_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr2_35_08_04_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr2_35_08_06_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr2_35_08_06_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr2_Mini_35_08_11_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr2_Mini_35_08_11_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr2_Mini_35_08_12_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr2_Mini_35_08_12_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr2_Mini_35_08_13_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr2_Mini_35_08_13_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr2_Mini_35_08_14_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr2_Mini_35_08_14_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr2_Mini_35_08_15_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr2_Mini_35_08_15_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr2_Mini_35_08_16_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr2_Mini_35_08_16_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr3_35_07_20_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr3_35_07_20_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr3_35_31_10_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr3_35_31_10_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr3_35_31_40_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr3_35_31_40_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr3_35_31_60_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr3_35_31_60_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr3_35_41_10_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr3_35_41_10_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr3_35_41_40_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr3_35_41_40_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr3_35_41_60_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr3_35_41_60_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr3_4401_592_000_22() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr3_4401_592_000_22", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr4_35_01_00_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr4_35_01_00_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr4_35_03_10_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr4_35_03_10_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr4_35_03_30_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr4_35_03_30_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr4_35_03_50_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr4_35_03_50_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr4_35_04_00_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr4_35_04_00_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr4_35_04_03_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr4_35_04_03_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr4_35_04_10_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr4_35_04_10_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr4_35_04_13_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr4_35_04_13_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr4_35_04_30_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr4_35_04_30_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr4_35_04_33_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr4_35_04_33_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr4_35_07_03_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr4_35_07_03_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr4_35_07_04_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr4_35_07_04_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_35_00_01_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_35_00_01_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_35_00_02_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_35_00_02_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_35_00_03_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_35_00_03_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_35_00_04_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_35_00_04_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_35_00_05_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_35_00_05_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_35_00_06_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_35_00_06_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_35_00_08_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_35_00_08_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_35_00_09_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_35_00_09_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_35_00_10_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_35_00_10_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_35_00_11_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_35_00_11_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_APO_28_21_02_001() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_APO_28_21_02_001", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_APO_28_21_05_001() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_APO_28_21_05_001", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_APO_28_21_10_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_APO_28_21_10_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_APO_28_21_11_001() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_APO_28_21_11_001", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_APO_28_21_50_001() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_APO_28_21_50_001", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_HIRES_28_20_44_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_HIRES_28_20_44_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_HIRES_28_20_45_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_HIRES_28_20_45_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_HIRES_28_20_46_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_HIRES_28_20_46_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property mivanex_Gr5_ObjAdp_30_17_03_000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("mivanex_Gr5_ObjAdp_30_17_03_000", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property retro_ring() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("retro_ring", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t01_CamAdapter175() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t01_CamAdapter175", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t02_CamTube175() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t02_CamTube175", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t03_Zoom175() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t03_Zoom175", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t04_LowerMod175() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t04_LowerMod175", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t05_LowerLens175() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t05_LowerLens175", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t10_BeamSplit175() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t10_BeamSplit175", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t10b_MirrorCube175() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t10b_MirrorCube175", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t10c_MirrorCubeCust175() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t10c_MirrorCubeCust175", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t10z_MirrorCubeAdapt175() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t10z_MirrorCubeAdapt175", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t11_Mount() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t11_Mount", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t12_ApertureSet() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t12_ApertureSet", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t13_Iris() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t13_Iris", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t20_LightSource() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t20_LightSource", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t30_ControlUnit() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t30_ControlUnit", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t31_ControlUnitFocus() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t31_ControlUnitFocus", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property t99_NoPic175() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("t99_NoPic175", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
End Module
End Namespace
