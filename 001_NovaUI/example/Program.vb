Imports Nova.UI
Imports Nova.UI.WindowList
Imports Nova.UI.Controls

Imports Nova.UI.FieldSearch

''' <summary>
''' A short example of the NovaUI library: an MDI main window whose WindowManager drives a window
''' menu and a window list, and two child windows with some of the library's controls.
''' </summary>
Public Module Program

    ''' <summary>
    ''' EnableVisualStyles has to run before any control is created, and MainForm and all its
    ''' controls are only built in the argument of the next line.
    ''' </summary>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New MainForm())
    End Sub

End Module

Public Class MainForm
    Inherits Form

    Private ReadOnly mWindowManager As WindowManager
    ''' <summary>
    ''' This panel is shared with the child windows: OpenCustomers wires CustomerForm.Edited to
    ''' write its text here.
    ''' </summary>
    Private ReadOnly mStatus As New StatusPanel With {.Dock = DockStyle.Bottom, .Caption = "Bereit"}

    Public Sub New()
        Text = "NovaUI Example"
        ' This lets the form host the child windows that OpenCustomers and OpenPeriod open.
        IsMdiContainer = True
        Size = New Size(900, 600)
        Dim menu As New MenuStrip()
        Dim fileMenu As New ToolStripMenuItem("&Datei")
        fileMenu.DropDownItems.Add("&Kunden", Nothing, Sub() OpenCustomers())
        fileMenu.DropDownItems.Add("&Zeitraum", Nothing, Sub() OpenPeriod())
        fileMenu.DropDownItems.Add("&Info", Nothing, Sub() ShowInfo())
        fileMenu.DropDownItems.Add("&Beenden", Nothing, Sub() Close())
        Dim windowMenu As New WindowMenue() With {.Text = "&Fenster"}
        menu.Items.Add(fileMenu)
        menu.Items.Add(windowMenu)
        MainMenuStrip = menu
        Dim windowList As New WindowListView() With {.Dock = DockStyle.Left, .Width = 200}
        ' For docking, the control added last is laid out first. So the menu takes the full top
        ' width, the status panel the full bottom width, and the window list fills the left side
        ' between them.
        Controls.Add(windowList)
        Controls.Add(mStatus)
        Controls.Add(menu)

        ' The manager is created only after the menu and the list exist, because they are handed
        ' to it in the next two lines.
        mWindowManager = New WindowManager(Me)
        mWindowManager.WindowListMenue = windowMenu
        mWindowManager.WindowListView = windowList
    End Sub

    ''' <summary>
    ''' The children are opened here, once the main window is on screen, so both appear inside a
    ''' visible MDI parent.
    ''' </summary>
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        OpenCustomers()
        OpenPeriod()
    End Sub

    Private Sub OpenCustomers()
        ' Edited carries the customer window's caption, so the status reads that caption followed
        ' by " geändert".
        Dim customers As CustomerForm = mWindowManager.Selector.ByType(Of CustomerForm)(True)
        AddHandler customers.Edited, Sub(name) mStatus.StatusText = name & " geändert"
        mWindowManager.OpenMdiChield(customers, FormWindowState.Normal)
    End Sub

    Private Sub OpenPeriod()
        mWindowManager.OpenMdiChield(mWindowManager.Selector.ByType(Of PeriodForm)(True), FormWindowState.Normal)
    End Sub

    ''' <summary>
    ''' ShowDialog(Me) makes the main form the dialog's owner; Using disposes the dialog after the
    ''' modal call returns.
    ''' </summary>
    Private Sub ShowInfo()
        Using info As New InfoDialog()
            info.CustomPart = "Beispielprogramm der NovaUI-Bibliothek"
            info.ShowDialog(Me)
        End Using
    End Sub

End Class

''' <summary>
''' Customers: a name field searchable with Ctrl+F, a birthday, and a change monitor.
''' </summary>
Public Class CustomerForm
    Inherits Form
    Implements IWindowList

    Private ReadOnly mWindowList As WindowList
    Private ReadOnly mChangeMonitor As New Extender.ChangeMonitor.ChangeMonitorExtender()
    Private ReadOnly mFieldSearch As New FieldSearchExtender()
    Private ReadOnly txtName As New TextBox With {.Location = New Point(100, 12), .Width = 200, .Name = "txtName"}
    Private ReadOnly dtbBirthday As New DateTextBox With {.Location = New Point(100, 40), .Name = "dtbBirthday"}

    Public Event Edited(name As String)

    Public Sub New()
        Size = New Size(360, 140)
        ' The caption is taken from the WindowList's Title, so the caption shown here matches the
        ' title the WindowList was given.
        mWindowList = New WindowList(Me, "Stammdaten", "Kunden")
        Text = mWindowList.Title
        Controls.Add(New Label With {.Text = "Name:", .Location = New Point(12, 15), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Geburtstag:", .Location = New Point(12, 43), .AutoSize = True})
        Controls.Add(txtName)
        Controls.Add(dtbBirthday)

        ' An in-memory table; the search runs over its DefaultView, and the RowFound handler reads
        ' from that same view, so each position refers to the view's row order.
        Dim customers As New DataTable()
        customers.Columns.Add("Name", GetType(String))
        For Each name As String In {"Müller", "Meier", "Schmidt", "Schulze"}
            customers.Rows.Add(name)
        Next
        mFieldSearch.FieldSearch.DataView = customers.DefaultView
        mFieldSearch.SetEnableQuickSearch(txtName, True)
        mFieldSearch.SetColumnName(txtName, "Name")
        ' On a hit, the search position moves to the found row and its name is copied into the
        ' box; e.Position indexes customers.DefaultView.
        AddHandler mFieldSearch.RowFound, Sub(sender, e)
                                              mFieldSearch.FieldSearch.Position = e.Position
                                              txtName.Text = CStr(customers.DefaultView(e.Position)("Name"))
                                          End Sub

        ' Both editors are observed. Any change raises Changed, which is passed on as Edited with
        ' the form's caption rather than with the edited value.
        mChangeMonitor.SetObserve(txtName, True)
        mChangeMonitor.SetObserve(dtbBirthday, True)
        AddHandler mChangeMonitor.Changed, Sub(sender, e) RaiseEvent Edited(Text)
    End Sub

    Public ReadOnly Property WindowList As WindowList Implements IWindowList.WindowList
        Get
            Return mWindowList
        End Get
    End Property

End Class

''' <summary>
''' A period with its calendar-week button, and a status panel that runs while it is being chosen.
''' </summary>
Public Class PeriodForm
    Inherits Form

    ''' <summary>
    ''' ShowKw turns on the calendar-week button of the period control.
    ''' </summary>
    Private ReadOnly dspPeriod As New Datespan With {.Location = New Point(12, 12), .ShowKw = True}
    Private ReadOnly mStatus As New StatusPanel With {.Dock = DockStyle.Bottom, .Caption = "Zeitraum"}

    Public Sub New()
        Text = "Zeitraum"
        Size = New Size(360, 240)
        Controls.Add(dspPeriod)
        Controls.Add(mStatus)
        ' The handler ignores its arguments and rebuilds the text from Von and Bis each time the
        ' period changes.
        AddHandler dspPeriod.ValueChanged, Sub() mStatus.StatusText = dspPeriod.Von & " - " & dspPeriod.Bis
    End Sub

End Class
