' Stand-ins for ComponentOne WinForms controls (not to be had here): the types the library binds to
' by name, with the events and properties it uses.
Namespace C1.Win.C1TrueDBGrid

    ''' <summary>A grid with C1's four Allow permissions; AfterUpdate and AfterDelete follow edits.</summary>
    Public Class C1TrueDBGrid
        Inherits DataGridView

        Public Event AfterDelete As EventHandler
        Public Event AfterUpdate As EventHandler

        Public Property AllowAddNew As Boolean
            Get
                Return AllowUserToAddRows
            End Get
            Set(value As Boolean)
                AllowUserToAddRows = value
            End Set
        End Property

        Public Property AllowDelete As Boolean
            Get
                Return AllowUserToDeleteRows
            End Get
            Set(value As Boolean)
                AllowUserToDeleteRows = value
            End Set
        End Property

        Public Property AllowUpdate As Boolean
            Get
                Return Not [ReadOnly]
            End Get
            Set(value As Boolean)
                [ReadOnly] = Not value
            End Set
        End Property

        Public Property AllowUpdateOnBlur As Boolean = True

        Protected Overrides Sub OnCellValueChanged(e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            RaiseEvent AfterUpdate(Me, e)
        End Sub

        Protected Overrides Sub OnUserDeletedRow(e As DataGridViewRowEventArgs)
            MyBase.OnUserDeletedRow(e)
            RaiseEvent AfterDelete(Me, e)
        End Sub
    End Class

End Namespace

Namespace C1.Win.C1List

    Public Class C1Combo
        Inherits ComboBox
    End Class

End Namespace

Namespace C1.Win.C1Command

    Public Class C1DockingTab
        Inherits Control
    End Class

    Public Class C1DockingTabPage
        Inherits Control
    End Class

End Namespace
