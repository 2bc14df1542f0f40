''' <summary>
''' Test Mode on the test layout: clicks on the panel as the main screen's user makes them.
''' </summary>
Public Class ModeTests

    Private Function Misc(ByVal ID As String) As StaticMisc
        Return Startup.Data.GetStaticMisc(ID)
    End Function

    ''' <summary>
    ''' Interlocking > Routes: edit R1 and press OK.
    ''' </summary>
    Private Sub EditR1(ByVal Fill As Action(Of frmILRoutes))
        Click(GUI.IL_Routes)
        Dim Routes = Dialog(Of frmILRouteList)()
        Run(Sub() Routes.RouteList.SelectedItem = "R1")
        Click(Routes.EditButton)
        Dim Route = Dialog(Of frmILRoutes)()
        Run(Sub() Fill(Route))
        Click(Route.OKButton)
        Finish()
        Click(Routes.OKButton)
        Finish()
    End Sub

    ''' <summary>
    ''' A route is set by its entry and then its exit signal and cancelled by a right click on
    ''' the entry signal; the signal and the misc output O1 (S1 green) follow it.
    ''' </summary>
    <Fact>
    Public Sub RoutesAreSetAndCancelledByClicks()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            Modes.Switch(GUI.ModeMenu_Test)
            Assert.Equal(mrcc & " [Test Mode]", GUI.Text)
            Dim R1 As Route = Startup.Data.GetRoute("R1")
            Dim S1 As Signal2Aspect = CType(Startup.Data.GetByName("S1"), Signal2Aspect)
            ClickTile(2, 2)
            ClickTile(8, 2)
            Wait(Function() R1.USet AndAlso S1.SigAspect = 3, "R1 set and S1 green")
            Wait(Function() Startup.Data.GetMiscState("O1") AndAlso HW.RPC_Outputs(18) = 1, "O1 on")
            ClickTile(2, 2, MouseButtons.Right)
            Wait(Function() Not R1.USet AndAlso S1.SigAspect = 0, "R1 cancelled and S1 red")
            Wait(Function() Not Startup.Data.GetMiscState("O1"), "O1 off")

            ClickTile(8, 2)
            ClickTile(2, 2)
            Assert.Equal("No Route S2 to S1", Answer())
        End Using
    End Sub

    <Fact>
    Public Sub PointKeysTurnByLeftAndRightClicks()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            Modes.Switch(GUI.ModeMenu_Test)
            Dim P1 As Points = Startup.Data.GetPoint("P1")
            Dim PK1 As PointKey = CType(Startup.Data.GetDevice(6, 4), PointKey)
            ClickTile(6, 2, MouseButtons.Right)
            Wait(Function() P1.Key = "R" AndAlso P1.Position = "R" AndAlso PK1.Symbol = 159, "P1 keyed reverse")
            ClickTile(6, 2, MouseButtons.Right)
            Wait(Function() P1.Key = "C" AndAlso PK1.Symbol = 156, "P1 key centred")
            ClickTile(6, 2)
            Wait(Function() P1.Key = "N" AndAlso P1.Position = "N" AndAlso PK1.Symbol = 158, "P1 keyed normal")
            ClickTile(6, 2)
            Wait(Function() P1.Key = "C", "P1 key centred")
        End Using
    End Sub

    <Fact>
    Public Sub TrackCircuitsAreSimulatedByClicks()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            Modes.Switch(GUI.ModeMenu_Test)
            Dim T1 As TrackSection = Startup.Data.GetTKSection("T1")
            ClickTile(5, 5)
            Wait(Function() T1.TOcc, "T1 occupied")
            ClickTile(5, 5, MouseButtons.Right)
            Wait(Function() Not T1.TOcc, "T1 clear")
        End Using
    End Sub

    ''' <summary>
    ''' The plain track in T1 shows R1 set only while all three of its points lie as it asks: with
    ''' R1's A button S1 Auto held, T1 clearing after P2 has moved leaves it clear.
    ''' </summary>
    <Fact>
    Public Sub PlainTrackFollowsItsPoints()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            EditR1(Sub(r) r.fAutoButton.Text = "S1 Auto")
            Insert(Of frmInsertPoint)(GUI.InsertMenu_TrackElement_Point, 20, 20, Sub(f) f.PointID.Text = "P2")
            ClickTile(5, 2)
            Change(Of frmInsertTrack)(Sub(f)
                                          f.PointAssn.Checked = True
                                          f.PRef1.Text = "P1"
                                          f.PPosRef1.Text = "N"
                                          f.PRef2.Text = "P1"
                                          f.PPosRef2.Text = "N"
                                          f.PRef3.Text = "P2"
                                          f.PPosRef3.Text = "N"
                                      End Sub)
            Modes.Switch(GUI.ModeMenu_Test)
            ClickTile(2, 2)
            ClickTile(8, 2)
            Wait(Function() Startup.Data.GetSymbolCode(5, 2) = 101, "the track showing R1 set")
            ClickTile(2, 3)
            Wait(Function() Misc("S1 Auto").Symbol = 147, "A button set")
            ClickTile(5, 5)
            Wait(Function() Startup.Data.GetSymbolCode(5, 2) = 102, "the track occupied")
            ClickTile(20, 20, MouseButtons.Right)
            Wait(Function() Startup.Data.GetPoint("P2").Position = "R", "P2 reverse")
            ClickTile(5, 5, MouseButtons.Right)
            Wait(Function() Not Startup.Data.GetTKSection("T1").TOcc, "T1 clear")
            Settle()
            Assert.Equal(100, Startup.Data.GetSymbolCode(5, 2))
        End Using
    End Sub

    ''' <summary>
    ''' S1 made an auto signal sets R1 on entering Test Mode; with T1 occupied R1 can't be set on
    ''' entering Operate Mode, and the user is told to set it by hand.
    ''' </summary>
    <Fact>
    Public Sub AutoRoutesAreSetOnEnteringAMode()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            EditR1(Sub(r)
                       r.fNPointList.SelectedIndex = 0                          ' An auto route reads over no points
                       r.fRemoveNPoint.PerformClick()
                   End Sub)
            ClickTile(2, 2)
            Assert.Empty(ChangeRouteList(Of frmInsert2AspSignal)(Sub(l) l.AutoRadio.Checked = True))
            Assert.Equal("**AUTO**", Startup.Data.GetRoute("R1").AButtonRef)
            Modes.Switch(GUI.ModeMenu_Test)
            Assert.True(Startup.Data.GetRoute("R1").USet)
            ClickTile(5, 5)
            Wait(Function() Startup.Data.GetTKSection("T1").TOcc, "T1 occupied")
            Click(GUI.ModeMenu_Operate)
            Answer()
            Assert.Equal("Unable to Connect to Hardware", Caption)
            Assert.Contains("PLEASE SET THIS ROUTE MANUALLY", Answer())
            Assert.False(Startup.Data.GetRoute("R1").USet)
        End Using
    End Sub

    ''' <summary>
    ''' A Switch and a Control are set and cancelled, with their symbol and relay bit; an LED's
    ''' simulated input lights it and triggers request Q1, which sets R1; the A button can be set
    ''' only with R1 set. Back in Design Mode the panel can be edited again.
    ''' </summary>
    <Fact>
    Public Sub MiscDevicesAreSetAndCancelled()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            Modes.Switch(GUI.ModeMenu_Test)
            ClickTile(10, 2)
            Wait(Function() Misc("M1").Symbol = 134 AndAlso HW.RPC_Outputs(17) = 1, "switch M1 thrown")
            ClickTile(10, 2, MouseButtons.Right)
            Wait(Function() Misc("M1").Symbol = 133 AndAlso HW.RPC_Outputs(17) = 0, "switch M1 back")
            ClickTile(11, 2)
            Wait(Function() Misc("M2").Symbol = 140, "control M2 set")
            ClickTile(11, 2, MouseButtons.Right)
            Wait(Function() Misc("M2").Symbol = 136, "control M2 cancelled")

            ClickTile(2, 3)
            Assert.Equal("Unable to Set S1 Auto : Route must be set first", Answer())
            Dim Unlit As Integer = Misc("M3").Symbol
            ClickTile(12, 2)
            Wait(Function() Misc("M3").Symbol = Unlit + 4, "LED M3 lit")
            Wait(Function() Startup.Data.GetRoute("R1").USet, "request Q1 to set R1")
            ClickTile(2, 3)
            Wait(Function() Misc("S1 Auto").Symbol = 147, "A button set")
            ClickTile(2, 3, MouseButtons.Right)
            Wait(Function() Misc("S1 Auto").Symbol = 146, "A button cancelled")

            ClickTile(10, 2)
            Wait(Function() Misc("M1").Symbol = 134, "switch M1 thrown")
            Modes.Switch(GUI.ModeMenu_Design)                                   ' M1 goes off with its bit
            Assert.Equal(133, Misc("M1").Symbol)
            Assert.Equal(0, HW.RPC_Outputs(17))
            Assert.Equal(mrcc & " [Design Mode]", GUI.Text)
            Assert.False(Startup.Data.GetRoute("R1").USet)
            Assert.True(GUI.InsertMenu.Enabled)
        End Using
    End Sub

End Class
