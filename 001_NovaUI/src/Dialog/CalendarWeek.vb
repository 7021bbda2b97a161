Imports Microsoft.VisualBasic
Imports System.Globalization

Namespace Dialog
Public Class CalendarWeek
    Private _WeekOfYear As Integer
    Public Property WeekOfYear() As Integer
        Get
            Return _WeekOfYear
        End Get
        Set(ByVal value As Integer)
            _WeekOfYear = value
        End Set
    End Property

    Private _Year As Integer
    Public Property Year() As Integer
        Get
            Return _Year
        End Get
        Set(ByVal value As Integer)
            _Year = value
        End Set
    End Property

    Private _FirstDate As DateTime
    Public Property FirstDate() As DateTime
        Get
            Return _FirstDate
        End Get
        Set(ByVal value As DateTime)
            _FirstDate = value
        End Set
    End Property

    Private _LastDate As DateTime
    Public Property LastDate() As DateTime
        Get
            Return _LastDate
        End Get
        Set(ByVal value As DateTime)
            _LastDate = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the current culture's first weekday and week rule. Example for Monday-first weeks in a
    ''' year starting on a Thursday: the start day is the Monday three days earlier. Jan 1 is in
    ''' week 1, so week 3 starts 14 days after that Monday.
    ''' </summary>
    Public Shared Function GetFirstDateOfWeek(ByVal year As Integer, ByVal week As Integer) As DateTime

        Dim cultInfo As CultureInfo = CultureInfo.CurrentCulture
        ' A year outside 1 to 9999 throws here. The week is not checked, so week 0 or 60 gives
        ' dates outside the year.
        Dim firstDayOfYear As DateTime = New DateTime(year, 1, 1)
        ' DayOfWeek counts Sunday as 0, so the offset lies between -6 and +6. A positive offset is
        ' taken a week back, so the start day found begins the week that holds Jan 1.
        Dim daysOffset As Integer = CInt(cultInfo.DateTimeFormat.FirstDayOfWeek) - CInt(firstDayOfYear.DayOfWeek)
        If daysOffset > 0 Then daysOffset -= 7
        Dim firstWeekDay As DateTime = firstDayOfYear.AddDays(daysOffset)
        Dim firstWeek As Integer = cultInfo.Calendar.GetWeekOfYear(firstDayOfYear, cultInfo.DateTimeFormat.CalendarWeekRule, cultInfo.DateTimeFormat.FirstDayOfWeek)
        ' Week 1 starts at the start day found when Jan 1 is in week 1, and one week later when Jan 1
        ' lies in the previous year's last week.
        If (firstWeek <= 1) Then
            week = week - 1
        End If
        Return firstWeekDay.AddDays(week * 7)

    End Function

    Sub New(ByVal year As Integer, ByVal week As Integer)
        Me.Year = year
        Me.WeekOfYear = week
        Me.FirstDate = GetFirstDateOfWeek(year, week)
        ' Both dates are at midnight, so any time later on the last day is past LastDate.
        Me.LastDate = Me.FirstDate.AddDays(6)
    End Sub

    Public Overrides Function ToString() As String
        ' The "KW" prefix is fixed, while the dates follow the current culture's short format.
        Return "KW " & Me.WeekOfYear & " (" & Me.FirstDate.ToShortDateString & " - " & Me.LastDate.ToShortDateString & ")"
    End Function
End Class
End Namespace
