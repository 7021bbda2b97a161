' Base for extender components that watch controls of type TControl and report their changes
' through HasChanged, which ChangeMonitorExtender subscribes to via ObserveChangesProvider.
' Derived classes hook concrete events in WireOrUnwireEvents and call OnHasChanges from them.
' ObserveControl decides when wiring happens.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Extender.ChangeMonitor
Public MustInherit Class ChangesProvider(Of TControl)
    Inherits Component
    Implements IExtenderProvider, IChangesProvider

    <DebuggerNonUserCode()>
    Public Sub New(ByVal container As IContainer)
        MyClass.New()

        If container IsNot Nothing Then
            container.Add(Me)
        End If
    End Sub

    <DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    ''' <summary>
    ''' Observe state per control; it keeps wiring and unwiring paired.
    ''' </summary>
    Protected ReadOnly Controls As New Dictionary(Of TControl, Boolean)

    ''' <summary>
    ''' Called with True to attach and False to detach; ObserveControl calls it only when the state
    ''' flips or when a new control starts out observed.
    ''' </summary>
    Protected MustOverride Sub WireOrUnwireEvents(ByVal control As TControl, ByVal wire As Boolean)

    Protected Overridable Sub ObserveControl(ByVal control As TControl, ByVal observe As Boolean)
        ' Nothing is False for a Boolean, so an unknown control reads as unobserved until
        ' TryGetValue fills it.
        Dim activeObserver As Boolean = Nothing
        If Controls.TryGetValue(control, activeObserver) Then
            If observe <> activeObserver Then
                Controls(control) = observe
                WireOrUnwireEvents(control, observe)
            End If
        Else
            ' A new control with observe False is recorded but not wired, so a later False call
            ' does nothing.
            Controls.Add(control, observe)
            If observe Then
                WireOrUnwireEvents(control, True)
            End If
        End If
    End Sub

    Public Event HasChanged As EventHandler(Of ObjectChangedEventArgs) Implements IChangesProvider.HasChanged

    Protected Overridable Sub OnHasChanges(ByVal control As Object)
        RaiseEvent HasChanged(Me, New ObjectChangedEventArgs(control))
    End Sub

    Public Overridable Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
        ' Accepts TControl and any subtype.
        Return TypeOf extendee Is TControl
    End Function
End Class
End Namespace
