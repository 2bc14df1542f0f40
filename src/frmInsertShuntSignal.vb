''' <summary>
''' A dialog for creating, editing or deleting the shunt signal on the current grid cell. UpdateForm
''' loads any stored device into the scratch SignalShunt TempObject and fills the controls from it.
''' The control handlers then write each edit back into TempObject. Nothing in Data changes until
''' the create/update or delete button is used, which adds, updates or removes the device and keeps
''' the name index, RPC bit registrations and route button references in step with it.
''' ObjectLocation of -1 marks a cell with no device, and formlock mutes the change handlers while
''' UpdateForm sets controls.
''' </summary>
Public Class frmInsertShuntSignal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Key into Data.Devices and the value written to slot 0 of DeviceIndex for the cell.
    ''' </summary>
    Private ObjectType As Integer = DeviceType.Shunt
    ''' <summary>
    ''' Position of the edited device in Data.Devices(ObjectType); -1 means the cell is empty, so
    ''' the create button adds a device and delete refuses to act.
    ''' </summary>
    Private ObjectLocation As Integer = -1
    ''' <summary>
    ''' Scratch copy that holds all edits, so Cancel leaves the stored device untouched; it starts
    ''' with a blank ID, both RPC bits at -1 and an empty route list.
    ''' </summary>
    Private TempObject As New SignalShunt(DisplayLimits.CurrentX, DisplayLimits.CurrentY, "", 0, 0, False, -1, -1, False, New ArrayList(1), "", "", False)
    ''' <summary>
    ''' Set True only after a create, update or delete, and False on cancel.
    ''' </summary>
    Public UpdateTile As Boolean = False
    ''' <summary>
    ''' While True, the change handlers skip, so setting one control in UpdateForm cannot rebuild
    ''' TempObject from other controls not yet filled.
    ''' </summary>
    Private formlock As Boolean = False

#Region " Data Object Handling Code"
    ''' <summary>
    ''' Reads Data afresh on each call, so the update branch sees the old stored values until
    ''' UpdateDetails overwrites them.
    ''' </summary>
    Private Function GetShuntSigDevice() As SignalShunt
        Return CType(Data.GetDevice(CurrentX, CurrentY), SignalShunt)
    End Function
    Private Sub CreateUpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateUpdateButton.Click
        ' If validation fails nothing is written and the dialog stays open.
        If TempObject.validate Then
            If ObjectLocation = -1 Then
                ' A fresh object with a cloned route list is stored instead of TempObject itself,
                ' so later edits in this form cannot reach Data; the value Add returns becomes
                ' ObjectLocation.
                ObjectLocation = Data.Devices(ObjectType).Add(New SignalShunt(DisplayLimits.CurrentX, DisplayLimits.CurrentY, TempObject.SignalID, TempObject.SigDefAspect, TempObject.Symbol, TempObject.Multiplexed, TempObject.RPC1, TempObject.RPC2, TempObject.MainSigAssn, CType(TempObject.RoutesFromSig.Clone, ArrayList), TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig))
                ' Slot 0 of the cell holds the device type and slot 1 its position in that type's
                ' list.
                Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 0) = ObjectType
                Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 1) = ObjectLocation 'Update Index
                Data.NameIndex.Add(TempObject.SignalID, MakePoint(DisplayLimits.CurrentX, DisplayLimits.CurrentY))
                ' -1 means no bit, so nothing is registered for it.
                If TempObject.RPC1 <> -1 Then Data.RegisterRPCBit(TempObject.RPC1)
                If TempObject.RPC2 <> -1 Then Data.RegisterRPCBit(TempObject.RPC2)
            Else
                'Update Name Index if ID changed
                If GetShuntSigDevice.SignalID <> TempObject.SignalID Then
                    Data.NameIndex.Remove(GetShuntSigDevice.SignalID)
                    Data.NameIndex.Add(TempObject.SignalID, MakePoint(DisplayLimits.CurrentX, DisplayLimits.CurrentY))
                End If

                ' Only a changed bit is swapped: old RPC1 5 and new 7 deregisters 5 and registers
                ' 7, while an unchanged bit stays registered once.
                If GetShuntSigDevice.RPC1 <> TempObject.RPC1 Then
                    If GetShuntSigDevice.RPC1 <> -1 Then Data.DeRegisterRPCBit(GetShuntSigDevice.RPC1)
                    If TempObject.RPC1 <> -1 Then Data.RegisterRPCBit(TempObject.RPC1)
                End If
                If GetShuntSigDevice.RPC2 <> TempObject.RPC2 Then
                    If GetShuntSigDevice.RPC2 <> -1 Then Data.DeRegisterRPCBit(GetShuntSigDevice.RPC2)
                    If TempObject.RPC2 <> -1 Then Data.RegisterRPCBit(TempObject.RPC2)
                End If

                ' Compares stored values with TempObject, so it also has to run before
                ' UpdateDetails.
                UpdateAutoRoutes()

                GetShuntSigDevice.UpdateDetails(TempObject.SignalID, TempObject.SigDefAspect, TempObject.Symbol, TempObject.Multiplexed, TempObject.RPC1, TempObject.RPC2, TempObject.MainSigAssn, CType(TempObject.RoutesFromSig.Clone, ArrayList), TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig)
            End If
            Data.DisplayDataErrors()
            UpdateTile = True
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        DeleteObject()
    End Sub
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBut.Click
        UpdateTile = False
        Me.DialogResult = DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' All cleanup reads the stored device, so it happens before RemoveAt drops it from the list.
    ''' </summary>
    Public Sub DeleteObject()
        If ObjectLocation <> -1 Then
            Data.NameIndex.Remove(GetShuntSigDevice.SignalID)
            If GetShuntSigDevice.RPC1 <> -1 Then Data.DeRegisterRPCBit(GetShuntSigDevice.RPC1)
            If GetShuntSigDevice.RPC2 <> -1 Then Data.DeRegisterRPCBit(GetShuntSigDevice.RPC2)
            ' An automatic signal owns the button reference of its first route, so that reference
            ' is cleared when the signal goes away.
            If GetShuntSigDevice.AutoSig And GetShuntSigDevice.RoutesFromSig.Count > 0 Then
                If Data.CheckRouteExists(GetShuntSigDevice.RoutesFromSig(0)) Then
                    Data.GetRoute(GetShuntSigDevice.RoutesFromSig(0)).AButtonRef = ""
                End If
            End If
            Data.Devices(ObjectType).RemoveAt(ObjectLocation)
            Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 0) = -1
            ' Called after the removal with the same type and position the device had.
            Data.RemoveFromIndex(ObjectType, ObjectLocation)
            Data.DisplayDataErrors()
            UpdateTile = True
            Me.DialogResult = DialogResult.OK
        Else
            MessageBox.Show("No Object Selected - Can not Delete", Startup.mrcc)
        End If
    End Sub
    ''' <summary>
    ''' Shows the cell coordinates and, for an occupied cell, copies the stored device into
    ''' TempObject and the controls; an empty cell leaves TempObject and the controls unchanged.
    ''' </summary>
    Public Sub UpdateForm()
        Me.XPos.Text = CurrentX
        Me.YPos.Text = CurrentY
        If Data.GetDeviceType(CurrentX, CurrentY) = -1 Then
            ObjectLocation = -1
        Else
            ObjectLocation = Data.GetDeviceLocation(CurrentX, CurrentY)
            'Add data here :
            TempObject.UpdateDetails(GetShuntSigDevice.SignalID, GetShuntSigDevice.SigDefAspect, GetShuntSigDevice.Symbol, GetShuntSigDevice.Multiplexed, GetShuntSigDevice.RPC1, GetShuntSigDevice.RPC2, GetShuntSigDevice.MainSigAssn, CType(GetShuntSigDevice.RoutesFromSig.Clone, ArrayList), GetShuntSigDevice.MiscTrue, GetShuntSigDevice.MiscFalse, GetShuntSigDevice.AutoSig)
            formlock = True
            SignalID.Text = TempObject.SignalID
            If TempObject.Multiplexed Then
                Multiplexed.CheckState = CheckState.Checked
            Else
                Multiplexed.CheckState = CheckState.Unchecked
            End If
            If TempObject.MainSigAssn Then
                MainSigAssn.CheckState = CheckState.Checked
            Else
                MainSigAssn.CheckState = CheckState.Unchecked
            End If
            RPCBitRef1.Text = TempObject.RPC1
            RPCBitRef2.Text = TempObject.RPC2
            ' Symbols 27, 30 and 33 select buttons 2 to 4; any other value selects button 1, whose
            ' handler sets 24.
            Select Case TempObject.Symbol
                Case 27
                    RadioButton2.Checked = True
                Case 30
                    RadioButton3.Checked = True
                Case 33
                    RadioButton4.Checked = True
                Case Else
                    RadioButton1.Checked = True
            End Select
            DefaultAspect.SelectedIndex = TempObject.SigDefAspect
            formlock = False
        End If
        ' Runs for empty cells too, showing "Route List is Empty" for a new signal.
        UpdateValidILText()
    End Sub
    ''' <summary>
    ''' Clears the button reference of the stored first route when automatic working is switched
    ''' off, when the first route changes, or when the list becomes empty; e.g. stored first route
    ''' R1 and new first route R2 clears R1. The first check can clear the same route that the later
    ''' block clears again.
    ''' </summary>
    Private Sub UpdateAutoRoutes()
        If GetShuntSigDevice.AutoSig <> TempObject.AutoSig AndAlso Not TempObject.AutoSig Then
            If GetShuntSigDevice.RoutesFromSig.Count > 0 Then
                If Data.CheckRouteExists(GetShuntSigDevice.RoutesFromSig(0)) Then
                    Data.GetRoute(GetShuntSigDevice.RoutesFromSig(0)).AButtonRef = ""
                End If
            End If
        End If
        If GetShuntSigDevice.RoutesFromSig.Count > 0 Then
            If TempObject.RoutesFromSig.Count > 0 Then
                If GetShuntSigDevice.RoutesFromSig(0) <> TempObject.RoutesFromSig(0) Then
                    If Data.CheckRouteExists(GetShuntSigDevice.RoutesFromSig(0)) Then Data.GetRoute(GetShuntSigDevice.RoutesFromSig(0)).AButtonRef = ""
                End If
            Else
                If Data.CheckRouteExists(GetShuntSigDevice.RoutesFromSig(0)) Then Data.GetRoute(GetShuntSigDevice.RoutesFromSig(0)).AButtonRef = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Accepts digits, minus and backspace (code 8); any other key is dropped and the field is
    ''' reset to "-1", which also fires DetailsChanged.
    ''' </summary>
    Private Sub OnlyNumbers(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef1.KeyPress
        Dim ValidChars As String = "1234567890-"
        If Asc(e.KeyChar) <> 8 Then  ' allow the BACKSPACE Character
            If InStr(ValidChars, e.KeyChar) = 0 Then
                e.Handled = True
                RPCBitRef1.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", Startup.mrcc)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same filter as OnlyNumbers, for the second RPC field.
    ''' </summary>
    Private Sub OnlyNumbers2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef2.KeyPress
        Dim ValidChars As String = "1234567890-"
        If Asc(e.KeyChar) <> 8 Then  ' allow the BACKSPACE Character
            If InStr(ValidChars, e.KeyChar) = 0 Then
                e.Handled = True
                RPCBitRef2.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", Startup.mrcc)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Rebuilds TempObject from the controls while keeping its symbol, routes, misc lists and auto
    ''' flag; an RPC field that is empty, starts with "-" or fails to parse becomes -1, e.g. "12"
    ''' gives 12, while "-3" and "1-2" both give -1.
    ''' </summary>
    Private Sub DetailsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SignalID.TextChanged, RPCBitRef1.TextChanged, RPCBitRef2.TextChanged, Multiplexed.CheckedChanged, DefaultAspect.SelectedIndexChanged, MainSigAssn.CheckedChanged
        If formlock = False Then
            Dim RPC1, RPC2 As String
            If (RPCBitRef1.Text = "") Or (RPCBitRef1.Text.StartsWith("-")) Or (Not Integer.TryParse(RPCBitRef1.Text, Nothing)) Then
                RPC1 = "-1"
            Else
                RPC1 = RPCBitRef1.Text
            End If
            If (RPCBitRef2.Text = "") Or (RPCBitRef2.Text.StartsWith("-")) Or (Not Integer.TryParse(RPCBitRef2.Text, Nothing)) Then
                RPC2 = "-1"
            Else
                RPC2 = RPCBitRef2.Text
            End If
            TempObject.UpdateDetails(SignalID.Text, DefaultAspect.SelectedIndex, TempObject.Symbol, Multiplexed.Checked, CInt(RPC1), CInt(RPC2), MainSigAssn.Checked, CType(TempObject.RoutesFromSig.Clone, ArrayList), TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig)
        End If
    End Sub
    ''' <summary>
    ''' The four buttons map to symbol codes 24, 27, 30 and 33.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(24)
    End Sub
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(27)
    End Sub
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(30)
    End Sub
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(33)
    End Sub
    Private Sub EditRouteListButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditRouteListButton.Click
        ' The route editor receives a cloned list, and its results are copied back into TempObject
        ' after it closes.
        Dim ILList As New frmILSignal
        ILList.UpdateData(TempObject.SignalID, CType(TempObject.RoutesFromSig.Clone, ArrayList), TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig)
        ILList.ShowDialog()
        TempObject.RoutesFromSig = ILList.RouteList
        TempObject.MiscTrue = ILList.AspectMiscTrue
        TempObject.MiscFalse = ILList.AspectMiscFalse
        TempObject.AutoSig = ILList.AutoSig
        UpdateValidILText()
        ' A form shown with ShowDialog is hidden rather than disposed when it closes, so its
        ' results stay readable until it is disposed here.
        ILList.Dispose()
        ILList = Nothing
    End Sub
    ''' <summary>
    ''' An empty route list is reported first; otherwise the label shows the result of ILDataValid
    ''' on the current TempObject.
    ''' </summary>
    Private Sub UpdateValidILText()
        If TempObject.RoutesFromSig.Count = 0 Then
            Me.ILValidText.Text = "Route List is Empty"
        Else
            If TempObject.ILDataValid() Then
                Me.ILValidText.Text = "Aspect Conditions VALID"
            Else
                Me.ILValidText.Text = "Aspect Conditions INVALID"
            End If
        End If
    End Sub
#End Region

End Class
