<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Helpers shared by the WinForms tests.
''' </summary>
Friend Module TestSetup

    ''' <summary>
    ''' Runs the action once a modal dialog of type T is open, from the dialog's own message loop.
    ''' </summary>
    Friend Sub WhenDialogOpens(Of T As Form)(action As Action(Of T))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   If dialog IsNot Nothing AndAlso dialog.Visible Then
                                       timer.Stop()
                                       timer.Dispose()
                                       action(dialog)
                                   End If
                               End Sub
        timer.Start()
    End Sub

    Friend Function Find(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True).First(), T)
    End Function

End Module
