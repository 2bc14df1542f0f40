Public Module Modes

    ''' <summary>
    ''' Mode > Test or Operate from Design Mode: the port dialog that hardware setup shows is
    ''' answered with COM1 when the stand-in stack runs, else cancelled.
    ''' </summary>
    Public Sub Switch(ByVal Item As MenuItem, Optional ByVal Port As Boolean = False)
        Dim FromDesign As Boolean = (Mode = 0)
        Click(Item)
        If FromDesign Then ChoosePort(Port)
        Settle()
    End Sub

    Public Sub ChoosePort(ByVal Port As Boolean)
        Dim Ports = Dialog(Of ComPortSelect)()
        If Port Then
            Run(Sub() Ports.ComPortDropDown.SelectedIndex = Ports.ComPortDropDown.Items.IndexOf("COM1"))
            Click(Ports.OKButton)
        Else
            Click(Ports.Cancel)
        End If
    End Sub

End Module
