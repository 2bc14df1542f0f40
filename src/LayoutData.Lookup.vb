Partial Public Class LayoutData


#Region " Interrogate Functions "

#Region " Device Type "

    ''' <summary>
    ''' Layer 0 of DeviceIndex holds the type code, which is also the position in Devices; -1 marks
    ''' an empty square. x runs 0 to 79 and y 0 to 63.
    ''' </summary>
    Public Function GetDeviceType(ByVal x As Integer, ByVal y As Integer) As Integer ' Get the Type of Device in the Specified Location.
        Return DeviceIndex(x, y, 0)
    End Function

    ''' <summary>
    ''' Returns the list holding devices of this type, or Nothing for an empty square.
    ''' </summary>
    Private Function GetDeviceObjects(ByVal x As Integer, ByVal y As Integer) As Object ' Get the collection containing the Device.
        If Not GetDeviceType(x, y) = -1 Then
            Return Devices.Item(GetDeviceType(x, y))
        Else
            Return Nothing
        End If
    End Function

#End Region

#Region " Retrieve Device "

    ''' <summary>
    ''' Layer 1 holds the device's position within its list. This file has no Option Strict, so the
    ''' indexing is late bound.
    ''' </summary>
    Public Function GetDevice(ByVal x As Integer, ByVal y As Integer) As Object ' Get the Device in the Specified Location. By XY
        Return GetDeviceObjects(x, y)(DeviceIndex(x, y, 1))
    End Function


    ''' <summary>
    ''' An unregistered reference gives Nothing.
    ''' </summary>
    Public Function GetObject(ByVal Reference As String) As Object ' Get the Device in the Specified Location. By Reference
        If Not NameIndex.ContainsKey(Reference) Then Return Nothing
        Dim x As Integer = CType(NameIndex.Item(Reference), Point).X
        Dim y As Integer = CType(NameIndex.Item(Reference), Point).Y
        Return Me.GetDevice(x, y)
    End Function

#End Region

#Region " Retrieve Specific Objects "

    Public Function GetDeviceLocation(ByVal x As Integer, ByVal y As Integer) As Integer ' Get the SortedList Index for the Device in the Specified Location.
        Return DeviceIndex(x, y, 1)
    End Function

    ' Get Symbol at Location

    Public Function GetSymbolCode(ByVal x As Integer, ByVal y As Integer) As Integer ' Get Symbol Code for the Device in the Specified Location. By XY 
        Return CInt(GetDevice(x, y).Symbol)
    End Function

    Public Function GetSymbolCode(ByVal Name As String) As Integer ' Get Symbol Code for the Device in the Specified Location. By Reference
        Dim loc As Point = CType(NameIndex.Item(Name), Point)
        Return CInt(GetDevice(loc.X, loc.Y).Symbol)
    End Function

    ' Get Specific Objects

    Public Function GetTKSection(ByVal Name As String) As TrackSection ' Get the Track Section Reference
        Return CType(GetByName(Name), TrackSection)
    End Function

    Public Function GetPoint(ByVal Name As String) As Points ' Get the Point reference from its name, or nothing
        Return CType(GetByName(Name), Points)
    End Function

    Public Function GetStaticMisc(ByVal Name As String) As StaticMisc ' Get the StaticMisc from its name or nothing
        Return CType(GetByName(Name), StaticMisc)
    End Function

    Public Function GetMiscOP(ByVal Name As String) As MiscOutput ' Get the Misc Object reference from its name, or nothing
        Return CType(GetByName(Name), MiscOutput)
    End Function

#End Region

#Region " Removal "

    ''' <summary>
    ''' Call after removing the entry at location from the list for type. Every later entry of that
    ''' type shifts down one, so layer 1 still points at the right item. Example: removing position
    ''' 2 turns 5 into 4.
    ''' </summary>
    Public Function RemoveFromIndex(ByVal type As Integer, ByVal location As Integer)
        Dim X, Y As Integer
        For X = 0 To Max_X - 1
            For Y = 0 To Max_Y - 1
                If Data.DeviceIndex(X, Y, 0) = type Then
                    If Data.DeviceIndex(X, Y, 1) > location Then
                        Data.DeviceIndex(X, Y, 1) -= 1
                    End If
                End If
            Next Y
        Next X
    End Function

#End Region

#End Region

End Class
