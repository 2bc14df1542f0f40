''' <summary>
''' A modal editor for a four-aspect signal placed at the grid cell in
''' DisplayLimits.CurrentX/CurrentY. UpdateForm loads any existing device into the scratch
''' TempObject and the controls; change handlers then write each edit back into TempObject, and
''' nothing touches Startup.Data until Create/Update or Delete is pressed. On create the form adds a
''' copy to the device list and fills DeviceIndex and NameIndex. On update it compares the stored
''' device with TempObject so that only changed name, RPC bit and auto-route links are moved before
''' the details are copied across. UpdateTile and DialogResult tell the caller whether the tile
''' needs redrawing.
''' </summary>
Public Class frmInsert4AspSignal
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Used both as the index into Startup.Data.Devices and as the value written to layer 0 of
    ''' DeviceIndex.
    ''' </summary>
    Private ObjectType As Integer = DeviceType.Signal4 'Type value for device Form is editing
    ''' <summary>
    ''' -1 means no device exists at this cell, so Create/Update adds a new one and Delete refuses
    ''' to run.
    ''' </summary>
    Private ObjectLocation As Integer = -1 'Array subscript of device being edited
    ''' <summary>
    ''' A scratch signal that holds every edit until it is committed; its coordinates are taken when
    ''' the form is constructed.
    ''' </summary>
    Private TempObject As Signal4Aspect = New Signal4Aspect(DisplayLimits.CurrentX, DisplayLimits.CurrentY, _
        "", 0, 1, False, -1, -1, -1, -1, New ArrayList(1), "", "", False)
    ''' <summary>
    ''' Read by the caller after the dialog closes; it is set True on a successful create, update or
    ''' delete and False on cancel.
    ''' </summary>
    Public UpdateTile As Boolean = False ' Global Flag used to indicate to call calling routine if tile requires updating
    ''' <summary>
    ''' True only while UpdateForm fills the controls, so the change handlers below do not write
    ''' half-loaded values back into TempObject.
    ''' </summary>
    Private formlock As Boolean = False ' Used to ignore calls when changing multiple box settings simultaeously

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

#Region "Get device from index "
    ''' <summary>
    ''' Looks the device up again from the current cell on every call, so it always shows the stored
    ''' state rather than the edits held in TempObject.
    ''' </summary>
    Private Function Get4AspSigDevice() As Signal4Aspect
        Get4AspSigDevice = CType(Startup.Data.GetDevice(DisplayLimits.CurrentX, DisplayLimits.CurrentY), Signal4Aspect)
    End Function
#End Region

