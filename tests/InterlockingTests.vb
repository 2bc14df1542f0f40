''' <summary>
''' Drives the Interlocking menu on a copy of the test layout: the Routes and Remote Requests list
''' dialogs with their edit dialogs, and the whole-data check. Each list test adds a second item,
''' first through a refused or warned entry, and then edits it. It then opens the layout's own item
''' to show that stored choices replace those left on screen, and deletes the added item before
''' checking that all data is valid. Results are read both from the list boxes and from
''' Startup.Data.
''' </summary>
Public Class InterlockingTests

    ''' <summary>
    ''' Interlocking > Routes: the list, a new route, a refused one, an edit and its check, delete.
    ''' </summary>
    <Fact>
    Public Sub Routes()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            Click(GUI.IL_Routes)
            Dim List = Dialog(Of frmILRouteList)()
            ' Cast(Of String) turns the list box items into a sequence that Assert.Equal can
            ' compare with the array item by item.
            Assert.Equal({"R1"}, List.RouteList.Items.Cast(Of String)())
            Click(List.NewButton)
            Dim Route = Dialog(Of frmILRoutes)()
            Run(Sub()
                    Route.fRouteID.Text = "R2"
                    Route.fEntrySig.Text = "S2"
                    ' Using the same signal for entry and exit draws the error below; the dialog
                    ' stays open, so only the exit signal is changed before OK is pressed again.
                    Route.fExitSig.Text = "S2"
                    Route.fTracks.Text = "T1"
                    ' PerformClick moves T1 from the text box into the route's track list.
                    Route.fAddTrack.PerformClick()
                    ' This makes R2 store "Clr", the value the R1 edit below must not show.
                    Route.fClearButton.Checked = True
                End Sub)
            Click(Route.OKButton)
            Assert.Equal("Error - Entry and Exit Signals must be different", Answer())
            Run(Sub() Route.fExitSig.Text = "S1")
            Click(Route.OKButton)
            Finish()
            Assert.Equal({"R1", "R2"}, List.RouteList.Items.Cast(Of String)())
            ' MakeNX builds the key from entry and then exit, so this finds R2 only as S2 to S1.
            Assert.Equal("R2", Startup.Data.GetRouteByNX(DisplayLimits.MakeNX("S2", "S1")).ID)

            Run(Sub() List.RouteList.SelectedItem = "R2")
            Click(List.EditButton)
            Route = Dialog(Of frmILRoutes)()
            Assert.Equal({"S2", "S1"}, {Route.fEntrySig.Text, Route.fExitSig.Text})
            Run(Sub()
                    ' R1 is added as a conflict only on R2's side, so the check reports the
                    ' one-sided conflict.
                    Route.fConflictRoutes.Text = "R1"
                    Route.fAddRoute.PerformClick()
                End Sub)
            Click(Route.CheckButton)
            Assert.Contains("Route R1 does not have Route R2 as a Conflicting Route", Answer())
            ' OK still saves after the warning, as the Conflicting list shows.
            Click(Route.OKButton)
            Finish()
            Assert.Equal({"R1"}, Startup.Data.GetRoute("R2").Conflicting.Cast(Of String)())

            Run(Sub() List.RouteList.SelectedItem = "R1")                       ' Stored "Occ", shown after R2's "Clr"
            Click(List.EditButton)
            Route = Dialog(Of frmILRoutes)()
            Assert.True(Route.fOccupiedButton.Checked)
            Run(Sub()
                    ' Typing and then clearing the field fires its change handlers but leaves it
                    ' empty, and R1's "Occ" must survive the save.
                    Route.fMiscFalse.Text = "x"
                    Route.fMiscFalse.Text = ""
                End Sub)
            Click(Route.OKButton)
            Finish()
            Assert.Equal("Occ", Startup.Data.GetRoute("R1").EarlyClrOcc)

            Run(Sub() List.RouteList.SelectedItem = "R2")
            ' Delete takes effect without a confirmation to answer.
            Click(List.DeleteButton)
            Assert.False(Startup.Data.CheckRouteExists("R2"))
            Click(List.CheckDataButton)
            Assert.Equal("All Routes are Valid", Answer())
            Click(List.OKButton)
            Finish()
        End Using
    End Sub

    ''' <summary>
    ''' Interlocking > Remote Requests: the list, a new request, an edit and its check, delete.
    ''' </summary>
    <Fact>
    Public Sub RemoteRequests()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            Click(GUI.InterlockingMenu_RemoteRequest)
            Dim List = Dialog(Of frmILRequestList)()
            Assert.Equal({"Q1"}, List.RequestList.Items.Cast(Of String)())
            Click(List.NewButton)
            Dim Request = Dialog(Of frmILRemoteRequests)()
            Run(Sub()
                    Request.fRequestID.Text = "Q2"
                    ' MiscDev and Point belong to separate choices, since the edit below shows
                    ' both M1 and P1 kept.
                    Request.RadioMiscDev.Checked = True
                    Request.fMiscID.Text = "M1"
                    Request.RadioPoint.Checked = True
                    Request.fPointID.Text = "P1"
                    Request.RadioR.Checked = True
                    Request.RadioFalse.Checked = True
                    Request.RadioCancel.Checked = True
                End Sub)
            Click(Request.CheckButton)
            Assert.Equal("Data for Request Q2 is Valid", Answer())
            Click(Request.OKButton)
            Finish()
            Assert.Equal({"Q1", "Q2"}, List.RequestList.Items.Cast(Of String)())
            ' RadioR is stored as "R" in PointNCR.
            Assert.Equal("R", Startup.Data.GetRequest("Q2").PointNCR)

            Run(Sub() List.RequestList.SelectedItem = "Q2")
            Click(List.EditButton)
            Request = Dialog(Of frmILRemoteRequests)()
            Assert.Equal({"M1", "P1"}, {Request.fMiscID.Text, Request.fPointID.Text})
            ' Q9 is not a point, so the check reports it, yet OK still stores it.
            Run(Sub() Request.fPointID.Text = "Q9")
            Click(Request.CheckButton)
            Assert.Contains("Request Q2: Requested Point Q9 does not exist", Answer())
            Click(Request.OKButton)
            Finish()
            Assert.Equal("Q9", Startup.Data.GetRequest("Q2").PointID)

            Run(Sub() List.RequestList.SelectedItem = "Q1")                     ' Shown after Q2's other choices
            Click(List.EditButton)
            Request = Dialog(Of frmILRemoteRequests)()
            ' Q1's stored choices (RPC input, True, Route, Set) replace every choice left on
            ' screen from Q2.
            Assert.Equal({True, True, True, True}, {Request.RadioRPCInput.Checked, Request.RadioTrue.Checked, Request.RadioRoute.Checked, Request.RadioSet.Checked})
            Click(Request.OKButton)
            Finish()

            Run(Sub() List.RequestList.SelectedItem = "Q2")
            Click(List.DeleteButton)
            Assert.False(Startup.Data.CheckRequestExists("Q2"))
            Click(List.CheckDataButton)
            Assert.Equal("All Requests are Valid", Answer())
            Click(List.OKButton)
            Finish()
        End Using
    End Sub

    ''' <summary>
    ''' Interlocking > Check: valid data says so; without the RPC configuration the error report
    ''' names it and the Test and Operate modes can't be chosen.
    ''' </summary>
    <Fact>
    Public Sub CheckAllData()
        Using New ProgramFixture(FileTests.CopyOfLayout())
            Click(GUI.IL_Check)
            Assert.Equal("All Data Is Valid - You can Leave Design Mode at any time", Answer())
            ' Nothing was changed, so New asks nothing and the Settle follows directly.
            Click(GUI.FileMenu_New)
            Settle()
            Click(GUI.IL_Check)
            ' Finish returns the messages shown; an empty layout has just this one.
            Assert.Equal({"RPC Hardware Configuration Not Entered"}, Finish())
            ' Click throws InvalidOperationException on the Test Mode item, which the test takes
            ' as the mode being unavailable without RPC data.
            Assert.Throws(Of InvalidOperationException)(Sub() Click(GUI.ModeMenu_Test))
        End Using
    End Sub

End Class
