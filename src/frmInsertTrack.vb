' ****************************************************************************
' ******************************* Insert Track *************************************
' ****************************************************************************

Public Class frmInsertTrack
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fixed to the track device type. It is the first index into Startup.Data.Devices and the
    ''' value written into slot 0 of Startup.Data.DeviceIndex for the current cell.
    ''' </summary>
    Dim ObjectType As Integer = DeviceType.Track                               ' Used To Determine Device Type In Device Array
    ''' <summary>
    ''' Index of the edited track inside its device-type collection, or -1 when the current cell has
    ''' no device. UpdateForm sets it, and CreateUpdateButton_Click and DeleteObject branch on it to
    ''' choose between create, update and delete.
    ''' </summary>
    Dim ObjectLocation As Integer = -1                          ' Location Of Device Inside Specific Device Type Array
    ''' <summary>
    ''' Staging copy that every control handler edits. It starts with symbol 0, no section or points
    ''' association, and empty references. The stored device changes only when Create/Update is
    ''' pressed, so Cancel leaves the data untouched.
    ''' </summary>
    Dim TempObject As New PlainTrack(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 0, False, "", False, "", "", "", "", "", "")
    ''' <summary>
    ''' Flag the caller can read after the dialog closes. Create, update and delete set it to True;
    ''' Cancel sets it to False.
    ''' </summary>
    Public UpdateTile As Boolean = False
    ''' <summary>
    ''' Set by UpdateForm while it fills the controls in code. Without it, each control assignment
    ''' would fire a change handler. That handler would write a half-filled mix of old and new
    ''' control values back into TempObject.
    ''' </summary>
    Dim formlock As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Fetches the stored device at the current cell again on every call and casts it to
    ''' PlainTrack. Callers use it only when ObjectLocation is not -1.
    ''' </summary>
    Private Function GetPlainTrackDevice() As PlainTrack            ' Returns Current Device
        Return CType(Startup.Data.GetDevice(DisplayLimits.CurrentX, DisplayLimits.CurrentY), PlainTrack)
    End Function
    '************************************************************************************************************
    '************************************************************************************************************
    'Button Presses
    '************************************************************************************************************
    '************************************************************************************************************
    Private Sub CreateUpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateUpdateButton.Click
        ' When Validate returns False, nothing is stored and DialogResult is not set, so the form
        ' stays open for correction.
        If TempObject.Validate = True Then      ' Check Data Entered Fits Within Device Array Structure
            If ObjectLocation = -1 Then  ' Create Object With TempObject Data
                ' Create path. It builds a new PlainTrack from TempObject's fields instead of
                ' storing TempObject itself. The value returned by Add becomes ObjectLocation for
                ' any later update or delete in this form.
                ObjectLocation = Startup.Data.Devices(ObjectType).Add(New PlainTrack(DisplayLimits.CurrentX, DisplayLimits.CurrentY, TempObject.Symbol, TempObject.IsTkAssn, TempObject.TkSecAssn, TempObject.PointAssn, TempObject.PointsRef1, TempObject.PointsPosRef1, TempObject.PointsRef2, TempObject.PointsPosRef2, TempObject.PointsRef3, TempObject.PointsPosRef3))
                ' DeviceIndex keeps two values per cell: slot 0 holds the device type and slot 1
                ' holds the position within that type's collection. UpdateForm and DeleteObject
                ' rely on this pairing.
                Startup.Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 0) = ObjectType                            ' Add Object To Index In Main Form Module
                Startup.Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 1) = ObjectLocation                               ' Add Objects Location Within Device Type Array
                If TempObject.IsTkAssn = True Then
                    ' Registers this cell with the track section named in TkSecAssn. GetObject
                    ' looks the object up by that name, and the cast assumes it is a TrackSection.
                    CType(Startup.Data.GetObject(TempObject.TkSecAssn), TrackSection).AddTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                End If
                If TempObject.PointAssn = True Then
                    ' PointsRef1 is always registered when points are associated. References 2 and
                    ' 3 are optional and are skipped when their text is empty.
                    CType(Startup.Data.GetObject(TempObject.PointsRef1), Points).AddTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                    If TempObject.PointsRef2 <> "" Then CType(Startup.Data.GetObject(TempObject.PointsRef2), Points).AddTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                    If TempObject.PointsRef3 <> "" Then CType(Startup.Data.GetObject(TempObject.PointsRef3), Points).AddTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                End If
            Else         ' Update Object In Data array with Temp object Values
                ' Update path. Track-section registration is touched only when the association
                ' flag or the section name differs from the stored device. GetPlainTrackDevice
                ' still returns the old values here, because the stored device is rewritten only
                ' further down. Example: stored "T1", new "T2" removes the cell from T1 and adds
                ' it to T2. If both are unchanged, nothing is removed or added.
                If GetPlainTrackDevice.IsTkAssn <> TempObject.IsTkAssn Or GetPlainTrackDevice.TkSecAssn <> TempObject.TkSecAssn Then
                    If TempObject.IsTkAssn = True Then
                        If GetPlainTrackDevice.IsTkAssn = True Then
                            CType(Startup.Data.GetObject(GetPlainTrackDevice.TkSecAssn), TrackSection).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                        End If
                        CType(Startup.Data.GetObject(TempObject.TkSecAssn), TrackSection).AddTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                    Else
                        ' Association switched off: the cell is removed from the old section and
                        ' added to none.
                        If GetPlainTrackDevice.IsTkAssn = True Then
                            CType(Startup.Data.GetObject(GetPlainTrackDevice.TkSecAssn), TrackSection).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                        End If
                    End If
                End If
                ' Any change to the points flag or to one of the three point names moves the cell
                ' from every old points object to every new one. A change only to the N/R position
                ' fields does not enter this block, but UpdatePointAssn below still stores it.
                If GetPlainTrackDevice.PointAssn <> TempObject.PointAssn Or GetPlainTrackDevice.PointsRef1 <> TempObject.PointsRef1 Or GetPlainTrackDevice.PointsRef2 <> TempObject.PointsRef2 Or GetPlainTrackDevice.PointsRef3 <> TempObject.PointsRef3 Then
                    If TempObject.PointAssn = True Then
                        If GetPlainTrackDevice.PointAssn = True Then
                            CType(Startup.Data.GetObject(GetPlainTrackDevice.PointsRef1), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                            If GetPlainTrackDevice.PointsRef2 <> "" Then CType(Startup.Data.GetObject(GetPlainTrackDevice.PointsRef2), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                            If GetPlainTrackDevice.PointsRef3 <> "" Then CType(Startup.Data.GetObject(GetPlainTrackDevice.PointsRef3), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                        End If
                        CType(Startup.Data.GetObject(TempObject.PointsRef1), Points).AddTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                        If TempObject.PointsRef2 <> "" Then CType(Startup.Data.GetObject(TempObject.PointsRef2), Points).AddTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                        If TempObject.PointsRef3 <> "" Then CType(Startup.Data.GetObject(TempObject.PointsRef3), Points).AddTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                    Else
                        ' Points association switched off: the cell is unregistered from each old
                        ' points object that has a name.
                        If GetPlainTrackDevice.PointAssn = True Then
                            CType(Startup.Data.GetObject(GetPlainTrackDevice.PointsRef1), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                            If GetPlainTrackDevice.PointsRef2 <> "" Then CType(Startup.Data.GetObject(GetPlainTrackDevice.PointsRef2), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                            If GetPlainTrackDevice.PointsRef3 <> "" Then CType(Startup.Data.GetObject(GetPlainTrackDevice.PointsRef3), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                        End If
                    End If
                End If
                ' These writes must stay after the registration blocks. Those blocks compare
                ' against, and remove from, the old stored values.
                GetPlainTrackDevice.UpdateTkAssn(TempObject.IsTkAssn, TempObject.TkSecAssn)      ' Update Objects Track Section Assn Status In Data array
                GetPlainTrackDevice.UpdateSymbol(TempObject.Symbol)                  ' Update Objects Symbol In Data array
                GetPlainTrackDevice.UpdatePointAssn(TempObject.PointAssn, TempObject.PointsRef1, TempObject.PointsPosRef1, TempObject.PointsRef2, TempObject.PointsPosRef2, TempObject.PointsRef3, TempObject.PointsPosRef3)       ' Update Objects Points Assn Status In Data array
            End If
            ' Signals the caller to redraw this cell. Setting DialogResult closes the form when it
            ' is shown as a dialog.
            UpdateTile = True       ' Update Tile On Main Form
            Me.DialogResult = DialogResult.OK               ' Close Editing Form

        End If
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        ' Deletion logic is shared with DeleteObject, which is public and can also be called from
        ' outside the form.
        DeleteObject()      ' Delete The Object
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBut.Click
        ' Cancel discards TempObject's edits, because nothing was written to the stored device.
        UpdateTile = False      ' No Need To Update Tile On Main Form
        Me.DialogResult = DialogResult.Cancel               ' Close Editing Form
    End Sub
    '************************************************************************************************************
    '************************************************************************************************************
    'Insertion Form Functions
    '************************************************************************************************************
    '************************************************************************************************************
    Public Sub DeleteObject()
        ' Delete only acts when UpdateForm found a device at the current cell.
        If ObjectLocation <> -1 Then          ' Object Exists - Delete It
            ' Unregistration from the track section and points must happen before removal, while
            ' GetPlainTrackDevice can still read the stored associations.
            If GetPlainTrackDevice.IsTkAssn = True Then
                CType(Startup.Data.GetObject(GetPlainTrackDevice.TkSecAssn), TrackSection).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
            End If
            If GetPlainTrackDevice.PointAssn = True Then
                CType(Startup.Data.GetObject(GetPlainTrackDevice.PointsRef1), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                If GetPlainTrackDevice.PointsRef2 <> "" Then CType(Startup.Data.GetObject(GetPlainTrackDevice.PointsRef2), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
                If GetPlainTrackDevice.PointsRef3 <> "" Then CType(Startup.Data.GetObject(GetPlainTrackDevice.PointsRef3), Points).RemoveTrackElement(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
            End If
            ' The entry is removed at ObjectLocation. RemoveFromIndex is then given the same type
            ' and position so the index can be adjusted for the removed entry.
            Startup.Data.Devices(ObjectType).RemoveAt(ObjectLocation)                                           ' Remove From Devices Array
            ' -1 in the type slot marks the cell as empty. This is the value UpdateForm tests to
            ' pick create mode next time.
            Startup.Data.DeviceIndex(DisplayLimits.CurrentX, DisplayLimits.CurrentY, 0) = -1                    ' Set Symbol Location To Non-Device
            Startup.Data.RemoveFromIndex(ObjectType, ObjectLocation)
            UpdateTile = True                                                                                   ' Redraw Tile On Main Form
            Me.DialogResult = DialogResult.OK                                                                                           ' Close Editing Form
        Else                                                                                                    ' No Conflicting Object Exists - STOP
            ' With no device to delete, only a message is shown and the form stays open.
            MessageBox.Show("No Object Selected - Can not Delete", Startup.mrcc)
        End If
    End Sub

    ''' <summary>
    ''' Loads the current cell into the form. It needs to run before the form is shown, otherwise
    ''' ObjectLocation and the controls describe an earlier cell.
    ''' </summary>
    Public Sub UpdateForm()
        Me.XPos.Text = CType(DisplayLimits.CurrentX, String)        ' Update Insertion Form With X, Y co-ords of item in device array
        Me.YPos.Text = CType(DisplayLimits.CurrentY, String)
        ' Create mode. TempObject is not reset here, so it keeps whatever values it last held.
        If Startup.Data.GetDeviceType(DisplayLimits.CurrentX, DisplayLimits.CurrentY) = -1 Then
            ObjectLocation = -1                                  ' No Device Exists - Set ObjectLocation To -1
        Else
            ObjectLocation = Startup.Data.GetDeviceLocation(DisplayLimits.CurrentX, DisplayLimits.CurrentY)
            ' Stored values are copied into TempObject first, and the controls are then filled
            ' from TempObject, so both start from the same state.
            TempObject.UpdateTkAssn(GetPlainTrackDevice.IsTkAssn, GetPlainTrackDevice.TkSecAssn)           ' Update Temporary With Current Device Data From Array
            TempObject.UpdateSymbol(GetPlainTrackDevice.Symbol)          ' Update Temporary With Current Device Data From Array
            TempObject.UpdatePointAssn(GetPlainTrackDevice.PointAssn, GetPlainTrackDevice.PointsRef1, GetPlainTrackDevice.PointsPosRef1, GetPlainTrackDevice.PointsRef2, GetPlainTrackDevice.PointsPosRef2, GetPlainTrackDevice.PointsRef3, GetPlainTrackDevice.PointsPosRef3)        ' Update Temporary With Current Device Data From Array
            ' Suppresses the checkbox and text handlers until the controls below are filled. The
            ' radio-button handlers are not guarded by this flag.
            formlock = True
            Me.TkSection.Text = TempObject.TkSecAssn               ' Update Form Fields From Temporary
            If TempObject.IsTkAssn = True Then                  ' Update Forms Track Section Checkbox
                Me.TkSectionAssn.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                Me.TkSectionAssn.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            If TempObject.PointAssn = True Then                 ' Update Forms Points Checkbox
                Me.PointAssn.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                Me.PointAssn.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            Me.PRef1.Text = TempObject.PointsRef1                  ' Update Forms Points Ref's
            Me.PRef2.Text = TempObject.PointsRef2                  ' Update Forms Points Ref's
            Me.PRef3.Text = TempObject.PointsRef3                  ' Update Forms Points Ref's
            Me.PPosRef1.Text = TempObject.PointsPosRef1                  ' Update Forms Points Ref's
            Me.PPosRef2.Text = TempObject.PointsPosRef2                  ' Update Forms Points Ref's
            Me.PPosRef3.Text = TempObject.PointsPosRef3                  ' Update Forms Points Ref's
            ' Symbols run from 100 to 130 in steps of 3, one per radio button. Setting Checked
            ' fires that button's CheckedChanged, which writes the same symbol back into
            ' TempObject. Any unlisted value falls to RadioButton1. For a stored symbol of 0, that
            ' handler would set TempObject's symbol to 100 if the button was not already checked.
            Select Case TempObject.Symbol                       ' Update Forms Radiobutton Selection
                Case 103
                    Me.RadioButton2.Checked = True
                Case 106
                    Me.RadioButton3.Checked = True
                Case 109
                    Me.RadioButton4.Checked = True
                Case 112
                    Me.RadioButton5.Checked = True
                Case 115
                    Me.RadioButton6.Checked = True
                Case 118
                    Me.RadioButton7.Checked = True
                Case 121
                    Me.RadioButton8.Checked = True
                Case 124
                    Me.RadioButton9.Checked = True
                Case 127
                    Me.RadioButton10.Checked = True
                Case 130
                    Me.RadioButton11.Checked = True
                Case Else
                    Me.RadioButton1.Checked = True
            End Select
            ' Handlers resume updating TempObject once every control matches the stored device.
            formlock = False
        End If
    End Sub
    '************************************************************************************************************
    '************************************************************************************************************
    'Data Insertion (Radiobuttons
    '************************************************************************************************************
    '************************************************************************************************************
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' The radio handlers do not test Checked, so they run when a button is unchecked as well
        ' as when it is checked. TempObject's symbol ends with whichever handler ran last.
        TempObject.UpdateSymbol(100)        ' Change Temporary Symbol Value
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        TempObject.UpdateSymbol(103)          ' Change Temporary Symbol Value
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        TempObject.UpdateSymbol(106)         ' Change Temporary Symbol Value
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        TempObject.UpdateSymbol(109)          ' Change Temporary Symbol Value
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        TempObject.UpdateSymbol(112)        ' Change Temporary Symbol Value
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        TempObject.UpdateSymbol(115)        ' Change Temporary Symbol Value
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        TempObject.UpdateSymbol(118)         ' Change Temporary Symbol Value
    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged
        TempObject.UpdateSymbol(121)        ' Change Temporary Symbol Value
    End Sub

    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged
        TempObject.UpdateSymbol(124)        ' Change Temporary Symbol Value
    End Sub

    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton10.CheckedChanged
        TempObject.UpdateSymbol(127)        ' Change Temporary Symbol Value
    End Sub

    Private Sub RadioButton11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton11.CheckedChanged
        TempObject.UpdateSymbol(130)        ' Change Temporary Symbol Value
    End Sub
    '************************************************************************************************************
    '************************************************************************************************************
    'Checkbox And Textfield Checks
    '************************************************************************************************************
    '************************************************************************************************************
    Private Sub TkSectionAssn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TkSectionAssn.CheckedChanged
        ' Both the checkbox and the section text are passed on every change. Editing either
        ' control rewrites the whole track-section pair in TempObject.
        If formlock = False Then TempObject.UpdateTkAssn(Me.TkSectionAssn.Checked, Me.TkSection.Text) ' Update Temp Tk Assn Status
    End Sub

    Private Sub TkSection_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TkSection.TextChanged
        ' Typing a name while the box is unchecked still stores the name, with the association
        ' flag False.
        If formlock = False Then TempObject.UpdateTkAssn(Me.TkSectionAssn.Checked, Me.TkSection.Text) ' Update Temp Section Name
    End Sub

    Private Sub PointAssn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PointAssn.CheckedChanged
        ' All six point fields are re-read from the controls, so TempObject always mirrors the
        ' full points group.
        If formlock = False Then TempObject.UpdatePointAssn(Me.PointAssn.Checked, Me.PRef1.Text, Me.PPosRef1.Text, Me.PRef2.Text, Me.PPosRef2.Text, Me.PRef3.Text, Me.PPosRef3.Text)       ' Update Temp Points Assn Status
    End Sub

    ''' <summary>
    ''' One handler serves all six point boxes, and every run re-checks all three position boxes
    ''' whichever box changed. Each valid box also calls UpdatePointAssn, so one edit can update
    ''' TempObject up to three times.
    ''' </summary>
    Private Sub PointsRef_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRef1.TextChanged, PRef2.TextChanged, PRef3.TextChanged, PPosRef1.TextChanged, PPosRef2.TextChanged, PPosRef3.TextChanged
        If formlock = False Then
            Dim str As String
            str = PPosRef1.Text
            Select Case str
                ' Accepted positions are N or R in either case, or empty. Example: typing "r" sets
                ' the text to "R". That fires this handler again, where "R" passes unchanged and
                ' TempObject is updated.
                Case "n", "N", "r", "R", ""
                    PPosRef1.Text = str.ToUpper
                    TempObject.UpdatePointAssn(Me.PointAssn.Checked, Me.PRef1.Text, Me.PPosRef1.Text, Me.PRef2.Text, Me.PPosRef2.Text, Me.PRef3.Text, Me.PPosRef3.Text)       ' Update Temp Points Assn Status
                Case Else
                    ' An invalid entry is replaced by "N" before the message is shown. The
                    ' re-entered handler then sees "N" as valid, so the warning appears once per
                    ' bad entry.
                    PPosRef1.Text = "N"
                    MessageBox.Show("Point Position must be N or R", Startup.mrcc)
            End Select
            str = PPosRef2.Text
            Select Case str
                Case "n", "N", "r", "R", ""
                    PPosRef2.Text = str.ToUpper
                    TempObject.UpdatePointAssn(Me.PointAssn.Checked, Me.PRef1.Text, Me.PPosRef1.Text, Me.PRef2.Text, Me.PPosRef2.Text, Me.PRef3.Text, Me.PPosRef3.Text)       ' Update Temp Points Assn Status
                Case Else
                    ' Same check for the second position box. An entry such as "x" becomes "N" and
                    ' TempObject is not updated from this branch.
                    PPosRef2.Text = "N"
                    MessageBox.Show("Point Position must be N or R", Startup.mrcc)
            End Select
            str = PPosRef3.Text
            Select Case str
                Case "n", "N", "r", "R", ""
                    PPosRef3.Text = str.ToUpper
                    TempObject.UpdatePointAssn(Me.PointAssn.Checked, Me.PRef1.Text, Me.PPosRef1.Text, Me.PRef2.Text, Me.PPosRef2.Text, Me.PRef3.Text, Me.PPosRef3.Text)       ' Update Temp Points Assn Status
                Case Else
                    ' Same check for the third position box. This branch changes TempObject only
                    ' through the re-entered handler run that follows the "N" assignment.
                    PPosRef3.Text = "N"
                    MessageBox.Show("Point Position must be N or R", Startup.mrcc)
            End Select
        End If

    End Sub
End Class
