Public Class Route
    '*******************************************************************************************************************************
    '* This Class defines a Route Object, which is used to hold data about a Defined Route, and routines to set and cancel Routes *
    '*******************************************************************************************************************************

    'Declare the class variables used for collecting data about a Route Object
    Private RouteName As String = "" 'Store the Route ID
    Private EntrySignal As String = "" 'Store the entry signal to the route
    Private ExitSignal As String = "" 'Store the exit signal from the route
    Private ConflictingRoutes As New ArrayList(10) 'Store the Conflicting Routes
    Private PointsNormal As New ArrayList(10) 'Store the points that are normally called to one position
    Private PointsReverse As New ArrayList(10) 'Store the points that are reversed
    Private TrackSections As New ArrayList(10) 'Store the track that should be clear when setting the route
    Private ILMiscTrue As String = "" 'Store the MIsc switch True conditions
    Private ILMiscFalse As String = "" 'Store the MIsc switch false conditions
    Private EarlyReleaseTk As String = "" 'Store details of any early release track
    Private EarlyReleaseClrOcc As String = "Occ" ' Flag whether the early release track is free or occupied
    Private AButton As String = "" 'Store the ID of the Automatic route's Susidiary Button

    'Declare the Variables that control the state of the Route
    Private RouteSet As Boolean = False 'Flag whether the entire route has been locked at present
    Private TracksClr As Boolean = False 'Flag when track within route is clear
    Private APressed As Boolean = False 'Flag when wehter automatic route has had its aspect button pressed at present
    Private ERTkOcc As Boolean = False 'Hols the current state of the Early Release Track when route was set - flag change when locked

    Public Sub New(ByVal ID As String, ByVal SigEntry As String, ByVal SigExit As String, ByVal Conflicting As ArrayList, ByVal NPoints As ArrayList, ByVal RPoints As ArrayList, ByVal Tracks As ArrayList, ByVal MiscTrue As String, ByVal MiscFalse As String, ByVal EarlyRelease As String, ByVal EarlyClrOcc As String, ByVal AButtonRef As String)
        'instantuate the preset arrays, then intialise all the collected data of the route
        RouteName = ID
        EntrySignal = SigEntry
        ExitSignal = SigExit
        ' The lists are stored by reference, not copied, so later changes the caller makes to them
        ' show in this route.
        ConflictingRoutes = Conflicting
        PointsNormal = NPoints
        PointsReverse = RPoints
        TrackSections = Tracks
        ILMiscTrue = MiscTrue
        ILMiscFalse = MiscFalse
        EarlyReleaseTk = EarlyRelease
        EarlyReleaseClrOcc = EarlyClrOcc
        AButton = AButtonRef
    End Sub

    Public Function SaveData() As String
        'This routine is used to format the data from the collected items and return
        Dim Output As String = ""
        Dim u As Integer = 0
        'First write the main data from route and signal references, plus miscs and release data
        Output = RouteName & ControlChars.Tab & EntrySignal & ControlChars.Tab & ExitSignal & ControlChars.Tab _
        & ILMiscTrue & ControlChars.Tab & ILMiscFalse & ControlChars.Tab _
        & EarlyReleaseTk & ControlChars.Tab & EarlyReleaseClrOcc _
        & ControlChars.Tab & AButton & ControlChars.CrLf
        'then write the count and text of the Normal Points list, writing a comma between each item but not after the list
        Output = Output & "NPts," & NPoints.Count & ","
        If NPoints.Count() > 0 Then
            For u = 0 To NPoints.Count() - 1
                Output += NPoints(u)
                If u + 1 < NPoints.Count() Then Output += ","
            Next
        End If
        Output += ControlChars.CrLf
        'then write the count and text of the Reverse Points list, writing a comma between each item but not after the list
        Output = Output & "RPts," & RPoints.Count & ","
        If RPoints.Count() > 0 Then
            For u = 0 To RPoints.Count() - 1
                Output += RPoints(u)
                If u + 1 < RPoints.Count() Then Output += ","
            Next
        End If
        Output += ControlChars.CrLf
        'then write the count and text of the Conflicting Routes list, writing a comma between each item but not after the list
        Output = Output & "Conf," & ConflictingRoutes.Count & ","
        If ConflictingRoutes.Count() > 0 Then
            For u = 0 To ConflictingRoutes.Count() - 1
                Output += ConflictingRoutes(u)
                If u + 1 < ConflictingRoutes.Count() Then Output += ","
            Next
        End If
        Output += ControlChars.CrLf
        'then write the count and text of the Track list, writing a comma between each item but not after the list
        Output = Output & "TkCl," & TrackSections.Count & ","
        If TrackSections.Count() > 0 Then
            For u = 0 To TrackSections.Count() - 1
                Output += TrackSections(u)
                If u + 1 < TrackSections.Count() Then Output += ","
            Next
        End If
        Output += ControlChars.CrLf
        Return Output
    End Function

    Public Sub UpdateDetails(ByVal ID As String, ByVal SigEntry As String, ByVal SigExit As String, ByVal Conflicting As ArrayList, ByVal NPoints As ArrayList, ByVal RPoints As ArrayList, ByVal Tracks As ArrayList, ByVal MiscTrue As String, ByVal MiscFalse As String, ByVal EarlyRelease As String, ByVal EarlyClrOcc As String, ByVal AButtonRef As String)
        'Re-Instantuate the preset arrays, then re-intialise all the collected data of the route
        RouteName = ID
        EntrySignal = SigEntry
        ExitSignal = SigExit
        ConflictingRoutes = Conflicting
        PointsNormal = NPoints
        PointsReverse = RPoints
        TrackSections = Tracks
        ILMiscTrue = MiscTrue
        ILMiscFalse = MiscFalse
        EarlyReleaseTk = EarlyRelease
        EarlyReleaseClrOcc = EarlyClrOcc
        AButton = AButtonRef
    End Sub

    Public Function ValidateID() As Boolean
        Dim ValidID As Boolean = True
        If RouteName = "" Then
            'ID blank so return route invalid
            ValidID = False
            MessageBox.Show("Error - Route ID Must be Entered", mrcc)
        Else
            ' This fails whenever the ID is already a key in Data.Routes, including when this
            ' route is already stored under it.
            If Data.Routes.ContainsKey(RouteName) Then
                'Route address already in use, so cannot declare this route
                ValidID = False
                MessageBox.Show("Error - Route ID already in Use", mrcc)
            End If
        End If
        Return ValidID
    End Function

    Public Function ValidateNX() As Boolean
        Dim ValidNX As Boolean = True
        If EntrySig = ExitSig Then
            'If entry and exit signals are the same, end with error message
            ValidNX = False
            MessageBox.Show("Error - Entry and Exit Signals must be different", mrcc)
        Else
            ' This rejects a second route with the same entry and exit signals, checked through
            ' Data.CheckRouteExists.
            If Data.CheckRouteExists(EntrySig, ExitSig) Then
                'Route already exists
                ValidNX = False
                MessageBox.Show("Error - Route from " & EntrySig & " to " & ExitSig & " already exists", mrcc)
            End If
        End If
        Return ValidNX
    End Function

    Public Function ILDataValid() As Boolean
        'This determines whether the data fromt eh Route is good enough to save, or whether a failure prevents a save takign place
        ' The message text is thrown away here, so callers that need the reasons must call
        ' ValidateILData.
        If ValidateILData() = "" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Every failure adds one line ending in CrLf, so all the problems are reported together. An
    ''' empty result means the route passed every check.
    ''' </summary>
    Public Function ValidateILData() As String
        'Check the Data from within the IL - called from ILDataValid & from ValidateAllRoutes
        Dim ErrMsg As String = ""
        Dim u As Integer
        'A: Check all references are valid, and a route course has been specified - has to read something
        'A1: Check we've got a route ID
        If RouteName = "" Then
            ErrMsg += "Route ID Not Specified" & ControlChars.CrLf
        End If
        'A2: Check we've an entry signal
        If EntrySig = "" Then
            ErrMsg += "Route " & RouteName & ": No Entry Signal Specified" & ControlChars.CrLf
        Else
            ' Signal references are accepted only when they name a signal or an exit.
            If Data.CheckReference(EntrySig) < DeviceType.Shunt Or Data.CheckReference(EntrySig) > DeviceType.Exit Then
                ErrMsg += "Route " & RouteName & ": Entry Signal " & EntrySig & " is not a Valid Signal Reference" + ControlChars.CrLf
            End If
        End If
        'A3: Check we've an exit signal
        If ExitSig = "" Then
            ErrMsg += "Route " & RouteName & ": No Exit Signal Specified" & ControlChars.CrLf
        Else
            If Data.CheckReference(ExitSig) < DeviceType.Shunt Or Data.CheckReference(ExitSig) > DeviceType.Exit Then
                ErrMsg += "Route " & RouteName & ": Exit Signal " & ExitSig & " is not a Valid Signal Reference" + ControlChars.CrLf
            End If
        End If
        'A4: Check the entry and exit signals are different
        If EntrySig = ExitSig Then
            ErrMsg += "Route " & RouteName & ": Entry and Exit Signals must be different" + ControlChars.CrLf
        End If
        'B: Check that the MiscTrue variable is an MISC or blank
        If ILMiscTrue <> "" Then
            ' Misc conditions may name a misc input, an auto button among them, or a misc output.
            If Not (Data.CheckReference(ILMiscTrue) = DeviceType.Misc Or Data.CheckReference(ILMiscTrue) = DeviceType.MiscOP) Then 'Not a Misc or Auto Button
                ErrMsg += "Route " & RouteName & ": Misc. True Condition " & ILMiscTrue & " is not a Valid Misc. Device" & ControlChars.CrLf
            End If
            'Check that an Auto Route does not have miscs called
            If AButton = "**AUTO**" Then
                ErrMsg += "Route " & RouteName & ": Auto Routes are not allowed Misc Conditions" & ControlChars.CrLf
            End If
        End If
        'C: Check that the MiscFalse variable is an MISC or Blank
        If ILMiscFalse <> "" Then
            If Not (Data.CheckReference(ILMiscFalse) = DeviceType.Misc Or Data.CheckReference(ILMiscFalse) = DeviceType.MiscOP) Then 'Not a Misc or Auto Button
                ErrMsg += "Route " & RouteName & ": Misc. False Condition " & ILMiscFalse & " is not a Valid Misc. Device" & ControlChars.CrLf
            End If
            'Check that an Auto Route does not have miscs called
            If AButton = "**AUTO**" Then
                ErrMsg += "Route " & RouteName & ": Auto Routes are not allowed Misc Conditions" & ControlChars.CrLf
            End If
        End If
        'D: Check that the early release track variable is a track or blank
        If EarlyReleaseTk <> "" Then
            Select Case Data.CheckReference(EarlyReleaseTk)
                Case DeviceType.TrackSection
                Case Else : ErrMsg += "Route " & RouteName & ": Early Release Track " & EarlyReleaseTk & " is not a Valid Track Section" & ControlChars.CrLf
            End Select
            'Check that an Auto Route does not have early release track
            If AButton = "**AUTO**" Then
                ErrMsg += "Route " & RouteName & ": Auto Routes are not allowed Early Release" & ControlChars.CrLf
            End If
        End If
        'E: Check that the AButtonRef variable is an automatic button ID or Blank
        If AButton <> "" And AButton <> "**AUTO**" Then
            If Data.CheckReference(AButton) <> DeviceType.Misc Then
                'Error
                ErrMsg += "Route " & RouteName & ": Auto Button Reference " & AButton & " is not a Valid Auto Button" & ControlChars.CrLf
            Else
                ' The cast is reached only for a misc input, whose own type must also be "Auto".
                If CType(Data.GetByName(AButton), StaticMisc).MiscType <> "Auto" Then
                    ErrMsg += "Route " & RouteName & ": Auto Button Reference " & AButton & " is not a Valid Auto Button" & ControlChars.CrLf
                End If
            End If
        End If
        'F: Check tracks are valid
        If TrackSections.Count = 0 Then
            ErrMsg += "Route " & RouteName & ": Does not read over any Track Sections" + ControlChars.CrLf
        Else
            For u = 1 To TrackSections.Count
                Select Case Data.CheckReference(TrackSections(u - 1))
                    Case DeviceType.TrackSection
                    Case Else : ErrMsg += "Route " & RouteName & ": Tracks Clear List, Track " & TrackSections(u - 1) & " is not a Valid Track Section" & ControlChars.CrLf
                End Select
            Next
        End If
        'G: Check that if we have an automatic route, that we do not have any conflicting routes
        If Conflicting.Count > 0 And AButton = "**AUTO**" Then
            ErrMsg += "Route " & RouteName & ": Auto Routes are not allowed to have Conflicting Routes" + ControlChars.CrLf
        End If
        For u = 1 To Conflicting.Count
            'Check that all the conflicting routes still exist
            If Not Data.CheckRouteExists(Conflicting(u - 1)) Then
                ErrMsg += "Route " & RouteName & ": Conflicting Route List, Route " & Conflicting(u - 1) & " is not a Valid Route" + ControlChars.CrLf
            Else
                If RouteName = Conflicting(u - 1) Then
                    'Check that we are not trying to conflict with ourself
                    ErrMsg += "Route " & RouteName & ": can Not Conflict with itself!" + ControlChars.CrLf
                Else
                    'Check that if a has b as a conflict, that b has a as a conflict
                    If Not (CType(Data.Routes(Conflicting(u - 1)), Route).Conflicting.Contains(RouteName)) Then
                        ErrMsg += "Route " & Conflicting(u - 1) & " does not have Route " & RouteName & " as a Conflicting Route" + ControlChars.CrLf
                    End If
                End If
            End If
        Next
        'H: Check points are okay - first that an automatic route has no points in it's body
        If NPoints.Count > 0 And AButton = "**AUTO**" Then
            ErrMsg += "Route " & RouteName & ": Auto Routes can not read over points" + ControlChars.CrLf
        End If
        For u = 1 To NPoints.Count
            'Check that the point is valid
            If Data.CheckReference(NPoints(u - 1)) <> DeviceType.Points Then
                ErrMsg += "Route " & RouteName & ": Points Normal List, Point " & NPoints(u - 1) & " is not a Valid Point" + ControlChars.CrLf
            End If
        Next
        If RPoints.Count > 0 And AButton = "**AUTO**" Then
            ErrMsg += "Route " & RouteName & ": Auto Routes can not read over points" + ControlChars.CrLf
        End If
        For u = 1 To RPoints.Count
            'Check that the point is valid
            If Data.CheckReference(RPoints(u - 1)) <> DeviceType.Points Then
                ErrMsg += "Route " & RouteName & ": Points Reverse List, Point " & RPoints(u - 1) & " is not a Valid Point" + ControlChars.CrLf
            Else
                'Check that a point is not in both lists
                If NPoints.Contains(RPoints(u - 1)) Then
                    ErrMsg += "Route " & RouteName & ": Point " & RPoints(u - 1) & " can Not be called Normal and Reverse by the same route!" + ControlChars.CrLf
                Else
                    'Check that this reverse point, if it is part of a Point Pair is not in the NPoints list
                    If NPoints.Contains(CType(Data.GetByName(RPoints(u - 1)), Points).PointPair) Then
                        ErrMsg += "Route " & RouteName & ": Point " & RPoints(u - 1) & ", Point Pair can Not be called to Opposite Direction by the same route!" + ControlChars.CrLf
                    End If
                End If
            End If
        Next
        Return ErrMsg
    End Function

    '************************************************************
    '* Declare Properties for each item of Route Object data    *
    '************************************************************

    Public ReadOnly Property ID() As String
        Get
            Return RouteName
        End Get
    End Property

    Public ReadOnly Property EntrySig() As String
        Get
            Return EntrySignal
        End Get
    End Property

    Public ReadOnly Property ExitSig() As String
        Get
            Return ExitSignal
        End Get
    End Property

    Public ReadOnly Property Conflicting() As ArrayList
        Get
            Return ConflictingRoutes
        End Get
    End Property

    Public ReadOnly Property NPoints() As ArrayList
        Get
            Return PointsNormal
        End Get
    End Property

    Public ReadOnly Property RPoints() As ArrayList
        Get
            Return PointsReverse
        End Get
    End Property

    Public ReadOnly Property TkSections() As ArrayList
        Get
            Return TrackSections
        End Get
    End Property

    Public ReadOnly Property MiscTrue() As String
        Get
            Return ILMiscTrue
        End Get
    End Property

    Public ReadOnly Property MiscFalse() As String
        Get
            Return ILMiscFalse
        End Get
    End Property

    Public ReadOnly Property EarlyReleaseTrack() As String
        Get
            Return EarlyReleaseTk
        End Get
    End Property

    Public ReadOnly Property EarlyClrOcc() As String
        Get
            Return EarlyReleaseClrOcc
        End Get
    End Property

    Public Property AButtonRef() As String
        Get
            Return AButton
        End Get
        Set(ByVal Value As String)
            ' Only "**AUTO**" or blank are accepted. A named button reference can only be replaced
            ' by "**AUTO**", with a warning. Setting blank over a named button leaves it
            ' unchanged.
            If Value = "**AUTO**" Or Value = "" Then
                If AButtonRef <> Value Then
                    If AButtonRef <> "" And AButtonRef <> "**AUTO**" Then
                        If Value = "**AUTO**" Then
                            MessageBox.Show("Warning: - " & ControlChars.CrLf _
                            & "Route " & ID & " had Auto Button " & AButtonRef & _
                            " referenced." & ControlChars.CrLf & _
                            "This has been overwritten and Route designated Auto.", mrcc)
                            AButton = Value
                        End If
                    Else
                        AButton = Value
                    End If
                End If
            Else
                MessageBox.Show("Invalid Attempt to Set AButtonRef for Route " & ID, mrcc)
            End If
        End Set
    End Property

    Public Property USet() As Boolean
        'Get or Set whether the route is set
        Get
            Return RouteSet
        End Get
        Set(ByVal Value As Boolean)
            RouteSet = Value
        End Set
    End Property

    Public Property AButtonSet() As Boolean
        'Get or Set the state of the Auto Route Button as Pressed
        Get
            Return APressed
        End Get
        Set(ByVal Value As Boolean)
            APressed = Value
        End Set
    End Property

    Public Property TracksClear() As Boolean
        'Get or Set whether Track is clear
        Get
            Return TracksClr
        End Get
        Set(ByVal Value As Boolean)
            TracksClr = Value
        End Set
    End Property

    Public Sub SetAutoRoutes()
        ' Only "**AUTO**" routes are set here, and they are marked as pressed before the call so
        ' their tracks take the pressed state. Update first reads the tracks, as no processing
        ' pass may have run yet in the new mode. A route that can't be set is reported.
        If AButtonRef = "**AUTO**" Then
            AButtonSet = True
            Update()
            Dim Failure As String = CallRoute()
            If Failure <> "" Then GUI.FeedbackReport(Failure, "MRCCC Server")
        End If
    End Sub

    Public Function CallRoute() As String
        'Call the route if all conditions are met
        Dim Failure As String = ""
        Dim Reasons As String
        Dim u As Integer
        'First check that route is not double called, if not, check all conditions have been met
        If Not USet Then
            'check the route - check conflicting routes, tracks and miscs are clear
            Reasons = ""
            For u = 0 To Conflicting.Count - 1
                If Data.GetRoute(Conflicting(u)).USet Then Reasons += "Conflicting Route, " & Conflicting(u) & " is Set" & ControlChars.CrLf
            Next
            If Not TracksClear Then Reasons += "Some Tracks within the Route are Occupied" + ControlChars.CrLf
            If ILMiscTrue <> "" Then
                If Not Data.GetMiscState(ILMiscTrue) Then Reasons += "Misc. Condition, " & ILMiscTrue & " is False" + ControlChars.CrLf
            End If
            If ILMiscFalse <> "" Then
                If Data.GetMiscState(ILMiscFalse) Then Reasons += "Misc. Condition, " & ILMiscFalse & " is True" + ControlChars.CrLf
            End If
            'If all is false, then set the route.
            If Reasons = "" Then
                'First call off all points
                For u = 0 To NPoints.Count - 1
                    Reasons += Data.GetPoint(NPoints(u)).CallNormal("Route")
                Next
                For u = 0 To RPoints.Count - 1
                    Reasons += Data.GetPoint(RPoints(u)).CallReverse("Route")
                Next
            End If
            'Secondly reserve all track
            If Reasons = "" Then
                For u = 0 To TkSections.Count - 1
                    Data.GetTKSection(TkSections(u)).USet = True
                    ' AButtonSet is True here for auto routes set through SetAutoRoutes, so their
                    ' tracks start with the aspect button marked as pressed.
                    If AButtonSet Then Data.GetTKSection(TkSections(u)).APressed = True
                Next
                USet = True
            Else
                'Finally, display a message if we've failed for some reason
                If Not ModeChangeFlag Then
                    Failure = "Route " & RouteName & " failed to set : -" & ControlChars.CrLf & ControlChars.CrLf & Reasons
                Else
                    Failure = "Route " & RouteName & " failed to set : -" & ControlChars.CrLf & ControlChars.CrLf & Reasons & _
                    ControlChars.CrLf & ControlChars.CrLf & "PLEASE SET THIS ROUTE MANUALLY WHEN IT IS AVAILABLE"
                End If
            End If
        End If
        Return Failure
    End Function

    Public Sub CancelRoute()
        'On cancelling an route, cancel the reservation and miscs
        'Automatic routes are only cancelled during a ModeChange
        If Not (Not ModeChangeFlag And AButton = "**AUTO**") Then
            If AButton <> "" And AButton <> "**AUTO**" Then
                ' A route tied to a named button also cancels that misc, so the button does not
                ' stay pressed after the route is gone.
                Data.GetStaticMisc(AButton).CancelMisc()
            ElseIf AButton = "**AUTO**" Then
                APressed = False
            End If
            Dim Z As Integer
            For Z = 0 To TrackSections.Count - 1
                Data.GetTKSection(TrackSections(Z)).USet = False
                Data.GetTKSection(TrackSections(Z)).TORRAv = False
                Data.GetTKSection(TrackSections(Z)).APressed = False
            Next
            ' APressed is cleared for every kind of route cancelled here, not only for auto
            ' routes.
            USet = False
            APressed = False
        End If
    End Sub

    Public Sub Update()
        'Update the class variables, and set the Route State
        'First if it is set, set all tracks to APressed = Apressed
        'Check that it is not an automatic route
        If Not (AButton = "" Or AButton = "**AUTO**") Then
            If USet Then
                APressed = Data.GetMiscState(AButton)
                'Then update all the tracks to the aspect state of the signal - which duplicates the button
                Dim Z As Integer
                For Z = 0 To TrackSections.Count - 1
                    Data.GetTKSection(TrackSections(Z)).APressed = APressed
                Next
            End If
        End If
        'find routes tracks state and route setting state
        'set up a couple of booleans
        Dim NewTkClr As Boolean = True
        Dim NewRStAvailable As Boolean = False
        Dim U As Integer
        For U = 0 To TrackSections.Count - 1
            If Data.GetTKSection(TrackSections(U)).TOcc Then NewTkClr = False
            If Data.GetTKSection(TrackSections(U)).USet Then NewRStAvailable = True
        Next
        ' CallRoute reads TracksClear and does not look at the tracks itself, so this refresh must
        ' run before a route is called.
        TracksClear = NewTkClr
        ' The route counts as set only while at least one of its tracks is still reserved. Once
        ' trains have released every track, the route drops its own flag and clears TORRAv. An
        ' empty track list would clear USet on every call, which is why validation rejects it.
        If Not NewRStAvailable Then
            'If you have a track cancellation situation, clear the TORR flag from all tracks
            For U = 0 To TrackSections.Count - 1
                Data.GetTKSection(TrackSections(U)).TORRAv = False
            Next
            USet = False
        End If
        If EarlyReleaseTk <> "" Then
            ' This fires only on a change of the early release track since the last Update,
            ' because ERTkOcc holds the previous reading. With "Clr" it fires when the track goes
            ' from occupied to clear, and with "Occ" when it goes from clear to occupied. For
            ' example, a track read as occupied last time and clear now fires a "Clr" route only.
            If (EarlyReleaseClrOcc = "Clr" And ERTkOcc And Not Data.GetTKSection(EarlyReleaseTk).TOcc) _
            Or (EarlyReleaseClrOcc = "Occ" And Not ERTkOcc And Data.GetTKSection(EarlyReleaseTk).TOcc) Then
                'Cancel Route If.. Clear_Occ or Clr-Occ and not aspect pressed and route set
                If USet And Not APressed Then
                    'So cancel the route by cleaning the flags of all tacks in the route
                    For U = 0 To TrackSections.Count - 1
                        Data.GetTKSection(TrackSections(U)).USet = False
                        Data.GetTKSection(TrackSections(U)).TORRAv = False
                    Next
                    USet = False
                End If
            End If
            ' Store the reading only after the test above, so the next call compares against this
            ' one. ERTkOcc starts False, so with "Occ" a track already occupied on the first
            ' Update counts as a change.
            ERTkOcc = Data.GetTKSection(EarlyReleaseTk).TOcc
        End If
    End Sub

End Class
