''' <summary>
''' Undo and redo for the Mivanex configurator. Each change first records a copy of the whole
''' configuration (SystemMivanexConfiguration.OClone) together with the kind of change, so the
''' change can be stepped back and forth. Nothing here is saved to file.
''' </summary>
Module SystemMivanexConfigBackup

    Public Enum MIVANEX_SYSCONFIG_BACKUP_EVENTS
        CHANGE_CONFIG_NEW
        CHANGE_CONFIG_LAYOUT
        CHANGE_CONFIG_ZOOM
        CHANGE_CONFIG_ANALYSIS
        CHANGE_CONFIG_LIGHTING
        CHANGE_LEVEL_1CA_PART
        CHANGE_LEVEL_2CT_PART
        CHANGE_LEVEL_3ZM_PART
        CHANGE_LEVEL_4LF_PART
        CHANGE_TUNABLE_LENS_FOCUS_MODULE
        CHANGE_CAMERA_TUBE_CLAMP
        CHANGE_MIRROR_CUBE_BR2LR
        CHANGE_MIRROR_CUBE_LVL5
        CHANGE_SYS_LIGHT
        CHANGE_SYS_LIGHT_COAX532
        CHANGE_SYS_CONTROL
        CHANGE_SYS_MISC
        CHANGE_ACCESSORY_LIST
    End Enum

    ''' <summary>
    ''' One step of history: the configuration as it was and the change that left it.
    ''' </summary>
    Private Structure SysConfigBackup
        Public tConfig As SystemMivanexConfiguration.MivanexConfig
        Public nEvent As MIVANEX_SYSCONFIG_BACKUP_EVENTS
        Public Sub New(ByVal itConfig As SystemMivanexConfiguration.MivanexConfig, ByVal inEvent As MIVANEX_SYSCONFIG_BACKUP_EVENTS)
            tConfig = itConfig
            nEvent = inEvent
        End Sub
    End Structure

    Private mstackUndo As New Stack(Of SysConfigBackup)
    Private mstackRedo As New Stack(Of SysConfigBackup)

    ''' <summary>
    ''' Called before a change is stored: keeps a copy of the current configuration for undo, and
    ''' drops the redo history, which no longer follows from the new state.
    ''' </summary>
    Public Sub SysBackup(ByVal nEvent As MIVANEX_SYSCONFIG_BACKUP_EVENTS)
        mstackUndo.Push(New SysConfigBackup(SystemMivanexConfiguration.OClone(SystemMivanexConfiguration.ConfigDefn), nEvent))
        mstackRedo.Clear()
    End Sub

    Public Sub SysBackupClearAll()
        mstackUndo.Clear()
        mstackRedo.Clear()
    End Sub

    ''' <summary>
    ''' The current configuration goes onto the redo stack and the last backup becomes current.
    ''' </summary>
    Public Sub SysUndoOne()
        Dim tStep As SysConfigBackup
        If mstackUndo.Count = 0 Then Exit Sub
        tStep = mstackUndo.Pop()
        mstackRedo.Push(New SysConfigBackup(SystemMivanexConfiguration.ConfigDefn, tStep.nEvent))
        SystemMivanexConfiguration.ConfigDefn = tStep.tConfig
    End Sub

    ''' <summary>
    ''' The reverse of SysUndoOne.
    ''' </summary>
    Public Sub SysRedoOne()
        Dim tStep As SysConfigBackup
        If mstackRedo.Count = 0 Then Exit Sub
        tStep = mstackRedo.Pop()
        mstackUndo.Push(New SysConfigBackup(SystemMivanexConfiguration.ConfigDefn, tStep.nEvent))
        SystemMivanexConfiguration.ConfigDefn = tStep.tConfig
    End Sub

    Public Function CountInUndo() As Integer
        Return mstackUndo.Count
    End Function

    Public Function CountInRedo() As Integer
        Return mstackRedo.Count
    End Function

    Public Function ToolTipForUndo() As String
        If mstackUndo.Count = 0 Then Return "Undo"
        Return "Undo: " & EventDesc(mstackUndo.Peek().nEvent)
    End Function

    Public Function ToolTipForRedo() As String
        If mstackRedo.Count = 0 Then Return "Redo"
        Return "Redo: " & EventDesc(mstackRedo.Peek().nEvent)
    End Function

    Private Function EventDesc(ByVal nEvent As MIVANEX_SYSCONFIG_BACKUP_EVENTS) As String
        Select Case nEvent
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_NEW : Return "new configuration"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_LAYOUT : Return "layout change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_ZOOM : Return "zoom type change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_ANALYSIS : Return "analysis type change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_LIGHTING : Return "lighting type change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_1CA_PART : Return "camera adapter change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_2CT_PART : Return "camera tube change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_3ZM_PART : Return "zoom module change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_4LF_PART : Return "lower module change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_TUNABLE_LENS_FOCUS_MODULE : Return "tunable lens focus module change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CAMERA_TUBE_CLAMP : Return "camera tube clamp change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_MIRROR_CUBE_BR2LR : Return "mirror cube (branch 2) change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_MIRROR_CUBE_LVL5 : Return "mirror cube (lower lens) change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT : Return "illumination change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT_COAX532 : Return "coaxial 532 illumination change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_CONTROL : Return "control change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_MISC : Return "miscellaneous change"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_ACCESSORY_LIST : Return "accessory change"
            Case Else : Return "change"
        End Select
    End Function

End Module
