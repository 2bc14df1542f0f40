Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' Driver for the RPC relay stack on an RS232 port. The stack holds MaxRPCBytes bytes of inputs
''' and of outputs, and bit n of byte b is element b * 8 + n of RPC_Inputs and RPC_Outputs.
''' Inputs are active low: 1 is off or clear, 0 is on or occupied.
''' Every message to the stack is three bytes, the type and the bit number high and low byte:
''' Type 3 sets an output bit, Type 4 clears one and Type 5 reads an input bit. The stack answers
''' each with the same three bytes and the bit's value.
''' </summary>
Public Class Hardware

    Public ReadOnly HardwareSystem As String = "RPC Hardware System"
    Public ReadOnly CommsType As String = "RS232"
    Private Const MaxStackBytes As Integer = 64      ' The largest stack the driver addresses

    Public RPC_Inputs() As Integer
    Public RPC_Outputs() As Integer
    Private SentOutputs() As Integer                 ' What the stack holds of each output, -1 unknown

    Private Port As SerialPort
    Private PortName As String = "COM1"
    Private BaudRate As Integer = 19200
    Private IsConnected As Boolean = False
    Private SyncThread As Thread
    Private StopSync As Boolean = False

    Public Sub New(ByVal MaxRPCBytes As Integer)
        SizeTables(MaxRPCBytes)
    End Sub

    Public ReadOnly Property Connected() As Boolean
        Get
            Return IsConnected
        End Get
    End Property

    ''' <summary>
    ''' -1 asks for the stack's make-up first and keeps it in the layout; cancelling keeps the old
    ''' one. Then the port and baud rate are chosen, and the hardware is connected.
    ''' </summary>
    Public Sub SetupHardware(ByVal MaxRPCBytes As Integer)
        If MaxRPCBytes = -1 Then
            Dim Config As New frmRPCConfiguration
            MaxRPCBytes = Config.Get_RPC_Config(MaxStackBytes)
            Config.Close()
            If MaxRPCBytes = -1 Then MaxRPCBytes = Data.MaxRPCBytes
            If MaxRPCBytes <> Data.MaxRPCBytes Then DataChangedFlag = True
            Data.MaxRPCBytes = MaxRPCBytes
        End If
        If IsConnected Then Disconnect_Hardware()
        SizeTables(MaxRPCBytes)

        Dim i As Integer
        For i = 0 To 3                               ' A port is free when it can be opened
            Try
                Dim Probe As New SerialPort("COM" & CStr(i + 1))
                Probe.Open()
                Probe.Close()
                ComPortFree(i) = True
            Catch
                ComPortFree(i) = False
            End Try
        Next
        Dim PortSelect As New ComPortSelect
        PortSelect.ShowDialog()
        If PortSelect.bGo Then
            PortName = PortSelect.ComPortDropDown.Text
            BaudRate = CInt(PortSelect.BaudRate.Text)
            Connect_To_Hardware()
        End If
        PortSelect.Close()
    End Sub

    Private Sub SizeTables(ByVal Bytes As Integer)
        Dim Bit As Integer
        Dim LastBit As Integer = Math.Max(Bytes, 0) * 8 - 1
        ReDim RPC_Inputs(LastBit)
        ReDim RPC_Outputs(LastBit)
        ReDim SentOutputs(LastBit)
        For Bit = 0 To LastBit
            RPC_Inputs(Bit) = 1
        Next
    End Sub

    ''' <summary>
    ''' Opens the port and asks the stack for input bit 0; no answer means no stack.
    ''' </summary>
    Public Function Connect_To_Hardware() As Boolean
        If IsConnected Then Return True
        Try
            Port = New SerialPort(PortName, BaudRate, Parity.None, 8, StopBits.One)
            Port.ReadTimeout = 1000
            Port.Open()
            Exchange(5, 0)
        Catch
            If Port IsNot Nothing AndAlso Port.IsOpen Then Port.Close()
            Return False
        End Try
        Dim Bit As Integer
        For Bit = 0 To SentOutputs.Length - 1
            SentOutputs(Bit) = -1
        Next
        IsConnected = True
        StopSync = False
        SyncThread = New Thread(AddressOf Synchronise)
        SyncThread.Name = "RPC Sync Thread"
        SyncThread.IsBackground = True
        SyncThread.Start()
        Return True
    End Function

    Public Sub Disconnect_Hardware()
        EndSyncThread()
        If Port IsNot Nothing AndAlso Port.IsOpen Then Port.Close()
        IsConnected = False
    End Sub

    Public Sub EndSyncThread()
        StopSync = True
        If SyncThread IsNot Nothing AndAlso SyncThread IsNot Thread.CurrentThread Then SyncThread.Join()
    End Sub

    ''' <summary>
    ''' While connected, sends every output that differs from what the stack holds and reads every
    ''' input. A stack that stops answering ends the connection.
    ''' </summary>
    Private Sub Synchronise()
        Dim Bit As Integer
        Try
            Do Until StopSync
                For Bit = 0 To RPC_Outputs.Length - 1
                    If RPC_Outputs(Bit) <> SentOutputs(Bit) Then
                        If RPC_Outputs(Bit) = 1 Then
                            SentOutputs(Bit) = Exchange(3, Bit)
                        Else
                            SentOutputs(Bit) = Exchange(4, Bit)
                        End If
                    End If
                Next
                For Bit = 0 To RPC_Inputs.Length - 1
                    RPC_Inputs(Bit) = Exchange(5, Bit)
                Next
                Thread.Sleep(50)
            Loop
        Catch
            Port.Close()
            IsConnected = False
        End Try
    End Sub

    Private Function Exchange(ByVal Type As Integer, ByVal Bit As Integer) As Integer
        Dim Message() As Byte = {CByte(Type), CByte(Bit \ 256), CByte(Bit Mod 256)}
        Dim Reply(3) As Byte
        Dim Count As Integer = 0
        Port.DiscardInBuffer()
        Port.Write(Message, 0, 3)
        Do While Count < 4
            Count += Port.Read(Reply, Count, 4 - Count)
        Loop
        If Reply(0) <> Message(0) Or Reply(1) <> Message(1) Or Reply(2) <> Message(2) Then
            Throw New System.IO.IOException("RPC stack answered out of step")
        End If
        Return Reply(3)
    End Function

    Public Function ReadBit(ByVal Bit As Integer) As Integer
        Return RPC_Inputs(Bit)
    End Function

    Public Sub SetBit(ByVal Bit As Integer)
        RPC_Outputs(Bit) = 1
    End Sub

    Public Sub ClearBit(ByVal Bit As Integer)
        RPC_Outputs(Bit) = 0
    End Sub

    ''' <summary>
    ''' Test Mode's stand-in for an input: False makes it 0 (on or occupied), True makes it 1.
    ''' </summary>
    Public Sub SimulateInput(ByVal Bit As Integer, ByVal Value As Boolean)
        If Not IsConnected Then RPC_Inputs(Bit) = If(Value, 1, 0)
    End Sub

End Class
