''' <summary>
''' Holds a grid position kept within 0..Max_X and 0..Max_Y. The constructor shows a message box for
''' an out-of-range position and leaves it at (0,0); ChangePosition silently ignores out-of-range
''' values.
''' </summary>
Public Class ScreenElements
    Private x As Integer
    Private y As Integer

    Public Sub New(ByVal xpos As Integer, ByVal ypos As Integer)
        If xpos >= 0 And xpos <= Max_X And ypos >= 0 And ypos <= Max_Y Then
            x = xpos
            y = ypos
        Else
            MessageBox.Show("Invalid Location", mrcc)
        End If
    End Sub

    Public Function ChangePosition(ByVal x As Integer, ByVal y As Integer)
        If x >= 0 And x <= Max_X And y >= 0 And y <= Max_Y Then
            Me.x = x
            Me.y = y
        End If
    End Function

    Public ReadOnly Property X_Pos() As Integer
        Get
            Return x
        End Get
    End Property

    Public ReadOnly Property Y_Pos() As Integer
        Get
            Return y
        End Get
    End Property

End Class
