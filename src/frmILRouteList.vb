''' <summary>
''' Lists the keys of Startup.Data.Routes and lets the user add, edit, delete and check routes. New
''' and Edit share one frmILRoutes dialog: it is loaded with a key, shown modally, and the list is
''' then rebuilt. Delete removes the route from both the data store and the list box. OK shows any
''' data errors and then closes with an OK result.
''' </summary>
Public Class frmILRouteList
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
    ''' One route editor is reused for every New and Edit, so UpdateData must be called before each
    ''' ShowDialog.
    ''' </summary>
    Private RouteForm As New frmILRoutes

#Region " Update Data "
    Public Sub UpdateData()
        'setup list of routes

        'clear route list box
        RouteList.Items.Clear()

        'load routes list
        Dim I As Integer
        ' Keys are listed in the collection's index order; with zero routes the list stays empty.
        For I = 0 To Startup.Data.Routes.Count - 1
            RouteList.Items.Add(Startup.Data.Routes.GetKey(I))
        Next

    End Sub
#End Region

#Region " Respond to Changes to List Box "

    Private Sub frmILRouteList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        UpdateData()

    End Sub

#End Region

#Region " Respond to Button Click "


    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click

        ' An empty key is passed for a new route, where Edit passes the selected key.
        RouteForm.UpdateData("")
        RouteForm.ShowDialog()
        UpdateData()

    End Sub

    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click

        ' With no selection, CStr(Nothing) gives "" and the handler exits.
        If CStr(RouteList.SelectedItem) = "" Then Exit Sub
        RouteForm.UpdateData(CStr(RouteList.SelectedItem))
        RouteForm.ShowDialog()
        UpdateData()

    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click

        If CStr(RouteList.SelectedItem) = "" Then Exit Sub
        ' Unlike request deletion, no RPC bit is released before the route is removed.
        Startup.Data.RemoveRoute(CStr(RouteList.SelectedItem))
        RouteList.Items.Remove(RouteList.SelectedItem)

    End Sub

    Private Sub CheckDataButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckDataButton.Click

        Dim errormsg As String
        ' An empty result means every route passed validation.
        errormsg = Startup.Data.ValidateAllRoutes()
        If errormsg = "" Then
            MessageBox.Show("All Routes are Valid", Startup.mrcc)
        Else
            MessageBox.Show("There are errors in the Route Data: -" & vbCrLf & vbCrLf & errormsg, Startup.mrcc)
        End If

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click

        ' Errors are shown before DialogResult is set, so the form closes only afterwards.
        Startup.Data.DisplayDataErrors()
        Me.DialogResult = DialogResult.OK

    End Sub

#End Region

End Class
