Imports System.Reflection
Imports C1.Win.C1TrueDBGrid
Imports Monitor = Nova.UI.Extender.ChangeMonitor
Imports Nova.UI.Extender.ControlLock
Imports Nova.UI.FieldSearch
Imports Search = Nova.UI.FieldSearch.FieldSearch
Imports Rad = Telerik.WinControls.UI

''' <summary>
''' ChangeMonitorExtender, ControlLockExtender and the field search.
''' </summary>
Public Class ExtenderTests

    ''' <summary>
    ''' A minimal changes provider for text boxes. It checks that a provider's reports reach the
    ''' monitor only while the monitor observes that provider.
    ''' </summary>
    Private Class TextBoxChanges
        Inherits Monitor.ChangesProvider(Of TextBox)

        Public Sub Observe(box As TextBox)
            ' The test relies on this registration leading to WireOrUnwireEvents below, so that
            ' the box's TextChanged reaches OnHasChanges.
            ObserveControl(box, True)
        End Sub

        Protected Overrides Sub WireOrUnwireEvents(control As TextBox, wire As Boolean)
            ' With wire True, each TextChanged is reported through OnHasChanges with the box as
            ' sender. With wire False, nothing is done here.
            If wire Then AddHandler control.TextChanged, Sub(sender, e) OnHasChanges(sender)
        End Sub
    End Class

    <Fact>
    Public Sub ObservedControlsRaiseChangedAndResetClearsTheState()
        Using form As New Form(), monitor As New Monitor.ChangeMonitorExtender()
            ' The grid gets a column so that a cell of row 0 can be set by its edit.
            Dim grid As New C1TrueDBGrid()
            grid.Columns.Add("Name", "Name")
            Dim spin As New Rad.RadSpinEditor()
            ' Check boxes are on, so checking item 0 of the list, or node 0 of the tree, is the
            ' edit.
            Dim list As New ListView With {.CheckBoxes = True}
            list.Items.Add("a")
            Dim tree As New TreeView With {.CheckBoxes = True}
            tree.Nodes.Add("a")
            ' Two items each give SelectedIndex = 1 something to select for the combo boxes here
            ' and below.
            Dim combo As New ComboBox()
            combo.Items.AddRange({"a", "b"})
            Dim dropDown As New Rad.RadDropDownList()
            dropDown.Items.AddRange({"a", "b"})
            Dim c1Combo As New C1.Win.C1List.C1Combo()
            c1Combo.Items.AddRange({"a", "b"})
            Dim changes As New List(Of Control)
            Dim edits As New Dictionary(Of Control, Action(Of Control)) From {
                {New TextBox(), Sub(c) c.Text = "x"},
                {New CheckBox(), Sub(c) CType(c, CheckBox).Checked = True},
                {New RadioButton(), Sub(c) CType(c, RadioButton).Checked = True},
                {combo, Sub(c) combo.SelectedIndex = 1},
                {New NumericUpDown(), Sub(c) CType(c, NumericUpDown).Value = 5},
                {New DateTimePicker(), Sub(c) CType(c, DateTimePicker).Value = New Date(2020, 1, 1)},
                {list, Sub(c) list.Items(0).Checked = True},
                {tree, Sub(c) tree.Nodes(0).Checked = True},
                {New Nova.UI.DateTextBox(), Sub(c) CType(c, Nova.UI.DateTextBox).Value = New Date(2020, 1, 1)},
                {New Rad.RadTextBoxControl(), Sub(c) c.Text = "x"},
                {New Rad.RadTextBox(), Sub(c) c.Text = "x"},
                {New Rad.RadCheckBox(), Sub(c) CType(c, Rad.RadCheckBox).Checked = True},
                {New Rad.RadRadioButton(), Sub(c) CType(c, Rad.RadRadioButton).Checked = True},
                {spin, Sub(c) spin.Value = 3},
                {dropDown, Sub(c) dropDown.SelectedIndex = 1},
                {New Rad.RadMultiColumnComboBox(), Sub(c) c.Text = "x"},
                {New Rad.RadGridView(), Sub(c) CType(c, Rad.RadGridView)(0, "Name") = "x"},
                {grid, Sub(c) grid.Rows(0).Cells(0).Value = "x"},
                {c1Combo, Sub(c) c1Combo.SelectedIndex = 1}}
            ' Every control is placed on a form that is shown, which creates their handles, before
            ' any is observed or edited.
            For Each control In edits.Keys
                form.Controls.Add(control)
            Next
            form.Show()
            ' Records the control named by each Changed event, in the order the events are raised.
            AddHandler monitor.Changed, Sub(sender, e) changes.Add(e.Control)
            For Each control In edits.Keys
                ' Observation is switched on per control, and GetObserve must report back the same
                ' setting.
                monitor.SetObserve(control, True)
                Assert.True(monitor.GetObserve(control))
            Next
            For Each edit In edits
                Dim before = changes.Count
                edit.Value.Invoke(edit.Key)
                ' An edit may raise more than one event. Only a rise in the count, and the last
                ' control reported, are checked.
                Assert.True(changes.Count > before, edit.Key.GetType().Name & " raised no change")
                Assert.Same(edit.Key, changes.Last())
            Next
            ' mbChanged is non-public and is read through reflection. After the edits it is True,
            ' and Reset must clear it.
            Assert.True(CBool(GetType(Monitor.ChangeMonitorExtender).GetField("mbChanged", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(monitor)))
            monitor.Reset()
            Assert.False(CBool(GetType(Monitor.ChangeMonitorExtender).GetField("mbChanged", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(monitor)))

            ' an unobserved control stays quiet
            Dim quiet = edits.Keys.OfType(Of TextBox)().First()
            ' Switching observation off for one text box silences only that box, so its edit adds
            ' nothing to the cleared list.
            monitor.SetObserve(quiet, False)
            changes.Clear()
            quiet.Text = "y"
            Assert.Empty(changes)

            ' a changes provider reports through the monitor
            Dim provider As New TextBoxChanges()
            ' This box is neither on the form nor observed with SetObserve. Its only route to
            ' Changed is the provider.
            Dim observed As New TextBox()
            provider.Observe(observed)
            monitor.ObserveChangesProvider(provider, True)
            observed.Text = "z"
            Assert.Same(observed, changes.Single())
            ' After unregistering, the next edit leaves the list at its one entry.
            monitor.ObserveChangesProvider(provider, False)
            observed.Text = "w"
            Assert.Single(changes)
        End Using
    End Sub

    <Fact>
    Public Sub LockedControlsAreReadOnlyOrDisabledAndGridsGetTheirPermissionsBack()
        Using form As New Form(), locker As New ControlLockExtender()
            Dim box As New TextBox()
            Dim button As New Button()
            ' The grid starts with add and update allowed and delete refused. Unlocking must give
            ' back exactly these three settings.
            Dim grid As New C1TrueDBGrid With {.AllowAddNew = True, .AllowDelete = False, .AllowUpdate = True}
            form.Controls.AddRange({box, button, grid})
            locker.SetLock(box, True)
            locker.SetLock(button, True)
            ' Locking makes the text box ReadOnly but leaves it Enabled. It disables the button,
            ' and takes add, update and update-on-blur from the grid.
            locker.SetLock(grid, True)
            Assert.True(box.ReadOnly)
            Assert.True(box.Enabled)
            Assert.False(button.Enabled)
            Assert.False(grid.AllowAddNew OrElse grid.AllowUpdate OrElse grid.AllowUpdateOnBlur)

            ' EnableControls lifts every lock and restores the grid's stored permissions.
            ' AllowDelete stays False because it was False before locking.
            locker.EnableControls()
            Assert.True(locker.ControlsEnabled)
            Assert.False(box.ReadOnly)
            Assert.True(button.Enabled)
            Assert.True(grid.AllowAddNew)
            Assert.True(grid.AllowUpdate)
            Assert.False(grid.AllowDelete)

            ' Setting StartLock to Locked locks the controls again straight away.
            locker.StartLock = ControlLockExtender.LockID.Locked
            Assert.False(locker.ControlsEnabled)
            Assert.True(box.ReadOnly)
            ' a grid marked off and on again keeps its permissions
            locker.SetLock(grid, False)
            locker.SetLock(grid, True)
            locker.EnableControls()
            Assert.True(grid.AllowAddNew)
            ' A control never passed to SetLock reports no lock.
            Assert.False(locker.GetLock(New TextBox()))
            ' A plain Component is not extended.
            Assert.False(CType(locker, ComponentModel.IExtenderProvider).CanExtend(New ComponentModel.Component()))
        End Using
    End Sub

    ''' <summary>
    ''' Five names indexed 0 to 4. "ei" occurs in Meier (1) and Meister (3), and "Sch" starts
    ''' Schmidt (2) and Schulze (4).
    ''' </summary>
    Private Shared Function Customers() As DataView
        Dim table As New DataTable()
        table.Columns.Add("Name", GetType(String))
        For Each name In {"Müller", "Meier", "Schmidt", "Meister", "Schulze"}
            table.Rows.Add(name)
        Next
        Return table.DefaultView
    End Function

    <Fact>
    Public Sub SearchFindsByModeAndDirectionAndWrapsAround()
        Dim search As New Search With {.DataView = Customers(), .ColumnName = "Name", .Value = "ei"}
        Dim found As New List(Of Integer)
        Dim noResults As Integer
        ' The handler moves Position to each hit, and the next Search starts from there.
        AddHandler search.RowFound, Sub(sender, e)
                                        found.Add(e.Position)
                                        search.Position = e.Position
                                    End Sub
        AddHandler search.NoResults, Sub() noResults += 1
        ' A Position of -1 lies before row 0, so a downward search begins with row 0.
        search.Position = -1
        search.Comparing = Search.ComparingID.PartOfField
        search.Direction = Search.DirectionID.Downwards
        search.Search()
        search.Search()
        search.Search()
        ' Downwards from -1 the searches find Meier (1), then Meister (3), then wrap past the end
        ' back to Meier (1).
        Assert.Equal({1, 3, 1}, found)

        found.Clear()
        ' Upwards from 1, row 0 does not match. The search wraps to the end, skips Schulze and
        ' finds Meister (3), then goes on up to Meier (1).
        search.Direction = Search.DirectionID.Upwards
        search.Search()
        search.Search()
        Assert.Equal({3, 1}, found)

        found.Clear()
        ' From -1 the beginning match for "Sch" finds Schmidt (2). A whole-field match for
        ' "Schulze" then finds row 4.
        search.Direction = Search.DirectionID.All
        search.Comparing = Search.ComparingID.BeginningOfField
        search.Value = "Sch"
        search.Position = -1
        search.Search()
        search.Comparing = Search.ComparingID.WholeField
        search.Value = "Schulze"
        search.Search()
        Assert.Equal({2, 4}, found)

        ' In WholeField mode no name equals "Sch", so NoResults is raised once and nothing is
        ' added to found.
        search.Value = "Sch"
        search.Search()
        Assert.Equal(1, noResults)

        ' brackets are searched for as they are
        search.Value = "[Sch]"
        ' No name equals the bracketed text either, so NoResults rises to 2.
        search.Search()
        Assert.Equal(2, noResults)
    End Sub

    <Fact>
    Public Sub CtrlFOpensTheSearchWindowOverTheFieldsDataView()
        Using form As New Form(), extender As New FieldSearchExtender()
            Dim box As New TextBox With {.Text = "Schulze"}
            form.Controls.Add(box)
            form.Show()
            extender.SetEnableQuickSearch(box, True)
            extender.SetColumnName(box, "Name")
            extender.SetCaption(box, "Kunde")

            Dim message As String = Nothing
            ' The first Ctrl+F comes before any DataView is set. The extender shows a message and
            ' creates no search window.
            WhenMessageBoxOpens(Sub(shown, text)
                                    message = text
                                    shown.Close()
                                End Sub)
            ' OnKeyDown is called directly with Control+F instead of sending real keystrokes.
            extender.OnKeyDown(box, New KeyEventArgs(Keys.Control Or Keys.F))
            Application.DoEvents()
            Assert.Contains("lässt keine Suche zu", message)
            Assert.Null(extender.FieldSearchForm)

            ' With a DataView in place, the window opens, prefilled with the box's text.
            extender.FieldSearch.DataView = Customers()
            Dim found As Integer = -1
            AddHandler extender.RowFound, Sub(sender, e) found = e.Position
            extender.OnKeyDown(box, New KeyEventArgs(Keys.Control Or Keys.F))
            Dim window = extender.FieldSearchForm
            Activate(window)
            Assert.True(window.Visible)
            Assert.Equal("Suchen in [Kunde]", window.Text)
            Assert.Equal("Schulze", Find(Of TextBox)(window, "txtSearch").Text)
            ' The comparing list's values are the enum's integers. WholeField with "Schulze" finds
            ' row 4.
            Find(Of ComboBox)(window, "cboComparing").SelectedValue = CInt(Search.ComparingID.WholeField)
            Find(Of Button)(window, "cmdSearch").PerformClick()
            Assert.Equal(4, found)

            ' no match: a message unless a NoResults handler suppresses it
            Find(Of TextBox)(window, "txtSearch").Text = "Nobody"
            message = Nothing
            WhenMessageBoxOpens(Sub(shown, text)
                                    message = text
                                    shown.Close()
                                End Sub)
            Find(Of Button)(window, "cmdSearch").PerformClick()
            Application.DoEvents()
            Assert.Contains("keine Treffer", message)
            ' A NoResults handler that sets SuppressMessage stops the message box, so message
            ' stays Nothing.
            AddHandler window.NoResults, Sub(sender, e) e.SuppressMessage = True
            message = Nothing
            Find(Of Button)(window, "cmdSearch").PerformClick()
            Assert.Null(message)
            ' Closing only hides the window. It stays undisposed for the next Ctrl+F.
            window.Close()
            Assert.False(window.Visible)
            Assert.False(window.IsDisposed)

            ' the program's exit is not held up
            Dim exiting As New FormClosingEventArgs(CloseReason.ApplicationExitCall, False)
            ' OnFormClosing is invoked through reflection with ApplicationExitCall as the reason.
            ' Cancel must stay False, unlike a user's close, which only hides the window.
            GetType(Form).GetMethod("OnFormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(window, {exiting})
            Assert.False(exiting.Cancel)
        End Using
    End Sub

End Class
