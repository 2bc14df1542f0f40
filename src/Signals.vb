''' <summary>
''' Models railway signals on a layout display. A shared base holds each signal's ID, default and
''' present aspect, display symbol code and interlocking data, and the shunt, two-aspect and
''' three-aspect subclasses turn that data into a symbol on screen and output bits. In operation
''' each subclass's UpdateAspect asks GetNextSigAspect for the aspect of the device ahead on a set,
''' clear route. From that it picks its own aspect, shifts the symbol code, redraws through GUI and
''' writes HW bits. The symbol code is a design-mode code plus an offset for the present aspect:
''' EnterOperateMode adds that offset and EnterDesignMode removes it, so the two must alternate. For
''' the aspects each class handles, the offset added is the one removed. Configuration is checked by
''' validate and ValidateILData and written as tab-separated text by SaveData.
''' </summary>
Public Class Signal : Inherits ScreenElements
    Private SignalNumber As String = ""
    Private DAspect As Integer = 0 'Default Signal Aspect
    ''' <summary>
    ''' Present aspect, kept in 0..3 by the SigAspect setter; the subclasses set 0 for danger and
    ''' other values for their proceed aspects.
    ''' </summary>
    Private Aspect As Integer = 0 'Present Signal Aspect
    ''' <summary>
    ''' On screen this is the design code plus the present aspect's offset, e.g. a two-aspect signal
    ''' with design code 10 shows 12 at aspect 0 and 15 at aspect 3.
    ''' </summary>
    Private SymbolCode As Integer = 0
    ''' <summary>
    ''' The constructor replaces this list with the caller's ArrayList object itself, so later
    ''' changes to that list are seen here.
    ''' </summary>
    Public RoutesFromSig As New ArrayList(20) 'Interlocking Data for each Signal Route
    Public MiscTrue As String = "" 'Interlocking Data - Misc. Device that must be TRUE
    Public MiscFalse As String = "" 'Interlocking Data - Misc. Device that must be FALSE
    ''' <summary>
    ''' When True, ValidateILData requires exactly one route and marks that route as automatic.
    ''' </summary>
    Public AutoSig As Boolean = False 'Interlocking Data - TRUE for an Auto Signal

    ''' <summary>
    ''' Position goes to the ScreenElements base; the Routes list is stored by reference, not
    ''' copied.
    ''' </summary>
    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal ID As String, ByVal DefaultAspect As Integer, ByVal SigSymbol As Integer, ByVal Routes As ArrayList, ByVal ILMiscTrue As String, ByVal ILMiscFalse As String, ByVal ILAuto As Boolean)
        MyBase.New(x, y)
        SignalNumber = ID
        DAspect = DefaultAspect
        SymbolCode = SigSymbol
        RoutesFromSig = Routes
        MiscTrue = ILMiscTrue
        MiscFalse = ILMiscFalse
        AutoSig = ILAuto
    End Sub

    ''' <summary>
    ''' Fixed field order: X, Y, ID, default aspect, symbol code, misc-true, misc-false, auto flag
    ''' (written as True or False). The symbol written is the current SymbolCode, so in operate mode
    ''' it includes the aspect offset.
    ''' </summary>
    Public Function SaveSignalData() As String
        Return CType(X_Pos, String) & vbTab & CType(Y_Pos, String) & vbTab & SignalNumber & vbTab & CType(DAspect, String) & vbTab & CType(SymbolCode, String) _
        & vbTab & MiscTrue & vbTab & MiscFalse & vbTab & CType(AutoSig, String)
    End Function

    ''' <summary>
    ''' Writes the route count on its own line, then one route per line, each ending in CR-LF; with
    ''' no routes the result is "0" and a line break, so a reader can always take the count first.
    ''' </summary>
    Public Function SaveRouteList() As String
        Dim Counter As Integer = 0
        Dim RouteList As String = ""

        RouteList = CType(RoutesFromSig.Count, String) & vbCrLf

        If RoutesFromSig.Count > 0 Then
            For Counter = 0 To RoutesFromSig.Count - 1
                RouteList += RoutesFromSig.Item(Counter) & vbCrLf
            Next
        End If

        Return RouteList
    End Function

    ''' <summary>
    ''' Replaces every base field except position and present aspect; the Routes list is kept by
    ''' reference, as in the constructor.
    ''' </summary>
    Friend Sub UpdateSigDetails(ByVal SigID As String, ByVal DefAspect As Integer, ByVal Symbol As Integer, ByVal Routes As ArrayList, ByVal ILMiscTrue As String, ByVal ILMiscFalse As String, ByVal ILAuto As Boolean)
        SignalNumber = SigID
        DAspect = DefAspect
        SymbolCode = Symbol
        RoutesFromSig = Routes
        MiscTrue = ILMiscTrue
        MiscFalse = ILMiscFalse
        AutoSig = ILAuto
    End Sub

    ''' <summary>
    ''' Subclasses pass the current code plus or minus an offset; no range check is made here.
    ''' </summary>
    Public Sub ChangeSymbol(ByVal symbol As Integer)
        SymbolCode = symbol
    End Sub

    ''' <summary>
    ''' Base configuration check shared by the subclasses' validate, which calls it before checking
    ''' their output bits.
    ''' </summary>
    Public Function ValidateSig() As Boolean
        ' ConfigOK starts True, and each failed check clears it and shows its own message, so one
        ' call can show two messages.
        Dim ConfigOK As Boolean = True
        Dim SigLocation As Point

        'Check Signal ID has been given  and is Unique
        If SignalID = "" Then
            ConfigOK = False
            MessageBox.Show("No Signal ID given - Please Enter One", mrcc)
        Else
            ' CheckReference gives -1 for an unused name; a used name is only a clash when the
            ' device holding it sits away from CurrentX, CurrentY, since differing in either
            ' coordinate is enough, so an ID found at that very position is accepted.
            If Data.CheckReference(SignalID) <> -1 Then 'Signal ID is already in use
                SigLocation = Data.NameIndex(SignalID)
                If SigLocation.X <> CurrentX Or SigLocation.Y <> CurrentY Then
                    ConfigOK = False
                    MessageBox.Show("Device ID " & SignalID & " is already in use - Please Choose Another", mrcc)
                End If
            End If
        End If

        'Check Default Aspect Set
        If DAspect < 0 Or DAspect > 3 Then
            ' Valid defaults are 0 to 3, the same range the SigAspect setter accepts.
            ConfigOK = False
            MessageBox.Show("Default Aspect has not been set", mrcc)
        End If

        Return ConfigOK
    End Function

    ''' <summary>
    ''' True only when ValidateILData has nothing to report; it runs that method in full, including
    ''' its change to an auto signal's route.
    ''' </summary>
    Public Function ILDataValid() As Boolean
        If ValidateILData() = "" Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Builds a report with one CR-LF terminated line per problem and returns an empty string when
    ''' the interlocking data is valid. Checks run in order: route names, the auto signal's route
    ''' count, then the misc references.
    ''' </summary>
    Public Function ValidateILData() As String
        Dim Counter As Integer = 1
        Dim text As String = ""

        'Check Route References
        For Counter = 1 To RoutesFromSig.Count
            ' Counter runs 1..Count, so Counter - 1 is the zero-based index; an empty list skips
            ' the loop.
            If Data.CheckRouteExists(RoutesFromSig(Counter - 1)) = False Then
                text &= "Signal " & SignalNumber & ": References Non Existant Route " & RoutesFromSig(Counter - 1) & vbCrLf
            End If
        Next

        ' An auto signal needs exactly one route: two or more add this message, none adds the next
        ' one.
        If RoutesFromSig.Count > 1 And AutoSig = True Then
            text &= "Signal " & SignalNumber & ":Auto Signal has more than 1 Route in its Aspect Conditions" & vbCrLf
        End If

        If RoutesFromSig.Count < 1 And AutoSig = True Then
            text &= "Signal " & SignalNumber & ":Auto Signal has no Route in its Aspect Conditions" & vbCrLf
        End If

        'Check Misc References
        If text = "" And AutoSig = True Then

            ' Text is empty here only if the auto signal has exactly one route and that route
            ' exists, so RoutesFromSig(0) is that route and its AButtonRef becomes "**AUTO**".
            ' This runs before the misc checks, so a bad misc reference still leaves the route
            ' marked.
            Data.GetRoute(RoutesFromSig(0)).AButtonRef = "**AUTO**"
        End If

        If MiscTrue <> "" Then
            ' Only a misc input or a misc output is accepted. An empty reference skips this
            ' check.
            If Not (Data.CheckReference(MiscTrue) = DeviceType.Misc Or Data.CheckReference(MiscTrue) = DeviceType.MiscOP) Then
                text += "Signal " & SignalNumber & ": Misc. True Reference, " & MiscTrue & _
                 " is not a Valid Misc. Device." & vbCrLf
            End If
        End If

        ' Same rule as for MiscTrue: the name must be a misc input or misc output device.
        If MiscFalse <> "" Then
            If Not (Data.CheckReference(MiscFalse) = DeviceType.Misc Or Data.CheckReference(MiscFalse) = DeviceType.MiscOP) Then
                text += "Signal " & SignalNumber & ": Misc. False Reference, " & MiscFalse & _
                 " is not a Valid Misc. Device." & vbCrLf
            End If
        End If

        Return text
    End Function

    Public ReadOnly Property SignalID() As String
        Get
            Return SignalNumber
        End Get
    End Property

    Public ReadOnly Property SigDefAspect() As Integer
        Get
            Return DAspect
        End Get
    End Property

    ''' <summary>
    ''' Values outside 0..3 are dropped without notice, leaving the present aspect unchanged.
    ''' </summary>
    Public Property SigAspect() As Integer
        Get
            Return Aspect
        End Get
        Set(ByVal Value As Integer)
            If Value >= 0 And Value <= 3 Then
                Aspect = Value
            End If
        End Set
    End Property

    Public ReadOnly Property Symbol() As Integer
        Get
            Return SymbolCode
        End Get
    End Property

    ''' <summary>
    ''' Returns the aspect of the device at the exit of a route from this signal that is set with
    ''' clear tracks. When several routes qualify, the last one in RoutesFromSig wins, because each
    ''' match overwrites exitsigaspect. AndAlso keeps TracksClear from being read for an unset
    ''' route.
    ''' </summary>
    Public Function GetNextSigAspect() As Integer
        Dim Counter As Integer = 0
        ' -1 is what UpdateAspect treats as danger; a next signal showing aspect 0 returns 0, not
        ' -1.
        Dim exitsigaspect As Integer = -1
        Dim SigID As String

        'For each route from the signal deal with any shunt
        For Counter = 0 To RoutesFromSig.Count - 1
            If Data.GetRoute(RoutesFromSig(Counter)).USet = True AndAlso Data.GetRoute(RoutesFromSig(Counter)).TracksClear = True Then
                'Get next signal/isolated joiner ID
                SigID = Data.GetRoute(RoutesFromSig(Counter)).ExitSig

                'Get Aspect of next signal/isolated joiner
                Select Case Data.CheckReference(SigID)
                    ' Any other device type leaves exitsigaspect as it was.
                    Case DeviceType.Shunt
                        ' Each case reads Aspect through the exit device's own class; CType throws
                        ' if the stored object is not of the class its reference type names.
                        exitsigaspect = CType(Data.GetByName(SigID), SignalShunt).Aspect
                    Case DeviceType.Signal2
                        exitsigaspect = CType(Data.GetByName(SigID), Signal2Aspect).Aspect
                    Case DeviceType.Signal3
                        exitsigaspect = CType(Data.GetByName(SigID), Signal3Aspect).Aspect
                    Case DeviceType.Signal4
                        exitsigaspect = CType(Data.GetByName(SigID), Signal4Aspect).Aspect
                    Case DeviceType.Exit
                        exitsigaspect = CType(Data.GetByName(SigID), IsolatedExit).Aspect
                End Select
            End If
        Next

        'If a False Misc set signal to danger
        If MiscTrue <> "" Then
            ' The misc conditions run after the routes, so they override any route result: a
            ' misc-true device reading False or a misc-false device reading True forces -1.
            If Data.GetMiscState(MiscTrue) = False Then
                exitsigaspect = -1
            End If
        End If

        'If a TRUE Misc set signal to danger
        If MiscFalse <> "" Then
            If Data.GetMiscState(MiscFalse) = True Then
                exitsigaspect = -1
            End If
        End If

        Return exitsigaspect
    End Function

