''' <summary>
''' What a designer does with the program's dialogs: insert or change a device at a tile, and see
''' the dialog through to its end.
''' </summary>
Public Module Design

    ''' <summary>
    ''' Selects the tile and opens the menu item's dialog for it.
    ''' </summary>
    Public Function Open(Of T As Form)(ByVal Item As MenuItem, ByVal x As Integer, ByVal y As Integer) As T
        ClickTile(x, y)
        Click(Item)
        Return Dialog(Of T)()
    End Function

    ''' <summary>
    ''' Presses Create / Update and returns what the program showed until it was done.
    ''' </summary>
    Public Function Create(ByVal Form As Form) As List(Of String)
        Click(Button(Form, "CreateUpdateButton"))
        Return Finish()
    End Function

    ''' <summary>
    ''' Selects the tile, opens the menu item's dialog, fills it and presses Create / Update.
    ''' </summary>
    Public Function Insert(Of T As Form)(ByVal Item As MenuItem, ByVal x As Integer, ByVal y As Integer, ByVal Fill As Action(Of T)) As List(Of String)
        Dim Form As T = Open(Of T)(Item, x, y)
        Run(Sub() Fill(Form))
        Return Create(Form)
    End Function

    ''' <summary>
    ''' Modify > Change Data on the selected tile: checks what the dialog shows, changes it and
    ''' presses Create / Update.
    ''' </summary>
    Public Function Change(Of T As Form)(ByVal Fill As Action(Of T)) As List(Of String)
        Click(GUI.ModifyMenu_ChangeData)
        Dim Form As T = Dialog(Of T)()
        Run(Sub() Fill(Form))
        Return Create(Form)
    End Function

    ''' <summary>
    ''' Modify > Change Data on the selected signal: Edit Route List, fill it and press OK, then
    ''' press Create / Update.
    ''' </summary>
    Public Function ChangeRouteList(Of T As Form)(ByVal Fill As Action(Of frmILSignal)) As List(Of String)
        Click(GUI.ModifyMenu_ChangeData)
        Dim Form As T = Dialog(Of T)()
        Click(Button(Form, "EditRouteListButton"))
        Dim List = Dialog(Of frmILSignal)()
        Run(Sub() Fill(List))
        Click(List.OKButton)
        Return Create(Form)
    End Function

    Public Function Delete(ByVal x As Integer, ByVal y As Integer) As List(Of String)
        ClickTile(x, y)
        Click(GUI.ModifyMenu_DeleteObject)
        Return Finish()
    End Function

    Public Function Button(ByVal Form As Form, ByVal Name As String) As Button
        Return CType(Form.Controls.Find(Name, True)(0), Button)
    End Function

    Public Function Box(ByVal Form As Form, ByVal Name As String) As TextBox
        Return CType(Form.Controls.Find(Name, True)(0), TextBox)
    End Function

    ''' <summary>
    ''' Closes the error reports and answers the message boxes the program shows until it has
    ''' finished, or until a dialog waits for the user again; returns their texts.
    ''' </summary>
    Public Function Finish() As List(Of String)
        Dim Texts As New List(Of String)
        Do
            Dim Shown As Form = Nothing
            Wait(Function()
                     Shown = Dialogs().LastOrDefault()
                     Return Shown IsNot Nothing OrElse Idle()
                 End Function, "the program to finish")
            If Shown Is Nothing Then Exit Do
            If TypeOf Shown Is frmErrorReport Then
                Texts.Add(CType(Shown, frmErrorReport).ErrorBox.Text)
                Close(Shown)
            ElseIf Shown.GetType().Name = "MessageBoxForm" Then
                Texts.Add(Answer())
            Else
                Exit Do
            End If
        Loop
        Return Texts
    End Function

End Module
