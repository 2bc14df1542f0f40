''' <summary>
''' Lists the keys of Startup.Data.Requests and lets the user add, edit, delete and check them. New
''' and Edit both go through one shared frmILRemoteRequests dialog: it is loaded with a key, shown
''' modally, and the list is then rebuilt from the data store. Delete frees the request's RPC bit
''' before removing it. OK shows any data errors and then closes this form with an OK result.
''' </summary>
Public Class frmILRequestList
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' One editor instance is reused for every New and Edit, so its UpdateData is called before
    ''' each ShowDialog to load the wanted request.
    ''' </summary>
    Private RequestForm As New frmILRemoteRequests

#Region " Update Data "
    Public Sub UpdateData()
        'setup list of requests

        'clear request list box
        RequestList.Items.Clear()

        'load requests list
        Dim I As Integer
        ' Keys are added in index order; with zero requests the loop does not run and the list
        ' stays empty.
        For I = 0 To Startup.Data.Requests.Count - 1
            RequestList.Items.Add(Startup.Data.Requests.GetKey(I))
        Next

    End Sub
#End Region

#Region " Respond to Changes to List Box "

    Private Sub frmILRequestList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        UpdateData()

    End Sub

#End Region

#Region " Respond to Button Click "

    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click

        ' An empty key is passed here, where Edit passes the selected key.
        RequestForm.UpdateData("")
        RequestForm.ShowDialog()
        ' Rebuilt after the dialog closes because the editor may have added or changed requests.
        UpdateData()

    End Sub

    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click

        ' With no selection, SelectedItem is Nothing, which CStr turns into "", so the handler
        ' exits.
        If CStr(RequestList.SelectedItem) = "" Then Exit Sub
        RequestForm.UpdateData(CStr(RequestList.SelectedItem))
        RequestForm.ShowDialog()
        UpdateData()

    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click

        If CStr(RequestList.SelectedItem) = "" Then Exit Sub
        ' An RPCBit of -1 means there is nothing to deregister. Otherwise the bit is released
        ' while the request can still be looked up by key.
        If Startup.Data.GetRequest(RequestList.SelectedItem).RPCBit <> -1 Then
            Startup.Data.DeRegisterRPCBit(Startup.Data.GetRequest(RequestList.SelectedItem).RPCBit)
        End If
        Startup.Data.RemoveRequest(CStr(RequestList.SelectedItem))
        ' The entry is removed directly from the list box rather than rebuilding it with
        ' UpdateData.
        RequestList.Items.Remove(RequestList.SelectedItem)

    End Sub

    Private Sub CheckDataButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckDataButton.Click

        Dim errormsg As String
        ' An empty string means no errors were found. Any other text is shown under the header
        ' message.
        errormsg = Startup.Data.ValidateAllRequests()
        If errormsg = "" Then
            MessageBox.Show("All Requests are Valid", Startup.mrcc)
        Else
            MessageBox.Show("There are errors in the Request Data: -" & vbCrLf & vbCrLf & errormsg, Startup.mrcc)
        End If

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click

        ' Errors are shown before DialogResult is set, which closes the form.
        Startup.Data.DisplayDataErrors()
        Me.DialogResult = DialogResult.OK

    End Sub

#End Region

End Class
