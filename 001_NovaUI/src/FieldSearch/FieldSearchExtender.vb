Option Explicit On

Imports System.ComponentModel.Design
Imports System.Windows.Forms

Namespace FieldSearch
    ''' <summary>
    ''' Provides a UI for setting up field search.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")>
    Public Class FieldSearchExtender
        Inherits FieldSearchExtenderBase

#Region " Windows Component Designer generated code "

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            ' A designer uses this container overload when the component is placed on a form.
            MyBase.New(Container)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
        End Sub

        'Component overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            MyBase.Dispose(disposing)
        End Sub

#End Region

#Region " Protected methods "

        ''' <summary>
        ''' Gets the allowed control types.
        ''' </summary>
        ''' <returns></returns>
        Protected Overrides Function GetAllowedControlTypes() As System.Collections.Generic.IEnumerable(Of Type)
            ' Only TextBox is returned, so text boxes are the sole allowed control type; any other
            ' control type has to be added to this array to become allowed.
            Return New Type() {GetType(TextBox)}
        End Function

#End Region

    End Class
End Namespace
