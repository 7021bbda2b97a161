' Combines a text box, a drop-down date picker and a weekday label into one date entry field that
' also accepts shorthand input. Typed text flows through TextBox_TextChanged into
' SetDateFromTextBox, which sets mDate and mbValidDate; the handler then syncs the picker and
' weekday label and raises ValueChanged. Picker selections and the Value setter write text back
' into the text box, so every change ends in the same TextChanged handler. The flags
' mbChangeIntern, mbChangedByValueProperty and mbTextBoxDateFormatChange stop these paths from
' re-entering each other and suppress tooltips. Whether shorthand numbers mean days or months
' depends on the culture's day/month order, which is read once in the constructor.
Imports Nova.Extensions

Partial Public Class DateTextBox
    Inherits System.Windows.Forms.UserControl
    Implements Extender.ChangeMonitor.IChangeMonitorControl

    Private mbReadonly As Boolean
    Private mbMarkInvalidDate As Boolean
    Private mbShowDateTimePicker As Boolean = True
    Private mbShowWeekDay As Boolean = True
    Private mbShowTime As Boolean
    Private mTextBoxBorderStyle As BorderStyle = Windows.Forms.BorderStyle.Fixed3D

    ''' <summary>
    ''' True when the text parsed to a date, and also when the text is empty (mDate is then
    ''' DateTime.MinValue). The Value getter returns mDate only while this is True.
    ''' </summary>
    Private mbValidDate As Boolean
    ''' <summary>
    ''' Set while the control itself assigns DateTimePicker.Value, so DateTimePicker_ValueChanged
    ''' returns early instead of writing back into Value and the text box.
    ''' </summary>
    Private mbChangeIntern As Boolean
    ''' <summary>
    ''' Set only by text changes made while the text box has focus. TextBox_LostFocus reformats the
    ''' text only when this is set.
    ''' </summary>
    Private mbChangedSinceGotFocus As Boolean
    ''' <summary>
    ''' Set for the duration of the Value setter, so ShowToolTipGood and ShowToolTipBad stay silent
    ''' for programmatic assignments.
    ''' </summary>
    Private mbChangedByValueProperty As Boolean
    ''' <summary>
    ''' Set while TextBox_LostFocus rewrites the text into canonical form, so TextBox_TextChanged
    ''' skips re-parsing and does not raise ValueChanged again.
    ''' </summary>
    Private mbTextBoxDateFormatChange As Boolean

    ''' <summary>
    ''' Separator of the current culture. Every shorthand form in SetDateFromTextBox is matched
    ''' against it.
    ''' </summary>
    Private mstrDateSeparator As String

    Private menDatePattern As DatePatternID

    Private Enum DatePatternID
        ddMM = 1
        MMdd = 2
    End Enum

    ''' <summary>
    ''' Last parsed date. DateTime.MinValue, which equals New DateTime(), marks an empty or rejected
    ''' entry.
    ''' </summary>
    Private mDate As DateTime

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' A Boolean auto property starts as False, and the DefaultValue attribute only informs the
        ' designer, so the SQL Server range check is switched on here.
        CheckForValidSqlServerDateRange = True

        With Globalization.DateTimeFormatInfo.CurrentInfo
            mstrDateSeparator = .DateSeparator
            Dim strShortDate As String = .ShortDatePattern
            ' Picks the shorthand order from the positions of "dd" and "MM" in the short date
            ' pattern. For example, "dd.MM.yyyy" gives 0 < 3, so ddMM; "MM/dd/yyyy" gives 3 < 0 as
            ' false, so MMdd.
            If strShortDate.IndexOf("dd") < strShortDate.IndexOf("MM") Then
                menDatePattern = DatePatternID.ddMM
            Else
                menDatePattern = DatePatternID.MMdd
            End If
        End With
        'Darüber finde ich nicht heraus, ob Jahr Monat Tag auch als Pattern vorhanden ist
    End Sub

#Region "Eventhandler"
    ''' <summary>
    ''' The picker itself is never made read-only. While ReadOnly is set, any user selection is
    ''' reverted to mDate, or to today when mDate is empty. Otherwise the selection goes through the
    ''' Value setter and then back through TextChanged.
    ''' </summary>
    Private Sub DateTimePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker.ValueChanged
        If mbChangeIntern Then
            Return
        End If

        If [ReadOnly] Then
            If mDate <> New DateTime() Then
                DateTimePicker.Value = mDate
            Else
                DateTimePicker.Value = Date.Today
            End If
        Else
            Value = DateTimePicker.Value
        End If
    End Sub

    ''' <summary>
    ''' Forwards keys typed in the inner text box, so handlers attached to this control's KeyDown
    ''' see them.
    ''' </summary>
    Private Sub TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox.KeyDown
        OnKeyDown(e)
    End Sub

    ''' <summary>
    ''' F1 shows examples of every shorthand form accepted by SetDateFromTextBox, each with the date
    ''' it would produce today. Setting Handled stops further help processing.
    ''' </summary>
    Private Sub TextBox_HelpRequested(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles TextBox.HelpRequested
        MsgBox("Beispiel für das Datum " & System.DateTime.Today.ToShortDateString() & "(TT.MM.JJJJ)" & ControlChars.CrLf & _
               "." & ControlChars.Tab & "aktuelles Datum (" & System.DateTime.Today.ToShortDateString() & ")" & ControlChars.CrLf & _
               "7." & ControlChars.Tab & "7. Tag des aktuellen Monat/Jahr (" & New System.DateTime(System.DateTime.Today.Year, System.DateTime.Today.Month, 7) & ")" & ControlChars.CrLf & _
               "7.10" & ControlChars.Tab & "Tag/Monat + aktuelles Jahr (" & New System.DateTime(System.DateTime.Today.Year, 10, 7) & ")" & ControlChars.CrLf & _
               "49" & ControlChars.Tab & "Mittwoch der 49 Kalenderwoche (" & GetWeekDate(49, DayOfWeek.Wednesday) & ")" & ControlChars.CrLf & _
               ".10" & ControlChars.Tab & "1. des angegebenen Monats + aktuellen Jahr (" & New System.DateTime(System.DateTime.Today.Year, 10, 1) & ")" & ControlChars.CrLf & _
               "+/-5" & ControlChars.Tab & "aktuelles Datum +/- 5 Tage (" & System.DateTime.Today.AddDays(5) & ")" & ControlChars.CrLf & _
               "+/-5." & ControlChars.Tab & "aktuelles Datum +/- 5 Wochen (" & System.DateTime.Today.AddDays(35) & ")" & ControlChars.CrLf & _
               "+/-5.." & ControlChars.Tab & "aktuelles Datum +/- 5 Monate (" & System.DateTime.Today.AddMonths(5) & ")", _
               MsgBoxStyle.Information, "Hilfe für die Autovervollständigung")
        hlpevent.Handled = True
    End Sub

    ''' <summary>
    ''' After a focused edit, a valid non-empty entry is rewritten in canonical short date form
    ''' (plus time when ShowTime is set). For example, "7." becomes the full date of the 7th. The
    ''' Finally block clears the guard flag even if the rewrite throws.
    ''' </summary>
    Private Sub TextBox_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox.LostFocus
        AutovervollstaendigungToolTip.Hide(Me)
        If mbChangedSinceGotFocus AndAlso mbValidDate AndAlso Not mDate.Equals(DateTime.MinValue) Then
            Try
                mbTextBoxDateFormatChange = True
                TextBox.Text = mDate.ToShortDateString()
                If mbShowTime Then
                    TextBox.Text &= " " & mDate.ToShortTimeString()
                End If
            Catch ex As Exception
                Throw
            Finally
                mbTextBoxDateFormatChange = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Central handler for every text change, whether typed, set by Value or cleared. It parses the
    ''' text, updates colour, picker and weekday label, and raises ValueChanged.
    ''' </summary>
    Private Sub TextBox_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles TextBox.TextChanged
        Try
            If mbTextBoxDateFormatChange Then Return
            ' Guards the picker assignments below, so DateTimePicker_ValueChanged does not call
            ' the Value setter again and loop.
            mbChangeIntern = True

            SetDateFromTextBox()
            If mbMarkInvalidDate Then
                If mbValidDate Then
                    TextBox.ForeColor = System.Drawing.Color.Black
                Else
                    TextBox.ForeColor = System.Drawing.Color.Red
                End If
            End If

            ' Assigning a value outside MinDate..MaxDate throws on a DateTimePicker, so only
            ' empty-free dates inside that window are pushed to it.
            If mDate.Equals(New DateTime()) = False And mDate >= DateTimePicker.MinDate And mDate <= DateTimePicker.MaxDate Then
                DateTimePicker.Value = mDate
            End If
            If mbShowWeekDay Then
                If mbValidDate AndAlso Not mDate.Equals(New DateTime) Then
                    lblWeekDay.Text = mDate.ToString("ddd")
                Else
                    lblWeekDay.Text = ""
                End If
            End If
            ' Clearing the text parks the picker on its MinDate.
            If String.IsNullOrEmpty(TextBox.Text) Then
                DateTimePicker.Value = DateTimePicker.MinDate
            End If
            ' Programmatic changes while unfocused do not mark the field as edited, so LostFocus
            ' will not reformat them.
            If TextBox.Focused Then
                mbChangedSinceGotFocus = True
            End If
            ' Raised for every parsed change, including invalid text, where Value then returns
            ' DateTime.MinValue.
            RaiseEvent ValueChanged(Me, New EventArgs)
        Catch ex As Exception
            ' Exceptions from parsing or control updates are published here rather than propagated
            ' to the code that changed the text.
            Dim exceptionHandling As New Utility.ExceptionHandler(ex)
            exceptionHandling.Publish()
        Finally
            mbChangeIntern = False
        End Try
    End Sub
#End Region

    <ComponentModel.Browsable(True), ComponentModel.DefaultValue(BorderStyle.Fixed3D)>
    Public Property TextBoxBorderStyle() As BorderStyle
        Get
            Return mTextBoxBorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            ' With no border, the weekday label is aligned to the text box top. Without the
            ' picker, it is placed 20 pixels left of the text box's right edge.
            mTextBoxBorderStyle = value
            TextBox.BorderStyle = value
            If value = BorderStyle.None Then
                lblWeekDay.Top = TextBox.Top
                If Not mbShowDateTimePicker Then
                    lblWeekDay.Left = TextBox.Left + TextBox.Width - 20
                End If
            End If
        End Set
    End Property

    <ComponentModel.Browsable(True), ComponentModel.DefaultValue(False)>
    Public Property MarkInvalidDate() As Boolean
        Get
            Return mbMarkInvalidDate
        End Get
        Set(ByVal Value As Boolean)
            mbMarkInvalidDate = Value
        End Set
    End Property

    <ComponentModel.Browsable(True), ComponentModel.DefaultValue(True)>
    Public Property ShowDateTimePicker() As Boolean
        Get
            ShowDateTimePicker = mbShowDateTimePicker
        End Get
        Set(ByVal Value As Boolean)
            ' SetControls grows or shrinks the control width when the picker's visibility actually
            ' changes.
            mbShowDateTimePicker = Value
            SetControls()
        End Set
    End Property

    <ComponentModel.Browsable(True), ComponentModel.DefaultValue(True)>
    Public Property ShowWeekDay() As Boolean
        Get
            ShowWeekDay = mbShowWeekDay
        End Get
        Set(ByVal Value As Boolean)
            mbShowWeekDay = Value
            SetControls()
        End Set
    End Property

    <ComponentModel.Browsable(True), ComponentModel.DefaultValue(False)>
    Public Property ShowTime() As Boolean
        Get
            ShowTime = mbShowTime
        End Get
        Set(ByVal Value As Boolean)
            ' Only affects formatting in the Value setter and TextBox_LostFocus. Parsing does not
            ' depend on it.
            mbShowTime = Value
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.ReadOnly(True)>
    Public ReadOnly Property ValidDate() As Boolean
        Get
            Return mbValidDate
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public Property ValueNullable As Date?
        Get
            ' Nothing is returned exactly when IsEmptyDate reports the current Value as empty.
            If IsEmptyDate(Value) Then
                Return Nothing
            Else
                Return Value
            End If
        End Get
        Set(ByVal value As Date?)
            ' Nothing becomes New DateTime(), equal to DateTime.MinValue, and is passed to the
            ' Value setter.
            Me.Value = value.GetValueOrDefault()
        End Set
    End Property

    <ComponentModel.Browsable(True), ComponentModel.DefaultValue(GetType(DateTime), "0")>
    Public Property Value() As DateTime
        Get
            ' An invalid entry and an empty entry both read as DateTime.MinValue. Callers must
            ' check ValidDate to tell them apart.
            If ValidDate Then
                Return mDate
            Else
                Return DateTime.MinValue
            End If
        End Get
        Set(ByVal dateValue As DateTime)
            Try
                mbChangedByValueProperty = True
                ' The empty branch sets the state directly and moves the picker to now under
                ' mbChangeIntern. Clearing TextBox.Text still runs TextChanged, which re-parses
                ' the empty text as valid.
                If IsEmptyDate(dateValue) Then
                    Try
                        mDate = DateTime.MinValue
                        TextBox.Text = ""
                        lblWeekDay.Text = ""
                        mbChangeIntern = True
                        DateTimePicker.Value = DateTime.Now
                        mbValidDate = True
                    Catch ex As Exception
                        Throw
                    Finally
                        mbChangeIntern = False
                    End Try
                Else
                    ' mDate is not assigned here. It comes from TextChanged re-parsing the
                    ' formatted text, so the time part is dropped unless ShowTime appends it. With
                    ' ShowTime, TextChanged runs twice.
                    TextBox.Text = dateValue.ToShortDateString()
                    If mbShowTime Then
                        TextBox.Text = TextBox.Text & " " & dateValue.ToShortTimeString
                    End If
                End If
            Catch ex As Exception
                Throw
            Finally
                mbChangedByValueProperty = False
            End Try
        End Set
    End Property

    <ComponentModel.DefaultValue(GetType(Boolean), "False")>
    Public Property [ReadOnly]() As Boolean
        Get
            [ReadOnly] = mbReadonly
        End Get
        Set(ByVal Value As Boolean)
            mbReadonly = Value
            ' Only the text box is made read-only. Picker changes are reverted in
            ' DateTimePicker_ValueChanged instead.
            TextBox.ReadOnly = mbReadonly
        End Set
    End Property

    <ComponentModel.DefaultValue(True)>
    Public Property CheckForValidSqlServerDateRange As Boolean

    Public Event ValueChanged As EventHandler

    Private Function TryParseDatumOhneSeparator(ByVal dateText As String, ByRef [date] As Date) As Boolean
        ' Also sets mbValidDate as a side effect. The fallback applies only to exactly six
        ' characters, inserting the separator at index 2 and then at index 5. With ".", "071024"
        ' becomes "07.1024" and then "07.10.24" before parsing again.
        mbValidDate = DateTime.TryParse(dateText, [date])
        If Not mbValidDate AndAlso dateText.Length = 6 Then
            Dim strAutosizingDate As String = dateText.Insert(2, mstrDateSeparator).Insert(5, mstrDateSeparator)
            mbValidDate = DateTime.TryParse(strAutosizingDate, [date])
        End If
        Return mbValidDate
    End Function

    ''' <summary>
    ''' Checks the SQL Server valid DATE range.
    ''' </summary>
    ''' <returns>false if mDate is out of range</returns>
    Private Function CheckValidSqlServerDateRange() As Boolean
        ' With the check disabled, every parsed date is accepted as is.
        If CheckForValidSqlServerDateRange = False Then Return True

        ' An out-of-range date is cleared to MinValue and marked invalid with a warning tooltip.
        ' Every successful shorthand branch calls this before confirming the date.
        If mDate.IsValidSQLServerDateTime() Then
            Return True
        Else
            ' out of range
            mDate = DateTime.MinValue
            mbValidDate = False
            ShowToolTipBad()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Tries the forms in a fixed order: empty text, full culture parse, a lone separator, signed
    ''' offsets, a bare number, a leading separator and a trailing separator. The first match
    ''' returns; anything left over falls through to the invalid state at the end.
    ''' </summary>
    Private Sub SetDateFromTextBox()
        Dim strTextBoxText As String = TextBox.Text
        ' Empty text is a valid empty date, not an error.
        If strTextBoxText.Length = 0 Then
            mDate = DateTime.MinValue
            mbValidDate = True
            AutovervollstaendigungToolTip.Hide(Me)
            Return
        End If

        mbValidDate = TryParseDatumOhneSeparator(strTextBoxText, mDate)

        If mbValidDate Then
            ' The confirmation tooltip appears only when the input differs from the canonical
            ' form. For example, "7.10.24" shown against the full date.
            If CheckValidSqlServerDateRange AndAlso strTextBoxText <> mDate.ToShortDateString Then
                ShowToolTipGood()
            End If
            Return
        End If

        ' A lone separator means today.
        If strTextBoxText = mstrDateSeparator Then
            mDate = DateTime.Today
            If CheckValidSqlServerDateRange() = False Then Return

            ShowToolTipGood()
            mbValidDate = True
            Return
        End If

        Dim intAddNumber As Integer
        If strTextBoxText.StartsWith("+") OrElse strTextBoxText.StartsWith("-") Then
            ' The double-separator case must be tested before the single-separator case, because
            ' "+5.." also ends in one separator. For "-12..", the length is 5, Substring(1, 2)
            ' gives "12", and the sign is applied from the first character.
            If strTextBoxText.EndsWith(mstrDateSeparator & mstrDateSeparator) AndAlso Integer.TryParse(strTextBoxText.Substring(1, strTextBoxText.Length - 3), intAddNumber) Then
                ' With day-first patterns "+5.." means months and "+5" means days. With
                ' month-first patterns the meanings are swapped, as in the bare-number branch below.
                Select Case menDatePattern
                    Case DatePatternID.ddMM
                        If strTextBoxText.StartsWith("+") Then
                            mDate = DateTime.Today.AddMonths(intAddNumber)
                        Else
                            mDate = DateTime.Today.AddMonths(-1 * intAddNumber)
                        End If
                    Case DatePatternID.MMdd
                        If strTextBoxText.StartsWith("+") Then
                            mDate = DateTime.Today.AddDays(intAddNumber)
                        Else
                            mDate = DateTime.Today.AddDays(-1 * intAddNumber)
                        End If
                End Select

                If CheckValidSqlServerDateRange() = False Then Return

                ShowToolTipGood()
                mbValidDate = True
                Return
            End If
            ' Signed weeks. "+3." takes Substring(1, 1) = "3" and adds 21 days; "-3." subtracts
            ' 21.
            If strTextBoxText.EndsWith(mstrDateSeparator) AndAlso Integer.TryParse(strTextBoxText.Substring(1, strTextBoxText.Length - 2), intAddNumber) Then
                If strTextBoxText.StartsWith("+") Then
                    mDate = DateTime.Today.AddDays(intAddNumber * 7)
                Else
                    mDate = DateTime.Today.AddDays(intAddNumber * -7)
                End If

                If CheckValidSqlServerDateRange() = False Then Return

                ShowToolTipGood()
                mbValidDate = True
                Return
            End If
            ' A bare signed number is days under ddMM and months under MMdd. "-5" parses "5" and
            ' negates it from the sign.
            If Integer.TryParse(strTextBoxText.Substring(1, strTextBoxText.Length - 1), intAddNumber) Then
                Select Case menDatePattern
                    Case DatePatternID.ddMM
                        If strTextBoxText.StartsWith("+") Then
                            mDate = DateTime.Today.AddDays(intAddNumber)
                        Else
                            mDate = DateTime.Today.AddDays(-1 * intAddNumber)
                        End If
                    Case DatePatternID.MMdd
                        If strTextBoxText.StartsWith("+") Then
                            mDate = DateTime.Today.AddMonths(intAddNumber)
                        Else
                            mDate = DateTime.Today.AddMonths(-1 * intAddNumber)
                        End If
                End Select

                If CheckValidSqlServerDateRange() = False Then Return

                ShowToolTipGood()
                mbValidDate = True
                Return
            End If
        End If
        ' With no separator, a plain integer is either 0, meaning an empty date, or a week number
        ' of the current year. For example, "49" gives the Wednesday of week 49.
        If strTextBoxText.IndexOf(mstrDateSeparator) = -1 Then
            'mbValidDate ist False
            If Integer.TryParse(strTextBoxText, intAddNumber) Then
                'Sonderfall Datum = Nothing
                'wird benötigt um ein Datumsfeld im Grid auf leer zu stellen
                If intAddNumber = 0 Then
                    mDate = DateTime.MinValue
                    mbValidDate = True
                    Return
                End If

                'Woche des Jahres
                Try
                    ' GetWeekDate throws when the week exceeds this year's week count. The catch
                    ' shows a warning, and the text then falls through to the invalid state.
                    mDate = GetWeekDate(intAddNumber, DayOfWeek.Wednesday)

                    If CheckValidSqlServerDateRange() = False Then Return

                    ShowToolTipGood()
                    mbValidDate = True
                    Return
                Catch ex As Exception
                    ShowToolTipBad()
                End Try
            End If
        End If

        'Checking: .Monat (1. des Monats im aktuellen Jahr)
        If strTextBoxText.StartsWith(mstrDateSeparator) AndAlso Not strTextBoxText.Substring(1).IndexOf(mstrDateSeparator) > -1 Then
            Dim intMonthOfYear As Integer
            If Integer.TryParse(strTextBoxText.Substring(1), intMonthOfYear) Then
                Select Case menDatePattern
                    Case DatePatternID.ddMM
                        If intMonthOfYear < 1 OrElse intMonthOfYear > 12 Then
                            ShowToolTipBad()
                        Else
                            mDate = New DateTime(DateTime.Today.Year, intMonthOfYear, 1)
                            If CheckValidSqlServerDateRange() = False Then Return

                            ShowToolTipGood()
                            mbValidDate = True
                            Return
                        End If
                    Case DatePatternID.MMdd
                        'Tag/Monat
                        If intMonthOfYear > DateTime.DaysInMonth(DateTime.Today.Year, DateTime.Today.Month) OrElse intMonthOfYear < 1 Then
                            ShowToolTipBad()
                        Else
                            mDate = New DateTime(DateTime.Today.Year, DateTime.Today.Month, intMonthOfYear)
                            If CheckValidSqlServerDateRange() = False Then Return

                            ShowToolTipGood()
                            mbValidDate = True
                            Return
                        End If
                End Select
            End If
        End If

        'Checking: Tag. 25. 2. Aktueller Monat
        Dim intMonth As Integer
        ' A number followed by one separator. Under ddMM, "25." is day 25 of the current month,
        ' and "31." is rejected in a 30-day month. Under MMdd, "10." is the first of October.
        If strTextBoxText.EndsWith(mstrDateSeparator) AndAlso strTextBoxText.IndexOf(mstrDateSeparator) <= strTextBoxText.Length - 1 Then
            If Integer.TryParse(strTextBoxText.Substring(0, strTextBoxText.Length - 1), intMonth) Then
                Select Case menDatePattern
                    Case DatePatternID.ddMM
                        If intMonth > DateTime.DaysInMonth(DateTime.Today.Year, DateTime.Today.Month) _
                        OrElse intMonth < 1 Then
                            ShowToolTipBad()
                        Else
                            mDate = New DateTime(DateTime.Today.Year, DateTime.Today.Month, intMonth)
                            If CheckValidSqlServerDateRange() = False Then Return

                            ShowToolTipGood()
                            mbValidDate = True
                            Return
                        End If
                    Case DatePatternID.MMdd
                        If intMonth < 1 OrElse intMonth > 12 Then
                            ShowToolTipBad()
                        Else
                            mDate = New DateTime(DateTime.Today.Year, intMonth, 1)
                            If CheckValidSqlServerDateRange() = False Then Return

                            ShowToolTipGood()
                            mbValidDate = True
                            Return
                        End If
                End Select
            End If
        End If

        ' Reached by every text that no branch accepted, including out-of-range shorthand after
        ' its warning.
        ShowToolTipBad()
        mDate = DateTime.MinValue
        mbValidDate = False
    End Sub

    ''' <summary>
    ''' Gibt das Datum für eine übergebene Wochennummer zurück
    ''' </summary>
    ''' <param name="pintWeek">Woche des Jahres</param>
    ''' <param name="pDayOfWeek">Name des Wochentages</param>
    ''' <returns>Datum</returns>
    Private Function GetWeekDate(ByVal pintWeek As Integer, ByVal pDayOfWeek As DayOfWeek) As Date
        Dim intWeekOfYear As Integer
        'Wochen des letzten Jahres an das neue Jahr anfügen
        Dim dteYearEnd As DateTime = New DateTime(DateTime.Today.Year, 12, 31)
        Dim calendar As Globalization.Calendar = Globalization.DateTimeFormatInfo.CurrentInfo.Calendar

        ' The week number of 30 December, computed with the culture's week rule and first weekday,
        ' is taken as this year's week count. Larger requests throw a FormatException.
        intWeekOfYear = calendar.GetWeekOfYear(dteYearEnd.AddDays(-1), Globalization.DateTimeFormatInfo.CurrentInfo.CalendarWeekRule, Globalization.DateTimeFormatInfo.CurrentInfo.FirstDayOfWeek)

        If intWeekOfYear < pintWeek Then
            Throw New System.FormatException("Das Jahr " & CStr(DateTime.Today.Year) & " hat maximal " & CStr(intWeekOfYear) & " Kalenderwochen")
        End If

        'Den ersten Tag des Jahres als zweite Woche
        'Da in der ersten Woche meistens das Vorjahr noch drin ist
        'Liefert die Systemfunktion die erste Woche des Vorjahres (=52)
        Dim dteCurrent As New DateTime(DateTime.Today.Year, 1, 1)
        ' Walks forward from 1 January to the first day the calendar reports as week 2. The
        ' stepping below counts from that known week boundary.
        Do
            intWeekOfYear = calendar.GetWeekOfYear(dteCurrent, Globalization.DateTimeFormatInfo.CurrentInfo.CalendarWeekRule, Globalization.DateTimeFormatInfo.CurrentInfo.FirstDayOfWeek)
            If intWeekOfYear = 2 Then Exit Do
            dteCurrent = dteCurrent.AddDays(1)
        Loop

        ' Jumps (week − 2) × 7 days and then steps at most six days to the requested weekday. For
        ' week 49, that is 329 days past the start of week 2, then on to Wednesday.
        dteCurrent = dteCurrent.AddDays((pintWeek - 2) * 7)
        Do
            If calendar.GetDayOfWeek(dteCurrent) = pDayOfWeek Then
                Return dteCurrent
            End If
            dteCurrent = dteCurrent.AddDays(1)
        Loop
    End Function

    Private Sub SetControls()
        ' The inner widths are saved before the control is resized and restored afterwards, so the
        ' text box and picker keep their widths whatever the resize does.
        Dim intSizeWidthTextBox As Integer = TextBox.Size.Width
        Dim intSizeWidthDateTimePicker As Integer = DateTimePicker.Size.Width

        ' The control gains or loses 18 pixels for the picker, and 20 for the weekday label, only
        ' when visibility actually flips. Setting the same value twice therefore does not
        ' accumulate.
        If DateTimePicker.Visible <> mbShowDateTimePicker Then
            If mbShowDateTimePicker Then
                Me.Size = New System.Drawing.Size(Me.Size.Width + 18, Me.Size.Height)
            Else
                Me.Size = New System.Drawing.Size(Me.Size.Width - 18, Me.Size.Height)
            End If
        End If
        DateTimePicker.Visible = mbShowDateTimePicker
        If lblWeekDay.Visible <> mbShowWeekDay Then
            If mbShowWeekDay Then
                Me.Size = New System.Drawing.Size(Me.Size.Width + 20, Me.Size.Height)
            Else
                Me.Size = New System.Drawing.Size(Me.Size.Width - 20, Me.Size.Height)
            End If
        End If
        lblWeekDay.Visible = mbShowWeekDay

        TextBox.Size = New System.Drawing.Size(intSizeWidthTextBox, TextBox.Size.Height)
        DateTimePicker.Size = New System.Drawing.Size(intSizeWidthDateTimePicker, DateTimePicker.Size.Height)

        DrawRand()
    End Sub

    Private Sub DrawRand()
        ' The three labels follow the right edge of the text box, one or two pixels in, and are
        ' shown only together with the picker. This method therefore also runs on resize and on
        ' control creation.
        If ShowDateTimePicker Then
            Label1.Visible = True
            Label2.Visible = True
            Label3.Visible = True
            Label1.Location = New System.Drawing.Point(TextBox.Location.X + TextBox.Size.Width - 1, 2)
            Label2.Location = New System.Drawing.Point(TextBox.Location.X + TextBox.Size.Width - 1, 0)
            Label3.Location = New System.Drawing.Point(TextBox.Location.X + TextBox.Size.Width - 2, 1)
        Else
            Label1.Visible = False
            Label2.Visible = False
            Label3.Visible = False
        End If
    End Sub

    Private Sub ShowToolTipGood()
        ' The tooltip shows the typed text and the resulting date beside the text box for 4
        ' seconds. It stays silent during Value assignments.
        If mbChangedByValueProperty Then Return

        AutovervollstaendigungToolTip.ToolTipIcon = ToolTipIcon.Info
        AutovervollstaendigungToolTip.ToolTipTitle = "Autovervollständigtes Datum"
        AutovervollstaendigungToolTip.Show(TextBox.Text & " --> " & mDate.ToShortDateString(), Me, New Point(TextBox.Left + TextBox.Width + 2, TextBox.Top + 3), 4000)
    End Sub

    Private Sub ShowToolTipBad()
        ' Same placement and duration as the confirmation tooltip, with a warning icon.
        If mbChangedByValueProperty Then Return

        AutovervollstaendigungToolTip.ToolTipIcon = ToolTipIcon.Warning
        AutovervollstaendigungToolTip.ToolTipTitle = "Ungültiges Datum"
        AutovervollstaendigungToolTip.Show("Datum kann nicht interpretiert werden", Me, New Point(TextBox.Left + TextBox.Width + 2, TextBox.Top + 3), 4000)
    End Sub

    'Eventhandler
    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        DrawRand()
    End Sub

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        DrawRand()
    End Sub

    <ComponentModel.Browsable(False), ComponentModel.ReadOnly(True)>
    Public ReadOnly Property ChangeMonitorControl As Extender.ChangeMonitor.Control Implements Extender.ChangeMonitor.IChangeMonitorControl.ChangeMonitorControl
        Get
            ' A new instance is returned on every read of this property.
            Return New Extender.ChangeMonitor.DateTextBox
        End Get
    End Property
End Class
