Option Strict On

Public Class MiscOutput
    Inherits ScreenElements
    Implements DisplayLimits.IMisc

    'MiscOutput Class
    '=================
    'Contains all the data for a Misc Output device
    '===============================================

    'Device Identity Data
    Private ID As String = ""
    ''' <summary>
    ''' True means the output is on. It changes only through Misc_State.
    ''' </summary>
    Private State As Boolean = False
    Private Type As String = "Hidden"
    Private MiscTypeCode As Integer
    Private SymbolCode As Integer = 139

    'Other Data
    Private RPCBit As Integer = -1
    Private AndTF As Boolean = True 'state of "AND" checkbox. If true, all checked interlocks are "AND'ed" together. 
    'If False, all checked ones are "OR'ed" together
    Private ILActive1 As Boolean = False
    ''' <summary>
    ''' -1 means no device type chosen, and Validate rejects an active line left at -1.
    ''' </summary>
    Private ILDeviceType1 As Integer = -1
    Private ILDeviceID1 As String = ""
    Private ILCondition1 As String = ""
    Private ILActive2 As Boolean = False
    Private ILDeviceType2 As Integer = -1
    Private ILDeviceID2 As String = ""
    Private ILCondition2 As String = ""
    Private ILActive3 As Boolean = False
    Private ILDeviceType3 As Integer = -1
    Private ILDeviceID3 As String = ""
    Private ILCondition3 As String = ""
    Private ILActive4 As Boolean = False
    Private ILDeviceType4 As Integer = -1
    Private ILDeviceID4 As String = ""
    Private ILCondition4 As String = ""
    Private ILActive5 As Boolean = False
    Private ILDeviceType5 As Integer = -1
    Private ILDeviceID5 As String = ""
    Private ILCondition5 As String = ""

    ''' <summary>
    ''' The five condition lines come in order 1 to 5. A device type of -1 means none chosen.
    ''' </summary>
    Sub New(ByVal x As Integer, ByVal y As Integer, ByVal DeviceID As String, ByVal SelectedType As Integer, ByVal RPCRef As Integer, _
    ByVal ILAndTF As Boolean, ByVal ILActiveChk1 As Boolean, ByVal ILDeviceTypes1 As Integer, ByVal ILDeviceIDs1 As String, ByVal ILConditions1 As String, _
      ByVal ILActiveChk2 As Boolean, ByVal ILDeviceTypes2 As Integer, ByVal ILDeviceIDs2 As String, ByVal ILConditions2 As String, _
      ByVal ILActiveChk3 As Boolean, ByVal ILDeviceTypes3 As Integer, ByVal ILDeviceIDs3 As String, ByVal ILConditions3 As String, _
      ByVal ILActiveChk4 As Boolean, ByVal ILDeviceTypes4 As Integer, ByVal ILDeviceIDs4 As String, ByVal ILConditions4 As String, _
      ByVal ILActiveChk5 As Boolean, ByVal ILDeviceTypes5 As Integer, ByVal ILDeviceIDs5 As String, ByVal ILConditions5 As String)
        MyBase.New(x, y) 'Call sub New of Base Class

        'Must Be Called from GUI when MiscOutput is dropped on screen
        'Entered in Data table and displayed at x, y

        'Set Device Identity Data
        ID = DeviceID
        MiscTypeCode = SelectedType
        RPCBit = RPCRef

        ' Type codes 0 to 3 are LEDs with off symbols 139 to 142, and code 4 is Hidden with symbol
        ' 135. Any other code keeps the field defaults, 139 and "Hidden".
        Select Case SelectedType
            Case 0
                SymbolCode = 139
                Type = "LED"
            Case 1
                SymbolCode = 140
                Type = "LED"
            Case 2
                SymbolCode = 141
                Type = "LED"
            Case 3
                SymbolCode = 142
                Type = "LED"
            Case 4
                SymbolCode = 135
                Type = "Hidden"
        End Select

        'Set Other Data
        AndTF = ILAndTF
        ILActive1 = ILActiveChk1
        ILDeviceType1 = ILDeviceTypes1
        ILDeviceID1 = ILDeviceIDs1
        ILCondition1 = ILConditions1
        ILActive2 = ILActiveChk2
        ILDeviceType2 = ILDeviceTypes2
        ILDeviceID2 = ILDeviceIDs2
        ILCondition2 = ILConditions2
        ILActive3 = ILActiveChk3
        ILDeviceType3 = ILDeviceTypes3
        ILDeviceID3 = ILDeviceIDs3
        ILCondition3 = ILConditions3
        ILActive4 = ILActiveChk4
        ILDeviceType4 = ILDeviceTypes4
        ILDeviceID4 = ILDeviceIDs4
        ILCondition4 = ILConditions4
        ILActive5 = ILActiveChk5
        ILDeviceType5 = ILDeviceTypes5
        ILDeviceID5 = ILDeviceIDs5
        ILCondition5 = ILConditions5
    End Sub

    Public Function SaveData() As String
        'Returns a formatted string containing all the data about the MiscOutput for saving to disk

        Return CStr(X_Pos) & vbTab & CStr(Y_Pos) & vbTab & ID & vbTab & CStr(MiscTypeCode) & vbTab & CStr(RPCBit) & vbTab & _
        CStr(AndTF) & vbTab & CStr(ILActive1) & vbTab & CStr(ILDeviceType1) & vbTab & ILDeviceID1 & vbTab & ILCondition1 & vbTab & _
        CStr(ILActive2) & vbTab & CStr(ILDeviceType2) & vbTab & ILDeviceID2 & vbTab & ILCondition2 & vbTab & _
        CStr(ILActive3) & vbTab & CStr(ILDeviceType3) & vbTab & ILDeviceID3 & vbTab & ILCondition3 & vbTab & _
        CStr(ILActive4) & vbTab & CStr(ILDeviceType4) & vbTab & ILDeviceID4 & vbTab & ILCondition4 & vbTab & _
        CStr(ILActive5) & vbTab & CStr(ILDeviceType5) & vbTab & ILDeviceID5 & vbTab & ILCondition5

    End Function

    Friend Sub UpdateDetails(ByVal DeviceID As String, ByVal SelectedType As Integer, ByVal RPCRef As Integer, _
     ByVal ILAndTF As Boolean, ByVal ILActiveChk1 As Boolean, ByVal ILDeviceTypes1 As Integer, ByVal ILDeviceIDs1 As String, ByVal ILConditions1 As String, _
     ByVal ILActiveChk2 As Boolean, ByVal ILDeviceTypes2 As Integer, ByVal ILDeviceIDs2 As String, ByVal ILConditions2 As String, _
     ByVal ILActiveChk3 As Boolean, ByVal ILDeviceTypes3 As Integer, ByVal ILDeviceIDs3 As String, ByVal ILConditions3 As String, _
     ByVal ILActiveChk4 As Boolean, ByVal ILDeviceTypes4 As Integer, ByVal ILDeviceIDs4 As String, ByVal ILConditions4 As String, _
     ByVal ILActiveChk5 As Boolean, ByVal ILDeviceTypes5 As Integer, ByVal ILDeviceIDs5 As String, ByVal ILConditions5 As String)

        'Called by GUI if user Edits Misc Output details
        'Changes everything But the x,y position of the MiscOutput

        'Update Device Identity Details
        ID = DeviceID
        MiscTypeCode = SelectedType
        RPCBit = RPCRef

        ' Same mapping as in New, and the two tables must be kept in step. Any other code keeps
        ' the previous symbol and type.
        Select Case SelectedType
            Case 0
                SymbolCode = 139
                Type = "LED"
            Case 1
                SymbolCode = 140
                Type = "LED"
            Case 2
                SymbolCode = 141
                Type = "LED"
            Case 3
                SymbolCode = 142
                Type = "LED"
            Case 4
                SymbolCode = 135
                Type = "Hidden"
        End Select

        'Update Other Data
        AndTF = ILAndTF
        ILActive1 = ILActiveChk1
        ILDeviceType1 = ILDeviceTypes1
        ILDeviceID1 = ILDeviceIDs1
        ILCondition1 = ILConditions1
        ILActive2 = ILActiveChk2
        ILDeviceType2 = ILDeviceTypes2
        ILDeviceID2 = ILDeviceIDs2
        ILCondition2 = ILConditions2
        ILActive3 = ILActiveChk3
        ILDeviceType3 = ILDeviceTypes3
        ILDeviceID3 = ILDeviceIDs3
        ILCondition3 = ILConditions3
        ILActive4 = ILActiveChk4
        ILDeviceType4 = ILDeviceTypes4
        ILDeviceID4 = ILDeviceIDs4
        ILCondition4 = ILConditions4
        ILActive5 = ILActiveChk5
        ILDeviceType5 = ILDeviceTypes5
        ILDeviceID5 = ILDeviceIDs5
        ILCondition5 = ILConditions5
    End Sub

    ''' <summary>
    ''' The value is stored as given, and the caller must supply a valid symbol code.
    ''' </summary>
    Public Sub ChangeSymbol(ByVal symbol As Integer)
        'Changes the symbol displayed for the Misc
        SymbolCode = symbol
    End Sub

    Public Function Validate() As Boolean
        'Returns true if all data entered for device is valid and OK

        Dim ConfigOK As Boolean = True


        ' ConfigOK holds True while all data is valid. Every check runs, so the user sees
        ' every message before False is returned.
        If ID = "" Then
            ConfigOK = False
            MessageBox.Show("No Device ID given - Please Enter One", mrcc)
        Else
            ' An ID already in the table is accepted only when it is registered at this device's
            ' current position, so the device does not clash with its own entry.
            If Data.CheckReference(ID) <> -1 Then
                Dim DeviceXY As Point = CType(Data.NameIndex(ID), Point)
                If (DeviceXY.X <> CurrentX) Or (DeviceXY.Y <> CurrentY) Then
                    ConfigOK = False
                    MessageBox.Show("Device ID " & ID & " is already in use - Please Choose Another", mrcc)
                End If
            End If
        End If

        ' An RPCBit of -1 means no hardware bit and is not checked.
        If RPCBit <> -1 Then
            If Data.ValidateRPCBit(RPCBit) = False Then ConfigOK = False
        End If

        'Evaluate Interlocking Conditions
        If ILActive1 And (ILDeviceType1 = -1 Or ILCondition1 = "" Or ILDeviceID1 = "") Then
            ConfigOK = False
            MessageBox.Show("Line 1: Active Conditions must have data entered", mrcc)
        End If

        If ILActive2 And (ILDeviceType2 = -1 Or ILCondition2 = "" Or ILDeviceID2 = "") Then
            ConfigOK = False
            MessageBox.Show("Line 2: Active Conditions must have data entered", mrcc)
        End If

        If ILActive3 And (ILDeviceType3 = -1 Or ILCondition3 = "" Or ILDeviceID3 = "") Then
            ConfigOK = False
            MessageBox.Show("Line 3: Active Conditions must have data entered", mrcc)
        End If

        If ILActive4 And (ILDeviceType4 = -1 Or ILCondition4 = "" Or ILDeviceID4 = "") Then
            ConfigOK = False
            MessageBox.Show("Line 4: Active Conditions must have data entered", mrcc)
        End If

        If ILActive5 And (ILDeviceType5 = -1 Or ILCondition5 = "" Or ILDeviceID5 = "") Then
            ConfigOK = False
            MessageBox.Show("Line 5: Active Conditions must have data entered", mrcc)
        End If

        ' Inactive lines are checked as well, but a line with no type or no condition passes, so a
        ' blank line never fails.
        If CheckConditionValid(ILDeviceType1, ILCondition1) = False Then
            ConfigOK = False
        End If

        If CheckConditionValid(ILDeviceType2, ILCondition2) = False Then
            ConfigOK = False
        End If

        If CheckConditionValid(ILDeviceType3, ILCondition3) = False Then
            ConfigOK = False
        End If
        If CheckConditionValid(ILDeviceType4, ILCondition4) = False Then
            ConfigOK = False
        End If
        If CheckConditionValid(ILDeviceType5, ILCondition5) = False Then
            ConfigOK = False
        End If

        Return ConfigOK
    End Function

    ''' <summary>
    ''' The accepted strings must stay in step with the ones EvaluateCondition compares. A condition
    ''' accepted here but missing there would always evaluate False.
    ''' </summary>
    Private Function CheckConditionValid(ByVal Type As Integer, ByVal Condition As String) As Boolean
        'Return true is the Condition Is valid for this device type

        Dim OK As Boolean = True

        If (Type <> -1) And (Condition <> "") Then

            Select Case Type
                Case DeviceType.Signal2
                    If Condition = "Not Red" Or Condition = "Red" Or Condition = "Green" Then
                    Else
                        OK = False
                    End If

                Case DeviceType.Signal3 ' Low Control Signal
                    If Condition = "Not Red" Or Condition = "Red" Or Condition = "Yellow" Or Condition = "Green" Then
                    Else
                        OK = False
                    End If

                Case DeviceType.Signal4 ' Low Control Signal
                    If Condition = "Not Red" Or Condition = "Red" Or Condition = "Yellow" Or Condition = "Double Yellow" Or Condition = "Green" Then
                    Else
                        OK = False
                    End If

                Case DeviceType.Shunt
                    If Condition = "Not Red" Or Condition = "Stop" Or Condition = "Proceed" Then
                    Else
                        OK = False
                    End If

                Case 15  'route
                    If Condition = "Set" Or Condition = "Not Set" Or Condition = "Tracks Clear" Or Condition = "Tracks Occupied" Then
                    Else
                        OK = False
                    End If

                Case DeviceType.Points
                    If Condition = "Normal" Or Condition = "Reverse" Then
                    Else
                        OK = False
                    End If

                Case DeviceType.TrackSection
                    If Condition = "Occupied" Or Condition = "Clear" Then
                    Else
                        OK = False
                    End If

                Case DeviceType.Misc
                    If Condition = "True" Or Condition = "False" Then
                    Else
                        OK = False
                    End If

                ' The message after the Select is also shown, so an unknown type gives two
                ' messages.
                Case Else
                    MessageBox.Show("Error - Invalid Type", mrcc)
                    OK = False
            End Select

        End If

        ' GetDeviceTypeStr returns an empty string for a type it does not list.
        If OK = False Then MessageBox.Show("Error - " & GetDeviceTypeStr(Type) & " can not be " & Condition, mrcc)

        Return OK
    End Function

    ''' <summary>
    ''' Returns an empty string when every active line refers to an existing device. Each missing
    ''' device adds one line ending in a new line.
    ''' </summary>
    Public Function ValidateILData() As String
        'Return string of devices that don't exist to show to user

        Dim MessageString As String = ""

        MessageString = MessageString & CheckLineValid(ILActive1, ILDeviceType1, ILDeviceID1)
        MessageString = MessageString & CheckLineValid(ILActive2, ILDeviceType2, ILDeviceID2)
        MessageString = MessageString & CheckLineValid(ILActive3, ILDeviceType3, ILDeviceID3)
        MessageString = MessageString & CheckLineValid(ILActive4, ILDeviceType4, ILDeviceID4)
        MessageString = MessageString & CheckLineValid(ILActive5, ILDeviceType5, ILDeviceID5)

        Return MessageString
    End Function

    Private Function CheckLineValid(ByVal CheckTF As Boolean, ByVal DevType As Integer, ByVal DeviceID As String) As String

        'Checks whether the Device referred to in an interlocking condition exists
        'returns a message line if the Device Doesn't Exist, otherwise an empty string
        Dim FoundType As Integer

        Dim MessageString As String = ""

        If CheckTF = True Then

            ' Routes are looked up by CheckRouteExists, not by reference code.
            If DevType = 15 Then 'it's a route
                If Data.CheckRouteExists(DeviceID) = False Then
                    MessageString = MessageString & "Misc Output " & ID & ", Route " & DeviceID & " Does Not Exist" & vbNewLine
                End If

            Else

                ' CheckReference returns -1 for an unknown ID, which never equals a device type,
                ' so a missing device always gives a message.
                FoundType = Data.CheckReference(DeviceID)
                If (DevType <> FoundType) Then
                    ' For a Misc line a misc output is accepted as well as a misc input.
                    If ((FoundType = DeviceType.MiscOP) And (DevType = DeviceType.Misc)) = False Then
                        'Not Found in Misc As we are checking for Misc reference
                        MessageString = MessageString & "Misc Output " & ID & ", " & GetDeviceTypeStr(DevType) & " " & DeviceID & " Does Not Exist" & vbNewLine
                    End If
                End If
            End If

        End If

        Return MessageString
    End Function

    Private Function GetDeviceTypeStr(ByVal DevType As Integer) As String
        'Converts DeviceType integer to string

        Dim TypeStr As String = ""

        Select Case DevType
            Case DeviceType.Shunt
                TypeStr = "Shunt Signal"
            Case DeviceType.Signal2
                TypeStr = "2 Aspect Signal"
            Case DeviceType.Signal3
                TypeStr = "3 Aspect Signal"
            Case DeviceType.Signal4
                TypeStr = "4 Aspect Signal"
            Case DeviceType.Points
                TypeStr = "Point"
            Case DeviceType.TrackSection
                TypeStr = "Track Section"
            Case DeviceType.Misc
                TypeStr = "Misc Device"
            Case 15
                TypeStr = "Route"
        End Select

        Return TypeStr
    End Function

    Private Property Misc_State() As Boolean Implements DisplayLimits.IMisc.State
        'Procedure used to Toggle the state of the Misc Output

        Get
            Return State
        End Get
        Set(ByVal value As Boolean)
            ' The symbol moves by 4 and the hardware bit is driven only when the state really
            ' changes, so setting the same value again leaves display and hardware alone. Example:
            ' an LED of type code 1 shows symbol 140 when off and 144 when on.
            If value And Not State Then 'We are moving from Off To On
                ' In Mode 2 a Hidden output keeps its symbol, and only its hardware bit follows
                ' the state.
                If Not ((Mode = 2) And (Type = "Hidden")) Then
                    Me.ChangeSymbol(SymbolCode + 4)
                    GUI.UpdateDisplay(X_Pos, Y_Pos)
                End If

                ' An RPCBit of -1 means there is no hardware bit, so only the display follows the
                ' state.
                If Not (RPCBit = -1) Then 'there is an RPC for this device
                    HW.SetBit(RPCBit)
                End If

            ElseIf Not value And State Then 'We are moving from On to Off
                If Not ((Mode = 2) And (Type = "Hidden")) Then
                    Me.ChangeSymbol(SymbolCode - 4)
                    GUI.UpdateDisplay(X_Pos, Y_Pos)
                End If

                If Not (RPCBit = -1) Then 'there is an RPC for this device
                    HW.ClearBit(RPCBit)
                End If
            End If

            'Set to new state
            State = value

        End Set

    End Property

    ''' <summary>
    ''' While the output is on, this includes the +4 offset.
    ''' </summary>
    ReadOnly Property Symbol() As Integer
        'read only property which returns the Symbol for the MiscOutput (turned ON or OFF)

        Get
            Return SymbolCode
        End Get
    End Property

    ReadOnly Property MiscType() As String
        'read only property that returns the "device type" of the MiscOutput
        'either "LED" or "Hidden"

        Get
            Return Type
        End Get
    End Property

    ''' <summary>
    ''' This is the code given to New or UpdateDetails, not the symbol, and it is what SaveData
    ''' writes.
    ''' </summary>
    ReadOnly Property TypeCode() As Integer
        'read only property that returns the code for the MiscOutput in the list: for saving
        Get
            Return MiscTypeCode
        End Get
    End Property

    Private ReadOnly Property Misc_ID() As String Implements DisplayLimits.IMisc.ID
        'read only property that returns the MiscOutput's Device ID (used to reference misc from other classes)
        Get
            Return ID
        End Get
    End Property

    Public ReadOnly Property RPCRef() As Integer
        'Read only property which returns the MiscOutput's Hardware bit Reference
        Get
            Return RPCBit
        End Get
    End Property

    Public ReadOnly Property ILAndTF() As Boolean
        'Read Only Property - returns state of AND checkbox in Interlocking Tab
        Get
            Return AndTF
        End Get
    End Property
#Region "Interlock Properties"
    Public ReadOnly Property ILActiveChks1() As Boolean
        'Read Only Property - returns state of Active Checkbox in Interlocking Tab
        Get
            Return ILActive1
        End Get
    End Property
    Public ReadOnly Property ILDeviceTypes1() As Integer
        'Read Only Property - returns state of Device Type Dropdown in Interlocking Tab
        Get
            Return ILDeviceType1
        End Get
    End Property
    Public ReadOnly Property ILDeviceIDs1() As String
        'Read Only Property - returns state of Device ID field in Interlocking Tab
        Get
            Return ILDeviceID1
        End Get
    End Property
    Public ReadOnly Property ILConditions1() As String
        'Read Only Property - returns state of Condition Dropdown in Interlocking Tab
        Get
            Return ILCondition1
        End Get
    End Property

    Public ReadOnly Property ILActiveChks2() As Boolean
        'Read Only Property - returns state of Active Checkbox in Interlocking Tab
        Get
            Return ILActive2
        End Get
    End Property
    Public ReadOnly Property ILDeviceTypes2() As Integer
        'Read Only Property - returns state of Device Type Dropdown in Interlocking Tab
        Get
            Return ILDeviceType2
        End Get
    End Property
    Public ReadOnly Property ILDeviceIDs2() As String
        'Read Only Property - returns state of Device ID field in Interlocking Tab
        Get
            Return ILDeviceID2
        End Get
    End Property
    Public ReadOnly Property ILConditions2() As String
        'Read Only Property - returns state of Condition Dropdown in Interlocking Tab
        Get
            Return ILCondition2
        End Get
    End Property

    Public ReadOnly Property ILActiveChks3() As Boolean
        'Read Only Property - returns state of Active Checkbox in Interlocking Tab
        Get
            Return ILActive3
        End Get
    End Property
    Public ReadOnly Property ILDeviceTypes3() As Integer
        'Read Only Property - returns state of Device Type Dropdown in Interlocking Tab
        Get
            Return ILDeviceType3
        End Get
    End Property
    Public ReadOnly Property ILDeviceIDs3() As String
        'Read Only Property - returns state of Device ID field in Interlocking Tab
        Get
            Return ILDeviceID3
        End Get
    End Property
    Public ReadOnly Property ILConditions3() As String
        'Read Only Property - returns state of Condition Dropdown in Interlocking Tab
        Get
            Return ILCondition3
        End Get
    End Property

    Public ReadOnly Property ILActiveChks4() As Boolean
        'Read Only Property - returns state of Active Checkbox in Interlocking Tab
        Get
            Return ILActive4
        End Get
    End Property
    Public ReadOnly Property ILDeviceTypes4() As Integer
        'Read Only Property - returns state of Device Type Dropdown in Interlocking Tab
        Get
            Return ILDeviceType4
        End Get
    End Property
    Public ReadOnly Property ILDeviceIDs4() As String
        'Read Only Property - returns state of Device ID field in Interlocking Tab
        Get
            Return ILDeviceID4
        End Get
    End Property
    Public ReadOnly Property ILConditions4() As String
        'Read Only Property - returns state of Condition Dropdown in Interlocking Tab
        Get
            Return ILCondition4
        End Get
    End Property

    Public ReadOnly Property ILActiveChks5() As Boolean
        'Read Only Property - returns state of Active Checkbox in Interlocking Tab
        Get
            Return ILActive5
        End Get
    End Property
    Public ReadOnly Property ILDeviceTypes5() As Integer
        'Read Only Property - returns state of Device Type Dropdown in Interlocking Tab
        Get
            Return ILDeviceType5
        End Get
    End Property
    Public ReadOnly Property ILDeviceIDs5() As String
        'Read Only Property - returns state of Device ID field in Interlocking Tab
        Get
            Return ILDeviceID5
        End Get
    End Property
    Public ReadOnly Property ILConditions5() As String
        'Read Only Property - returns state of Condition Dropdown in Interlocking Tab
        Get
            Return ILCondition5
        End Get
    End Property
#End Region

    Public Sub Update() Implements DisplayLimits.IMisc.Update
        'Procedure called from interlocking class. 
        'Data is evaluated to see if Misc Can be turned on or Off

        Dim NewState As Boolean = False

        ' The field State changes only through Misc_State at the end. In AND mode the result starts True, so with no active lines the
        ' output turns on. In OR mode it starts False, so with no active lines it stays off.
        If AndTF = True Then
            NewState = True
            ' VB And does not short-circuit, so every active line is still evaluated after the
            ' result is already False.
            If ILActive1 = True Then NewState = NewState And EvaluateCondition(ILDeviceType1, ILDeviceID1, ILCondition1)
            If ILActive2 = True Then NewState = NewState And EvaluateCondition(ILDeviceType2, ILDeviceID2, ILCondition2)
            If ILActive3 = True Then NewState = NewState And EvaluateCondition(ILDeviceType3, ILDeviceID3, ILCondition3)
            If ILActive4 = True Then NewState = NewState And EvaluateCondition(ILDeviceType4, ILDeviceID4, ILCondition4)
            If ILActive5 = True Then NewState = NewState And EvaluateCondition(ILDeviceType5, ILDeviceID5, ILCondition5)
        Else
            ' Or does not short-circuit either, so every active line is evaluated after the result
            ' is already True.
            If ILActive1 = True Then NewState = NewState Or EvaluateCondition(ILDeviceType1, ILDeviceID1, ILCondition1)
            If ILActive2 = True Then NewState = NewState Or EvaluateCondition(ILDeviceType2, ILDeviceID2, ILCondition2)
            If ILActive3 = True Then NewState = NewState Or EvaluateCondition(ILDeviceType3, ILDeviceID3, ILCondition3)
            If ILActive4 = True Then NewState = NewState Or EvaluateCondition(ILDeviceType4, ILDeviceID4, ILCondition4)
            If ILActive5 = True Then NewState = NewState Or EvaluateCondition(ILDeviceType5, ILDeviceID5, ILCondition5)
        End If

        ' Assigning through the property rather than the field is what moves the symbol and drives
        ' the hardware bit.
        Misc_State = NewState

    End Sub

    ''' <summary>
    ''' Returns False for a device type or condition it does not handle. The condition strings here
    ''' must match those accepted by CheckConditionValid.
    ''' </summary>
    Private Function EvaluateCondition(ByVal DevType As Integer, ByVal DevID As String, ByVal LineCond As String) As Boolean
        'Function to evaluate The Condition of the positions stated for the misc
        'Returns true if this line evaluates true

        'Misc is on / off
        '< OFF if false >

        Dim TF As Boolean = False
        Dim AspectStatus As Integer = 0

        Select Case DevType

            Case DeviceType.Shunt

                ' DirectCast needs the named device to be of this signal class, so an ID of
                ' another kind throws here. Aspect codes used below are 0 red or stop, 1 yellow or
                ' proceed, 2 double yellow and 3 green.
                AspectStatus = DirectCast(Data.GetByName(DevID), SignalShunt).SigAspect

                ' A condition string not listed leaves the line False.
                Select Case LineCond
                    Case "Not Red"
                        If AspectStatus <> 0 Then TF = True
                    Case "Stop"
                        If AspectStatus = 0 Then TF = True
                    Case "Proceed"
                        If AspectStatus = 1 Then TF = True
                End Select

            Case DeviceType.Signal2

                ' Green on a 2 aspect signal is code 3, the same code as on 3 and 4 aspect
                ' signals.
                AspectStatus = DirectCast(Data.GetByName(DevID), Signal2Aspect).SigAspect

                Select Case LineCond
                    Case "Not Red"
                        If AspectStatus <> 0 Then TF = True
                    Case "Red"
                        If AspectStatus = 0 Then TF = True
                    Case "Green"
                        If AspectStatus = 3 Then TF = True
                End Select

            Case DeviceType.Signal3 ' Low Control Signal

                AspectStatus = DirectCast(Data.GetByName(DevID), Signal3Aspect).SigAspect

                Select Case LineCond
                    Case "Not Red"
                        If AspectStatus <> 0 Then TF = True
                    Case "Red"
                        If AspectStatus = 0 Then TF = True
                    Case "Yellow"
                        If AspectStatus = 1 Then TF = True
                    Case "Green"
                        If AspectStatus = 3 Then TF = True
                End Select

            Case DeviceType.Signal4 ' Low Control Signal

                AspectStatus = DirectCast(Data.GetByName(DevID), Signal4Aspect).SigAspect

                Select Case LineCond
                    Case "Not Red"
                        If AspectStatus <> 0 Then TF = True
                    Case "Red"
                        If AspectStatus = 0 Then TF = True
                    Case "Yellow"
                        If AspectStatus = 1 Then TF = True
                    Case "Double Yellow"
                        If AspectStatus = 2 Then TF = True
                    Case "Green"
                        If AspectStatus = 3 Then TF = True
                End Select

            Case DeviceType.Points

                ' Only the first letter of the condition is compared, "N" for Normal and "R" for
                ' Reverse, so Position must hold that letter.
                If Left(LineCond, 1) = Data.GetPoint(DevID).Position Then
                    TF = True
                End If

            Case DeviceType.TrackSection ' Can Be Occupied Or Clear
                ' Any condition other than "Clear" is treated as "Occupied".
                TF = Data.GetTKSection(DevID).TOcc

                If LineCond = "Clear" Then
                    TF = Not TF
                End If

            Case DeviceType.Misc ' Can be On Or Off
                ' Any condition other than "False" is treated as "True".
                TF = Data.GetMiscState(DevID)
                If LineCond = "False" Then
                    TF = Not TF
                End If

            Case 15 'Route Can be Active or set or track occupied

                Select Case LineCond
                    Case "Set"
                        TF = Data.GetRoute(DevID).USet
                    Case "Not Set"
                        TF = Not Data.GetRoute(DevID).USet
                    Case "Tracks Clear"
                        TF = Data.GetRoute(DevID).TracksClear
                    Case "Tracks Occupied"
                        TF = Not Data.GetRoute(DevID).TracksClear
                End Select

        End Select

        Return TF
    End Function

    ''' <summary>
    ''' An output that is on is turned off through Misc_State first, which lowers its symbol and
    ''' clears its hardware bit. An LED symbol then goes up by 4, the same offset the On symbol
    ''' uses, and a Hidden output shows 135.
    ''' </summary>
    Public Sub EnterDesignMode() Implements DisplayLimits.IMisc.EnterDesignMode

        'Set state to false which means symbol will be displayed
        Misc_State = False

        If Type = "LED" Then
            'If there Is a symbol change it to the compact view
            ChangeSymbol(SymbolCode + 4)  'Symbols will be 4 larger or "OFF" symbol if OFF size
            GUI.UpdateDisplay(X_Pos, Y_Pos)
        End If

        If Type = "Hidden" Then
            'if there is a symbol, change it to the compact view
            ChangeSymbol(135)
            GUI.UpdateDisplay(X_Pos, Y_Pos)
        End If

    End Sub

    ''' <summary>
    ''' Each call takes 4 off an LED symbol in Mode 0, so it relies on the symbol being raised by 4
    ''' beforehand. An output still on from Operate Mode is turned off through Misc_State.
    ''' </summary>
    Public Sub EnterTestMode() Implements DisplayLimits.IMisc.EnterTestMode

        'Change symbol back to normal size
        If Mode = 0 Then
            If Type = "LED" Then
                ChangeSymbol(SymbolCode - 4)  'Symbols will be 4 larger or "OFF" symbol if OFF size
                GUI.UpdateDisplay(X_Pos, Y_Pos)
            End If
        End If

        'Set state to false which means symbol will be displayed
        Misc_State = False

        If Mode = 2 Then
            If Type = "Hidden" Then
                'if there is a symbol, change it to the compact view
                ChangeSymbol(135)
                GUI.UpdateDisplay(X_Pos, Y_Pos)
            End If
        End If

    End Sub

    ''' <summary>
    ''' A Hidden output shows 156 here, not the 135 used in the other modes. An output still on
    ''' from Test Mode is turned off through Misc_State, with its hardware bit.
    ''' </summary>
    Public Sub EnterOperateMode() Implements DisplayLimits.IMisc.EnterOperateMode

        'Set state to false which means symbol will be displayed
        Misc_State = False

        If Type = "LED" And Mode = 0 Then
            'If there Is a symbol change it to the compact view
            ChangeSymbol(SymbolCode - 4)  'Symbols will be 4 larger or "OFF" symbol if OFF size
            GUI.UpdateDisplay(X_Pos, Y_Pos)
        End If

        If Type = "Hidden" Then
            'if there is a symbol, change it to the compact view
            ChangeSymbol(156)
            GUI.UpdateDisplay(X_Pos, Y_Pos)
        End If

    End Sub

End Class
