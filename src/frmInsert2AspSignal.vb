Public Class frmInsert2AspSignal
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Index into Data.Devices, also stored in the first slot of DeviceIndex.
    ''' </summary>
    Dim ObjectType As Integer = DeviceType.Signal2                   'This is the ArrayList Position for the Object to create
    Dim ObjectLocation As Integer = -1              'This is the ArrayList Location for the Object
    ''' <summary>
    ''' Working copy edited by the controls. The stored device changes only on Create/Update.
    ''' </summary>
    Dim TempObject As New Signal2Aspect(CurrentX, CurrentY, "", 0, 0, False, -1, -1, New ArrayList(1), "", "", False)
    Public UpdateTile As Boolean = False                    'This is to prevent the Tile Images showing the object being updated
    ''' <summary>
    ''' Set while UpdateForm fills the controls, so their change events do not write half-loaded
    ''' values into TempObject.
    ''' </summary>
    Dim formlock As Boolean = False                 'This is to prevent updates during form update

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Subroutines and Functions for this Form Only "

    Private Function Get2AspSigDevice() As Signal2Aspect
        'Casts the selected device to a 2 Aspect Signal
        Return CType(Data.GetDevice(CurrentX, CurrentY), Signal2Aspect)
    End Function

    Private Sub CreateUpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateUpdateButton.Click
        ' When validation fails nothing is changed and the form stays open.
        If TempObject.validate = True Then      'Call routine to validate data before objects are created or updated
            ' -1 means the square held no device when UpdateForm last ran.
            If ObjectLocation = -1 Then

                'Called if the object does not exist
                'First call the appropriate initialisation routine and add the returned ID Number 
                'to the RPC & POINT Indexes.  Then set the data array index and add the object to the appropriate list
                ObjectLocation = CType(Data.Devices(ObjectType).Add( _
                        New Signal2Aspect(CurrentX, CurrentY, TempObject.SignalID, TempObject.SigDefAspect, TempObject.Symbol, _
                                    TempObject.Multiplexed, TempObject.RPC1, TempObject.RPC2, CType(TempObject.RoutesFromSig.Clone, ArrayList), _
                                    TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig)), Integer)

                ' ObjectLocation is the list index returned by Add. Slot 0 holds the type and slot
                ' 1 the location.
                Data.DeviceIndex(CurrentX, CurrentY, 0) = ObjectType
                Data.DeviceIndex(CurrentX, CurrentY, 1) = ObjectLocation
                Data.NameIndex.Add(TempObject.SignalID, MakePoint(CurrentX, CurrentY))
                If TempObject.RPC1 <> -1 Then
                    'Update the bit reference if ne -1
                    Data.RegisterRPCBit(TempObject.RPC1)
                End If
                If TempObject.RPC2 <> -1 Then
                    'Update the bit reference if ne -1
                    Data.RegisterRPCBit(TempObject.RPC2)
                End If
            Else

                'Called if the object does exist
                'Depending upon the Rpc Value, Set, Reset or Change the RPC bit reference in the index
                'This must be released first to account for any change in the RPC Bit Reference Number
                'Then update the name index if necessary
                'Then update the details stored in the ArrayList.
                If Get2AspSigDevice.SignalID <> TempObject.SignalID Then
                    Data.NameIndex.Remove(Get2AspSigDevice.SignalID)
                    Data.NameIndex.Add(TempObject.SignalID, MakePoint(CurrentX, CurrentY))
                End If
                ' A bit is released and claimed only when it changes, so an unchanged bit keeps
                ' its registration as it is.
                If Get2AspSigDevice.RPC1 <> TempObject.RPC1 Then
                    If Get2AspSigDevice.RPC1 <> -1 Then
                        Data.DeRegisterRPCBit(Get2AspSigDevice.RPC1)
                    End If
                    If TempObject.RPC1 <> -1 Then
                        Data.RegisterRPCBit(TempObject.RPC1)
                    End If
                End If
                If Get2AspSigDevice.RPC2 <> TempObject.RPC2 Then
                    If Get2AspSigDevice.RPC2 <> -1 Then
                        Data.DeRegisterRPCBit(Get2AspSigDevice.RPC2)
                    End If
                    If TempObject.RPC2 <> -1 Then
                        Data.RegisterRPCBit(TempObject.RPC2)
                    End If
                End If
                ' Runs before UpdateDetails because it reads the old AutoSig and first route from
                ' the stored device.
                UpdateAutoRoutes()
                ' Must run last. The name, bit and route steps above compare against the stored
                ' device, and its old values are gone once it takes the new details.
                Get2AspSigDevice.UpdateDetails(TempObject.SignalID, TempObject.SigDefAspect, TempObject.Symbol, TempObject.Multiplexed, _
                            TempObject.RPC1, TempObject.RPC2, CType(TempObject.RoutesFromSig.Clone, ArrayList), _
                            TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig)

            End If

            'Force a Redraw of the Symbol for this object
            Data.DisplayDataErrors()
            ' Read by the caller to decide whether to redraw the tile. Cancel sets it False.
            UpdateTile = True
            ' Hidden rather than closed, so the form and TempObject keep their state for the next
            ' UpdateForm.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        DeleteObject()      'Call the delete routine
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBut.Click
        UpdateTile = False
        Me.DialogResult = DialogResult.Cancel           'Hide this form without updating the symbol or updating the object
    End Sub

    Public Sub DeleteObject()
        'Called to delete the object from the indexes and lists
        If ObjectLocation <> -1 Then
            Data.NameIndex.Remove(Get2AspSigDevice.SignalID)
            If Get2AspSigDevice.RPC1 <> -1 Then
                'Update the bit reference if ne -1
                Data.DeRegisterRPCBit(Get2AspSigDevice.RPC1)
            End If
            If Get2AspSigDevice.RPC2 <> -1 Then
                'Update the bit reference if ne -1
                Data.DeRegisterRPCBit(Get2AspSigDevice.RPC2)
            End If
            ' Only the first route of an automatic signal has its button reference cleared.
            If Get2AspSigDevice.AutoSig = True And Get2AspSigDevice.RoutesFromSig.Count > 0 Then
                If Data.CheckRouteExists(CStr(Get2AspSigDevice.RoutesFromSig(0))) = True Then
                    Data.GetRoute(Get2AspSigDevice.RoutesFromSig(0)).AButtonRef = ""
                End If
            End If
            ' Every read of the stored device comes before this, since the device is looked up by
            ' square and this removes it from the list.
            Data.Devices(ObjectType).removeat(ObjectLocation)
            Data.DeviceIndex(CurrentX, CurrentY, 0) = -1
            Data.RemoveFromIndex(ObjectType, ObjectLocation)

            'Force a Redraw of the Symbol for this object
            Data.DisplayDataErrors()
            UpdateTile = True
            Me.DialogResult = DialogResult.OK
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
            ' The route list is cloned so edits here leave the stored device untouched until
            ' Create/Update.
            TempObject.UpdateDetails(Get2AspSigDevice.SignalID, Get2AspSigDevice.SigDefAspect, Get2AspSigDevice.Symbol, _
                                Get2AspSigDevice.Multiplexed, Get2AspSigDevice.RPC1, Get2AspSigDevice.RPC2, _
                                CType(Get2AspSigDevice.RoutesFromSig.Clone, ArrayList), Get2AspSigDevice.MiscTrue, _
                                Get2AspSigDevice.MiscFalse, Get2AspSigDevice.AutoSig)
            formlock = True
            SignalID.Text = TempObject.SignalID
            If TempObject.Multiplexed = True Then
                Multiplexed.CheckState = CheckState.Checked
            Else
                Multiplexed.CheckState = CheckState.Unchecked
            End If
            RPCBitRef1.Text = CStr(TempObject.RPC1)
            RPCBitRef2.Text = CStr(TempObject.RPC2)

            'Set the radio buttons according to the Signal Symbol
            Select Case TempObject.Symbol
                ' Symbols 0, 6, 12 and 18 map to the four buttons. Any other value shows button 1,
                ' and TempObject.Symbol stays unchanged because formlock is set.
                Case 6
                    RadioButton2.Checked = True
                Case 12
                    RadioButton3.Checked = True
                Case 18
                    RadioButton4.Checked = True
                Case Else
                    RadioButton1.Checked = True
            End Select

            'Set the Combo Box according to the default aspect
            If TempObject.SigDefAspect = 0 Then
                DefaultAspect.SelectedIndex = 0
            Else
                DefaultAspect.SelectedIndex = 1
            End If

            formlock = False
        End If

        'Update the validity flag for the IL data
        UpdateValidILText()
    End Sub

    ''' <summary>
    ''' Clears the button reference on the old first route when the signal stops being automatic,
    ''' when the first route changes, or when the list is emptied.
    ''' </summary>
    Private Sub UpdateAutoRoutes()
        If Get2AspSigDevice.AutoSig <> TempObject.AutoSig Then
            If TempObject.AutoSig = False AndAlso Get2AspSigDevice.RoutesFromSig.Count > 0 Then
                If Data.CheckRouteExists(CStr(Get2AspSigDevice.RoutesFromSig(0))) = True Then
                    Data.GetRoute(Get2AspSigDevice.RoutesFromSig(0)).AButtonRef = ""
                End If
            End If
        End If
        If Get2AspSigDevice.RoutesFromSig.Count > 0 Then
            If TempObject.RoutesFromSig.Count > 0 Then
                If Get2AspSigDevice.RoutesFromSig(0) <> TempObject.RoutesFromSig(0) Then
                    If Data.CheckRouteExists(Get2AspSigDevice.RoutesFromSig(0)) Then Data.GetRoute(Get2AspSigDevice.RoutesFromSig(0)).AButtonRef = ""
                End If
            Else
                If Data.CheckRouteExists(Get2AspSigDevice.RoutesFromSig(0)) Then Data.GetRoute(Get2AspSigDevice.RoutesFromSig(0)).AButtonRef = ""
            End If
        End If
    End Sub

    Private Sub OnlyNumbers(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef1.KeyPress
        'This Routine permits only numbers and a minus sign to be entered for RPC and ID references
        Dim permitted$ = "1234567890-"
        ' Key code 8 is backspace and is always let through.
        If Asc(e.KeyChar) <> 8 Then
            If InStr(permitted, e.KeyChar) = 0 Then
                e.Handled = True
                ' A rejected key also resets the whole box to "-1".
                RPCBitRef1.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", mrcc)
            End If
        End If
    End Sub

    Private Sub OnlyNumbers2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef2.KeyPress
        'This Routine permits only numbers and a minus sign to be entered for RPC and ID references
        Dim permitted$ = "1234567890-"
        If Asc(e.KeyChar) <> 8 Then
            If InStr(permitted, e.KeyChar) = 0 Then
                e.Handled = True
                RPCBitRef2.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", mrcc)
            End If
        End If
    End Sub

    Private Sub DetailsChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles SignalID.TextChanged, DefaultAspect.SelectedIndexChanged, Multiplexed.CheckedChanged, RPCBitRef1.TextChanged, RPCBitRef2.TextChanged
        Dim RPC1$, RPC2$, tempaspect%
        If formlock = False Then
            ' Red (index 0) stores aspect 0. Any other selection stores 3.
            If DefaultAspect.SelectedIndex = 0 Then
                tempaspect = 0
            Else
                tempaspect = 3
            End If
            ' Empty text or any leading minus becomes -1, meaning no bit. So "-5" is stored as -1
            ' and "12" as 12.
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
            TempObject.UpdateDetails(SignalID.Text, tempaspect, TempObject.Symbol, Multiplexed.Checked, CInt(RPC1), CInt(RPC2), _
                            CType(TempObject.RoutesFromSig.Clone, ArrayList), TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig)
        End If
    End Sub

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

    Private Sub EditRouteListButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditRouteListButton.Click
        Dim ILList As New frmILSignal
        ' The dialog gets a clone. Its results are copied back however it was closed, and they are
        ' read before Close.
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

    Private Sub UpdateValidILText()
        If TempObject.RoutesFromSig.Count = 0 Then
            ILValidText.Text = "Route List is Empty"
        ElseIf TempObject.ILDataValid = True Then
            ILValidText.Text = "Aspect Conditions are VALID"
        Else
            ILValidText.Text = "Aspect Conditions are INVALID"
        End If
    End Sub

#End Region

End Class
