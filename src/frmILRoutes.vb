Option Explicit On 
Public Class frmILRoutes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set while UpdateData fills the controls, so DetailsChanged does not rebuild TempRoute from
    ''' half-loaded fields.
    ''' </summary>
    Private formlock As Boolean = False
    ''' <summary>
    ''' Defaults to "Occ" to match fOccupiedButton, which starts checked.
    ''' </summary>
    Public TempRoute As New Route("", "", "", New ArrayList(1), New ArrayList(1), New ArrayList(1), New ArrayList(1), "", "", "", "Occ", "")
    'Used for interim storage of data about Routes

    Private TempRouteID As String = ""
    'Used to hold Row id while the Form/TempRoutData is being updated

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Function GetRoute(ByVal ID As String) As Route 'Provides data for the Route data grid. Called by mrcc.default
        Return CType(Data.Routes(ID), Route)
    End Function

    ''' <summary>
    ''' Loads a stored route into TempRoute with cloned lists, so edits on this form leave the
    ''' stored route unchanged until OK is pressed.
    ''' </summary>
    Public Sub UpdateData(ByVal RouteID As String)
        'We now receive a NOT FULLY WORKED OUT ROUTE ID FROM NxBut_Click and SigPlan_Click( NOT EXITING) Mrcc.Default
        'It is possible to carry out an operation after leaving the route ID field: this allows the route to
        'be changed to an invalid value for a valid, non-empty route with consequent errors.
        'TempRouteID is a "working" ID which is set to a known value when a route has been selected or added (and confirmed)
        'It is blanked in all other situations
        'The actual working data is held in TempRoute 
        If Not Data.CheckRouteExists(RouteID) Then
            ' A blank TempRouteID makes OKButton_Click treat the data as a new route.
            TempRouteID = ""
            Exit Sub
            'Shouldn't happen - only call this sub after valid Route ID. will take empty string but leave TempRoute Null
        End If
        'We are dealing with a new or existing route (mrcc.default)
        TempRoute.UpdateDetails(GetRoute(RouteID).ID, GetRoute(RouteID).EntrySig, GetRoute(RouteID).ExitSig, CType(GetRoute(RouteID).Conflicting.Clone, ArrayList), CType(GetRoute(RouteID).NPoints.Clone, ArrayList), CType(GetRoute(RouteID).RPoints.Clone, ArrayList), CType(GetRoute(RouteID).TkSections.Clone, ArrayList), GetRoute(RouteID).MiscTrue, GetRoute(RouteID).MiscFalse, GetRoute(RouteID).EarlyReleaseTrack, GetRoute(RouteID).EarlyClrOcc, GetRoute(RouteID).AButtonRef)
        'Update TempRoute with either a new route or the selected one 
        TempRouteID = TempRoute.ID
        'Mainly for identifying routes which don't exist yet, but setting up. if TempRouteID in a list just this value
        'We don't want triggered events THIS FORM to sort themselves out.
        formlock = True
        Me.Text = "Route " & TempRoute.ID
        fRouteID.Text = TempRoute.ID
        fEntrySig.Text = TempRoute.EntrySig
        fExitSig.Text = TempRoute.ExitSig
        fMiscTrue.Text = TempRoute.MiscTrue
        fMiscFalse.Text = TempRoute.MiscFalse
        fTrackSection.Text = TempRoute.EarlyReleaseTrack
        fAutoButton.Text = TempRoute.AButtonRef
        ' Any value other than "Clr" selects Occupied.
        If TempRoute.EarlyClrOcc = "Clr" Then
            fClearButton.Checked = True
        Else
            fOccupiedButton.Checked = True
        End If
        fTracks.Clear()
        fTrackLists.Items.Clear()
        For i As Int32 = 0 To TempRoute.TkSections.Count - 1
            fTrackLists.Items.Add(TempRoute.TkSections.Item(i))
        Next
        fConflictRoutes.Clear()
        fRoutesList.Items.Clear()
        For i As Int32 = 0 To TempRoute.Conflicting.Count - 1
            fRoutesList.Items.Add(TempRoute.Conflicting.Item(i))
        Next
        fNPoint.Clear()
        fNPointList.Items.Clear()
        For i As Int32 = 0 To TempRoute.NPoints.Count - 1
            fNPointList.Items.Add(TempRoute.NPoints.Item(i))
        Next
        fRPoint.Clear()
        fRPointList.Items.Clear()
        For i As Int32 = 0 To TempRoute.RPoints.Count - 1
            fRPointList.Items.Add(TempRoute.RPoints.Item(i))
        Next
        ' "**AUTO**" is only set from the signal side, so the field is locked rather than left
        ' editable.
        If fAutoButton.Text = "**AUTO**" Then
            fAutoButton.Enabled = False
        Else
            fAutoButton.Enabled = True
        End If
        formlock = False
    End Sub

    Private Sub DetailsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fMiscFalse.TextChanged, fMiscTrue.TextChanged, fOccupiedButton.CheckedChanged, fClearButton.CheckedChanged, fEntrySig.TextChanged, fExitSig.TextChanged, fRouteID.TextChanged, fTrackSection.TextChanged, fAutoButton.TextChanged
        'Adjust the working version of the route, so any logical actions consequent upon these adjustments can be taken
        If formlock Then Exit Sub  'ignore changes when data being supplied to form.
        Dim Temp As String
        If fOccupiedButton.Checked Then Temp = "Occ" Else Temp = "Clr"
        ' The lists are only changed by the Add/Remove handlers; they are passed back as they
        ' stand so only the text fields and the Occ/Clr choice change here.
        TempRoute.UpdateDetails(fRouteID.Text, fEntrySig.Text, fExitSig.Text, CType(TempRoute.Conflicting.Clone, ArrayList), CType(TempRoute.NPoints.Clone, ArrayList), CType(TempRoute.RPoints.Clone, ArrayList), CType(TempRoute.TkSections.Clone, ArrayList), fMiscTrue.Text, fMiscFalse.Text, fTrackSection.Text, Temp, fAutoButton.Text)
    End Sub

#Region "Tracks Lists(Values)"

    Private Sub fAddRoute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fAddRoute.Click
        ' Empty entries and duplicates are ignored. The list box is sorted, so its order can
        ' differ from the order in TempRoute.
        If fConflictRoutes.Text <> "" And Not TempRoute.Conflicting.Contains(fConflictRoutes.Text) Then
            fRoutesList.Items.Add(fConflictRoutes.Text)
            TempRoute.Conflicting.Add(fConflictRoutes.Text)
            fConflictRoutes.Clear()
        End If
    End Sub

    Private Sub fRemoveRoute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fRemoveRoute.Click
        ' TempRoute is updated first, because removing the item from the list box clears
        ' SelectedItem.
        TempRoute.Conflicting.Remove(fRoutesList.SelectedItem)
        fRoutesList.Items.Remove(fRoutesList.SelectedItem)
    End Sub

    Private Sub fAddTrack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fAddTrack.Click
        If fTracks.Text <> "" And Not TempRoute.TkSections.Contains(fTracks.Text) Then
            fTrackLists.Items.Add(fTracks.Text)
            TempRoute.TkSections.Add(fTracks.Text)
            fTracks.Clear()
        End If
    End Sub

    Private Sub fRemoveTrack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fRemoveTrack.Click
        TempRoute.TkSections.Remove(fTrackLists.SelectedItem)
        fTrackLists.Items.Remove(fTrackLists.SelectedItem)
    End Sub

    Private Sub fAddNPoint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fAddNPoint.Click
        If fNPoint.Text <> "" And Not TempRoute.NPoints.Contains(fNPoint.Text) Then
            fNPointList.Items.Add(fNPoint.Text)
            TempRoute.NPoints.Add(fNPoint.Text)
            fNPoint.Clear()
        End If
    End Sub

    Private Sub fRemoveNPoint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fRemoveNPoint.Click
        TempRoute.NPoints.Remove(fNPointList.SelectedItem)
        fNPointList.Items.Remove(fNPointList.SelectedItem)
    End Sub

    Private Sub fAddRPoint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fAddRPoint.Click
        If fRPoint.Text <> "" And Not TempRoute.RPoints.Contains(fRPoint.Text) Then
            fRPointList.Items.Add(fRPoint.Text)
            TempRoute.RPoints.Add(fRPoint.Text)
            fRPoint.Clear()
        End If
    End Sub

    Private Sub fRemoveRPoint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fRemoveRPoint.Click
        TempRoute.RPoints.Remove(fRPointList.SelectedItem)
        fRPointList.Items.Remove(fRPointList.SelectedItem)
    End Sub

#End Region

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        'Updates global Data with new/changed/deleted data
        'The way this works is the working data is held in TempRoute (by UpdateData). The ID of this may be different from the table loaded prior
        'to calling UpdateData to populate the form (its TempRouteID variable). Initially this would be blank, set if UpdateData() row data from
        'click on the grid, or set if UpdateData() reloaded consequent upon a successful route change operation. To keep tidy, set to blank if
        'the ID is found to be changed but that has not yet been validated, added, renamed, discarded or deleted.
        Dim OK As Boolean = True
        ' The ID is only validated when it is new or has been changed; an unchanged existing ID is
        ' not checked again.
        If (TempRouteID <> TempRoute.ID Or TempRouteID = "") AndAlso Not TempRoute.ValidateID Then OK = False
        ' A new route always has its entry/exit pair validated; an existing one only when either
        ' signal has changed.
        If TempRouteID = "" Then
            'New route so validate the sig pair
            If Not TempRoute.ValidateNX Then OK = False
        Else
            'Existing route: validate the sig pair if it has changed
            If TempRoute.EntrySig <> Data.GetRoute(TempRouteID).EntrySig Or TempRoute.ExitSig <> Data.GetRoute(TempRouteID).ExitSig Then
                If Not TempRoute.ValidateNX Then OK = False
            End If
        End If
        ' A disabled field holding "**AUTO**" came from the stored route; typing it by hand is
        ' rejected and the field cleared.
        If fAutoButton.Text = "**AUTO**" And fAutoButton.Enabled Then
            MessageBox.Show("Routes can only be designated Auto by setting the Signal to Auto", mrcc)
            fAutoButton.Text = ""
            OK = False
        End If
        ' On any failure the form stays open with the user's data, so it can be corrected.
        If OK Then
            Select Case TempRouteID
                'Case "" = New Item added: Create as new route
                Case ""
                    ' Clones are stored so the saved route does not share ArrayLists with
                    ' TempRoute, which this form goes on editing.
                    Data.AddRoute(TempRoute.ID, New Route(TempRoute.ID, TempRoute.EntrySig, TempRoute.ExitSig, CType(TempRoute.Conflicting.Clone, ArrayList), CType(TempRoute.NPoints.Clone, ArrayList), CType(TempRoute.RPoints.Clone, ArrayList), CType(TempRoute.TkSections.Clone, ArrayList), TempRoute.MiscTrue, TempRoute.MiscFalse, TempRoute.EarlyReleaseTrack, TempRoute.EarlyClrOcc, TempRoute.AButtonRef))
                Case TempRoute.ID
                    'EXisting Route not renamed - Just update its details
                    If TempRoute.EntrySig <> Data.GetRoute(TempRoute.ID).EntrySig Or TempRoute.ExitSig <> Data.GetRoute(TempRoute.ID).ExitSig Then
                        ' RoutesIndex maps the entry/exit pair to the route ID, so the old pair is
                        ' dropped before the new one is added, and it no longer resolves to this
                        ' route.
                        Data.RoutesIndex.Remove(DisplayLimits.MakeNX(Data.GetRoute(TempRoute.ID).EntrySig, Data.GetRoute(TempRoute.ID).ExitSig))
                        Data.RoutesIndex.Add(DisplayLimits.MakeNX(TempRoute.EntrySig, TempRoute.ExitSig), TempRoute.ID)
                    End If
                    Data.GetRoute(TempRoute.ID).UpdateDetails(TempRoute.ID, TempRoute.EntrySig, TempRoute.ExitSig, CType(TempRoute.Conflicting.Clone, ArrayList), CType(TempRoute.NPoints.Clone, ArrayList), CType(TempRoute.RPoints.Clone, ArrayList), CType(TempRoute.TkSections.Clone, ArrayList), TempRoute.MiscTrue, TempRoute.MiscFalse, TempRoute.EarlyReleaseTrack, TempRoute.EarlyClrOcc, TempRoute.AButtonRef)
                ' A rename removes the route under its old ID and adds it again under the new one.
                Case Else
                    'Existing Route renamed
                    Data.RemoveRoute(TempRouteID)
                    Data.AddRoute(TempRoute.ID, New Route(TempRoute.ID, TempRoute.EntrySig, TempRoute.ExitSig, CType(TempRoute.Conflicting.Clone, ArrayList), CType(TempRoute.NPoints.Clone, ArrayList), CType(TempRoute.RPoints.Clone, ArrayList), CType(TempRoute.TkSections.Clone, ArrayList), TempRoute.MiscTrue, TempRoute.MiscFalse, TempRoute.EarlyReleaseTrack, TempRoute.EarlyClrOcc, TempRoute.AButtonRef))
            End Select
            ' Marks the setup data as changed.
            DataChangedFlag = True
            ' Hidden rather than closed so the same form instance can be loaded again by
            ' UpdateData.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub CheckButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckButton.Click
        'Tests if data correct (mostly): no action taken
        If TempRoute.ILDataValid() Then
            ' Only reports; neither TempRoute nor Data is changed.
            MessageBox.Show("Most Data for Route " & TempRoute.ID & " is Valid" & vbCrLf & "Some Data can not be validated at this stage.", mrcc)
        Else
            MessageBox.Show("Route " & TempRoute.ID & " contains the following errors: -" & vbCrLf & vbCrLf & TempRoute.ValidateILData, mrcc)
        End If
    End Sub

End Class
