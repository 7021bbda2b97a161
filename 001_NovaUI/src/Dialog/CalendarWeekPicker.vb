Imports System.Globalization

Namespace Dialog
''' <summary>
''' Lets the user choose a calendar week of a year.
''' </summary>
Public Class CalendarWeekPicker

    Private mYear As Integer = Date.Today.Year

    ''' <summary>
    ''' The year whose weeks are listed; this year at first.
    ''' </summary>
    Public Property Year() As Integer
        Get
            Return mYear
        End Get
        Set(ByVal value As Integer)
            mYear = value
            FillWeeks()
        End Set
    End Property

    ''' <summary>
    ''' The chosen week.
    ''' </summary>
    Public ReadOnly Property CalendarWeek() As CalendarWeek
        Get
            Return CType(lstWeeks.SelectedItem, CalendarWeek)
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        FillWeeks()
    End Sub

    Private Sub FillWeeks()
        Dim format As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
        Dim calendar As Calendar = CultureInfo.CurrentCulture.Calendar
        ' 28 December always lies in the year's last week.
        Dim weeks As Integer = calendar.GetWeekOfYear(New Date(mYear, 12, 28), format.CalendarWeekRule, format.FirstDayOfWeek)
        lblYear.Text = CStr(mYear)
        lstWeeks.Items.Clear()
        For week As Integer = 1 To weeks
            lstWeeks.Items.Add(New CalendarWeek(mYear, week))
        Next
        ' The week that holds today, else the first.
        lstWeeks.SelectedIndex = Math.Max(0, lstWeeks.Items.Cast(Of CalendarWeek)().ToList().FindIndex(Function(w) w.FirstDate <= Date.Today AndAlso Date.Today <= w.LastDate))
    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrevious.Click
        Year = mYear - 1
    End Sub

    Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNext.Click
        Year = mYear + 1
    End Sub

    Private Sub lstWeeks_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstWeeks.DoubleClick
        cmdOK.PerformClick()
    End Sub
End Class
End Namespace
