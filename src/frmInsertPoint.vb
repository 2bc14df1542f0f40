''' <summary>
''' Edits the Points device at the display cell given by DisplayLimits.CurrentX and CurrentY: it
''' creates one there, or changes or deletes the one already stored. UpdateForm must run first. It
''' sets ObjectLocation to choose between create and update, copies any stored device into
''' TempObject, and fills the controls while formlock stops the change handlers from writing back.
''' The handlers then copy each edit into TempObject. CreateUpdateButton_Click either adds a new
''' device built from TempObject, or compares it field by field with the stored device to move
''' track, point, pair, name and output bit references before applying it.
''' </summary>
Public Class frmInsertPoint

    ''' <summary>
    ''' Selects the device list and the DeviceIndex type used for every add, lookup and removal in
    ''' this form.
    ''' </summary>
    Private ObjectType As Integer = DeviceType.Points
    ''' <summary>
    ''' Position of the edited device within its device list; -1 means the cell is empty, so Create
    ''' adds a new device and Delete refuses.
    ''' </summary>
    Private ObjectLocation As Integer = -1
    ''' <summary>
    ''' Working copy that the controls write into; it starts on symbol 36, which is RadioButton1's
    ''' value.
    ''' </summary>
    Private TempObject As New Points(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 36, False, "", "", 1, False, "", "", "", "", "", False, "", "")
    ''' <summary>
    ''' Set True only after a successful store or delete, and False on cancel, so the caller knows
    ''' whether to redraw the tile.
    ''' </summary>
    Public UpdateTile As Boolean = False
    ''' <summary>
    ''' While True, the text and checkbox handlers skip writing to TempObject, so UpdateForm can
    ''' fill the controls without feeding half-set values back.
    ''' </summary>
    Private formlock As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reads the stored device anew on each call, so inside CreateUpdateButton_Click it returns the
    ''' old values until the Update calls at the end overwrite them.
    ''' </summary>
    Private Function GetPointsDevice() As Points
        Return CType(Data.GetDevice(DisplayLimits.CurrentX, DisplayLimits.CurrentY), Points)
    End Function

    Private Sub CreateUpdateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CreateUpdateButton.Click
        ' With NR inverted, the stored symbol is the radio value plus 4; for example,
        ' RadioButton2's 44 is saved as 48. The offset is added before Validate and the store, and
        ' taken off again at the end.
        If TempObject.NRInvert = True Then
            TempObject.UpdateSymbol(TempObject.Symbol + 4)
        End If
        If TempObject.Validate = True Then
            If ObjectLocation = -1 Then
                ' A fresh Points, separate from TempObject, is stored. The position returned by
                ' Add becomes ObjectLocation and is written with the type into DeviceIndex, so
                ' GetDevice finds it at this cell.
                ObjectLocation = Data.Devices(ObjectType).Add(New Points(DisplayLimits.CurrentX, DisplayLimits.CurrentY, TempObject.Symbol, TempObject.IsTkAssn, TempObject.TkSecAssn, TempObject.PointName, TempObject.OutputBit, TempObject.PointAssn, TempObject.PointAssnRef1, TempObject.PointAssnPos1, TempObject.PointAssnRef2, TempObject.PointAssnPos2, TempObject.PointPair, TempObject.NRInvert, TempObject.MiscTrue, TempObject.MiscFalse))
                Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 0) = ObjectType
                Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 1) = ObjectLocation
                ' NameIndex maps the name to this cell; the linked section and points are then
                ' told about this cell.
                Data.NameIndex.Add(TempObject.PointName, DisplayLimits.MakePoint(DisplayLimits.CurrentX, DisplayLimits.CurrentY))
                If TempObject.IsTkAssn = True Then 'Add Track Element Assn
                    CType(Data.GetObject(TempObject.TkSecAssn), TrackSection).AddTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                End If
                If TempObject.PointAssn = True Then 'add point elements
                    CType(Data.GetObject(TempObject.PointAssnRef1), Points).AddTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                    If TempObject.PointAssnRef2 <> "" Then
                        CType(Data.GetObject(TempObject.PointAssnRef2), Points).AddTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                    End If
                End If
                ' Pairing is two-way: the partner named in WorksWith gets this point's name back.
                If TempObject.PointPair <> "" Then
                    CType(Data.GetObject(TempObject.PointPair), Points).PointPair = TempObject.PointName
                End If
                ' -1 means no output bit; any other value is registered.
                If TempObject.OutputBit <> -1 Then
                    Data.RegisterRPCBit(TempObject.OutputBit)
                End If
            Else
                ' Update path: each block compares the stored (old) device with TempObject and
                ' touches only the references that changed. These comparisons must run before the
                ' Update calls below, because afterwards GetPointsDevice returns the new values.
                If Not (GetPointsDevice.IsTkAssn = TempObject.IsTkAssn) Or Not (GetPointsDevice.TkSecAssn = TempObject.TkSecAssn) Then
                    ' A changed section first removes this cell from the old section, then adds it
                    ' to the new one; for example, moving from section A to B removes from A and
                    ' adds to B.
                    If TempObject.IsTkAssn = True Then 'setup new assn
                        If GetPointsDevice.IsTkAssn = True Then
                            CType(Data.GetObject(GetPointsDevice.TkSecAssn), TrackSection).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                        End If
                        CType(Data.GetObject(TempObject.TkSecAssn), TrackSection).AddTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                    Else 'remove any assn
                        If GetPointsDevice.IsTkAssn = True Then
                            CType(Data.GetObject(GetPointsDevice.TkSecAssn), TrackSection).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                        End If
                    End If
                End If

                ' Same pattern for linked points: the old references drop this cell (Ref2 only
                ' when non-empty), then the new ones take it.
                If Not (GetPointsDevice.PointAssn = TempObject.PointAssn) Or Not (GetPointsDevice.PointAssnRef1 = TempObject.PointAssnRef1) Or Not (GetPointsDevice.PointAssnRef2 = TempObject.PointAssnRef2) Then
                    If TempObject.PointAssn = True Then 'setup new assn
                        If GetPointsDevice.PointAssn = True Then
                            CType(Data.GetObject(GetPointsDevice.PointAssnRef1), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                            If GetPointsDevice.PointAssnRef2 <> "" Then
                                CType(Data.GetObject(GetPointsDevice.PointAssnRef2), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                            End If
                        End If
                        CType(Data.GetObject(TempObject.PointAssnRef1), Points).AddTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                        If TempObject.PointAssnRef2 <> "" Then
                            CType(Data.GetObject(TempObject.PointAssnRef2), Points).AddTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                        End If
                    Else 'remove any assn
                        If GetPointsDevice.PointAssn = True Then
                            CType(Data.GetObject(GetPointsDevice.PointAssnRef1), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                            If GetPointsDevice.PointAssnRef2 <> "" Then
                                CType(Data.GetObject(GetPointsDevice.PointAssnRef2), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                            End If
                        End If
                    End If
                End If
                ' Renaming rekeys NameIndex, and the existing partner, which still holds the old
                ' name, is given the new one.
                If GetPointsDevice.PointName <> TempObject.PointName Then
                    Data.NameIndex.Remove(GetPointsDevice.PointName)
                    Data.NameIndex.Add(TempObject.PointName, DisplayLimits.MakePoint(DisplayLimits.CurrentX, DisplayLimits.CurrentY))
                    If GetPointsDevice.PointPair <> "" Then    'update existing pair
                        Data.GetPoint(GetPointsDevice.PointPair).PointPair = TempObject.PointName
                    End If
                End If
                ' On a pair change, the old partner's back-reference is cleared, and any new
                ' partner is pointed at this name.
                If GetPointsDevice.PointPair <> TempObject.PointPair Then
                    If TempObject.PointPair = "" Then     'remove pair
                        CType(Data.GetObject(GetPointsDevice.PointPair), Points).PointPair = ""
                    Else
                        If GetPointsDevice.PointPair <> "" Then    'remove existing pair reference if it exists
                            CType(Data.GetObject(GetPointsDevice.PointPair), Points).PointPair = ""
                        End If
                        CType(Data.GetObject(TempObject.PointPair), Points).PointPair = TempObject.PointName
                    End If
                End If
                ' The old bit is deregistered and the new one registered, skipping -1 on either
                ' side; an unchanged bit is left alone, so it is never registered twice.
                If GetPointsDevice.OutputBit <> TempObject.OutputBit Then
                    If GetPointsDevice.OutputBit <> -1 Then
                        Data.DeRegisterRPCBit(GetPointsDevice.OutputBit)
                    End If
                    If TempObject.OutputBit <> -1 Then
                        Data.RegisterRPCBit(TempObject.OutputBit)
                    End If
                End If
                ' Only now is the stored device overwritten. TempObject's symbol still carries the
                ' +4 here, so the stored symbol includes the offset.
                GetPointsDevice.UpdateTkAssn(TempObject.IsTkAssn, TempObject.TkSecAssn)
                GetPointsDevice.UpdateSymbol(TempObject.Symbol)
                GetPointsDevice.UpdatePointAssn(TempObject.PointAssn, TempObject.PointAssnRef1, TempObject.PointAssnPos1, TempObject.PointAssnRef2, TempObject.PointAssnPos2, TempObject.PointPair)
                GetPointsDevice.UpdatePoint(TempObject.PointName, TempObject.OutputBit, TempObject.NRInvert, TempObject.MiscTrue, TempObject.MiscFalse)
            End If
            ' The save has already happened. An invalid Misc reference only produces a warning,
            ' and anything but a misc output counts as invalid.
            If TempObject.MiscTrue <> "" And Data.CheckReference(TempObject.MiscTrue) <> DeviceType.MiscOP Then
                MessageBox.Show("Warning - Misc. True Reference is not valid. This must be corrected before leaving Design Mode.", mrcc)
            End If
            If TempObject.MiscFalse <> "" And Data.CheckReference(TempObject.MiscFalse) <> DeviceType.MiscOP Then
                MessageBox.Show("Warning - Misc. False Reference is not valid. This must be corrected before leaving Design Mode.", mrcc)
            End If
            ' Runs after the warnings, for both the add and the update path.
            Data.DisplayDataErrors()
            UpdateTile = True
            ' Setting DialogResult closes the form when it was shown as a dialog.
            Me.DialogResult = DialogResult.OK
        End If
        ' Stored or not, the 4 is taken off again. This leaves TempObject on its base symbol, so
        ' a second press, or the next point inserted, adds it only once.
        If TempObject.NRInvert = True Then
            TempObject.UpdateSymbol(TempObject.Symbol - 4)
        End If
    End Sub


    ''' <summary>
    ''' Deleting goes through the public DeleteObject, so the checks there apply to the button too.
    ''' </summary>
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click

        Me.DeleteObject()

    End Sub


    ''' <summary>
    ''' Closes without touching stored data; edits held in TempObject are not saved.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBut.Click

        UpdateTile = False
        Me.DialogResult = DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Loads the current cell into the form before it is shown, and sets ObjectLocation, which
    ''' Create and Delete later depend on.
    ''' </summary>
    Public Sub UpdateForm()

        XPos.Text = DisplayLimits.CurrentX
        YPos.Text = DisplayLimits.CurrentY

        ' A type of -1 marks an empty cell; ObjectLocation -1 puts Create on the add path, and
        ' TempObject and the controls are left as they are.
        If Data.GetDeviceType(DisplayLimits.CurrentX, DisplayLimits.CurrentY) = -1 Then
            ObjectLocation = -1
        Else
            ObjectLocation = Data.GetDeviceLocation(DisplayLimits.CurrentX, DisplayLimits.CurrentY)

            ' Stored values go into TempObject first, and the controls are then filled from
            ' TempObject.
            TempObject.UpdateTkAssn(GetPointsDevice.IsTkAssn, GetPointsDevice.TkSecAssn)
            TempObject.UpdateSymbol(GetPointsDevice.Symbol)
            TempObject.UpdatePointAssn(GetPointsDevice.PointAssn, GetPointsDevice.PointAssnRef1, GetPointsDevice.PointAssnPos1, GetPointsDevice.PointAssnRef2, GetPointsDevice.PointAssnPos2, GetPointsDevice.PointPair)
            TempObject.UpdatePoint(GetPointsDevice.PointName, GetPointsDevice.OutputBit, GetPointsDevice.NRInvert, GetPointsDevice.MiscTrue, GetPointsDevice.MiscFalse)

            ' Stops the text and checkbox handlers from rewriting TempObject while controls are
            ' set one by one.
            formlock = True

            TkSection.Text = TempObject.TkSecAssn
            MiscTrue.Text = TempObject.MiscTrue
            MiscFalse.Text = TempObject.MiscFalse
            If TempObject.IsTkAssn = True Then
                TkSectionAssn.CheckState = CheckState.Checked
            Else
                TkSectionAssn.CheckState = CheckState.Unchecked
            End If
            If TempObject.PointAssn = True Then
                PointAssn.CheckState = CheckState.Checked
            Else
                PointAssn.CheckState = CheckState.Unchecked
            End If
            If TempObject.NRInvert = True Then
                InvertNR.CheckState = CheckState.Checked
            Else
                InvertNR.CheckState = CheckState.Unchecked
            End If
            PointID.Text = TempObject.PointName
            WorksWith.Text = TempObject.PointPair
            RPCBitRef.Text = TempObject.OutputBit
            PRef1.Text = TempObject.PointAssnRef1
            PRef2.Text = TempObject.PointAssnRef2
            PPosRef1.Text = TempObject.PointAssnPos1
            PPosRef2.Text = TempObject.PointAssnPos2
            ' The stored symbol includes the +4 when NR is inverted, so it is taken off here to
            ' match a base radio value; for example, 48 becomes 44 and selects RadioButton2.
            ' Create adds it back on store.
            If TempObject.NRInvert = True Then
                TempObject.UpdateSymbol(TempObject.Symbol - 4)
            End If
            ' The radio handlers do not check formlock. Checking a button here that was not checked
            ' fires its handler and writes that button's base value into TempObject. Any value not
            ' listed falls to RadioButton1, and becomes 36 when that changes the check.
            Select Case TempObject.Symbol
                Case 44
                    RadioButton2.Checked = True
                Case 52
                    RadioButton3.Checked = True
                Case 60
                    RadioButton4.Checked = True
                Case 68
                    RadioButton5.Checked = True
                Case 76
                    RadioButton6.Checked = True
                Case 84
                    RadioButton7.Checked = True
                Case 92
                    RadioButton8.Checked = True
                Case Else
                    RadioButton1.Checked = True
            End Select
            'call set the radio buttons
            formlock = False
        End If
    End Sub

    ''' <summary>
    ''' Removes the device at the current cell after undoing every reference it created: section and
    ''' point links, the partner's pair, the output bit and the name. All reads through
    ''' GetPointsDevice come before RemoveAt, because once the device leaves the list the cell no
    ''' longer leads to it.
    ''' </summary>
    Public Sub DeleteObject()

        If ObjectLocation <> -1 Then
            Dim tmp As Points = CType(Data.GetDevice(DisplayLimits.CurrentX, DisplayLimits.CurrentY), Points)
            ' While AttachedTrackElements reports True, nothing is changed and the dialog stays
            ' open with a message.
            If tmp.AttachedTrackElements = False Then
                If GetPointsDevice.IsTkAssn = True Then
                    CType(Data.GetObject(GetPointsDevice.TkSecAssn), TrackSection).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                End If
                If GetPointsDevice.PointAssn = True Then
                    CType(Data.GetObject(GetPointsDevice.PointAssnRef1), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                    If GetPointsDevice.PointAssnRef2 <> "" Then
                        CType(Data.GetObject(GetPointsDevice.PointAssnRef2), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                    End If
                End If
                If GetPointsDevice.PointPair <> "" Then
                    CType(Data.GetObject(GetPointsDevice.PointPair), Points).PointPair = ""
                End If
                If GetPointsDevice.OutputBit <> -1 Then
                    Data.DeRegisterRPCBit(GetPointsDevice.OutputBit)
                End If
                Data.NameIndex.Remove(GetPointsDevice.PointName)
                Data.Devices(ObjectType).RemoveAt(ObjectLocation)
                ' Resets the cell's type marker to -1, which UpdateForm reads as an empty cell;
                ' RemoveFromIndex is given the removed type and position.
                Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 0) = -1
                Data.RemoveFromIndex(ObjectType, ObjectLocation)
                Data.DisplayDataErrors()
                UpdateTile = True
                Me.DialogResult = DialogResult.OK
            Else
                MessageBox.Show("Can Not Delete while Track Elements still reference this Point", mrcc)
            End If
        Else
            MessageBox.Show("No Object Selected - Can not Delete", mrcc)
        End If
    End Sub

    ''' <summary>
    ''' Each radio handler writes its base symbol, without checking formlock or whether the button
    ''' is now checked; the NR offset is added only at store time.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        TempObject.UpdateSymbol(36)
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        TempObject.UpdateSymbol(44)
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        TempObject.UpdateSymbol(52)
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        TempObject.UpdateSymbol(60)
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        TempObject.UpdateSymbol(68)
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        TempObject.UpdateSymbol(76)
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        TempObject.UpdateSymbol(84)
    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged
        TempObject.UpdateSymbol(92)
    End Sub

    ''' <summary>
    ''' The checkbox and the text box both push the pair of values together, so TempObject always
    ''' holds the current state of each.
    ''' </summary>
    Private Sub TkSectionAssn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TkSectionAssn.CheckedChanged
        If formlock = False Then
            TempObject.UpdateTkAssn(TkSectionAssn.Checked, TkSection.Text)
        End If
    End Sub

    Private Sub TkSection_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TkSection.TextChanged
        If formlock = False Then
            TempObject.UpdateTkAssn(TkSectionAssn.Checked, TkSection.Text)
        End If
    End Sub

    ''' <summary>
    ''' Shared by six controls, but only the two position boxes are validated: N or R in either
    ''' case, or empty, is accepted and upper-cased. Assigning Text raises TextChanged when the text
    ''' differs and re-enters this handler. A lowercase "n" therefore comes back as "N" and is
    ''' stored, and an invalid entry is replaced by "N", which the re-entered call stores before the
    ''' message shows.
    ''' </summary>
    Private Sub PointAssn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PointAssn.CheckedChanged, PRef1.TextChanged, PPosRef1.TextChanged, PRef2.TextChanged, PPosRef2.TextChanged, WorksWith.TextChanged
        If formlock = False Then
            Select Case PPosRef1.Text
                Case "n", "N", "r", "R", ""
                    PPosRef1.Text = PPosRef1.Text.ToUpper
                    TempObject.UpdatePointAssn(PointAssn.Checked, PRef1.Text, PPosRef1.Text, PRef2.Text, PPosRef2.Text, WorksWith.Text)
                Case Else
                    PPosRef1.Text = "N"
                    MessageBox.Show("Point Position must be N or R", mrcc)
            End Select
            Select Case PPosRef2.Text
                Case "n", "N", "r", "R", ""
                    PPosRef2.Text = PPosRef2.Text.ToUpper
                    TempObject.UpdatePointAssn(PointAssn.Checked, PRef1.Text, PPosRef1.Text, PRef2.Text, PPosRef2.Text, WorksWith.Text)
                Case Else
                    PPosRef2.Text = "N"
                    MessageBox.Show("Point Position must be N or R", mrcc)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Lets through digits, '-' and backspace (key code 8); any other key is swallowed, the box is
    ''' reset to "-1" and a warning is shown.
    ''' </summary>
    Private Sub OnlyNumbers(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        Dim MyValidKeys As String = "1234567890-"

        If KeyAscii <> 8 Then
            If InStr(MyValidKeys, e.KeyChar) = 0 Then
                e.Handled = True
                RPCBitRef.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", mrcc)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any of five controls rebuilds TempObject's point fields from all of them at once. The bit
    ''' text becomes -1 when it is empty, starts with '-', or fails Integer parsing (including
    ''' values too large). For example, "12" gives 12, while "-3" and "1-2" both give -1.
    ''' </summary>
    Private Sub PointsRef_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RPCBitRef.TextChanged, PointID.TextChanged, InvertNR.CheckedChanged, MiscTrue.TextChanged, MiscFalse.TextChanged
        If formlock = False Then
            Dim tmp As String
            If RPCBitRef.Text = "" Or RPCBitRef.Text.StartsWith("-") Or Not Integer.TryParse(RPCBitRef.Text, Nothing) Then
                tmp = "-1"
            Else
                tmp = RPCBitRef.Text
            End If
            TempObject.UpdatePoint(PointID.Text, Convert.ToInt32(tmp), InvertNR.Checked, MiscTrue.Text, MiscFalse.Text)
        End If
    End Sub

End Class
