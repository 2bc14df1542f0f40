Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.IO

Public Class ClientClass

    Private Const port As Integer = 8001          'Port Client Connects to on Server
    Private output As NetworkStream               'Stream for sending Data
    Private writer As BinaryWriter                'Stream Writer
    Private reader As BinaryReader                'Stream Reader
    Private message As String = ""                'Data to be sent
    Private readThread As Thread                  'Thread to Listen for Signals from Server
    Private ClientConnection As Boolean = False   'Has Client Connected to Server?
    Private client As TcpClient                   'Client Object
    Private started As Boolean = False            'Has Reading Thread Been Started?

    'Return Details about Current Session
    Public ReadOnly Property ClientConnected() As Boolean
        Get
            Return ClientConnection                'Has Connection to Server been Established?
        End Get
    End Property

    'Close Reading Thread and Disconnect from Server
    Public Sub DisconnectClient()
        ' The streams exist only after RunClient has connected, so they are closed only under this
        ' flag.
        If ClientConnection = True Then            'Has Connection been established?
            reader.Close()                         'Yes, then Close Streams
            writer.Close()
            ClientConnection = False               'Set Client Connection Flag to False
        End If

        If started = True Then                     'Has Reading Thread Started?
            readThread.Abort()                     'Yes, then Abort Reading Thread
            client.Close()                         'Close Client Object
        End If
    End Sub

    'Start Reading Thread so that Server can Communicate with Client
    Public Sub StartComms()
        ' Connecting and reading run on this thread, so the blocking calls stay off the window's
        ' thread.
        readThread = New Thread( _
            AddressOf RunClient)                   'Create a Reading Thread
        readThread.Name = "Client Reading Thread"  'Name Thread
        readThread.Start()                         'Start it
        started = True                             'Set Thread Active Flag
    End Sub

    'Send Message to Server via TCP Socket
    Public Sub SendMessage(ByVal Message As String)
        Try
            ' The message is written length-prefixed, matching the ReadString call in RunClient.
            writer.Write(Message)                  'Output Message
            Console.WriteLine(Now.ToLongTimeString + " TX: " + Message)
        Catch CommsError As SocketException
            MessageBox.Show("Unable to Transmit to MRCCC Server", Startup.mrcc)
            Startup.GUI.Disconnect()
        Catch CommsError As IOException
            MessageBox.Show("Unable to Transmit to MRCCC Server", Startup.mrcc)
            Startup.GUI.Disconnect()
        End Try
    End Sub

    'Create TCP connection to the Server based on GUI.ServerIP and Execute Reading Thread
    Public Sub RunClient()
        Try
            'Connect to the MRCCC Server Application, on port 8001
            client = New TcpClient()
            ' A malformed ServerIP makes Parse throw, which the catch below reports like a refused
            ' connection.
            client.Connect(IPAddress.Parse(Startup.GUI.ServerIP), port)
        Catch
            MessageBox.Show("Unable to Establish Connection to Server", Startup.mrcc)
            client.Close()
            ' ServerIP is cleared after any failed connect.
            Startup.GUI.ServerIP = ""
            Exit Sub
        End Try

        'Associate Streams and TCP Socket
        output = client.GetStream()                        'Output NetworkStream
        writer = New BinaryWriter(output)                  'Create BinaryWriter
        reader = New BinaryReader(output)                  'Create BinaryReader

        'Accept Messages from Server
        ClientConnection = True                            'Client Now Connected

        ' The loop never ends on its own, because ReadString blocks until data arrives. It is left
        ' only through an exception, either from a broken link or from DisconnectClient closing
        ' the streams.
        Try
            Do                                             'Wait for Message from Server
                ' ReadString expects a length-prefixed string, so the server must send in the
                ' BinaryWriter.Write(String) format.
                message = reader.ReadString()              'Read Message from Server
                Console.WriteLine(Now.ToLongTimeString + " RX: " + message)
                If message <> "" Then                      'If Message Received
                    Startup.GUI.OnIncomingMessage(message) 'Send Message to Client GUI
                End If
            Loop While (1 = 1)
        Catch
            ' The error is shown only while the flag is still set, so a read that fails after
            ' DisconnectClient has cleared it stays silent.
            If ClientConnection = True Then
                MessageBox.Show("Unable to Read from Server", Startup.mrcc)
            End If
        End Try
        ClientConnection = False                           'Breaks Reading Loop
        Startup.GUI.Disconnect()
    End Sub
End Class
