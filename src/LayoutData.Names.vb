Option Strict On

Partial Public Class LayoutData


#Region " Properties "

    ''' <summary>
    ''' Maps each device name to its grid square as a Point. Add throws on a name already present.
    ''' </summary>
    Public NameIndex As New SortedList(100)

#End Region

#Region " Procedures "

#Region " Manipulate Name List "

    Public Sub RegisterName(ByVal name As String, ByVal location As Point)
        NameIndex.Add(name, location)
    End Sub

    Public Sub RemoveName(ByVal name As String)
        NameIndex.Remove(name)
    End Sub

#End Region

#Region " Retrieve "

    ''' <summary>
    ''' 99 lies outside the 0 to 14 type codes, so callers can tell the reserved name from any
    ''' device.
    ''' </summary>
    Public Function CheckReference(ByVal name As String) As Integer
        ' New Routine for New Absolute type Reference to Device.
        ' Checks for the "Names" Collection, if the Name is not contained then -1 (Invalid) will be returned.
        ' If the Name is Valid then its Device Type is returned by the function. 
        If name = "**AUTO**" Then Return 99
        If NameIndex.Contains(name) Then
            Dim point As Point = CType(NameIndex.Item(name), Point)
            Return (GetDeviceType(point.X, point.Y))
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' For an unknown name the function ends without a Return and gives Nothing, so GetPoint and
    ''' the other typed getters give Nothing too.
    ''' </summary>
    Public Function GetByName(ByVal name As String) As Object
        If NameIndex.Contains(name) Then
            Dim Location As Point = CType(NameIndex.Item(name), Point)
            Return (GetDevice(Location.X, Location.Y))
        End If
    End Function

    ''' <summary>
    ''' Reverse lookup by scanning values. When several names share a square, the first in sorted
    ''' key order is returned, and an empty string when none match.
    ''' </summary>
    Public Function GetByXY(ByVal x As Integer, ByVal y As Integer) As String
        Dim Xy As Point = MakePoint(x, y)
        Dim name As String = ""
        If NameIndex.ContainsValue(Xy) Then
            name = CStr(NameIndex.GetKey(NameIndex.IndexOfValue(Xy)))
        End If
        Return name
    End Function

#End Region

#End Region

End Class
