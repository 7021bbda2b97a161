' Shows a Legend as rows of labels: each entry gets a coloured sample label and a description
' label, and rows are spaced 20 pixels apart. Assigning the Legend property rebuilds every label
' and resizes the control. It then raises ControlSizeChanged so a host form can fit itself around
' the new size.
Namespace Legend
Public Class ctlLegende

	Private mLegende As Legend

#Region "Public Constructor"

	''' <summary>
	''' Standard Konstruktor
	''' </summary>
	Public Sub New()

		' Dieser Aufruf ist für den Designer erforderlich.
		InitializeComponent()

	End Sub

#End Region

#Region "Public Events"

	Public Event ControlSizeChanged As EventHandler

#End Region

#Region "Public Properties"

	<System.ComponentModel.ReadOnly(True)> _
	Public Property Legend() As Legend
		Get
			Return mLegende
		End Get
		Set(ByVal value As Legend)
			mLegende = value
			CreateLabels()
		End Set
	End Property

#End Region

#Region "Private Methods"

	''' <summary>
	''' Erzeugt die Label-Objekte für die Anzeige der Legendeneinträge
	''' </summary>
	Private Sub CreateLabels()
		Dim lblNew As Label
		Dim lblDescription As Label = Nothing
		Dim nCount As Integer
		Dim nTop As Integer
		Dim nDescrMaxLen As Integer
		Dim nLeft As Integer

		' The labels of a legend set before are removed first.
		Do While Me.Controls.Count > 0
			' Disposing a child also removes it from Controls, so index 0 always holds the next
			' remaining label until the collection is empty.
			Me.Controls(0).Dispose()
		Loop

		' With no entries, the old labels are still removed, but the size stays unchanged and
		' ControlSizeChanged is not raised.
		If Legend.Entries.Count > 0 Then

			nTop = 9

			Dim oEntry As Entry
			For Each oEntry In Legend.Entries
				nCount += 1

				lblNew = New Label
				lblNew.Location = New Point(12, nTop)
				lblNew.AutoSize = False
				lblNew.Height = 16
				' The running count keeps names distinct when two entries have the same sample
				' text.
				lblNew.Name = oEntry.Sampletext & nCount & "Farbe"
				lblNew.BackColor = oEntry.Backgroundcolor
				lblNew.ForeColor = oEntry.Fontcolor
				lblNew.TextAlign = oEntry.SampletextAlign
				lblNew.Font = oEntry.Font
				lblNew.Text = oEntry.Sampletext
				Me.Controls.Add(lblNew)

				lblDescription = New Label
				lblDescription.AutoSize = True
				' The sample label's width is never set here, so every description starts at the
				' same X and the descriptions form one column.
				lblDescription.Location = New Point(12 + lblNew.Width + 6, nTop)
				lblDescription.TextAlign = ContentAlignment.MiddleLeft
				lblDescription.Text = oEntry.Description
				lblDescription.Name = oEntry.Sampletext & nCount & "Beschreibung"

				' Control hinzufügen
				Me.Controls.Add(lblDescription)

				If lblDescription.Width > nDescrMaxLen Then
					nDescrMaxLen = lblDescription.Width
				End If

				' Leerzeile zwischen den Einträgen
				nTop += 20
			Next

			' Breite und Höhe des Controls anpassen
			nLeft = 10
			' Width is the last description's X plus the widest description plus 10; height is 20
			' per entry plus 20, so three entries give a height of 80.
			Me.Size = New Size(nLeft + lblDescription.Location.X + nDescrMaxLen, (Legend.Entries.Count * 20) + 20)
			Me.Size = New Size(Width, Height)
			RaiseEvent ControlSizeChanged(Me, New EventArgs)

		End If

	End Sub

#End Region

End Class
End Namespace
