' Provides an Observe property to form controls in the designer and turns any observed change into
' a dirty flag plus a Changed event. Each supported control type has a handler object in
' mControls. SetObserve looks the handler up by the control's exact type and wires or unwires its
' events, and those handlers call back SetChangeState. IChangesProvider components can be observed
' separately through ObserveChangesProvider, and their HasChanged events reach the same
' SetChangeState. Only Reset clears the flag.
Imports System.ComponentModel

Namespace Extender.ChangeMonitor
<ProvideProperty("Observe", GetType(System.Windows.Forms.Control))>
Public Class ChangeMonitorExtender
    Inherits System.ComponentModel.Component
    Implements IExtenderProvider

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Dirty flag: set by every reported change, cleared only by Reset.
    ''' </summary>
    Private mbChanged As Boolean
    ''' <summary>
    ''' Holds the Observe value for each control, keyed by the control instance; a missing key means
    ''' Observe has never been read or set for it.
    ''' </summary>
    Private mChangeMonitor As New Hashtable
    ''' <summary>
    ''' Holds the observed state of each provider, so that HasChanged is subscribed at most once.
    ''' </summary>
    Private _changesProviders As New Dictionary(Of IChangesProvider, Boolean)
    ''' <summary>
    ''' Replaced in the constructor by the default handler set, with this extender as their monitor.
    ''' </summary>
    Private mControls As ControlCollection = New ControlCollection

    Public Delegate Sub OnChanged(ByVal sender As Object, ByVal e As ChangedEventArgs)

    Public Event Changed As OnChanged

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (Not (components) Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Erforderlich für die Komponenten-Designerunterstützung
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#Region "Konstruktor"
    ''' <summary>
    ''' Initialisiert eine Instanz des ChangeMonitorExtender
    ''' </summary>
    Public Sub New()
        ' Loads one instance of every handler class and points each at this extender.
        SetDefaultControls()
        'Dieser Aufruf ist für den Komponenten-Designer erforderlich.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Initialisiert eine Instanz des ChangeMonitorExtender
    ''' </summary>
    ''' <param name="Container">Container in den die Instanz gefügt werden soll</param>
    Public Sub New(ByVal Container As IContainer)
        MyClass.New()

        Container.Add(Me)
    End Sub
#End Region

