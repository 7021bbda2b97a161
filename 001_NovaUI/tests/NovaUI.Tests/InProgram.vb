Imports System.Reflection

''' <summary>
''' Runs a test's part in a program of its own (this assembly as the entry assembly), for jobs that
''' read the running program's version data and icon.
''' </summary>
Public Class InProgram

    ''' <summary>Runs the Shared method named by the first argument of a class of this assembly.</summary>
    Public Shared Function Main(args As String()) As Integer
        Dim parts = args(0).Split("."c)
        Dim type = GetType(InProgram).Assembly.GetTypes().First(Function(t) t.Name = parts(0))
        Try
            type.GetMethod(parts(1), BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
            Return 0
        Catch ex As TargetInvocationException
            Console.Error.WriteLine(ex.InnerException.ToString())
            Return 1
        End Try
    End Function

    ''' <summary>Runs Class.Method in its own program and fails with its error output.</summary>
    Friend Shared Sub Run(scenario As String)
        Dim start As New ProcessStartInfo("mono", """" & New Uri(GetType(InProgram).Assembly.CodeBase).LocalPath & """ " & scenario) With {
            .UseShellExecute = False, .RedirectStandardError = True}
        Using program = Process.Start(start)
            Dim errors = program.StandardError.ReadToEnd()
            program.WaitForExit()
            Assert.True(program.ExitCode = 0, errors)
        End Using
    End Sub

End Class
