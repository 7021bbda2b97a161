Imports System.ComponentModel

Namespace Controls
''' <summary>
''' Pairs a from date box and a to date box; the optional week button fills both from one chosen
''' calendar week.
''' </summary>
Public Class Datespan
    ''' <summary>
    ''' Wird ausgelöst, wenn sich der Wert verändert hat.
    ''' </summary>
    Public Event ValueChanged As EventHandler

    Private _showKw As Boolean = True

    ''' <summary>
    ''' Gibt an, ob der KW Button angezeigt werden soll
    ''' </summary>
    <DefaultValue(True)>
    Public Property ShowKw() As Boolean
        Get
            Return _showKw
        End Get
        Set(value As Boolean)
            _showKw = value
            SetKwButtonVisible()

        End Set
    End Property

    ''' <summary>
    ''' Der von-Wert
    ''' </summary>
    Public ReadOnly Property Von As Date?
        Get
            Return ZeitraumVonDateTextBox.ValueNullable
        End Get
    End Property

    ''' <summary>
    ''' Der bis-Wert
    ''' </summary>
    Public ReadOnly Property Bis As Date?
        Get
            Return ZeitraumBisDateTextBox.ValueNullable
        End Get
    End Property

    <Browsable(True)>
    <System.ComponentModel.DefaultValue(False)>
    Public Property MarkInvalidDate() As Boolean
        Get
            ' Reports True only when both boxes mark invalid dates; the setter always sets them
            ' alike.
            Return (ZeitraumVonDateTextBox.MarkInvalidDate And ZeitraumBisDateTextBox.MarkInvalidDate)
        End Get
        Set(ByVal value As Boolean)
            Me.ZeitraumVonDateTextBox.MarkInvalidDate = value
            Me.ZeitraumBisDateTextBox.MarkInvalidDate = value
        End Set
    End Property

    ''' <summary>
    ''' Wir aufgerufen, wenn sich einer der beiden Textfelder ändert.
    ''' </summary>
    Private Sub SelectedValueChanged(sender As Object, e As System.EventArgs) _
 Handles ZeitraumVonDateTextBox.ValueChanged, ZeitraumBisDateTextBox.ValueChanged
        RaiseEvent ValueChanged(Me, New EventArgs())
    End Sub

    Private Sub KwButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KwButton.Click
        Using dlg As New Dialog.CalendarWeekPicker()
            ' With no from date, the picker keeps its own starting year.
            If Me.ZeitraumVonDateTextBox.ValueNullable IsNot Nothing Then
                dlg.Year = Me.ZeitraumVonDateTextBox.Value.Year
            End If
            dlg.ShowDialog(Me)
            ' On cancel, both dates stay as they were.
            If dlg.DialogResult = Windows.Forms.DialogResult.OK Then
                Me.ZeitraumVonDateTextBox.Value = dlg.CalendarWeek.FirstDate
                Me.ZeitraumBisDateTextBox.Value = dlg.CalendarWeek.LastDate
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Setzt die Sichtbarkeit des KwButtons und passt die Breite an
    ''' </summary>
    Private Sub SetKwButtonVisible()
        KwButton.Visible = _showKw
        If _showKw Then
            Me.Width = 193
        Else
            ' Subtracts the button width plus a margin: 193 - 32 - 10 = 151, still wide enough for
            ' the date boxes, which end at 146.
            Me.Width = 193 - KwButton.Width - 10
        End If
    End Sub
End Class
End Namespace
