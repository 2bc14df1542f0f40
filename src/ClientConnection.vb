Imports System.IO
Imports System.Net
Imports System.Net.Sockets


Public Class ClientConnection
    ''' <summary>
    ''' The socket is accepted from the shared listener while fields initialise, so creating an
    ''' instance blocks until a client connects; the endpoint and IP fields below are built from
    ''' this socket.
    ''' </summary>
    Private connection As Socket = GUI.Srv.Listener.AcceptSocket()
    Private serverIP As String
    Private UserID As String = ""
    Private socketstream As NetworkStream
    Private REP As IPEndPoint = DirectCast(connection.RemoteEndPoint, IPEndPoint)
    ''' <summary>
    ''' Holds only the client's address without its port, so it is the key the main screen and User
    ''' use to find this connection.
    ''' </summary>
    Private ClientIP As String = REP.Address.ToString()
    Private theReply As String = ""
    Private writer As BinaryWriter
    Private reader As BinaryReader

    ''' <summary>
    ''' Carries one received message with the client address it came from; Run builds one per
    ''' message and hands it to User.OnIncomingMessage.
    ''' </summary>
    Structure InMessEvArgs
        Public message As String
        Public senderIP As String
        Public Sub New(ByVal Message As String, ByVal SenderIP As String)
            Me.message = Message
            Me.senderIP = SenderIP
        End Sub
    End Structure

    Delegate Sub IncomingMessageEventHandler(ByVal eventargs As InMessEvArgs)

    Event IncomingMessage As IncomingMessageEventHandler

    Public ReadOnly Property IP() As String 'Get IP of Client connection
        Get
            Return ClientIP
        End Get
    End Property

    Public ReadOnly Property ConnectionOK() As Boolean
        Get
            Return connection.Connected
        End Get
    End Property

    ''' <summary>
    ''' Field initialisers have already accepted the socket before this body runs; the reader and
    ''' writer share the one network stream.
    ''' </summary>
    Public Sub New()
        'Set up I/O Stream and communications
        socketstream = New NetworkStream(connection)
        writer = New BinaryWriter(socketstream)
        reader = New BinaryReader(socketstream)
    End Sub

    ''' <summary>
    ''' Handshake: reads up to three length-prefixed strings looking for one starting with "*NEW*".
    ''' On a non-empty ID from CreateUser it links the user, replies "*CON*" plus the ID and enters
    ''' Run, which returns only when reading fails. Any exception is swallowed, and DisconnectUser
    ''' runs on every exit, even when UserID is still "".
    ''' </summary>
    Public Sub NewConnection()  'A New Connection from this Connection
        Dim trycount As Integer = 0
        Dim tryid As String
        Try
            Do
                theReply = reader.ReadString
                If theReply <> "" Then Console.WriteLine(Now.ToLongTimeString & " " & IP & " > Server : " & theReply)
                trycount += 1
            Loop Until theReply.StartsWith("*NEW*") = True Or trycount = 3
            If theReply.StartsWith("*NEW*") Then
                ' Mid is 1-based, so "*NEW*Fred" passes "Fred" after the five-character prefix.
                tryid = GUI.CreateUser(Mid(theReply, 6), IP)
                If tryid <> "" Then
                    UserID = tryid  'Assign user ID to Network User Object
                    ' UserID is set first because GetUser needs it; the user is linked to this
                    ' connection by IP before Run starts dispatching to it.
                    GUI.GetUser(UserID).AssignConnection(IP)
                    Send("*CON*" & tryid)   'Well, your connected anyway!
                    Run()
                End If
            End If
        Catch
        End Try
        GUI.DisconnectUser(UserID, IP)  'Disconnect user

    End Sub

    ''' <summary>
    ''' While ModeChangeFlag is set no read happens and nothing is dispatched. Only an IOException
    ''' ends the loop; other exceptions reach NewConnection's catch.
    ''' </summary>
    Public Sub Run()
        Dim inrequest As InMessEvArgs
        Try
            Do
                If Not ModeChangeFlag Then theReply = reader.ReadString() Else theReply = ""
                If theReply <> "" Then
                    Console.WriteLine(Now.ToLongTimeString & " " & UserID & " > Server : " & theReply)
                    inrequest = New InMessEvArgs(theReply, ClientIP)
                    GUI.GetUser(UserID).OnIncomingMessage(inrequest)
                End If
            Loop
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>
    ''' SyncLock on the writer keeps concurrent senders from interleaving. A failed write
    ''' disconnects the user, and the message is logged whether or not it was written.
    ''' </summary>
    Public Sub Send(ByVal message As String)
        SyncLock writer                 ' One message at a time
            writer.Flush()
            If connection.Connected Then
                Try
                    writer.Write(message)
                Catch
                    GUI.DisconnectUser(UserID, IP)
                End Try
            End If
            Console.WriteLine(Now.ToLongTimeString() + " Server>" + UserID + " : " + message)
        End SyncLock
    End Sub

    Public Sub Disconnect()
        writer.Close()
        reader.Close()
        socketstream.Close()
        connection.Close()
    End Sub


End Class