#Region "Button Click Procedures"
    Private Sub CreateUpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateUpdateButton.Click
        ' Nothing is committed and the dialog stays open if TempObject fails its own validation.
        If TempObject.validate = True Then
            If ObjectLocation = -1 Then 'Create New Object
                ' Add returns the new list position, which becomes ObjectLocation. The route list
                ' is cloned so later edits to TempObject do not share the stored device's list.
                ObjectLocation = Startup.Data.Devices(ObjectType).Add(New Signal4Aspect(DisplayLimits.CurrentX, DisplayLimits.CurrentY, _
                TempObject.SignalID, TempObject.SigDefAspect, TempObject.Symbol, TempObject.Multiplexed, TempObject.RPC1, TempObject.RPC2, TempObject.RPC3, TempObject.RPC4, _
                CType(TempObject.RoutesFromSig.Clone, ArrayList), TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig))
                ' Layer 0 of the cell index holds the device type and layer 1 holds its position
                ' in that type's list.
                Startup.Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 0) = ObjectType
                Startup.Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 1) = ObjectLocation
                ' Registers the signal's name against its cell, so each SignalID can be found by
                ' name.
                Startup.Data.NameIndex.Add(TempObject.SignalID, DisplayLimits.MakePoint(DisplayLimits.CurrentX, DisplayLimits.CurrentY))
                ' -1 stands for no RPC bit, so only real bit numbers are registered.
                If TempObject.RPC1 <> -1 Then Startup.Data.RegisterRPCBit(TempObject.RPC1)
                If TempObject.RPC2 <> -1 Then Startup.Data.RegisterRPCBit(TempObject.RPC2)
                If TempObject.RPC3 <> -1 Then Startup.Data.RegisterRPCBit(TempObject.RPC3)
                If TempObject.RPC4 <> -1 Then Startup.Data.RegisterRPCBit(TempObject.RPC4)
            Else   'Update Existing Object
                ' The old name must be removed before the new one is added. If the ID is
                ' unchanged, the entry is left alone.
                If Get4AspSigDevice.SignalID <> TempObject.SignalID Then 'If Signal ID Changes Update Name Index
                    Startup.Data.NameIndex.Remove(Get4AspSigDevice.SignalID)
                    Startup.Data.NameIndex.Add(TempObject.SignalID, DisplayLimits.MakePoint(DisplayLimits.CurrentX, DisplayLimits.CurrentY))
                End If
                ' A bit is deregistered and registered again only when its value changes; an
                ' unchanged bit is not touched. For example, old 12 and new -1 only deregisters
                ' 12.
                If Get4AspSigDevice.RPC1 <> TempObject.RPC1 Then 'Update RPC Wishbone entries
                    If Get4AspSigDevice.RPC1 <> -1 Then Startup.Data.DeRegisterRPCBit(Get4AspSigDevice.RPC1)
                    If TempObject.RPC1 <> -1 Then Startup.Data.RegisterRPCBit(TempObject.RPC1)
                End If
                If Get4AspSigDevice.RPC2 <> TempObject.RPC2 Then 'Update RPC Wishbone entries
                    If Get4AspSigDevice.RPC2 <> -1 Then Startup.Data.DeRegisterRPCBit(Get4AspSigDevice.RPC2)
                    If TempObject.RPC2 <> -1 Then Startup.Data.RegisterRPCBit(TempObject.RPC2)
                End If
                If Get4AspSigDevice.RPC3 <> TempObject.RPC3 Then 'Update RPC Wishbone entries
                    If Get4AspSigDevice.RPC3 <> -1 Then Startup.Data.DeRegisterRPCBit(Get4AspSigDevice.RPC3)
                    If TempObject.RPC3 <> -1 Then Startup.Data.RegisterRPCBit(TempObject.RPC3)
                End If
                If Get4AspSigDevice.RPC4 <> TempObject.RPC4 Then 'Update RPC Wishbone entries
                    If Get4AspSigDevice.RPC4 <> -1 Then Startup.Data.DeRegisterRPCBit(Get4AspSigDevice.RPC4)
                    If TempObject.RPC4 <> -1 Then Startup.Data.RegisterRPCBit(TempObject.RPC4)
                End If
                ' This must run before UpdateDetails, because it compares the stored device's old
                ' routes and AutoSig state with TempObject.
                UpdateAutoRoutes()
                Get4AspSigDevice.UpdateDetails(TempObject.SignalID, TempObject.SigDefAspect, TempObject.Symbol, TempObject.Multiplexed, TempObject.RPC1, TempObject.RPC2, _
                TempObject.RPC3, TempObject.RPC4, CType(TempObject.RoutesFromSig.Clone, ArrayList), TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig)
            End If
            ' Refreshes the data error display after the stored data has changed.
            Startup.Data.DisplayDataErrors()
            UpdateTile = True
            ' Setting DialogResult closes the modal form and passes the result to the caller.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    'Handles a delete button click event
    Private Sub DeleteButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        DeleteObject()
    End Sub

    'Handles a cancel button click event
    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelBut.Click
        ' Discards everything held in TempObject; Startup.Data was never changed.
        UpdateTile = False
        Me.DialogResult = DialogResult.Cancel
    End Sub

#End Region

