' STAND-IN for the RPC relay stack, the hardware that hangs on the program's RS232 port and that
' can't be had here. It holds 64 bytes of input bits and of output bits, makes a pseudo-terminal,
' links it as COM1 (or the path it is given) and answers the driver's messages there: three
' bytes, the type and the bit number's high and low byte; Type 3 sets an output bit, Type 4 clears
' one, Type 5 reads an input bit; each is answered with the same three bytes and the bit's value.
' Inputs are active low and start at 1 (off or clear).
' At its console: "low N" and "high N" set input bit N to 0 or 1, "show" prints the first bytes
' of both tables; every output that changes is printed as "Output N set" or "Output N cleared".
' Usage: mono RPCStack.exe [link path, default COM1] [bytes to show, default 4]
Imports System.Runtime.InteropServices

Module RPCStack

    Private Declare Function posix_openpt Lib "libc" (ByVal flags As Integer) As Integer
    Private Declare Function grantpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function unlockpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function ptsname Lib "libc" (ByVal fd As Integer) As IntPtr
    Private Declare Function open Lib "libc" (ByVal path As String, ByVal flags As Integer) As Integer
    Private Declare Function read Lib "libc" (ByVal fd As Integer, ByVal buffer() As Byte, ByVal count As IntPtr) As IntPtr
    Private Declare Function write Lib "libc" (ByVal fd As Integer, ByVal buffer() As Byte, ByVal count As IntPtr) As IntPtr
    Private Declare Function symlink Lib "libc" (ByVal target As String, ByVal linkpath As String) As Integer

    Private Const O_RDWR As Integer = 2
    Private Const O_NOCTTY As Integer = &H100
    Private Const Bits As Integer = 64 * 8

    Private Inputs(Bits - 1) As Integer
    Private Outputs(Bits - 1) As Integer
    Private Master As Integer

    Sub Main(ByVal args() As String)
        Dim LinkPath As String = If(args.Length > 0, args(0), "COM1")
        Dim ShowBytes As Integer = If(args.Length > 1, CInt(args(1)), 4)
        Dim Bit As Integer
        For Bit = 0 To Bits - 1
            Inputs(Bit) = 1
        Next

        Master = posix_openpt(O_RDWR Or O_NOCTTY)
        If Master < 0 OrElse grantpt(Master) <> 0 OrElse unlockpt(Master) <> 0 Then
            Console.WriteLine("Unable to make a pseudo-terminal")
            Environment.Exit(1)
        End If
        Dim Slave As String = Marshal.PtrToStringAnsi(ptsname(Master))
        ' Holding the slave open keeps the master readable while the driver is disconnected.
        Dim SlaveHold As Integer = open(Slave, O_RDWR Or O_NOCTTY)
        Diagnostics.Process.Start("stty", "-F " & Slave & " raw -echo").WaitForExit()
        IO.File.Delete(LinkPath)
        If symlink(Slave, LinkPath) <> 0 Then
            Console.WriteLine("Unable to link " & LinkPath)
            Environment.Exit(1)
        End If

        Dim Answer As New Thread(AddressOf AnswerDriver)
        Answer.IsBackground = True
        Answer.Start()
        Console.WriteLine("RPC stack stand-in ready on " & LinkPath & " (" & Slave & ")")

        Dim Line As String = Console.ReadLine()
        Do Until Line Is Nothing OrElse Line.Trim = "quit"
            Dim Words() As String = Line.Trim.Split(" "c)
            Try
                Select Case Words(0)
                    Case "low"
                        Inputs(CInt(Words(1))) = 0
                        Console.WriteLine("Input " & Words(1) & " low")
                    Case "high"
                        Inputs(CInt(Words(1))) = 1
                        Console.WriteLine("Input " & Words(1) & " high")
                    Case "show"
                        Console.WriteLine("Inputs  " & Table(Inputs, ShowBytes))
                        Console.WriteLine("Outputs " & Table(Outputs, ShowBytes))
                    Case Else
                        Console.WriteLine("Commands: low N, high N, show, quit")
                End Select
            Catch ex As Exception
                Console.WriteLine("Bits run from 0 to " & (Bits - 1))
            End Try
            Line = Console.ReadLine()
        Loop
        IO.File.Delete(LinkPath)
        Environment.Exit(0)
    End Sub

    ''' <summary>
    ''' Bit 0 of byte 0 first, a space between bytes.
    ''' </summary>
    Private Function Table(ByVal Values() As Integer, ByVal Bytes As Integer) As String
        Dim Text As New Text.StringBuilder
        Dim Bit As Integer
        For Bit = 0 To Bytes * 8 - 1
            If Bit > 0 And Bit Mod 8 = 0 Then Text.Append(" ")
            Text.Append(Values(Bit))
        Next
        Return Text.ToString
    End Function

    Private Sub AnswerDriver()
        Dim Message(2) As Byte
        Dim Count As Integer = 0
        Dim Buffer(0) As Byte
        Do
            If read(Master, Buffer, New IntPtr(1)).ToInt32 <> 1 Then
                Thread.Sleep(10)
                Continue Do
            End If
            Message(Count) = Buffer(0)
            Count += 1
            If Count = 3 Then
                Count = 0
                Dim Bit As Integer = Message(1) * 256 + Message(2)
                Dim Value As Integer = 0
                If Bit < Bits Then
                    Select Case Message(0)
                        Case 3, 4
                            Value = If(Message(0) = 3, 1, 0)
                            If Outputs(Bit) <> Value Then
                                Outputs(Bit) = Value
                                Console.WriteLine("Output " & Bit & If(Value = 1, " set", " cleared"))
                            End If
                        Case 5
                            Value = Inputs(Bit)
                    End Select
                End If
                Dim Reply() As Byte = {Message(0), Message(1), Message(2), CByte(Value)}
                write(Master, Reply, New IntPtr(4))
            End If
        Loop
    End Sub

End Module
