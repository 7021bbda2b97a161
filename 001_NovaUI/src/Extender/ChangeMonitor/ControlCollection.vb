' List of handler objects with lookups by control type; those lookups also bind late handlers on
' demand.
Imports System.Windows.Forms

Namespace Extender.ChangeMonitor
Public Class ControlCollection
    Inherits List(Of Control)

#Region "Methoden"
    Public Shared Function GetDefaultControls() As ControlCollection
        Dim wResult As New ControlCollection

        For Each wType As Type In Reflection.Assembly.GetAssembly(GetType(ControlCollection)).GetTypes
            ' Only direct subclasses of Control are created, each through its parameterless
            ' constructor, so each handler class in the assembly gets one instance.
            If Not wType.BaseType Is Nothing AndAlso wType.BaseType.Equals(GetType(Control)) Then
                wResult.Add(CType(Activator.CreateInstance(wType), Control))
            End If
        Next

        Return wResult
    End Function
    Default Public ReadOnly Property Item(pCtrl As System.Windows.Forms.Control) As Control
        Get
            For Each wControl As Control In Me
                ' Each unbound late handler passed on the way is offered this type, and one that
                ' matches stays bound to it.
                If Not wControl.Exists AndAlso wControl.LateBinding Then
                    wControl.Init(pCtrl.GetType)
                End If

                ' The first handler whose type equals the control's type wins; the result is
                ' Nothing if none does.
                If wControl.Exists AndAlso wControl.Type.Equals(pCtrl.GetType) Then
                    Return wControl
                End If
            Next

            Return Nothing
        End Get
    End Property
    Public Overloads Function Contains(pControlType As Type) As Boolean
        For Each wControl As Control In Me
            ' Same binding side effect as Item; handlers after the first match are not offered the
            ' type.
            If Not wControl.Exists AndAlso wControl.LateBinding Then
                wControl.Init(pControlType)
            End If

            If wControl.Exists AndAlso wControl.Type.Equals(pControlType) Then
                Return True
            End If
        Next

        Return False
    End Function
#End Region

#Region "Konstruktor"
    Public Sub New()
    End Sub
#End Region

End Class
End Namespace
