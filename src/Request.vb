''' <summary>
''' Automated request that watches one trigger source (an RPC input bit or a misc. device) and
''' performs one action when that source changes in the chosen direction. WhenType and ActionType
''' select which of the fields below are used; the others are still kept and saved but are ignored.
''' </summary>
Public Class Request

#Region "Common Declarations"

    Private RequestName As String = ""      'ID of the Request

#End Region

#Region "Individual Request Declarations"

    Private Const RPC_INPUT As Integer = 0  'Identifies data to be derived from an RPC Bit
    Private Const MISC_DEVICE As Integer = 1    'ID a command to be derived from a Misc. Device
    ''' <summary>
    ''' Defaults to MISC_DEVICE. Any value other than RPC_INPUT or MISC_DEVICE leaves the live
    ''' state False in Update, so the request never fires.
    ''' </summary>
    Private RequestWhenType As Integer = MISC_DEVICE  'Specifies what element will be used to trigger the request
    Private RequestRPCBit As Integer = -1   'RPC Bit number if the RPC element is selected
    Private RequestMiscID As String = ""    'MiscID if the Misc. Device element is selected
    ''' <summary>
    ''' TRUE fires on an off-to-on change and FALSE on an on-to-off change; a steady state never
    ''' fires.
    ''' </summary>
    Private RequestWhenTF As Boolean = True 'Specifies when to execute the request if WhenType is RPC. TRUE = When ON.

    Private Const MOUSE_CLICK As Integer = 0    'Creates a Mouse Click
    Private Const ROUTE_REQ As Integer = 1  'Processes a route
    Private Const POINT_REQ As Integer = 2  'Turns a point
    Private RequestActionType As Integer = MOUSE_CLICK    'Specifies what element will be used to process the request
    Private RequestClickX As Integer = 0    'Stores the X Co-ordinate for a Request Click
    Private RequestClickY As Integer = 0    'Stores the Y Co-ordinate for a Request Click
    Private RequestClickLR As Boolean = True    'Stores if a Request Click is a Left or Right Click
    Private RequestRoute As String = ""     'ID of the Request Route if the ROUTE_REQ element is selected
    Private RequestRouteSC As Boolean = True    'Sets or Cancels a route on request
    Private RequestPoint As String = "" 'ID of the Request Point if the POINT_REQ element is selected
    ''' <summary>
    ''' Only "N", "C" or "R" lead to an action in Update; any other value does nothing.
    ''' </summary>
    Private RequestPointNCR As String = "N"   'Sets the NCR state of the point
    ''' <summary>
    ''' Edge detection memory for Update. Because it starts False, a TRUE request whose trigger is
    ''' already on fires on the first cycle, while a FALSE request cannot fire until the trigger has
    ''' first been seen on.
    ''' </summary>
    Private LastReportedState As Boolean = False

#End Region

#Region "Constructors"

    Public Sub New(ByVal ID As String, ByVal ReqWhenType As Integer, ByVal ReqRPCBit As Integer, ByVal ReqMiscID As String, _
                    ByVal ReqWhenTF As Boolean, ByVal ReqActionType As Integer, ByVal ReqClkX As Integer, ByVal ReqClkY As Integer, _
                    ByVal ReqClkLR As Boolean, ByVal ReqRouteID As String, ByVal ReqRouteSetCancel As Boolean, _
                    ByVal ReqPointID As String, ByVal ReqPointNCR As String)
        'Constructs and initialises new member of Request class

        RequestName = ID
        RequestWhenType = ReqWhenType
        RequestRPCBit = ReqRPCBit
        RequestMiscID = ReqMiscID
        RequestWhenTF = ReqWhenTF
        RequestActionType = ReqActionType
        RequestClickX = ReqClkX
        RequestClickY = ReqClkY
        RequestClickLR = ReqClkLR
        RequestRoute = ReqRouteID
        RequestRouteSC = ReqRouteSetCancel
        RequestPoint = ReqPointID
        RequestPointNCR = ReqPointNCR

    End Sub

#End Region

#Region "Save Method"

    ''' <summary>
    ''' Thirteen tab-separated fields in constructor argument order, with Booleans written as "True"
    ''' or "False". A tab inside any ID would add extra fields.
    ''' </summary>
    Public Function SaveData() As String
        'Called when the system is closing down
        'Returns a string containing the data to be saved to the file system

        Return RequestName & vbTab & RequestWhenType & vbTab & RequestRPCBit & vbTab & RequestMiscID & vbTab & _
                        RequestWhenTF & vbTab & RequestActionType & vbTab & RequestClickX & vbTab & _
                        RequestClickY & vbTab & RequestClickLR & vbTab & RequestRoute & vbTab & _
                        RequestRouteSC & vbTab & RequestPoint & vbTab & RequestPointNCR

    End Function

#End Region

#Region "Updating Method"

    Public Sub UpdateDetails(ByVal ID As String, ByVal ReqWhenType As Integer, ByVal ReqRPCBit As Integer, ByVal ReqMiscID As String, _
                    ByVal ReqWhenTF As Boolean, ByVal ReqActionType As Integer, ByVal ReqClkX As Integer, ByVal ReqClkY As Integer, _
                    ByVal ReqClkLR As Boolean, ByVal ReqRouteID As String, ByVal ReqRouteSetCancel As Boolean, _
                    ByVal ReqPointID As String, ByVal ReqPointNCR As String)
        'returns nothing
        'called when the user changes the properties or creates a new request from the frmILRemoteRequests dialogue

        RequestName = ID
        RequestWhenType = ReqWhenType
        RequestRPCBit = ReqRPCBit
        RequestMiscID = ReqMiscID
        RequestWhenTF = ReqWhenTF
        RequestActionType = ReqActionType
        RequestClickX = ReqClkX
        RequestClickY = ReqClkY
        RequestClickLR = ReqClkLR
        RequestRoute = ReqRouteID
        RequestRouteSC = ReqRouteSetCancel
        RequestPoint = ReqPointID
        RequestPointNCR = ReqPointNCR

    End Sub

#End Region

#Region "Data Validation Methods"

    ''' <summary>
    ''' Fails for an empty ID or for a name already present in Startup.Data.Requests, and shows a
    ''' message for the first failure only.
    ''' </summary>
    Public Function ValidateID() As Boolean
        'Called by the frmILRemoteRequests dialogue when the user attempts to create or rename a request
        'Returns TRUE or FALSE
        'No Args

        Dim Valid As Boolean = True

        If RequestName = "" Then  'Checks for just logical errors - Request class
            Valid = False
            MessageBox.Show("Error - Request ID Must be Entered", Startup.mrcc)
        ElseIf Startup.Data.Requests.ContainsKey(RequestName) Then
            Valid = False
            MessageBox.Show("Error - Request ID already in Use", Startup.mrcc)
        End If

        Return Valid

    End Function

    Public Function ILDataValid() As Boolean
        'Called by frmILRemoteRequests when the user presses Check
        'Returns TRUE or FALSE
        'No Args

        If ValidateILData() = "" Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Each fault adds one line ending in vbCrLf, so several faults are reported together. Only the
    ''' fields selected by WhenType and ActionType are checked.
    ''' </summary>
    Public Function ValidateILData() As String
        'Called by the ILDataValid method to test logical data elements of the class during user data input
        'Returns a string containing any error messages, or an empty string if the data is valid
        'No Args

        Dim ErrorMessage As String = ""

        If RequestName = "" Then    'Checks for common errors - Request class
            ErrorMessage &= "Request ID Not Specified" & vbCrLf
        End If
        If RequestWhenType = RPC_INPUT Then 'Checks for specific element errors - This specific data element is only used when WhenType = RPC_INPUT
            If Not Startup.Data.ValidateRPCBit(RequestRPCBit) Then
                ErrorMessage &= "Request " & RequestName & ": RPC Bit Reference " & RequestRPCBit & " invalid" & vbCrLf
            End If
        End If
        If RequestWhenType = MISC_DEVICE Then 'Checks for specific element errors - This specific data element is only used when WhenType = MISC_DEVICE
            ' The trigger must resolve to a misc input, the one type that momentary controllers
            ' and state buttons share; any other result from CheckReference is rejected.
            If Startup.Data.CheckReference(RequestMiscID) <> DeviceType.Misc Then
                ErrorMessage &= "Request " & RequestName & ": Misc. Device ID " & RequestMiscID & " is not a Valid Misc. Device" & vbCrLf
            End If
        End If
        If RequestActionType = MOUSE_CLICK Then 'Checks for specific element errors - These specific data elements are only used when ActionType = MOUSE_CLICK
            ' The click limits are inclusive, X from 0 to 80 and Y from 0 to 64, so 80,64 passes
            ' and 81,64 fails.
            If (RequestClickX < 0) Or (RequestClickX > Max_X) Then
                ErrorMessage &= "Request " & RequestName & ": Click X Value " & RequestClickX & " is out of range" & vbCrLf
            End If
            If (RequestClickY < 0) Or (RequestClickY > Max_Y) Then
                ErrorMessage &= "Request " & RequestName & ": Click Y Value " & RequestClickY & " is out of range" & vbCrLf
            End If
        End If
        If RequestActionType = ROUTE_REQ Then   'Checks for specific element errors - This specific data element is only used when ActionType = ROUTE_REQ
            If Not Startup.Data.CheckRouteExists(RequestRoute) Then
                ErrorMessage &= "Request " & RequestName & ": Requested Route " & RequestRoute & " does not exist" & vbCrLf
            End If
        End If
        If RequestActionType = POINT_REQ Then   'Checks for specific element errors - This specific data element is only used when ActionType = POINT_REQ
            If Startup.Data.CheckReference(RequestPoint) <> DeviceType.Points Then
                ErrorMessage &= "Request " & RequestName & ": Requested Point " & RequestPoint & " does not exist" & vbCrLf
            End If
        End If

        Return ErrorMessage

    End Function

#End Region

#Region "Properties"

    Public ReadOnly Property ID() As String
        Get
            Return RequestName
        End Get
    End Property

    Public ReadOnly Property WhenType() As Integer
        Get
            Return RequestWhenType
        End Get
    End Property

    Public ReadOnly Property RPCBit() As Integer
        Get
            Return RequestRPCBit
        End Get
    End Property

    Public ReadOnly Property MiscID() As String
        Get
            Return RequestMiscID
        End Get
    End Property

    Public ReadOnly Property WhenTF() As Boolean
        Get
            Return RequestWhenTF
        End Get
    End Property

    Public ReadOnly Property ActionType() As Integer
        Get
            Return RequestActionType
        End Get
    End Property

    Public ReadOnly Property ClickX() As Integer
        Get
            Return RequestClickX
        End Get
    End Property

    Public ReadOnly Property ClickY() As Integer
        Get
            Return RequestClickY
        End Get
    End Property

    Public ReadOnly Property ClickLR() As Boolean
        Get
            Return RequestClickLR
        End Get
    End Property

    Public ReadOnly Property RouteID() As String
        Get
            Return RequestRoute
        End Get
    End Property

    Public ReadOnly Property RouteSetCancel() As Boolean
        Get
            Return RequestRouteSC
        End Get
    End Property

    Public ReadOnly Property PointID() As String
        Get
            Return RequestPoint
        End Get
    End Property

    Public ReadOnly Property PointNCR() As String
        Get
            Return RequestPointNCR
        End Get
    End Property

#End Region

#Region "Update Method"

    ''' <summary>
    ''' Called repeatedly. It acts at most once per qualifying transition of the trigger, not for as
    ''' long as the trigger stays in the chosen state.
    ''' </summary>
    Public Sub Update()

        Dim RequestState As Boolean = False
        Dim LiveState As Boolean = False

        'Establish LiveState
        Select Case RequestWhenType
            Case RPC_INPUT
                ' The RPC input is active low: a read of 0 counts as on and any other value counts
                ' as off.
                If Startup.HW.ReadBit(RequestRPCBit) = 0 Then
                    LiveState = True
                End If
            Case MISC_DEVICE
                LiveState = Startup.Data.GetMiscState(RequestMiscID)
        End Select

        'Test live state against required state and trigger data
        If RequestWhenTF Then
            If (LastReportedState = False) And (LiveState = True) Then
                RequestState = True
            End If
        Else
            If (LastReportedState = True) And (LiveState = False) Then
                RequestState = True
            End If
        End If

        'Record the state in case it alters
        LastReportedState = LiveState

        'Is it time to take action?
        If RequestState Then
            Dim ControlMessage As String = ""

            Select Case RequestActionType
                Case MOUSE_CLICK
                    Dim LeftRight As String = ""
                    If RequestClickLR Then LeftRight = "L" Else LeftRight = "R"
                    ' The click is queued for the GUI to perform rather than done here. ClickLR
                    ' True maps to "L" and False maps to "R".
                    Startup.GUI.UserRequestQueue.Enqueue(New UserRequest(RequestClickX, RequestClickY, CChar(LeftRight), "MRCCC Remote Request"))
                Case ROUTE_REQ
                    If RequestRouteSC Then
                        ControlMessage = Startup.Data.GetRoute(RequestRoute).CallRoute
                    Else
                        Startup.Data.GetRoute(RequestRoute).CancelRoute()
                    End If
                Case POINT_REQ
                    Select Case RequestPointNCR
                        Case "N"
                            ControlMessage = Startup.Data.GetPoint(RequestPoint).KeyNormal
                        Case "C"
                            Startup.Data.GetPoint(RequestPoint).KeyCentre()
                        Case "R"
                            ControlMessage = Startup.Data.GetPoint(RequestPoint).KeyReverse
                    End Select
            End Select
        End If

    End Sub

#End Region

End Class
