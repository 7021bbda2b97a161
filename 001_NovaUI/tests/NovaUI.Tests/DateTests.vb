Imports System.Globalization
Imports System.Threading
Imports Nova.UI
Imports Nova.UI.Controls
Imports Nova.UI.Dialog

''' <summary>
''' DateTextBox shorthands and checks, and Datespan with its calendar week picker (German dates).
''' </summary>
Public Class DateTests
    Implements IDisposable

    ''' <summary>
    ''' VB runs field initializers before the rest of the constructor, so the culture saved here is
    ''' the one from before the switch to de-DE. Dispose restores it.
    ''' </summary>
    Private ReadOnly mCulture As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = mCulture
        mForm.Dispose()
    End Sub

    Private ReadOnly mForm As New Form()

    ''' <summary>The box on a shown form, as a user types into it.</summary>
    Private Function Shown(box As DateTextBox) As DateTextBox
        ' The box is added to a shown form so that its text box and events behave as they do while
        ' a user types.
        mForm.Controls.Add(box)
        mForm.Show()
        Return box
    End Function

    Private Shared Function Typed(box As DateTextBox, text As String) As Date
        ' The inner text box is found by the name "TextBox". Writing to it triggers the parse, and
        ' Value returns the result.
        Find(Of TextBox)(box, "TextBox").Text = text
        Return box.Value
    End Function

    <Fact>
    Public Sub ShorthandsCompleteToDates()
        ' The shorthands work like this. "." is today. "7." is day 7 of this month. "7.10" is 7
        ' October this year. "49" is two days after the first date of week 49. ".10" is 1 October.
        ' "+5" is five days ahead. "-5." is five weeks back, 35 days. "+5.." is five months ahead.
        ' Six digits read as day, month and two-digit year. "0" clears the value and still counts
        ' as valid.
        Dim today = Date.Today
        Using box As DateTextBox = Shown(New DateTextBox())
            Assert.Equal(today, Typed(box, "."))
            Assert.Equal(New Date(today.Year, today.Month, 7), Typed(box, "7."))
            Assert.Equal(New Date(today.Year, 10, 7), Typed(box, "7.10"))
            Assert.Equal(New CalendarWeek(today.Year, 49).FirstDate.AddDays(2), Typed(box, "49"))
            Assert.Equal(New Date(today.Year, 10, 1), Typed(box, ".10"))
            Assert.Equal(today.AddDays(5), Typed(box, "+5"))
            Assert.Equal(today.AddDays(-35), Typed(box, "-5."))
            Assert.Equal(today.AddMonths(5), Typed(box, "+5.."))
            Assert.Equal(New Date(2024, 10, 7), Typed(box, "071024"))
            Typed(box, "0")
            Assert.Null(box.ValueNullable)
            Assert.True(box.ValidDate)
        End Using
    End Sub

    <Fact>
    Public Sub InvalidAndOutOfRangeDatesAreMarked()
        ' "32." has no such day and "01.01.1700" lies before the SQL Server range. Both give
        ' Date.MinValue, set ValidDate to False and turn the text red. With the range check off,
        ' 1700 is accepted and the text goes back to black. Three value changes are counted.
        Using box As DateTextBox = Shown(New DateTextBox With {.MarkInvalidDate = True})
            Dim changes As Integer
            AddHandler box.ValueChanged, Sub() changes += 1
            Assert.Equal(Date.MinValue, Typed(box, "32."))
            Assert.False(box.ValidDate)
            Assert.Equal(Color.Red, Find(Of TextBox)(box, "TextBox").ForeColor)
            Assert.Equal(Date.MinValue, Typed(box, "01.01.1700"))
            Assert.False(box.ValidDate)
            box.CheckForValidSqlServerDateRange = False
            Assert.Equal(New Date(1700, 1, 1), Typed(box, "1.1.1700"))
            Assert.Equal(Color.Black, Find(Of TextBox)(box, "TextBox").ForeColor)
            Assert.Equal(3, changes)
        End Using
    End Sub

    <Fact>
    Public Sub ValueShowsWeekdaySyncsPickerAndHonoursReadOnly()
        ' Setting Value writes the German date format and a weekday label starting "Di" for this
        ' Tuesday, and moves the picker. A picker change flows back into Value, except while
        ' ReadOnly is set. Setting ValueNullable to Nothing empties the text.
        Using box As DateTextBox = Shown(New DateTextBox With {.ShowWeekDay = True, .ShowDateTimePicker = True})
            box.Value = New Date(2026, 12, 15)
            Assert.Equal("15.12.2026", Find(Of TextBox)(box, "TextBox").Text)
            Assert.Equal("Di", Find(Of Label)(box, "lblWeekDay").Text.Substring(0, 2))
            Assert.Equal(New Date(2026, 12, 15), Find(Of DateTimePicker)(box, "DateTimePicker").Value.Date)

            Find(Of DateTimePicker)(box, "DateTimePicker").Value = New Date(2026, 1, 2)
            Assert.Equal(New Date(2026, 1, 2), box.Value)
            box.ReadOnly = True
            Assert.True(Find(Of TextBox)(box, "TextBox").ReadOnly)
            Find(Of DateTimePicker)(box, "DateTimePicker").Value = New Date(2026, 3, 3)
            Assert.Equal(New Date(2026, 1, 2), box.Value)

            box.ValueNullable = Nothing
            Assert.Equal("", Find(Of TextBox)(box, "TextBox").Text)
            Assert.Null(box.ValueNullable)
        End Using
    End Sub

    <Fact>
    Public Sub WeekButtonFillsBothDatesFromTheChosenWeek()
        ' The picker opens in the year of the start date, 2025. Under de-DE's week rule (Monday
        ' first, first four-day week), 2024 has 52 weeks, 2026 has 53 and 2021 has 52. Choosing
        ' week 1 of 2021 fills 4 to 10 January. Cancel leaves both dates as they were.
        Using span As New Datespan With {.ShowKw = True}
            mForm.Controls.Add(span)
            mForm.Show()
            Dim changes As Integer
            AddHandler span.ValueChanged, Sub() changes += 1
            Find(Of DateTextBox)(span, "ZeitraumVonDateTextBox").Value = New Date(2025, 6, 1)

            Dim listed As New List(Of Integer)
            WhenDialogOpens(Of CalendarWeekPicker)(Sub(picker)
                                                       Assert.Equal(2025, picker.Year)
                                                       Dim weeks = Find(Of ListBox)(picker, "lstWeeks")
                                                       For Each shownYear In {2024, 2026, 2021}
                                                           picker.Year = shownYear
                                                           listed.Add(weeks.Items.Count)
                                                       Next
                                                       weeks.SelectedIndex = 0
                                                       Find(Of Button)(picker, "cmdOK").PerformClick()
                                                   End Sub)
            Find(Of Button)(span, "KwButton").PerformClick()

            Assert.Equal({52, 53, 52}, listed)
            Assert.Equal(New Date(2021, 1, 4), span.Von.Value)
            Assert.Equal(New Date(2021, 1, 10), span.Bis.Value)
            Assert.True(changes >= 2)

            WhenDialogOpens(Of CalendarWeekPicker)(Sub(picker) Find(Of Button)(picker, "cmdCancel").PerformClick())
            Find(Of Button)(span, "KwButton").PerformClick()
            Assert.Equal(New Date(2021, 1, 4), span.Von.Value)
        End Using
    End Sub

    <Fact>
    Public Sub WeekPickerStartsInThisYearAndTurnsYears()
        ' A new picker stands on this year with today's week selected. A year without today finds
        ' no matching week, so the selection falls back to index 0, which is week 1. 2026 lists 53
        ' weeks.
        Using picker As New CalendarWeekPicker()
            picker.Show()
            Assert.Equal(Date.Today.Year, picker.Year)
            Assert.True(picker.CalendarWeek.FirstDate <= Date.Today AndAlso Date.Today <= picker.CalendarWeek.LastDate)
            Find(Of Button)(picker, "cmdPrevious").PerformClick()
            Assert.Equal(Date.Today.Year - 1, picker.Year)
            Assert.Equal(1, picker.CalendarWeek.WeekOfYear)
            picker.Year = 2026
            Assert.Equal(53, Find(Of ListBox)(picker, "lstWeeks").Items.Count)
        End Using
    End Sub

End Class
