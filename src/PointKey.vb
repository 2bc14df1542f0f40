''' <summary>
''' On-screen key that shows a point's position, with its symbol code following the point's N, C or
''' R key state.
''' </summary>
Public Class PointKey
    Inherits Model_Railway_Computer_Control_Centre.ScreenElements

#Region "Common Class Declarations"

    Private AssociatedPointID As String = ""

#End Region

#Region "Individual Class Declarations"

    ''' <summary>
    ''' 158 is the Normal symbol, so a new or reloaded key shows Normal until its first Update.
    ''' </summary>
    Private SymbolCode As Integer = 158

#End Region

#Region "Constructor"

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal PointID As String)
        'Constructor to create a instance of PointKey class
        MyBase.New(x, y)
        AssociatedPointID = PointID

    End Sub

#End Region

#Region "Save Method"

    ''' <summary>
    ''' Only the position and the point ID are saved; the symbol is rebuilt from the point's state.
    ''' </summary>
    Public Function SaveData() As String
        'Called when the system is closing down
        'Returns a string containing the data to be saved to the file system

        SaveData = X_Pos & vbTab & Y_Pos & vbTab & AssociatedPointID

    End Function

#End Region

#Region "Updating Method"

    Public Sub UpdateDetails(ByVal PointID As String)
        'returns nothing
        'called when the user changes the properties

        AssociatedPointID = PointID

    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property Symbol() As Integer
        Get
            Return SymbolCode
        End Get
    End Property

    Public ReadOnly Property PointID() As String
        Get
            Return AssociatedPointID
        End Get
    End Property

    ''' <summary>
    ''' Maps N to 158, C to 156 and R to 159; any other value leaves the symbol unchanged. A redraw
    ''' is requested only when the code actually changes, so a steady key is not redrawn each cycle.
    ''' </summary>
    Public Sub UpdateKey(ByVal NCR As String)
        'Returns nothing
        'Changes the state of the point key
        Select Case NCR
            Case "N"
                If SymbolCode <> 158 Then
                    SymbolCode = 158
                    Startup.GUI.UpdateDisplay(X_Pos, Y_Pos)
                End If
            Case "C"
                If SymbolCode <> 156 Then
                    SymbolCode = 156
                    Startup.GUI.UpdateDisplay(X_Pos, Y_Pos)
                End If
            Case "R"
                If SymbolCode <> 159 Then
                    SymbolCode = 159
                    Startup.GUI.UpdateDisplay(X_Pos, Y_Pos)
                End If
        End Select

    End Sub

#End Region

#Region "Validation Methods"

    Public Function Validate() As Boolean

        ' The point ID must refer to an object of type Point.
        If Startup.Data.CheckReference(AssociatedPointID) = DeviceType.Points Then
            Return True
        Else
            MessageBox.Show(AssociatedPointID & " is Not a Valid Point", Startup.mrcc)
            Return False
        End If

    End Function

#End Region

#Region "Update Method"

    Public Sub Update()
        'Called once per processor cycle to update the state of individual on screen elements
        'No Args
        'Links GUI Screen Element class and LayoutData class

        UpdateKey(Startup.Data.GetPoint(AssociatedPointID).Key)

    End Sub

#End Region

#Region "Design Mode Method"

    Public Sub EnterDesignMode()
        'Switches all points on screen to normal keys when system enters design mode
        UpdateKey("N")
    End Sub

#End Region

End Class
