''' <summary>
''' Holds one mouse click: grid position, 'L' or 'R' button, and the requesting user's name. All are
''' set by the constructor and read only through the p-prefixed properties. User.MouseClick branches
''' on these, and the name "MRCCC Remote Request" suppresses feedback.
''' </summary>
Public Class UserRequest
    Private x As Integer = 0
    Private y As Integer = 0

    'Constructor
    Public Sub New(ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal LorRClick As Char, ByVal User As String)
        userid = User
        x = Xpos
        y = Ypos
        LorR = LorRClick
    End Sub

    'Get X Position
    Public ReadOnly Property pX() As Integer
        Get
            Return x
        End Get
    End Property

    Public ReadOnly Property pY() As Integer
        Get
            Return y
        End Get
    End Property
    'Get L or R Click
    Private LorR As Char = "L"c
    Public ReadOnly Property pLorR() As Char
        Get
            Return LorR
        End Get
    End Property
    'Get User
    Private userid As String = ""
    Public ReadOnly Property pUser() As String
        Get
            Return userid
        End Get
    End Property

End Class
