Public Class TrackSection
    Inherits ScreenElements

    'Using base 0 to assign inputs (to reflect the numbering scheme of the input lines)
    'INPUT NUMBERING IS BASE ZERO
    'NO Track section assignment flagged by "HasTC=False"

    Private Reference As String = ""
    Private HasTC As Boolean = False
    ''' <summary>
    ''' -1 means no occupancy input is assigned. Validate and Update both skip negative addresses.
    ''' </summary>
    Private TCAddress As Integer = (-1)
    Private SymbolCode As Integer = 143
    ''' <summary>
    ''' The list holds Point grid positions of member elements, not element objects. Each element is
    ''' looked up through Data at use.
    ''' </summary>
    Private TrackElements As New ArrayList(20)    'List of All elements of track modelled in the track section
    Private TrackOcc As Boolean = False
    Private RouteSet As Boolean = False
    Private TORRFlag As Boolean = False
    Private AButtonFlag As Boolean = False

    '**********CLASS CONSTRUCTOR**********
    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal TkSecID As String, ByVal TC As Boolean, ByVal RPCInput As Integer)
        MyBase.New(x, y)
        Reference = TkSecID
        HasTC = TC
        TCAddress = RPCInput
    End Sub

    '**********SAVE TRACK SECTION DATA**********
    Public Function SaveData() As String
        ' Header fields are x, y, ID, HasTC as "True"/"False", input address and element count.
        ' The count tells a reader how many "x,y" lines follow.
        Dim Count As Integer = 0

        'Write Track Section data
        SaveData = CStr(X_Pos) & vbTab & CStr(Y_Pos) & vbTab & Reference & vbTab & CStr(HasTC) & vbTab & CStr(TCAddress) & vbTab & CStr(TrackElements.Count)

        'Write positions of associated Track Elements
        If TrackElements.Count > 0 Then
            ' Each element line ends with a newline, and a section with no elements ends without
            ' one.
            SaveData &= vbNewLine
            For Count = 0 To TrackElements.Count - 1
                SaveData = SaveData & CStr(CType(TrackElements.Item(Count), Point).X) & "," & CStr(CType(TrackElements.Item(Count), Point).Y) & vbNewLine
            Next
        End If
    End Function

    '**********UPDATE TRACK SECTION DETAILS**********
    'Routine to update track section details
    Public Sub UpdateDetails(ByVal TkSecID As String, ByVal TC As Boolean, ByVal RPCInput As Integer)
        Reference = TkSecID
        HasTC = TC
        TCAddress = RPCInput
    End Sub

    '**********VALIDATE DEVICE**********
    'Routine to validate Track Section data inputted on Form
    Public Function Validate() As Boolean
        ' The checks accumulate, so several messages can be shown for one call. The result is
        ' False if any check fails.
        Validate = True

        'Check Data Entered is Valid
        If Reference = "" Then  'Must Enter ID
            Validate = False
            MessageBox.Show("No Track Section ID given - Please enter one", mrcc)
        ElseIf Data.CheckReference(Reference) <> (-1) Then  'Check ID not assigned to another device
            ' Reusing an ID is allowed only when the name index places it at the position being
            ' edited, i.e. the section is keeping its own ID.
            If (CType(Data.NameIndex(Reference), Point).X <> CurrentX) Or (CType(Data.NameIndex(Reference), Point).Y <> CurrentY) Then
                Validate = False
                MessageBox.Show("Device ID " & Reference & " is already in use - Please Choose Another", mrcc)
            End If
        ElseIf Data.GetDeviceType(CurrentX, CurrentY) <> (-1) Then  'If not, are we editing existing track section ID?
            ' Renaming is refused while elements are attached, because each element stores the
            ' section ID as text and would be left pointing at the old name.
            If (CType(Data.GetDevice(CurrentX, CurrentY), TrackSection).Reference) <> Reference Then
                If CType(Data.GetDevice(CurrentX, CurrentY), TrackSection).AttachedTrackElements = True Then
                    Validate = False
                    MessageBox.Show("Can not change ID while Track Elements still Reference the old ID", mrcc)
                End If
            End If
        End If
        ' A negative address skips the input check, so a section with no input passes.
        If TCAddress >= 0 Then
            If Data.ValidateRPCBit(TCAddress) = False Then Validate = False
        End If
    End Function

    '**********ADD TRACK ELEMENT TO TRACK SECTION**********
    'Routine to add track element to list of those assigned to Track Section
    Public Sub AddTrackElement(ByVal x As Integer, ByVal y As Integer)
        ' Point compares by value, so the same position is never stored twice.
        If TrackElements.Contains(MakePoint(x, y)) = False Then TrackElements.Add(MakePoint(x, y))
    End Sub

    '**********REMOVE TRACK ELEMENT FROM TRACK SECTION**********
    'Routine to noify removal of element from this track section
    Public Sub RemoveTrackElement(ByVal x As Integer, ByVal y As Integer)
        ' Removing a position that is not in the list does nothing.
        If TrackElements.Contains(MakePoint(x, y)) = True Then TrackElements.Remove(MakePoint(x, y))
    End Sub

    '**********NOTIFY IF THERE ARE ASSOCIATED TRACK ELEMENTS**********
    'Simple routine to determine if there are any Track Elements Attached to this Track Section
    Public ReadOnly Property AttachedTrackElements() As Boolean
        Get
            If TrackElements.Count = 0 Then Return False
            Return True
        End Get
    End Property

    '**********RETURN TRACK SECTION REFERENCE**********
    'Routine to provide public access to track section reference
    Public ReadOnly Property TkName() As String
        Get
            Return Reference
        End Get
    End Property

    '**********RETURN TRACK SECTION GRAPHICAL SYMBOL**********
    'Routine to return track section's current graphical symbol
    Public ReadOnly Property Symbol() As Integer
        Get
            Return SymbolCode
        End Get
    End Property

    '**********RETURN TRACK SECTION HAS OCCUPANCY EQUIPMENT FITTED**********
    'Routine to return the TC property
    Public ReadOnly Property TC() As Boolean
        Get
            Return HasTC
        End Get
    End Property

    '**********RETURN/SET TRACK SECTION'S OCCUPANCY STATUS**********
    'Routine to modify the track section's occupation status when service reports change
    Public Property TOcc() As Boolean
        Get
            Return TrackOcc
        End Get
        Set(ByVal Value As Boolean)
            Dim Count As Integer
            Dim ElementPoint As Point

            'If track is becomming occupied
            If (Value = True) And (TrackOcc = False) Then
                ' Only plain track and points have their symbols changed. Any
                ' other device type found at a stored position is skipped.
                For Count = 0 To (TrackElements.Count - 1)
                    ElementPoint = CType(TrackElements.Item(Count), Point)

                    'Change symbol to Occupied
                    Select Case Data.GetDeviceType(ElementPoint.X, ElementPoint.Y)

                        Case DeviceType.Track
                            CType(Data.GetDevice(ElementPoint.X, ElementPoint.Y), PlainTrack).OccupyTrack()

                        Case DeviceType.Points
                            CType(Data.GetDevice(ElementPoint.X, ElementPoint.Y), Points).OccupyTrack()

                    End Select
                Next
                ' In operate mode the section's own symbol steps up one for occupied and back down
                ' for clear (156 to 157). TORR becomes available only if a route is set and the A
                ' button is not held.
                If Mode = 1 Then  'Change symbol to Occupied
                    SymbolCode += 1
                    GUI.UpdateDisplay(Reference)
                End If

                'Set TORR available flag if route set and TORR button not just pressed
                If (USet = True) And (AButtonFlag = False) Then TORRAv = True
            End If

            'If track becoming clear
            If (Value = False) And (TrackOcc = True) Then

                'Stop all Automatic processes if "A" Button pressed and Route Set and Track Occupied
                If (USet = True) And (TORRAv = True) Then
                    ' The flag is raised only around this USet change so SubRouteClr skips one of
                    ' its redraws. Clearing USet here also makes the ClearTrack loop below take
                    ' its not-route-set branch. Worked numbers: a route-set element at 98 goes to
                    ' 99 in SubRouteClr, then to 97 in ClearTrack.
                    TORRInProgressFlag = True   'Inhibit Routine Operation and Auto Routing Sub-Routines
                    USet = False                'As of change of State Event from A Pressed to Not A Pressed that set Appropriate Point Elements to Straight
                    TORRInProgressFlag = False
                    TORRFlag = False
                End If

                For Count = 0 To TrackElements.Count - 1
                    ElementPoint = CType(TrackElements.Item(Count), Point)

                    'Change symbol to Unoccupied
                    Select Case Data.GetDeviceType(ElementPoint.X, ElementPoint.Y)

                        Case DeviceType.Track
                            CType(Data.GetDevice(ElementPoint.X, ElementPoint.Y), PlainTrack).ClearTrack()

                        Case DeviceType.Points
                            CType(Data.GetDevice(ElementPoint.X, ElementPoint.Y), Points).ClearTrack()

                    End Select
                Next
                If Mode = 1 Then  'Change symbol to Unoccupied
                    SymbolCode -= 1
                    GUI.UpdateDisplay(Reference)
                End If
            End If
            ' TrackOcc is stored only after the elements are updated, so anything reading TOcc
            ' during those calls still sees the old state. The clear path depends on this: USet =
            ' False runs SubRouteClr while TOcc is still True.
            TrackOcc = Value
        End Set
    End Property

    '**********RETURN/SET TRACK SECTION IS PART OF SET ROUTE**********
    'Routine to modify the track section's route contributing point status with the setting of a particular route
    Public Property USet() As Boolean
        Get
            Return RouteSet
        End Get
        Set(ByVal Value As Boolean)
            Dim Count As Integer
            Dim ElementPoint As Point

            'If part of route setting
            If (Value = True) And (RouteSet = False) Then
                ' Element updates run only on a real change of RouteSet. Repeating the same value
                ' leaves the symbols untouched.
                For Count = 0 To TrackElements.Count - 1
                    ElementPoint = CType(TrackElements.Item(Count), Point)

                    'Change symbol to show forming part
                    Select Case Data.GetDeviceType(ElementPoint.X, ElementPoint.Y)

                        Case DeviceType.Track
                            CType(Data.GetDevice(ElementPoint.X, ElementPoint.Y), PlainTrack).SubRouteSet()

                        Case DeviceType.Points
                            CType(Data.GetDevice(ElementPoint.X, ElementPoint.Y), Points).SubRouteSet()
                    End Select
                Next
            End If

            'If removed from route setting
            If (Value = False) And (RouteSet = True) Then
                For Count = 0 To TrackElements.Count - 1
                    ElementPoint = CType(TrackElements.Item(Count), Point)

                    'Change symbol to show no longer forming part
                    Select Case Data.GetDeviceType(ElementPoint.X, ElementPoint.Y)

                        Case DeviceType.Track
                            CType(Data.GetDevice(ElementPoint.X, ElementPoint.Y), PlainTrack).SubRouteClr()

                        Case DeviceType.Points
                            CType(Data.GetDevice(ElementPoint.X, ElementPoint.Y), Points).SubRouteClr()
                    End Select
                Next
            End If
            RouteSet = Value
        End Set
    End Property

    '**********RETURN/SET IF TORR DEVICE RECOGNISES TRACK SECTION IS OCCUPIED AFTER OPERATING "A" KEY**********
    'Routine to recognise when an occupied track has just been passed through
    Public Property TORRAv() As Boolean
        Get
            Return TORRFlag
        End Get
        Set(ByVal Value As Boolean)
            TORRFlag = Value
        End Set
    End Property

    '**********RETURN/SET STATUS OF A BUTTON**********
    'Routine to act s external interface of A Button status
    Public Property APressed() As Boolean
        Get
            Return AButtonFlag
        End Get
        Set(ByVal Value As Boolean)
            ' Pressing A withdraws TORR availability.
            If (Value = True) And (AButtonFlag = False) Then TORRFlag = False   'Disable TORR availability if "A" button pressed
            ' Releasing A while the track is still occupied restores it, so the release alone can
            ' arm TORR.
            If (Value = False) And (AButtonFlag = True) And (TOcc = True) Then TORRFlag = True 'When "A" button deselected, if occupied reenable TORR "Availability" flag so that it can operate
            AButtonFlag = Value
        End Set
    End Property

    '**********RETURN TRACK SECTION INPUT REFERENCE**********
    'Routine to provide access to the occupancy input allocated to track section
    Public ReadOnly Property TCInputBit() As Integer
        Get
            Return TCAddress
        End Get
    End Property

    '**********UPDATE TRACK SECTION**********
    'Sub Routine to only test track sections with installed occupancy, and for which occupancy inputs have been allocated
    Public Sub Update()
        ' A section is polled only when it has detection fitted and an input assigned. An address
        ' of -1 means no input.
        If (HasTC = True) And (TCAddress > (-1)) Then
            ' Occupancy inputs are active low: 0 means occupied and 1 means clear. Any other value
            ' leaves TOcc unchanged.
            Select Case HW.ReadBit(TCAddress)
                Case 0
                    TOcc = True
                Case 1
                    TOcc = False
            End Select
        End If
    End Sub

    '**********DESIGN MODE**********
    Public Sub EnterDesignMode()
        ' TOcc is cleared first so the elements run through their clear path. The fixed symbol
        ' then overwrites any change the setter made.
        TOcc = False
        SymbolCode = 143
        GUI.UpdateDisplay(X_Pos, Y_Pos)
    End Sub

    '**********TEST MODE**********
    Public Sub EnterTestMode()
        TOcc = False
        SymbolCode = 144
        GUI.UpdateDisplay(X_Pos, Y_Pos)
    End Sub

    '**********OPERATE MODE**********
    Public Sub EnterOperateMode()
        ' Operate mode starts at 156 and does not reset TOcc, unlike design and test modes.
        SymbolCode = 159 - 3    'Uncleared (Top Red (159), Bottom Green HAS Route Set (-1), Bottom Green BLINKING (-2))
        GUI.UpdateDisplay(X_Pos, Y_Pos)
    End Sub

End Class

''' <summary>
''' Base class for a track grid element. It holds the symbol code and the optional link, by ID
''' string, to a track section.
''' </summary>
Public Class TrackElement
    Inherits ScreenElements

    Private SymbolCode As Integer
    Private TkAssnTF As Boolean = False
    Private TkAssn As String = ""

    '**********CLASS CONSTRUCTOR**********
    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal symbol As Integer, ByVal TkAssociated As Boolean, ByVal TkSecAssn As String)
        MyBase.New(x, y)
        SymbolCode = symbol
        TkAssnTF = TkAssociated
        TkAssn = TkSecAssn
    End Sub

    '**********RETURN ELEMENTS SYMBOL CODE**********
    'Routine to provide Symbol Code of Element
    Public ReadOnly Property Symbol() As Integer
        Get
            Return SymbolCode
        End Get
    End Property

    '**********RETURN TRACK SECTION ASSIGNMENT BOOLEAN**********
    'Routine to return Boolean state of Track Element assignment to a Track Section
    Public ReadOnly Property IsTkAssn() As Boolean
        Get
            Return TkAssnTF
        End Get
    End Property

    '**********RETURN ASSOCIATED TRACK SECTION**********
    'Returns ID (Reference) of Associated Track Section
    Public ReadOnly Property TkSecAssn() As String
        Get
            Return TkAssn
        End Get
    End Property

    '**********CHANGE SYMBOL STATE**********
    'Routine to change symbol state when relevent
    Public Sub ChangeSymbol(ByVal Symbol As Integer)
        SymbolCode = Symbol
    End Sub

    '**********UPDATE TRACK SECTION ASSIGNMENT**********
    'Routine to update Track Section Assignment details
    Public Sub UpdateTkAssn(ByVal TF As Boolean, ByVal TkSec As String)
        TkAssnTF = TF
        TkAssn = TkSec
    End Sub

    '**********VALIDATE INPUT DATA**********
    'Routine to validate Track Section ASsignment data
    Public Function ValidateTk() As Boolean
        ValidateTk = True
        ' An element with no section assignment always passes. An assigned one must name a
        ' track section.
        If (Not (Data.CheckReference(TkAssn) = DeviceType.TrackSection)) And (TkAssnTF = True) Then
            ValidateTk = False
            MessageBox.Show("Track Section Reference is not Valid - Ensure it exists before referencing it", mrcc)
        End If
    End Function

End Class

''' <summary>
''' Plain track whose route-set display can depend on up to three points, each with a required
''' position string.
''' </summary>
Public Class PlainTrack
    Inherits TrackElement

    Private PointAssnTF As Boolean = False
    Private PointRef1 As String = ""
    Private PointPosRef1 As String = ""
    Private PointRef2 As String = ""
    Private PointPosRef2 As String = ""
    Private PointRef3 As String = ""
    Private PointPosRef3 As String = ""

    '**********CLASS CONSTRUCTOR**********
    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal symbol As Integer, ByVal TkAssociated As Boolean, ByVal TkSecAssn As String, _
    ByVal PointAssociated As Boolean, ByVal PRef1 As String, ByVal PPos1 As String, ByVal PRef2 As String, ByVal PPos2 As String, ByVal PRef3 As String, ByVal PPos3 As String)
        MyBase.New(x, y, symbol, TkAssociated, TkSecAssn)
        PointAssnTF = PointAssociated
        PointRef1 = PRef1
        PointPosRef1 = PPos1
        PointRef2 = PRef2
        PointPosRef2 = PPos2
        PointRef3 = PRef3
        PointPosRef3 = PPos3
    End Sub

    '**********SAVE TRACK ELEMENT DATA**********
    Public Function SaveData() As String
        'Write Element data
        SaveData = CStr(X_Pos) & vbTab & CStr(Y_Pos) & vbTab & CStr(Symbol) & vbTab & CStr(IsTkAssn) _
        & vbTab & TkSecAssn & vbTab & CStr(PointAssnTF) & vbTab & PointRef1 & vbTab & PointPosRef1 & vbTab & PointRef2 & vbTab & PointPosRef2 & vbTab & PointRef3 & vbTab & PointPosRef3
    End Function

    '**********PRIVATE SUB TO UPDATE SYMBOL**********
    'Routine to change symbol state when relevent to alter display
    Public Sub UpdateSymbol(ByVal Symbol As Integer)
        ' Codes of zero or below are refused with a message and the symbol is kept.
        If Symbol > 0 Then
            ChangeSymbol(Symbol)
        Else
            MessageBox.Show("Attempted to Change Symbol for Plain Track from " & CStr(Me.Symbol) & " to " & CStr(Symbol) & " - Invalid", mrcc)
        End If
    End Sub

    '**********UPDATE POINT ASSIGNMENTS**********
    'Routine to update Point Association details
    Public Sub UpdatePointAssn(ByVal TF As Boolean, ByVal Ref1 As String, ByVal Ref1NR As String, ByVal Ref2 As String, ByVal Ref2NR As String, ByVal Ref3 As String, ByVal Ref3NR As String)
        PointAssnTF = TF
        PointRef1 = Ref1
        PointPosRef1 = Ref1NR
        PointRef2 = Ref2
        PointPosRef2 = Ref2NR
        PointRef3 = Ref3
        PointPosRef3 = Ref3NR
    End Sub

    '**********VALIDATE INPUT DATA**********
    'Routine to validate input point details
    Public Function Validate() As Boolean
        'Validate Track Section reference if Track Section Assignment flag set
        If MyBase.ValidateTk() = True Then
            ' A failed track-section check returns at once, so no point messages are shown for
            ' that call.
            Validate = True
        Else
            Return False
        End If

        'Validate Point Position Assignment
        If ((Data.CheckReference(PointRef1) <> DeviceType.Points) Or (PointPosRef1 = "")) And (PointAssnTF = True) Then
            Validate = False
            MessageBox.Show("Point Association Reference 1: " & PointRef1 & " is not Valid" & vbNewLine & "Ensure it exists and has Valid Position entered before referencing it", mrcc)
        End If
        ' Ref2 and Ref3 are optional. They are checked only when given, but then need the same
        ' type and a position.
        If ((Data.CheckReference(PointRef2) <> DeviceType.Points) Or (PointPosRef2 = "")) And (PointAssnTF = True) And (PointRef2 <> "") Then
            Validate = False
            MessageBox.Show("Point Association Reference 2: " & PointRef2 & " is not Valid" & vbNewLine & "Ensure it exists and has Valid Position entered before referencing it", mrcc)
        End If
        If ((Data.CheckReference(PointRef3) <> DeviceType.Points) Or (PointPosRef3 = "")) And (PointAssnTF = True) And (PointRef3 <> "") Then
            Validate = False
            MessageBox.Show("Point Association Reference 3: " & PointRef3 & " is not Valid" & vbNewLine & "Ensure it exists and has Valid Position entered before referencing it", mrcc)
        End If
    End Function

    '**********RETURN POINT ASSIGNMENT BOOLEAN**********
    'Routine to return Boolean state of Point Element assignment
    Public ReadOnly Property PointAssn() As Boolean
        Get
            Return PointAssnTF
        End Get
    End Property

    '**********RETURN POINT REFERENCE 1**********
    Public ReadOnly Property PointsRef1() As String
        Get
            Return PointRef1
        End Get
    End Property

    '**********RETURN POINT REFERENCE 2**********
    Public ReadOnly Property PointsRef2() As String
        Get
            Return PointRef2
        End Get
    End Property

    '**********RETURN POINT REFERENCE 3**********
    Public ReadOnly Property PointsRef3() As String
        Get
            Return PointRef3
        End Get
    End Property

    '**********RETURN POINT POSITION  ASSOCIATION REFERENCE 1**********
    Public ReadOnly Property PointsPosRef1() As String
        Get
            Return PointPosRef1
        End Get
    End Property

    '**********RETURN POINT POSITION ASSOCIATION REFERENCE 2**********
    Public ReadOnly Property PointsPosRef2() As String
        Get
            Return PointPosRef2
        End Get
    End Property

    '**********RETURN POINT POSITION ASSOCIATION REFERENCE 3**********
    Public ReadOnly Property PointsPosRef3() As String
        Get
            Return PointPosRef3
        End Get
    End Property

    '**********SUB ROUTE SET PROCEDURE**********
    'Routine called when a sub route is being set to check track state
    Public Sub SubRouteSet()
        'Routine needs to detemine whether SubRouteSet is called because a Track Element becomes straight to form part of a set route, or,
        'because points either does or does not lie at a position that forms part of a set route.
        'Points function (should) ALWAYS call their associated plaintrack (or points) SubRouteSet code to set track state (Regardless of Part of Set Flag) - The plain
        'track must then determine whether the point is in the right position first to decide whether it is in part of set state

        'In the case where points do not yet control a track section, SubRouteSet must determine whether action is required (ELSE Must Only
        'change state bitwise(+1) when track not occupied, and to track occupied state if destination track section occupied)
        If (PointAssnTF = False) Then
            ' With no point conditions, the element steps up to route set unless its section is
            ' occupied. An occupied section keeps its occupied symbol.
            If Not ((IsTkAssn = True) And (Data.GetTKSection(TkSecAssn).TOcc = True)) Then
                ChangeSymbol(Symbol + 1)
                GUI.UpdateDisplay(X_Pos, Y_Pos)
            End If
        Else    'Points type
            ' Point conditions are checked in order 1, 2, 3. An empty Ref2 ends the chain, and
            ' Ref3 is only looked at when Ref2 is given.
            If Data.GetPoint(PointRef1).Position = PointPosRef1 Then
                If PointRef2 = "" Then
                    If Not ((IsTkAssn = True) And (Data.GetTKSection(TkSecAssn).TOcc = True)) Then
                        ChangeSymbol(Symbol + 1)
                        GUI.UpdateDisplay(X_Pos, Y_Pos)
                    End If
                Else
                    If Data.GetPoint(PointRef2).Position = PointPosRef2 Then
                        If PointRef3 = "" Then
                            If Not ((IsTkAssn = True) And (Data.GetTKSection(TkSecAssn).TOcc = True)) Then
                                ChangeSymbol(Symbol + 1)
                                GUI.UpdateDisplay(X_Pos, Y_Pos)
                            End If
                        Else
                            If Data.GetPoint(PointRef3).Position = PointPosRef3 Then
                                If Not ((IsTkAssn = True) And (Data.GetTKSection(TkSecAssn).TOcc = True)) Then
                                    ChangeSymbol(Symbol + 1)
                                    GUI.UpdateDisplay(X_Pos, Y_Pos)
                                End If
                            Else
                                ' If any point lies in the wrong position while the section is
                                ' occupied, the symbol drops by two (99 to 97).
                                If (IsTkAssn = True) And (Data.GetTKSection(TkSecAssn).TOcc = True) Then
                                    ChangeSymbol(Symbol - 2)
                                    GUI.UpdateDisplay(X_Pos, Y_Pos)
                                End If
                            End If
                        End If
                    Else
                        If (IsTkAssn = True) And (Data.GetTKSection(TkSecAssn).TOcc = True) Then
                            ChangeSymbol(Symbol - 2)
                            GUI.UpdateDisplay(X_Pos, Y_Pos)
                        End If
                    End If
                End If
            Else
                If (IsTkAssn = True) And (Data.GetTKSection(TkSecAssn).TOcc = True) Then
                    ChangeSymbol(Symbol - 2)
                    GUI.UpdateDisplay(X_Pos, Y_Pos)
                End If
            End If
        End If
    End Sub

    '**********SUB ROUTE CLEAR PROCEDURE**********
    'Routine used to clear route setting subroutine fascia when destination track section has been occupied
    Public Sub SubRouteClr()
        'With Point reset, SymbolCode may no longer be correct (I.e. If point does not set in the correct position).
        'Should be function of part of set, and of point position - i.e. needs to know whether it was straight (change fascia for track occupied),
        'or Point not formed in correct position (change fascia for point in wrong state)

        'If track Section is occupied
        If Data.GetTKSection(TkSecAssn).TOcc = True Then
            ' Element symbols are handled in groups of three: clear, route set (+1) and occupied
            ' (+2). The occupied member satisfies (Symbol - 99) Mod 3 = 0 and the route-set member
            ' satisfies (Symbol - 98) Mod 3 = 0, e.g. 97, 98 and 99.
            If (Symbol - 99) Mod 3 <> 0 Then    'If occupied, but not straight
                ' A route-set member moves up one to occupied (98 to 99). Otherwise the clear
                ' member moves up two (97 to 99).
                If (Symbol - 98) Mod 3 = 0 Then
                    ChangeSymbol(Symbol + 1)
                    GUI.UpdateDisplay(X_Pos, Y_Pos)
                Else
                    ChangeSymbol(Symbol + 2)
                    ' While a TORR clear is running, the redraw is left to the caller.
                    If TORRInProgressFlag = False Then GUI.UpdateDisplay(X_Pos, Y_Pos)
                End If
            End If
        Else                            'If not occupied, but set straight
            ' With the section unoccupied, only the route-set member steps back to clear (98 to
            ' 97).
            If (Symbol - 98) Mod 3 = 0 Then
                ChangeSymbol(Symbol - 1)
                GUI.UpdateDisplay(X_Pos, Y_Pos)
            End If
        End If
    End Sub

    '**********OCCUPY TRACK PROCEDURE**********
    'Routine used to indicate that the track device is occupied
    Public Sub OccupyTrack()
        'If Point lies in correct position for track section to be set or set automatically,
        'Then track may be straight - Therefore complicates code
        If (IsTkAssn = True) And (Data.GetTKSection(TkSecAssn).USet = True) Then
            ' With the route set, only the route-set member moves to occupied (98 to 99). Any
            ' other member is left as it is.
            If (Symbol - 98) Mod 3 = 0 Then     'If Route set and currently straight then change to Usert state
                ChangeSymbol(Symbol + 1)
                GUI.UpdateDisplay(X_Pos, Y_Pos)
            End If      'Else don't do anything as not straight implies user set
        Else    'Else if not user set, works straightforwardly
            ' With no route set, the element is assumed to be at its clear member and moves up two
            ' (97 to 99).
            ChangeSymbol(Symbol + 2)
            GUI.UpdateDisplay(X_Pos, Y_Pos)
        End If
    End Sub

    '**********UNOCCUPY TRACK PROCEDURE**********
    'Routine used to indicate that the track device is no longer occupied
    Public Sub ClearTrack()
        'If track is currently cleared, but forms part of set route, change state to correct subroute set state
        'REQUIRED TO CHANGE STATE TO "SUBROUTESET" SO INTERNAL STATUS UPDATED TO PREVENT POTENITAL RACE CONDITION
        'Adjust state to route set route cleared unoccupied if required to construct correct symbol based on bit by bit comparison of contributing flags
        'for Plain Tracks with Points which are in some form of wrong position.
        If (Symbol - 99) Mod 3 = 0 Then
            ' ClearTrack acts only from the occupied member. It drops by 1 to route set when the
            ' route is still set and the points agree, and by 2 to clear otherwise (99 to 98 or 99
            ' to 97).
            If Data.GetTKSection(TkSecAssn).USet = True Then
                If PointAssnTF = True Then
                    If Data.GetPoint(PointRef1).Position = PointPosRef1 Then
                        If PointRef2 = "" Then  'Points Ref 1 In Position, Points Ref 2 Not Specified
                            ChangeSymbol(Symbol - 1)
                            GUI.UpdateDisplay(X_Pos, Y_Pos)
                        Else
                            If Data.GetPoint(PointRef2).Position = PointPosRef2 AndAlso (PointRef3 = "" OrElse Data.GetPoint(PointRef3).Position = PointPosRef3) Then    'Points Ref 1, 2 & 3 in Position
                                ChangeSymbol(Symbol - 1)
                                GUI.UpdateDisplay(X_Pos, Y_Pos)
                            Else        'Points Ref 1 In Position, Points Ref 2 or 3 not in correct position
                                ChangeSymbol(Symbol - 2)
                                GUI.UpdateDisplay(X_Pos, Y_Pos)
                            End If
                        End If
                    Else
                        ' Points out of position return the element to clear rather than to route
                        ' set.
                        ChangeSymbol(Symbol - 2)    'Points Ref 1 Not in correct position
                        GUI.UpdateDisplay(X_Pos, Y_Pos)
                    End If
                Else
                    ChangeSymbol(Symbol - 1)        'No Point Assignment
                    GUI.UpdateDisplay(X_Pos, Y_Pos)
                End If
            Else
                ' With the route no longer set, the occupied member returns straight to clear (99
                ' to 97).
                ChangeSymbol(Symbol - 2)
                GUI.UpdateDisplay(X_Pos, Y_Pos)
            End If
        End If
    End Sub

End Class
