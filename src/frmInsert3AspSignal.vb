''' <summary>
''' Provides a dialog that creates, edits or deletes a three-aspect signal at the grid position
''' CurrentX, CurrentY. UpdateForm loads any stored device at that position into TempObject, a
''' working copy that the change handlers and radio buttons keep in step with the controls. Nothing
''' in Data changes until CreateUpdateButton_Click or DeleteObject runs. On commit the code either
''' adds a new device and indexes it by position and name, or updates the stored device after
''' reconciling the name index, RPC bit registrations and route links against its old values.
''' formlock silences the change handlers while UpdateForm fills the controls, and UpdateTile tells
''' the caller whether the tile must be redrawn.
''' </summary>
Public Class frmInsert3AspSignal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the list inside Data.Devices that holds these signals, and is the value written into
    ''' DeviceIndex slot 0.
    ''' </summary>
    Private ObjectType As Integer = DeviceType.Signal3
    ''' <summary>
    ''' Index of the edited device within Data.Devices(ObjectType); -1 means no device at this
    ''' position, so create adds a new one and delete refuses.
    ''' </summary>
    Private ObjectLocation As Integer = -1
    ''' <summary>
    ''' Scratch signal with all three RPC bits at -1 and an empty route list; edits collect here and
    ''' reach the stored device only on commit.
    ''' </summary>
    Private TempObject As Signal3Aspect = New Signal3Aspect(DisplayLimits.CurrentX, DisplayLimits.CurrentY, "", 0, 0, False, -1, -1, -1, _
            New ArrayList(1), "", "", False)
    ''' <summary>
    ''' Set True after a successful create, update or delete and False on cancel, so the caller
    ''' knows whether to redraw.
    ''' </summary>
    Public UpdateTile As Boolean = False

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region
    ''' <summary>
    ''' Looks the stored device up again on every call, so any read made before UpdateDetails sees
    ''' the old values and any read made after sees the new ones.
    ''' </summary>
    Private Function Get3AspSigDevice() As Signal3Aspect
        Get3AspSigDevice = CType(Data.GetDevice(CurrentX, CurrentY), Signal3Aspect)
    End Function

    Private Sub CreateUpdateButton_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles CreateUpdateButton.Click
        ' If validation fails nothing is written and the dialog stays open.
        If TempObject.validate = True Then
            If ObjectLocation = -1 Then
                ' The route list is cloned so the stored device and TempObject do not share one
                ' ArrayList; Add returns the new index, kept as ObjectLocation.
                ObjectLocation = Data.Devices(ObjectType).Add(New Signal3Aspect(CurrentX, CurrentY, _
                        TempObject.SignalID, TempObject.SigDefAspect, TempObject.Symbol, TempObject.Multiplexed, TempObject.RPC1, _
                        TempObject.RPC2, TempObject.RPC3, CType(TempObject.RoutesFromSig.Clone, ArrayList), TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig))
                ' Slot 0 holds the device type and slot 1 its index in that type's list.
                Data.DeviceIndex(CurrentX, CurrentY, 0) = ObjectType
                Data.DeviceIndex(CurrentX, CurrentY, 1) = ObjectLocation
                Data.NameIndex.Add(TempObject.SignalID, MakePoint(CurrentX, CurrentY))
                ' A bit value of -1 means no bit, so only real bits are registered.
                If TempObject.RPC1 <> -1 Then Data.RegisterRPCBit(TempObject.RPC1)
                If TempObject.RPC2 <> -1 Then Data.RegisterRPCBit(TempObject.RPC2)
                If TempObject.RPC3 <> -1 Then Data.RegisterRPCBit(TempObject.RPC3)
            Else ' It must be an update
                ' Must run before UpdateDetails, while Get3AspSigDevice still returns the old ID.
                If Get3AspSigDevice.SignalID <> TempObject.SignalID Then
                    Data.NameIndex.Remove(Get3AspSigDevice.SignalID)
                    Data.NameIndex.Add(TempObject.SignalID, MakePoint(CurrentX, CurrentY))
                End If
                ' Each bit is touched only when it changed; for example, old RPC1 = 5 and new RPC1
                ' = -1 deregisters bit 5 and registers nothing.
                If Get3AspSigDevice.RPC1 <> TempObject.RPC1 Then
                    If Get3AspSigDevice.RPC1 <> -1 Then Data.DeRegisterRPCBit(Get3AspSigDevice.RPC1)
                    If TempObject.RPC1 <> -1 Then Data.RegisterRPCBit(TempObject.RPC1)
                End If
                If Get3AspSigDevice.RPC2 <> TempObject.RPC2 Then
                    If Get3AspSigDevice.RPC2 <> -1 Then Data.DeRegisterRPCBit(Get3AspSigDevice.RPC2)
                    If TempObject.RPC2 <> -1 Then Data.RegisterRPCBit(TempObject.RPC2)
                End If
                If Get3AspSigDevice.RPC3 <> TempObject.RPC3 Then
                    If Get3AspSigDevice.RPC3 <> -1 Then Data.DeRegisterRPCBit(Get3AspSigDevice.RPC3)
                    If TempObject.RPC3 <> -1 Then Data.RegisterRPCBit(TempObject.RPC3)
                End If
                ' Runs before UpdateDetails because it compares the stored (old) route settings
                ' with TempObject's (new) ones.
                UpdateAutoRoutes()
                Get3AspSigDevice.UpdateDetails(TempObject.SignalID, TempObject.SigDefAspect, TempObject.Symbol, _
                TempObject.Multiplexed, TempObject.RPC1, TempObject.RPC2, TempObject.RPC3, _
                CType(TempObject.RoutesFromSig.Clone, ArrayList), TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig)
            End If
            ' Runs after both the create and the update path.
            Data.DisplayDataErrors()
            UpdateTile = True
            Me.DialogResult = DialogResult.OK
        End If 'TempObject.valid
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles DeleteButton.Click
        DeleteObject()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles CancelBut.Click
        UpdateTile = False
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Public Sub DeleteObject()
        ' Delete only acts on an existing device; ObjectLocation comes from UpdateForm.
        If ObjectLocation <> -1 Then
            ' Releases the name, the bits and the route link while the device can still be
            ' fetched, before it is removed from the list.
            Data.NameIndex.Remove(Get3AspSigDevice.SignalID)
            If Get3AspSigDevice.RPC1 <> -1 Then Data.DeRegisterRPCBit(Get3AspSigDevice.RPC1)
            If Get3AspSigDevice.RPC2 <> -1 Then Data.DeRegisterRPCBit(Get3AspSigDevice.RPC2)
            If Get3AspSigDevice.RPC3 <> -1 Then Data.DeRegisterRPCBit(Get3AspSigDevice.RPC3)
            ' Uses the non-short-circuit And, so both tests run; the Count test keeps the index 0
            ' read below within range.
            If Get3AspSigDevice.AutoSig And Get3AspSigDevice.RoutesFromSig.Count > 0 Then
                If Data.CheckRouteExists(CStr(Get3AspSigDevice.RoutesFromSig(0))) Then
                    Data.GetRoute(Get3AspSigDevice.RoutesFromSig(0)).AButtonRef = ""
                End If
            End If
            Data.Devices(ObjectType).RemoveAt(ObjectLocation)
            ' Setting slot 0 to -1 marks the tile as having no device type.
            Data.DeviceIndex(CurrentX, CurrentY, 0) = -1
            Data.RemoveFromIndex(ObjectType, ObjectLocation)
            Data.DisplayDataErrors()
            UpdateTile = True
            Me.DialogResult = DialogResult.OK
        Else
            MessageBox.Show("No Object Selected - Can not Delete", mrcc)
        End If
    End Sub

    ''' <summary>
    ''' Must run before the dialog is shown, since it sets ObjectLocation; with no device here the
    ''' controls and TempObject keep their defaults.
    ''' </summary>
    Public Sub UpdateForm()
        XPos.Text = CStr(CurrentX)
        YPos.Text = CStr(CurrentY)
        If Data.GetDeviceType(CurrentX, CurrentY) = -1 Then
            ObjectLocation = -1
        Else ' Device Found
            ObjectLocation = Data.GetDeviceLocation(CurrentX, CurrentY)
            ' Copies the stored device into TempObject with a cloned route list, so edits never
            ' touch the stored list directly.
            TempObject.UpdateDetails(Get3AspSigDevice.SignalID, Get3AspSigDevice.SigDefAspect, Get3AspSigDevice.Symbol, _
            Get3AspSigDevice.Multiplexed, Get3AspSigDevice.RPC1, Get3AspSigDevice.RPC2, Get3AspSigDevice.RPC3, _
            CType(Get3AspSigDevice.RoutesFromSig.Clone, ArrayList), Get3AspSigDevice.MiscTrue, Get3AspSigDevice.MiscFalse, Get3AspSigDevice.AutoSig)
            ' Stops DetailsChanged and the symbol handlers from rebuilding TempObject from
            ' half-filled controls while they are set below.
            formlock = True
            SignalID.Text = TempObject.SignalID
            If TempObject.Multiplexed = True Then
                Multiplexed.CheckState = CheckState.Checked
            Else
                Multiplexed.CheckState = CheckState.Unchecked
            End If
            RPCBitRef1.Text = CStr(TempObject.RPC1)
            RPCBitRef2.Text = CStr(TempObject.RPC2)
            RPCBitRef3.Text = CStr(TempObject.RPC3)
            ' Symbol values 0, 6, 12 and 18 map to RadioButton1 to RadioButton4; any other value
            ' shows as RadioButton1.
            Select Case TempObject.Symbol
                Case 6
                    RadioButton2.Checked = True
                Case 12
                    RadioButton3.Checked = True
                Case 18
                    RadioButton4.Checked = True
                Case Else
                    RadioButton1.Checked = True
            End Select
            ' The combo index runs 0, 1, 2 for aspects 0, 1, 3, so a stored 3 shows as index 2;
            ' DetailsChanged does the reverse.
            If TempObject.SigDefAspect <> 3 Then
                DefaultAspect.SelectedIndex = TempObject.SigDefAspect
            Else
                DefaultAspect.SelectedIndex = 2
            End If
            formlock = False
        End If
        ' Runs whether or not a device was found, so the label always matches TempObject.
        UpdateValidILText()
    End Sub
    Private Sub UpdateAutoRoutes()
        ' When the auto setting is switched off, the first route's AButtonRef is cleared.
        If Get3AspSigDevice.AutoSig <> TempObject.AutoSig Then
            If TempObject.AutoSig = False Then 'clear the asssociation
                If Get3AspSigDevice.RoutesFromSig.Count > 0 Then
                    If Data.CheckRouteExists(CStr(Get3AspSigDevice.RoutesFromSig(0))) Then
                        Data.GetRoute(Get3AspSigDevice.RoutesFromSig(0)).AButtonRef = ""
                    End If
                End If
            End If
        End If
        ' Clears the old first route's link when the first route changed or the list was emptied;
        ' for example, old ["R1"] and new ["R2"] clears R1's AButtonRef, and nothing here sets R2.
        If Get3AspSigDevice.RoutesFromSig.Count > 0 Then
            If TempObject.RoutesFromSig.Count > 0 Then
                If Get3AspSigDevice.RoutesFromSig(0) <> TempObject.RoutesFromSig(0) Then
                    If Data.CheckRouteExists(Get3AspSigDevice.RoutesFromSig(0)) Then Data.GetRoute(Get3AspSigDevice.RoutesFromSig(0)).AButtonRef = ""
                End If
            Else 'clear the asssociation
                If Data.CheckRouteExists(Get3AspSigDevice.RoutesFromSig(0)) Then Data.GetRoute(Get3AspSigDevice.RoutesFromSig(0)).AButtonRef = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Backspace (code 8) passes; any other key that is not a digit or '-' is blocked, the field is
    ''' reset to -1 and a message is shown.
    ''' </summary>
    Private Sub OnlyNumbers(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef1.KeyPress
        'allows for only number + "-" to be entered into the rpc bit ref field
        Dim allowedChrs As String = "1234567890-"
        If Asc(e.KeyChar) <> 8 Then
            If InStr(allowedChrs, e.KeyChar) = 0 Then
                e.Handled = True
                RPCBitRef1.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", mrcc)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same filter as OnlyNumbers, for the second bit field.
    ''' </summary>
    Private Sub OnlyNumbers2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef2.KeyPress
        'allows for only number + "-" to be entered into the rpc bit ref field
        Dim allowedChrs As String = "1234567890-"
        If Asc(e.KeyChar) <> 8 Then
            If InStr(allowedChrs, e.KeyChar) = 0 Then
                e.Handled = True
                RPCBitRef2.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", mrcc)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same filter as OnlyNumbers, for the third bit field.
    ''' </summary>
    Private Sub OnlyNumbers3(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef3.KeyPress
        'allows for only number + "-" to be entered into the rpc bit ref field
        Dim allowedChrs As String = "1234567890-"
        If Asc(e.KeyChar) <> 8 Then
            If InStr(allowedChrs, e.KeyChar) = 0 Then
                e.Handled = True
                RPCBitRef3.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", mrcc)
            End If
        End If
    End Sub

    Private formlock As Boolean = False ' used to lock updating the item when the form is being updated

    ''' <summary>
    ''' Rebuilds the ID, default aspect, multiplex flag and bits of TempObject from the controls on
    ''' any change, keeping the symbol, routes, misc lists and auto flag as they are.
    ''' </summary>
    Private Sub DetailsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SignalID.TextChanged, RPCBitRef1.TextChanged, RPCBitRef2.TextChanged, _
        RPCBitRef3.TextChanged, Multiplexed.CheckedChanged, DefaultAspect.SelectedIndexChanged
        If formlock = False Then
            Dim RPC1, RPC2, RPC3 As String
            'Allows for empty fields
            If RPCBitRef1.Text = "" Or RPCBitRef1.Text.StartsWith("-") Or Not Integer.TryParse(RPCBitRef1.Text, Nothing) Then
                RPC1 = "-1"
            Else
                RPC1 = RPCBitRef1.Text
            End If
            If RPCBitRef2.Text = "" Or RPCBitRef2.Text.StartsWith("-") Or Not Integer.TryParse(RPCBitRef2.Text, Nothing) Then
                RPC2 = "-1"
            Else
                RPC2 = RPCBitRef2.Text
            End If
            If RPCBitRef3.Text = "" Or RPCBitRef3.Text.StartsWith("-") Or Not Integer.TryParse(RPCBitRef3.Text, Nothing) Then
                RPC3 = "-1"
            Else
                RPC3 = RPCBitRef3.Text
            End If
            Dim aspectNumber As Integer = DefaultAspect.SelectedIndex
            ' Reverses the mapping in UpdateForm: index 2 becomes aspect 3, and other indices,
            ' including -1 with nothing selected, pass through unchanged.
            If aspectNumber = 2 Then aspectNumber = 3
            TempObject.UpdateDetails(SignalID.Text, aspectNumber, _
            TempObject.Symbol, Multiplexed.Checked, CInt(RPC1), CInt(RPC2), CInt(RPC3), _
            CType(TempObject.RoutesFromSig.Clone, ArrayList), TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig)
        End If
    End Sub

    ''' <summary>
    ''' Each button stores its symbol value (0, 6, 12, 18) in TempObject, except while UpdateForm
    ''' holds formlock.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If formlock = False Then
            TempObject.ChangeSymbol(0)
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If formlock = False Then
            TempObject.ChangeSymbol(6)
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If formlock = False Then
            TempObject.ChangeSymbol(12)
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If formlock = False Then
            TempObject.ChangeSymbol(18)
        End If
    End Sub

    ''' <summary>
    ''' The list dialog gets a cloned route list; whatever way it closes, its route list, misc lists
    ''' and auto flag are written back into TempObject.
    ''' </summary>
    Private Sub EditRouteListButton_Click(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles EditRouteListButton.Click

        Dim ILList As New frmILSignal
        ILList.UpdateData(TempObject.SignalID, CType(TempObject.RoutesFromSig.Clone, ArrayList), TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig)
        ILList.ShowDialog()
        TempObject.RoutesFromSig = ILList.RouteList
        TempObject.MiscTrue = ILList.AspectMiscTrue
        TempObject.MiscFalse = ILList.AspectMiscFalse
        TempObject.AutoSig = ILList.AutoSig
        UpdateValidILText()
        ILList.Dispose()
        ILList = Nothing
    End Sub

    ''' <summary>
    ''' An empty route list is reported first; only a non-empty list is judged by ILDataValid.
    ''' </summary>
    Private Sub UpdateValidILText()
        If TempObject.RoutesFromSig.Count = 0 Then
            ILValidText.Text = "Route List is Empty"
        Else
            If TempObject.ILDataValid Then
                ILValidText.Text = "Aspect Conditions are VALID"
            Else
                ILValidText.Text = "Aspect Conditions are INVALID"
            End If
        End If
    End Sub

End Class 'frmInsert3AspSignal
