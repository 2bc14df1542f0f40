Public Class frmErrorReport

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Hides rather than disposing, so the same instance can be reused.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
