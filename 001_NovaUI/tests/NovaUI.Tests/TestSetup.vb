<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Helpers shared by the WinForms tests.
''' </summary>
Friend Module TestSetup

    ''' <summary>
    ''' Runs the action once a modal dialog of type T is open, from the dialog's own message loop.
    ''' </summary>
    Friend Sub WhenDialogOpens(Of T As Form)(action As Action(Of T))
        WhenDialogOpens(Of T)(Function(f) True, action)
    End Sub

    ''' <summary>
    ''' Runs the action once a message box (MsgBox, MessageBox.Show) is open; it gets the box's text.
    ''' </summary>
    Friend Sub WhenMessageBoxOpens(action As Action(Of Form, String))
        WhenDialogOpens(Of Form)(Function(f) f.GetType().Name = "MessageBoxForm",
                                 Sub(box)
                                     Dim text = String.Join(" ", box.Controls.Cast(Of Control)().Select(Function(c) c.Text))
                                     action(box, box.Text & " " & text & " " & CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(box)))
                                 End Sub)
    End Sub

    Friend Sub WhenDialogOpens(Of T As Form)(predicate As Func(Of T, Boolean), action As Action(Of T))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault(predicate)
                                   If dialog IsNot Nothing AndAlso dialog.Visible Then
                                       timer.Stop()
                                       timer.Dispose()
                                       action(dialog)
                                   End If
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Raises the form's activation as the system does when it gets the focus: Xvfb without a
    ''' window manager reports none.
    ''' </summary>
    Friend Sub Activate(form As Form)
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {EventArgs.Empty})
    End Sub

    Friend Function Find(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True).First(), T)
    End Function

End Module
