Imports System.Net

''' <summary>
''' Represents one user session: its name, an optional network connection, and the state for setting
''' a route with two clicks.
''' </summary>
Public Class User
    Private username As String = ""
    Private Connected As Boolean = False
    Private Connection As ClientConnection
    'User request flags and variables
    Private EntrySignalClicked As String = ""
    ''' <summary>
    ''' Built during one MouseClick call: reset at its start and reported at its end.
    ''' </summary>
    Private FeedbackText As String = ""


    Public Sub New(ByVal name As String)
        username = name
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return username
        End Get
    End Property

    ''' <summary>
    ''' The two built-in user names report the server host's first resolved address; other users
    ''' report their client IP when connected, otherwise "N/A".
    ''' </summary>
    Public ReadOnly Property IP() As String
        Get
            If username = "MRCCC Server" Or username = "MRCCC Remote Request" Then
                Return Dns.Resolve(Dns.GetHostName()).AddressList(0).ToString
            Else
                If Connected = True Then
                    Return Connection.IP
                Else
                    Return "N/A"
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ClientConnected()
        Get
            Return Connected
        End Get
    End Property

    ''' <summary>
    ''' ClientConnection calls this during its handshake, after MainScreen has recorded the
    ''' connection under this IP.
    ''' </summary>
    Public Sub AssignConnection(ByVal IP As String)     'Assign Network Connection To User
        Connection = GUI.GetConnection(IP)  'Get clientConnection from MainScreen ConnectionTable
        Connected = True
    End Sub

    ''' <summary>
    ''' Connection is set only by AssignConnection, so this must not be called before it.
    ''' </summary>
    Public Sub SendMessage(ByVal message As String)
        Connection.Send(message)
    End Sub

    ''' <summary>
    ''' Dispatches on the first five characters, and only when Mode is above 0; in Mode 0 every
    ''' message is dropped. "*QST*" forwards the text after the prefix to RemoteRequest, and "*ALL*"
    ''' asks for the whole screen to be sent.
    ''' </summary>
    Public Sub OnIncomingMessage(ByVal Args As ClientConnection.InMessEvArgs)
        Dim Message As String = Args.message, SenderIP As String = Args.senderIP
        If Mode > 0 Then
            Select Case Mid(Message, 1, 5)
                Case "*QST*"     'Remote Request
                    GUI.RemoteRequest(username, Mid(Message, 6))
                Case "*ALL*"    'Send Whole Screen Request
                    GUI.SendWholeScreen(username)
                Case Else       'Unknown Command or Message
            End Select
        End If
    End Sub

    ''' <summary>
    ''' While a mode change is in progress the click is ignored, and FeedbackText stays "" so
    ''' nothing is reported. A left click on a signal either stores it as the entry or pairs it with
    ''' the stored entry: "S1" then "S5" gives "S1*TO*S5", which is set if RoutesIndex has it, else
    ''' feedback reads "No Route S1 to S5". Either way the pending entry is then cleared.
    ''' </summary>
    Public Function MouseClick(ByVal Request As UserRequest)
        FeedbackText = ""
        If Not ModeChangeFlag Then  'Mode Change in Progress. 
            Select Case Request.pLorR
                Case "L"c    'Left Mouse Button Click
                    Select Case Data.GetDeviceType(Request.pX, Request.pY)
                        ' A range Case, so every DeviceType value from Shunt to Exit counts as a
                        ' signal.
                        Case DeviceType.Shunt To DeviceType.Exit
                            If EntrySignalClicked = "" Then
                                EntrySignalClicked = Data.GetByXY(Request.pX, Request.pY)   'First Click is entry signal
                            Else
                                Dim RouteID As String
                                RouteID = DisplayLimits.MakeNX(EntrySignalClicked, Data.GetByXY(Request.pX, Request.pY))    'Route ID = Sig1ToSig2
                                If Data.RoutesIndex.ContainsKey(RouteID) Then
                                    RequestRoute(RouteID)   'Second click is exit signal
                                Else
                                    FeedbackText = "No Route " + EntrySignalClicked + " to " + Data.GetByXY(Request.pX, Request.pY)
                                End If
                                EntrySignalClicked = ""
                            End If
                        Case DeviceType.Points
                            EntrySignalClicked = "" 'Clear Route if something Else Clicked
                            Dim ID As String = Data.GetByXY(Request.pX, Request.pY)
                            RequestKeyL(ID)
                        Case DeviceType.TrackSection
                            EntrySignalClicked = "" 'Clear Route if something Else Clicked
                            ' Track occupancy can be simulated only in Mode 1.
                            If Mode = 1 Then
                                Dim ID As String = Data.GetByXY(Request.pX, Request.pY)
                                SimulateTCOcc(ID)
                            End If
                        Case DeviceType.Misc
                            EntrySignalClicked = "" 'Clear Route if something Else Clicked
                            'Get Misc Reference and process.
                            Dim ID As String = Data.GetByXY(Request.pX, Request.pY)
                            RequestSetMisc(ID)
                        Case DeviceType.MiscOP
                            EntrySignalClicked = "" 'Clear Route if something Else Clicked
                        Case Else
                            EntrySignalClicked = "" 'Clear Route if something Else Clicked
                    End Select
                Case "R"c    'Right Mouse Button Click
                    Select Case Data.GetDeviceType(Request.pX, Request.pY)
                        ' Unlike the other right-click branches, cancelling leaves any pending
                        ' entry signal in place.
                        Case DeviceType.Shunt To DeviceType.Exit
                            RequestRouteCancel(Request.pX, Request.pY)
                        Case DeviceType.Points
                            EntrySignalClicked = "" 'Clear Route if something Else Clicked
                            Dim ID As String = Data.GetByXY(Request.pX, Request.pY)
                            RequestKeyR(ID)
                        Case DeviceType.TrackSection
                            EntrySignalClicked = "" 'Clear Route if something Else Clicked
                            If Mode = 1 Then
                                Dim ID As String = Data.GetByXY(Request.pX, Request.pY)
                                SimulateTCClr(ID)
                            End If
                        Case DeviceType.Misc
                            EntrySignalClicked = "" 'Clear Route if something Else Clicked
                            Dim ID As String = Data.GetByXY(Request.pX, Request.pY)
                            RequestCancelMisc(ID)
                        Case DeviceType.MiscOP
                            EntrySignalClicked = "" 'Clear Route if something Else Clicked
                        Case Else
                            EntrySignalClicked = "" 'Clear Route if something Else Clicked
                    End Select
            End Select
        End If
        ' Clicks made under the "MRCCC Remote Request" user never produce a feedback report.
        If FeedbackText <> "" And Request.pUser <> "MRCCC Remote Request" Then
            GUI.FeedbackReport(FeedbackText, Request.pUser)
        End If
    End Function


    ''' <summary>
    ''' RoutesIndex maps the route ID to the key used in Routes; a route already set gives fixed
    ''' feedback, otherwise the text CallRoute returns becomes the feedback.
    ''' </summary>
    Private Sub RequestRoute(ByVal ID As String)
        Dim rt As Object = Data.RoutesIndex.Item(ID)
        If DirectCast(Data.Routes.Item(rt), Route).USet Then
            FeedbackText = "Route " & rt & " is already Set!"
        Else
            FeedbackText = DirectCast(Data.Routes.Item(rt), Route).CallRoute
        End If
    End Sub

    ''' <summary>
    ''' Scans every route, so each set route whose entry signal is at the clicked square is
    ''' cancelled, not just the first.
    ''' </summary>
    Private Sub RequestRouteCancel(ByVal x As Integer, ByVal y As Integer)
        Dim count As Integer
        For count = 0 To Data.Routes.Count - 1  'Check each route that is set to see if it is chosen to clear
            If CType(Data.Routes.GetByIndex(count), Route).EntrySig = Data.GetByXY(x, y) Then
                If CType(Data.Routes.GetByIndex(count), Route).USet Then
                    CType(Data.Routes.GetByIndex(count), Route).CancelRoute()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' From centre "C" a left click asks for normal and shows the returned text; from "N" it
    ''' returns to centre; a key at "R" is left alone.
    ''' </summary>
    Private Sub RequestKeyL(ByVal ID As String)
        If Data.GetPoint(ID).Key = "C" Then
            FeedbackText = Data.GetPoint(ID).KeyNormal
        ElseIf Data.GetPoint(ID).Key = "N" Then
            Data.GetPoint(ID).KeyCentre()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors RequestKeyL: centre goes to reverse, reverse back to centre, and normal is left
    ''' alone.
    ''' </summary>
    Private Sub RequestKeyR(ByVal ID As String) 'Process Reverse Key Command
        If Data.GetPoint(ID).Key = "C" Then
            FeedbackText = Data.GetPoint(ID).KeyReverse
        ElseIf Data.GetPoint(ID).Key = "R" Then
            Data.GetPoint(ID).KeyCentre()
        End If
    End Sub

    ''' <summary>
    ''' Only sections with TC set take part; occupied is simulated by driving the input False, clear
    ''' by driving it True.
    ''' </summary>
    Private Sub SimulateTCOcc(ByVal ID As String)
        If Data.GetTKSection(ID).TC Then HW.SimulateInput(Data.GetTKSection(ID).TCInputBit, False)
    End Sub

    Private Sub SimulateTCClr(ByVal ID As String)
        If Data.GetTKSection(ID).TC Then HW.SimulateInput(Data.GetTKSection(ID).TCInputBit, True)
    End Sub

    ''' <summary>
    ''' The text SetMisc returns becomes the feedback; cancelling reports nothing.
    ''' </summary>
    Private Sub RequestSetMisc(ByVal ID As String)  'Process Set Misc Command
        FeedbackText = Data.GetStaticMisc(ID).SetMisc
    End Sub

    Private Sub RequestCancelMisc(ByVal ID As String)   'Process Cancel Misc Command
        Data.GetStaticMisc(ID).CancelMisc()
    End Sub


End Class
