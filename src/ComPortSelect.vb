Option Strict On
Option Explicit On

Public Class ComPortSelect

    ''' <summary>
    ''' Read by the caller once the form hides: True only after OK passes both checks.
    ''' </summary>
    Public bGo As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub FrmComPortSelection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        HWSystem.Text = "Expecting " & HW.HardwareSystem & " -"  'Tell user what Interfaces to hook up...
        HWMode.Text = HW.CommsType & " Mode"  'Tell user what Interfaces to hook up...
        'Populate the ComboBox with the current list of Com Ports from the Ports Object.
        ComPortDropDown.Items.Clear()
        ' Replaces the designer's COM1-COM4 list; index i is port i+1, so index 2 adds COM3.
        For i = 0 To 3
            If ComPortFree(i) Then
                'Com Port is available, so add it to the list...
                ComPortDropDown.Items.Add("COM" & CStr(i + 1))
            End If
        Next i
        ' Index 0 is 19200 in the designer list.
        BaudRate.SelectedIndex = 0 'Choose first Baud Rate
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.DialogResult = DialogResult.Cancel
        bGo = False
    End Sub

    ''' <summary>
    ''' A failed check keeps the form open and focuses the field to correct.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        'Check the Contents of the Controls and return the Com Port to be used.
        If ComPortDropDown.SelectedIndex = -1 Then
            MsgBox("Invalid comm port!", MsgBoxStyle.Exclamation, "Com Port Selection")
            ComPortDropDown.Focus()
            Exit Sub
        End If
        If BaudRate.SelectedIndex = -1 Then
            MsgBox("Invalid Baud Rate", MsgBoxStyle.Exclamation, "Baud Rate Selection")
            BaudRate.Focus()
            Exit Sub
        End If
        'All checks passed - hide form and complete initialisation on main screen....
        Me.DialogResult = DialogResult.OK
        bGo = True
    End Sub

End Class
