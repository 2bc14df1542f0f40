' Runs one cycle of the main loop. At most one queued user request is dequeued and passed to its
' user's MouseClick. Then routes, track sections, point keys, signal aspects, misc devices and
' requests are updated, in that order. The signal and misc arrays must already exist, since
' AspectSequencer and UpdateMiscs walk them.
Option Strict On


Partial Public Class LayoutData


#Region " Main Processing Loop "

#Region " Main Processing Event "

    Public Sub Processing()
        Dim Item As Integer
        If GUI.UserRequestQueue.Count > 0 Then
            Dim UserRequest As UserRequest = CType(GUI.UserRequestQueue.Dequeue, UserRequest)
            GUI.GetUser(UserRequest.pUser).MouseClick(UserRequest)
        End If
        For Item = 0 To Routes.Count - 1
            CType(Routes.GetByIndex(Item), Route).Update()
        Next
        For Item = 0 To TkSec.Count - 1
            CType(TkSec.Item(Item), TrackSection).Update()
        Next
        For Item = 0 To PKey.Count - 1
            CType(PKey.Item(Item), PointKey).Update()
        Next
        Data.AspectSequencer()
        Data.UpdateMiscs()
        For Item = 0 To Requests.Count - 1
            CType(Requests.GetByIndex(Item), Request).Update()
        Next
    End Sub

#End Region

#End Region

End Class
