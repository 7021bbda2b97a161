' Builds a Windows menu whose drop-down holds one submenu per window group, with an entry per
' visible window, followed by fixed commands to tile, cascade or close all windows. Assigning
' Children discards the whole drop-down and rebuilds it, while RefreshWindowItem relabels one
' window's entry in place. Every entry shares one Click handler, which tells commands from windows
' by their Tag. MDIForm must be set before a layout command is clicked, and AlleFensterSchliesend
' reports True while close-all runs so that callers can postpone their own rebuilds.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace WindowList
  Public Class WindowMenue
    Inherits ToolStripMenuItem

    Private mbAlleFensterSchliesend As Boolean
    Private mChildren As Generic.List(Of Form)
    ''' <summary>
    ''' The parent form is held weakly; the MDIForm getter throws if it was never set, because
    ''' mMDIForm is then Nothing.
    ''' </summary>
    Private mMDIForm As WeakReference
    Private mActiveWindow As WeakReference

    <Browsable(False), [ReadOnly](True)> _
    Public Property MDIForm() As Form

      Get
        Return CType(mMDIForm.Target, Form)
      End Get
      Set(ByVal value As Form)
        mMDIForm = New WeakReference(value)
      End Set
    End Property
    <Browsable(False), [ReadOnly](True)> _
      Public Property Children() As Generic.List(Of Form)
      Get
        Return mChildren
      End Get
      Set(ByVal value As Generic.List(Of Form))
        ' The list is kept by reference, so when AlleFensterSchließen removes windows from it, the
        ' caller's list changes too.
        mChildren = value
        SetWindowListMenue()
      End Set
    End Property

    <Browsable(False), [ReadOnly](True)> _
    Public ReadOnly Property AlleFensterSchliesend() As Boolean

      Get
        Return mbAlleFensterSchliesend
      End Get
    End Property

    <Browsable(False), [ReadOnly](True)> _
    Public Property ActiveWindow() As Form
      Get
        If mActiveWindow Is Nothing Then Return Nothing
        Return DirectCast(mActiveWindow.Target, Form)
      End Get
      Set(ByVal value As Form)
        mActiveWindow = New WeakReference(value)
      End Set
    End Property

    ''' <summary>
    ''' Works out the form's current title and group once, then searches each group submenu for the
    ''' entry tagged with that form.
    ''' </summary>
    Public Sub RefreshWindowItem(ByVal pForm As Form)
      Dim Text As String
      Dim Group As String
      If WindowList.ImplementsIWindowList(pForm.GetType) Then
        With DirectCast(pForm, IWindowList)
          Group = .WindowList.Group
          Text = .WindowList.Title
        End With
      Else
        Text = pForm.Text
        Group = "Sonstige"
      End If

      For Each GroupItem As ToolStripItem In Me.DropDownItems
        If TypeOf GroupItem Is ToolStripMenuItem Then
          For Each MenuItem As ToolStripItem In DirectCast(GroupItem, ToolStripMenuItem).DropDownItems
            If (MenuItem.Tag IsNot Nothing) AndAlso (MenuItem.Tag Is pForm) Then
              MenuItem.Text = Text
              ' Renames the whole submenu, so every window in that group appears under the new
              ' name without being regrouped.
              GroupItem.Text = Group
            End If
          Next
        End If
      Next
    End Sub

    ''' <summary>
    ''' As in the list view, a new submenu starts whenever the group name differs from the previous
    ''' visible window's, so the order of mChildren decides how windows are grouped.
    ''' </summary>
    Private Sub SetWindowListMenue()
      Dim Text As String
      Dim GroupName As String
      Dim Group As ToolStripMenuItem = Nothing
      ClearItems()
      For Each Child As Form In mChildren
        If Child.Visible = True Then
          If WindowList.ImplementsIWindowList(Child.GetType) Then
            With DirectCast(Child, IWindowList)
              GroupName = .WindowList.Group
              Text = .WindowList.Title
            End With
          Else
            Text = Child.Text
            GroupName = "Sonstige"
          End If
          If (Group Is Nothing) OrElse _
              (Group.Text <> GroupName) Then
            Group = New ToolStripMenuItem
            Group.Text = GroupName
            Me.DropDownItems.Add(Group)
          End If
          Dim MenuItem As ToolStripMenuItem
          MenuItem = New ToolStripMenuItem
          MenuItem.Text = Text
          ' The active window gets a check mark instead of its icon; every other entry gets a new
          ' bitmap made from the window's icon.
          If Child Is ActiveWindow Then
            MenuItem.Checked = True
          Else
            MenuItem.Image = Child.Icon.ToBitmap
          End If

          MenuItem.Tag = Child
          AddHandler MenuItem.Click, AddressOf MenuItemClick
          Group.DropDownItems.Add(MenuItem)
        End If
      Next
      ' The separator is added only when at least one window entry exists, so an empty list starts
      ' directly with the commands.
      If Me.DropDownItems.Count > 0 Then
        Me.DropDownItems.Add(New ToolStripSeparator)
      End If
      Group = New ToolStripMenuItem
      Group.Text = "Fenster horizontal anordnen"
      Group.Tag = "HORIZONTAL"
      Me.DropDownItems.Add(Group)
      AddHandler Group.Click, AddressOf MenuItemClick

      Group = New ToolStripMenuItem
      Group.Text = "Fenster vertikal anordnen"
      Group.Tag = "VERTIKAL"
      Me.DropDownItems.Add(Group)
      AddHandler Group.Click, AddressOf MenuItemClick

      Group = New ToolStripMenuItem
      Group.Text = "Fenster überlappend anordnen"
      Group.Tag = "UEBERLAPPEND"
      Me.DropDownItems.Add(Group)
      AddHandler Group.Click, AddressOf MenuItemClick

      Me.DropDownItems.Add(New ToolStripSeparator)
      Group = New ToolStripMenuItem
      Group.Text = "Alle Fenster schließen"
      Group.Tag = "FENSTERSCHLIESSEN"
      Me.DropDownItems.Add(Group)
      AddHandler Group.Click, AddressOf MenuItemClick

    End Sub

    ''' <summary>
    ''' Unhooks Click from the command items, which are the only top-level items with a Tag, and
    ''' from every window entry before clearing, so that discarded items keep no delegate to this
    ''' menu.
    ''' </summary>
    Private Sub ClearItems()
      For Each GroupItem As ToolStripItem In Me.DropDownItems
        If (GroupItem.Tag IsNot Nothing) Then RemoveHandler GroupItem.Click, AddressOf MenuItemClick
        If TypeOf GroupItem Is ToolStripMenuItem Then
          For Each MenuItem As ToolStripItem In DirectCast(GroupItem, ToolStripMenuItem).DropDownItems
            RemoveHandler MenuItem.Click, AddressOf MenuItemClick
            ' The window's icon bitmap was made for this item alone.
            If MenuItem.Image IsNot Nothing Then MenuItem.Image.Dispose()
          Next
        End If
      Next

      Me.DropDownItems.Clear()
    End Sub

    ''' <summary>
    ''' Closes windows one by one from the head of the shared list, removing each window before
    ''' Close so that every pass shrinks the list. The drop-down is rebuilt once afterwards, and
    ''' Finally clears the flag even if a close throws.
    ''' </summary>
    Private Sub AlleFensterSchließen()
      Try
        mbAlleFensterSchliesend = True
        Do While mChildren.Count > 0
          Dim Child As Form = mChildren(0)
          mChildren.Remove(Child)
          Child.Close()
        Loop
        SetWindowListMenue()
      Catch ex As Exception
        Dim myExceptionHandler As New Utility.ExceptionHandler(ex)
        myExceptionHandler.Publish()
      Finally
        mbAlleFensterSchliesend = False
      End Try
    End Sub


    Private Sub MenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
      Try
        Cursor.Current = Cursors.WaitCursor
        Dim MenuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)

        ' Select Case True runs the first case that is True. Is compares references, and these
        ' match because identical literals in one assembly share a single interned string. A
        ' window entry carries its Form as Tag, matches none of these cases and is activated.
        Select Case (True)
          Case MenuItem.Tag Is "FENSTERSCHLIESSEN"
            AlleFensterSchließen()
          Case MenuItem.Tag Is "HORIZONTAL"
            MDIForm.LayoutMdi(MdiLayout.TileHorizontal)
          Case MenuItem.Tag Is "VERTIKAL"
            MDIForm.LayoutMdi(MdiLayout.TileVertical)
          Case MenuItem.Tag Is "UEBERLAPPEND"
            MDIForm.LayoutMdi(MdiLayout.Cascade)
          Case Else
            DirectCast(MenuItem.Tag, Form).Activate()
        End Select
      Catch ex As Exception
        Dim myExceptionHandler As New Utility.ExceptionHandler(ex)
        myExceptionHandler.Publish()
      End Try
    End Sub
  End Class

  End Namespace