#Region "Methoden"
    ''' <summary>
    ''' Ruft ab, ob für das gewählte Steuerelement Änderungsüberwachung aktiviert ist
    ''' </summary>
    ''' <param name="target">Das Steuerelement, für das die Änderungsüberwachung aktiviert ist</param>
    ''' <value>Ein Boolean-Wert, der den Status zurückgibt</value>
    <ExtenderProvidedProperty()>
    <Editor(GetType(System.Drawing.Design.UITypeEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <DefaultValue(False)>
    <Description("Schaltet die Änderungsüberwachung ein/aus")>
    <Category("ChangeMonitor")>
    Public Function GetObserve(ByVal target As System.Windows.Forms.Control) As Boolean
        ' An unknown control is registered as unobserved on its first read, which also creates its
        ' handler entry if needed.
        If mChangeMonitor.Contains(target) Then
            Return mChangeMonitor(target)
        Else
            SetObserve(target, False)
            Return False
        End If
    End Function
    ''' <summary>
    ''' Setzt den Überwachungsstatus eines Steuerelements.
    ''' </summary>
    Public Sub SetObserve(ByVal target As System.Windows.Forms.Control, ByVal value As Boolean)
        Dim wControl As Control
        ' Contains binds a late handler to this type as a side effect; if none matches, the
        ' control must implement IChangeMonitorControl or the cast fails.
        If Not mControls.Contains(target.GetType) Then
            wControl = CType(target, IChangeMonitorControl).ChangeMonitorControl
            wControl.ChangeMonitor = Me
            mControls.Add(wControl)
        End If
        wControl = mControls(target)
        ' Handlers are always removed first, so repeated SetObserve(True) calls leave exactly one
        ' subscription per event; removing a delegate that is not attached does nothing.
        wControl.RemoveEventHandler(target)

        If mChangeMonitor.Contains(target) Then
            mChangeMonitor.Remove(target)
            mChangeMonitor.Add(target, value)
        Else
            mChangeMonitor.Add(target, value)
        End If

        'Event kontrollabhängig hinzufügen
        If value Then
            wControl.AddEventHandler(target)
        End If
    End Sub
    ''' <summary>
    ''' Setzt den Überwachungstatus des Hauptdokuments zurück.
    ''' </summary>
    Public Sub Reset()
        mbChanged = False
    End Sub

    ''' <summary>
    ''' Called by the handler objects and by provider HasChanged; pCtrl is Nothing when a provider
    ''' reports an object that is not a control.
    ''' </summary>
    Public Sub SetChangeState(ByVal pCtrl As System.Windows.Forms.Control)
        mbChanged = True
        RaiseEvent Changed(Me, New ChangedEventArgs(pCtrl))
    End Sub

    Private Sub SetDefaultControls()
        mControls = ControlCollection.GetDefaultControls
        For Each wControl As Control In mControls
            wControl.ChangeMonitor = Me
        Next
    End Sub

#Region "Hilfsmethoden"
    ''' <summary>
    ''' Ermittlung, ob das übergebene Objekt das IChangeMonitorControl Interface unterstützt
    ''' </summary>
    ''' <param name="pObject">Das zu überprüfende Objekt</param>
    ''' <returns>Boolean, ob das Steuerelement das Interafce unterstützt</returns>
    Private Function IsIChangeMonitorControl(ByVal pObject As Object) As Boolean
        Return ImplementsInterface(pObject, GetType(IChangeMonitorControl))
    End Function

    Private Function IsIChangesProvider(ByVal control As Object) As Boolean
        Return ImplementsInterface(control, GetType(IChangesProvider))
    End Function

    ''' <summary>
    ''' Compares against every interface the runtime type implements, including inherited ones; a
    ''' type argument that is not an interface throws instead of returning False.
    ''' </summary>
    Private Function ImplementsInterface(ByVal pObject As Object, ByVal pInterface As Type) As Boolean
        If Not pInterface.IsInterface Then
            Throw New Exception("Der übergebene Type [" & pInterface.ToString & "] ist kein Interface")
        End If

        Dim wInterfaces() As Type = pObject.GetType().GetInterfaces()
        For Each wInterface As Type In wInterfaces
            If wInterface.Equals(pInterface) Then
                Return True
            End If
        Next

        Return False
    End Function
#End Region

#End Region

#Region "ChangeMonitor Provider"
    Public Sub ObserveChangesProvider(ByVal target As IChangesProvider, ByVal value As Boolean)
        ' Handlers are only added or removed when the stored value flips: the calls True, True,
        ' False give one AddHandler and one RemoveHandler.
        If _changesProviders.ContainsKey(target) Then
            Dim b As Boolean = _changesProviders(target)
            _changesProviders(target) = value
            If b <> value Then
                If value Then
                    AddHandler target.HasChanged, AddressOf OnChangesProviderHasChanged
                Else
                    RemoveHandler target.HasChanged, AddressOf OnChangesProviderHasChanged
                End If
            End If
        Else
            ' A first call with False records the provider without subscribing.
            _changesProviders.Add(target, value)
            If value Then
                AddHandler target.HasChanged, AddressOf OnChangesProviderHasChanged
            End If
        End If
    End Sub

    Private Sub OnChangesProviderHasChanged(sender As Object, e As ObjectChangedEventArgs)
        ' TryCast yields Nothing for objects that are not controls, and that Nothing is passed on
        ' as the Changed control.
        Dim control As System.Windows.Forms.Control = TryCast(e.ChangedObject, System.Windows.Forms.Control)
        SetChangeState(control)
    End Sub
#End Region

#Region "IExtenderProvider Implementierung"
    Public Function CanExtend(extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
        ' Providers are accepted regardless of type; controls need a handler for their exact type
        ' or must supply one through IChangeMonitorControl.
        If IsIChangesProvider(extendee) Then
            Return True
        ElseIf TypeOf extendee Is System.Windows.Forms.Control Then
            If Not mControls.Contains(extendee.GetType) Then
                If IsIChangeMonitorControl(extendee) Then
                    ' The control's own handler is registered here, so later SetObserve calls and
                    ' lookups find it.
                    Dim wControl As Control = CType(extendee, IChangeMonitorControl).ChangeMonitorControl
                    wControl.ChangeMonitor = Me
                    mControls.Add(wControl)
                    Return True
                End If
            Else
                Return True
            End If
        End If

        Return False
    End Function
#End Region

End Class
End Namespace
