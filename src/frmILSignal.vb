''' <summary>
''' Dialog for editing the conditions under which a signal clears: a list of routes, optional true
''' and false misc devices, and whether the signal is automatic or controlled. The caller loads it
''' with UpdateData and, after OK, reads the public fields RouteList, AspectMiscTrue,
''' AspectMiscFalse and AutoSig. Those fields are updated as the user edits, and the formlock flag
''' keeps the change handlers quiet while UpdateData fills the controls. CheckButton validates the
''' entries against Data, but OK does not depend on that check.
''' </summary>
Public Class frmILSignal
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Code"

    ''' <summary>
    ''' formlock stays True while the controls are filled, so the TextChanged and CheckedChanged
    ''' handlers do not write back into the fields. ListBox1 is appended to, not cleared, so the
    ''' form expects one call.
    ''' </summary>
    Public Sub UpdateData(ByVal Signal As String, ByVal routes As ArrayList, ByVal ILMiscTrue As String, ByVal ILMiscFalse As String, ByVal ILAutoSig As Boolean)
        SignalNo = Signal
        ' RouteList now refers to the caller's ArrayList, so the add and remove handlers below
        ' change that same list.
        RouteList = routes
        AspectMiscTrue = ILMiscTrue
        AspectMiscFalse = ILMiscFalse
        AutoSig = ILAutoSig
        formlock = True
        Label1.Text = "Signal " & SignalNo & " will Only Clear when one of the Following Routes is Set AND any specified Misc. Conditions are True"
        For Index As Integer = 0 To RouteList.Count - 1
            ListBox1.Items.Add(RouteList(Index))
        Next
        fILMiscTrue.Text = AspectMiscTrue
        fILMiscFalse.Text = AspectMiscFalse
        If AutoSig Then
            AutoRadio.Checked = True
        Else
            ControlledRadio.Checked = True
        End If
        formlock = False
    End Sub

    Private SignalNo As String
    Public RouteList As New ArrayList(20)
    Public AspectMiscTrue As String = ""
    Public AspectMiscFalse As String = ""
    Public AutoSig As Boolean = False
    Dim formlock As Boolean = False

    ''' <summary>
    ''' Also runs when TextBox1 gains focus, adding whatever text it holds. Empty text and
    ''' duplicates are skipped, so entering "R12" twice stores it once.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddButton.Click, TextBox1.Enter
        If TextBox1.Text <> "" And RouteList.Contains(TextBox1.Text) = False Then
            RouteList.Add(TextBox1.Text)
            ListBox1.Items.Add(TextBox1.Text)
            TextBox1.Clear()
        End If
    End Sub

    Private Sub RemoveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        ' The same item is removed from RouteList and ListBox1 so the two stay in step.
        RouteList.Remove(ListBox1.SelectedItem)
        ListBox1.Items.Remove(ListBox1.SelectedItem)
    End Sub

    Private Sub CheckButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckButton.Click
        Dim count As Integer
        Dim errorStr As String = ""
        'check routes
        If (ListBox1.Items.Count > 1) And AutoRadio.Checked = True Then errorStr = errorStr & "Auto Signal is only allowed one route" & Chr(13) & Chr(10)
        ' Errors are collected rather than reported one at a time, so a single message lists every
        ' invalid route and device.
        For count = 0 To ListBox1.Items.Count - 1
            If Data.CheckRouteExists(ListBox1.Items(count)) = False Then errorStr = errorStr & ListBox1.Items(count) & " is Not a Valid Route" & Chr(13) & Chr(10)
        Next count
        ' Misc fields are optional. A non-empty entry must resolve to a Misc device.
        If fILMiscTrue.Text <> "" Then If Data.CheckReference(fILMiscTrue.Text) <> DeviceType.Misc Then errorStr = errorStr & fILMiscTrue.Text & " is Not a Valid Misc. Device" & Chr(13) & Chr(10)
        If fILMiscFalse.Text <> "" Then If Data.CheckReference(fILMiscFalse.Text) <> DeviceType.Misc Then errorStr = errorStr & fILMiscFalse.Text & " is Not a Valid Misc. Device" & Chr(13) & Chr(10)
        If errorStr <> "" Then
            'errors present
            System.Windows.Forms.MessageBox.Show("Aspect Conditions are not Valid: -" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & errorStr, mrcc)
        Else
            'no errors
            System.Windows.Forms.MessageBox.Show("Aspect Conditions for this Signal are Valid", mrcc)
        End If
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' The flag is set whenever OK is pressed, whether or not anything changed or was checked.
        DataChangedFlag = True
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub fILMisc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fILMiscTrue.TextChanged, fILMiscFalse.TextChanged
        If formlock = False Then
            AspectMiscTrue = fILMiscTrue.Text
            AspectMiscFalse = fILMiscFalse.Text
        End If
    End Sub

    Private Sub ControlledRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlledRadio.CheckedChanged
        If formlock = False Then AutoSig = False
    End Sub

    Private Sub AutoRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoRadio.CheckedChanged
        If formlock = False Then AutoSig = True
    End Sub

#End Region

End Class
