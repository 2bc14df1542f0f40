Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The multi-user server: remote terminals connect on port 8001. Each client becomes a
''' ClientConnection, registered with the main screen by its IP and run on a thread of its own.
''' </summary>
Public Class ServerClass

    Private Const port As Integer = 8001
    Public Listener As TcpListener
    Private ListenThread As Thread
    Private Running As Boolean = False

    Public Sub StartServer()
        Listener = New TcpListener(IPAddress.Any, port)
        Listener.Start()
        Running = True
        ListenThread = New Thread(AddressOf AcceptClients)
        ListenThread.Name = "Server Listening Thread"
        ListenThread.IsBackground = True
        ListenThread.Start()
    End Sub

    Private Sub AcceptClients()
        Try
            Do
                ' The new connection waits in AcceptSocket until a client comes.
                Dim Connection As New ClientConnection
                If GUI.AddConnection(Connection.IP, Connection) Then
                    Dim ConnectionThread As New Thread(AddressOf Connection.NewConnection)
                    ConnectionThread.Name = "Client " & Connection.IP
                    ConnectionThread.IsBackground = True
                    ConnectionThread.Start()
                Else
                    Connection.Disconnect()     ' That address has a connection already
                End If
            Loop
        Catch                                   ' The listener was stopped
        End Try
    End Sub

    Public Sub StopServer()
        Running = False
        Listener.Stop()
        ListenThread.Join()
    End Sub

    Public ReadOnly Property isRunning() As Boolean
        Get
            Return Running
        End Get
    End Property

End Class
