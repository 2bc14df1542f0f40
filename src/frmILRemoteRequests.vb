''' <summary>
''' Edits one remote request in a dialog, keeping the edits in the working copy TempRequest until OK
''' is pressed. UpdateData loads a stored request into TempRequest and the controls, and
''' DetailsChanged copies every later control edit back into TempRequest. OKButton_Click then
''' commits TempRequest to Startup.Data in one of three ways: as an add, as an in-place update, or
''' as a rename done by remove then add. TempRequestID holds the ID that was loaded, or "" for a new
''' request, and comparing it with TempRequest.ID picks the commit path. RPC bits are registered and
''' deregistered at commit time, and -1 means no bit.
''' </summary>
Public Class frmILRemoteRequests : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True by UpdateData while it fills the controls; DetailsChanged exits before writing
    ''' while it is True, so half-loaded controls cannot overwrite the loaded values.
    ''' </summary>
    Dim formlock As Boolean = False
    ''' <summary>
    ''' Starts with RPCBit -1 (no bit) and PointNCR "N"; on an add, OK stores a new Request built
    ''' from these fields rather than this object.
    ''' </summary>
    Public TempRequest As New Request("", 0, -1, "", True, 0, 0, 0, True, "", True, "", "N")
    ''' <summary>
    ''' ID of the request that was loaded; "" tells OKButton_Click to add a new request.
    ''' </summary>
    Private TempRequestID As String = ""

    Public Function GetRequest(ByVal ID As String) As Request
        'returns the variables for the Request ID provided
        'does NOT check the request exists first
        'returns Nothing if the Request ID does not exist

        Return CType(Startup.Data.Requests.Item(ID), Request)

    End Function

    Public Sub UpdateData(ByVal RequestID As String)
        ' An unknown ID clears TempRequestID so that OK treats the form as a new request, and the
        ' controls keep whatever they already show.
        If Not Startup.Data.CheckRequestExists(RequestID) Then
            TempRequestID = ""
            Exit Sub
        End If

        ' Copies each field into TempRequest instead of sharing the stored object, so edits leave
        ' the stored request unchanged until OK.
        TempRequest.UpdateDetails(GetRequest(RequestID).ID, GetRequest(RequestID).WhenType, GetRequest(RequestID).RPCBit, GetRequest(RequestID).MiscID, GetRequest(RequestID).WhenTF, GetRequest(RequestID).ActionType, GetRequest(RequestID).ClickX, GetRequest(RequestID).ClickY, GetRequest(RequestID).ClickLR, GetRequest(RequestID).RouteID, GetRequest(RequestID).RouteSetCancel, GetRequest(RequestID).PointID, GetRequest(RequestID).PointNCR)

        TempRequestID = TempRequest.ID

        ' Must be set before any control is changed, because each Text or Checked assignment below
        ' raises DetailsChanged.
        formlock = True
        fRequestID.Text = TempRequest.ID

        ' A WhenType outside 0 and 1 matches no case, so the radio buttons keep their previous
        ' state; the other Select Case blocks work the same way.
        Select Case TempRequest.WhenType
            Case 0
                RadioRPCInput.Checked = True
            Case 1
                RadioMiscDev.Checked = True
        End Select

        fRPCBit.Text = CStr(TempRequest.RPCBit)

        fMiscID.Text = TempRequest.MiscID

        Select Case TempRequest.WhenTF
            Case False
                RadioFalse.Checked = True
            Case True
                RadioTrue.Checked = True
        End Select

        Select Case TempRequest.ActionType
            Case 0
                RadioMouseClk.Checked = True
            Case 1
                RadioRoute.Checked = True
            Case 2
                RadioPoint.Checked = True
        End Select

        ' ClickLR True means a left click and False means a right click; RouteSetCancel and WhenTF
        ' are mapped the same way below.
        Select Case TempRequest.ClickLR
            Case False
                RadioRight.Checked = True
            Case True
                RadioLeft.Checked = True
        End Select

        fX.Text = CStr(TempRequest.ClickX)

        fY.Text = CStr(TempRequest.ClickY)

        fRouteID.Text = TempRequest.RouteID

        Select Case TempRequest.RouteSetCancel
            Case False
                RadioCancel.Checked = True
            Case True
                RadioSet.Checked = True
        End Select

        fPointID.Text = TempRequest.PointID

        Select Case TempRequest.PointNCR
            Case "N"
                RadioN.Checked = True
            Case "C"
                RadioC.Checked = True
            Case "R"
                RadioR.Checked = True
        End Select


        ' While the lock was set, TempRequest was never rebuilt from the controls, so it still
        ' holds exactly the loaded values; only later user edits rewrite it.
        formlock = False

    End Sub

    Private Sub DetailsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fRequestID.TextChanged, RadioMiscDev.CheckedChanged, _
                RadioRPCInput.CheckedChanged, fRPCBit.TextChanged, fMiscID.TextChanged, RadioTrue.CheckedChanged, RadioFalse.CheckedChanged, _
                RadioMouseClk.CheckedChanged, RadioLeft.CheckedChanged, _
                fRouteID.TextChanged, RadioSet.CheckedChanged, RadioRoute.CheckedChanged, _
                fPointID.TextChanged, RadioPoint.CheckedChanged, fX.TextChanged, fY.TextChanged, RadioRight.CheckedChanged, RadioCancel.CheckedChanged, _
                RadioN.CheckedChanged, RadioC.CheckedChanged, RadioR.CheckedChanged

        ' Runs on every change, including the radio button that becomes unchecked in a pair, and
        ' rebuilds all thirteen fields from the controls each time.
        Dim PointNCR As String = "N"

        Dim tempwhentype As Integer
        ' In each radio group, a choice that is not one of the earlier tests falls to the last
        ' value; for example, with neither MouseClk nor Route checked, tempactiontype is 2.
        If RadioRPCInput.Checked = True Then
            tempwhentype = 0
        Else
            tempwhentype = 1
        End If

        Dim tempactiontype As Integer
        If RadioMouseClk.Checked = True Then
            tempactiontype = 0
        ElseIf RadioRoute.Checked = True Then
            tempactiontype = 1
        Else
            tempactiontype = 2
        End If


        If RadioN.Checked = True Then
            PointNCR = "N"
        ElseIf RadioC.Checked = True Then
            PointNCR = "C"
        Else
            PointNCR = "R"
        End If

        ' Placed after the radio reads, which only set locals, so nothing reaches TempRequest
        ' while UpdateData holds the lock.
        If formlock = True Then Exit Sub

        Dim temprpcbit As String
        ' Empty, negative or non-integer text is stored as -1; for example, "-" or "-5" gives -1,
        ' "12" gives 12, and "99999999999" fails TryParse and gives -1.
        If fRPCBit.Text = "" Or fRPCBit.Text.StartsWith("-") Or Not Integer.TryParse(fRPCBit.Text, Nothing) Then
            temprpcbit = "-1"
        Else
            temprpcbit = fRPCBit.Text
        End If

        Dim tempx As String
        ' Empty text counts as 0; otherwise the text goes to CInt, and the KeyPress filter admits
        ' only digits when typing.
        If fX.Text = "" Then
            tempx = "0"
        Else
            tempx = fX.Text
        End If

        Dim tempy As String
        If fY.Text = "" Then
            tempy = "0"
        Else
            tempy = fY.Text
        End If

        TempRequest.UpdateDetails(fRequestID.Text, tempwhentype, CInt(temprpcbit), fMiscID.Text, RadioTrue.Checked, tempactiontype, CInt(tempx), CInt(tempy), RadioLeft.Checked, _
            fRouteID.Text, RadioSet.Checked, fPointID.Text, PointNCR)

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click

        Dim ValidID As Boolean = True

        ' ValidateID is only called for a new or renamed request. An unchanged ID keeps ValidID True.
        If Not (TempRequestID = TempRequest.ID) Or TempRequestID = "" Then
            'we are renaming an existing Request OR adding a new one
            'check the new ID doesn't already exist
            If Not TempRequest.ValidateID() Then ValidID = False
        End If

        If ValidID Then
            ' For example, if "R1" was loaded and the ID box is unchanged, the path is the
            ' in-place update; if the ID is changed to "R2", the path is Case Else.
            Select Case TempRequestID
                Case ""
                    'adding a new Request
                    Startup.Data.AddRequest(TempRequest.ID, New Request(TempRequest.ID, TempRequest.WhenType, TempRequest.RPCBit, TempRequest.MiscID, TempRequest.WhenTF, TempRequest.ActionType, TempRequest.ClickX, _
                        TempRequest.ClickY, TempRequest.ClickLR, TempRequest.RouteID, TempRequest.RouteSetCancel, TempRequest.PointID, TempRequest.PointNCR))
                    'if it is an RPC input bit then we need to register it
                    If Not TempRequest.RPCBit = -1 Then
                        Startup.Data.RegisterRPCBit(TempRequest.RPCBit)
                    End If
                ' Updates the stored object in place, so the key and the object stay the same.
                Case TempRequest.ID
                    'amending Request
                    'if the RPC bit has changed then we need to deregister the old one and register the new one
                    If GetRequest(TempRequestID).RPCBit <> TempRequest.RPCBit Then
                        ' The register is only touched when the bit actually changed: the old bit
                        ' is deregistered first, then the new one is registered, and -1 is skipped
                        ' on both sides.
                        If GetRequest(TempRequestID).RPCBit <> -1 Then
                            Startup.Data.DeRegisterRPCBit(GetRequest(TempRequestID).RPCBit)
                        End If
                        If Not TempRequest.RPCBit = -1 Then
                            Startup.Data.RegisterRPCBit(TempRequest.RPCBit)
                        End If
                    End If
                    'update the existing entry
                    Startup.Data.GetRequest(TempRequest.ID).UpdateDetails(TempRequest.ID, TempRequest.WhenType, TempRequest.RPCBit, TempRequest.MiscID, TempRequest.WhenTF, TempRequest.ActionType, TempRequest.ClickX, _
                        TempRequest.ClickY, TempRequest.ClickLR, TempRequest.RouteID, TempRequest.RouteSetCancel, TempRequest.PointID, TempRequest.PointNCR)
                Case Else
                    'Request name is being changed
                    'unlike display elements delete old Request and enter new one
                    If GetRequest(TempRequestID).RPCBit <> TempRequest.RPCBit Then
                        If GetRequest(TempRequestID).RPCBit <> -1 Then
                            Startup.Data.DeRegisterRPCBit(GetRequest(TempRequestID).RPCBit)
                        End If
                        If Not TempRequest.RPCBit = -1 Then
                            Startup.Data.RegisterRPCBit(TempRequest.RPCBit)
                        End If
                    End If
                    'delete the old entry and replace it
                    Startup.Data.RemoveRequest(TempRequestID)
                    Startup.Data.AddRequest(TempRequest.ID, New Request(TempRequest.ID, TempRequest.WhenType, TempRequest.RPCBit, TempRequest.MiscID, TempRequest.WhenTF, TempRequest.ActionType, TempRequest.ClickX, _
                        TempRequest.ClickY, TempRequest.ClickLR, TempRequest.RouteID, TempRequest.RouteSetCancel, TempRequest.PointID, TempRequest.PointNCR))

            End Select

            ' Marks the data as changed and closes the dialog with OK; if ValidID is False,
            ' nothing is stored and the form stays open.
            Startup.DataChangedFlag = True
            Me.DialogResult = DialogResult.OK
        End If

    End Sub

    Private Sub CheckButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckButton.Click
        ' Only reports: ILDataValid gives the verdict, and ValidateILData supplies the error text;
        ' nothing is stored.
        If TempRequest.ILDataValid() Then
            MessageBox.Show("Data for Request " & TempRequest.ID & " is Valid", Startup.mrcc)
        Else
            MessageBox.Show("Request " & TempRequest.ID & " contains the following errors: -" & vbNewLine & vbNewLine & TempRequest.ValidateILData(), Startup.mrcc)
        End If
    End Sub

    ''' <summary>
    ''' Backspace (code 8) always passes. Any other key outside digits and "-" is discarded, and the
    ''' box is reset to -1. Setting Text raises DetailsChanged, so TempRequest.RPCBit also becomes
    ''' -1. A typed "-" is allowed, but DetailsChanged still stores any negative text as -1.
    ''' </summary>
    Private Sub OnlyNumbers(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fRPCBit.KeyPress

        Const NumericData As String = "1234567890-"

        If Asc(e.KeyChar) <> 8 Then
            If InStr(NumericData, e.KeyChar) = 0 Then
                e.Handled = True
                fRPCBit.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", Startup.mrcc)
            End If
        End If

    End Sub

    Private Sub OnlyNumbersX(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fX.KeyPress

        Const NumericData As String = "1234567890"

        If Asc(e.KeyChar) <> 8 Then
            If InStr(NumericData, e.KeyChar) = 0 Then
                e.Handled = True
                ' Same filter as fRPCBit without "-", so X cannot be typed negative; a rejected
                ' key resets X to 0 through DetailsChanged.
                fX.Text = "0"
                MessageBox.Show("Only Numbers can be entered", Startup.mrcc)
            End If
        End If

    End Sub

    Private Sub OnlyNumbersY(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fY.KeyPress

        Const NumericData As String = "1234567890"

        If Asc(e.KeyChar) <> 8 Then
            If InStr(NumericData, e.KeyChar) = 0 Then
                e.Handled = True
                ' Same as OnlyNumbersX, but for the Y box.
                fY.Text = "0"
                MessageBox.Show("Only Numbers can be entered", Startup.mrcc)
            End If
        End If

    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
