''' <summary>
''' One level of undo for the main requirements. BackupReqs keeps a copy of the requirements as they
''' were before a change, with the code of the change; UndoReqs swaps that copy with the current
''' requirements, so a second undo restores the state the first one left.
''' </summary>
Module Undo

    ' States the main form passes to StateMachine.SMSet around a change.
    Public Const C_nStateNormal As Short = StateMachine.STATE_GROUND
    Public Const C_nStateUndo As Short = StateMachine.STATE_CHANGING
    Public Const C_nStateNoSlider As Short = 2

    Private mtReqsBkup As Requirements.Reqs
    Private mbBkupReady As Boolean = False
    Private mnBkupType As Short
    Private mnBkupTypePrev As Short

    ''' <summary>
    ''' Reqs is a value type, but its lens flags and camera are shared by reference, so the copy
    ''' takes its own of each.
    ''' </summary>
    Private Function ReqsCopy(ByVal tReqs As Requirements.Reqs) As Requirements.Reqs
        If tReqs.bLensFlags IsNot Nothing Then tReqs.bLensFlags = CType(tReqs.bLensFlags.Clone, Boolean())
        If tReqs.DCamera IsNot Nothing Then tReqs.DCamera = CType(tReqs.DCamera.Clone, Camera)
        Return tReqs
    End Function

    Public Sub BackupReqs(ByVal nBackupType As Short)
        mtReqsBkup = ReqsCopy(Requirements.ReqsGet())
        mnBkupTypePrev = mnBkupType
        mnBkupType = nBackupType
        mbBkupReady = True
    End Sub

    Public Sub UndoReqs()
        Dim tReqsCurr As Requirements.Reqs

        If Not mbBkupReady Then Exit Sub
        tReqsCurr = ReqsCopy(Requirements.ReqsGet())
        Requirements.ReqsSet(mtReqsBkup)
        mtReqsBkup = tReqsCurr
    End Sub

    Public Function ReadyForUndo() As Boolean
        Return mbBkupReady
    End Function

    ''' <summary>
    ''' nBackupType is the code of the change the backup was taken for; nBackupTypePrev the code of
    ''' the one before it.
    ''' </summary>
    Public Sub BackupTypeGet(ByRef nBackupType As Short, ByRef nBackupTypePrev As Short)
        nBackupType = mnBkupType
        nBackupTypePrev = mnBkupTypePrev
    End Sub

End Module
