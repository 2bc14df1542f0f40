Imports System.IO
Imports System.Threading
Imports System.Net.Dns

''' <summary>
''' Main Screen for MRCCC written in Visual Basic .net
''' </summary>
Public Class MainScreen
    Inherits System.Windows.Forms.Form

    '-----------------------------------| Begin Initialisation | --------------------------------------------
    ' The following variables are used for dialog forms
    Public TrackForm As frmInsertTrack
    Public PointForm As frmInsertPoint
    Public TkSecForm As frmInsertTkSec
    Public Sig2Form As frmInsert2AspSignal
    Public Sig3Form As frmInsert3AspSignal
    Public Sig4Form As frmInsert4AspSignal
    Public ShuntSigForm As frmInsertShuntSignal
    Public IsolatedExitForm As frmInsertIsolatedExit
    Public MiscForm As frmInsertMisc
    Public MiscOPForm As frmInsertMiscOutput
    Public RoutesILForm As frmILRouteList
    Public RequestsILForm As frmILRequestList
    Public PointKeyForm As frmInsertPointKey

    ' The following variable holds the queue of user requests (originally from screen mouse clicks)
    Public UserRequestQueue As Queue

    ' The following variables are used for Multiple User and Remote Request Functionality
    Dim Users As SortedList         ' This SortedList holds all Users and their User Details
    ''' <summary>
    ''' Keyed by client IP, so there is at most one connection per address. AddConnection returns
    ''' False rather than replace an existing one.
    ''' </summary>
    Dim Connections As SortedList   ' This SortedList holds Client Connections using their IP as the key
    Dim Delimiter() As Char         ' This variable holds delimiter characters for protocol handling
    Public Srv As ServerClass       ' This variable is the server object

    Dim RemoveID As String          ' The following two variables are used for Disconnection
    Dim RemoveIP As String          ' handling for all users using a separate thread
    Dim DataProcessing As Processing
    Public UpdateData As Thread

    ''' <summary>
    ''' The panel grid is 80 columns by 64 rows, indexed (x, y), which is 5120 tiles. Every loop
    ''' over the panel and the bounds check in RemoteRequest use these same limits, so they must
    ''' change together.
    ''' </summary>
    Dim PanelTiles(,) As PanelTile
    Dim PreviousSelectedTileSymbol As Integer

    Public Sub New()

        InitializeComponent()

        TrackForm = New frmInsertTrack
        PointForm = New frmInsertPoint
        TkSecForm = New frmInsertTkSec
        Sig2Form = New frmInsert2AspSignal
        Sig3Form = New frmInsert3AspSignal
        Sig4Form = New frmInsert4AspSignal
        ShuntSigForm = New frmInsertShuntSignal
        IsolatedExitForm = New frmInsertIsolatedExit
        MiscForm = New frmInsertMisc
        MiscOPForm = New frmInsertMiscOutput
        RoutesILForm = New frmILRouteList
        RequestsILForm = New frmILRequestList
        PointKeyForm = New frmInsertPointKey

        UserRequestQueue = New Queue
        Users = New SortedList
        Connections = New SortedList
        Delimiter = New Char() {","c}
        Srv = New ServerClass
        DataProcessing = New Processing
        UpdateData = New Thread(AddressOf DataProcessing.ProcessData)
        ReDim PanelTiles(Max_X - 1, Max_Y - 1)

    End Sub

    Public Sub Initialise()

        Me.Text = mrcc & " [Design Mode]"                           ' Set the default variables for MRCCC
        CreateSymbolStore()

        OpenFromTextFile(fn)                                        ' Open Layout Data

        LoadNewData()                                               ' Load new data into MRCC Control Panel

        UpdateData.Name = "Data Processing"
        UpdateData.Start()

        ' Other code looks these two entries up by these exact strings. Server() needs "MRCCC
        ' Server" to exist. DisconnectClients and TransmitClient skip both names, and DisUser
        ' never removes "MRCCC Server".
        Users.Add("MRCCC Server", New User("MRCCC Server"))
        Users.Add("MRCCC Remote Request", New User("MRCCC Remote Request"))

    End Sub

    ''' <summary>
    ''' Switching to design mode first disconnects hardware and clients and resets routes, points
    ''' and signals. Only then are the dialog forms closed and the threads stopped. The save prompt
    ''' comes last.
    ''' </summary>
    Private Sub frmMainScreen_Exit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        If Mode <> 0 Then
            SwitchToDesignMode()  ' Keeping in anything but design mode on exit can cause problems
        End If

        TrackForm.Close()
        TrackForm = Nothing
        PointForm.Close()
        PointForm = Nothing
        TkSecForm.Close()
        TkSecForm = Nothing
        Sig2Form.Close()
        Sig2Form = Nothing
        Sig3Form.Close()
        Sig3Form = Nothing
        Sig4Form.Close()
        Sig4Form = Nothing
        ShuntSigForm.Close()
        ShuntSigForm = Nothing
        IsolatedExitForm.Close()
        IsolatedExitForm = Nothing
        MiscForm.Close()
        MiscForm = Nothing
        MiscOPForm.Close()
        MiscOPForm = Nothing

        RoutesILForm.Close()
        RoutesILForm = Nothing
        RequestsILForm.Close()
        RequestsILForm = Nothing
        PointKeyForm.Close()
        PointKeyForm = Nothing

        DataProcessing.StopThread = True
        HW.EndSyncThread()

        ' Also save data if consent given

        If DataChangedFlag Then
            Dim Should_Save As Integer

            Should_Save = MessageBox.Show("Save Changes to Layout Data?", mrcc, _
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If Should_Save = vbYes Then
                SaveToTextFile(fn)
            End If

        End If

    End Sub


    ''' <summary>
    ''' Builds a fresh PanelTile for every cell from the layout data, so any highlight and any 157
    ''' free-tile marker are lost, and callers reselect afterwards. Cells with no device (type -1)
    ''' get symbol 156. The tiles are replaced directly rather than through ChangeSymbol, so nothing
    ''' is sent to clients from here.
    ''' </summary>
    Private Sub ResetTiles()

        ' This sub-routine resets the symbols in the Control Panel Tiles

        Dim x As Integer
        Dim y As Integer
        Dim s As Integer

        y = 0
        Do While y < Max_Y
            x = 0
            Do While x < Max_X
                If Data.GetDeviceType(x, y) = -1 Then
                    s = 156
                Else
                    s = Data.GetSymbolCode(x, y)
                End If
                PanelTiles(x, y) = New PanelTile(s, x, y)
                x += 1
            Loop
            y += 1
        Loop

    End Sub

    ''' <summary>
    ''' All 80 x 64 tiles are drawn on every paint, whatever area was invalidated.
    ''' </summary>
    Private Sub TrackLayout_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TrackLayout.Paint

        ' This sub-routine will redraw all the tiles that need redrawing when the window changes

        Dim x As Integer
        Dim y As Integer

        ' Redraw all tiles
        x = 0
        Do While x < Max_X
            y = 0
            Do While y < Max_Y
                GetTile(x, y).Draw(e.Graphics)
                y += 1
            Loop
            x += 1
        Loop

    End Sub

    Private Function GetTile(ByVal x As Integer, ByVal y As Integer) As PanelTile

        ' This function gets the tile at the given position in the panel tile array

        GetTile = PanelTiles(x, y)

    End Function

    ''' <summary>
    ''' Only the rectangle returned by the tile is invalidated. Clients are told only in test or
    ''' operate mode and never while ModeChangeFlag is set. During a mode switch they get the whole
    ''' screen from SendWholeScreen instead.
    ''' </summary>
    Public Sub ChangeSymbol(ByVal x As Integer, ByVal y As Integer, ByVal newsymbol As Integer)

        ' This sub-routine will change the symbol of the selected Tile
        ' If in test or operate mode, it will also transmit this to clients (if any)

        TrackLayout.Invalidate(GetTile(x, y).ChangeSymbol(newsymbol))
        If Mode > 0 And Not ModeChangeFlag Then RemoteSymbolChange(x, y, newsymbol)

    End Sub

    Public Sub SelectSymbol(ByVal x As Integer, ByVal y As Integer, ByVal status As Boolean)

        ' This sub-routine will highlight a tile if it is the selected tile

        TrackLayout.Invalidate(GetTile(x, y).TileSelected(status))

    End Sub

    ''' <summary>
    ''' Used after an insert, modify or delete dialog. If the current tile is still empty it gets
    ''' 157, not 156, and stays highlighted.
    ''' </summary>
    Public Sub UpdateSymbol()

        ' This sub-routine will Update the current TILE's current symbol form the Track Data Structure
        ' It will also fine tune the update being sent to clients

        If Data.GetDeviceType(CurrentX, CurrentY) = -1 Then
            ChangeSymbol(CurrentX, CurrentY, 157)
        Else
            ChangeSymbol(CurrentX, CurrentY, Data.GetSymbolCode(CurrentX, CurrentY))
        End If
        SelectSymbol(CurrentX, CurrentY, True)

    End Sub

    Public Sub UpdateDisplay(ByVal x As Integer, ByVal y As Integer)

        ' This sub-routine will Update a specific TILE from the Track Data Structure using its X,Y coordinates
        ' It will also fine tune the update being sent to clients

        ChangeSymbol(x, y, Data.GetSymbolCode(x, y))

    End Sub

    Public Sub UpdateDisplay(ByVal Name As String)

        ' This sub-routine will Update a specific TILE in the Track Data Structure using its name
        ' It will also fine tune the update being sent to clients

        Dim XYLoc As Point

        ' Cast the hash table entry to point structure (default point if not found)
        XYLoc = CType(Data.NameIndex.Item(Name), Point)

        ChangeSymbol(XYLoc.X, XYLoc.Y, Data.GetSymbolCode(Name))

    End Sub

    ''' <summary>
    ''' If the layout is full, no tile is selected and both menus stay disabled.
    ''' </summary>
    Public Sub LoadNewData()

        ' This sub-routine prepares the Control Panel for operation
        ' i.e. it initialises the graphics, selects the first available track tile

        InsertMenu.Enabled = False      ' Disable the Insert and Modify Menus until selected tile is determined
        ModifyMenu.Enabled = False      ' These will be enabled when a cell is selected (also done at form load)

        ResetTiles()                ' Clear the tiles
        TrackLayout.Invalidate()
        SelectFreeTile()            ' Select the First available Free Track Tile

    End Sub

    ''' <summary>
    ''' Starting from (0, 0), x runs 0 to 79 along row y before y moves down. For example, if row 0
    ''' is full and (3, 1) is the first empty cell, the search stops with CurrentX = 3 and CurrentY
    ''' = 1. The loop ends at the first free tile or after row 63.
    ''' </summary>
    Private Sub SelectFreeTile()

        ' This sub-routine will find and highlight the first free tile that can be selected
        ' searching from the top left corner, left to right along each row, then row by row downwards


        Dim NewTileFound As Boolean

        NewTileFound = False

        ' Set X & Y variables to the top left corner of the CONTROL PANEL
        CurrentX = 0
        CurrentY = 0

        ' Search for the first free Track Tile
        Do
            If SelectTile() Then
                NewTileFound = True

            Else : If Not NewTileFound Then CurrentX += 1

            End If

            ' Move to the next row
            If NewTileFound Or CurrentX = Max_X Then
                If Not NewTileFound Then
                    CurrentX = 0
                    CurrentY += 1
                End If
                If NewTileFound Or CurrentY = Max_Y Then Exit Do

            End If

        Loop

        ' If no free Tile found, inform the user so they know
        If Not NewTileFound Then
            MessageBox.Show("Your Layout is FULL! You can not add additional devices.", mrcc)
        End If

    End Sub

    ''' <summary>
    ''' Only an empty tile (device type -1) is selected: it gets symbol 157 and the menus are
    ''' updated. A tile holding a device is left untouched and False is returned.
    ''' </summary>
    Private Function SelectTile() As Boolean

        ' This function will select the tile in the corresponding X;Y coordinate's panel position
        ' based on the X & Y variables in MainScreen
        ' The Function returns TRUE if a FREE TILE is found and SELECTED, otherwise it returns FALSE

        SelectTile = False
        ' If the new area selected is a free track tile..
        If Data.GetDeviceType(CurrentX, CurrentY) = -1 Then
            ChangeSymbol(CurrentX, CurrentY, 157)
            SelectSymbol(CurrentX, CurrentY, True) 'Highlight new selected tile
            UpdateMenuLocks()
            SelectTile = True
        End If

    End Function

    ''' <summary>
    ''' Every tile is checked. If the point lies in none of them, CurrentX and CurrentY keep their
    ''' old values, so the click acts on the last selected tile.
    ''' </summary>
    Private Sub GetXY(ByVal MousePoint As Point)

        ' This sub-routine will calculate the location of the mouse on the TrackLayout
        ' in terms of tiles and sets the current tile accordingly

        Dim TL As Rectangle
        Dim x As Integer
        Dim y As Integer

        ' Determine where the mouse hit
        x = 0
        Do While x < Max_X
            y = 0
            Do While y < Max_Y
                TL = GetTile(x, y).TileLocation
                If TL.Contains(MousePoint) Then
                    CurrentX = x
                    CurrentY = y
                End If
                y += 1
            Loop
            x += 1
        Loop

    End Sub

    Private Sub TrackLayout_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackLayout.MouseDown

        ' This sub-routine catches the mouse down click on the layout

        If ModeChangeFlag Then
            Exit Sub
        End If

        Select Case e.Button
            ' Left Mouse click behaviour
            Case MouseButtons.Left
                Select Case Mode
                    Case 0
                        ' Change the current tile back to white first
                        If PanelTiles(CurrentX, CurrentY).Symbol = 157 Then ChangeSymbol(CurrentX, CurrentY, 156)
                        SelectSymbol(CurrentX, CurrentY, False)

                        ' Get new X;Y coordinates
                        GetXY(New Point(e.X, e.Y))
                        If Data.GetDeviceType(CurrentX, CurrentY) = -1 Then
                            ChangeSymbol(CurrentX, CurrentY, 157)
                        End If
                        SelectSymbol(CurrentX, CurrentY, True)
                        UpdateMenuLocks()

                    ' In test and operate mode clicks are not acted on here. They are queued as a
                    ' UserRequest carrying "L" or "R" and the server user's name.
                    Case 1, 2
                        ' Get new X;Y coordinates
                        GetXY(New Point(e.X, e.Y))

                        UserRequestQueue.Enqueue(New UserRequest(CurrentX, CurrentY, "L"c, Server.Name))
                End Select

                ' Right Mouse click behaviour
            Case MouseButtons.Right
                Select Case Mode
                    Case 0 ' Do Nothing in Design Mode

                    Case 1, 2
                        ' Get new X;Y coordinates
                        GetXY(New Point(e.X, e.Y))

                        UserRequestQueue.Enqueue(New UserRequest(CurrentX, CurrentY, "R"c, Server.Name))


                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Has no effect outside design mode, where the mode switch has already disabled Insert and
    ''' Modify. In design mode exactly one of them is enabled: Insert for an empty tile, Modify for
    ''' a tile with a device.
    ''' </summary>
    Private Sub UpdateMenuLocks()

        ' This sub-routine will examine the current selected tile and determine if 
        ' the current menu states should be enabled whether an object at the tile is 
        ' selected or not

        If Mode = 0 Then
            If Data.GetDeviceType(CurrentX, CurrentY) = -1 Then
                ModifyMenu.Enabled = False
                InsertMenu.Enabled = True
            Else
                InsertMenu.Enabled = False
                ModifyMenu.Enabled = True
            End If
        End If

    End Sub

    '-----------------------------------| Clear Screen | --------------------------------------------
    Private Sub FileMenu_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMenu_New.Click

        If Mode <> 0 Then
            SwitchToDesignMode()
        End If
        ' Design mode is entered before the layout is replaced. The flag keeps clicks out while
        ' the save prompt is open.
        ModeChangeFlag = True
        NewLayout()
        ModeChangeFlag = False

    End Sub
    '-----------------------------------| Open File | --------------------------------------------
    Private Sub FileMenu_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMenu_Open.Click

        If Mode <> 0 Then
            SwitchToDesignMode()
        End If

        ModeChangeFlag = True
        OpenFromTextFile("")
        ModeChangeFlag = False

    End Sub
    '-----------------------------------| Save Screen | --------------------------------------------
    Private Sub FileMenu_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMenu_Save.Click

        If Mode <> 0 Then
            SwitchToDesignMode()
        End If

        ModeChangeFlag = True
        SaveToTextFile(fn)
        ModeChangeFlag = False

    End Sub
    '-----------------------------------| Save Screen As ... | --------------------------------------------
    Private Sub FileMenu_SaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMenu_SaveAs.Click

        If Mode <> 0 Then
            SwitchToDesignMode()
        End If
        ModeChangeFlag = True
        SaveToTextFile("")
        ModeChangeFlag = False

    End Sub
    '-----------------------------------| Exit Program | --------------------------------------------
    Private Sub FileMenu_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMenu_Exit.Click

        ' The flag is held while Close runs, which keeps clicks out and silences client updates
        ' and disconnection messages meanwhile.
        ModeChangeFlag = True
        Me.Close()
        ModeChangeFlag = False

    End Sub
    '-----------------------------------| Mode Menu Items | --------------------------------------------
    Private Sub ModeMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeMenu.Popup

        ' Design mode can only be left when ValidateAllData returns an empty string, the same
        ' result IL_Check_Click reports as valid. Validation reruns every time the menu opens.
        Select Case Mode
            Case 0
                ModeMenu_Design.Enabled = False
                If Data.ValidateAllData() = "" Then
                    ModeMenu_Test.Enabled = True
                    ModeMenu_Operate.Enabled = True
                Else
                    ModeMenu_Test.Enabled = False
                    ModeMenu_Operate.Enabled = False
                End If
            Case 1
                ModeMenu_Test.Enabled = False
                ModeMenu_Design.Enabled = True
                ModeMenu_Operate.Enabled = True
            Case 2
                ModeMenu_Operate.Enabled = False
                ModeMenu_Test.Enabled = True
                ModeMenu_Design.Enabled = True
        End Select

    End Sub

    Private Sub ModeMenu_Design_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeMenu_Design.Click

        SwitchToDesignMode()

    End Sub

    Private Sub ModeMenu_Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeMenu_Test.Click

        SwitchToTestMode()

    End Sub

    Private Sub ModeMenu_Operate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeMenu_Operate.Click

        SwitchToOperateMode()

    End Sub

    '--------------------------------| Menu Insert Track | --------------------------------------------
    Private Sub InsertMenu_TrackElement_PlainLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertMenu_TrackElement_PlainLine.Click

        ' UpdateForm loads the form for the current tile. The tile and DataChangedFlag change only
        ' if the dialog sets UpdateTile. UpdateMenuLocks always runs because the tile may have
        ' gained or lost a device.
        TrackForm.UpdateForm()
        TrackForm.ShowDialog()
        If TrackForm.UpdateTile Then
            UpdateSymbol()
            DataChangedFlag = True
        End If
        UpdateMenuLocks()

    End Sub
    '--------------------------------| Menu Insert Points | --------------------------------------------
    Private Sub InsertMenu_TrackElement_Point_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertMenu_TrackElement_Point.Click

        PointForm.UpdateForm()
        PointForm.ShowDialog()
        If PointForm.UpdateTile Then
            UpdateSymbol()
            DataChangedFlag = True
        End If
        UpdateMenuLocks()

    End Sub
    '--------------------------------| Menu Insert Track Section | --------------------------------------------
    Private Sub InsertMenu_TrackSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertMenu_TrackSection.Click

        TkSecForm.UpdateForm()
        TkSecForm.ShowDialog()
        If TkSecForm.UpdateTile Then
            UpdateSymbol()
            DataChangedFlag = True
        End If
        UpdateMenuLocks()

    End Sub
    '--------------------------------| Menu Insert shunt signal | --------------------------------------------
    Private Sub Insert_Sig_Shunt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Insert_Sig_Shunt.Click

        ShuntSigForm.UpdateForm()
        ShuntSigForm.ShowDialog()
        If ShuntSigForm.UpdateTile Then
            UpdateSymbol()
            DataChangedFlag = True
        End If
        UpdateMenuLocks()

    End Sub
    '--------------------------------| Menu Insert 2 Aspect Signal | --------------------------------------------
    Private Sub Insert_Sig_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Insert_Sig_2.Click

        Sig2Form.UpdateForm()
        Sig2Form.ShowDialog()
        If Sig2Form.UpdateTile Then
            UpdateSymbol()
            DataChangedFlag = True
        End If
        UpdateMenuLocks()

    End Sub
    '--------------------------------| Menu Insert 3 Aspect Signal | --------------------------------------------
    Private Sub Insert_Sig_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Insert_Sig_3.Click

        Sig3Form.UpdateForm()
        Sig3Form.ShowDialog()
        If Sig3Form.UpdateTile Then
            UpdateSymbol()
            DataChangedFlag = True
        End If
        UpdateMenuLocks()

    End Sub
    '--------------------------------| Menu Insert 4 Aspect Signal | --------------------------------------------
    Private Sub Insert_Sig_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Insert_Sig_4.Click

        Sig4Form.UpdateForm()
        Sig4Form.ShowDialog()
        If Sig4Form.UpdateTile Then
            UpdateSymbol()
            DataChangedFlag = True
        End If
        UpdateMenuLocks()

    End Sub
    '--------------------------------| Menu Insert isolated exit signal | --------------------------------------------
    Private Sub Insert_Sig_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Insert_Sig_Exit.Click

        IsolatedExitForm.UpdateForm()
        IsolatedExitForm.ShowDialog()
        If IsolatedExitForm.UpdateTile Then
            UpdateSymbol()
            DataChangedFlag = True
        End If
        UpdateMenuLocks()

    End Sub
    '--------------------------------| Menu Insert misc input | --------------------------------------------
    Private Sub InsertMenu_Misc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertMenu_MiscIP.Click

        MiscForm.UpdateForm()
        MiscForm.ShowDialog()
        If MiscForm.UpdateTile Then
            UpdateSymbol()
            DataChangedFlag = True
        End If
        UpdateMenuLocks()

    End Sub
    '--------------------------------| Menu Insert misc output | --------------------------------------------
    Private Sub InsertMenu_MiscOP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertMenu_MiscOP.Click

        MiscOPForm.UpdateForm()
        MiscOPForm.ShowDialog()
        If MiscOPForm.UpdateTile Then
            UpdateSymbol()
            DataChangedFlag = True
        End If
        UpdateMenuLocks()

    End Sub
    '--------------------------------| Menu Insert Point Key | --------------------------------------------
    Private Sub InsertMenu_PointKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertMenu_PointKey.Click

        PointKeyForm.UpdateForm()
        PointKeyForm.ShowDialog()
        If PointKeyForm.UpdateTile Then
            UpdateSymbol()
            DataChangedFlag = True
        End If
        UpdateMenuLocks()

    End Sub
    '--------------------------------| Menu Change Data | --------------------------------------------
    Private Sub ModifyMenu_ChangeData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyMenu_ChangeData.Click

        ' Determine the current tile type
        Select Case Data.GetDeviceType(CurrentX, CurrentY)
            ' The form is chosen by the device type at the current tile, and each type has its own
            ' form.
            Case DeviceType.Shunt
                ShuntSigForm.UpdateForm()
                ShuntSigForm.ShowDialog()
                If ShuntSigForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.Signal2
                Sig2Form.UpdateForm()
                Sig2Form.ShowDialog()
                If Sig2Form.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.Signal3
                Sig3Form.UpdateForm()
                Sig3Form.ShowDialog()
                If Sig3Form.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.Signal4
                Sig4Form.UpdateForm()
                Sig4Form.ShowDialog()
                If Sig4Form.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.Exit
                IsolatedExitForm.UpdateForm()
                IsolatedExitForm.ShowDialog()
                If IsolatedExitForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.Track
                TrackForm.UpdateForm()
                TrackForm.ShowDialog()
                If TrackForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.Points
                PointForm.UpdateForm()
                PointForm.ShowDialog()
                If PointForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.TrackSection
                TkSecForm.UpdateForm()
                TkSecForm.ShowDialog()
                If TkSecForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.Misc
                MiscForm.UpdateForm()
                MiscForm.ShowDialog()
                If MiscForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.PointKey
                PointKeyForm.UpdateForm()
                PointKeyForm.ShowDialog()
                If PointKeyForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.MiscOP
                MiscOPForm.UpdateForm()
                MiscOPForm.ShowDialog()
                If MiscOPForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case Else
                MessageBox.Show("Can not Modify - No Object at this location", mrcc)
        End Select
        UpdateMenuLocks()

    End Sub
    '--------------------------------| Menu Move Object | --------------------------------------------
    Private Sub ModifyMenu_MoveObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyMenu_MoveObject.Click

    End Sub
    '--------------------------------| Menu Delete Object | --------------------------------------------
    Private Sub ModifyMenu_DeleteObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyMenu_DeleteObject.Click

        ' Deletion uses the same forms without showing them: UpdateForm loads the current tile's
        ' device, DeleteObject acts on it, and UpdateTile decides whether the tile is redrawn.
        Select Case Data.GetDeviceType(CurrentX, CurrentY)
            Case DeviceType.Shunt
                ShuntSigForm.UpdateForm()
                ShuntSigForm.DeleteObject()
                If ShuntSigForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.Signal2
                Sig2Form.UpdateForm()
                Sig2Form.DeleteObject()
                If Sig2Form.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.Signal3
                Sig3Form.UpdateForm()
                Sig3Form.DeleteObject()
                If Sig3Form.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.Signal4
                Sig4Form.UpdateForm()
                Sig4Form.DeleteObject()
                If Sig4Form.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.Exit
                IsolatedExitForm.UpdateForm()
                IsolatedExitForm.DeleteObject()
                If IsolatedExitForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.Track
                TrackForm.UpdateForm()
                TrackForm.DeleteObject()
                If TrackForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.Points
                PointForm.UpdateForm()
                PointForm.DeleteObject()
                If PointForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.TrackSection
                TkSecForm.UpdateForm()
                TkSecForm.DeleteObject()
                If TkSecForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.Misc
                MiscForm.UpdateForm()
                MiscForm.DeleteObject()
                If MiscForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.PointKey
                PointKeyForm.UpdateForm()
                PointKeyForm.DeleteObject()
                If PointKeyForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case DeviceType.MiscOP
                MiscOPForm.UpdateForm()
                MiscOPForm.DeleteObject()
                If MiscOPForm.UpdateTile Then
                    UpdateSymbol()
                    DataChangedFlag = True
                End If
            Case Else
                MessageBox.Show("Can not Delete - No Object at this location", mrcc)
        End Select
        UpdateMenuLocks()

    End Sub

    '-----------------------------------| Interlocking Menu Items | --------------------------------------------
    Private Sub IL_Routes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IL_Routes.Click

        RoutesILForm.ShowDialog()

    End Sub

    Private Sub InterlockingMenu_RemoteRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InterlockingMenu_RemoteRequest.Click

        RequestsILForm.ShowDialog()

    End Sub

    Private Sub IL_Check_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IL_Check.Click

        If Data.ValidateAllData = "" Then
            MessageBox.Show("All Data Is Valid - You can Leave Design Mode at any time", mrcc)
        Else
            Data.DisplayDataErrors()
        End If

    End Sub

    '-----------------------------------| RPC Menu | --------------------------------------------
    Private Sub RPCMenu_Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RPCMenu_Test.Click

        Dim HardwareTestForm As New frmHardwareTest
        ' Given the layout's MaxRPCBytes here, while Configure passes -1.
        HW.SetupHardware(Data.MaxRPCBytes) ' Also connects the hardware
        HardwareTestForm.ShowDialog()
        HardwareTestForm.Close()
        HardwareTestForm = Nothing

    End Sub


    Private Sub RPCMenu_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RPCMenu_Config.Click

        HW.SetupHardware(-1)

    End Sub

    '-----------------------------------| Multiple User Menu | --------------------------------------------
    Private Sub MultiUserMenu_DisplayUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiUserMenu_DisplayUsers.Click

        Dim UserListOutput As String
        Dim UserCount As Integer

        UserListOutput = "Connected Users: -" & vbCr & vbCr
        For UserCount = 0 To Users.Count - 1
            UserListOutput = UserListOutput & CStr(UserCount) & vbTab & Users.GetKey(UserCount) & vbTab & _
                GetUser(CStr(Users.GetKey(UserCount))).IP & vbCr
        Next

        If UserListOutput = "" Then UserListOutput = "No Users Connected"

        MessageBox.Show(UserListOutput, mrcc)

    End Sub

    Private Sub MultiUserMenu_StartServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiUserMenu_StartServer.Click

        ' The server can only start in test or operate mode. The menu items flip only if isRunning
        ' confirms the change. The IP shown is the first address listed for the host.
        If Mode > 0 Then
            Srv.StartServer()
            If Srv.isRunning Then
                MultiUserMenu_StartServer.Enabled = False
                MultiUserMenu_StopServer.Enabled = True
                MessageBox.Show("Server Running - Ready to Accept Clients" & vbCr & vbCr & _
                            "Current IP: " & Resolve(GetHostName).AddressList(0).ToString, mrcc)
            End If
        Else
            MessageBox.Show("You can not start the server whilst in Design Mode", mrcc)

        End If

    End Sub

    Private Sub MultiUserMenu_StopServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiUserMenu_StopServer.Click

        ' Disconnect all clients
        DisconnectClients()
        Srv.StopServer()
        If Not Srv.isRunning Then
            MultiUserMenu_StartServer.Enabled = True
            MultiUserMenu_StopServer.Enabled = False
        End If

    End Sub

    Private Sub MultiUserMenu_DisconnectUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiUserMenu_DisconnectUser.Click

        Dim User As String

        User = InputBox("Disconnect Client: -" & vbCrLf & vbCrLf & "Enter User Name :", mrcc)
        ' InputBox returns an empty string on Cancel, which this check turns away.
        If Users.ContainsKey(User) And User <> "" Then
            ' Disconnect this User
            DisconnectUser(User, GetUser(User).IP)
        Else
            MessageBox.Show("User " & User & " does not exist", mrcc)
        End If

    End Sub

    Private Sub HelpMenu_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMenu_About.Click

        Dim AboutBoxText As String

        AboutBoxText = "Version : " & MRCCCVersion & vbCr & vbCr & "(c)2002-5 J.Smith" & _
            vbCr & vbCr & "Current IP: " & Resolve(GetHostName).AddressList(0).ToString & vbCr & _
            "Server Running: " & Srv.isRunning & vbCr & vbCr & "Users: " & Users.Count

        MessageBox.Show(AboutBoxText, mrcc, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    '-----------------------------------| Change Modes | --------------------------------------------
    Private Sub SwitchToDesignMode()

        ' Disconnect hardware if connected
        ModeChangeFlag = True
        Me.Text = mrcc & " [CHANGING MODE ...]"
        If HW.Connected Then HW.Disconnect_Hardware()

        ' Run is cleared, then this waits until ProcessingFlag is False, so the resets below do
        ' not overlap a processing pass.
        DataProcessing.Run = False  ' End Data processing
        Do
        Loop While ProcessingFlag

        ' No "All Clients Disconnected" box appears here because ModeChangeFlag is set.
        DisconnectClients()         ' Disconnect all clients
        Dim X As Integer

        ' Reset all the routes - cancelling all touches
        For X = 0 To Data.Routes.Count - 1
            If CType(Data.Routes.GetByIndex(X), Route).USet Then CType(Data.Routes.GetByIndex(X), Route).CancelRoute()
        Next
        ' Reset all Track Sections
        For X = 0 To Data.TkSec.Count - 1
            CType(Data.TkSec.Item(X), TrackSection).EnterDesignMode()
        Next
        ' Reset all Points
        For X = 0 To Data.Points.Count - 1
            CType(Data.Points.Item(X), Points).MoveNormal()
            CType(Data.Points.Item(X), Points).KeyCentre()
        Next
        ' Reset all Point Keys
        For X = 0 To Data.PKey.Count - 1
            CType(Data.PKey.Item(X), PointKey).EnterDesignMode()
        Next

        Data.SignalsToDesignMode()  ' Set signals to design mode
        Data.MiscsToDesignMode()    ' Set misc op to design mode

        ' Tiles are rebuilt only after every device is reset, so the symbols show the design-mode
        ' state. SelectFreeTile then places the free-tile marker.
        ResetTiles()                ' Clear the tiles
        ModeMenu_Design.Checked = True  ' Set The Menu Check
        ModeMenu_Test.Checked = False
        ModeMenu_Operate.Checked = False
        InterlockingMenu.Enabled = True 'Enable the Interlocking Menus
        RPCMenu.Enabled = True          ' Enable the RPC Menus
        SelectFreeTile()                ' Select the First available Free Track Tile
        Me.Text = mrcc & " [Design Mode]"
        ' UpdateMenuLocks only acts when Mode = 0, so Mode must be set before this call for Insert
        ' or Modify to be enabled again.
        Mode = 0
        UpdateMenuLocks()

        ModeChangeFlag = False

    End Sub 'SwitchToDesignMode

    ''' <summary>
    ''' Hardware setup happens only when coming from design mode, before ModeChangeFlag is set. Any
    ''' connection is dropped further down: test mode leaves HW disconnected, and
    ''' Connect_To_Hardware is called only in SwitchToOperateMode.
    ''' </summary>
    Private Sub SwitchToTestMode()

        ' If in Design Mode, ensure the RPC Hardware is set up
        If Mode = 0 Then
            HW.SetupHardware(Data.MaxRPCBytes) ' Also connects the hardware
        End If
        ModeChangeFlag = True

        Me.Text = mrcc & " [CHANGING MODE ...]"
        ModeMenu_Design.Checked = False
        ModeMenu_Test.Checked = True
        ModeMenu_Operate.Checked = False
        InterlockingMenu.Enabled = False
        InsertMenu.Enabled = False
        ModifyMenu.Enabled = False
        RPCMenu.Enabled = False
        ' Requests queued under the old mode are discarded, so none is applied under the new one.
        UserRequestQueue.Clear()
        ' Disconnect hardware if connected
        If HW.Connected Then HW.Disconnect_Hardware()

        ' Waits until ProcessingFlag is False before routes, sections and points are touched.
        DataProcessing.Run = False  ' End Data processing
        Do
        Loop While ProcessingFlag

        ' Remove any free-tile markers that are in the user area
        If Data.GetDeviceType(CurrentX, CurrentY) = -1 Then
            ChangeSymbol(CurrentX, CurrentY, 156)
        End If

        Dim X As Integer
        ' Reset all the routes - cancelling all touches
        For X = 0 To Data.Routes.Count - 1
            If CType(Data.Routes.GetByIndex(X), Route).USet Then CType(Data.Routes.GetByIndex(X), Route).CancelRoute()
        Next
        ' Reset all Track Sections
        For X = 0 To Data.TkSec.Count - 1
            CType(Data.TkSec.Item(X), TrackSection).EnterTestMode()
        Next
        ' Reset all Points
        For X = 0 To Data.Points.Count - 1
            CType(Data.Points.Item(X), Points).MoveNormal()
            CType(Data.Points.Item(X), Points).KeyCentre()
        Next

        Data.CreateSignalInterface()
        ' If switched directly from Design to Test..
        If Mode = 0 Then
            Data.SignalsToOperateMode()
        End If
        Data.CreateMiscInterface()
        Data.MiscsToTestMode()

        ResetTiles()
        ' Update all client's display
        For X = Users.Count - 1 To 0 Step -1
            If Users.GetKey(X) <> "MRCCC Server" Then
                SendWholeScreen(CStr(Users.GetKey(X)))
            End If
        Next
        ' Begin Data Processing
        DataProcessing.Run = True
        Do
        Loop While ProcessingFlag

        Data.SetAutoRoutes()

        Me.Text = mrcc & " [Test Mode]"

        Mode = 1
        ModeChangeFlag = False

    End Sub 'SwitchToTestMode

    Private Sub SwitchToOperateMode()

        ModeChangeFlag = True

        Me.Text = mrcc & " [CHANGING MODE ...]"
        ' Requests queued under the old mode are discarded before processing stops.
        UserRequestQueue.Clear()
        ModeMenu_Design.Checked = False
        ModeMenu_Test.Checked = False
        ModeMenu_Operate.Checked = True
        InterlockingMenu.Enabled = False
        InsertMenu.Enabled = False
        ModifyMenu.Enabled = False
        RPCMenu.Enabled = False

        DataProcessing.Run = False  ' End Data processing
        Do
        Loop While ProcessingFlag

        ' If switched directly from design to operate..
        If Mode = 0 Then HW.SetupHardware(Data.MaxRPCBytes)  ' Also connects the hardware
        ' Remove any free-tile markers that are in the user area
        If Data.GetDeviceType(CurrentX, CurrentY) = -1 Then
            ChangeSymbol(CurrentX, CurrentY, 156)
        End If

        Dim X As Integer
        ' Reset all the routes - cancelling all touches
        For X = 0 To Data.Routes.Count - 1
            If CType(Data.Routes.GetByIndex(X), Route).USet Then CType(Data.Routes.GetByIndex(X), Route).CancelRoute()
        Next
        ' Reset all Track Sections
        For X = 0 To Data.TkSec.Count - 1
            CType(Data.TkSec.Item(X), TrackSection).EnterOperateMode()
        Next
        ' Reset all Points
        For X = 0 To Data.Points.Count - 1
            CType(Data.Points.Item(X), Points).MoveNormal()
            CType(Data.Points.Item(X), Points).KeyCentre()
        Next

        Data.CreateSignalInterface()
        ' If switched directly from Design to Operate..
        If Mode = 0 Then
            Data.SignalsToOperateMode()
        End If
        Data.CreateMiscInterface()
        Data.MiscsToOperateMode()

        ResetTiles()
        ' Update all client's display
        For X = Users.Count - 1 To 0 Step -1
            If Users.GetKey(X) <> "MRCCC Server" Then
                SendWholeScreen(CStr(Users.GetKey(X)))
            End If
        Next
        ' Begin Data Processing
        DataProcessing.Run = True

        ' Catches errors in attempting HW connection
        If Not HW.Connect_To_Hardware() Then
            MessageBox.Show("Switch back to Test or Design Mode, rectify the fault " & _
         "or check COM port allocation and try Operate Mode again", "Unable to Connect to Hardware", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Do
        Loop While ProcessingFlag

        Data.SetAutoRoutes()

        Me.Text = mrcc & " [Operate Mode]"

        Mode = 2
        ModeChangeFlag = False

    End Sub 'SwitchToOperateMode

    '-----------------------------------| File Menu | --------------------------------------------
    Public Sub NewLayout()

        ' The layout is replaced whatever the answer to the save prompt and whatever the save
        ' result.
        Dim Should_Save As Integer

        If DataChangedFlag Then             ' If Data changed - ask user if they want to save current data
            Should_Save = MessageBox.Show("Save Changes to Layout Data?", mrcc, _
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Should_Save = vbYes Then
                SaveToTextFile(fn)
            End If
        End If

        Data = New LayoutData()                 ' create the layout data class
        fn = ""                                 ' Clear the File Name as no file is loaded
        DataChangedFlag = False
        LoadNewData()                           ' Clear the data and display

    End Sub 'NewLayout


    ''' <summary>
    ''' An empty file argument opens a dialog; otherwise the path is used directly. When fn holds
    ''' "*SKIPFILEOPEN*", nothing is read and fn is cleared. Cancelling the dialog keeps the current
    ''' Data but clears fn. DataChangedFlag always ends False.
    ''' </summary>
    Public Sub OpenFromTextFile(ByVal file As String) ' Open data from a text-file

        Dim reader As StreamReader  ' Declarations
        Dim Should_Save As Integer

        If fn <> "*SKIPFILEOPEN*" Then
            If DataChangedFlag Then     ' If Data changed - ask user if they want to save current data
                Should_Save = MessageBox.Show("Save Changes to Layout Data?", mrcc, _
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Should_Save = vbYes Then
                    SaveToTextFile(fn)
                Else
                    ' Reset the data changed flag to false as user does not want to save current changes
                    DataChangedFlag = False
                End If
            End If

            If file = "" Then

                Dim dlgOpen As OpenFileDialog ' Choose a text-file name

                dlgOpen = New OpenFileDialog
                dlgOpen.Title = mrcc
                dlgOpen.Filter = "MRCC Files (*.mrcc)|*.mrcc"
                dlgOpen.FilterIndex = 1
                If dlgOpen.ShowDialog = DialogResult.OK Then ' Save the File Name
                    fn = dlgOpen.FileName
                Else
                    fn = "" ' Do not load any data
                End If

            Else
                fn = file
            End If

            Dim Previous As LayoutData = Data
            Try

                Dim sData As String

                If fn <> "" Then
                    ' The whole file is read into one string before LayoutData parses it. A read
                    ' or parse failure is caught below and clears fn.
                    reader = New StreamReader(fn)   ' Set the reader to the text-file
                    sData = reader.ReadToEnd() ' Load data into string
                    reader.Close()          ' Close the text-file

                    ' Data is replaced only once the file has been read, and a failed read or
                    ' parse puts the previous layout back.
                    Data = New LayoutData()
                    Data.OpenData(sData)
                    GUI.LoadNewData()       ' Load in the data
                End If

            Catch                       ' Catch path errors
                Data = Previous
                MessageBox.Show("Unable to Open Data from " & fn, mrcc)
                fn = "" ' Do not load any data

            End Try
        Else
            fn = ""
        End If
        DataChangedFlag = False

    End Sub 'OpenFromTextFile

    ''' <summary>
    ''' DataChangedFlag is the success signal: SaveAsText clears it only after a complete write.
    ''' While it stays set the user is offered a retry, and the loop ends on success or on a No
    ''' answer. Answer starts as vbYes, so only that answer can end the loop with the data unsaved.
    ''' </summary>
    Public Sub SaveToTextFile(ByVal file As String) ' Save data to a text-file

        Dim Answer As Integer

        Answer = vbYes

        Do

            ' An empty name opens the dialog. If the dialog is cancelled the name stays empty, the
            ' write in SaveAsText fails, and the retry prompt follows.
            If file = "" Then
                Dim dlgSave As New SaveFileDialog ' Choose a text-file name
                dlgSave.AddExtension = True
                dlgSave.DefaultExt = ".mrcc"
                dlgSave.Filter = "MRCC Files (*.mrcc)|*.mrcc"
                dlgSave.FilterIndex = 1
                dlgSave.Title = mrcc
                If dlgSave.ShowDialog = DialogResult.OK Then
                    file = dlgSave.FileName ' Save the File Name
                Else
                    file = ""       'Close Save Dialog Box
                End If
            End If

            fn = file                   ' Later saves and the retry message use the file written
            SaveAsText(file)

            'If save failed - ask the user if they want to try to save again..
            If DataChangedFlag Then
                ' Clearing the name makes the next pass show the dialog again rather than rewrite
                ' the same path.
                file = ""
                Answer = MessageBox.Show("Error - Unable to Save Data to " & fn & vbCrLf & vbCrLf & _
                "Ensure you have Write Access to this File or Directory" & vbCrLf & vbCrLf & _
                "Try Again?", mrcc, MessageBoxButtons.YesNo, MessageBoxIcon.Error)
            End If
        Loop Until Not DataChangedFlag Or Answer = vbNo

    End Sub 'SaveToTextFile

    ''' <summary>
    ''' Any exception from creating or writing the file is caught here. The only sign of failure is
    ''' DataChangedFlag staying True, which SaveToTextFile checks.
    ''' </summary>
    Public Sub SaveAsText(ByVal path As String) ' Save the file in text format

        Dim Writer As StreamWriter = Nothing

        Try             '  Create the text-file and write text code to it
            Writer = New StreamWriter(path)
            Writer.Write(Data.SaveData)
            Writer.Close()
            DataChangedFlag = False

        Catch                       ' Catch path and file errors

            If Writer IsNot Nothing Then Writer.Close()

        End Try

    End Sub 'SaveAsText

#Region " Multi-User and Remote Request Client and Connection Functions "

    ''' <summary>
    ''' Returns the accepted ID, or an empty string if the server user cancels. An ID supplied by
    ''' the client is used as is; an empty one triggers a prompt. Empty or duplicate IDs get Retry
    ''' or Cancel. Retry clears id so the next pass prompts again, and UserQResult starts at 0, so
    ''' only Cancel ends the loop without an ID.
    ''' </summary>
    Public Function CreateUser(ByVal id As String, ByVal IP As String) As String

        Dim UserQResult As Integer

        Do
            ' Ask the server user if they will allow this connection or not
            ' Returns "" if user rejects connection - stops server connecting
            If id = "" Then
                id = InputBox("User at " & IP & " is attempting to join." & vbCrLf & vbCrLf & _
                "Please Provide a Unique and Valid ID" & vbCrLf & vbCrLf & "Enter User Name :", mrcc)
            End If

            If Not (Users.ContainsKey(id)) And id <> "" Then
                Users.Add(id, New User(id))
            Else
                UserQResult = MessageBox.Show("User ID " & id & " is not Valid and/or Unique.", _
                    mrcc, MessageBoxButtons.RetryCancel, MessageBoxIcon.Error)
                id = ""
            End If

        Loop Until id <> "" Or UserQResult = vbCancel

        CreateUser = id

    End Function

    ''' <summary>
    ''' The work runs on its own thread and is handed the id and ip through RemoveID and RemoveIP.
    ''' This call then waits until DisUser has cleared both, and holds a lock meanwhile, so a
    ''' second disconnection, from another thread too, never overwrites the fields of one still
    ''' in progress.
    ''' </summary>
    Public Sub DisconnectUser(ByVal id As String, ByVal ip As String)

        SyncLock Connections
            RemoveID = id
            RemoveIP = ip
            ' Create a new thread for disconnecting the user, prevents server locking up
            Dim DisconnectionThread As New Thread(AddressOf DisUser)
            DisconnectionThread.Name = "Disconnection Thread"
            DisconnectionThread.Start()

            Do
            Loop Until RemoveID = "" And RemoveIP = ""
            ' Wait for last disconnection before allowing a new one (to prevent Exceptions)
        End SyncLock

    End Sub

    Public Sub DisUser()

        Dim message As String

        message = ""

        ' The connection is found by IP and the user by ID, and either may already be gone. The
        ' "MRCCC Server" entry is never removed here.
        If Connections.ContainsKey(RemoveIP) Then
            GetConnection(RemoveIP).Disconnect()
            Connections.Remove(RemoveIP)
            message = message & "Connection to " & RemoveIP & " removed." & vbCr
        End If

        If Users.ContainsKey(RemoveID) And RemoveID <> "MRCCC Server" Then
            Users.Remove(RemoveID)
            message = message & "User " & RemoveID & " disconnected." & vbCr
        End If

        RemoveIP = ""   ' Signals completion (so Disconnect User procedure can finish)
        RemoveID = ""   ' so no more disconnections can start until the old ones finish

        ' No report is raised while ModeChangeFlag is set.
        If message <> "" And Not ModeChangeFlag Then FeedbackReport(message, "MRCCC Server")

    End Sub

    Public Sub DisconnectClients()

        Dim Count As Integer

        ' Disconnect all connected clients
        For Count = Users.Count - 1 To 0 Step -1
            If Users.GetKey(Count) <> "MRCCC Server" And Users.GetKey(Count) <> "MRCCC Remote Request" Then
                DisconnectUser(CStr(Users.GetKey(Count)), GetUser(CStr(Users.GetKey(Count))).IP)
            End If
        Next

        If Not ModeChangeFlag Then MessageBox.Show("All Clients Disconnected", mrcc)

    End Sub

    Public Function GetUser(ByVal id As String) As User

        ' Search for and return a User object with a matching User ID
        If Users.IndexOfKey(id) < 0 Then
            MessageBox.Show("User " & id & "Not Found", mrcc)
        Else
            GetUser = CType(Users.Item(id), User)
        End If

    End Function

    ' This function is used to quickly get the server object
    Private Function Server() As User
        Return GetUser("MRCCC Server")
    End Function

    Function AddConnection(ByVal IP As String, ByVal Connection As ClientConnection) As Boolean

        AddConnection = False
        If Not Connections.ContainsKey(IP) Then
            Connections.Add(IP, Connection) ' Add a new Client Connection
            AddConnection = True
        End If

    End Function

    Sub RemoveConnection(ByVal IP As String)

        Connections.Remove(IP)

    End Sub

    Function GetConnection(ByVal ip As String) As ClientConnection

        Return CType(Connections.Item(ip), ClientConnection)

    End Function

    ''' <summary>
    ''' Words(0) and Words(1) are the tile column and row, and Words(2) is the request character,
    ''' turned into a Char by CType. Any further fields are ignored. The request is queued under the
    ''' sender's name, in the same form as local clicks.
    ''' </summary>
    Public Function RemoteRequest(ByVal user As String, ByVal msg As String) As String

        Dim Words() As String
        Dim x As Integer
        Dim y As Integer

        Words = msg.Split(Delimiter)

        ' Ignore requests that do not name a tile on the panel
        If Words.Length < 3 Then Return Nothing
        If Not Integer.TryParse(Words(0), x) OrElse Not Integer.TryParse(Words(1), y) Then Return Nothing
        If x < 0 OrElse x >= Max_X OrElse y < 0 OrElse y >= Max_Y Then Return Nothing

        UserRequestQueue.Enqueue(New UserRequest(x, y, CType(Words(2), Char), user))

    End Function

    ''' <summary>
    ''' The message is "*SYM*" followed by x, y and the symbol, separated by Delimiter. For example,
    ''' with Delimiter holding a single comma, tile (12, 5) changing to symbol 42 gives
    ''' "*SYM*12,5,42".
    ''' </summary>
    Public Sub RemoteSymbolChange(ByVal x As Integer, ByVal y As Integer, ByVal newsymbol As Integer)

        ' This sub-routine constructs the message and forwards it for transmission
        TransmitAllClients("*SYM*" & CStr(x) & Delimiter & CStr(y) & Delimiter & CStr(newsymbol))

    End Sub

    ''' <summary>
    ''' The two built-in users have no client and are skipped. A user whose client is no longer
    ''' connected is disconnected instead of being sent the message.
    ''' </summary>
    Public Sub TransmitClient(ByVal user As String, ByVal message As String)

        ' Do not send to MRCCC Server or Remote Request
        If user <> "MRCCC Server" And user <> "MRCCC Remote Request" Then
            If GetUser(user).ClientConnected Then
                GetUser(user).SendMessage(message)
            Else
                DisconnectUser(user, GetUser(user).IP)
            End If
        End If

    End Sub

    Public Sub TransmitAllClients(ByVal message As String)

        Dim Count As Integer

        ' Counts down, as a user whose client has gone is removed on the way
        For Count = Users.Count - 1 To 0 Step -1
            TransmitClient(CStr(Users.GetKey(Count)), message)
        Next 'Count

    End Sub

    '
    ' SendWholeScreen
    '
    '   user : Name of user to which the screen information is
    '          to be sent
    '
    Public Sub SendWholeScreen(ByVal user As String)

        Dim x As Integer
        Dim y As Integer

        x = 0
        Do While x < Max_X
            y = 0
            Do While y < Max_Y
                ' Empty cells (156) are not sent, so a full screen lists only cells holding a
                ' device, column by column. Symbols come from the layout data, not the tiles, so
                ' the 157 marker is never sent. Sending stops once the user has been removed.
                If CurrentSymbol(x, y) <> 156 AndAlso Users.ContainsKey(user) Then
                    TransmitClient(user, "*SYM*" & CStr(x) & Delimiter & CStr(y) & Delimiter & CStr(CurrentSymbol(x, y)))
                End If
                y += 1
            Loop
            x += 1
        Loop

    End Sub

    Private Function CurrentSymbol(ByVal x As Integer, ByVal y As Integer) As Integer

        If Data.GetDeviceType(x, y) = -1 Then
            CurrentSymbol = 156
        Else
            CurrentSymbol = Data.GetSymbolCode(x, y)
        End If

    End Function

    ' ***        ***        ***        ***        ***

    Public Sub FeedbackReport(ByVal FeedbackText As String, ByVal user As String)

        ' Feedback for the server user is queued to this window's thread, so the caller is not
        ' held while it shows (Mono's windows can't be made on a thread of their own). Feedback
        ' for any other user goes to that client as "*MSG*" followed by the text.
        If user = Server.Name Then
            Dim Feedback As New FeedbackForm(FeedbackText)
            BeginInvoke(New MethodInvoker(AddressOf Feedback.ShowFeedback))
        Else
            TransmitClient(user, "*MSG*" & FeedbackText)
        End If

    End Sub

#End Region

    Private Sub InsertMenu_TDBerth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertMenu_TDBerth.Click

    End Sub
End Class
