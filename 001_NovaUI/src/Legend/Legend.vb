' Holds a named, ordered list of Entry objects and finds entries by ID. Exist builds on GetEntry,
' and the Entries property hands out the list itself, so callers add and remove entries through
' it.
Imports System.Drawing


Namespace Legend
Public Class Legend
	Private mstrLegendName As String
	Private mlistEntries As List(Of Entry)

#Region "Public Constructor"
	Public Sub New(ByVal pstrLegendName As String)
		Me.mstrLegendName = pstrLegendName
		Me.mlistEntries = New List(Of Entry)
	End Sub
#End Region

#Region "Public Properties"
	Public ReadOnly Property Name() As String
		Get
			Return Me.mstrLegendName
		End Get
	End Property

	Public ReadOnly Property Entries() As List(Of Entry)
		Get
			Return Me.mlistEntries
		End Get
	End Property

#End Region

#Region "Public Methods"
	Public Function GetEntry(ByVal id As String) As Entry
		' If several entries share an ID, the first one in list order is returned; if none match,
		' the result is Nothing.
		Return mlistEntries.Where(Function(e) e.ID = id).FirstOrDefault
	End Function

	Public Function Exist(ByVal id As String) As Boolean
		Return GetEntry(id) IsNot Nothing
	End Function

#End Region


End Class
End Namespace
