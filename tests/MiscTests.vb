''' <summary>
''' Misc inputs (StaticMisc, type 12) and calculated misc outputs (MiscOutput, type 14) on the
''' test layout.
''' </summary>
Public Class MiscTests

    ''' <summary>
    ''' Saves to a fresh file, empties the panel with New and reads the file back, so later checks
    ''' see only what passed through the file.
    ''' </summary>
    Private Sub SaveAndOpen()
        Dim Layout As String = FileTests.NewFileName()
        Click(GUI.FileMenu_SaveAs)
        ChooseFile(Layout)
        ' No save prompt is answered, because Save As has just saved.
        Click(GUI.FileMenu_New)
        Settle()
        Click(GUI.FileMenu_Open)
        ChooseFile(Layout)
        Settle()
    End Sub

    <Fact>
    Public Sub MiscInput()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            ' Inserts misc input M9 at (30, 30) with the third type and RPC bit 2.
            Insert(Of frmInsertMisc)(GUI.InsertMenu_MiscIP, 30, 30, Sub(f)
                                                                      f.ID.Text = "M9"
                                                                      f.RadioButton3.Checked = True
                                                                      f.RPCBitRef1.Text = "2"
                                                                  End Sub)
            ' The symbol code follows the chosen type: 136 for RadioButton3, and 133 after the
            ' change to RadioButton1 below.
            Assert.Equal(136, Startup.Data.GetSymbolCode(30, 30))
            Assert.Equal(2, Startup.Data.GetStaticMisc("M9").RPCRef)
            ' Change reopens the device's dialog, so its boxes must show the stored values before
            ' they are edited.
            Change(Of frmInsertMisc)(Sub(f)
                                         Assert.Equal("M9", f.ID.Text)
                                         Assert.True(f.RadioButton3.Checked)
                                         Assert.Equal("2", f.RPCBitRef1.Text)
                                         f.RadioButton1.Checked = True
                                         f.ID.Text = "M8"
                                     End Sub)
            Assert.Equal(133, Startup.Data.GetSymbolCode(30, 30))
            ' Renaming M9 to M8 removes the old key from NameIndex, so the old name can be used
            ' again.
            Assert.False(Startup.Data.NameIndex.ContainsKey("M9"))
            SaveAndOpen()
            ' The type chosen by RadioButton1 is read back as "Switch" only after the save and
            ' open.
            Assert.Equal("Switch", Startup.Data.GetStaticMisc("M8").MiscType)
            Assert.Equal(2, Startup.Data.GetStaticMisc("M8").RPCRef)

            ClickTile(30, 30)
            ' Change returns the messages shown; an empty ID is refused.
            Assert.Equal({"No Device ID given - Please Enter One"}, Change(Of frmInsertMisc)(Sub(f) f.ID.Text = ""))
            ' S1 already names a signal, so the same dialog is refused again with a duplicate-name
            ' message.
            Run(Sub() Dialog(Of frmInsertMisc)().ID.Text = "S1")
            Assert.Equal({"Device ID S1 is already in use - Please Choose Another"}, Create(Dialog(Of frmInsertMisc)()))
            ' Close leaves the refused dialog without saving, so M8 still stands until Delete
            ' removes both tile and name.
            Close(Dialog(Of frmInsertMisc)())
            Delete(30, 30)
            Assert.Equal(-1, Startup.Data.GetDeviceType(30, 30))
            Assert.False(Startup.Data.NameIndex.ContainsKey("M8"))

            ' For the auto-button type the ID names a signal before " Auto", and S9 is not a
            ' signal, so the insert is refused.
            Assert.Equal({"Device ID S9 Auto : Auto Button's Referenced Signal ID doesn't exist as a Signal"}, _
                Insert(Of frmInsertMisc)(GUI.InsertMenu_MiscIP, 30, 30, Sub(f)
                                                                          f.ID.Text = "S9 Auto"
                                                                          f.RadioButton10.Checked = True
                                                                          f.RPCBitRef1.Text = "-1"
                                                                      End Sub))
            ' The refused dialog stays open and must be closed before the test ends.
            Close(Dialog(Of frmInsertMisc)())
        End Using
    End Sub

    ''' <summary>
    ''' O9: Green LED on bit 5, S1 green AND T1 clear; then OR and Red LED.
    ''' </summary>
    <Fact>
    Public Sub MiscOutput()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            ' O9 is a green LED on bit 5 that is lit when S1 shows green AND T1 is clear.
            Insert(Of frmInsertMiscOutput)(GUI.InsertMenu_MiscOP, 30, 30, Sub(f)
                                                                            f.ID.Text = "O9"
                                                                            f.GreenLEDButton.Checked = True
                                                                            f.RPCBitRef1.Text = "5"
                                                                            f.AndButton.Checked = True
                                                                            f.Line1ActiveChk.Checked = True
                                                                            f.Line1DeviceType.SelectedItem = "2 Asp Signal"
                                                                            f.Line1DeviceID.Text = "S1"
                                                                            f.Line1Condition.SelectedItem = "Green"
                                                                            f.Line2ActiveChk.Checked = True
                                                                            f.Line2DeviceType.SelectedItem = "Track Section"
                                                                            f.Line2DeviceID.Text = "T1"
                                                                            f.Line2Condition.SelectedItem = "Clear"
                                                                        End Sub)
            Dim O9 As MiscOutput = Startup.Data.GetMiscOP("O9")
            Assert.Equal(140, O9.Symbol)
            ' The chosen items are stored as codes: TypeCode 1 for the green LED, and device types
            ' 2 for "2 Asp Signal" and 11 for "Track Section".
            Assert.Equal({1, 5, 2, 11}, {O9.TypeCode, O9.RPCRef, O9.ILDeviceTypes1, O9.ILDeviceTypes2})
            Assert.Equal({"S1", "Green", "T1", "Clear"}, {O9.ILDeviceIDs1, O9.ILConditions1, O9.ILDeviceIDs2, O9.ILConditions2})

            ClickTile(30, 30)
            Change(Of frmInsertMiscOutput)(Sub(f)
                                               ' And is used, not AndAlso, so both checks run; the
                                               ' result is the same for two Booleans.
                                               Assert.True(f.GreenLEDButton.Checked And f.AndButton.Checked)
                                               Assert.Equal("5", f.RPCBitRef1.Text)
                                               Assert.Equal({"2 Asp Signal", "S1", "Green"}, {f.Line1DeviceType.Text, f.Line1DeviceID.Text, f.Line1Condition.Text})
                                               Assert.Equal({"Track Section", "T1", "Clear"}, {f.Line2DeviceType.Text, f.Line2DeviceID.Text, f.Line2Condition.Text})
                                               ' Switching to Or and a red LED must show after the
                                               ' round trip as ILAndTF False and TypeCode 2.
                                               f.OrButton.Checked = True
                                               f.RedLEDButton.Checked = True
                                           End Sub)
            SaveAndOpen()
            O9 = Startup.Data.GetMiscOP("O9")
            Assert.False(O9.ILAndTF)
            Assert.Equal(2, O9.TypeCode)
            Assert.Equal("T1", O9.ILDeviceIDs2)

            ClickTile(30, 30)
            Assert.Contains("Error - Track Section can not be Green", Change(Of frmInsertMiscOutput)(Sub(f) f.Line2Condition.SelectedItem = "Green"))
            Dim Form = Dialog(Of frmInsertMiscOutput)()
            Run(Sub()
                    Form.Line2Condition.SelectedItem = "Clear"
                    Form.Line3ActiveChk.Checked = True
                End Sub)
            Assert.Equal({"Line 3: Active Conditions must have data entered"}, Create(Form))
            Close(Form)
            Delete(30, 30)
            Assert.Equal(-1, Startup.Data.GetDeviceType(30, 30))
            ' Deleting the tile also frees the name O9.
            Assert.False(Startup.Data.NameIndex.ContainsKey("O9"))
        End Using
    End Sub

    ''' <summary>
    ''' In Test Mode the test layout's O1 (Green LED on bit 18, S1 green) follows route R1.
    ''' </summary>
    <Fact>
    Public Sub MiscOutputFollowsItsConditions()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            Modes.Switch(GUI.ModeMenu_Test)
            Dim O1 As MiscOutput = Startup.Data.GetMiscOP("O1")
            ' The unlit symbol is kept so that the lit one can be checked as Off + 4.
            Dim Off As Integer = O1.Symbol
            Assert.False(Startup.Data.GetMiscState("O1"))
            ' Clicking S1 and then S2 sets R1, which clears S1 to green and so meets O1's
            ' condition.
            ClickTile(2, 2)
            ClickTile(8, 2)
            ' All three must agree: the misc state, the symbol and the RPC output bit 18.
            Wait(Function() Startup.Data.GetMiscState("O1") AndAlso O1.Symbol = Off + 4 AndAlso HW.RPC_Outputs(18) = 1, "O1 on")
            Modes.Switch(GUI.ModeMenu_Design)                                   ' O1 goes off with its bit
            ' In Design Mode the symbol stays lit while bit 18 goes to 0; re-entering Test Mode
            ' puts the symbol back to Off.
            Assert.Equal(Off + 4, O1.Symbol)
            Assert.Equal(0, HW.RPC_Outputs(18))
            Modes.Switch(GUI.ModeMenu_Test)
            Assert.Equal(Off, O1.Symbol)
            ClickTile(2, 2)
            ClickTile(8, 2)
            Wait(Function() Startup.Data.GetMiscState("O1"), "O1 on")
            ClickTile(5, 5)                                                     ' T1 occupied: S1 red
            ' Occupying T1 turns S1 red, so O1's state, symbol and bit all go off together.
            Wait(Function() Not Startup.Data.GetMiscState("O1") AndAlso O1.Symbol = Off AndAlso HW.RPC_Outputs(18) = 0, "O1 off")
        End Using
    End Sub

End Class
