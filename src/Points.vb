Option Strict On
Option Explicit On 

''' <summary>
''' Each Points object owns its relay output bit, its key and position flags, its links to other
''' points, and the grid coordinates of the track elements attached to it. Interlocking for a
''' move is checked in CallNormal and CallReverse, and MoveNormal and MoveReverse then apply it.
''' </summary>
Public Class Points
    Inherits TrackElement
    ' Class to store individual points object 
    Private Reference As String = "" 'These are the Points objects properties 
    ''' <summary>
    ''' -1 means no relay output. The constructor registers the bit only when it is 0 or more,
    ''' and the move routines drive hardware only when it is not -1.
    ''' </summary>
    Private RPCOutputBit As Integer = -1
    Private CurrentPos As String = "N"
    ''' <summary>
    ''' "C" is the only key setting under which CallNormal and CallReverse will move the points,
    ''' unless the call comes from the key itself.
    ''' </summary>
    Private KeySetting As String = "C"
    'The following details possible Point Control by Another Point
    Private PointAssnTF As Boolean = False
    Private PointRef1 As String = ""
    Private PointPosRef1 As String = ""
    Private PointRef2 As String = ""
    Private PointPosRef2 As String = ""
    Private WorksWithRef As String = ""
    Private SwapNR As Boolean = False
    ''' <summary>
    ''' Holds Point structures (x, y) rather than the elements themselves. SaveData writes them
    ''' back out as "x,y" lines.
    ''' </summary>
    Private PointAssns As New ArrayList(20) 'All Track Elements associated with the Point
    Private ILMiscFalse As String = ""
    Private ILMiscTrue As String = ""
    'Interlocking which may be called before operating the point - used for HW only
    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal symbol As Integer, ByVal TkAssociated As Boolean, ByVal TkSecAssn As String, _
     ByVal PointName As String, ByVal RPCOut As Integer, ByVal PointAssociated As Boolean, ByVal PRef1 As String, _
     ByVal PPos1 As String, ByVal PRef2 As String, ByVal PPos2 As String, ByVal WorksWith As String, ByVal SwapNmlRev As Boolean, _
     ByVal MiscTrue As String, ByVal MiscFalse As String) 'Class Constructor
        'First set the track element properties
        MyBase.New(x, y, symbol, TkAssociated, TkSecAssn)
        'Then set the Point Properties
        Reference = PointName
        RPCOutputBit = RPCOut
        ' A negative bit is not registered, so a point with no relay output takes no coil.
        If RPCOutputBit >= 0 Then
            Data.RegisterRPCBit(RPCOut) 'Set the coil as a point control bit
        End If
        CurrentPos = "N"
        KeySetting = "C"
        PointAssnTF = PointAssociated
        PointRef1 = PRef1
        PointPosRef1 = PPos1
        PointRef2 = PRef2
        PointPosRef2 = PPos2
        WorksWithRef = WorksWith
        SwapNR = SwapNmlRev
        ILMiscTrue = MiscTrue
        ILMiscFalse = MiscFalse
    End Sub
    Public Function SaveData() As String 'Returns all object properties as strings for saving data
        Dim lp As Integer = 0
        Dim OutputString As String = ""

        ' The field order here is the save file format, and the loader must read it in the
        ' same order. Booleans are written as True or False. The final field is the number of
        ' associations; the coordinate lines follow it.
        OutputString = Me.X_Pos & ControlChars.Tab & Me.Y_Pos & ControlChars.Tab & Reference & ControlChars.Tab & _
         RPCOutputBit & ControlChars.Tab & Symbol & ControlChars.Tab & IsTkAssn & ControlChars.Tab & TkSecAssn & _
         ControlChars.Tab & PointAssnTF & ControlChars.Tab & PointRef1 & ControlChars.Tab & PointPosRef1 & _
         ControlChars.Tab & PointRef2 & ControlChars.Tab & PointPosRef2 & ControlChars.Tab & WorksWithRef & _
         ControlChars.Tab & SwapNR & ControlChars.Tab & ILMiscTrue & ControlChars.Tab & ILMiscFalse & _
         ControlChars.Tab & PointAssns.Count
        ' With no associations the record ends without a trailing CrLf. Otherwise each
        ' coordinate gets its own line ending in CrLf. For example, two elements give
        ' "...<Tab>2", CrLf, "3,4", CrLf, "5,6", CrLf.
        If PointAssns.Count > 0 Then
            OutputString = OutputString & ControlChars.CrLf
            For lp = 0 To PointAssns.Count - 1
                OutputString = OutputString & CType(PointAssns.Item(lp), Point).X & "," & CType(PointAssns.Item(lp), Point).Y & _
                 ControlChars.CrLf
            Next
        End If

        Return OutputString
    End Function
    Public Sub UpdateSymbol(ByVal Symbol As Integer) 'Change Track Element Symbol Number if required
        ' Zero or negative symbol numbers are rejected with a message and the symbol is left
        ' unchanged.
        If Symbol > 0 Then
            Me.ChangeSymbol(Symbol)
        Else
            MessageBox.Show("Attempted to Change Symbol for Point Track from " & Me.Symbol & "to " & Symbol & " - Invalid", mrcc)
        End If
    End Sub
    Public Sub UpdatePointAssn(ByVal TF As Boolean, ByVal Ref1 As String, ByVal Ref1NR As String, ByVal Ref2 As String, ByVal Ref2NR As String, ByVal Pair As String)
        'Make Changes to Point properties which can be reconfigured dynamically
        PointAssnTF = TF
        PointRef1 = Ref1
        PointPosRef1 = Ref1NR
        PointRef2 = Ref2
        PointPosRef2 = Ref2NR
        WorksWithRef = Pair
    End Sub
    Public Sub UpdatePoint(ByVal PointName As String, ByVal RPCBit As Integer, ByVal NRSwap As Boolean, ByVal MiscTrue As String, ByVal MiscFalse As String)
        'Make Changes to Point properties
        'NB: can not change point type in this way
        Reference = PointName
        RPCOutputBit = RPCBit
        SwapNR = NRSwap
        ILMiscTrue = MiscTrue
        ILMiscFalse = MiscFalse
    End Sub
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
    Public ReadOnly Property PointName() As String 'Return a points name
        Get
            Return Reference
        End Get
    End Property
    Public ReadOnly Property OutputBit() As Integer
        Get
            Return RPCOutputBit
        End Get
    End Property
    Public ReadOnly Property NRInvert() As Boolean
        Get
            Return SwapNR
        End Get
    End Property
    Public Property PointPair() As String
        Get
            Return WorksWithRef
        End Get
        Set(ByVal Value As String)
            WorksWithRef = Value
        End Set
    End Property
    Public ReadOnly Property Position() As String 'Return "N" or "R" depending on current point position - not the same as the control flag (e.g. points might be passing through normal or reverse state)
        Get
            Return CurrentPos
        End Get
    End Property
    Public ReadOnly Property Key() As String 'Return "N","C" or "R" for the current position of the points key
        Get
            Return KeySetting
        End Get
    End Property
    Public ReadOnly Property PointAssn() As Boolean 'Returns whether the point has an association set up to another point
        Get
            Return PointAssnTF
        End Get
    End Property
    Public ReadOnly Property PointAssnRef1() As String 'Returns the reference of the point that refers to this one in a Point Association
        Get
            Return PointRef1
        End Get
    End Property
    Public ReadOnly Property PointAssnPos1() As String 'Returns the point control flag that is expected if the point is referencing another one with an association
        Get
            Return PointPosRef1
        End Get
    End Property
    Public ReadOnly Property PointAssnRef2() As String 'Returns the reference of the point that refers to this one in a Point Association
        Get
            Return PointRef2
        End Get
    End Property
    Public ReadOnly Property PointAssnPos2() As String 'Returns the point control flag that is expected if the point is referencing another one with an association
        Get
            Return PointPosRef2
        End Get
    End Property
    Public Sub AddTrackElement(ByVal x As Integer, ByVal y As Integer) 'Adds an element to the track element collection
        ' A coordinate already in the list is not added twice, so one RemoveTrackElement call
        ' always detaches it.
        If Not PointAssns.Contains(MakePoint(x, y)) Then
            PointAssns.Add(MakePoint(x, y))
        End If
    End Sub
    Public Sub RemoveTrackElement(ByVal x As Integer, ByVal y As Integer) 'Removes an element from the track element collection
        If PointAssns.Contains(MakePoint(x, y)) Then
            PointAssns.Remove(MakePoint(x, y))
        End If
    End Sub
    Public ReadOnly Property AttachedTrackElements() As Boolean
        Get
            If PointAssns.Count = 0 Then Return False
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Runs every check instead of stopping at the first failure. Each failure shows its own
    ''' message, and the result is False if any check failed.
    ''' </summary>
    Public Function Validate() As Boolean
        'Validate Point Configuration before Updating Point details from Config Screen
        Dim Valid As Boolean = True

        If Reference = "" Then
            Valid = False
            MessageBox.Show("No Point ID given - Please Enter One", mrcc)
        Else
            ' The name is already known. It is accepted only when it belongs to the device at
            ' CurrentX, CurrentY, which means this same point is being re-saved.
            If Data.CheckReference(Reference) <> -1 Then
                If Not (CType(Data.NameIndex.Item(Reference), Point).X = CurrentX) Or _
                 Not (CType(Data.NameIndex.Item(Reference), Point).Y = CurrentY) Then
                    Valid = False
                    MessageBox.Show("Device ID " & Reference & " is already in use - Please Choose Another", mrcc)
                End If
            Else
                ' The name is new. If a point already stands at this position, renaming it is
                ' refused while track elements are still attached to it.
                If Data.GetDeviceType(CurrentX, CurrentY) <> -1 Then
                    With CType(Data.GetDevice(CurrentX, CurrentY), Points)
                        If .Reference <> Reference Then 'Check for any references to the changed point id from other devices 
                            If .AttachedTrackElements Then
                                Valid = False
                                MessageBox.Show("Can not change ID while Track Elements still Reference the old ID", mrcc)
                            End If
                        End If
                    End With
                End If
            End If
        End If
        If Not ValidateTk() Then Valid = False
        ' The RPC bit is checked only when one is assigned (0 or more).
        If Not RPCOutputBit < 0 Then
            If Not Data.ValidateRPCBit(Me.RPCOutputBit) Then Valid = False
        End If
        ' Reference 1 is required whenever an association is on, and reference 2 is optional.
        ' Each reference must name points, must have an expected
        ' position, and must not name this point.
        If PointAssnTF Then
            If Data.CheckReference(PointRef1) <> DeviceType.Points Or PointPosRef1 = "" Then
                Valid = False
                MessageBox.Show("PointAssociation Reference 1: " & PointRef1 & " is not Valid - Ensure it exists and has Valid position before referencing it", mrcc)
            Else
                If PointRef1 = PointName Then
                    Valid = False
                    MessageBox.Show("Point Association Reference 1 is not Valid - Can not Reference itself!", mrcc)
                End If
            End If
            If Not PointRef2 = "" Then
                If Data.CheckReference(PointRef2) <> DeviceType.Points Or PointPosRef2 = "" Then
                    Valid = False
                    MessageBox.Show("PointAssociation Reference 2: " & PointRef2 & " is not Valid - Ensure it exists and has Valid position before referencing it", mrcc)
                Else
                    If PointRef2 = PointName Then
                        Valid = False
                        MessageBox.Show("Point Association Reference 2 is not Valid - Can not Reference itself!", mrcc)
                    End If
                End If
            End If
        End If
        If Not WorksWithRef = "" Then
            ' Only points pass, so the target can be cast to Points below.
            If Data.CheckReference(WorksWithRef) <> DeviceType.Points Then
                Valid = False
                MessageBox.Show("Works With Point Reference: " & WorksWithRef & " is not Valid - Ensure it exists before referencing it", mrcc)
            Else
                If WorksWithRef = PointName Then
                    Valid = False
                    MessageBox.Show("Point Works With Reference is not Valid - Can not Reference itself!", mrcc)
                End If
                ' Pairing is one-to-one. The target's own WorksWithRef must be empty or must
                ' equal the name of the point currently stored at this position. Conflict set to
                ' False means the pairing already exists and is not an error.
                If Not CType(Data.GetObject(WorksWithRef), Points).WorksWithRef = "" Then 'Other point is already paired with something else
                    'Check if it is paired with this one
                    Dim Conflict As Boolean = True
                    ' When no device exists at this position yet, any existing pairing on the
                    ' target counts as a conflict.
                    If Data.GetDeviceType(CurrentX, CurrentY) <> -1 Then
                        Dim OtherPt As Points = CType(Data.GetDevice(CurrentX, CurrentY), Points)
                        If CType(Data.GetObject(WorksWithRef), Points).WorksWithRef = OtherPt.PointName Then
                            Conflict = False 'It already is!
                        End If
                    End If
                    If Conflict Then
                        Valid = False
                        MessageBox.Show("Point " & WorksWithRef & " is already Paired to another Point - Can Only Pair with One Point", mrcc)
                    End If
                End If
            End If
        End If
        Return Valid
    End Function
    ''' <summary>
    ''' An empty report from ValidateILData is the only result treated as valid.
    ''' </summary>
    Public Function ILDataValid() As Boolean 'Test Whether the referenced Interlocking points are valid - used for loading only 
        If ValidateILData() = "" Then
            Return True
        Else : Return False
        End If
    End Function
    Public Function ValidateILData() As String 'Test Whether the referenced Interlocking points are valid - used for loading and setting 
        'Returns an Error Report for each problem found
        Dim Report As String = ""
        If Not ILMiscTrue = "" Then
            ' A misc reference is accepted only when it names a misc input or a misc output.
            If Not (Data.CheckReference(ILMiscTrue) = DeviceType.Misc Or Data.CheckReference(ILMiscTrue) = DeviceType.MiscOP) Then
                Report = Report & "Point " & Reference & ": References Non Existant Misc. Device " & ILMiscTrue & ControlChars.CrLf
            End If
        End If
        If Not ILMiscFalse = "" Then
            If Not (Data.CheckReference(ILMiscFalse) = DeviceType.Misc Or Data.CheckReference(ILMiscFalse) = DeviceType.MiscOP) Then
                Report = Report & "Point " & Reference & ": References Non Existant Misc. Device " & ILMiscFalse & ControlChars.CrLf
            End If
        End If
        Return Report
    End Function
    ''' <summary>
    ''' +2 shows the route as set. With an association, reference 1 and (if given) reference 2
    ''' must be at their expected positions. If they are not and the section is occupied, the
    ''' symbol drops by 3 instead. An occupied associated section never gets the +2.
    ''' </summary>
    Public Sub SubRouteSet() 'Used to change the symbol displayed if part of a route is being set
        If PointAssnTF Then
            If Data.GetPoint(PointRef1).Position = PointPosRef1 Then
                If PointRef2 = "" Then
                    If Not (IsTkAssn And Data.GetTKSection(TkSecAssn).TOcc) Then
                        Me.ChangeSymbol(Me.Symbol + 2)
                        GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
                    End If
                Else
                    If Data.GetPoint(PointRef2).Position = PointPosRef2 Then
                        If Not (IsTkAssn And Data.GetTKSection(TkSecAssn).TOcc) Then
                            Me.ChangeSymbol(Me.Symbol + 2)
                            GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
                        End If
                    Else
                        If IsTkAssn And Data.GetTKSection(TkSecAssn).TOcc Then
                            Me.ChangeSymbol(Me.Symbol - 3)
                            GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
                        End If
                    End If
                End If
            Else
                If IsTkAssn And Data.GetTKSection(TkSecAssn).TOcc Then
                    Me.ChangeSymbol(Me.Symbol - 3)
                    GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
                End If
            End If
        Else
            If Not (IsTkAssn And Data.GetTKSection(TkSecAssn).TOcc) Then
                Me.ChangeSymbol(Me.Symbol + 2)
                GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
            End If
        End If

    End Sub
    Public Sub SubRouteClr() 'Used to change the symbol displayed if part of a route is being cleared 
        If IsTkAssn And Data.GetTKSection(TkSecAssn).TOcc Then
            ' Occupied section: symbols 35, 39, 43 and so on drop by 2 (39 becomes 37), and
            ' symbols 94, 98 and so on drop by 1 (98 becomes 97). Every other symbol rises by
            ' 1. The 35 and 94 series never share a value.
            If (Me.Symbol - 35) Mod 4 = 0 Then
                Me.ChangeSymbol(Me.Symbol - 2)
                ' The redraw is skipped while TORRInProgressFlag is set, but only on these two
                ' branches.
                If Not TORRInProgressFlag Then GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
            Else
                If (Me.Symbol - 94) Mod 4 = 0 Then
                    Me.ChangeSymbol(Me.Symbol - 1)
                    GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
                Else
                    Me.ChangeSymbol(Me.Symbol + 1)
                    If Not TORRInProgressFlag Then GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
                End If
            End If
        Else
            ' Unoccupied section: only symbols 34, 38, 42 and so on change, each dropping by 2
            ' (38 becomes 36).
            If (Me.Symbol - 34) Mod 4 = 0 Then
                Me.ChangeSymbol(Me.Symbol - 2)
                GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
            End If
        End If
    End Sub
    Public Sub OccupyTrack() 'Used to change the symbol displayed if point tracks are occupied 
        ' When the section has a route set, only symbols 34, 38 and so on step up by 1 (38
        ' becomes 39). Without a route, the symbol always steps up by 1.
        If IsTkAssn And Data.GetTKSection(TkSecAssn).USet Then
            If (Me.Symbol - 34) Mod 4 = 0 Then
                Me.ChangeSymbol(Me.Symbol + 1)
                GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
            End If
        Else
            Me.ChangeSymbol(Me.Symbol + 1)
            GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
        End If
    End Sub
    Public Sub ClearTrack() 'Used to change the symbol displayed if the Point Tracks are clear 
        ' Acts only on odd symbol numbers. Even symbols are left as they are.
        If (Me.Symbol - 35) Mod 2 = 0 Then
            If IsTkAssn And Data.GetTKSection(TkSecAssn).USet Then
                If PointAssnTF Then
                    If Data.GetPoint(PointRef1).Position = PointPosRef1 Then 'is part of a point assn - if current relationship is good
                        Me.ChangeSymbol(Me.Symbol - 1)
                        GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
                    Else
                        ' The relationship to reference 1 is broken, so the symbol drops by 3
                        ' instead of 1 (39 becomes 36 rather than 38).
                        Me.ChangeSymbol(Me.Symbol - 3)
                        GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
                    End If
                Else 'Not part of a point assn - allow to clear behind point
                    Me.ChangeSymbol(Me.Symbol - 1)
                    GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
                End If
            Else 'No route set
                Me.ChangeSymbol(Me.Symbol - 1)
                GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
            End If
        End If
    End Sub
    Public Sub MoveNormal() 'Coil on physical layout drops away when points move from reverse to normal
        'NB: Does not move points under program control - only updates the flag (which makes the control happen under the routine controlling the points
        If CurrentPos = "R" Then 'Update flag if moving from reverse
            ' SwapNR flips the direction of the 4-step symbol change. Without the swap, 44
            ' becomes 40 here; with it, 40 becomes 44.
            If SwapNR Then
                Me.ChangeSymbol(Me.Symbol + 4)
                GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
            Else
                Me.ChangeSymbol(Me.Symbol - 4)
                GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
            End If
            ' The relay is dropped only on an actual R to N change, so repeated calls do not
            ' drive the hardware again.
            If Not RPCOutputBit = -1 Then
                HW.ClearBit(RPCOutputBit) 'Drop Relay if Points move Reverse to Normal
            End If
        End If
        CurrentPos = "N" 'Set NOW to prevent constant repetition from the processing pass's updates
    End Sub
    Public Sub MoveReverse() 'Coil on physical layout activates when points move from normal to reverse
        'NB: Does not move points under program control - only updates the flag (which makes the control happen under the routine controlling the points
        If CurrentPos = "N" Then 'Update flag if moving from normal 
            ' This mirrors MoveNormal. Without the swap, 40 becomes 44; with it, 40 becomes
            ' 36.
            If SwapNR Then
                Me.ChangeSymbol(Me.Symbol - 4)
                GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
            Else
                Me.ChangeSymbol(Me.Symbol + 4)
                GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
            End If
            ' The relay is set only on an actual N to R change.
            If Not RPCOutputBit = -1 Then
                HW.SetBit(RPCOutputBit) 'Activates Relay if Points move Normal to Reverse
            End If
        End If
        CurrentPos = "R" 'Set NOW to prevent constant repetition from the processing pass's updates
    End Sub
    Public Function KeyNormal() As String 'Moves the Points Key to the Normal Position
        Dim BlockFillIn As String
        Dim KeyMessage As String = ""
        ' The "Key" sender skips the key-centred check, because the key itself is what is
        ' moving. The key is set only if the call succeeds. If the points are already Normal,
        ' the call returns empty at once and the key still moves.
        BlockFillIn = CallNormal("Key")
        If BlockFillIn = "" Then
            KeySetting = "N"
        Else
            KeyMessage = "Unable to Key Point " & Reference & " Normal: -" & ControlChars.CrLf & ControlChars.CrLf & BlockFillIn
        End If
        Return KeyMessage
    End Function
    Public Function KeyReverse() As String 'Moves the Points Key to the Reverse Position
        Dim BlockFillIn As String
        Dim KeyMessage As String = ""
        ' This mirrors KeyNormal. The key stays where it was whenever any interlocking message
        ' comes back.
        BlockFillIn = CallReverse("Key")
        If BlockFillIn = "" Then
            KeySetting = "R"
        Else
            KeyMessage = "Unable to Key Point " & Reference & " Reverse: -" & ControlChars.CrLf & ControlChars.CrLf & BlockFillIn
        End If
        Return KeyMessage
    End Function
    Public Sub KeyCentre() 'Moves the Points Key to the Centre Position
        ' Centring the key needs no interlocking check and never moves the points.
        KeySetting = "C"
    End Sub
    ''' <summary>
    ''' Returns an empty string when the points moved or were already Normal. Otherwise it
    ''' returns every blocking reason, one per line.
    ''' </summary>
    Public Function CallNormal(ByVal Sender As String) As String 'Calls Points to Normal (if not already there) 
        Dim BlockFillIn As String = ""
        ' Already Normal returns before any interlocking check, and the paired point is not
        ' called.
        If CurrentPos = "N" Then Return BlockFillIn
        'First Check if a conflicting locked out route is set
        If IsTkAssn Then 'Check Track circuit lock is not set 
            ' A route set over the associated track section locks the points in place.
            If Data.GetTKSection(TkSecAssn).USet Then
                BlockFillIn = BlockFillIn & "Unable to Call Point " & Reference & " Normal : Conflicting Route is set." & ControlChars.CrLf
            End If
        End If
        If Not ILMiscTrue = "" Then
            If Not Data.GetMiscState(ILMiscTrue) Then
                BlockFillIn = BlockFillIn & "Unable to Call Point " & Reference & " Normal : Misc. Condition " & ILMiscTrue & " is False." & ControlChars.CrLf
            End If
        End If
        If Not ILMiscFalse = "" Then
            If Data.GetMiscState(ILMiscFalse) Then
                BlockFillIn = BlockFillIn & "Unable to Call Point " & Reference & " Normal : Misc. Condition " & ILMiscFalse & " is True." & ControlChars.CrLf
            End If
        End If
        'Now Check the Points Key is Centred
        If Not KeySetting = "C" And Not Sender = "Key" Then
            BlockFillIn = BlockFillIn & "Unable to Call Point " & Reference & " Normal : Points Key is Not Centred." & ControlChars.CrLf
        End If
        ' The paired point is tried only once this point's own checks have passed. "Pair"
        ' stops it from calling back into this point. Any refusal from the pair blocks this
        ' move too. If the pair succeeds, it moves before this point does.
        If BlockFillIn = "" And Not WorksWithRef = "" And Not Sender = "Pair" Then
            BlockFillIn = BlockFillIn & Startup.Data.GetPoint(WorksWithRef).CallNormal("Pair")
        End If
        If BlockFillIn = "" Then MoveNormal()
        Return BlockFillIn
    End Function
    Public Function CallReverse(ByVal Sender As String) As String 'Calls Points to Reverse (if not already there) 
        Dim BlockFillIn As String = ""
        ' Already Reverse returns before any interlocking check, and the paired point is not
        ' called.
        If CurrentPos = "R" Then Return BlockFillIn
        'First Check if a conflicting locked out route is set
        If IsTkAssn Then 'Check Track circuit lock is not set 
            If Data.GetTKSection(TkSecAssn).USet Then
                BlockFillIn = BlockFillIn & "Unable to Call Point " & Reference & " Reverse : Conflicting Route is set." & ControlChars.CrLf
            End If
        End If
        If Not ILMiscTrue = "" Then
            If Not Data.GetMiscState(ILMiscTrue) Then
                BlockFillIn = BlockFillIn & "Unable to Call Point " & Reference & " Reverse : Misc. Condition " & ILMiscTrue & " is False." & ControlChars.CrLf
            End If
        End If
        If Not ILMiscFalse = "" Then
            If Data.GetMiscState(ILMiscFalse) Then
                BlockFillIn = BlockFillIn & "Unable to Call Point " & Reference & " Reverse : Misc. Condition " & ILMiscFalse & " is True." & ControlChars.CrLf
            End If
        End If
        'Now Check the Points Key is Centred
        If Not KeySetting = "C" And Not Sender = "Key" Then
            BlockFillIn = BlockFillIn & "Unable to Call Point " & Reference & " Reverse : Points Key is Not Centred." & ControlChars.CrLf
        End If
        ' This works the same as CallNormal. The pair is tried last, and it moves first when
        ' both can move.
        If BlockFillIn = "" And Not WorksWithRef = "" And Not Sender = "Pair" Then
            BlockFillIn = BlockFillIn & Startup.Data.GetPoint(WorksWithRef).CallReverse("Pair")
        End If
        If BlockFillIn = "" Then MoveReverse()
        Return BlockFillIn
    End Function

End Class
