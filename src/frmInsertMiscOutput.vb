Public Class frmInsertMiscOutput
    Private ObjectType As Integer = 14
    Private ObjectLocation As Integer = -1
    ''' <summary>
    ''' Built when the form is constructed, so it takes CurrentX and CurrentY as they are at that
    ''' moment.
    ''' </summary>
    Private TempObject As New MiscOutput(CurrentX, CurrentY, "", 0, -1, True, False, -1, "", "", False, -1, "", "", False, -1, "", "", False, -1, "", "", False, -1, "", "")
    Public UpdateTile As Boolean = False
    Private formlock As Boolean = False

    Public Sub New()
        InitializeComponent()
        AddHandler CreateUpdateButton.Click, AddressOf CreateUpdateButton_Click
        AddHandler Line1DeviceType.SelectedIndexChanged, AddressOf Line1DeviceType_SelectedIndexChanged
        AddHandler Line2DeviceType.SelectedIndexChanged, AddressOf Line2DeviceType_SelectedIndexChanged
        AddHandler Line3DeviceType.SelectedIndexChanged, AddressOf Line3DeviceType_SelectedIndexChanged
        AddHandler Line4DeviceType.SelectedIndexChanged, AddressOf Line4DeviceType_SelectedIndexChanged
        AddHandler Line5DeviceType.SelectedIndexChanged, AddressOf Line5DeviceType_SelectedIndexChanged
        AddHandler AndButton.CheckedChanged, AddressOf AndButton_CheckedChanged
        AddHandler GreyLEDButton.CheckedChanged, AddressOf GreyLEDButton_CheckedChanged
        AddHandler GreenLEDButton.CheckedChanged, AddressOf GreenLEDButton_CheckedChanged
        AddHandler RedLEDButton.CheckedChanged, AddressOf RedLEDButton_CheckedChanged
        AddHandler YellowLEDButton.CheckedChanged, AddressOf YellowLEDButton_CheckedChanged
        AddHandler HiddenButton.CheckedChanged, AddressOf HiddenButton_CheckedChanged
    End Sub

    Private Function GetMiscDevice() As MiscOutput
        Return Startup.Data.GetDevice(CurrentX, CurrentY)
    End Function

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        DeleteObject()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBut.Click
        UpdateTile = False
        ' Hidden rather than closed, so the form and TempObject stay alive for the caller.
        Me.Hide()
    End Sub

    Private Sub OnlyNumbers(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef1.KeyPress
        Dim strNumbers As String = "1234567890-"
        ' Backspace (code 8) is always let through so the user can still delete characters.
        If Not (Asc(e.KeyChar) = 8) Then
            If InStr(strNumbers, e.KeyChar) = 0 Then
                ' Any other key outside the digits and "-" is dropped, and the whole address
                ' resets to -1.
                e.Handled = True
                RPCBitRef1.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", mrcc)
            End If
        End If
    End Sub

    Private Sub DetailsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ID.TextChanged, RPCBitRef1.TextChanged, Line1DeviceID.TextChanged, Line1ActiveChk.CheckedChanged, Line1Condition.SelectedIndexChanged, Line2DeviceID.TextChanged, Line2ActiveChk.CheckedChanged, Line2Condition.SelectedIndexChanged, Line3DeviceID.TextChanged, Line3ActiveChk.CheckedChanged, Line3Condition.SelectedIndexChanged, Line4DeviceID.TextChanged, Line4ActiveChk.CheckedChanged, Line4Condition.SelectedIndexChanged, Line5DeviceID.TextChanged, Line5ActiveChk.CheckedChanged, Line5Condition.SelectedIndexChanged
        ' While formlock is True, edits to the controls are not copied into TempObject.
        If formlock = False Then
            Dim Ref As String
            ' An empty address, or any text starting with "-", is stored as -1, so "-5" and "-"
            ' both become -1.
            If RPCBitRef1.Text = "" Or RPCBitRef1.Text.StartsWith("-") Then
                Ref = "-1"
            Else
                Ref = RPCBitRef1.Text
            End If
            ' The type code, AND/OR flag and the five device types are passed back unchanged from
            ' TempObject; only IDs, active flags, conditions and the address come from the
            ' controls here.
            TempObject.UpdateDetails(ID.Text, TempObject.TypeCode, CInt(Ref), TempObject.ILAndTF, Line1ActiveChk.Checked, TempObject.ILDeviceTypes1, Line1DeviceID.Text, Line1Condition.GetItemText(Line1Condition.SelectedItem), Line2ActiveChk.Checked, TempObject.ILDeviceTypes2, Line2DeviceID.Text, Line2Condition.GetItemText(Line2Condition.SelectedItem), Line3ActiveChk.Checked, TempObject.ILDeviceTypes3, Line3DeviceID.Text, Line3Condition.GetItemText(Line3Condition.SelectedItem), Line4ActiveChk.Checked, TempObject.ILDeviceTypes4, Line4DeviceID.Text, Line4Condition.GetItemText(Line4Condition.SelectedItem), Line5ActiveChk.Checked, TempObject.ILDeviceTypes5, Line5DeviceID.Text, Line5Condition.GetItemText(Line5Condition.SelectedItem))
        End If
    End Sub

    ''' <summary>
    ''' Maps 1 to 8 to fixed list indexes; note that 4 maps to 0. Any other value returns -1.
    ''' </summary>
    Private Function CalcSelectedIndex(ByVal Line As Integer) As Integer
        Dim SelectedIndex As Integer
        Select Case Line
            Case 1
                SelectedIndex = 2
            Case 2
                SelectedIndex = 4
            Case 3
                SelectedIndex = 6
            Case 4
                SelectedIndex = 0
            Case 5
                SelectedIndex = 15
            Case 6
                SelectedIndex = 10
            Case 7
                SelectedIndex = 11
            Case 8
                SelectedIndex = 12
            Case Else
                SelectedIndex = -1
        End Select
        Return SelectedIndex
    End Function
End Class
