Public Class HardwareTests

    ''' <summary>
    ''' RPC Hardware > Configure: the module counts, then COM1 at 19200.
    ''' </summary>
    Private Sub Configure(ByVal SRI4 As String, ByVal SRO4 As String)
        Click(GUI.RPCMenu_Config)
        Dim Config = Dialog(Of frmRPCConfiguration)()
        Run(Sub()
                Config.num_SRI4.Text = SRI4
                Config.num_SRO4.Text = SRO4
            End Sub)
        Click(Config.OK)
        ChoosePort()
    End Sub

    Private Sub ChoosePort()
        Dim Ports = Dialog(Of ComPortSelect)()
        Run(Sub() Ports.ComPortDropDown.SelectedIndex = Ports.ComPortDropDown.Items.IndexOf("COM1"))
        Click(Ports.OKButton)
    End Sub

    <Fact>
    Public Sub TestTheHardware()
        Using Stack As New RPCStack, Program As New ProgramFixture
            Configure("1", "1")
            Settle()
            Assert.Equal(4, Startup.Data.MaxRPCBytes)
            Click(GUI.RPCMenu_Test)
            ChoosePort()
            Dim Test = Dialog(Of frmHardwareTest)()
            Click(Test.MenuItem2)
            Stack.Send("low 5")
            Thread.Sleep(1000)
            Console.WriteLine(Test.RPCInputs.Text)
            Run(Sub() Test.Type3_4_Bit.Text = "3")
            Click(Test.Type3SetButton)
            Stack.WaitFor("Output 3 set")
            Click(Test.MenuItem5)
            Settle()
        End Using
    End Sub

End Class
