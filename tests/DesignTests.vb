Public Class DesignTests

    <Fact>
    Public Sub InsertTrackSection()
        Using New ProgramFixture
            Dim Form As frmInsertTkSec
            ClickTile(3, 2)
            Click(GUI.InsertMenu_TrackSection)
            Form = Dialog(Of frmInsertTkSec)()
            Run(Sub() Form.TkSecID.Text = "T1")
            Click(Form.CreateUpdateButton)
            Dim Errors = Dialog(Of frmErrorReport)()
            Close(Errors)
            Settle()
            Assert.Equal(11, Startup.Data.GetDeviceType(3, 2))
        End Using
    End Sub

End Class
