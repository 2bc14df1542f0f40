' Keeps the layout's routes in two sorted lists that must change together. One maps route ID to
' Route, and the other maps an entry/exit key built by MakeNX to the route ID. Requests are kept
' in a third list keyed by ID.
Option Strict On

Partial Public Class LayoutData


#Region " Route Collection Section "

#Region " Properties "

    Public Routes As New SortedList(100)
    Public RoutesIndex As New SortedList(100)

#End Region

#Region " Procedures "

    Public Sub AddRoute(ByVal ID As String, ByVal RouteData As Route)
        Routes.Add(ID, RouteData)
        ' The index value is RouteData.ID, not the ID argument, so RemoveRoute and GetRouteByNX
        ' only pair up when the two are equal. A second route with the same MakeNX key makes this
        ' Add throw, because SortedList keys are unique.
        RoutesIndex.Add(MakeNX(RouteData.EntrySig, RouteData.ExitSig), RouteData.ID)
    End Sub

    Public Sub RemoveRoute(ByVal ID As String)
        Routes.Remove(ID)
        ' The index is keyed by the MakeNX value, so its entry is found by searching its values
        ' for the route ID.
        RoutesIndex.RemoveAt(RoutesIndex.IndexOfValue(ID))
    End Sub

    Public Function CheckRouteExists(ByVal routeid As String) As Boolean
        Return Routes.ContainsKey(routeid)
    End Function

    Public Function CheckRouteExists(ByVal EntrySig As String, ByVal ExitSig As String) As Boolean
        Return RoutesIndex.ContainsKey(MakeNX(EntrySig, ExitSig))
    End Function

    Public Function GetRoute(ByVal ID As Object) As Route
        Return CType(Data.Routes.Item(ID), Route)
    End Function

    Public Function GetRouteByNX(ByVal NX As String) As Route
        ' Two lookups: the NX key gives the route ID, and that ID then keys Routes.
        Return CType(Routes.Item(CStr(RoutesIndex.Item(NX))), Route)
    End Function

    Public Sub SetAutoRoutes()
        Dim Counter As Integer = 0
        For Counter = 1 To Data.Routes.Count
            CType(Data.Routes.GetByIndex(Counter - 1), Route).SetAutoRoutes()
        Next
    End Sub

#End Region

#End Region

#Region " Request Collection Section "

#Region " Properties "

    Public Requests As New SortedList(100)

#End Region

#Region " Procedures "

    Public Sub AddRequest(ByVal ID As String, ByVal RequestData As Request)
        Requests.Add(ID, RequestData)
    End Sub

    Public Sub RemoveRequest(ByVal ID As String)
        Requests.Remove(ID)
    End Sub

    Public Function CheckRequestExists(ByVal Requestid As String) As Boolean
        Return Requests.ContainsKey(Requestid)
    End Function

    Public Function GetRequest(ByVal ID As Object) As Request
        Return CType(Data.Requests.Item(ID), Request)
    End Function

#End Region

#End Region

End Class
