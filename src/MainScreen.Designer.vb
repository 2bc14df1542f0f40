<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents RPCMenu_Test As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu_About As System.Windows.Forms.MenuItem
    Friend WithEvents TrackLayout As System.Windows.Forms.PictureBox
    Friend WithEvents FileMenu_Exit As System.Windows.Forms.MenuItem
    Friend WithEvents FileMenu_New As System.Windows.Forms.MenuItem
    Friend WithEvents FileMenu_Open As System.Windows.Forms.MenuItem
    Friend WithEvents FileMenu_Save As System.Windows.Forms.MenuItem
    Friend WithEvents ModeMenu_Design As System.Windows.Forms.MenuItem
    Friend WithEvents ModeMenu_Test As System.Windows.Forms.MenuItem
    Friend WithEvents ModeMenu_Operate As System.Windows.Forms.MenuItem
    Friend WithEvents InsertMenu_TrackElement_PlainLine As System.Windows.Forms.MenuItem
    Friend WithEvents InsertMenu_TrackElement_Point As System.Windows.Forms.MenuItem
    Friend WithEvents InsertMenu_TrackSection As System.Windows.Forms.MenuItem
    Friend WithEvents InsertMenu_Text As System.Windows.Forms.MenuItem
    Friend WithEvents InsertMenu_Graphic As System.Windows.Forms.MenuItem
    Friend WithEvents ModifyMenu_ChangeData As System.Windows.Forms.MenuItem
    Friend WithEvents ModifyMenu_MoveObject As System.Windows.Forms.MenuItem
    Friend WithEvents ModifyMenu_DeleteObject As System.Windows.Forms.MenuItem
    Friend WithEvents RPCMenu_Config As System.Windows.Forms.MenuItem
    Friend WithEvents ModeMenu As System.Windows.Forms.MenuItem
    Friend WithEvents InsertMenu As System.Windows.Forms.MenuItem
    Friend WithEvents ModifyMenu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents FileMenu As System.Windows.Forms.MenuItem
    Friend WithEvents RPCMenu As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.MenuItem
    Friend WithEvents InterlockingMenu As System.Windows.Forms.MenuItem
    Friend WithEvents IL_Routes As System.Windows.Forms.MenuItem
    Friend WithEvents Insert_Sig_2 As System.Windows.Forms.MenuItem
    Friend WithEvents Insert_Sig_Exit As System.Windows.Forms.MenuItem
    Friend WithEvents Insert_Sig_3 As System.Windows.Forms.MenuItem
    Friend WithEvents Insert_Sig_4 As System.Windows.Forms.MenuItem
    Friend WithEvents Insert_Sig_Shunt As System.Windows.Forms.MenuItem
    Friend WithEvents IL_Check As System.Windows.Forms.MenuItem
    Friend WithEvents InsertMenu_PointKey As System.Windows.Forms.MenuItem
    Friend WithEvents InsertMenu_MiscIP As System.Windows.Forms.MenuItem
    Friend WithEvents InsertMenu_MiscOP As System.Windows.Forms.MenuItem
    Friend WithEvents FileMenu_SaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents MultipleUserMenu As System.Windows.Forms.MenuItem
    Friend WithEvents MultiUserMenu_DisplayUsers As System.Windows.Forms.MenuItem
    Friend WithEvents MultiUserMenu_DisconnectUser As System.Windows.Forms.MenuItem
    Friend WithEvents MultiUserMenu_StopServer As System.Windows.Forms.MenuItem
    Friend WithEvents MultiUserMenu_StartServer As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents InsertMenu_TDBerth As System.Windows.Forms.MenuItem
    Friend WithEvents TrainMenu As MenuItem
    Friend WithEvents TrainMenu_Interpose As MenuItem
    Friend WithEvents TrainMenu_Cancel As MenuItem
    Friend WithEvents TrainMenu_Move As MenuItem
    Friend WithEvents InterlockingMenu_RemoteRequest As MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainScreen))
        Me.MainMenu = New System.Windows.Forms.MainMenu
        Me.FileMenu = New System.Windows.Forms.MenuItem
        Me.FileMenu_New = New System.Windows.Forms.MenuItem
        Me.FileMenu_Open = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.FileMenu_Save = New System.Windows.Forms.MenuItem
        Me.FileMenu_SaveAs = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.FileMenu_Exit = New System.Windows.Forms.MenuItem
        Me.ModeMenu = New System.Windows.Forms.MenuItem
        Me.ModeMenu_Design = New System.Windows.Forms.MenuItem
        Me.ModeMenu_Test = New System.Windows.Forms.MenuItem
        Me.ModeMenu_Operate = New System.Windows.Forms.MenuItem
        Me.TrainMenu = New System.Windows.Forms.MenuItem
        Me.TrainMenu_Interpose = New System.Windows.Forms.MenuItem
        Me.TrainMenu_Cancel = New System.Windows.Forms.MenuItem
        Me.TrainMenu_Move = New System.Windows.Forms.MenuItem
        Me.InsertMenu = New System.Windows.Forms.MenuItem
        Me.InsertMenu_TrackElement_PlainLine = New System.Windows.Forms.MenuItem
        Me.InsertMenu_TrackElement_Point = New System.Windows.Forms.MenuItem
        Me.InsertMenu_TrackSection = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.Insert_Sig_Shunt = New System.Windows.Forms.MenuItem
        Me.Insert_Sig_2 = New System.Windows.Forms.MenuItem
        Me.Insert_Sig_3 = New System.Windows.Forms.MenuItem
        Me.Insert_Sig_4 = New System.Windows.Forms.MenuItem
        Me.Insert_Sig_Exit = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.InsertMenu_MiscIP = New System.Windows.Forms.MenuItem
        Me.InsertMenu_MiscOP = New System.Windows.Forms.MenuItem
        Me.InsertMenu_PointKey = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.InsertMenu_Text = New System.Windows.Forms.MenuItem
        Me.InsertMenu_Graphic = New System.Windows.Forms.MenuItem
        Me.InsertMenu_TDBerth = New System.Windows.Forms.MenuItem
        Me.ModifyMenu = New System.Windows.Forms.MenuItem
        Me.ModifyMenu_ChangeData = New System.Windows.Forms.MenuItem
        Me.ModifyMenu_MoveObject = New System.Windows.Forms.MenuItem
        Me.ModifyMenu_DeleteObject = New System.Windows.Forms.MenuItem
        Me.InterlockingMenu = New System.Windows.Forms.MenuItem
        Me.IL_Routes = New System.Windows.Forms.MenuItem
        Me.InterlockingMenu_RemoteRequest = New System.Windows.Forms.MenuItem
        Me.IL_Check = New System.Windows.Forms.MenuItem
        Me.RPCMenu = New System.Windows.Forms.MenuItem
        Me.RPCMenu_Config = New System.Windows.Forms.MenuItem
        Me.RPCMenu_Test = New System.Windows.Forms.MenuItem
        Me.MultipleUserMenu = New System.Windows.Forms.MenuItem
        Me.MultiUserMenu_DisplayUsers = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MultiUserMenu_StartServer = New System.Windows.Forms.MenuItem
        Me.MultiUserMenu_StopServer = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MultiUserMenu_DisconnectUser = New System.Windows.Forms.MenuItem
        Me.HelpMenu = New System.Windows.Forms.MenuItem
        Me.HelpMenu_About = New System.Windows.Forms.MenuItem
        Me.TrackLayout = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FileMenu, Me.ModeMenu, Me.TrainMenu, Me.InsertMenu, Me.ModifyMenu, Me.InterlockingMenu, Me.RPCMenu, Me.MultipleUserMenu, Me.HelpMenu})
        '
        'FileMenu
        '
        Me.FileMenu.Index = 0
        Me.FileMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FileMenu_New, Me.FileMenu_Open, Me.MenuItem9, Me.FileMenu_Save, Me.FileMenu_SaveAs, Me.MenuItem10, Me.FileMenu_Exit})
        Me.FileMenu.Text = "File"
        '
        'FileMenu_New
        '
        Me.FileMenu_New.Index = 0
        Me.FileMenu_New.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.FileMenu_New.ShowShortcut = False
        Me.FileMenu_New.Text = "New"
        '
        'FileMenu_Open
        '
        Me.FileMenu_Open.Index = 1
        Me.FileMenu_Open.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.FileMenu_Open.Text = "Open"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 2
        Me.MenuItem9.Text = "-"
        '
        'FileMenu_Save
        '
        Me.FileMenu_Save.Index = 3
        Me.FileMenu_Save.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.FileMenu_Save.Text = "Save"
        '
        'FileMenu_SaveAs
        '
        Me.FileMenu_SaveAs.Index = 4
        Me.FileMenu_SaveAs.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.FileMenu_SaveAs.Text = "Save As"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 5
        Me.MenuItem10.Text = "-"
        '
        'FileMenu_Exit
        '
        Me.FileMenu_Exit.Index = 6
        Me.FileMenu_Exit.Shortcut = System.Windows.Forms.Shortcut.AltF4
        Me.FileMenu_Exit.Text = "Exit"
        '
        'ModeMenu
        '
        Me.ModeMenu.Index = 1
        Me.ModeMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ModeMenu_Design, Me.ModeMenu_Test, Me.ModeMenu_Operate})
        Me.ModeMenu.Text = "Mode"
        '
        'ModeMenu_Design
        '
        Me.ModeMenu_Design.Checked = True
        Me.ModeMenu_Design.Index = 0
        Me.ModeMenu_Design.RadioCheck = True
        Me.ModeMenu_Design.Text = "Design"
        '
        'ModeMenu_Test
        '
        Me.ModeMenu_Test.Index = 1
        Me.ModeMenu_Test.RadioCheck = True
        Me.ModeMenu_Test.Text = "Test"
        '
        'ModeMenu_Operate
        '
        Me.ModeMenu_Operate.Index = 2
        Me.ModeMenu_Operate.RadioCheck = True
        Me.ModeMenu_Operate.Text = "Operate"
        '
        'TrainMenu
        '
        Me.TrainMenu.Enabled = False
        Me.TrainMenu.Index = 2
        Me.TrainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.TrainMenu_Interpose, Me.TrainMenu_Cancel, Me.TrainMenu_Move})
        Me.TrainMenu.Text = "Train"
        '
        'TrainMenu_Interpose
        '
        Me.TrainMenu_Interpose.Index = 0
        Me.TrainMenu_Interpose.Text = "Interpose"
        '
        'TrainMenu_Cancel
        '
        Me.TrainMenu_Cancel.Index = 1
        Me.TrainMenu_Cancel.Text = "Cancel"
        '
        'TrainMenu_Move
        '
        Me.TrainMenu_Move.Index = 2
        Me.TrainMenu_Move.Text = "Move"
        '
        'InsertMenu
        '
        Me.InsertMenu.Index = 3
        Me.InsertMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.InsertMenu_TrackElement_PlainLine, Me.InsertMenu_TrackElement_Point, Me.InsertMenu_TrackSection, Me.MenuItem3, Me.MenuItem8, Me.MenuItem2, Me.InsertMenu_MiscIP, Me.InsertMenu_MiscOP, Me.InsertMenu_PointKey, Me.MenuItem1, Me.InsertMenu_Text, Me.InsertMenu_Graphic, Me.InsertMenu_TDBerth})
        Me.InsertMenu.Text = "Insert"
        '
        'InsertMenu_TrackElement_PlainLine
        '
        Me.InsertMenu_TrackElement_PlainLine.Index = 0
        Me.InsertMenu_TrackElement_PlainLine.Text = "Plain Line"
        '
        'InsertMenu_TrackElement_Point
        '
        Me.InsertMenu_TrackElement_Point.Index = 1
        Me.InsertMenu_TrackElement_Point.Text = "Point"
        '
        'InsertMenu_TrackSection
        '
        Me.InsertMenu_TrackSection.Index = 2
        Me.InsertMenu_TrackSection.Text = "Track Section"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 3
        Me.MenuItem3.Text = "-"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 4
        Me.MenuItem8.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Insert_Sig_Shunt, Me.Insert_Sig_2, Me.Insert_Sig_3, Me.Insert_Sig_4, Me.Insert_Sig_Exit})
        Me.MenuItem8.Text = "Signal"
        '
        'Insert_Sig_Shunt
        '
        Me.Insert_Sig_Shunt.Index = 0
        Me.Insert_Sig_Shunt.Text = "Shunt"
        '
        'Insert_Sig_2
        '
        Me.Insert_Sig_2.Index = 1
        Me.Insert_Sig_2.Text = "2 Aspect"
        '
        'Insert_Sig_3
        '
        Me.Insert_Sig_3.Index = 2
        Me.Insert_Sig_3.Text = "3 Aspect"
        '
        'Insert_Sig_4
        '
        Me.Insert_Sig_4.Index = 3
        Me.Insert_Sig_4.Text = "4 Aspect"
        '
        'Insert_Sig_Exit
        '
        Me.Insert_Sig_Exit.Index = 4
        Me.Insert_Sig_Exit.Text = "Exit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 5
        Me.MenuItem2.Text = "-"
        '
        'InsertMenu_MiscIP
        '
        Me.InsertMenu_MiscIP.Index = 6
        Me.InsertMenu_MiscIP.Text = "Misc Input"
        '
        'InsertMenu_MiscOP
        '
        Me.InsertMenu_MiscOP.Index = 7
        Me.InsertMenu_MiscOP.Text = "Misc Output"
        '
        'InsertMenu_PointKey
        '
        Me.InsertMenu_PointKey.Index = 8
        Me.InsertMenu_PointKey.Text = "Point Key"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 9
        Me.MenuItem1.Text = "-"
        '
        'InsertMenu_Text
        '
        Me.InsertMenu_Text.Enabled = False
        Me.InsertMenu_Text.Index = 10
        Me.InsertMenu_Text.Text = "Text"
        '
        'InsertMenu_Graphic
        '
        Me.InsertMenu_Graphic.Enabled = False
        Me.InsertMenu_Graphic.Index = 11
        Me.InsertMenu_Graphic.Text = "Graphic"
        '
        'InsertMenu_TDBerth
        '
        Me.InsertMenu_TDBerth.Enabled = False
        Me.InsertMenu_TDBerth.Index = 12
        Me.InsertMenu_TDBerth.Text = "TD Berth"
        '
        'ModifyMenu
        '
        Me.ModifyMenu.Index = 4
        Me.ModifyMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ModifyMenu_ChangeData, Me.ModifyMenu_MoveObject, Me.ModifyMenu_DeleteObject})
        Me.ModifyMenu.Text = "Modify"
        '
        'ModifyMenu_ChangeData
        '
        Me.ModifyMenu_ChangeData.Index = 0
        Me.ModifyMenu_ChangeData.Shortcut = System.Windows.Forms.Shortcut.F3
        Me.ModifyMenu_ChangeData.Text = "Change Data"
        '
        'ModifyMenu_MoveObject
        '
        Me.ModifyMenu_MoveObject.Index = 1
        Me.ModifyMenu_MoveObject.Shortcut = System.Windows.Forms.Shortcut.F4
        Me.ModifyMenu_MoveObject.Text = "Move Object"
        '
        'ModifyMenu_DeleteObject
        '
        Me.ModifyMenu_DeleteObject.Index = 2
        Me.ModifyMenu_DeleteObject.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.ModifyMenu_DeleteObject.Text = "Delete Object"
        '
        'InterlockingMenu
        '
        Me.InterlockingMenu.Index = 5
        Me.InterlockingMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.IL_Routes, Me.InterlockingMenu_RemoteRequest, Me.IL_Check})
        Me.InterlockingMenu.Text = "Interlocking"
        '
        'IL_Routes
        '
        Me.IL_Routes.Index = 0
        Me.IL_Routes.Text = "Routes Table"
        '
        'InterlockingMenu_RemoteRequest
        '
        Me.InterlockingMenu_RemoteRequest.Index = 1
        Me.InterlockingMenu_RemoteRequest.Text = "Remote Requests"
        '
        'IL_Check
        '
        Me.IL_Check.Index = 2
        Me.IL_Check.Text = "Check Data"
        '
        'RPCMenu
        '
        Me.RPCMenu.Index = 6
        Me.RPCMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.RPCMenu_Config, Me.RPCMenu_Test})
        Me.RPCMenu.Text = "RPC Hardware"
        '
        'RPCMenu_Config
        '
        Me.RPCMenu_Config.Index = 0
        Me.RPCMenu_Config.Text = "Configure"
        '
        'RPCMenu_Test
        '
        Me.RPCMenu_Test.Index = 1
        Me.RPCMenu_Test.Shortcut = System.Windows.Forms.Shortcut.F11
        Me.RPCMenu_Test.Text = "Test"
        '
        'MultipleUserMenu
        '
        Me.MultipleUserMenu.Index = 7
        Me.MultipleUserMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MultiUserMenu_DisplayUsers, Me.MenuItem6, Me.MultiUserMenu_StartServer, Me.MultiUserMenu_StopServer, Me.MenuItem5, Me.MultiUserMenu_DisconnectUser})
        Me.MultipleUserMenu.Text = "Multiple User"
        '
        'MultiUserMenu_DisplayUsers
        '
        Me.MultiUserMenu_DisplayUsers.Index = 0
        Me.MultiUserMenu_DisplayUsers.Text = "Display Users"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 1
        Me.MenuItem6.Text = "-"
        '
        'MultiUserMenu_StartServer
        '
        Me.MultiUserMenu_StartServer.Index = 2
        Me.MultiUserMenu_StartServer.Text = "Start Server"
        '
        'MultiUserMenu_StopServer
        '
        Me.MultiUserMenu_StopServer.Enabled = False
        Me.MultiUserMenu_StopServer.Index = 3
        Me.MultiUserMenu_StopServer.Text = "Stop Server"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "-"
        '
        'MultiUserMenu_DisconnectUser
        '
        Me.MultiUserMenu_DisconnectUser.Index = 5
        Me.MultiUserMenu_DisconnectUser.Text = "Disconnect Client"
        '
        'HelpMenu
        '
        Me.HelpMenu.Index = 8
        Me.HelpMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.HelpMenu_About})
        Me.HelpMenu.Text = "Help"
        '
        'HelpMenu_About
        '
        Me.HelpMenu_About.Index = 0
        Me.HelpMenu_About.Text = "About"
        '
        'TrackLayout
        '
        Me.TrackLayout.BackColor = System.Drawing.Color.LightGray
        Me.TrackLayout.Location = New System.Drawing.Point(0, 0)
        Me.TrackLayout.Name = "TrackLayout"
        Me.TrackLayout.Size = New System.Drawing.Size(1280, 1024)
        Me.TrackLayout.TabIndex = 0
        Me.TrackLayout.TabStop = False
        '
        'MainScreen
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.PaleGreen
        Me.ClientSize = New System.Drawing.Size(457, 262)
        Me.Controls.Add(Me.TrackLayout)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(1280, 1024)
        Me.Menu = Me.MainMenu
        Me.Name = "MainScreen"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Model Railway Computer Control Centre"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

End Class
