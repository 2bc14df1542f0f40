''' <summary>
''' A dialog for creating, editing or deleting the isolated exit device at the grid cell given by
''' CurrentX and CurrentY. UpdateForm loads any existing device into TempObject and the controls.
''' While formlock is off, the change handlers copy the user's edits into TempObject. Create/Update
''' validates TempObject, then either appends a new device to Data.Devices(ObjectType) and records
''' it in DeviceIndex and NameIndex, or updates the stored device in place. UpdateTile is set True
''' whenever stored data changes and False on cancel.
''' </summary>
Public Class frmInsertIsolatedExit
    Inherits System.Windows.Forms.Form

    Dim ObjectType As Integer = DeviceType.Exit
    ''' <summary>
    ''' Position of this cell's device in Data.Devices(ObjectType), or -1 when the cell has none. A
    ''' value of -1 selects the create path and blocks deletion.
    ''' </summary>
    Dim ObjectLocation As Integer = -1

    ''' <summary>
    ''' Working copy that edits go into. Its symbol starts at 148, which matches RadioButton1 and
    ''' the Case Else branch in UpdateForm.
    ''' </summary>
    Dim TempObject As New IsolatedExit(CurrentX, CurrentY, "", 0, 148, New ArrayList(1), "", "", False)

    Public UpdateTile As Boolean = False

    ''' <summary>
    ''' Set while UpdateForm fills the controls, so the change events this raises do not write
    ''' half-loaded values back into TempObject.
    ''' </summary>
    Dim formlock As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "  Load Objects - Get Device"

    Private Function GetExitDevice() As IsolatedExit
        ' Looked up afresh on every call from the current cell rather than cached.
        Return Data.GetDevice(CurrentX, CurrentY)
    End Function

#End Region
#Region "  Create/Update - Delete - Cancel"

    Private Sub CreateUpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateUpdateButton.Click
        ' On failed validation nothing is stored and the dialog stays open.
        If TempObject.validate = True Then
            If ObjectLocation = -1 Then
                ' The stored device copies TempObject's fields and clones its route list, so later
                ' edits in this form do not share that list; Add returns the new position.
                ObjectLocation = Data.Devices(ObjectType).Add(New IsolatedExit(CurrentX, CurrentY, TempObject.SignalID, TempObject.SigDefAspect, TempObject.Symbol, TempObject.RoutesFromSig.Clone, TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig))
                Data.DeviceIndex(CurrentX, CurrentY, 0) = ObjectType
                Data.DeviceIndex(CurrentX, CurrentY, 1) = ObjectLocation
                Data.NameIndex.Add(TempObject.SignalID, MakePoint(CurrentX, CurrentY))
            Else
                ' On a rename the old key must be removed while GetExitDevice still holds the old
                ' ID, before UpdateDetails overwrites it, so NameIndex keeps a single entry for
                ' the device.
                If GetExitDevice.SignalID <> TempObject.SignalID Then
                    Data.NameIndex.Remove(GetExitDevice.SignalID)
                    Data.NameIndex.Add(TempObject.SignalID, MakePoint(CurrentX, CurrentY))
                End If
                GetExitDevice.UpdateDetails(TempObject.SignalID, TempObject.SigDefAspect, TempObject.Symbol, TempObject.RoutesFromSig.Clone, TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig)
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

    Public Sub DeleteObject()
        If ObjectLocation <> -1 Then
            ' The name is read while the device is still in the list, before RemoveAt shifts the
            ' later entries down by one.
            Data.NameIndex.Remove(GetExitDevice.SignalID)
            Data.Devices(ObjectType).RemoveAt(ObjectLocation)
            Data.DeviceIndex(CurrentX, CurrentY, 0) = -1
            Data.RemoveFromIndex(ObjectType, ObjectLocation)
            Data.DisplayDataErrors()
            UpdateTile = True
            Me.DialogResult = DialogResult.OK
        Else
            MessageBox.Show("No Object Selected - Can not Delete", mrcc)
        End If
    End Sub

#End Region

    Public Sub UpdateForm()
        XPos.Text = CurrentX
        YPos.Text = CurrentY

        ' For an empty cell TempObject keeps its defaults and only the position boxes are filled.
        If Data.GetDeviceType(CurrentX, CurrentY) = -1 Then
            ObjectLocation = -1
            Exit Sub
        End If
        ObjectLocation = Data.GetDeviceLocation(CurrentX, CurrentY)

        TempObject.UpdateDetails(GetExitDevice.SignalID, GetExitDevice.SigDefAspect, GetExitDevice.Symbol, GetExitDevice.RoutesFromSig.Clone, GetExitDevice.MiscTrue, GetExitDevice.MiscFalse, GetExitDevice.AutoSig)
        formlock = True
        SignalID.Text = TempObject.SignalID

        ' Symbols 149 to 155 map to RadioButton2 to RadioButton8 in order; any other value,
        ' including the default 148, selects RadioButton1.
        Select Case TempObject.Symbol
            Case 149 : RadioButton2.Checked = True
            Case 150 : RadioButton3.Checked = True
            Case 151 : RadioButton4.Checked = True
            Case 152 : RadioButton5.Checked = True
            Case 153 : RadioButton6.Checked = True
            Case 154 : RadioButton7.Checked = True
            Case 155 : RadioButton8.Checked = True
            Case Else : RadioButton1.Checked = True
        End Select

        ' The stored aspect is used directly as the list index, so it must lie within the range of
        ' DefaultAspect's items.
        DefaultAspect.SelectedIndex = TempObject.SigDefAspect
        formlock = False
    End Sub


#Region "  Change Details"

    Private Sub DetailsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SignalID.TextChanged, DefaultAspect.SelectedIndexChanged
        ' Only the ID and aspect come from the controls; the symbol, routes and other fields are
        ' carried over from TempObject unchanged.
        If formlock = False Then TempObject.UpdateDetails(SignalID.Text, DefaultAspect.SelectedIndex, TempObject.Symbol, TempObject.RoutesFromSig.Clone, TempObject.MiscTrue, TempObject.MiscFalse, TempObject.AutoSig)
    End Sub

    ''' <summary>
    ''' Each radio handler sets the symbol code that UpdateForm maps to that button.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(148)
    End Sub
    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(149)
    End Sub
    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(150)
    End Sub
    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(151)
    End Sub
    Private Sub RadioButton5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(152)
    End Sub
    Private Sub RadioButton6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(153)
    End Sub
    Private Sub RadioButton7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(154)
    End Sub
    Private Sub RadioButton8_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged
        If formlock = False Then TempObject.ChangeSymbol(155)
    End Sub

#End Region

End Class
