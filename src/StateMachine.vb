Module StateMachine 

    ' States for control state machine, set at start of all relevant routines (mnState)

    Public Const STATE_GROUND As Short = 0
    Public Const STATE_CHANGING As Short = 1
    ' The controls' handlers test these two names: an update in progress is the changing state, and ready is ground.
    Public Const STATE_UPDATE As Short = STATE_CHANGING
    Public Const STATEREADY As Short = STATE_GROUND

    Private mnState As Short

    Public Function SMGet() As Short
        Return mnState
    End Function

    ''' <summary>
    ''' Only STATE_CHANGING shows the wait cursor; any other value, including one that is not a
    ''' defined state, restores the default cursor.
    ''' </summary>
    Public Sub SMSet(ByRef nState As Short)
        mnState = nState
        If mnState = STATE_CHANGING Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

End Module
