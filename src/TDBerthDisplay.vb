''' <summary>
''' Represents one on-screen train describer berth, holding a position inherited from
''' ScreenElements, a berth ID of at most four characters and display state set through properties.
''' The constructor and UpdateDetails ignore an over-length ID rather than truncating it, so the
''' previous value stays, which is empty after construction. SaveData writes only position and ID,
''' so description, colours and flashing are not kept between sessions.
''' </summary>
Public Class TDBerthDisplay
    Inherits Model_Railway_Computer_Control_Centre.ScreenElements

#Region "Common Class Declarations"

    Const MaxIDLength As Integer = 4
    Const MaxDescriptionLength As Integer = 6

    Private BerthID As String = ""
    Private Contents As String = ""
    Private TextColour As Integer = 0
    Private BackgroundColour As Integer = 0
    Private Flashing As Boolean = False

#End Region

#Region "Constructor"

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal ID As String)
        'Constructor to create a instance of TD_Berth class
        MyBase.New(x, y)
        If Len(ID) <= MaxIDLength Then
            BerthID = ID
        End If

    End Sub

#End Region

#Region "Updating Methods"

    Public Sub UpdateDetails(ByVal id As String)
        'returns nothing
        'called when the user changes the properties

        If Len(id) <= MaxIDLength Then
            BerthID = id
        End If

    End Sub

#End Region

#Region "Save Method"

    ''' <summary>
    ''' Produces one tab-separated line of X, Y and ID, for example 12, 5 and "0123".
    ''' </summary>
    Public Function SaveData() As String
        'Called when the system is closing down
        'Returns a string containing the data to be saved to the file system

        SaveData = X_Pos & vbTab & Y_Pos & vbTab & BerthID

    End Function

#End Region

#Region "Properties"

    Public Property Description() As String
        Get
            Return Contents
        End Get
        Set(ByVal Value As String)
            ' A value longer than six characters is dropped without error and the old text stays;
            ' "ABCDEFG" (seven) is ignored.
            If Len(Value) <= MaxDescriptionLength Then
                Contents = Value
            End If
        End Set
    End Property

    Public Property ForeColour() As Integer
        Get
            Return TextColour
        End Get
        Set(ByVal Value As Integer)
            TextColour = Value
        End Set
    End Property

    Public Property BackColour() As Integer
        Get
            Return BackgroundColour
        End Get
        Set(ByVal Value As Integer)
            BackgroundColour = Value
        End Set
    End Property

    Public Property Flash() As Boolean
        Get
            Return Flashing
        End Get
        Set(ByVal Value As Boolean)
            Flashing = Value
        End Set
    End Property

#End Region

End Class
