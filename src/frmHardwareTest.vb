' A test form for the hardware object Startup.HW that lets the user connect, watch live RPC input
' and output bits, and set, clear or read single bits. Connect and Disconnect, from the menu or
' from toolbar buttons 0 and 1, switch the read timer and the bit controls on or off together, so
' those controls can only be used while connected. While connected, each timer tick rebuilds the
' input and output grids from Startup.HW's bit arrays. The set, clear and read buttons pass the
' typed text to Startup.HW and show a message if the call throws. Exit disconnects first if still
' connected.
Partial Friend Class frmHardwareTest

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	Private Sub FileMenu_Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMenu_Connect.Click

		Startup.HW.Connect_To_Hardware()

		' The connection state is checked after the attempt; on failure only a message is shown
		' and every control keeps its current state.
		If Startup.HW.Connected = True Then
			tmrRead.Enabled = True
			Me.FileMenu_Connect.Enabled = False
			Me.FileMenu_Disconnect.Enabled = True
			Me.ToolBar1.Buttons(0).Enabled = False
            Me.ToolBar1.Buttons(1).Enabled = True
            Type3_4_Bit.Enabled = True
            Type5_Bit.Enabled = True
            Type3SetButton.Enabled = True
            Type4ClearButton.Enabled = True
            Type5ReadButton.Enabled = True
            ReadResult.Enabled = True
            RPCOutputs.Enabled = True
            RPCInputs.Enabled = True
        Else
            MessageBox.Show("Unable to Connect to Hardware", "Hardware Test Utility")
        End If
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        ' Any button index other than 0 or 1 is treated as Exit.
        Select Case Me.ToolBar1.Buttons.IndexOf(e.Button)
            Case 0
                Call FileMenu_Connect_Click(Me.FileMenu_Connect, New System.EventArgs())
            Case 1
                Call FileMenu_Disconnect_Click(Me.FileMenu_Disconnect, New System.EventArgs())
            Case Else
                Call FileMenu_Exit_Click(Me.FileMenu_Exit, New System.EventArgs())
        End Select

    End Sub

    Private Sub FileMenu_Disconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMenu_Disconnect.Click

        Startup.HW.Disconnect_Hardware()
        ' The timer is stopped here so no tick reads the RPC arrays after the hardware is
        ' released.
        tmrRead.Enabled = False
        Me.FileMenu_Connect.Enabled = True
        Me.FileMenu_Disconnect.Enabled = False
        Me.ToolBar1.Buttons(0).Enabled = True
        Me.ToolBar1.Buttons(1).Enabled = False
        Type3_4_Bit.Enabled = False
        Type5_Bit.Enabled = False
        Type3SetButton.Enabled = False
        Type4ClearButton.Enabled = False
        Type5ReadButton.Enabled = False
        ReadResult.Enabled = False
        RPCOutputs.Enabled = False
        RPCInputs.Enabled = False
    End Sub

    Private Sub FileMenu_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMenu_Exit.Click

        ' Check to see if connected to hardware. If it is, then Disconnect
        If Startup.HW.Connected = True Then
            Startup.HW.Disconnect_Hardware()
        End If

        ' Close the Form
        Me.Close()

    End Sub

    Private Sub tmrRead_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRead.Tick

        RPCInputs.Text = displayio(0)
        RPCOutputs.Text = displayio(1)

    End Sub

    ''' <summary>
    ''' An io of 0 shows inputs and any other value shows outputs. The result is a tab-separated
    ''' table: a header of bits 7 down to 0, a row of dashes, then one row per byte from 0 to
    ''' MaxRPCBytes - 1, with the highest bit first.
    ''' </summary>
    Private Function displayio(ByVal io As Integer) As String

        Dim strDisplay As String
        Dim byte_no As Integer
        Dim bit_no As Integer

        strDisplay = ""

        ' Display Header
        For bit_no = 7 To 0 Step -1
            strDisplay = strDisplay & Chr(9) & Str(bit_no)
        Next bit_no
        strDisplay = strDisplay & vbCrLf
        For bit_no = 0 To 7
            strDisplay = strDisplay & Chr(9) & "-----"
        Next bit_no
        strDisplay = strDisplay & vbCrLf

        For byte_no = 0 To (Startup.Data.MaxRPCBytes - 1)
            strDisplay = strDisplay & "Byte " & byte_no & " : "
            For bit_no = 7 To 0 Step -1
                If io = 0 Then
                    ' Bits are numbered flat across bytes, so byte 2, bit 5 reads element 2 * 8 +
                    ' 5 = 21.
                    strDisplay = strDisplay & Chr(9) & Str(Startup.HW.RPC_Inputs(byte_no * 8 + bit_no))
                Else
                    strDisplay = strDisplay & Chr(9) & Str(Startup.HW.RPC_Outputs(byte_no * 8 + bit_no))
                End If
            Next bit_no
            ' The last row gets no line break, so the text ends without a blank line.
            If byte_no <> (Startup.Data.MaxRPCBytes - 1) Then
                strDisplay = strDisplay & vbCrLf
            End If
        Next byte_no

        Return (strDisplay)

    End Function

    Private Sub Type5ReadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Type5ReadButton.Click

        Dim ex As Exception

        Try
            ' The result is cleared first, so an empty field or a failed read leaves it blank
            ' instead of showing an old value.
            ReadResult.Text = ""
            If Type5_Bit.Text <> "" Then
                ReadResult.Text = Startup.HW.ReadBit(Type5_Bit.Text)
            End If
        Catch ex
            MessageBox.Show("You must enter a valid RPC Bit for your hardware", Startup.mrcc)
        End Try


    End Sub

    Private Sub Type3SetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Type3SetButton.Click

        Dim ex As Exception

        Try
            ' An empty field sends nothing and shows no message.
            If Type3_4_Bit.Text <> "" Then
                Call Startup.HW.SetBit(Type3_4_Bit.Text)
            End If

        Catch ex
            MessageBox.Show("You must enter a valid RPC Bit for your hardware", Startup.mrcc)
        End Try

    End Sub

    Private Sub Type4ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Type4ClearButton.Click

        Dim ex As Exception

        Try
            ' Clear reads the same bit field as Set.
            If Type3_4_Bit.Text <> "" Then
                Call Startup.HW.ClearBit(Type3_4_Bit.Text)
            End If

        Catch ex
            MessageBox.Show("You must enter a valid RPC Bit for your hardware", Startup.mrcc)
        End Try

    End Sub
End Class
