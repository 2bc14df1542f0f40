''' <summary>
''' Runs the program on copies of the test layout and drives the File menu end to end: starting on a
''' file, New, Open, Save As, Save, Exit and closing the window. Each test copies Layout.mrcc from
''' Folder to a fresh temp name, so edits and saves never reach the shared file. It opens that copy
''' in a ProgramFixture, which is disposed when its Using block ends. It then works menus and
''' dialogs through Click, ChooseFile and Answer and calls Settle before reading Startup.Data. One
''' test instead launches the real executable under mono and only checks that it keeps running.
''' </summary>
Public Class FileTests

    ''' <summary>
    ''' A copy of the test layout (two 2 aspect signals S1 and S2 joined by route R1 over track
    ''' section T1 and points P1, point key PK1 on P1, misc inputs M1 to M3, misc output O1 and
    ''' request Q1, on 4 RPC bytes), saved by the program itself.
    ''' </summary>
    Public Shared Function CopyOfLayout() As String
        ' File.Copy throws if the target exists, so the target name comes from NewFileName, which
        ' is unique for each call.
        Dim Copy As String = NewFileName()
        File.Copy(Path.Combine(Folder, "Layout.mrcc"), Copy)
        Return Copy
    End Function

    Public Shared Function NewFileName() As String
        ' The "N" format gives 32 hex digits with no hyphens; only a path is made here, and no
        ' file is created until a caller writes one.
        Return Path.Combine(Path.GetTempPath(), "mrcc-" & Guid.NewGuid().ToString("N") & ".mrcc")
    End Function

    <Fact>
    Public Sub StartOnALayoutFile()
        Using New ProgramFixture(CopyOfLayout())
            ' GetDeviceType is cast to DeviceType because Assert.Equal compares values of the same
            ' type; tile (2, 2) is where S1 stands.
            Assert.Equal(DeviceType.Signal2, CType(Startup.Data.GetDeviceType(2, 2), DeviceType))
            Assert.True(Startup.Data.CheckRouteExists("R1"))
            Assert.Equal(mrcc & " [Design Mode]", GUI.Text)
            Assert.Equal(0, CurrentX)                          ' The first free tile is selected
            Assert.True(GUI.InsertMenu.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub StartsAsAUserRunsIt()
        ' The layout path is wrapped in quotes so that a temp path with spaces still reaches the
        ' program as one argument.
        Dim Info As New ProcessStartInfo("mono", "ModelRailwayComputerControlCentr.exe """ & CopyOfLayout() & """")
        Info.WorkingDirectory = Folder
        Info.UseShellExecute = False
        Using Program As Process = Process.Start(Info)
            ' WaitForExit returns False if the process is still running after 5 seconds, so a
            ' crash or early exit on start fails the test; Kill stops it before Dispose.
            Assert.False(Program.WaitForExit(5000))
            Program.Kill()
        End Using
    End Sub

    <Fact>
    Public Sub NewLayoutOffersToSaveAndEmptiesThePanel()
        Using New ProgramFixture(CopyOfLayout())
            ' Deleting the object at (5, 2) leaves unsaved changes, which makes New ask about
            ' saving.
            ClickTile(5, 2)
            Click(GUI.ModifyMenu_DeleteObject)
            Finish()
            Click(GUI.FileMenu_New)
            ' Answering No discards the change; the panel is then emptied (-1 means no device at
            ' the tile) and fn is left with no file name.
            Assert.Equal("Save Changes to Layout Data?", Answer(DialogResult.No))
            Settle()
            Assert.Equal(-1, Startup.Data.GetDeviceType(2, 2))
            Assert.Equal("", fn)
        End Using
    End Sub

    <Fact>
    Public Sub OpenReadsALayoutAndReportsABadOne()
        Using New ProgramFixture
            Click(GUI.FileMenu_Open)
            ChooseFile(CopyOfLayout())
            Settle()
            Assert.Equal(DeviceType.Points, CType(Startup.Data.GetDeviceType(6, 2), DeviceType))
            Assert.Equal(4, Startup.Data.MaxRPCBytes)

            Dim Bad As String = NewFileName()
            ' The right header followed by truncated content must be reported by the program, not
            ' crash it.
            File.WriteAllText(Bad, "MRCCC Layout File" & vbNewLine & "cut short")
            Click(GUI.FileMenu_Open)
            ChooseFile(Bad)
            Assert.Equal("Unable to Open Data from " & Bad, Answer())
            Settle()
            Assert.Equal("", fn)
            Assert.Equal(DeviceType.Points, CType(Startup.Data.GetDeviceType(6, 2), DeviceType))  ' The previous layout stays

            Dim Special As String = CopyOfLayout()                              ' Version 999.9x holds nothing to read
            File.WriteAllText(Special, File.ReadAllText(Special).Replace("RELEASE 2 (4.1)", "999.9x"))
            Click(GUI.FileMenu_Open)
            ChooseFile(Special)
            Settle()
            ' Unlike the bad file, this one opens without an error and replaces the layout, so the
            ' tile that held P1 is now empty.
            Assert.Equal(-1, Startup.Data.GetDeviceType(6, 2))
        End Using
    End Sub

    ''' <summary>
    ''' Save As writes the layout as it was read, and a later Save goes to the file Save As chose.
    ''' </summary>
    <Fact>
    Public Sub SaveAsWritesTheChosenFileAndSaveFollowsIt()
        Dim Original As String = CopyOfLayout()
        Dim Chosen As String = NewFileName()
        Using New ProgramFixture(Original)
            Click(GUI.FileMenu_SaveAs)
            ChooseFile(Chosen)
            Settle()
            ' Comparing the whole text shows that Save As rewrites exactly what was read.
            Assert.Equal(File.ReadAllText(Original), File.ReadAllText(Chosen))

            Insert(Of frmInsertTkSec)(GUI.InsertMenu_TrackSection, 20, 20, Sub(f) f.TkSecID.Text = "T9")
            Click(GUI.FileMenu_Save)
            Settle()
            Assert.Contains("T9", File.ReadAllText(Chosen))
            ' Only Chosen gains T9, which shows Save follows the Save As target and not the file
            ' first opened.
            Assert.DoesNotContain("T9", File.ReadAllText(Original))
        End Using
    End Sub

    <Fact>
    Public Sub ExitLeavesTestModeAndSavesWhenAsked()
        Dim Layout As String = CopyOfLayout()
        Using New ProgramFixture(Layout)
            Insert(Of frmInsertTkSec)(GUI.InsertMenu_TrackSection, 20, 20, Sub(f) f.TkSecID.Text = "T9")
            ' Exit is taken from Test Mode so that leaving the mode is checked as part of the exit
            ' path.
            Modes.Switch(GUI.ModeMenu_Test)
            Click(GUI.FileMenu_Exit)
            Assert.Equal("Save Changes to Layout Data?", Answer(DialogResult.Yes))
            Settle()
            Assert.True(GUI.IsDisposed)
            Assert.Equal(0, Mode)
            ' Yes writes to Layout, the file the program was started on.
            Assert.Contains("T9", File.ReadAllText(Layout))
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheWindowExits()
        Using New ProgramFixture(CopyOfLayout())
            Start(Sub() GUI.Close())
            Settle()
            Assert.True(GUI.IsDisposed)
        End Using
    End Sub

End Class
