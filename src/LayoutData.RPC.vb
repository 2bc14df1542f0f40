' Checks RPC bit numbers against the configured byte count and counts how many devices use each
' bit, keeping the highest bit in use current. RegisterRPCBit and DeRegisterRPCBit calls must pair
' up for these counts to stay right.
Partial Public Class LayoutData


#Region " RPC Parameters "

    Public MaxRPCBytes As Integer = -1 ' The number of bytes configured as the RPC Size
    Private HighestUsedRPCBit As Integer = 0 ' The Highest bit used in all devices in the system

#End Region

#Region " RPC Assignment Checking "

#Region " Manipulate the Register "

    Private RPCRegister As New SortedList(20) ' Counts the Number of times each RPC Bit has been used

    Public Function ValidateRPCBit(ByVal bit As Integer) As Boolean
        If MaxRPCBytes = -1 Then
            MessageBox.Show("You must Enter the RPC Configuration before assigning Bits", mrcc)
            Return False
        End If
        ' With MaxRPCBytes of 2 the valid bits are 0 to 15, so 16 is refused. Negative bits pass
        ' this check.
        If bit > (MaxRPCBytes * 8 - 1) Then
            MessageBox.Show("Only Bits between 0 and " & MaxRPCBytes * 8 - 1 & _
            " are available with current RPC Configuration." & vbNewLine & _
            "Alter RPC Configuration if this is not correct.", mrcc)
            Return False
        End If
        Return True
    End Function

    Public Sub RegisterRPCBit(ByVal Bit As Integer)
        If RPCRegister.ContainsKey(Bit) Then
            RPCRegister.Item(Bit) += 1
        Else
            RPCRegister.Add(Bit, 1)
            If Bit > HighestUsedRPCBit Then HighestUsedRPCBit = Bit
        End If
    End Sub

    Public Sub DeRegisterRPCBit(ByVal bit As Integer)
        If RPCRegister.Item(bit) = 1 Then
            RPCRegister.Remove(bit)
            If HighestUsedRPCBit = bit Then
                If RPCRegister.Count = 0 Then
                    HighestUsedRPCBit = 0
                Else
                    ' Keys are integers in ascending order, so the last key is the highest bit
                    ' still in use, e.g. with bits 3 and 9 registered, removing 9 leaves 3.
                    HighestUsedRPCBit = CInt(RPCRegister.GetKey(RPCRegister.Count - 1))
                End If
            End If
        Else
            RPCRegister.Item(bit) -= 1
        End If
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Gives 0 both when no bit is registered and when bit 0 is the only one.
    ''' </summary>
    Public ReadOnly Property GetHighestAddress() As Integer
        Get
            Return HighestUsedRPCBit
        End Get
    End Property

#End Region

#End Region

End Class