#Region "Form Action Functions to Inert/Delete/Update"
    'Used to Delete an entered object from memory
    Public Sub DeleteObject()
        ' Deleting needs an existing device at this cell.
        If ObjectLocation <> -1 Then
            ' The name and RPC entries are removed while the device can still be read from its
            ' cell; the list removal below comes after them.
            Startup.Data.NameIndex.Remove(Get4AspSigDevice.SignalID)
            If Get4AspSigDevice.RPC1 <> -1 Then Startup.Data.DeRegisterRPCBit(Get4AspSigDevice.RPC1)
            If Get4AspSigDevice.RPC2 <> -1 Then Startup.Data.DeRegisterRPCBit(Get4AspSigDevice.RPC2)
            If Get4AspSigDevice.RPC3 <> -1 Then Startup.Data.DeRegisterRPCBit(Get4AspSigDevice.RPC3)
            If Get4AspSigDevice.RPC4 <> -1 Then Startup.Data.DeRegisterRPCBit(Get4AspSigDevice.RPC4)
            ' For an auto signal, the link stored on its first route is cleared so that no route
            ' keeps a reference to the deleted signal.
            If Get4AspSigDevice.AutoSig = True And Get4AspSigDevice.RoutesFromSig.Count > 0 Then 'Delete AutoRoutes
                If Startup.Data.CheckRouteExists(CType(Get4AspSigDevice.RoutesFromSig(0), String)) Then
                    Startup.Data.GetRoute(Get4AspSigDevice.RoutesFromSig(0)).AButtonRef = ""
                End If
            End If
            Startup.Data.Devices(ObjectType).RemoveAt(ObjectLocation)
            ' Marks the cell as empty in layer 0 of the cell index.
            Startup.Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 0) = -1
            ' Passes the type and the removed position to RemoveFromIndex after the device has
            ' left its list.
            Startup.Data.RemoveFromIndex(ObjectType, ObjectLocation)
            Startup.Data.DisplayDataErrors()
            UpdateTile = True
            Me.DialogResult = DialogResult.OK
        Else
            ' The second argument is the message box caption.
            MessageBox.Show("No Object Selected - Can not Delete", mrcc)
        End If
    End Sub

    Public Sub UpdateForm()
        XPos.Text = CStr(DisplayLimits.CurrentX)
        YPos.Text = CStr(DisplayLimits.CurrentY)
        ' A type of -1 means the cell is empty, so the form starts in create mode with
        ' TempObject's default values.
        If Startup.Data.GetDeviceType(DisplayLimits.CurrentX, DisplayLimits.CurrentY) = -1 Then
            ObjectLocation = -1
        Else
            ObjectLocation = Startup.Data.GetDeviceLocation(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
            ' Copies the stored device into TempObject, cloning the route list so edits stay off
            ' the stored device until commit.
            TempObject.UpdateDetails(Get4AspSigDevice.SignalID, Get4AspSigDevice.SigDefAspect, Get4AspSigDevice.Symbol, Get4AspSigDevice.Multiplexed, _
            Get4AspSigDevice.RPC1, Get4AspSigDevice.RPC2, Get4AspSigDevice.RPC3, Get4AspSigDevice.RPC4, CType(Get4AspSigDevice.RoutesFromSig.Clone, ArrayList), _
            Get4AspSigDevice.MiscTrue, Get4AspSigDevice.MiscFalse, Get4AspSigDevice.AutoSig)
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
            RPCBitRef4.Text = CStr(TempObject.RPC4)
            ' Symbol codes 1, 7, 13 and 19 map to the four radio buttons; any other code falls
            ' back to RadioButton1.
            Select Case TempObject.Symbol
                Case 7 : RadioButton2.Checked = True
                Case 13 : RadioButton3.Checked = True
                Case 19 : RadioButton4.Checked = True
                Case Else : RadioButton1.Checked = True
            End Select
            ' The default aspect is stored as a list index in the DefaultAspect combo box.
            DefaultAspect.SelectedIndex = TempObject.SigDefAspect
            formlock = False
        End If
        ' Runs in both create and edit modes, so the route status text is always set.
        UpdateValidILText()
    End Sub

    Private Sub UpdateAutoRoutes()
        ' When AutoSig is turned off, the stored first route loses its AButtonRef link.
        If Get4AspSigDevice.AutoSig <> TempObject.AutoSig Then ' If changing from auto state, remove old link
            If TempObject.AutoSig = False Then
                If Get4AspSigDevice.RoutesFromSig.Count > 0 Then
                    If Startup.Data.CheckRouteExists(CType(Get4AspSigDevice.RoutesFromSig(0), String)) Then
                        Startup.Data.GetRoute(Get4AspSigDevice.RoutesFromSig(0)).AButtonRef = ""
                    End If
                End If
            End If
        End If
        ' Clears the old first route's link when the first route changes or the list becomes
        ' empty. For example, old routes R1 and new routes R2 clears R1's AButtonRef; if the first
        ' route is the same, nothing is cleared.
        If Get4AspSigDevice.RoutesFromSig.Count > 0 Then
            If TempObject.RoutesFromSig.Count > 0 Then
                If Get4AspSigDevice.RoutesFromSig(0) <> TempObject.RoutesFromSig(0) Then
                    If Startup.Data.CheckRouteExists(Get4AspSigDevice.RoutesFromSig(0)) Then Startup.Data.GetRoute(Get4AspSigDevice.RoutesFromSig(0)).AButtonRef = ""
                End If
            Else
                ' The new list is empty, so the old first route has nothing left to link to.
                If Startup.Data.CheckRouteExists(Get4AspSigDevice.RoutesFromSig(0)) Then Startup.Data.GetRoute(Get4AspSigDevice.RoutesFromSig(0)).AButtonRef = ""
            End If
        End If
    End Sub
#End Region

#Region "TextBox Validation Functions"
    'Forces only Numbers into RPC1 Textbox
    Private Sub OnlyNumbers(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef1.KeyPress
        ' Digits and the minus sign are accepted anywhere in the text, so something like "5-" can
        ' be typed; DetailsChanged then treats it as -1.
        Dim numbers As String = "1234567890-"
        ' Backspace (character code 8) is always allowed through.
        If Asc(e.KeyChar) <> 8 Then 'Not a backspace
            If InStr(numbers, e.KeyChar) = 0 Then
                ' Rejects the key, resets the box to the "no bit" value and warns the user.
                e.Handled = True
                RPCBitRef1.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", mrcc)
            End If
        End If
    End Sub

    'Forces only Numbers into RPC2 Textbox
    Private Sub OnlyNumbers2(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef2.KeyPress
        ' Same rule as OnlyNumbers, applied to the second RPC box.
        Dim numbers As String = "1234567890-"
        If Asc(e.KeyChar) <> 8 Then 'Not a backspace
            If InStr(numbers, e.KeyChar) = 0 Then
                e.Handled = True
                RPCBitRef2.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", mrcc)
            End If
        End If
    End Sub

    'Forces only Numbers into RPC3 Textbox
    Private Sub OnlyNumbers3(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef3.KeyPress
        ' Same rule as OnlyNumbers, applied to the third RPC box.
        Dim numbers As String = "1234567890-"
        If Asc(e.KeyChar) <> 8 Then 'Not a backspace
            If InStr(numbers, e.KeyChar) = 0 Then
                e.Handled = True
                RPCBitRef3.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", mrcc)
            End If
        End If
    End Sub

    'Forces only Numbers into RPC4 Textbox
    Private Sub OnlyNumbers4(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef4.KeyPress
        ' Same rule as OnlyNumbers, applied to the fourth RPC box.
        Dim numbers As String = "1234567890-"
        If Asc(e.KeyChar) <> 8 Then 'Not a backspace
            If InStr(numbers, e.KeyChar) = 0 Then
                e.Handled = True
                RPCBitRef4.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", mrcc)
            End If
        End If
    End Sub

#End Region

#Region "Check Boxes and Options Changed Events"
    ''' <summary>
    ''' A single handler for all text, aspect and multiplex controls; it rebuilds TempObject's
    ''' details from the current control values.
    ''' </summary>
    Private Sub DetailsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RPCBitRef1.TextChanged, RPCBitRef2.TextChanged, _
    RPCBitRef3.TextChanged, RPCBitRef4.TextChanged, SignalID.TextChanged, DefaultAspect.SelectedIndexChanged, Multiplexed.CheckedChanged
        If formlock = False Then
            Dim RPC1 As String
            Dim RPC2 As String
            Dim RPC3 As String
            Dim RPC4 As String
            ' An empty, negative or unparsable entry becomes -1. For example, "" gives -1, "-7"
            ' gives -1, "5-" gives -1 and "12" gives 12.
            If RPCBitRef1.Text = "" Or RPCBitRef1.Text.StartsWith("-") Or Not Integer.TryParse(RPCBitRef1.Text, Nothing) Then RPC1 = "-1" Else RPC1 = RPCBitRef1.Text
            If RPCBitRef2.Text = "" Or RPCBitRef2.Text.StartsWith("-") Or Not Integer.TryParse(RPCBitRef2.Text, Nothing) Then RPC2 = "-1" Else RPC2 = RPCBitRef2.Text
            If RPCBitRef3.Text = "" Or RPCBitRef3.Text.StartsWith("-") Or Not Integer.TryParse(RPCBitRef3.Text, Nothing) Then RPC3 = "-1" Else RPC3 = RPCBitRef3.Text
            If RPCBitRef4.Text = "" Or RPCBitRef4.Text.StartsWith("-") Or Not Integer.TryParse(RPCBitRef4.Text, Nothing) Then RPC4 = "-1" Else RPC4 = RPCBitRef4.Text
            ' The symbol, routes and aspect conditions are kept from TempObject, because these
            ' controls do not edit them.
            TempObject.UpdateDetails(SignalID.Text, DefaultAspect.SelectedIndex, TempObject.Symbol, Multiplexed.Checked, CInt(RPC1), CInt(RPC2), CInt(RPC3), CInt(RPC4), _
                CType(TempObject.RoutesFromSig.Clone, ArrayList), TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig)
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' Each radio button sets its own symbol code, but only for user changes, not while
        ' UpdateForm is filling the controls.
        If formlock = False Then TempObject.ChangeSymbol(1)
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(7)
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(13)
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(19)
    End Sub

#End Region

#Region "IntelLocking Route List Handling"
    Private Sub EditRouteListButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditRouteListButton.Click
        ' A separate dialog edits the route list and aspect conditions. It receives a cloned list
        ' so TempObject's list is not changed during editing.
        Dim ILList As frmILSignal = New frmILSignal
        ILList.UpdateData(TempObject.SignalID, CType(TempObject.RoutesFromSig.Clone, ArrayList), TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig)
        ILList.ShowDialog()
        ' The results are read back into TempObject after the modal dialog returns and before it
        ' is disposed.
        TempObject.RoutesFromSig = ILList.RouteList
        TempObject.MiscTrue = ILList.AspectMiscTrue
        TempObject.MiscFalse = ILList.AspectMiscFalse
        TempObject.AutoSig = ILList.AutoSig
        UpdateValidILText()
        ILList.Dispose() : ILList = Nothing
    End Sub

    ''' <summary>
    ''' The empty-list check comes first, so ILDataValid is consulted only when routes exist.
    ''' </summary>
    Private Sub UpdateValidILText()
        If TempObject.RoutesFromSig.Count = 0 Then
            ILValidText.Text = "Route List is Empty"
        ElseIf TempObject.ILDataValid Then
            ILValidText.Text = "Aspect Conditions are VALID"
        Else
            ILValidText.Text = "Aspect Conditions are INVALID"
        End If
    End Sub
#End Region

End Class
