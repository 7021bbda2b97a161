' Dialog that shows a Legend in its ctlLegende and resizes itself whenever that control reports a
' new size.
Namespace Legend
Public Class frmLegend

	Private mLegend As Legend
	Private WithEvents mcmdOK As Button

#Region "Public Properties"

	Public Property Legend() As Legend
		Get
			Return mLegend
		End Get
		Set(ByVal value As Legend)
			mLegend = value
			' Assigning the Legend rebuilds the control, which raises ControlSizeChanged and runs
			' SetSize before the caption is set.
			CtlLegende1.Legend = mLegend
			Me.Text = "Legende " & mLegend.Name
		End Set
	End Property
#End Region

#Region "Private Methods"
	Private Sub SetSize()
		' Height stacks the control and Panel1 plus a fixed 38; width is the control's width plus
		' 16.
		Dim nHeight As Integer = CtlLegende1.Height + Panel1.Height + 38
		Dim nWidth As Integer = CtlLegende1.Width + 16

		Me.Width = nWidth
		Me.Height = nHeight

	End Sub

#End Region

#Region "Form Events"


	Private Sub CtlLegende1_ControlSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtlLegende1.ControlSizeChanged
		SetSize()
	End Sub
#End Region

End Class
End Namespace
