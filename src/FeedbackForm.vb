''' <summary>
''' Holds the constructor's text and shows it in a message box, with GUI disabled until it closes.
''' </summary>
Public Class FeedbackForm
    Dim feedback As String = ""
    Sub New(ByVal Text As String)
        feedback = Text
    End Sub
    Public Sub ShowFeedback()
        GUI.Enabled = False
        MessageBox.Show(feedback, mrcc)
        GUI.Enabled = True
    End Sub
End Class
