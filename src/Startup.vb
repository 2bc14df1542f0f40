Module Startup
    Public ReadOnly mrcc As String = "Model Railway Computer Control Centre"
    Public ReadOnly MRCCCVersion As String = "RELEASE 2 (4.1)"

    Public Data As New LayoutData   'Layout Data in Main Storage
    Public HW As New Hardware(Data.MaxRPCBytes)  'Hardware Driver
    Public ComPortFree(3) As Boolean      'COM1 to COM4: whether the port can be opened
    Public Mode As Integer = 0      'Current Mode
    Public ModeChangeFlag As Boolean = False    'In progress of changing modes
    Public ProcessingFlag As Boolean = False  'A Device Is being Processed by something (ie, modified)
    Public TORRInProgressFlag As Boolean = False   'Time of Day Clock Is In Progress
    Public UserRequestInProgressFlag As Boolean = False 'User request In Progress
    Public DataChangedFlag As Boolean = False   'Data has been edited...
    Public fn As String = ""        'Startup Filename

    'RPC Multiple Device ID's for Clicking Buttons = 
    '       DeviceType * 1000 + DeviceID "00010010" = Type 1, Device 10 etc

    Public GUI As New MainScreen    'The Main Screen

    Sub Main()
        'User (Admin) Unique session ID = IP and Port of the Remote Terminal during a Socket Connection
        Dim cmds As String()    'Command Line Arguements

        Threading.Thread.CurrentThread.Name = "Main Thread"
        cmds = Environment.GetCommandLineArgs

        If cmds.Length >= 2 Then fn = cmds(1)   'Use 1st Commmand Line Arguement as Filename...

        If fn = "" Then fn = "*SKIPFILEOPEN*"   'No fileneame given...don't open a file!
        GUI.Initialise()             'Create New GUI
        GUI.ShowDialog()             'Display GUI
        GUI.Close()
        GUI = Nothing
    End Sub

End Module
