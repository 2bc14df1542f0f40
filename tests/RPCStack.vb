''' <summary>
''' Runs the stand-in RPC stack in the program's folder, linked there as COM1, and talks to its
''' console as a person would.
''' </summary>
Public Class RPCStack
    Implements IDisposable

    Private Stack As Process
    Private Lines As New List(Of String)

    Public Sub New()
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(UI.Folder, "..", "..", "..", "stubs", "RPCStack", "bin", "Debug", "RPCStack.exe") & """ COM1 4")
        Info.WorkingDirectory = UI.Folder
        Info.UseShellExecute = False
        Info.RedirectStandardInput = True
        Info.RedirectStandardOutput = True
        Stack = Process.Start(Info)
        AddHandler Stack.OutputDataReceived, Sub(sender, e)
                                                 If e.Data IsNot Nothing Then SyncLock Lines : Lines.Add(e.Data) : End SyncLock
                                             End Sub
        Stack.BeginOutputReadLine()
        WaitFor("RPC stack stand-in ready")
    End Sub

    Public Sub Send(ByVal Command As String)
        Stack.StandardInput.WriteLine(Command)
    End Sub

    ''' <summary>
    ''' Waits for a line of the stand-in's console that starts with the text given.
    ''' </summary>
    Public Sub WaitFor(ByVal Text As String)
        UI.Wait(Function()
                    SyncLock Lines
                        Return Lines.Any(Function(l) l.StartsWith(Text))
                    End SyncLock
                End Function, "the stand-in to say " & Text)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Send("quit")
        If Not Stack.WaitForExit(5000) Then Stack.Kill()
        Stack.WaitForExit()
    End Sub

End Class
