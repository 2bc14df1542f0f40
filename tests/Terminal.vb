Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Plays a remote terminal on this machine's loopback: it speaks to the server on port 8001 in
''' BinaryWriter strings, as the terminal's own client does, and keeps what it receives.
''' </summary>
Public Class Terminal
    Implements IDisposable

    Private Client As TcpClient
    Private Writer As BinaryWriter
    Private Received As New List(Of String)
    Public Closed As Boolean = False

    ''' <summary>
    ''' The server keeps one terminal for each address, so a second one speaks from another
    ''' loopback address.
    ''' </summary>
    Public Sub New(Optional ByVal From As String = "127.0.0.1")
        Client = New TcpClient(New IPEndPoint(IPAddress.Parse(From), 0))
        Client.Connect(IPAddress.Loopback, 8001)
        Writer = New BinaryWriter(Client.GetStream())
        Dim Reader As New BinaryReader(Client.GetStream())
        Dim Listen As New Thread(Sub()
                                     Try
                                         Do
                                             Dim Message As String = Reader.ReadString()
                                             SyncLock Received : Received.Add(Message) : End SyncLock
                                         Loop
                                     Catch
                                         Closed = True
                                     End Try
                                 End Sub)
        Listen.IsBackground = True
        Listen.Start()
    End Sub

    Public Sub Send(ByVal Message As String)
        Writer.Write(Message)
    End Sub

    Public Function Messages() As List(Of String)
        SyncLock Received
            Return New List(Of String)(Received)
        End SyncLock
    End Function

    Public Sub WaitFor(ByVal Message As String)
        Wait(Function() Messages().Contains(Message), "the terminal to receive " & Message)
    End Sub

    ''' <summary>
    ''' Drops the connection at once, as a terminal that fails does.
    ''' </summary>
    Public Sub Reset()
        Client.LingerState = New LingerOption(True, 0)
        Client.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Client.Close()
    End Sub

End Class
