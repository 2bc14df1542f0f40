''' <summary>
''' Edits the MiscOutput device at grid cell CurrentX, CurrentY through a working copy, TempObject,
''' which the change handlers keep up to date as the user edits. UpdateForm must run first: it sets
''' ObjectLocation and, for an occupied cell, copies the stored device into TempObject and the
''' controls while formlock holds the handlers off. CreateUpdateButton_Click validates TempObject
''' and then either adds a new device to Startup.Data with its index, name and bit entries, or
''' updates the stored device in place. DeleteObject undoes those same entries, and UpdateTile
''' reports whether anything was written.
''' </summary>
Public Class frmInsertMiscOutput
    Private ObjectType As Integer = DeviceType.MiscOP
    ''' <summary>
    ''' -1 means the cell has no device, so CreateUpdateButton_Click creates one and DeleteObject
    ''' refuses; otherwise it is the device's position in Devices(ObjectType).
    ''' </summary>
    Private ObjectLocation As Integer = -1
    ''' <summary>
    ''' Built when the form is constructed, so it takes CurrentX and CurrentY as they are at that
    ''' moment.
    ''' </summary>
    Private TempObject As New MiscOutput(CurrentX, CurrentY, "", 0, -1, True, False, -1, "", "", False, -1, "", "", False, -1, "", "", False, -1, "", "", False, -1, "", "")
    ''' <summary>
    ''' Set True after a create, update or delete and False on cancel.
    ''' </summary>
    Public UpdateTile As Boolean = False
    ''' <summary>
    ''' True only while UpdateForm is loading controls, so the change handlers leave TempObject
    ''' alone.
    ''' </summary>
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
        ' Looks the cell up again on every call and returns the stored device itself, not
        ' TempObject.
        Return Startup.Data.GetDevice(CurrentX, CurrentY)
    End Function

    ''' <summary>
    ''' Copies Source's details into Target with the given type code, AND flag and the five line
    ''' device types; Source and Target may be the same device.
    ''' </summary>
    Private Sub CopyDetails(ByVal Source As MiscOutput, ByVal Target As MiscOutput, ByVal TypeCode As Integer, ByVal AndTF As Boolean, ByVal Types() As Integer)
        With Source
            ' The ID is read through IMisc, and the type code, AND flag and line types come from
            ' the arguments. When Source and Target are the same device, every other field is
            ' written back unchanged.
            Target.UpdateDetails(CType(Source, IMisc).ID, TypeCode, .RPCRef, AndTF, _
                .ILActiveChks1, Types(0), .ILDeviceIDs1, .ILConditions1, .ILActiveChks2, Types(1), .ILDeviceIDs2, .ILConditions2, _
                .ILActiveChks3, Types(2), .ILDeviceIDs3, .ILConditions3, .ILActiveChks4, Types(3), .ILDeviceIDs4, .ILConditions4, _
                .ILActiveChks5, Types(4), .ILDeviceIDs5, .ILConditions5)
        End With
    End Sub

    Private Function LineTypes(ByVal Misc As MiscOutput) As Integer()
        ' A new array on each call, so a caller can change one entry without touching TempObject
        ' until CopyDetails runs.
        Return New Integer() {Misc.ILDeviceTypes1, Misc.ILDeviceTypes2, Misc.ILDeviceTypes3, Misc.ILDeviceTypes4, Misc.ILDeviceTypes5}
    End Function

    ''' <summary>
    ''' The symbol buttons in type code order: LED codes 0 to 3, Hidden 4.
    ''' </summary>
    Private Function SymbolButtons() As RadioButton()
        ' A button's position equals its type code: UpdateForm indexes by TypeCode, and
        ' SymbolChanged uses Array.IndexOf to go back; RedLEDButton sits at 2, so it is code 2.
        Return New RadioButton() {GreyLEDButton, GreenLEDButton, RedLEDButton, YellowLEDButton, HiddenButton}
    End Function

    Private Sub CreateUpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' If validation fails, nothing is written and the form stays open.
        If TempObject.Validate() Then
            Dim MiscID As String = CType(TempObject, IMisc).ID
            If ObjectLocation = -1 Then
                ' Create New Object
                Dim NewMisc As New MiscOutput(CurrentX, CurrentY, "", 0, -1, True, False, -1, "", "", False, -1, "", "", False, -1, "", "", False, -1, "", "", False, -1, "", "")
                CopyDetails(TempObject, NewMisc, TempObject.TypeCode, TempObject.ILAndTF, LineTypes(TempObject))
                ' The position returned by Add goes into DeviceIndex slot 1, beside the type in
                ' slot 0; together they are what locates the device from its cell.
                ObjectLocation = CInt(Startup.Data.Devices(ObjectType).Add(NewMisc))
                Startup.Data.DeviceIndex(CurrentX, CurrentY, 0) = ObjectType
                Startup.Data.DeviceIndex(CurrentX, CurrentY, 1) = ObjectLocation
                ' NameIndex maps the ID to the cell, so a changed ID needs its key replaced.
                Startup.Data.NameIndex.Add(MiscID, MakePoint(CurrentX, CurrentY))
                If TempObject.RPCRef <> -1 Then Startup.Data.RegisterRPCBit(TempObject.RPCRef)
            Else
                ' Update Existing Object: an old name or bit that changed is released first
                If CType(GetMiscDevice, IMisc).ID <> MiscID Then
                    Startup.Data.NameIndex.Remove(CType(GetMiscDevice, IMisc).ID)
                    Startup.Data.NameIndex.Add(MiscID, MakePoint(CurrentX, CurrentY))
                End If
                ' Only a changed bit is touched: 12 to -1 deregisters 12, 12 to 12 does nothing,
                ' and -1 always means no bit.
                If GetMiscDevice.RPCRef <> TempObject.RPCRef Then
                    If GetMiscDevice.RPCRef <> -1 Then Startup.Data.DeRegisterRPCBit(GetMiscDevice.RPCRef)
                    If TempObject.RPCRef <> -1 Then Startup.Data.RegisterRPCBit(TempObject.RPCRef)
                End If
                CopyDetails(TempObject, GetMiscDevice, TempObject.TypeCode, TempObject.ILAndTF, LineTypes(TempObject))
            End If
            ' Runs for both the create and update branches.
            Startup.Data.DisplayDataErrors()
            UpdateTile = True
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Public Sub DeleteObject()
        If ObjectLocation <> -1 Then
            ' Name and bit are read from the stored device before RemoveAt takes it out of the
            ' list.
            Startup.Data.NameIndex.Remove(CType(GetMiscDevice, IMisc).ID)
            If GetMiscDevice.RPCRef <> -1 Then Startup.Data.DeRegisterRPCBit(GetMiscDevice.RPCRef)
            Startup.Data.Devices(ObjectType).RemoveAt(ObjectLocation)
            ' Slot 0 set to -1 marks the cell empty, the same value UpdateForm tests through
            ' GetDeviceType.
            Startup.Data.DeviceIndex(CurrentX, CurrentY, 0) = -1
            Startup.Data.RemoveFromIndex(ObjectType, ObjectLocation)
            Startup.Data.DisplayDataErrors()
            UpdateTile = True
            Me.DialogResult = DialogResult.OK
        Else
            ' mrcc is used as the message box caption.
            MessageBox.Show("No Object Selected - Can not Delete", mrcc)
        End If
    End Sub

    Public Sub UpdateForm()
        XPos.Text = CStr(CurrentX)
        YPos.Text = CStr(CurrentY)
        ' For an empty cell, TempObject and the controls keep whatever they already held, and the
        ' next create uses those values.
        If Startup.Data.GetDeviceType(CurrentX, CurrentY) = -1 Then
            ObjectLocation = -1
        Else
            ObjectLocation = Startup.Data.GetDeviceLocation(CurrentX, CurrentY)
            ' Copies the stored device into TempObject, so edits stay off the stored device until
            ' Create/Update.
            CopyDetails(GetMiscDevice, TempObject, GetMiscDevice.TypeCode, GetMiscDevice.ILAndTF, LineTypes(GetMiscDevice))
            ' Each assignment below raises a change event. Unlocked, setting ID.Text would make
            ' DetailsChanged read the other controls while they still hold old values and write
            ' those into TempObject before ShowLine reads it.
            formlock = True
            ID.Text = CType(TempObject, IMisc).ID
            RPCBitRef1.Text = CStr(TempObject.RPCRef)
            ' A TypeCode outside 0 to 4 has no button and throws here.
            SymbolButtons()(TempObject.TypeCode).Checked = True
            AndButton.Checked = TempObject.ILAndTF
            OrButton.Checked = Not TempObject.ILAndTF
            ShowLine(Line1ActiveChk, Line1DeviceType, Line1DeviceID, Line1Condition, TempObject.ILActiveChks1, TempObject.ILDeviceTypes1, TempObject.ILDeviceIDs1, TempObject.ILConditions1)
            ShowLine(Line2ActiveChk, Line2DeviceType, Line2DeviceID, Line2Condition, TempObject.ILActiveChks2, TempObject.ILDeviceTypes2, TempObject.ILDeviceIDs2, TempObject.ILConditions2)
            ShowLine(Line3ActiveChk, Line3DeviceType, Line3DeviceID, Line3Condition, TempObject.ILActiveChks3, TempObject.ILDeviceTypes3, TempObject.ILDeviceIDs3, TempObject.ILConditions3)
            ShowLine(Line4ActiveChk, Line4DeviceType, Line4DeviceID, Line4Condition, TempObject.ILActiveChks4, TempObject.ILDeviceTypes4, TempObject.ILDeviceIDs4, TempObject.ILConditions4)
            ShowLine(Line5ActiveChk, Line5DeviceType, Line5DeviceID, Line5Condition, TempObject.ILActiveChks5, TempObject.ILDeviceTypes5, TempObject.ILDeviceIDs5, TempObject.ILConditions5)
            ' Nothing fired during loading reached TempObject, so it still matches the stored
            ' device.
            formlock = False
        End If
    End Sub

    Private Sub ShowLine(ByVal Active As CheckBox, ByVal TypeList As ComboBox, ByVal DeviceID As TextBox, ByVal Condition As ComboBox, _
      ByVal ActiveTF As Boolean, ByVal TypeCode As Integer, ByVal ID As String, ByVal Cond As String)
        Dim Index As Integer
        Active.Checked = ActiveTF
        ' Picks the last entry whose type matches and leaves the selection unchanged when none
        ' does; type 15 selects entry 5, and -1 matches the blank entry 0.
        For Index = 0 To TypeList.Items.Count - 1
            If ListDeviceType(Index) = TypeCode Then TypeList.SelectedIndex = Index
        Next
        DeviceID.Text = ID
        ' IndexOf gives -1 for an unknown condition text, which clears the selection.
        Condition.SelectedIndex = Condition.Items.IndexOf(Cond)
    End Sub

    Private Sub LineTypeChanged(ByVal Line As Integer, ByVal TypeList As ComboBox)
        If Not formlock Then
            Dim Types() As Integer = LineTypes(TempObject)
            Types(Line - 1) = ListDeviceType(TypeList.SelectedIndex)
            CopyDetails(TempObject, TempObject, TempObject.TypeCode, TempObject.ILAndTF, Types)
        End If
    End Sub

    Private Sub Line1DeviceType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LineTypeChanged(1, Line1DeviceType)
    End Sub

    Private Sub Line2DeviceType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LineTypeChanged(2, Line2DeviceType)
    End Sub

    Private Sub Line3DeviceType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LineTypeChanged(3, Line3DeviceType)
    End Sub

    Private Sub Line4DeviceType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LineTypeChanged(4, Line4DeviceType)
    End Sub

    Private Sub Line5DeviceType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LineTypeChanged(5, Line5DeviceType)
    End Sub

    Private Sub AndButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The flag is always taken from AndButton, so OR is stored as False.
        If Not formlock Then CopyDetails(TempObject, TempObject, TempObject.TypeCode, AndButton.Checked, LineTypes(TempObject))
    End Sub

    Private Sub SymbolChanged(ByVal sender As System.Object)
        ' Both the button losing the check and the one gaining it raise CheckedChanged; only the
        ' newly checked one is acted on.
        If Not formlock And CType(sender, RadioButton).Checked Then
            ' Array.IndexOf turns the sender into its type code, e.g. YellowLEDButton gives 3.
            CopyDetails(TempObject, TempObject, Array.IndexOf(SymbolButtons(), sender), TempObject.ILAndTF, LineTypes(TempObject))
        End If
    End Sub

    Private Sub GreyLEDButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SymbolChanged(sender)
    End Sub

    Private Sub GreenLEDButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SymbolChanged(sender)
    End Sub

    Private Sub RedLEDButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SymbolChanged(sender)
    End Sub

    Private Sub YellowLEDButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SymbolChanged(sender)
    End Sub

    Private Sub HiddenButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SymbolChanged(sender)
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        DeleteObject()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBut.Click
        UpdateTile = False
        ' Hidden rather than closed, so the form and TempObject stay alive for the caller.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub OnlyNumbers(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef1.KeyPress
        ' Digits and "-"; InStr returns 0 for any key not in this string.
        Dim strNumbers As String = "1234567890-"
        ' Backspace (code 8) is always let through so the user can still delete characters.
        If Not (Asc(e.KeyChar) = 8) Then
            If InStr(strNumbers, e.KeyChar) = 0 Then
                ' Any other key outside the digits and "-" is dropped, and the whole address
                ' resets to -1.
                e.Handled = True
                ' The text change raises DetailsChanged, so TempObject gets -1 as well.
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
            If RPCBitRef1.Text = "" Or RPCBitRef1.Text.StartsWith("-") Or Not Integer.TryParse(RPCBitRef1.Text, Nothing) Then
                Ref = "-1"
            Else
                Ref = RPCBitRef1.Text
            End If
            ' The type code, AND/OR flag and the five device types are passed back unchanged from
            ' TempObject; only IDs, active flags, conditions and the address come from the
            ' controls here.
            TempObject.UpdateDetails(ID.Text, TempObject.TypeCode, CInt(Ref), TempObject.ILAndTF, Line1ActiveChk.Checked, TempObject.ILDeviceTypes1, Line1DeviceID.Text, Line1Condition.Text, Line2ActiveChk.Checked, TempObject.ILDeviceTypes2, Line2DeviceID.Text, Line2Condition.Text, Line3ActiveChk.Checked, TempObject.ILDeviceTypes3, Line3DeviceID.Text, Line3Condition.Text, Line4ActiveChk.Checked, TempObject.ILDeviceTypes4, Line4DeviceID.Text, Line4Condition.Text, Line5ActiveChk.Checked, TempObject.ILDeviceTypes5, Line5DeviceID.Text, Line5Condition.Text)
        End If
    End Sub

    ''' <summary>
    ''' The device type of an entry in a line's device type list, 15 for a route. The blank entry 0
    ''' and any other index give -1.
    ''' </summary>
    Private Function ListDeviceType(ByVal ListIndex As Integer) As Integer
        Dim TypeCode As Integer
        Select Case ListIndex
            Case 1
                TypeCode = DeviceType.Signal2
            Case 2
                TypeCode = DeviceType.Signal3
            Case 3
                TypeCode = DeviceType.Signal4
            Case 4
                TypeCode = DeviceType.Shunt
            Case 5
                ' The route has no DeviceType name here and is given as the literal 15.
                TypeCode = 15
            Case 6
                TypeCode = DeviceType.Points
            Case 7
                TypeCode = DeviceType.TrackSection
            Case 8
                TypeCode = DeviceType.Misc
            Case Else
                TypeCode = -1
        End Select
        Return TypeCode
    End Function
End Class
