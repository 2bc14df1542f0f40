Partial Public Class frmInsertMisc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used both as the index into Startup.Data.Devices and as the value stored in slot 0 of
    ''' DeviceIndex for a new device.
    ''' </summary>
    Private ObjectType As Integer = DeviceType.Misc
    ''' <summary>
    ''' Holds -1 while the current cell has no device. Otherwise it holds the device's position in
    ''' Devices(ObjectType), set by UpdateForm or by a create.
    ''' </summary>
    Private ObjectLocation As Integer = -1
    ''' <summary>
    ''' Set at construction, so it holds the cell current when the form is created.
    ''' </summary>
    Private TempObject As New StaticMisc(DisplayLimits.CurrentX, DisplayLimits.CurrentY, "", 0, -1)
    ''' <summary>
    ''' Set True after a create, update or delete and False on cancel, so the caller can tell
    ''' whether the cell's tile needs redrawing.
    ''' </summary>
    Public UpdateTile As Boolean = False
    ''' <summary>
    ''' True only while UpdateForm fills the controls. Without it, setting ID.Text would fire
    ''' DetailsChanged and overwrite TempObject's bit reference with the stale text still in
    ''' RPCBitRef1.
    ''' </summary>
    Private formlock As Boolean = False

#Region " Windows Form Designer generated code "

	''' <summary>
	''' The type buttons and CreateUpdateButton are wired here with AddHandler. Delete, Cancel, the
	''' key filter and the text handlers use Handles clauses instead.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		AddHandler RadioButton1.CheckedChanged, AddressOf RadioButton1_CheckedChanged
		AddHandler RadioButton5.CheckedChanged, AddressOf RadioButton5_CheckedChanged
		AddHandler RadioButton9.CheckedChanged, AddressOf RadioButton9_CheckedChanged
		AddHandler CreateUpdateButton.Click, AddressOf CreateUpdateButton_Click
		AddHandler RadioButton4.CheckedChanged, AddressOf RadioButton4_CheckedChanged
		AddHandler RadioButton3.CheckedChanged, AddressOf RadioButton3_CheckedChanged
		AddHandler RadioButton2.CheckedChanged, AddressOf RadioButton2_CheckedChanged
		AddHandler RadioButton8.CheckedChanged, AddressOf RadioButton8_CheckedChanged
		AddHandler RadioButton7.CheckedChanged, AddressOf RadioButton7_CheckedChanged
		AddHandler RadioButton6.CheckedChanged, AddressOf RadioButton6_CheckedChanged
		AddHandler RadioButton11.CheckedChanged, AddressOf RadioButton11_CheckedChanged
		AddHandler RadioButton10.CheckedChanged, AddressOf RadioButton10_CheckedChanged

	End Sub

#End Region


    ''' <summary>
    ''' Looks the device up again on every call, so the result depends on DisplayLimits.CurrentX and
    ''' CurrentY staying on this form's cell.
    ''' </summary>
    Private Function GetMiscDevice() As StaticMisc

        ' CType throws if the device at this cell is not a StaticMisc. Nothing passes through.
        Return CType(Startup.Data.GetDevice(DisplayLimits.CurrentX, DisplayLimits.CurrentY), StaticMisc)

    End Function

    Private Function MiscID(ByVal Misc As StaticMisc) As String

        ' The ID is read through the IMisc interface rather than through a StaticMisc member.
        Return CType(Misc, IMisc).ID

    End Function

    ''' <summary>
    ''' The type buttons in type code order: Switch, Control 1 to 4, LED 5 to 8, A Button, Hidden.
    ''' </summary>
    Private Function TypeButtons() As RadioButton()

        ' The array position is the type code, so this order must match the codes. For example,
        ' RadioButton5 is at index 4, so checking it gives TypeCode 4, and TypeCode 4 checks
        ' RadioButton5.
        Return New RadioButton() {RadioButton1, RadioButton2, RadioButton3, RadioButton4, RadioButton5, RadioButton6, _
            RadioButton7, RadioButton8, RadioButton9, RadioButton10, RadioButton11}

    End Function

    Private Sub CreateUpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' If validation fails nothing is written and DialogResult is not set, so the form stays
        ' open for correction.
        If TempObject.Validate() Then
            ' A new StaticMisc is built from TempObject's values rather than adding TempObject
            ' itself, so TempObject stays the form's working copy.
            If ObjectLocation = -1 Then
                ' Create New Object
                ObjectLocation = CInt(Startup.Data.Devices(ObjectType).Add(New StaticMisc(DisplayLimits.CurrentX, DisplayLimits.CurrentY, _
                    MiscID(TempObject), TempObject.TypeCode, TempObject.RPCRef)))
                ' Slot 0 of the cell's DeviceIndex entry holds the device type and slot 1 holds
                ' its position in that type's list.
                Startup.Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 0) = ObjectType
                Startup.Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 1) = ObjectLocation
                ' NameIndex maps the device ID to the cell's point.
                Startup.Data.NameIndex.Add(MiscID(TempObject), MakePoint(DisplayLimits.CurrentX, DisplayLimits.CurrentY))
                ' A bit reference of -1 means there is no bit, so nothing is registered.
                If TempObject.RPCRef <> -1 Then Startup.Data.RegisterRPCBit(TempObject.RPCRef)
            Else
                ' Update Existing Object: an old name or bit that changed is released first
                If MiscID(GetMiscDevice) <> MiscID(TempObject) Then
                    Startup.Data.NameIndex.Remove(MiscID(GetMiscDevice))
                    Startup.Data.NameIndex.Add(MiscID(TempObject), MakePoint(DisplayLimits.CurrentX, DisplayLimits.CurrentY))
                End If
                ' The old and new values are compared here because GetMiscDevice still returns the
                ' stored values until UpdateDetails runs below.
                If GetMiscDevice.RPCRef <> TempObject.RPCRef Then
                    If GetMiscDevice.RPCRef <> -1 Then Startup.Data.DeRegisterRPCBit(GetMiscDevice.RPCRef)
                    If TempObject.RPCRef <> -1 Then Startup.Data.RegisterRPCBit(TempObject.RPCRef)
                End If
                ' This must come after the name and bit changes. Once the stored device is
                ' updated, the old ID and bit can no longer be read for release.
                GetMiscDevice.UpdateDetails(MiscID(TempObject), TempObject.TypeCode, TempObject.RPCRef)
            End If
            Startup.Data.DisplayDataErrors()
            UpdateTile = True
            ' Setting DialogResult closes the form when it is shown modally.
            Me.DialogResult = DialogResult.OK
        End If

    End Sub

    Public Sub DeleteObject()

        ' The name and bit are released while the device can still be fetched, before RemoveAt
        ' takes it out of the list.
        If ObjectLocation <> -1 Then
            Startup.Data.NameIndex.Remove(MiscID(GetMiscDevice))
            If GetMiscDevice.RPCRef <> -1 Then Startup.Data.DeRegisterRPCBit(GetMiscDevice.RPCRef)
            Startup.Data.Devices(ObjectType).RemoveAt(ObjectLocation)
            ' Clearing slot 0 to -1 marks the cell as holding no device type. Slot 1 is left as it
            ' was.
            Startup.Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 0) = -1
            Startup.Data.RemoveFromIndex(ObjectType, ObjectLocation)
            Startup.Data.DisplayDataErrors()
            UpdateTile = True
            Me.DialogResult = DialogResult.OK
        Else
            ' ObjectLocation is -1 when UpdateForm found no device at the cell, so there is
            ' nothing to delete.
            MessageBox.Show("No Object Selected - Can not Delete", mrcc)
        End If

    End Sub

    Public Sub UpdateForm()

        XPos.Text = CStr(DisplayLimits.CurrentX)
        YPos.Text = CStr(DisplayLimits.CurrentY)
        ' For an empty cell only ObjectLocation is reset. The controls and TempObject keep
        ' whatever they held before.
        If Startup.Data.GetDeviceType(DisplayLimits.CurrentX, DisplayLimits.CurrentY) = -1 Then
            ObjectLocation = -1
        Else
            ObjectLocation = Startup.Data.GetDeviceLocation(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
            ' Edits are made on TempObject, a copy of the stored device's details. The stored
            ' device changes only when Create/Update succeeds.
            TempObject.UpdateDetails(MiscID(GetMiscDevice), GetMiscDevice.TypeCode, GetMiscDevice.RPCRef)
            formlock = True
            ID.Text = MiscID(TempObject)
            ' TypeCode is used directly as an array index, so it must lie between 0 and 10.
            ' Checking the button fires CheckedChanged, which formlock suppresses.
            TypeButtons()(TempObject.TypeCode).Checked = True
            RPCBitRef1.Text = CStr(TempObject.RPCRef)
            formlock = False
        End If

    End Sub

    Private Sub TypeChanged(ByVal sender As System.Object)

        ' CheckedChanged fires for both the button being cleared and the one being set. Testing
        ' Checked keeps only the newly set button.
        If Not formlock And CType(sender, RadioButton).Checked Then
            ' The type code comes from the sender's position in TypeButtons. Choosing
            ' RadioButton11, for example, stores 10.
            TempObject.UpdateDetails(MiscID(TempObject), Array.IndexOf(TypeButtons(), sender), TempObject.RPCRef)
        End If

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TypeChanged(sender)
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TypeChanged(sender)
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TypeChanged(sender)
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TypeChanged(sender)
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TypeChanged(sender)
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TypeChanged(sender)
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TypeChanged(sender)
    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TypeChanged(sender)
    End Sub

    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TypeChanged(sender)
    End Sub

    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TypeChanged(sender)
    End Sub

    Private Sub RadioButton11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TypeChanged(sender)
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click

        DeleteObject()

    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBut.Click

        ' Cancel leaves the stored device and indexes untouched, so no tile update is requested.
        UpdateTile = False
        Me.DialogResult = DialogResult.Cancel

    End Sub

    Private Sub OnlyNumbers(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef1.KeyPress

        ' ******************************************************************************************************************
        'WORK OUT IF KEY PRESSED WAS BACKSPACE AND IF IT WAS, ALLOW IT- OTHERWISE RESTRICT KEY TO NUMBERS ONLY
        ' ******************************************************************************************************************

        Dim acceptableKeys As String = "1234567890-"

        ' Character code 8 is backspace, which is let through so digits can be deleted.
        If Asc(e.KeyChar) <> 8 Then
            ' A rejected key also resets the whole field to "-1", throwing away what was typed.
            ' That change fires TextChanged, so TempObject gets -1 too.
            If InStr(acceptableKeys, e.KeyChar) = 0 Then
                ' Marking the event as handled stops the rejected character from reaching the text
                ' box.
                e.Handled = True
                RPCBitRef1.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", mrcc)
            End If
        End If

    End Sub

    ''' <summary>
    ''' One handler serves both text boxes, so each change re-reads both fields.
    ''' </summary>
    Private Sub DetailsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ID.TextChanged, RPCBitRef1.TextChanged

        If formlock = False Then
            ' Text that is not a valid Integer also becomes "-1". For example, pasted "abc" or
            ' "99999999999", which overflows Integer, is stored as -1, while "12" is kept as 12.
            Dim rpc As String
            ' An empty field, or any text starting with "-" (including "-" alone or "-5"), is
            ' stored as "-1", meaning no bit reference.
            If RPCBitRef1.Text = "" Or RPCBitRef1.Text.StartsWith("-") Or Not Integer.TryParse(RPCBitRef1.Text, Nothing) Then : rpc = "-1" : Else : rpc = RPCBitRef1.Text : End If
            ' Only the ID and bit reference change here. The type code is kept.
            TempObject.UpdateDetails(ID.Text, TempObject.TypeCode, rpc)
        End If

    End Sub

End Class
