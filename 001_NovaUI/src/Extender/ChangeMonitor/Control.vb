' Abstract handler that describes which events of one control type count as changes. A subclass
' sets mType and fills mEventMapping in Init, either at construction or, with LateBinding, later
' in Init(pType) once ControlCollection sees a matching type. ChangeMonitorExtender looks the
' handler up by exact type and calls AddEventHandler or RemoveEventHandler. The mapped delegates
' then call back the extender through ChangeMonitor.
Namespace Extender.ChangeMonitor
''' <summary>
''' Ermöglicht das überwachen von Änderungen an Eingabesteuerelemente eines Formulars
''' </summary>
Public MustInherit Class Control
    Private mbLateBinding As Boolean
    ''' <summary>
    ''' Held weakly so that handlers do not keep the extender alive; Target is Nothing once the
    ''' extender has been collected.
    ''' </summary>
    Private mChangeMonitor As WeakReference
    Protected mType As Type
    Protected mEventMapping As Dictionary(Of Reflection.EventInfo, System.Delegate)

#Region "Eigenschaften"
    Public Property ChangeMonitor As ChangeMonitorExtender
        Get
            Return mChangeMonitor.Target
        End Get
        Set(ByVal value As ChangeMonitorExtender)
            mChangeMonitor = New WeakReference(value)
        End Set
    End Property
    Public ReadOnly Property Exists As Boolean
        Get
            ' False for a late handler until Init(pType) accepts a type.
            Return Not Type Is Nothing
        End Get
    End Property
    Public ReadOnly Property Type As Type
        Get
            Return mType
        End Get
    End Property
    Public ReadOnly Property EventMapping As Dictionary(Of Reflection.EventInfo, System.Delegate)
        Get
            Return mEventMapping
        End Get
    End Property
    Public Property LateBinding As Boolean
        Get
            Return mbLateBinding
        End Get
        Protected Set(value As Boolean)
            mbLateBinding = value
        End Set
    End Property
    Public MustOverride Sub Init()
#End Region

#Region "Konstruktor"
    ''' <summary>
    ''' Initialisiert eine Instanz der <see cref="Control"/> Klasse und selektiert die Ereignisse, auf welche reagiert werden soll
    ''' </summary>
    Public Sub New()
        ' Must exist before Init runs, since Init fills it from inside this constructor, before
        ' any subclass constructor body.
        mEventMapping = New Dictionary(Of Reflection.EventInfo, System.Delegate)
        Init()
    End Sub
#End Region

#Region "Methoden"
    ''' <summary>
    ''' Left empty for eagerly bound handlers; late handlers override it and bind only when the type
    ''' matches.
    ''' </summary>
    Public Overridable Sub Init(pType As Type)
    End Sub
    ''' <summary>
    ''' Eventhandlers hinzufügen
    ''' </summary>
    Public Sub AddEventHandler(ByVal pCtrl As System.Windows.Forms.Control)
        ' This is exact type equality, so a subclass of the handled control throws here.
        If Not pCtrl.GetType.Equals(Type) Then
            Throw New Exception("Das übergebene Control ist nicht vom Typ " & Type.FullName)
        End If

        For Each wEvent As System.Reflection.EventInfo In EventMapping.Keys
            ' Reflection attaches the stored delegate instance, and the same instance is removed
            ' later, which is what makes removal match.
            wEvent.AddEventHandler(pCtrl, EventMapping(wEvent))
        Next
    End Sub
    ''' <summary>
    ''' Eventhandlers entfernen
    ''' </summary>
    Public Sub RemoveEventHandler(ByVal pCtrl As System.Windows.Forms.Control)
        If Not pCtrl.GetType.Equals(Type) Then
            Throw New Exception("Das übergebene Control ist nicht vom Typ " & Type.FullName)
        End If

        For Each wEvent As System.Reflection.EventInfo In EventMapping.Keys
            wEvent.RemoveEventHandler(pCtrl, EventMapping(wEvent))
        Next
    End Sub
#End Region

End Class
End Namespace
