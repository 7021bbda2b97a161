Imports Nova.UI.Controls

Public Class StatusPanelTests

    <Fact>
    Public Sub RunningShowsProgressAndIdleResets()
        Using panel As New StatusPanel()
            panel.ShowProgress = True
            ' After ShowProgress is set to True, the property reports a value that should be
            ' serialized.
            Assert.True(ComponentModel.TypeDescriptor.GetProperties(panel)("ShowProgress").ShouldSerializeValue(panel))
            panel.Status = StatusPanel.StatusID.Running
            panel.Progress = 40
            ' While running, the status text carries the progress percentage in brackets.
            Assert.Equal("Wird ausgeführt (40%)", Find(Of Label)(panel, "lblStatus").Text)
            Assert.True(Find(Of PictureBox)(panel, "PictureBoxRunning").Visible)
            Assert.NotNull(Find(Of PictureBox)(panel, "PictureBoxRunning").Image)

            panel.Status = StatusPanel.StatusID.Idle
            Assert.Equal("Bereit", Find(Of Label)(panel, "lblStatus").Text)
            ' Progress accepts values from 0 to 100. Both 101 and -1 throw
            ' ArgumentOutOfRangeException.
            Assert.Throws(Of ArgumentOutOfRangeException)(Sub() panel.Progress = 101)
            Assert.Throws(Of ArgumentOutOfRangeException)(Sub() panel.Progress = -1)
        End Using
    End Sub

End Class
