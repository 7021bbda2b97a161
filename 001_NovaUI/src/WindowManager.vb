' Keeps the list of MDI child windows opened through it and mirrors that list into an optional
' Windows menu and an optional window list view. Opening a window subscribes to its close,
' visibility and title events, adds it, sorts the list and rebuilds both views; closing a window
' unsubscribes and rebuilds again. Activation in the parent updates the active window before the
' rebuild, and a title change only relabels one entry. The same list object is handed to the views
' and to WindowSelector, so all of them see each addition and removal.
Imports System.Collections.Generic
Imports System.Windows.Forms

Imports Nova.UI.WindowList

''' <summary>
''' Numbering starts at 1, so the default value 0 names no member.
''' </summary>
Public Enum PendingChangesResult
  ActionCancelled = 1
  ChangesSavedSucessfully = 2
  ChangesDiscarded = 3
  DataUnchanged = 4
End Enum

Namespace Extender.ChangeMonitor

  Public Interface IChangeMonitorControl

    ReadOnly Property ChangeMonitorControl() As Control

  End Interface

  Public Interface IChangesProvider
    Event HasChanged As EventHandler(Of ObjectChangedEventArgs)
  End Interface
End Namespace

Namespace WindowList
  ''' <summary>
  ''' Windows implementing this supply the title and group shown in the menu and list view, and the
  ''' TextChange event of their WindowList triggers a relabel.
  ''' </summary>
  Public Interface IWindowList
    ReadOnly Property WindowList() As WindowList
  End Interface
End Namespace

Public Class WindowManager
  Private mMDIForm As WeakReference
  Private mActiveWindow As WeakReference
  Private mWindowMenue As WindowList.WindowMenue
  Private mWindowListView As WindowList.WindowListView
  Private mChildren As Generic.List(Of Form)
  Private mWindowSelector As WindowSelector

  ''' <summary>
  ''' Subscribes to the parent's MdiChildActivate to follow the active window; the selector receives
  ''' mChildren itself, not a copy.
  ''' </summary>
  Public Sub New(ByVal pMDIForm As Form)
    mChildren = New Generic.List(Of Form)
    mMDIForm = New WeakReference(pMDIForm)
    AddHandler MDIForm.MdiChildActivate, AddressOf MdiChildActivate
    mWindowSelector = New WindowSelector(MdiChildren)
  End Sub

  Public ReadOnly Property MDIForm() As Form
    Get
      Return CType(mMDIForm.Target, Form)
    End Get
  End Property

  Public Property WindowListMenue() As WindowList.WindowMenue
    Get
      Return mWindowMenue
    End Get
    Set(ByVal value As WindowList.WindowMenue)
      mWindowMenue = value
      ' Hands the parent to the menu before the rebuild, because its layout commands call
      ' LayoutMdi on it.
      mWindowMenue.MDIForm = MDIForm
      SetWindowList()
    End Set
  End Property

  Public Property WindowListView() As WindowList.WindowListView
    Get
      Return mWindowListView
    End Get
    Set(ByVal value As WindowList.WindowListView)
      mWindowListView = value
      SetWindowList()
    End Set
  End Property

  Public ReadOnly Property ActiveWindow() As Form
    Get
      If mActiveWindow Is Nothing Then Return Nothing
      Return DirectCast(mActiveWindow.Target, Form)
    End Get
  End Property

  Public ReadOnly Property MdiChildren() As Generic.List(Of Form)
    Get
      Return mChildren
    End Get
  End Property

  Public ReadOnly Property Selector() As WindowSelector
    Get
      Return mWindowSelector
    End Get
  End Property

  Private Sub MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      ' The sender is the MDI parent; when no child is active, ActiveMdiChild is Nothing and
      ' ActiveWindow then returns Nothing.
      mActiveWindow = New WeakReference(DirectCast(sender, Form).ActiveMdiChild)
      SetWindowList()
    Catch ex As Exception
      Dim myExceptionHandler As New Utility.ExceptionHandler(ex)
      myExceptionHandler.Publish()
    End Try
  End Sub
  Private Sub OnVisibleChanged(ByVal sender As Object, ByVal e As EventArgs)
    Try
      ' Only showing a window triggers a rebuild; hiding one leaves the views unchanged until the
      ' next rebuild, which skips hidden windows.
      If CType(sender, Form).Visible = False Then Exit Sub
      SetWindowList()
    Catch ex As Exception
      Dim myExceptionHandler As New Utility.ExceptionHandler(ex)
      myExceptionHandler.Publish()
    End Try
  End Sub

  Private Sub OnFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
    Try
      ' Undoes what OpenMdiChield attached; Remove just returns False when close-all has already
      ' taken the window out of the list.
      mChildren.Remove(DirectCast(sender, Form))
      RemoveHandler DirectCast(sender, Form).FormClosed, AddressOf OnFormClosed
      RemoveHandler DirectCast(sender, Form).VisibleChanged, AddressOf OnVisibleChanged
      If WindowList.WindowList.ImplementsIWindowList(sender.GetType) Then
        RemoveHandler DirectCast(sender, IWindowList).WindowList.TextChange, AddressOf TextChange
      End If
      ' During close-all the menu and the list are rebuilt once, when the last window has closed.
      If (mWindowMenue Is Nothing) OrElse (mWindowMenue.AlleFensterSchliesend = False) OrElse (mChildren.Count = 0) Then
        SetWindowList()
      End If
    Catch ex As Exception
      Dim myExceptionHandler As New Utility.ExceptionHandler(ex)
      myExceptionHandler.Publish()
    End Try
  End Sub

  Private Sub TextChange(ByVal sender As Object, ByVal e As EventArgs)
    Try
      ' The sender is the window's WindowList object; its Form is the window whose entry is
      ' relabelled in place, without re-sorting.
      RefreshWindowItem(DirectCast(sender, WindowList.WindowList).Form)
    Catch ex As Exception
      Dim myExceptionHandler As New Utility.ExceptionHandler(ex)
      myExceptionHandler.Publish()
    End Try
  End Sub

  Public Sub OpenMdiChield(ByVal pfrmMdiChild As Form)
    OpenMdiChield(pfrmMdiChild, System.Windows.Forms.FormWindowState.Maximized)
  End Sub
  ''' <summary>
  ''' The new window takes the active window's state when asked to and a window is active, else
  ''' it opens Maximized.
  ''' </summary>
  Public Sub OpenMdiChield(ByVal pfrmMdiChild As Form, ByVal pGetWindowStateFromActiveWindow As Boolean)
    If ActiveWindow Is Nothing OrElse Not pGetWindowStateFromActiveWindow Then
      OpenMdiChield(pfrmMdiChild, System.Windows.Forms.FormWindowState.Maximized)
    Else
      OpenMdiChield(pfrmMdiChild, ActiveWindow.WindowState)
    End If
  End Sub

  Public Sub OpenMdiChield(ByVal pfrmMdiChild As Form, ByVal pFormWindowState As System.Windows.Forms.FormWindowState)
    ' A window that is already managed is only shown and brought to the front; it is not
    ' subscribed again or re-sorted.
    For Each Window As Form In mChildren
      If Window Is pfrmMdiChild Then
        Window.Show()
        Window.Activate()
        SetWindowList()
        Exit Sub
      End If
    Next

    ' Setzen der Eventhandler
    AddHandler pfrmMdiChild.FormClosed, AddressOf OnFormClosed
    AddHandler pfrmMdiChild.VisibleChanged, AddressOf OnVisibleChanged
    pfrmMdiChild.MdiParent = MDIForm

    ' Anzeigen
    pfrmMdiChild.Show()
    ' A form that sets DialogResult to Cancel while being shown is closed at once and never added;
    ' the FormClosed handler attached above then removes its handlers again.
    If pfrmMdiChild.DialogResult = Windows.Forms.DialogResult.Cancel Then
      pfrmMdiChild.Close()
      Exit Sub
    End If

    ' WindowState setzen
    pfrmMdiChild.WindowState = pFormWindowState

    ' Eintragen in die MdiChildren
    mChildren.Add(pfrmMdiChild)
    If WindowList.WindowList.ImplementsIWindowList(pfrmMdiChild.GetType) Then
      AddHandler DirectCast(pfrmMdiChild, IWindowList).WindowList.TextChange, AddressOf TextChange
    End If

    ' Aktualisieren
    mChildren.Sort(New WindowList.WindowListSort)
    SetWindowList()

  End Sub

  Private Sub SetWindowList()
    If Not (mWindowMenue Is Nothing) Then
      ' ActiveWindow is set first because assigning Children rebuilds the view, and the rebuild
      ' reads ActiveWindow to mark the active window.
      mWindowMenue.ActiveWindow = ActiveWindow
      mWindowMenue.Children = mChildren
    End If
    If Not (mWindowListView Is Nothing) Then
      mWindowListView.ActiveWindow = ActiveWindow
      mWindowListView.Children = mChildren
    End If
  End Sub

  Private Sub RefreshWindowItem(ByVal pForm As Form)
    If Not (mWindowMenue Is Nothing) Then mWindowMenue.RefreshWindowItem(pForm)
    If Not (mWindowListView Is Nothing) Then mWindowListView.RefreshWindowItem(pForm)
  End Sub

End Class

''' <summary>
''' Looks up an open window by its exact runtime type in the list it was given; subclasses do not
''' match, and the first match in list order wins.
''' </summary>
Public Class WindowSelector
  Private mForms As Generic.List(Of Form)

  Public Sub New(ByVal pForms As Generic.List(Of Form))
    mForms = pForms
  End Sub

  Public Function ByType(Of T As Form)() As T
    Return ByType(Of T)(False)
  End Function

  Public Function ByType(Of T As Form)(ByVal createNewIfNecessary As Boolean) As T
    Return CType(ByType(GetType(T), createNewIfNecessary), T)
  End Function

  Public Function ByType(ByVal type As Type) As Form
    Return ByType(type, False)
  End Function

  Public Function ByType(ByVal type As Type, ByVal createNewIfNecessary As Boolean) As Form
    For Each f In mForms
      If f.GetType Is type Then
        Return f
      End If
    Next
    If createNewIfNecessary Then
      ' A window created here is only constructed through its parameterless constructor; it is not
      ' opened or added to the list.
      Return CType(Activator.CreateInstance(type), Form)
    Else
      Return Nothing
    End If
  End Function

End Class
