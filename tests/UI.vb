Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as Startup.Main does, on one window thread for the whole test run, and lets a
''' test act on its windows as a user would: click a menu item, fill a dialog, answer a message.
''' Each test starts the program anew on an empty layout and exits it at the end.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Public Sub New()
        Me.New("*SKIPFILEOPEN*")
    End Sub

    ''' <summary>
    ''' Starts the program on a layout file, as its command line argument does.
    ''' </summary>
    Public Sub New(ByVal FileName As String)
        UI.StartProgram(FileName)
        Settle()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        UI.ExitProgram()
    End Sub

End Class

Public Module UI

    Public ReadOnly Folder As String = Path.GetDirectoryName(GetType(UI).Assembly.Location)
    Private WindowThread As Thread
    Private Ready As New AutoResetEvent(False)
    Private Started As New List(Of IAsyncResult)
    Private Host As Control
    Private Failure As Exception
    Public Caption As String                            ' The title of the message last answered
    Private Const Patience As Integer = 20000

    ''' <summary>
    ''' Starts the program with a file name as Startup.Main does with its argument, from the
    ''' folder that holds Symbols.png.
    ''' </summary>
    Public Sub StartProgram(ByVal FileName As String)
        Environment.CurrentDirectory = Folder
        If WindowThread Is Nothing Then
            WindowThread = New Thread(AddressOf WindowLoop)
            WindowThread.IsBackground = True
            WindowThread.SetApartmentState(ApartmentState.STA)
            WindowThread.Start()
            Ready.WaitOne()
        End If
        StartOn(Host, Sub()
                          Startup.Data = New LayoutData
                          Mode = 0
                          ModeChangeFlag = False
                          DataChangedFlag = False
                          fn = FileName
                          GUI = New MainScreen
                          GUI.Initialise()
                          GUI.Show()
                      End Sub)
    End Sub

    Private Sub WindowLoop()
        AddHandler Application.ThreadException, Sub(sender, e) Failure = e.Exception
        Host = New Control
        Dim Handle As IntPtr = Host.Handle
        Dim Name As String = Startup.mrcc               ' Startup's fields are made on this thread
        Ready.Set()
        Application.Run()
    End Sub

    ''' <summary>
    ''' Back to Design Mode, no save wanted, then File > Exit.
    ''' </summary>
    Public Sub ExitProgram()
        If GUI Is Nothing OrElse GUI.IsDisposed Then Return
        AnswerAll(500)                                  ' Feedback that came late
        CloseDialogs()
        Settle()
        If GUI.Srv.isRunning Then
            Click(GUI.MultiUserMenu_StopServer)
            Finish()
        End If
        If Mode <> 0 Then Click(GUI.ModeMenu_Design)
        DataChangedFlag = False
        Click(GUI.FileMenu_Exit)
        Settle()
    End Sub

    ''' <summary>
    ''' Runs an action on the window thread and waits for it; it must open no dialog.
    ''' </summary>
    Public Sub Run(ByVal Action As Action)
        GUI.Invoke(Action)
    End Sub

    ''' <summary>
    ''' Opens a menu item's menu and clicks the item as a user does, once all that was started
    ''' before has ended; returns once the click has been handled or a dialog it opened waits.
    ''' </summary>
    Public Sub Click(ByVal Item As MenuItem)
        Dim Popup As MethodInfo = GetType(MenuItem).GetMethod("OnPopup", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim Owner As Form = Item.GetMainMenu().GetForm()
        If Owner Is GUI Then Settle()
        If TypeOf Item.Parent Is MenuItem Then Owner.Invoke(Sub() Popup.Invoke(Item.Parent, New Object() {EventArgs.Empty}))
        If Not Item.Enabled Then Throw New InvalidOperationException("Menu item " & Item.Text & " is disabled")
        If Owner Is GUI Then Start(Sub() Item.PerformClick()) Else StartOn(Owner, Sub() Item.PerformClick())
    End Sub

    ''' <summary>
    ''' Clicks a button of a dialog that is waiting for the user.
    ''' </summary>
    Public Sub Click(ByVal Button As Button)
        Dim Owner As Form = Button.FindForm()
        StartOn(Owner, Sub() Button.PerformClick())
    End Sub

    ''' <summary>
    ''' Starts an action on the main window once all that was started before has ended.
    ''' </summary>
    Public Sub Start(ByVal Action As Action)
        Settle()
        If Not GUI.Enabled Then Throw New InvalidOperationException("The main window takes no input")
        StartOn(GUI, Action)
    End Sub

    ''' <summary>
    ''' Waits until every click started so far has been handled to its end.
    ''' </summary>
    Public Sub Settle()
        Wait(AddressOf Idle, "the program to finish what it was doing")
        Started.Clear()
    End Sub

    Public Function Idle() As Boolean
        Return Started.All(Function(r) r.IsCompleted)
    End Function

    Private Sub StartOn(ByVal Owner As Control, ByVal Action As Action)
        Dim Before As Integer = Dialogs().Count
        Dim Result As IAsyncResult = Owner.BeginInvoke(Action)
        Started.Add(Result)
        Wait(Function() Result.IsCompleted OrElse Dialogs().Count > Before, "the click to be handled")
    End Sub

    ''' <summary>
    ''' The visible windows other than the main one, the newest last.
    ''' </summary>
    Public Function Dialogs() As List(Of Form)
        Dim Found As New List(Of Form)
        Do
            Try
                Found.Clear()
                For Each Window As Form In Application.OpenForms
                    If Window IsNot GUI AndAlso Window.Visible Then Found.Add(Window)
                Next
                Return Found
            Catch ex As InvalidOperationException        ' The list changed while it was read
            End Try
        Loop
    End Function

    Public Function Dialog(Of T As Form)() As T
        Dim Found As T = Nothing
        Wait(Function()
                 Found = Dialogs().OfType(Of T).LastOrDefault()
                 Return Found IsNot Nothing
             End Function, GetType(T).Name)
        Return Found
    End Function

    Private Function MessageForm() As Form
        Dim Found As Form = Nothing
        Wait(Function()
                 Found = Dialogs().LastOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                 Return Found IsNot Nothing
             End Function, "a message box")
        Return Found
    End Function

    Private Function MessageText(ByVal Box As Form) As String
        Return CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
    End Function

    ''' <summary>
    ''' Waits for a message box, answers it and returns its text.
    ''' </summary>
    Public Function Answer(Optional ByVal Reply As DialogResult = DialogResult.OK) As String
        Dim Box As Form = MessageForm()
        Dim Text As String = MessageText(Box)
        Caption = Box.Text
        Close(Box, Reply)
        Return Text
    End Function

    ''' <summary>
    ''' Answers every message box that comes within the time given, and returns their texts.
    ''' </summary>
    Public Function AnswerAll(ByVal Milliseconds As Integer) As List(Of String)
        Dim Texts As New List(Of String)
        Dim Until As Date = Now.AddMilliseconds(Milliseconds)
        Do While Now < Until
            Dim Box As Form = Dialogs().LastOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
            If Box Is Nothing Then
                Thread.Sleep(50)
            Else
                Texts.Add(MessageText(Box))
                Close(Box, DialogResult.OK)
            End If
        Loop
        Return Texts
    End Function

    Public Sub Close(ByVal Window As Form, Optional ByVal Reply As DialogResult = DialogResult.Cancel)
        StartOn(Window, Sub() Window.DialogResult = Reply)
        Wait(Function()
                 ' A message that came over the window meanwhile is answered first, as a user must
                 Dim Over As Form = Dialogs().LastOrDefault(Function(f) f IsNot Window AndAlso f.Enabled AndAlso f.GetType().Name = "MessageBoxForm")
                 If Over IsNot Nothing AndAlso Not Window.Enabled Then Over.BeginInvoke(Sub() Over.DialogResult = DialogResult.OK)
                 Return Not Window.Visible
             End Function, "a window to close")
    End Sub

    ''' <summary>
    ''' Types into the text box of an input box and presses OK.
    ''' </summary>
    Public Sub Type(ByVal Text As String)
        Dim Box As Form = Nothing
        Wait(Function()
                 Box = Dialogs().LastOrDefault(Function(f) AllControls(f).OfType(Of TextBox).Any())
                 Return Box IsNot Nothing
             End Function, "an input box")
        Dim Input As TextBox = AllControls(Box).OfType(Of TextBox).First()
        Dim OK As Button = AllControls(Box).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "OK")
        StartOn(Box, Sub() Input.Text = Text)
        Click(OK)
    End Sub

    ''' <summary>
    ''' Types a file's path into an open or save dialog and presses Open or Save.
    ''' </summary>
    Public Sub ChooseFile(ByVal FileName As String)
        Dim Box As Form = Nothing
        Wait(Function()
                 Box = Dialogs().LastOrDefault(Function(f) AllControls(f).Any(Function(c) c.GetType().Name = "MWFFileView"))
                 Return Box IsNot Nothing
             End Function, "a file dialog")
        Dim Name As ComboBox = AllControls(Box).OfType(Of ComboBox).First(Function(c) c.Text = "" AndAlso c.GetType() Is GetType(ComboBox))
        Dim Accept As Button = AllControls(Box).OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save")
        StartOn(Box, Sub() Name.Text = FileName)
        Click(Accept)
    End Sub

    Private Function AllControls(ByVal Parent As Control) As List(Of Control)
        Dim Found As New List(Of Control)
        For Each Child As Control In Parent.Controls
            Found.Add(Child)
            Found.AddRange(AllControls(Child))
        Next
        Return Found
    End Function

    ''' <summary>
    ''' Closes whatever a failed test left open.
    ''' </summary>
    Public Sub CloseDialogs()
        For Each Window As Form In Dialogs()
            Try
                Close(Window)
            Catch
            End Try
        Next
    End Sub

    Public Sub Wait(ByVal Condition As Func(Of Boolean), ByVal What As String)
        Dim Until As Date = Now.AddMilliseconds(Patience)
        Do Until Condition()
            If Failure IsNot Nothing Then
                Dim Thrown As Exception = Failure
                Failure = Nothing
                Throw New Exception("The program failed", Thrown)
            End If
            If Now > Until Then
                Throw New TimeoutException("Waited in vain for " & What & "; open: " & _
                    String.Join(", ", Dialogs().Select(Function(f) f.GetType().Name & " '" & f.Text & "'")))
            End If
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Selects a tile as a left click on the panel in Design Mode does, or queues the click in
    ''' Test and Operate Mode.
    ''' </summary>
    Public Sub ClickTile(ByVal x As Integer, ByVal y As Integer, Optional ByVal Button As MouseButtons = MouseButtons.Left)
        Dim Panel As Control = GUI.TrackLayout
        Dim Raise As MethodInfo = GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance)
        Start(Sub() Raise.Invoke(Panel, New Object() {New MouseEventArgs(Button, 1, x * TileSize + 8, y * TileSize + 8, 0)}))
    End Sub

End Module