End Class

''' <summary>
''' Shunt signal with aspects 0 and 1. In operate mode its symbol is design code + 1 at aspect 0, or
''' the design code itself when NoRed is set, and design code + 2 at aspect 1.
''' </summary>
Public Class SignalShunt : Inherits Signal : Implements ISignal
    Private Multiplex As Boolean = False
    ''' <summary>
    ''' -1 marks an unused output bit; UpdateAspect skips it and validate does not check it.
    ''' </summary>
    Private RPCBit1 As Integer = -1
    Private RPCBit2 As Integer = -1
    Private NoRed As Boolean = False

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal ID As String, ByVal DefaultAspect As Integer, ByVal SigSymbol As Integer, _
        ByVal MultiTF As Boolean, ByVal RPC1 As Integer, ByVal RPC2 As Integer, ByVal MainAssnTF As Boolean, ByVal Routes As ArrayList, _
        ByVal ILMiscTrue As String, ByVal ILMiscFalse As String, ByVal ILAutoSig As Boolean)
        MyBase.New(x, y, ID, DefaultAspect, SigSymbol, Routes, ILMiscTrue, ILMiscFalse, ILAutoSig)
        Multiplex = MultiTF
        RPCBit1 = RPC1
        RPCBit2 = RPC2
        NoRed = MainAssnTF
    End Sub

    ''' <summary>
    ''' After the base fields come the multiplex flag, RPC bit 1, RPC bit 2 and NoRed, then the
    ''' route list.
    ''' </summary>
    Public Function SaveData() As String
        ' SaveRouteList goes last because it spans several lines, starting with the route count.
        Return SaveSignalData() & vbTab & CType(Multiplex, String) & vbTab & CType(RPCBit1, String) & vbTab & CType(RPCBit2, String) & vbTab _
         & CType(NoRed, String) & vbTab & SaveRouteList()
    End Function

    Public ReadOnly Property SigNumber() As String Implements ISignal.SigNumber
        Get
            Return Me.SignalID
        End Get
    End Property

    Public ReadOnly Property Multiplexed() As Boolean
        Get
            Return Multiplex
        End Get
    End Property

    Public ReadOnly Property MainSigAssn() As Boolean
        Get
            Return NoRed
        End Get
    End Property

    Public ReadOnly Property RPC1() As Integer
        Get
            Return RPCBit1
        End Get
    End Property

    Public ReadOnly Property RPC2() As Integer
        Get
            Return RPCBit2
        End Get
    End Property

    ''' <summary>
    ''' Runs every check even after one fails; a bad RPC bit clears ConfigOK with no message from
    ''' this method.
    ''' </summary>
    Public Function validate() As Boolean
        Dim ConfigOK As Boolean = True

        If ValidateSig() = False Then
            ConfigOK = False
        End If

        If RPCBit1 >= 0 Then  'User Warned Earlier
            If (Not Data.ValidateRPCBit(RPCBit1)) Then
                ConfigOK = False
            End If
        End If

        If RPCBit2 >= 0 Then
            If (Not Data.ValidateRPCBit(RPCBit2)) Then
                ConfigOK = False
            End If

            ' Multiplexed, the shunt is driven by RPC bit 1 alone, so a second bit is rejected.
            If Multiplex = True Then
                ConfigOK = False
                MessageBox.Show("RPC Address 2 is not required with Multiplexed Operation - Please Set to -1", mrcc)

            End If
        End If
        Return ConfigOK
    End Function

    Public Sub UpdateDetails(ByVal SigID As String, ByVal DefAspect As Integer, ByVal SigSymbol As Integer, _
            ByVal MultiTF As Boolean, ByVal RPCRef1 As Integer, ByVal RPCRef2 As Integer, ByVal MainAssnTF As Boolean, _
            ByVal Routes As ArrayList, ByVal ILMiscTrue As String, _
            ByVal ILMiscFalse As String, ByVal ILAutoSig As Boolean)
        UpdateSigDetails(SigID, DefAspect, SigSymbol, Routes, ILMiscTrue, ILMiscFalse, ILAutoSig)
        Multiplex = MultiTF
        RPCBit1 = RPCRef1
        RPCBit2 = RPCRef2
        NoRed = MainAssnTF
    End Sub

    ''' <summary>
    ''' -1 from GetNextSigAspect gives aspect 0 and any other value gives aspect 1, e.g. design code
    ''' 20 without NoRed shows 21 at danger and 22 when cleared. Output bits are rewritten on every
    ''' call, even when the aspect does not change.
    ''' </summary>
    Overridable Sub UpdateAspect() Implements ISignal.UpdateAspect
        Select Case GetNextSigAspect()

            Case Is = -1 'Signal Set to Danger

                ' Only a change of aspect moves the symbol and redraws. An aspect other than 0 or
                ' 1 is reported and its symbol is left alone before SigAspect is forced to 0.
                Select Case SigAspect
                    Case 0

                    Case 1
                        If NoRed = False Then
                            ChangeSymbol(Symbol - 1)
                        Else
                            ChangeSymbol(Symbol - 2)
                        End If
                        GUI.UpdateDisplay(SignalID)
                    Case Else
                        MessageBox.Show("Signal, " & SignalID & " Invalid Aspect Code - " & CType(SigAspect, String), mrcc)
                End Select

                SigAspect = 0

                ' Unmultiplexed, each aspect has its own bit and danger sets bit 1 and clears bit
                ' 2; multiplexed, bit 1 alone carries the state and is cleared for danger.
                If Multiplex = False Then
                    If RPCBit1 <> -1 Then
                        HW.SetBit(RPCBit1)
                    End If
                    If RPCBit2 <> -1 Then
                        HW.ClearBit(RPCBit2)
                    End If
                Else
                    If RPCBit1 <> -1 Then
                        HW.ClearBit(RPCBit1)
                    End If
                End If

            ' Every value other than -1 clears a shunt, including 0 from a next signal at danger.
            Case Else 'Signal Set to Clear

                Select Case SigAspect
                    Case 0
                        If NoRed = False Then
                            ChangeSymbol(Symbol + 1)
                        Else
                            ChangeSymbol(Symbol + 2)
                        End If
                        GUI.UpdateDisplay(SignalID)
                    Case 1
                        'Do Nothing
                    Case Else
                        MessageBox.Show("Signal, " & SignalID & " Invalid Aspect Code - " & CType(SigAspect, String), mrcc)
                End Select

                SigAspect = 1

                ' The reverse of the danger outputs: bit 1 cleared and bit 2 set, or the single
                ' multiplexed bit set.
                If Multiplex = False Then
                    If RPCBit1 <> -1 Then
                        HW.ClearBit(RPCBit1)
                    End If
                    If RPCBit2 <> -1 Then
                        HW.SetBit(RPCBit2)
                    End If
                Else
                    If RPCBit1 <> -1 Then
                        HW.SetBit(RPCBit1)
                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Removes the present aspect's offset to restore the design code, then resets SigAspect to 0;
    ''' the redraw happens on every call, even when nothing was removed.
    ''' </summary>
    Overridable Sub EnterDesignMode() Implements ISignal.EnterDesignMode
        Select Case SigAspect
            Case 0
                If NoRed = False Then
                    ChangeSymbol(Symbol - 1)
                End If
            Case 1
                ChangeSymbol(Symbol - 2)
        End Select

        GUI.UpdateDisplay(SignalID)
        SigAspect = 0
    End Sub

    ''' <summary>
    ''' Adds the default aspect's offset to the symbol as it stands: 1 at aspect 0 unless NoRed, 2
    ''' at aspect 1, and none for any other default.
    ''' </summary>
    Overridable Sub EnterOperateMode() Implements ISignal.EnterOperateMode
        SigAspect = SigDefAspect

        If SigAspect = 0 And NoRed = False Then
            ChangeSymbol(Symbol + 1)
        End If

        If SigAspect = 1 Then
            ChangeSymbol(Symbol + 2)
        End If

        GUI.UpdateDisplay(SignalID)
    End Sub
