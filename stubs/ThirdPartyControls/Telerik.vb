' Stand-ins for Telerik UI for WinForms controls (not to be had here): the types the library binds
' to by full name, with just the events it attaches, raised when their value changes. Each
' container-like control hosts an inner editor, as the real ones do.
Namespace Telerik.WinControls.UI

    Public Delegate Sub GridViewCellEventHandler(sender As Object, e As GridViewCellEventArgs)

    Public Class GridViewCellEventArgs
        Inherits EventArgs

        Public Sub New(rowIndex As Integer, columnName As String, value As Object)
            Me.RowIndex = rowIndex
            Me.ColumnName = columnName
            Me.Value = value
        End Sub

        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property ColumnName As String
        Public ReadOnly Property Value As Object
    End Class

    ''' <summary>A grid of cell values; setting a changed value raises CellValueChanged.</summary>
    Public Class RadGridView
        Inherits Control

        Private ReadOnly mCells As New Dictionary(Of String, Object)

        Public Event CellValueChanged As GridViewCellEventHandler

        Default Public Property Cell(rowIndex As Integer, columnName As String) As Object
            Get
                Dim value As Object = Nothing
                mCells.TryGetValue(rowIndex & ":" & columnName, value)
                Return value
            End Get
            Set(value As Object)
                If Not Equals(Cell(rowIndex, columnName), value) Then
                    mCells(rowIndex & ":" & columnName) = value
                    RaiseEvent CellValueChanged(Me, New GridViewCellEventArgs(rowIndex, columnName, value))
                End If
            End Set
        End Property
    End Class

    ''' <summary>A text box hosting its inner TextBox; TextChanged follows the inner text.</summary>
    Public Class RadTextBox
        Inherits Control

        Private ReadOnly mTextBox As New TextBox With {.Dock = DockStyle.Fill}

        Public Sub New()
            Controls.Add(mTextBox)
            AddHandler mTextBox.TextChanged, Sub(sender, e) OnTextChanged(e)
        End Sub

        Public Overrides Property Text As String
            Get
                Return mTextBox.Text
            End Get
            Set(value As String)
                mTextBox.Text = value
            End Set
        End Property
    End Class

    Public Class RadTextBoxControl
        Inherits TextBox
    End Class

    ''' <summary>A check box whose Checked goes through CheckState, so CheckStateChanged follows it.</summary>
    Public Class RadCheckBox
        Inherits CheckBox

        Public Shadows Property Checked As Boolean
            Get
                Return MyBase.Checked
            End Get
            Set(value As Boolean)
                CheckState = If(value, CheckState.Checked, CheckState.Unchecked)
            End Set
        End Property
    End Class

    ''' <summary>A radio button that also reports CheckStateChanged.</summary>
    Public Class RadRadioButton
        Inherits RadioButton

        Public Event CheckStateChanged As EventHandler

        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            MyBase.OnCheckedChanged(e)
            RaiseEvent CheckStateChanged(Me, e)
        End Sub
    End Class

    Public Class RadSpinEditor
        Inherits NumericUpDown
    End Class

    ''' <summary>A drop-down list hosting its inner ComboBox.</summary>
    Public Class RadDropDownList
        Inherits Control

        Protected ReadOnly mComboBox As New ComboBox With {.Dock = DockStyle.Fill}

        Public Event SelectedValueChanged As EventHandler

        Public Sub New()
            Controls.Add(mComboBox)
            AddHandler mComboBox.SelectedValueChanged, Sub(sender, e) RaiseEvent SelectedValueChanged(Me, e)
            AddHandler mComboBox.TextChanged, Sub(sender, e) OnTextChanged(e)
        End Sub

        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return mComboBox.Items
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return mComboBox.SelectedIndex
            End Get
            Set(value As Integer)
                mComboBox.SelectedIndex = value
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return mComboBox.Text
            End Get
            Set(value As String)
                mComboBox.Text = value
            End Set
        End Property
    End Class

    Public Class RadMultiColumnComboBox
        Inherits RadDropDownList
    End Class

End Namespace
