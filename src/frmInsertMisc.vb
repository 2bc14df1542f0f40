Partial Public Class frmInsertMisc
    Inherits System.Windows.Forms.Form

    Private ObjectType As Integer = 12
    Private ObjectLocation As Integer = -1
    ''' <summary>
    ''' Set at construction, so it holds the cell current when the form is created.
    ''' </summary>
    Private TempObject As New StaticMisc(DisplayLimits.CurrentX, DisplayLimits.CurrentY, "", 0, -1)
    Public UpdateTile As Boolean = False
    Private formlock As Boolean = False

#Region " Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		AddHandler RadioButton1.CheckedChanged, AddressOf RadioButton1_CheckedChanged
		AddHandler RadioButton5.CheckedChanged, AddressOf RadioButton5_CheckedChanged
		AddHandler RadioButton9.CheckedChanged, AddressOf RadioButton9_CheckedChanged
		AddHandler CreateUpdateButton.Click, AddressOf CreateUpdateButton_Click
		AddHandler RadioButton4.CheckedChanged, AddressOf RadioButton4_CheckedChanged
		AddHandler RadioButton3.CheckedChanged, AddressOf RadioButton3_CheckedChanged
		AddHandler RadioButton2.CheckedChanged, AddressOf RadioButton2_CheckedChanged
		AddHandler RadioButton8.CheckedChanged, AddressOf RadioButton8_CheckedChanged
		AddHandler RadioButton7.CheckedChanged, AddressOf RadioButton7_CheckedChanged
		AddHandler RadioButton6.CheckedChanged, AddressOf RadioButton6_CheckedChanged
		AddHandler RadioButton11.CheckedChanged, AddressOf RadioButton11_CheckedChanged
		AddHandler RadioButton10.CheckedChanged, AddressOf RadioButton10_CheckedChanged

	End Sub

#End Region


    Private Function GetMiscDevice() As StaticMisc

        ' CType throws if the device at this cell is not a StaticMisc. Nothing passes through.
        Return CType(Startup.Data.GetDevice(DisplayLimits.CurrentX, DisplayLimits.CurrentY), StaticMisc)

    End Function

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click

        DeleteObject()

    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBut.Click

        UpdateTile = False
        Me.Hide()

    End Sub

    Private Sub OnlyNumbers(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RPCBitRef1.KeyPress

        ' ******************************************************************************************************************
        'WORK OUT IF KEY PRESSED WAS BACKSPACE AND IF IT WAS, ALLOW IT- OTHERWISE RESTRICT KEY TO NUMBERS ONLY
        ' ******************************************************************************************************************

        Dim acceptableKeys As String = "1234567890-"

        ' Character code 8 is backspace, which is let through so digits can be deleted.
        If Asc(e.KeyChar) <> 8 Then
            ' A rejected key also resets the whole field to "-1", throwing away what was typed.
            ' That change fires TextChanged, so TempObject gets -1 too.
            If InStr(acceptableKeys, e.KeyChar) = 0 Then
                e.Handled = True
                RPCBitRef1.Text = "-1"
                MessageBox.Show("Only Numbers can be entered, Use -1 for No Bit Reference", mrcc)
            End If
        End If

    End Sub

    Private Sub DetailsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ID.TextChanged, RPCBitRef1.TextChanged

        If formlock = False Then
            Dim rpc As String
            ' An empty field, or any text starting with "-" (including "-" alone or "-5"), is
            ' stored as "-1", meaning no bit reference.
            If RPCBitRef1.Text = "" Or RPCBitRef1.Text.StartsWith("-") Then : rpc = "-1" : Else : rpc = RPCBitRef1.Text : End If
            ' Only the ID and bit reference change here. The type code is kept.
            TempObject.UpdateDetails(ID.Text, TempObject.TypeCode, rpc)
        End If

    End Sub

End Class
