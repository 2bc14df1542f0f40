''' <summary>
''' Drives the RPC Hardware menu against an RPCStack running next to the program, and checks
''' configuration, the hardware test window and Operate Mode. Configure fills the module counts in
''' the configuration dialog and returns the messages that Finish collects. The test that calls
''' Configure answers the port dialog that follows with ChoosePort. Stack.Send puts inputs on the
''' stack, and Stack.WaitFor blocks until the stack reports an output change. Each test then checks
''' how the program reacts. One test runs without a stack and checks that a failed connection is
''' reported.
''' </summary>
Public Class HardwareTests

    ''' <summary>
    ''' RPC Hardware > Configure with the module counts given; the port dialog that follows is
    ''' left to the caller.
    ''' </summary>
    Private Function Configure(ByVal SRI4 As String, ByVal SRO4 As String) As List(Of String)
        ' The dialog from Configure stays open after a refusal, so a caller can read it again with
        ' Dialog and retry.
        Click(GUI.RPCMenu_Config)
        Dim Config = Dialog(Of frmRPCConfiguration)()
        Run(Sub()
                Config.num_SRI4.Text = SRI4
                Config.num_SRO4.Text = SRO4
            End Sub)
        Click(Config.OK)
        Return Finish()
    End Function

    <Fact>
    Public Sub ConfigureKeepsTheStackInTheLayout()
        Dim Layout As String = FileTests.NewFileName()
        Using Stack As New RPCStack, Program As New ProgramFixture
            ' Single requires exactly one message, so zero modules of both kinds must give just
            ' this error.
            Assert.StartsWith("Invalid RPC Configuration.", Configure("0", "0").Single())
            Dim Config = Dialog(Of frmRPCConfiguration)()
            ' Only the SRI4 count changes here; SRO4 is still "0" from the refused try.
            Run(Sub() Config.num_SRI4.Text = "16")                              ' 64 bytes, the most allowed
            Click(Config.OK)
            Assert.Empty(Finish())
            ' The byte count is checked after the port dialog is answered False, so it is taken
            ' from the configuration even without a connection.
            ChoosePort(False)
            Settle()
            Assert.Equal(64, Startup.Data.MaxRPCBytes)
            Configure("1", "1")
            ChoosePort(True)
            Settle()
            Assert.Equal(4, Startup.Data.MaxRPCBytes)
            Assert.True(HW.Connected)
            Click(GUI.FileMenu_SaveAs)
            ChooseFile(Layout)
            Settle()
            ' Clearing the value first means that only reading the saved file can bring back 4.
            Startup.Data.MaxRPCBytes = -1
            Click(GUI.FileMenu_Open)
            ChooseFile(Layout)
            Settle()
            Assert.Equal(4, Startup.Data.MaxRPCBytes)
        End Using
    End Sub

    <Fact>
    Public Sub TestTheHardware()
        Using Stack As New RPCStack, Program As New ProgramFixture(FileTests.CopyOfLayout())
            Click(GUI.RPCMenu_Test)
            ChoosePort(True)
            Dim Test = Dialog(Of frmHardwareTest)()
            Click(Test.FileMenu_Connect)
            Stack.Send("low 5")
            ' After "low 5" the grid's first row must show this run of bit values; only that text
            ' is checked, not the program's input array.
            Wait(Function() Test.RPCInputs.Text.Contains("Byte 0 : " & vbTab & " 1" & vbTab & " 1" & vbTab & " 0" & vbTab & " 1"), "input 5 low in the grid")

            Run(Sub() Test.Type3_4_Bit.Text = "3")
            Click(Test.Type3SetButton)
            Stack.WaitFor("Output 3 set")
            Wait(Function() Test.RPCOutputs.Text.Contains("Byte 0 : " & vbTab & " 0" & vbTab & " 0" & vbTab & " 0" & vbTab & " 0" & vbTab & " 1"), "output 3 in the grid")
            ' Type4ClearButton reads the same bit box as the Set button, so it clears bit 3.
            Click(Test.Type4ClearButton)
            Stack.WaitFor("Output 3 cleared")
            Run(Sub() Test.Type5_Bit.Text = "5")
            Click(Test.Type5ReadButton)
            ' Bit 5 was sent low above, and reading it gives "0".
            Assert.Equal("0", Test.ReadResult.Text)

            Run(Sub() Test.Type3_4_Bit.Text = "x")
            Click(Test.Type3SetButton)
            Assert.Equal("You must enter a valid RPC Bit for your hardware", Answer())
            ' With 4 RPC bytes there are 32 bits, numbered 0 to 31 when counting from 0, so 32 is
            ' out of range, just as the non-number "x" is.
            Run(Sub() Test.Type5_Bit.Text = "32")
            Click(Test.Type5ReadButton)
            Assert.Equal("You must enter a valid RPC Bit for your hardware", Answer())

            Click(Test.FileMenu_Disconnect)
            Assert.False(HW.Connected)
            Click(Test.FileMenu_Exit)
            Settle()
            Assert.False(Test.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' In Operate Mode a signal's aspect bits and a point's relay bit reach the stack, and an
    ''' input held low there occupies its track section.
    ''' </summary>
    <Fact>
    Public Sub OperateModeRunsTheRailwayOnTheStack()
        Using Stack As New RPCStack, Program As New ProgramFixture(FileTests.CopyOfLayout())
            Modes.Switch(GUI.ModeMenu_Operate, True)
            Assert.Equal(mrcc & " [Operate Mode]", GUI.Text)
            Stack.WaitFor("Output 8 set")                                         ' S1 at danger
            ClickTile(6, 2, MouseButtons.Right)                                   ' P1 keyed reverse
            Stack.WaitFor("Output 16 set")
            ' A second right click returns the key to centre so that the route below can set P1.
            ClickTile(6, 2, MouseButtons.Right)                                   ' and back to centre
            ClickTile(2, 2)
            ClickTile(8, 2)                                                       ' Route R1 set: S1 clears
            Stack.WaitFor("Output 16 cleared")
            Stack.WaitFor("Output 9 set")
            ' The stack holds input 0 low, and the program marks T1 occupied from it.
            Stack.Send("low 0")
            Wait(Function() Startup.Data.GetTKSection("T1").TOcc, "T1 occupied")
        End Using
    End Sub

    <Fact>
    Public Sub OperateModeWithoutTheStackSaysSo()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            Click(GUI.ModeMenu_Operate)
            ChoosePort(False)
            ' The first message is dismissed here, and Caption is read afterwards to check its
            ' title.
            Answer()
            Assert.Equal("Unable to Connect to Hardware", Caption)
            Settle()
        End Using
    End Sub

End Class
