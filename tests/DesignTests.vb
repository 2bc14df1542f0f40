''' <summary>
''' Drives the program's design dialogs the way a designer would, through the Design helpers, with
''' each test building a ProgramFixture that is disposed when its Using block ends. Most tests
''' select a tile, insert a device, check what Startup.Data stored, reopen the device with Change
''' Data, then delete it. Insert, Change, Create and Delete return the texts the program showed
''' until it finished, so an empty list means the dialog was accepted without a message, and a
''' refusal shows up as its message text. The steps depend on order, because Change and
''' ChangeRouteList act on whichever tile is already selected.
''' </summary>
Public Class DesignTests

    <Fact>
    Public Sub SelectingATileSetsTheMenus()
        ' On the layout copy, the test expects tile (3,3) to enable only the Insert menu and tile
        ' (2,2) to enable only the Modify menu, which it uses as the sign of an empty tile and an
        ' occupied one.
        Using New ProgramFixture(FileTests.CopyOfLayout())
            ClickTile(3, 3)
            Settle()
            Assert.Equal(3, CurrentX)
            Assert.Equal(3, CurrentY)
            Assert.True(GUI.InsertMenu.Enabled)
            Assert.False(GUI.ModifyMenu.Enabled)
            ClickTile(2, 2)
            Settle()
            Assert.False(GUI.InsertMenu.Enabled)
            Assert.True(GUI.ModifyMenu.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' A signal on the test layout: its ID and bits, R1 in its route list through Edit Route
    ''' List; Change Data shows the ID and renames it; Delete Object removes it and its name.
    ''' </summary>
    Private Sub SignalCycle(Of T As Form)(ByVal Item As Func(Of MenuItem), ByVal Type As DeviceType, ByVal Bits() As String)
        ' Item() is called inside the Using block, after the fixture is built, and not when the
        ' Fact method calls SignalCycle.
        Using New ProgramFixture(FileTests.CopyOfLayout())
            Dim Form As T = Open(Of T)(Item(), 30, 30)
            Run(Sub()
                    Box(Form, "SignalID").Text = "S9"
                    CType(Form.Controls.Find("DefaultAspect", True)(0), ComboBox).SelectedIndex = 0
                    ' The length of Bits picks how many RPCBitRef boxes are filled, numbered from
                    ' 1; the three-aspect test, for example, puts 20, 21 and 22 into RPCBitRef1 to
                    ' RPCBitRef3.
                    For Bit As Integer = 0 To Bits.Length - 1
                        Box(Form, "RPCBitRef" & (Bit + 1)).Text = Bits(Bit)
                    Next
                End Sub)
            Click(Button(Form, "EditRouteListButton"))
            Dim List = Dialog(Of frmILSignal)()
            Run(Sub()
                    List.TextBox1.Text = "R1"
                    List.AddButton.PerformClick()
                End Sub)
            ' Check answers with a message box, and the test reads its text before pressing OK on
            ' the route list.
            Click(List.CheckButton)
            Assert.Equal("Aspect Conditions for this Signal are Valid", Answer())
            Click(List.OKButton)
            ' Create returning an empty list means no error report and no message box came up when
            ' the signal was stored.
            Assert.Empty(Create(Form))
            ' GetDeviceType is cast to DeviceType before comparing; the later tests compare it
            ' with -1 to check that a tile is empty.
            Assert.Equal(Type, CType(Startup.Data.GetDeviceType(30, 30), DeviceType))
            Assert.Equal(New Object() {"R1"}, CType(Startup.Data.GetByName("S9"), Signal).RoutesFromSig.ToArray())

            ' Change does not select a tile, so it opens the signal that Open selected at (30,30).
            Change(Of T)(Sub(f)
                             Assert.Equal("S9", Box(f, "SignalID").Text)
                             Box(f, "SignalID").Text = "S8"
                         End Sub)
            ' A rename moves the name index entry: the new name points to the tile and the old
            ' name is removed.
            Assert.Equal(DisplayLimits.MakePoint(30, 30), Startup.Data.NameIndex("S8"))
            Assert.False(Startup.Data.NameIndex.ContainsKey("S9"))

            Click(GUI.IL_Routes)                                                ' R1 deleted, then taken off the list
            Dim Routes = Dialog(Of frmILRouteList)()
            Run(Sub() Routes.RouteList.SelectedItem = "R1")
            Click(Routes.DeleteButton)
            Click(Routes.OKButton)
            ' Any messages from deleting the route are gathered here and not checked.
            Finish()
            ' ChangeRouteList works on the selected tile, so the signal is selected again after
            ' the route dialog closes.
            ClickTile(30, 30)
            ChangeRouteList(Of T)(Sub(l)
                                      ' R1 is the only entry, so index 0 selects it.
                                      l.ListBox1.SelectedIndex = 0
                                      l.RemoveButton.PerformClick()
                                  End Sub)
            Assert.Empty(CType(Startup.Data.GetByName("S8"), Signal).RoutesFromSig)
            ' After Delete, the tile reads -1 and the name is gone from the index.
            Delete(30, 30)
            Assert.Equal(-1, Startup.Data.GetDeviceType(30, 30))
            Assert.False(Startup.Data.NameIndex.ContainsKey("S8"))
        End Using
    End Sub

    <Fact>
    Public Sub ShuntSignal()
        ' A shunt signal fills two bit boxes, the same as a two-aspect signal.
        SignalCycle(Of frmInsertShuntSignal)(Function() GUI.Insert_Sig_Shunt, DeviceType.Shunt, {"20", "21"})
    End Sub

    <Fact>
    Public Sub TwoAspectSignal()
        SignalCycle(Of frmInsert2AspSignal)(Function() GUI.Insert_Sig_2, DeviceType.Signal2, {"20", "21"})
    End Sub

    <Fact>
    Public Sub ThreeAspectSignal()
        SignalCycle(Of frmInsert3AspSignal)(Function() GUI.Insert_Sig_3, DeviceType.Signal3, {"20", "21", "22"})
    End Sub

    <Fact>
    Public Sub FourAspectSignal()
        ' A four-aspect signal fills four bit boxes, 20 to 23.
        SignalCycle(Of frmInsert4AspSignal)(Function() GUI.Insert_Sig_4, DeviceType.Signal4, {"20", "21", "22", "23"})
    End Sub

    <Fact>
    Public Sub IsolatedExit()
        ' This fixture starts without the layout copy. The menu item is passed directly, not
        ' through a Func.
        Using New ProgramFixture
            Insert(Of frmInsertIsolatedExit)(GUI.Insert_Sig_Exit, 30, 30, Sub(f)
                                                                                 f.SignalID.Text = "X1"
                                                                                 f.DefaultAspect.SelectedIndex = 0
                                                                             End Sub)
            Assert.Equal(DeviceType.Exit, CType(Startup.Data.GetDeviceType(30, 30), DeviceType))
            Change(Of frmInsertIsolatedExit)(Sub(f)
                                                 Assert.Equal("X1", f.SignalID.Text)
                                                 f.SignalID.Text = "X2"
                                             End Sub)
            Assert.True(Startup.Data.NameIndex.ContainsKey("X2"))
            Delete(30, 30)
            Assert.Equal(-1, Startup.Data.GetDeviceType(30, 30))
            Assert.False(Startup.Data.NameIndex.ContainsKey("X2"))
        End Using
    End Sub

    <Fact>
    Public Sub PlainTrack()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            Insert(Of frmInsertTrack)(GUI.InsertMenu_TrackElement_PlainLine, 30, 30, Sub(f)
                                                                                       ' The third radio button, with track section T1
                                                                                       ' assigned, is expected to store symbol code 106.
                                                                                       f.RadioButton3.Checked = True
                                                                                       f.TkSectionAssn.Checked = True
                                                                                       f.TkSection.Text = "T1"
                                                                                   End Sub)
            Assert.Equal(106, Startup.Data.GetSymbolCode(30, 30))
            Change(Of frmInsertTrack)(Sub(f)
                                          Assert.True(f.RadioButton3.Checked)
                                          Assert.Equal("T1", f.TkSection.Text)
                                          ' Moving to the fifth radio button is expected to change
                                          ' the stored code to 112.
                                          f.RadioButton5.Checked = True
                                      End Sub)
            Assert.Equal(112, Startup.Data.GetSymbolCode(30, 30))
            ClickTile(5, 2)                                                     ' Stored 100, shown after 112
            ' This change only checks the dialog and still presses Create / Update, so the check
            ' on the next line also shows that an unchanged update leaves code 100 as it was.
            Change(Of frmInsertTrack)(Sub(f) Assert.True(f.RadioButton1.Checked))
            Assert.Equal(100, Startup.Data.GetSymbolCode(5, 2))
            Delete(30, 30)
            Assert.Equal(-1, Startup.Data.GetDeviceType(30, 30))
        End Using
    End Sub

    <Fact>
    Public Sub Points()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            Insert(Of frmInsertPoint)(GUI.InsertMenu_TrackElement_Point, 30, 30, Sub(f)
                                                                                   f.PointID.Text = "P9"
                                                                                   f.RPCBitRef.Text = "20"
                                                                                   f.RadioButton2.Checked = True
                                                                               End Sub)
            Assert.Equal(DeviceType.Points, CType(Startup.Data.GetDeviceType(30, 30), DeviceType))
            ' The second radio button is expected to store symbol code 44.
            Assert.Equal(44, Startup.Data.GetSymbolCode(30, 30))
            Change(Of frmInsertPoint)(Sub(f)
                                          Assert.Equal("P9", f.PointID.Text)
                                          Assert.Equal("20", f.RPCBitRef.Text)
                                          f.PointID.Text = "P8"
                                      End Sub)
            ' The point is looked up by its new name, so the rename must reach the point's own
            ' record.
            Assert.Equal("P8", Startup.Data.GetPoint("P8").PointName)
            Delete(30, 30)
            Assert.Equal(-1, Startup.Data.GetDeviceType(30, 30))
            Assert.False(Startup.Data.NameIndex.ContainsKey("P8"))
        End Using
    End Sub

    ''' <summary>
    ''' Swap N/R is stored as the shape's symbol plus 4; the next point inserted keeps the shape.
    ''' </summary>
    <Fact>
    Public Sub SwappedPointsKeepTheirShape()
        Using New ProgramFixture
            Insert(Of frmInsertPoint)(GUI.InsertMenu_TrackElement_Point, 30, 30, Sub(f)
                                                                                   f.PointID.Text = "P8"
                                                                                   f.InvertNR.Checked = True
                                                                               End Sub)
            ' The second point is inserted without ticking InvertNR, and both tiles are expected
            ' to hold the same code, 40.
            Insert(Of frmInsertPoint)(GUI.InsertMenu_TrackElement_Point, 31, 30, Sub(f) f.PointID.Text = "P9")
            Assert.Equal(40, Startup.Data.GetSymbolCode(30, 30))
            Assert.Equal(40, Startup.Data.GetSymbolCode(31, 30))
        End Using
    End Sub

    <Fact>
    Public Sub TrackSection()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            Insert(Of frmInsertTkSec)(GUI.InsertMenu_TrackSection, 30, 30, Sub(f)
                                                                             f.TkSecID.Text = "T9"
                                                                             f.HasTC.Checked = True
                                                                             f.RPCBitRef.Text = "20"
                                                                         End Sub)
            ' With HasTC ticked, the text "20" in the bit box is expected as the section's input
            ' bit.
            Assert.Equal(20, Startup.Data.GetTKSection("T9").TCInputBit)
            Change(Of frmInsertTkSec)(Sub(f)
                                          Assert.Equal("T9", f.TkSecID.Text)
                                          Assert.True(f.HasTC.Checked)
                                          f.TkSecID.Text = "T8"
                                      End Sub)
            ' The renamed section keeps its input bit.
            Assert.Equal(20, Startup.Data.GetTKSection("T8").TCInputBit)
            Delete(30, 30)
            Assert.Equal(-1, Startup.Data.GetDeviceType(30, 30))
            Assert.False(Startup.Data.NameIndex.ContainsKey("T8"))
        End Using
    End Sub

    <Fact>
    Public Sub PointKey()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            ' Q9 is refused with one message and the dialog stays open, so it is closed before the
            ' next Insert opens a fresh one at the same tile.
            Assert.Equal({"Q9 is Not a Valid Point"}, Insert(Of frmInsertPointKey)(GUI.InsertMenu_PointKey, 30, 30, Sub(f) f.fPointID.Text = "Q9"))
            Close(Dialog(Of frmInsertPointKey)())
            Insert(Of frmInsertPointKey)(GUI.InsertMenu_PointKey, 30, 30, Sub(f) f.fPointID.Text = "P1")
            Assert.Equal("P1", CType(Startup.Data.GetDevice(30, 30), PointKey).PointID)
            ' Change Data shows the stored point ID again.
            Change(Of frmInsertPointKey)(Sub(f) Assert.Equal("P1", f.fPointID.Text))
            Delete(30, 30)
            Assert.Equal(-1, Startup.Data.GetDeviceType(30, 30))
        End Using
    End Sub

    ''' <summary>
    ''' An empty ID and a bit past the configured range are refused with their messages, and the
    ''' dialog stays open with nothing stored.
    ''' </summary>
    <Fact>
    Public Sub RefusedEntries()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            ' An empty ID gives one message and nothing else.
            Assert.Equal({"No Track Section ID given - Please enter one"}, Insert(Of frmInsertTkSec)(GUI.InsertMenu_TrackSection, 30, 30, Sub(f) f.TkSecID.Text = ""))
            Close(Dialog(Of frmInsertTkSec)())
            ' Tile (31,30) keeps this insertion apart from the refused ones at (30,30).
            Insert(Of frmInsertTkSec)(GUI.InsertMenu_TrackSection, 31, 30, Sub(f)
                                                                             f.TkSecID.Text = "T9"
                                                                             f.RPCBitRef.Text = "1-"    ' As typed; no number, no bit
                                                                             f.RPCBitRef.Text = "1-2"
                                                                         End Sub)
            ' A range such as "1-2" is not read as a bit number, and the stored input bit is -1.
            Assert.Equal(-1, Startup.Data.GetTKSection("T9").TCInputBit)
            Dim Refused = Insert(Of frmInsert2AspSignal)(GUI.Insert_Sig_2, 30, 30, Sub(f)
                                                                                     f.SignalID.Text = "S9"
                                                                                     ' Bit 32 lies just outside the range 0 to 31 that
                                                                                     ' the message reports.
                                                                                     f.RPCBitRef1.Text = "32"
                                                                                 End Sub)
            ' StartsWith is used because more text follows the range in the message, and Single
            ' checks that exactly one message was shown.
            Assert.StartsWith("Only Bits between 0 and 31 are available", Refused.Single())
            Close(Dialog(Of frmInsert2AspSignal)())
            ' Settle runs after the refused dialog is closed and before the tile is checked for
            ' nothing stored.
            Settle()
            Assert.Equal(-1, Startup.Data.GetDeviceType(30, 30))
        End Using
    End Sub

End Class
