' Edits the point key device on the tile at CurrentX, CurrentY through a modal dialog. UpdateForm
' should run before the dialog is shown: it sets ObjectLocation from the device index (-1 for an
' empty tile) and copies any existing PointID into TempObject and the text box. Typing in fPointID
' feeds TempObject. Create/Update either adds a new device and indexes it, or updates the existing
' one. UpdateTile tells the caller whether the tile needs reformatting.
Partial Public Class frmInsertPointKey

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Code
#Region "New Variable Definitions"

    '**** Variables and Structures ***

    ' OBJECT Type and location that this form will process
    Dim ObjectType As Integer = DeviceType.PointKey
    ''' <summary>
    ''' Stays -1 until UpdateForm finds a device on the tile; the create and delete paths both
    ''' branch on it.
    ''' </summary>
    Dim ObjectLocation As Integer = -1

    ''' <summary>
    ''' Looks the device up again on every call, so it is only meaningful after UpdateForm has found
    ''' a device on the tile.
    ''' </summary>
    Private Function GetPointKeyDevice() As PointKey
        Return Data.GetDevice(CurrentX, CurrentY)
    End Function

    ' Working Point Variable
    Dim TempObject As New PointKey(CurrentX, CurrentY, "")

    ' Update Flag which regulates when TRACK TILE is REformatted
    Public UpdateTile As Boolean = False
    ''' <summary>
    ''' Set while UpdateForm writes fPointID so DetailsChanged does not copy that text straight back
    ''' into TempObject.
    ''' </summary>
    Private formlock As Boolean = False

#End Region

#Region "Buttons"

    Private Sub CreateUpdateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CreateUpdateButton.Click

        If TempObject.Validate Then

            If ObjectLocation = -1 Then
                ' A fresh PointKey is stored rather than TempObject, and the list position
                ' returned by Add becomes the location saved in slot 1 of the index.
                ObjectLocation = Data.Devices(ObjectType).Add(New PointKey(CurrentX, CurrentY, TempObject.PointID))
                Data.DeviceIndex(CurrentX, CurrentY, 0) = ObjectType
                Data.DeviceIndex(CurrentX, CurrentY, 1) = ObjectLocation

            Else
                ' The existing device changes in place, so the index needs no update.
                GetPointKeyDevice.UpdateDetails(TempObject.PointID)
            End If

            UpdateTile = True
            Me.DialogResult = DialogResult.OK

        End If

    End Sub

    Private Sub DeleteButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        DeleteObject()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelBut.Click
        UpdateTile = False  ' Do Not Reformat Tile
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Public Sub DeleteObject()
        If ObjectLocation <> -1 Then
            ' The list entry is removed before the tile's type slot is cleared to -1 and the
            ' stored location is passed to RemoveFromIndex.
            Data.Devices(ObjectType).RemoveAt(ObjectLocation)
            Data.DeviceIndex(CurrentX, CurrentY, 0) = -1
            Data.RemoveFromIndex(ObjectType, ObjectLocation)
            UpdateTile = True
            Me.DialogResult = DialogResult.OK
        Else
            MessageBox.Show("No Object Selected - Can not Delete", mrcc)
        End If

    End Sub

#End Region

#Region "Form Updating"

    Public Sub UpdateForm()
        XPos.Text = CStr(CurrentX)
        YPos.Text = CStr(CurrentY)

        If Data.GetDeviceType(CurrentX, CurrentY) = -1 Then

            ' Initialise Form
            ObjectLocation = -1
        Else
            ' Get Parameters
            ObjectLocation = Data.GetDeviceLocation(CurrentX, CurrentY)

            ' Notify Form of values
            ' Use this mechanism to prevent the _changed method being triggered
            TempObject.UpdateDetails(GetPointKeyDevice.PointID)
            formlock = True
            fPointID.Text = TempObject.PointID
            formlock = False
        End If

    End Sub

    Private Sub DetailsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fPointID.TextChanged
        ' While formlock is True, text written by UpdateForm is ignored here.
        If Not formlock Then TempObject.UpdateDetails(fPointID.Text)
    End Sub

#End Region

End Class
