' Replaces the control arrays CheckBoxArray, LabelArray and GroupBoxArray of Microsoft.VisualBasic.Compatibility.VB6
' (the VB6 compatibility library, which is not to be had here), as frmMain's designer creates them:
' New ...(Me.components), BeginInit/EndInit through ISupportInitialize.

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' What every control array shares: it joins the form's components (so it is disposed with the form) and takes
    ''' the designer's BeginInit/EndInit, which need no work here.
    ''' </summary>
    Public MustInherit Class BaseControlArray
        Inherits Component
        Implements ISupportInitialize

        Protected Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>
    ''' Check boxes known by an index: the members frmMain names, its CheckStateChanged handler with GetIndex(sender)
    ''' and Item(index). frmMain's designer puts no box in the array (each box's CheckedChanged is handled on its
    ''' own), so the array stays empty and CheckStateChanged is not raised.
    ''' </summary>
    Public Class CheckBoxArray
        Inherits BaseControlArray

        Public Event CheckStateChanged As EventHandler

        Private mdictIndexOfBox As New Dictionary(Of CheckBox, Short)
        Private mdictBoxOfIndex As New Dictionary(Of Short, CheckBox)

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        ''' <summary>The box at nIndex.</summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Short) As CheckBox
            Get
                Return mdictBoxOfIndex(nIndex)
            End Get
        End Property

        ''' <summary>The index of a box in the array.</summary>
        Public Function GetIndex(ByVal chk As CheckBox) As Short
            Return mdictIndexOfBox(chk)
        End Function

    End Class

    ''' <summary>Labels as a control array; the program only creates and initialises it.</summary>
    Public Class LabelArray
        Inherits BaseControlArray

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

    End Class

    ''' <summary>Group boxes as a control array; the program only creates and initialises it.</summary>
    Public Class GroupBoxArray
        Inherits BaseControlArray

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

    End Class

End Namespace