End Class

''' <summary>
''' Two-aspect signal using 0 for danger and 3 for clear; in operate mode its symbol is design code
''' + 2 at aspect 0 and design code + 5 at aspect 3.
''' </summary>
Public Class Signal2Aspect : Inherits Signal : Implements ISignal
    Private Multiplex As Boolean = False
    Private RPCBit1 As Integer = -1
    Private RPCBit2 As Integer = -1

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal ID As String, ByVal DefaultAspect As Integer, ByVal SigSymbol As Integer, _
          ByVal MultiTF As Boolean, ByVal RPC1 As Integer, ByVal RPC2 As Integer, _
          ByVal Routes As ArrayList, ByVal ILMiscTrue As String, ByVal ILMiscFalse As String, ByVal ILAutoSig As Boolean)
        MyBase.New(x, y, ID, DefaultAspect, SigSymbol, Routes, ILMiscTrue, ILMiscFalse, ILAutoSig)
        Multiplex = MultiTF
        RPCBit1 = RPC1
        RPCBit2 = RPC2
    End Sub

    ''' <summary>
    ''' After the base fields come the multiplex flag, RPC bit 1 and RPC bit 2, then the route list.
    ''' </summary>
    Public Function SaveData() As String
        Return SaveSignalData() & vbTab & CType(Multiplex, String) & vbTab & CType(RPCBit1, String) & vbTab & CType(RPCBit2, String) & vbTab & SaveRouteList()
    End Function

    Public ReadOnly Property SigNumber() As String Implements ISignal.SigNumber
        Get
            Return Me.SignalID
        End Get
    End Property

    Public ReadOnly Property Multiplexed() As Boolean
        Get
            Return Multiplex
        End Get
    End Property

    Public ReadOnly Property RPC1() As Integer
        Get
            Return RPCBit1
        End Get
    End Property

    Public ReadOnly Property RPC2() As Integer
        Get
            Return RPCBit2
        End Get
    End Property

    ''' <summary>
    ''' Same checks as the shunt: base fields, each used RPC bit, and no second bit when
    ''' multiplexed.
    ''' </summary>
    Public Function validate() As Boolean
        Dim ConfigOK As Boolean = True

        If ValidateSig() = False Then
            ConfigOK = False
        End If

        If RPCBit1 >= 0 Then 'User Warned Earlier
            If (Not Data.ValidateRPCBit(RPCBit1)) Then
                ConfigOK = False
            End If
        End If

        If RPCBit2 >= 0 Then
            If (Not Data.ValidateRPCBit(RPCBit2)) Then
                ConfigOK = False
            End If

            If Multiplex = True Then
                ConfigOK = False
                MessageBox.Show("RPC Address 2 is not required with Multiplexed Operation - Please Set to -1", mrcc)
            End If
        End If

        Return ConfigOK
    End Function

    Public Sub UpdateDetails(ByVal SigID As String, ByVal DefAspect As Integer, ByVal SigSymbol As Integer, _
        ByVal MultiTF As Boolean, ByVal RPCRef1 As Integer, ByVal RPCRef2 As Integer, _
        ByVal Routes As ArrayList, ByVal ILMiscTrue As String, _
        ByVal ILMiscFalse As String, ByVal ILAutoSig As Boolean)
        UpdateSigDetails(SigID, DefAspect, SigSymbol, Routes, ILMiscTrue, ILMiscFalse, ILAutoSig)
        Multiplex = MultiTF
        RPCBit1 = RPCRef1
        RPCBit2 = RPCRef2
    End Sub

    ''' <summary>
    ''' -1 gives aspect 0 and anything else gives aspect 3; the symbol moves by 3 between them, e.g.
    ''' design code 10 shows 12 at danger and 15 when clear.
    ''' </summary>
    Overridable Sub UpdateAspect() Implements ISignal.UpdateAspect
        Select Case GetNextSigAspect()

            Case Is = -1 'Signal Set to Danger

                ' Aspects 1 and 2 are reported as invalid, and SigAspect is then set without
                ' moving the symbol.
                Select Case SigAspect
                    Case 0
                        'Do nothing
                    Case 3
                        ChangeSymbol(Symbol - 3)
                        GUI.UpdateDisplay(SignalID)
                    Case Else
                        MessageBox.Show("Signal, " & SignalID & " Invalid Aspect Code - " & CType(SigAspect, String), mrcc)
                End Select

                SigAspect = 0

                ' Same bit pattern as the shunt: separate danger and clear bits, or one
                ' multiplexed bit cleared for danger.
                If Multiplex = False Then
                    If RPCBit1 <> -1 Then
                        HW.SetBit(RPCBit1)
                    End If
                    If RPCBit2 <> -1 Then
                        HW.ClearBit(RPCBit2)
                    End If
                Else
                    If RPCBit1 <> -1 Then
                        HW.ClearBit(RPCBit1)
                    End If
                End If

            Case Else 'Signal Set to Clear

                Select Case SigAspect
                    Case 0
                        ChangeSymbol(Symbol + 3)
                        GUI.UpdateDisplay(SignalID)
                    Case 3
                        'Do Nothing
                    Case Else
                        MessageBox.Show("Signal, " & SignalID & " Invalid Aspect Code - " & CType(SigAspect, String), mrcc)
                End Select

                SigAspect = 3

                If Multiplex = False Then
                    If RPCBit1 <> -1 Then
                        HW.ClearBit(RPCBit1)
                    End If
                    If RPCBit2 <> -1 Then
                        HW.SetBit(RPCBit2)
                    End If
                Else
                    If RPCBit1 <> -1 Then
                        HW.SetBit(RPCBit1)
                    End If

                End If
        End Select
    End Sub

    ''' <summary>
    ''' Subtracts 2 at aspect 0 or 5 at aspect 3 to return to the design code; any other aspect
    ''' leaves the symbol and skips the redraw.
    ''' </summary>
    Overridable Sub EnterDesignMode() Implements ISignal.EnterDesignMode

        Select Case SigAspect
            Case 0
                ChangeSymbol(Symbol - 2)
                GUI.UpdateDisplay(SignalID)
            Case 3
                ChangeSymbol(Symbol - 5)
                GUI.UpdateDisplay(SignalID)
        End Select

        SigAspect = 0
    End Sub

    ''' <summary>
    ''' Adds the default aspect plus 2, e.g. default 3 on design code 10 gives 15, the value
    ''' UpdateAspect expects for aspect 3.
    ''' </summary>
    Overridable Sub EnterOperateMode() Implements ISignal.EnterOperateMode
        SigAspect = SigDefAspect

        ChangeSymbol(Symbol + SigAspect + 2)
        GUI.UpdateDisplay(SignalID)
    End Sub
End Class

''' <summary>
''' Three-aspect signal using 0 for danger, 1 for caution and 3 for clear; in operate mode its
''' symbol is design code + aspect + 2, so + 2, + 3 or + 5.
''' </summary>
Public Class Signal3Aspect : Inherits Signal : Implements ISignal
    Private Multiplex As Boolean = False
    Private RPCBit1 As Integer = -1
    Private RPCBit2 As Integer = -1
    Private RPCBit3 As Integer = -1

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal ID As String, ByVal DefaultAspect As Integer, ByVal SigSymbol As Integer, _
          ByVal MultiTF As Boolean, ByVal RPC1 As Integer, ByVal RPC2 As Integer, ByVal RPC3 As Integer, _
          ByVal Routes As ArrayList, ByVal ILMiscTrue As String, ByVal ILMiscFalse As String, ByVal ILAutoSig As Boolean)
        MyBase.New(x, y, ID, DefaultAspect, SigSymbol, Routes, ILMiscTrue, ILMiscFalse, ILAutoSig)
        Multiplex = MultiTF
        RPCBit1 = RPC1
        RPCBit2 = RPC2
        RPCBit3 = RPC3
    End Sub

    ''' <summary>
    ''' After the base fields come the multiplex flag and RPC bits 1 to 3, then the route list.
    ''' </summary>
    Public Function SaveData() As String
        Return SaveSignalData() & vbTab & CType(Multiplex, String) & vbTab & CType(RPCBit1, String) & vbTab & CType(RPCBit2, String) & vbTab & CType(RPCBit3, String) & vbTab & SaveRouteList()
    End Function

    Public ReadOnly Property SigNumber() As String Implements ISignal.SigNumber
        Get
            Return Me.SignalID
        End Get
    End Property

    Public ReadOnly Property Multiplexed() As Boolean
        Get
            Return Multiplex
        End Get
    End Property

    Public ReadOnly Property RPC1() As Integer
        Get
            Return RPCBit1
        End Get
    End Property

    Public ReadOnly Property RPC2() As Integer
        Get
            Return RPCBit2
        End Get
    End Property

    Public ReadOnly Property RPC3() As Integer
        Get
            Return RPCBit3
        End Get
    End Property

    ''' <summary>
    ''' Multiplexed, bits 1 and 2 encode all three aspects, so a third bit is rejected.
    ''' </summary>
    Public Function validate() As Boolean
        Dim ConfigOK As Boolean = True

        If ValidateSig() = False Then
            ConfigOK = False
        End If

        If RPCBit1 >= 0 Then
            If Not Data.ValidateRPCBit(RPCBit1) Then
                ConfigOK = False
            End If
        End If

        If RPCBit2 >= 0 Then
            If Not Data.ValidateRPCBit(RPCBit2) Then
                ConfigOK = False
            End If
        End If

        If RPCBit3 >= 0 Then
            If Not Data.ValidateRPCBit(RPCBit3) Then
                ConfigOK = False
            End If

            If Multiplex = True Then
                ConfigOK = False
                MessageBox.Show("RPC Address 3 is not required with Multiplexed Operation - Please Set to -1", mrcc)
            End If
        End If

        Return ConfigOK
    End Function

    Public Sub UpdateDetails(ByVal SigID As String, ByVal DefAspect As Integer, ByVal SigSymbol As Integer, _
        ByVal MultiTF As Boolean, ByVal RPCRef1 As Integer, ByVal RPCRef2 As Integer, ByVal RPCRef3 As Integer, _
        ByVal Routes As ArrayList, ByVal ILMiscTrue As String, _
        ByVal ILMiscFalse As String, ByVal ILAutoSig As Boolean)
        UpdateSigDetails(SigID, DefAspect, SigSymbol, Routes, ILMiscTrue, ILMiscFalse, ILAutoSig)
        Multiplex = MultiTF
        RPCBit1 = RPCRef1
        RPCBit2 = RPCRef2
        RPCBit3 = RPCRef3
    End Sub

    ''' <summary>
    ''' -1 gives danger, 0 means the signal ahead is at danger and gives caution, and any other
    ''' value gives clear. With design code 10, a next signal at 0 moves this one from 12 to 13, and
    ''' when that signal clears, 13 becomes 15.
    ''' </summary>
    Overridable Sub UpdateAspect() Implements ISignal.UpdateAspect

        Select Case GetNextSigAspect()
            Case Is = -1 'Signal Set to Danger

                ' From caution the symbol drops 1 and from clear it drops 3, landing on design
                ' code + 2; at 0 nothing moves.
                Select Case SigAspect
                    Case 0
                    Case 1
                        ChangeSymbol(Symbol - 1)
                        GUI.UpdateDisplay(SignalID)
                    Case 3
                        ChangeSymbol(Symbol - 3)
                        GUI.UpdateDisplay(SignalID)
                    Case Else
                        MessageBox.Show("Signal, " & SignalID & " Invalid Aspect Code - " & CType(SigAspect, String), mrcc)
                End Select

                SigAspect = 0

                ' Unmultiplexed, one bit per aspect and only the danger bit set. Multiplexed, bits
                ' 1 and 2 form a code: danger clears both, caution sets both, clear sets bit 1 and
                ' clears bit 2.
                If Multiplex = False Then
                    If RPCBit1 <> -1 Then
                        HW.SetBit(RPCBit1)
                    End If
                    If RPCBit2 <> -1 Then
                        HW.ClearBit(RPCBit2)
                    End If
                    If RPCBit3 <> -1 Then
                        HW.ClearBit(RPCBit3)
                    End If
                Else
                    If RPCBit1 <> -1 Then
                        HW.ClearBit(RPCBit1)
                    End If
                    If RPCBit2 <> -1 Then
                        HW.ClearBit(RPCBit2)
                    End If
                End If

            Case 0 'Caution Aspect

                ' No Case Else here, so an aspect of 2 is neither reported nor moved before
                ' SigAspect becomes 1.
                Select Case SigAspect
                    Case 0
                        ChangeSymbol(Symbol + 1)
                        GUI.UpdateDisplay(SignalID)
                    Case 1
                        'Do nothing
                    Case 3
                        ChangeSymbol(Symbol - 2)
                        GUI.UpdateDisplay(SignalID)
                End Select

                SigAspect = 1

                ' Only bit 2 is set unmultiplexed; both bits are set multiplexed.
                If Multiplex = False Then
                    If RPCBit1 <> -1 Then
                        HW.ClearBit(RPCBit1)
                    End If
                    If RPCBit2 <> -1 Then
                        HW.SetBit(RPCBit2)
                    End If
                    If RPCBit3 <> -1 Then
                        HW.ClearBit(RPCBit3)
                    End If
                Else
                    If RPCBit1 <> -1 Then
                        HW.SetBit(RPCBit1)
                    End If
                    If RPCBit2 <> -1 Then
                        HW.SetBit(RPCBit2)
                    End If
                End If

            ' Reached for every value other than -1 and 0.
            Case Else 'Signal Set to 1st Clear 

                ' From danger the symbol moves up 3 and from caution up 2, ending on design code +
                ' 5.
                Select Case SigAspect
                    Case 0
                        ChangeSymbol(Symbol + 3)
                        GUI.UpdateDisplay(SignalID)
                    Case 1
                        ChangeSymbol(Symbol + 2)
                        GUI.UpdateDisplay(SignalID)
                    Case 3
                        'Do Nothing
                    Case Else
                        MessageBox.Show("Signal, " & SignalID & " Invalid Aspect Code - " & CType(SigAspect, String), mrcc)
                End Select

                SigAspect = 3

                ' Only bit 3 is set unmultiplexed; multiplexed, bit 1 is set and bit 2 cleared.
                If Multiplex = False Then
                    If RPCBit1 <> -1 Then
                        HW.ClearBit(RPCBit1)
                    End If
                    If RPCBit2 <> -1 Then
                        HW.ClearBit(RPCBit2)
                    End If
                    If RPCBit3 <> -1 Then
                        HW.SetBit(RPCBit3)
                    End If
                Else
                    If RPCBit1 <> -1 Then
                        HW.SetBit(RPCBit1)
                    End If
                    If RPCBit2 <> -1 Then
                        HW.ClearBit(RPCBit2)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Subtracts the present aspect's offset, 2, 3 or 5, to restore the design code; aspect 2
    ''' leaves the symbol unchanged.
    ''' </summary>
    Overridable Sub EnterDesignMode() Implements ISignal.EnterDesignMode
        Select Case SigAspect
            Case 0
                ChangeSymbol(Symbol - 2)
                GUI.UpdateDisplay(SignalID)
            Case 1
                ChangeSymbol(Symbol - 3)
                GUI.UpdateDisplay(SignalID)
            Case 3
                ChangeSymbol(Symbol - 5)
                GUI.UpdateDisplay(SignalID)
        End Select

        SigAspect = 0
    End Sub

    ''' <summary>
    ''' Adds the default aspect plus 2, e.g. default 1 on design code 10 gives 13, the caution value
    ''' that the transitions in UpdateAspect start from.
    ''' </summary>
    Overridable Sub EnterOperateMode() Implements ISignal.EnterOperateMode
        SigAspect = SigDefAspect

        ChangeSymbol(Symbol + SigAspect + 2)
        GUI.UpdateDisplay(SignalID)
    End Sub
End Class
