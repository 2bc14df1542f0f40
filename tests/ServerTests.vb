Public Class ServerTests

    ''' <summary>
    ''' Test Mode on the test layout with the server started.
    ''' </summary>
    Private Function StartServer() As ProgramFixture
        Dim Program As New ProgramFixture(FileTests.CopyOfLayout())
        Modes.Switch(GUI.ModeMenu_Test)
        Click(GUI.MultiUserMenu_StartServer)
        Assert.StartsWith("Server Running - Ready to Accept Clients", Answer())
        Return Program
    End Function

    Private Function Join(ByVal Name As String, Optional ByVal From As String = "127.0.0.1") As Terminal
        Dim Client As New Terminal(From)
        Client.Send("*NEW*" & Name)
        Client.WaitFor("*CON*" & Name)
        Return Client
    End Function

    <Fact>
    Public Sub ARemoteTerminalSeesThePanelAndSetsRoutes()
        Using Program As ProgramFixture = StartServer(), Alice As Terminal = Join("alice")
            Dim Before As Integer = Alice.Messages().Count
            Alice.Send("*ALL*")
            ' Every device but PK1, whose centred key shows blank (156) and is not sent
            Dim Tiles() As String = {"2,2", "2,3", "5,2", "5,5", "6,2", "8,2", "10,2", "11,2", "12,2", "13,2"}
            Wait(Function() Tiles.All(Function(t) Alice.Messages().Skip(Before).Any(Function(m) m.StartsWith("*SYM*" & t & ","))), _
                "a symbol for every device")

            Alice.Send("*QST*2,2,L")
            Alice.Send("*QST*8,2,L")
            Wait(Function() Startup.Data.GetRoute("R1").USet, "R1 set")
            Dim S1 As Signal2Aspect = CType(Startup.Data.GetByName("S1"), Signal2Aspect)
            Alice.WaitFor("*SYM*2,2," & S1.Symbol)

            Alice.Send("*QST*8,2,L")
            Alice.Send("*QST*2,2,L")
            Alice.WaitFor("*MSG*No Route S2 to S1")
        End Using
    End Sub

    <Fact>
    Public Sub UsersAreListedAndDisconnected()
        Using Program As ProgramFixture = StartServer(), Alice As Terminal = Join("alice")
            Click(GUI.MultiUserMenu_DisplayUsers)
            Assert.Contains("alice" & vbTab & "127.0.0.1", Answer())
            Click(GUI.MultiUserMenu_DisconnectUser)
            Type("alice")
            Assert.Contains("User alice disconnected.", Answer())
            Wait(Function() Alice.Closed, "alice's connection to close")
            Click(GUI.MultiUserMenu_DisconnectUser)
            Type("alice")
            Assert.Equal("User alice does not exist", Answer())
            Click(GUI.MultiUserMenu_DisconnectUser)
            Type("")
            Assert.Equal("User  does not exist", Answer())
        End Using
    End Sub

    <Fact>
    Public Sub StopServerDisconnectsEveryoneAndItStartsAgain()
        Using Program As ProgramFixture = StartServer(), Alice As Terminal = Join("alice")
            Click(GUI.MultiUserMenu_StopServer)
            Assert.Contains("All Clients Disconnected", Finish())
            Assert.False(GUI.Srv.isRunning)
            Wait(Function() Alice.Closed, "alice's connection to close")
            Click(GUI.MultiUserMenu_StartServer)
            Assert.StartsWith("Server Running", Answer())
            Using Bob As Terminal = Join("bob")
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Design Mode refuses the server, and Help > About says it is not running.
    ''' </summary>
    <Fact>
    Public Sub DesignModeRefusesTheServer()
        Using New ProgramFixture
            Click(GUI.MultiUserMenu_StartServer)
            Assert.Equal("You can not start the server whilst in Design Mode", Answer())
            Click(GUI.HelpMenu_About)
            Dim About As String = Answer()
            Assert.StartsWith("Version : RELEASE 2 (4.1)", About)
            Assert.Contains("Server Running: False", About)
        End Using
    End Sub

    ''' <summary>
    ''' A click a terminal sends while the mode changes is acted on once, not again and again.
    ''' </summary>
    <Fact>
    Public Sub AClickDuringAModeChangeCountsOnce()
        Using Program As ProgramFixture = StartServer(), Alice As Terminal = Join("alice")
            Click(GUI.ModeMenu_Operate)                             ' No stack: the switch waits on its message
            Alice.Send("*QST*2,2,L")
            Thread.Sleep(500)
            Answer()
            Settle()
            Thread.Sleep(1500)
            Assert.DoesNotContain("*MSG*No Route S1 to S1", Alice.Messages())
        End Using
    End Sub

    ''' <summary>
    ''' A terminal that fails while its connection is not being read is removed, connection and
    ''' all, when a message to it can't be written.
    ''' </summary>
    <Fact>
    Public Sub AFailedWriteRemovesTheConnection()
        Using Program As ProgramFixture = StartServer()
            Dim Alice As Terminal = Join("alice")
            ModeChangeFlag = True                                   ' As while the mode changes
            Alice.Send("*QST*13,2,L")
            Thread.Sleep(300)
            Alice.Reset()
            Thread.Sleep(300)
            GUI.TransmitClient("alice", "*MSG*anyone there?")
            Dim Remaining As ClientConnection = GUI.GetConnection("127.0.0.1")
            ModeChangeFlag = False
            AnswerAll(1000)
            Assert.Null(Remaining)
        End Using
    End Sub

    ''' <summary>
    ''' Drops alice as a failed terminal does, unseen while the mode is changing.
    ''' </summary>
    Private Sub Drop(ByVal Alice As Terminal)
        ModeChangeFlag = True
        Alice.Send("*QST*13,2,L")
        Thread.Sleep(300)
        Alice.Reset()
        Thread.Sleep(300)
    End Sub

    ''' <summary>
    ''' A terminal found gone while a message goes to all, or while the mode changes, is removed
    ''' and the others are still served.
    ''' </summary>
    <Fact>
    Public Sub OthersAreServedWhenATerminalHasGone()
        Using Program As ProgramFixture = StartServer(), Bob As Terminal = Join("bob", "127.0.0.2")
            Drop(Join("alice"))
            GUI.TransmitAllClients("*MSG*anyone there?")
            Bob.WaitFor("*MSG*anyone there?")

            Drop(Join("carol"))
            Dim Before As Integer = Bob.Messages().Count
            Click(GUI.ModeMenu_Operate)                             ' No stack: the switch ends on its message
            Answer()
            Assert.Equal("Unable to Connect to Hardware", Caption)
            Settle()
            Assert.Contains(Bob.Messages().Skip(Before), Function(m) m.StartsWith("*SYM*2,2,"))
            Assert.Null(GUI.GetConnection("127.0.0.1"))
        End Using
    End Sub

End Class
