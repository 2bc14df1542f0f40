''' <summary>
''' Edits the track section at the grid cell CurrentX, CurrentY. UpdateForm loads any stored section
''' into TempObject and the controls, DetailsChanged copies each control edit back into TempObject,
''' and the create/update button validates TempObject before adding or updating the stored device.
''' The create/update and delete paths also keep the name index and registered RPC bits in step.
''' ObjectLocation is -1 when the cell is empty, which selects create instead of update and blocks
''' delete. formlock stops DetailsChanged from firing while UpdateForm fills the controls, and
''' UpdateTile tells the caller whether the tile must be redrawn.
''' </summary>
Public Class frmInsertTkSec
    Private ObjectType As Integer = DeviceType.TrackSection
    Private ObjectLocation As Integer = -1
    ''' <summary>
    ''' TempObject only holds the edits; on create a fresh TrackSection is built from its fields, so
    ''' this object itself is never stored.
    ''' </summary>
    Private TempObject As New TrackSection(CurrentX, CurrentY, CStr(143), False, -1)
    Public UpdateTile As Boolean = False
    Private formlock As Boolean = False
    Private Function GetTkSecDevice() As TrackSection
        Return CType(Data.GetDevice(CurrentX, CurrentY), TrackSection)
    End Function

    Private Sub CreateUpdateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CreateUpdateButton.Click
        If TempObject.Validate() Then
            If ObjectLocation = -1 Then
                ' Create New Object
                ObjectLocation = CInt(Data.Devices(ObjectType).Add(New TrackSection(CurrentX, CurrentY, TempObject.TkName, TempObject.TC, TempObject.TCInputBit)))
                ' Slot 0 holds the device type and slot 1 its position in that type's list; both
                ' must be set before GetDevice can find the section at this cell.
                Data.DeviceIndex(CurrentX, CurrentY, 0) = ObjectType
                Data.DeviceIndex(CurrentX, CurrentY, 1) = ObjectLocation
                Data.NameIndex.Add(TempObject.TkName, MakePoint(CurrentX, CurrentY))

                If TempObject.TCInputBit <> -1 Then Data.RegisterRPCBit(TempObject.TCInputBit)
            Else
                ' Update Existing Object
                If GetTkSecDevice.TkName <> TempObject.TkName Then
                    ' The old name's entry is removed before the new one is added, so a rename
                    ' leaves exactly one name entry for this cell.
                    Data.NameIndex.Remove(GetTkSecDevice.TkName)
                    Data.NameIndex.Add(TempObject.TkName, MakePoint(CurrentX, CurrentY))
                End If
                ' A value of -1 means no bit and is never registered or deregistered, so changing
                ' from 5 to -1 only deregisters 5.
                If GetTkSecDevice.TCInputBit <> TempObject.TCInputBit Then
                    If GetTkSecDevice.TCInputBit <> -1 Then Data.DeRegisterRPCBit(GetTkSecDevice.TCInputBit)
                    If TempObject.TCInputBit <> -1 Then Data.RegisterRPCBit(TempObject.TCInputBit)
                End If
                ' This runs last because the checks above read the stored device's old values
                ' through GetTkSecDevice.
                GetTkSecDevice.UpdateDetails(TempObject.TkName, TempObject.TC, TempObject.TCInputBit)
            End If
            Data.DisplayDataErrors()
            UpdateTile = True
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
    Private Sub DeleteButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        DeleteObject()
    End Sub
    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelBut.Click
        UpdateTile = False
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Public Sub DeleteObject()
        If ObjectLocation <> -1 Then
            Dim myTkSec As TrackSection = CType(Data.GetDevice(CurrentX, CurrentY), TrackSection)
            If Not myTkSec.AttachedTrackElements Then
                ' The name and bit are read from the stored device, so they are released before
                ' the cell's index is cleared below.
                Data.NameIndex.Remove(GetTkSecDevice.TkName)
                If GetTkSecDevice.TCInputBit <> -1 Then Data.DeRegisterRPCBit(GetTkSecDevice.TCInputBit)
                Data.Devices(ObjectType).RemoveAt(ObjectLocation)
                Data.DeviceIndex(CurrentX, CurrentY, 0) = -1
                Data.RemoveFromIndex(ObjectType, ObjectLocation)
                Data.DisplayDataErrors()
                UpdateTile = True
                Me.DialogResult = DialogResult.OK
            Else
                MessageBox.Show("Can Not Delete while Track Elements still reference this Track Section", mrcc)
            End If
        Else
            MessageBox.Show("No Object Selected - Can not Delete", mrcc)
        End If

    End Sub
    Public Sub UpdateForm()
        XPos.Text = CStr(CurrentX)
        YPos.Text = CStr(CurrentY)
        If Data.GetDeviceType(CurrentX, CurrentY) = -1 Then
            ObjectLocation = -1
        Else
            ObjectLocation = Data.GetDeviceLocation(CurrentX, CurrentY)
            ' Edits start from a copy of the stored values, so an unchanged field keeps its
            ' current value.
            TempObject.UpdateDetails(GetTkSecDevice.TkName, GetTkSecDevice.TC, GetTkSecDevice.TCInputBit)
            formlock = True
            TkSecID.Text = TempObject.TkName
            If TempObject.TC Then
                HasTC.CheckState = CheckState.Checked
            Else
                HasTC.CheckState = CheckState.Unchecked
            End If
            RPCBitRef.Text = CStr(TempObject.TCInputBit)
            formlock = False
        End If
    End Sub
    Private Sub OnlyNumbers(ByVal sender As System.Object, _
      ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
      RPCBitRef.KeyPress

        Dim str As String = "1234567890" + "-"

        ' Character code 8 is backspace, which is always allowed; any other key that is not a
        ' digit or minus is discarded and the field is reset to -1.
        If Asc(e.KeyChar) <> 8 Then
            If InStr(str, e.KeyChar) = 0 Then
                e.Handled = True
                RPCBitRef.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", mrcc)
            End If
        End If
    End Sub
    Private Sub DetailsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TkSecID.TextChanged, RPCBitRef.TextChanged, HasTC.CheckedChanged
        If Not formlock Then
            Dim tRPC As String
            ' Empty, negative or unparseable text becomes -1; for example "12" gives 12, while "-"
            ' or "-5" gives -1.
            If RPCBitRef.Text = "" Or RPCBitRef.Text.StartsWith("-") Or Not Integer.TryParse(RPCBitRef.Text, Nothing) Then
                tRPC = "-1"
            Else
                tRPC = RPCBitRef.Text
            End If
            TempObject.UpdateDetails(TkSecID.Text, HasTC.Checked, Convert.ToInt32(tRPC))
        End If
    End Sub
End Class
