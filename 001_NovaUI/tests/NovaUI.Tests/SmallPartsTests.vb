Imports Nova.UI
Imports Nova.UI.Extensions
Imports Nova.UI.Legend

''' <summary>
''' PendingChangesHandler, ListPosition, ComponentTranslator, Legend and CalendarWeek.
''' </summary>
Public Class SmallPartsTests

    <Fact>
    Public Sub PendingChangesHandlerAsksThenSavesDiscardsOrCancels()
        ' The lambdas capture answer and valid. Changing them between calls changes what the
        ' handler sees.
        Dim answer As DialogResult
        Dim valid As Boolean = True
        Dim calls As New List(Of String)
        Dim handler As New PendingChangesHandler(Function() answer, Function() valid,
                                                 Sub() calls.Add("read"), Sub() calls.Add("write"))

        ' Without pending changes, the handler returns DataUnchanged.
        Assert.Equal(PendingChangesResult.DataUnchanged, handler.HandleChanges(False, False))
        answer = DialogResult.Yes
        Assert.Equal(PendingChangesResult.ChangesSavedSucessfully, handler.HandleChanges(True, False))
        valid = False
        Assert.Equal(PendingChangesResult.ActionCancelled, handler.HandleChanges(True, False))
        answer = DialogResult.No
        Assert.Equal(PendingChangesResult.ChangesDiscarded, handler.HandleChanges(True, False))
        ' True as the second argument still discards, but it adds no "read" to calls.
        Assert.Equal(PendingChangesResult.ChangesDiscarded, handler.HandleChanges(True, True))
        answer = DialogResult.Cancel
        Assert.Equal(PendingChangesResult.ActionCancelled, handler.HandleChanges(True, False))
        ' Trace of the calls: Yes with valid data wrote; Yes with invalid data cancelled; No with
        ' False read; No with True and Cancel added nothing. That leaves exactly write, then read.
        Assert.Equal({"write", "read"}, calls)

        answer = DialogResult.OK
        ' OK is not among the handled answers and throws.
        Assert.Throws(Of NV.Tools.UnhandledEnumValueException)(Sub() handler.HandleChanges(True, False))
        ' A missing answer function is refused at construction.
        Assert.Throws(Of ArgumentNullException)(Function() New PendingChangesHandler(Nothing, Function() True, Sub() Return, Sub() Return))
    End Sub

    <Fact>
    Public Sub ListPositionTextCountsFromOne()
        ' The zero-based position 2 of 10 is shown as 3/10. A count of 0 shows 0/0, not 1/0.
        Assert.Equal("3/10", New ListPosition(2, 10).ToString)
        Assert.Equal("0/0", New ListPosition(0, 0).ToString)
        Assert.Equal(5, New ListPositionEventArgs(New ListPosition(5, 9)).ListPosition.Position)
        Assert.False(ListPosition.ImplementsIListPosition(New Object()))
    End Sub

    <Fact>
    Public Sub ComponentTranslatorKeepsControlTextsAndRefreshes()
        Dim translator As New ComponentTranslator()
        Dim label As New Label With {.Name = "lblName", .Text = "Name"}
        ' A control is registered under its Name, and a free text under the given name.
        translator.Add(label)
        translator.Add("msgHello", "Hallo")
        Dim refreshed As Boolean
        AddHandler translator.Refreshed, Sub() refreshed = True

        ' Setting a control's name writes the text straight into the label.
        translator("lblName") = "Nom"
        translator("msgHello") = "Bonjour"
        Assert.Equal("Nom", label.Text)
        Assert.Equal("Bonjour", translator("msgHello"))
        Assert.Equal({"lblName", "msgHello"}, translator.Names().OrderBy(Function(n) n))
        ' Refresh writes the stored texts over any changed elsewhere and raises Refreshed.
        label.Text = "changed elsewhere"
        translator.Refresh()
        Assert.Equal("Nom", label.Text)
        Assert.True(refreshed)
    End Sub

    <Fact>
    Public Sub LegendFindsEntriesAndSizesItsControl()
        Dim legend As New Nova.UI.Legend.Legend("Status")
        legend.Entries.Add(New Entry("Open", Color.Yellow, "offen", "Noch nicht bearbeitet"))
        legend.Entries.Add(New Entry("Done", Color.Green, "fertig", "Abgeschlossen"))
        ' Exist compares IDs case-sensitively, while GetItemByID finds "Done" for "DONE". An
        ' unknown ID gives Nothing.
        Assert.True(legend.Exist("Open"))
        Assert.False(legend.Exist("open"))
        Assert.Equal("Done", legend.Entries.GetItemByID("DONE").ID)
        Assert.Null(legend.Entries.GetItemByID("none"))

        Using control As New ctlLegende()
            control.Legend = legend
            ' The control is 20 high per entry plus 20, which is 60 for two entries.
            Assert.Equal(2 * 20 + 20, control.Height)
        End Using
        Using form As New frmLegend()
            form.Legend = legend
            form.Show()
            Assert.Same(legend, form.Legend)
        End Using
    End Sub

    <Fact>
    Public Sub CalendarWeekSpansSevenDaysFromTheWeeksFirstDay()
        Dim previous = Threading.Thread.CurrentThread.CurrentCulture
        ' German culture uses weeks starting on Monday, with week 1 holding the first Thursday,
        ' and the dd.MM.yyyy date format.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            ' 1 January 2026 is a Thursday, so week 1 starts on Monday 29 December 2025. Two weeks
            ' later, week 3 starts on 12 January.
            Dim week As New Dialog.CalendarWeek(2026, 3)
            Assert.Equal(New Date(2026, 1, 12), week.FirstDate)
            Assert.Equal(New Date(2026, 1, 18), week.LastDate)
            Assert.Equal("KW 3 (12.01.2026 - 18.01.2026)", week.ToString())
            Assert.Equal(New Date(2025, 12, 29), New Dialog.CalendarWeek(2026, 1).FirstDate)
            ' years whose 1 January lies in the previous year's last week, or in week 1
            Assert.Equal(New Date(2021, 1, 4), New Dialog.CalendarWeek(2021, 1).FirstDate)
            Assert.Equal(New Date(2022, 1, 3), New Dialog.CalendarWeek(2022, 1).FirstDate)
            Assert.Equal(New Date(2024, 12, 30), New Dialog.CalendarWeek(2025, 1).FirstDate)
            ' Week 53 of 2026 starts 52 weeks, or 364 days, after 29 December 2025.
            Assert.Equal(New Date(2026, 12, 28), New Dialog.CalendarWeek(2026, 53).FirstDate)
            Assert.Equal(New Date(2023, 1, 2), New Dialog.CalendarWeek(2023, 1).FirstDate)
            ' with week 1 holding 1 January, in a year starting on a Sunday
            Dim firstDayRule As New Globalization.CultureInfo("de-DE")
            ' With the FirstDay rule, week 1 holds 1 January. For 2023, which starts on a Sunday,
            ' week 1 begins on Monday 26 December 2022.
            firstDayRule.DateTimeFormat.CalendarWeekRule = Globalization.CalendarWeekRule.FirstDay
            Threading.Thread.CurrentThread.CurrentCulture = firstDayRule
            Assert.Equal(New Date(2022, 12, 26), New Dialog.CalendarWeek(2023, 1).FirstDate)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = previous
        End Try
    End Sub

End Class
