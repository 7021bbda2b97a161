Imports Nova.UI
Imports Nova.UI.WindowList

''' <summary>
''' WindowManager with its WindowMenue and WindowListView, as a program's MDI main window wires them.
''' </summary>
Public Class WindowListTests

    Private Class GroupedForm
        Inherits Form
        Implements IWindowList

        Private ReadOnly mWindowList As Nova.UI.WindowList.WindowList

        Public Sub New(group As String, title As String)
            ' The form passes itself, its group and its title to its WindowList, and also sets its
            ' own Text to the title, so the caption matches the listed title from the start.
            mWindowList = New Nova.UI.WindowList.WindowList(Me, group, title)
            Text = title
        End Sub

        Public ReadOnly Property WindowList As Nova.UI.WindowList.WindowList Implements IWindowList.WindowList
            Get
                Return mWindowList
            End Get
        End Property
    End Class

    ''' <summary>
    ''' PlainForm does not implement IWindowList; the tests expect such forms to be listed under the
    ''' group "Sonstige" and to be found by type through the selector.
    ''' </summary>
    Public Class PlainForm
        Inherits Form
    End Class

    ''' <summary>
    ''' Flattens the menu two levels deep into "group/window" strings. Top-level items with no
    ''' sub-items, such as the arrange and close commands, are skipped. For example, group
    ''' "Stammdaten" holding "Kunden" yields "Stammdaten/Kunden".
    ''' </summary>
    Private Shared Function Titles(menu As WindowMenue) As List(Of String)
        Return menu.DropDownItems.OfType(Of ToolStripMenuItem)().Where(Function(g) g.DropDownItems.Count > 0) _
            .SelectMany(Function(g) g.DropDownItems.OfType(Of ToolStripMenuItem)().Select(Function(i) g.Text & "/" & i.Text)).ToList()
    End Function

    <Fact>
    Public Sub OpenedWindowsAreListedSortedArrangedAndClosed()
        Using main As New Form With {.IsMdiContainer = True, .Size = New Size(800, 600)}
            Dim menu As New WindowMenue()
            Dim listView As New WindowListView With {.Dock = DockStyle.Left}
            main.Controls.Add(listView)
            main.Show()
            ' The manager is created after the main form is shown, and only then are the menu and
            ' list view attached.
            Dim manager As New WindowManager(main)
            manager.WindowListMenue = menu
            manager.WindowListView = listView

            Dim orders As New GroupedForm("Vorgänge", "Aufträge")
            Dim customers As New GroupedForm("Stammdaten", "Kunden")
            Dim other As New PlainForm With {.Text = "Notizen"}
            manager.OpenMdiChield(orders, FormWindowState.Normal)
            manager.OpenMdiChield(customers, FormWindowState.Normal)
            ' This call passes True rather than a window state; the assertion further down still
            ' expects this window to be Normal.
            manager.OpenMdiChield(other, True)
            ' Pumps queued window messages so that activation and list updates have happened
            ' before asserting.
            Application.DoEvents()

            ' Groups are expected in name order, with the ungrouped PlainForm under "Sonstige",
            ' which sorts before "Stammdaten" and "Vorgänge".
            Assert.Equal({"Sonstige/Notizen", "Stammdaten/Kunden", "Vorgänge/Aufträge"}, Titles(menu))
            Dim lv = Find(Of ListView)(listView, "lvWindow")
            ' The list view shows windows in the same group order as the menu; item 1 must carry
            ' the "Stammdaten" group header.
            Assert.Equal({"Notizen", "Kunden", "Aufträge"}, lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
            Assert.Equal("Stammdaten", lv.Items(1).Group.Header)
            Assert.Equal(FormWindowState.Normal, other.WindowState)

            ' the active window is checked in the menu and red in the list
            customers.Activate()
            Application.DoEvents()
            Assert.Same(customers, manager.ActiveWindow)
            ' Menu items and list items are matched to windows through their Tag, which holds the
            ' form itself.
            Dim customerItem = menu.DropDownItems.OfType(Of ToolStripMenuItem)().SelectMany(Function(g) g.DropDownItems.OfType(Of ToolStripMenuItem)()).First(Function(i) i.Tag Is customers)
            Assert.True(customerItem.Checked)
            Assert.Equal(Color.Red, lv.Items.Cast(Of ListViewItem)().First(Function(i) i.Tag Is customers).ForeColor)

            ' a changed title follows in both lists, and the selector finds windows by type
            customers.WindowList.Title = "Kundenliste"
            Assert.Contains("Stammdaten/Kundenliste", Titles(menu))
            Assert.Same(other, manager.Selector.ByType(Of PlainForm)())
            ' A selector over an empty list, called with True, is still expected to return a
            ' PlainForm instance.
            Assert.IsType(Of PlainForm)(New WindowSelector(New List(Of Form)).ByType(GetType(PlainForm), True))

            ' arranging, then closing one and all
            ClickMenu(menu, "Fenster vertikal anordnen")
            ' After vertical tiling inside the 800x600 client area, each window should be taller
            ' than the other is wide.
            Assert.True(orders.Height > customers.Width)
            other.Close()
            Application.DoEvents()
            Assert.Equal(2, manager.MdiChildren.Count)
            Assert.Equal(2, lv.Items.Count)
            ClickMenu(menu, "Alle Fenster schließen")
            Application.DoEvents()
            Assert.Empty(manager.MdiChildren)
            Assert.Empty(Titles(menu))
            Assert.Empty(lv.Items)
            ' Closing all windows is expected to dispose them, not merely hide them.
            Assert.True(orders.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAWindowBringsItForward()
        Using main As New Form With {.IsMdiContainer = True, .Size = New Size(800, 600)}
            Dim menu As New WindowMenue()
            Dim listView As New WindowListView With {.Dock = DockStyle.Left}
            main.Controls.Add(listView)
            main.Show()
            Dim manager As New WindowManager(main) With {.WindowListMenue = menu, .WindowListView = listView}
            Dim first As New PlainForm With {.Text = "A"}
            Dim second As New PlainForm With {.Text = "B"}
            manager.OpenMdiChield(first, FormWindowState.Normal)
            manager.OpenMdiChield(second, FormWindowState.Normal)
            Application.DoEvents()

            ' the chosen window alone is checked in the menu and red in the list
            Dim lv = Find(Of ListView)(listView, "lvWindow")
            ' Reads the active window three ways: ActiveMdiChild, the checked menu item and the
            ' red list item. Single throws when none or more than one is marked, so the check also
            ' proves that exactly one window is highlighted.
            Dim marked = Function() As Form()
                             Dim checkedForm = menu.DropDownItems.OfType(Of ToolStripMenuItem)().SelectMany(Function(g) g.DropDownItems.OfType(Of ToolStripMenuItem)()).Single(Function(i) i.Checked).Tag
                             Return {main.ActiveMdiChild, CType(checkedForm, Form), CType(lv.Items.Cast(Of ListViewItem)().Single(Function(i) i.ForeColor = Color.Red).Tag, Form)}
                         End Function
            ClickMenu(menu, "A")
            Application.DoEvents()
            Assert.Equal({first, first, first}, marked())

            ' Selecting a list item should activate its window, just as clicking its menu entry
            ' does.
            lv.Items.Cast(Of ListViewItem)().First(Function(i) i.Tag Is second).Selected = True
            Application.DoEvents()
            Assert.Equal({second, second, second}, marked())
        End Using
    End Sub

    ''' <summary>
    ''' Searches top-level items first, then the window entries under them, and clicks the first
    ''' whose text matches. First throws when no item has that text.
    ''' </summary>
    Private Shared Sub ClickMenu(menu As WindowMenue, text As String)
        Dim items = menu.DropDownItems.OfType(Of ToolStripMenuItem)().ToList()
        items.AddRange(items.SelectMany(Function(g) g.DropDownItems.OfType(Of ToolStripMenuItem)()).ToList())
        items.First(Function(i) i.Text = text).PerformClick()
    End Sub

End Class
