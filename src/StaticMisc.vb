Option Strict On
Option Explicit On 
''' <summary>
''' Panel device whose symbol and type string come from a type code from 0 to 10: 0 Switch, 1 to
''' 4 Control, 5 to 8 LED, 9 Auto, 10 Hidden.
''' </summary>
Public Class StaticMisc
    Inherits ScreenElements
    Implements DisplayLimits.IMisc

    '                       SYMBOL LIST FOR MISCS
    '                           133 : Switch - Not Thrown
    '                           134 : Switch - Thrown
    '                           135 : Control - Not Set
    '                           136 : Control - Not Set
    '                           137 : Control - Not Set
    '                           138 : Control - Set
    '                           139 : LED - Off
    '                           140 : LED - Off
    '                           141 : LED - Off
    '                           142 : LED - Off
    '                           143 : LED - On
    '                           144 : LED - On
    '                           145 : LED - On
    '                           146 : AUTO Button
    '                           147 : AUTO Button
    '                           148 : AUTO Button
    '                           149 : AUTO Button
    '                           150 : AUTO Button ON
    '                           151 : AUTO Button ON
    '                           152 : AUTO Button ON
    '                           153 : AUTO Button ON
    '                           156 : Control - Not Set
    '                           157 : Control - Not Set
    '                           158 : Control - Not Set
    '                           159 : Control - Set

    Private ID As String = ""             'Object Name
    ''' <summary>
    ''' Only the IMisc_State setter moves the symbol and drives the relay. Assigning this field
    ''' directly inside the class does neither.
    ''' </summary>
    Private State As Boolean = False      'Object State (In Use? TRUE/FALSE)
    Private Type As String = "Hidden"     'Type Of Misc
    Private MiscTypeCode As Integer       'The variable used outside the class.
    Private SymbolCode As Integer = 133   'Symbol (Def: 'Not in Use' Switch) to be drawn on the Display Panel
    Private RPCBit As Integer = -1        'Reference to the RPCBit (-1 = No Reference)

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal DeviceID As String, ByVal SelectedType As Integer, _
      ByVal RPCRef As Integer)
        'Called with the Creation of a production run Misc Device
        MyBase.new(x, y)        'Call the New Subroutine from class ScreenElements to set the coordinates of the Device.
        ID = DeviceID          'Sets the Device ID
        MiscTypeCode = SelectedType
        RPCBit = RPCRef    'Sets the RPC Reference Bit if one is already in use

        ' A type code outside 0 to 10 matches no case, so the field defaults (symbol 133, type
        ' "Hidden") are kept.
        Select Case SelectedType
            Case 0
                SymbolCode = 133
                Type = "Switch"
            Case 1
                SymbolCode = 135
                Type = "Control"
            Case 2
                SymbolCode = 136
                Type = "Control"
            Case 3
                SymbolCode = 137
                Type = "Control"
            Case 4
                SymbolCode = 138
                Type = "Control"
            Case 5
                SymbolCode = 139
                Type = "LED"
            Case 6
                SymbolCode = 140
                Type = "LED"
            Case 7
                SymbolCode = 141
                Type = "LED"
            Case 8
                SymbolCode = 142
                Type = "LED"
            Case 9
                SymbolCode = 146
                Type = "Auto"
            Case 10
                SymbolCode = 135
                Type = "Hidden"
        End Select
    End Sub

    Public Function SaveData() As String
        'Constructs and returns a tab-delimited string containing the object's attributes to the file.
        ' Only the position, ID, type code and RPC bit are written. The symbol and type string
        ' are derived from the type code by the constructor.
        Return CStr(X_Pos) & vbTab & CStr(Y_Pos) & vbTab & ID & vbTab & CStr(MiscTypeCode) & vbTab & CStr(RPCBit)
    End Function

    Friend Sub UpdateDetails(ByVal DeviceID As String, ByVal SelectedType As Integer, _
      ByVal RPCRef As Integer)
        'Called by Clicking the Save Button on the frmInsertMisc Dialog - Updates the Device Details.
        ID = DeviceID                'Device ID
        MiscTypeCode = SelectedType  'Misc Type
        RPCBit = RPCRef         'Update the RPC Reference

        ' Must stay in step with the constructor's table. Here an unknown code keeps the
        ' previous symbol and type instead of the defaults.
        Select Case SelectedType
            Case 0
                SymbolCode = 133
                Type = "Switch"
            Case 1
                SymbolCode = 135
                Type = "Control"
            Case 2
                SymbolCode = 136
                Type = "Control"
            Case 3
                SymbolCode = 137
                Type = "Control"
            Case 4
                SymbolCode = 138
                Type = "Control"
            Case 5
                SymbolCode = 139
                Type = "LED"
            Case 6
                SymbolCode = 140
                Type = "LED"
            Case 7
                SymbolCode = 141
                Type = "LED"
            Case 8
                SymbolCode = 142
                Type = "LED"
            Case 9
                SymbolCode = 146
                Type = "Auto"
            Case 10
                SymbolCode = 135
                Type = "Hidden"
        End Select
    End Sub

    Public Sub ChangeSymbol(ByVal symbol As Integer)
        SymbolCode = symbol
    End Sub

    Public Function Validate() As Boolean
        'Perform some validation checks on the data to screen invalid entries - Is called from the Create Function only, as changes
        'to the data should be unrestricted for the user, no matter how illogical.
        ' 1 : No ID - invalid
        ' 2 : Existing Misc at location
        ' 3 : Auto Button MUST follow the Standard convention of 'SigNo Auto'
        '       and had to have the Referenced Signal ID present too.
        ' 4 : Hidden and Ext LED MUST have an RPC Reference
        ' 5 : RPC Reference Check - See Screen Elements

        Dim ConfigOK As Boolean = True
        'Check 1:
        If ID = "" Then
            ConfigOK = False
            MessageBox.Show("No Device ID given - Please Enter One", Startup.mrcc)
        Else
            'Check 2:
            Dim FoundType As Integer = Startup.Data.CheckReference(ID) 'Scan to ensure that the ID isn't already in Use
            ' An ID already in use is accepted only when that device sits at
            ' DisplayLimits.CurrentX/CurrentY. This lets a device be re-saved under its own
            ' ID.
            If FoundType <> -1 Then 'There is an existing device with the same ID
                'Check to see that the Device isn't in the same location as the new device - This allows the ID to be unchanged
                Dim aPoint As Point = CType(Startup.Data.NameIndex(ID), Point) 'Get the location of the Device with same ID
                If aPoint.X <> DisplayLimits.CurrentX Or aPoint.Y <> DisplayLimits.CurrentY Then
                    ConfigOK = False 'Not the same location as the Device already at that location with that ID
                    MessageBox.Show("Device ID " & ID & " is already in use - Please Choose Another", Startup.mrcc)
                Else
                    'Misc is the same as the current Misc - No action needs to be taken
                End If
            End If

            'Check 3:
            If Type = "Auto" Then
                'Auto Buttons MUST be of the form SigNo Auto
                If Len(ID) < 5 Then ' as its too short to contain Signal ID and 'Auto'
                    ConfigOK = False
                    MessageBox.Show("Device ID " & ID & " : Auto Button IDs must be in the form 'SigNo Auto'", Startup.mrcc)
                Else
                    ' The last five characters must be " Auto", including the leading space,
                    ' for example "12 Auto".
                    If Microsoft.VisualBasic.Right(ID, 5) <> " Auto" Then
                        ConfigOK = False
                        MessageBox.Show("Device ID " & ID & " : Auto Button IDs must be in the form 'SigNo Auto'", Startup.mrcc)
                    Else
                        'Check that the Remainder is a Signal
                        If Startup.Data.CheckReference(Microsoft.VisualBasic.Left(ID, Len(ID) - Len(" Auto"))) > DeviceType.Signal4 _
                        Or Startup.Data.CheckReference(Microsoft.VisualBasic.Left(ID, Len(ID) - Len(" Auto"))) = -1 Then
                            ConfigOK = False
                            MessageBox.Show("Device ID " & ID & " : Auto Button's Referenced Signal ID doesn't exist as a Signal", Startup.mrcc)
                        End If
                    End If
                End If
            End If
        End If
        'Check 4:
        If RPCBit < 0 Then
            'No RPC Reference
            If MiscTypeCode = 10 Then
                ConfigOK = False
                MessageBox.Show("Hidden Misc Devices MUST have an RPC Reference", Startup.mrcc)
            ElseIf MiscTypeCode > 4 And MiscTypeCode < 9 Then
                ConfigOK = False
                MessageBox.Show("Input LEDs MUST have an RPC Reference", Startup.mrcc)
            End If
        Else
            ' Codes 5 to 8 and 10 need a relay bit, and code 9 must not have one. Codes 0 to 4
            ' may have one or not.
            If MiscTypeCode = 9 Then
                ConfigOK = False
                MessageBox.Show("Auto Buttons are NOT allowed to have an RPC Reference", Startup.mrcc)
            Else
                'Check 5:
                If Startup.Data.ValidateRPCBit(RPCBit) = False Then ConfigOK = False 'See Screen Display
            End If
        End If

        Return ConfigOK
    End Function

    ''' <summary>
    ''' The symbol moves only on a real change of value, so repeated sets cannot make it drift.
    ''' Switch and Auto move by 1; Control, LED and Hidden move by 4. For example, Switch 133
    ''' becomes 134 when set True.
    ''' </summary>
    Private Property IMisc_State() As Boolean Implements DisplayLimits.IMisc.State
        Get
            Return Me.State
        End Get
        Set(ByVal Value As Boolean) 'False = ON/True = Off
            'If From On To Off, change the Symbol such that the Central Object Disappears
            'If From Off To On, change the symbol such that the Central Object appears
            If Value = True And Me.State = False Then 'Central Object Now Disappears
                Select Case Type
                    Case "Switch", "Auto"
                        Me.ChangeSymbol(Me.SymbolCode + 1)
                        Startup.GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
                    Case "Control", "LED", "Hidden"
                        'Control States do not affect their symbol during ABOVE CREATION - They are displayed on and then change back
                        If Not (Me.Type = "Hidden" And Startup.Mode = 2) Then
                            ' In Mode 2 a Hidden device keeps its symbol, but its state still
                            ' changes.
                            Me.ChangeSymbol(Me.SymbolCode + 4)
                            Startup.GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
                        End If
                End Select
                ' Only Switch and Control drive a relay. LED and Hidden are inputs read in
                ' Update.
                If (Type = "Switch" Or Type = "Control") And RPCBit <> -1 Then Startup.HW.SetBit(RPCBit)
                'Type : Hidden, LED_Input  - No Change
            Else
                If Value = False And Me.State = True Then 'Central Object Now Appears
                    Select Case Type
                        Case "Switch", "Auto"
                            Me.ChangeSymbol(Me.SymbolCode - 1)
                            Startup.GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos)
                        Case "Control", "LED", "Hidden"
                            'Control States do not affect their symbol during ABOVE CREATION - They are displayed on and then change back
                            If Not (Me.Type = "Hidden" And Startup.Mode = 2) Then
                                Me.ChangeSymbol(Me.SymbolCode - 4)
                                Startup.GUI.UpdateDisplay(Me.X_Pos, Me.Y_Pos) 'Force redraw to ensure central object not present in Misc screen
                            End If
                    End Select
                End If
                If (Type = "Switch" Or Type = "Control") And RPCBit <> -1 Then Startup.HW.ClearBit(RPCBit)
            End If
            Me.State = Value
        End Set
    End Property

    Public ReadOnly Property Symbol() As Integer
        Get
            Return Me.SymbolCode
        End Get
    End Property

    Public ReadOnly Property MiscType() As String
        Get
            Return Me.Type
        End Get
    End Property

    Public ReadOnly Property TypeCode() As Integer
        Get
            Return Me.MiscTypeCode
        End Get
    End Property

    Private ReadOnly Property IMisc_ID() As String Implements DisplayLimits.IMisc.ID
        Get
            Return Me.ID
        End Get
    End Property

    Public ReadOnly Property RPCRef() As Integer
        'Returns the Device's RPCBit
        Get
            Return Me.RPCBit
        End Get
    End Property

    ''' <summary>
    ''' Relay inputs are active low, so a reading of 1 means off and State becomes False. The
    ''' state goes through IMisc_State, so the symbol follows it.
    ''' </summary>
    Public Sub Update() Implements DisplayLimits.IMisc.Update
        'Called by each processing pass, and updates the state of the Event if appropriate
        If (Me.Type = "Hidden" Or Me.Type = "LED") AndAlso Me.RPCBit <> -1 Then 'Only Specify Hidden Misc or LED Inputs
            If Startup.HW.ReadBit(Me.RPCBit) = 1 Then 'Switched OFF (RPC's have inverted logic)
                IMisc_State = False
            Else
                IMisc_State = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty return means the click succeeded; otherwise it holds the reason to show the
    ''' user.
    ''' </summary>
    Public Function SetMisc() As String
        'Called by Clicking a Symbol - All three types have commands required when clicked
        'Hidden, Switch, Auto, Control, LED_IP

        Dim Message As String = ""
        Select Case Me.Type
            ' In Mode 1 a click simulates the input going on (False, matching the active-low
            ' reading). In any other mode the click does nothing.
            Case "Hidden", "LED"
                'Hidden State Misc are set on Screen at the start
                'LEDs only change state in response to a hardware change (Committed - State = Going On)
                'Only allowed to 'set' a hidden/LED device clicking if in design mode, allowing the user to turn on/off a device
                'used for testing purposes. Once in a different mode, the device CANNOT be operated.
                If Startup.Mode = 1 And Not Me.RPCBit = -1 Then Startup.HW.SimulateInput(Me.RPCBit, False)
            Case "Auto" 'Auto Button Pressed

                'This only checks the Button is allowed occur. Only when a signal is ON, can the OK button figure in an auto
                'It also checks whether the Auto Button is in Main, IL or Automatic and if it is part of the Route Set

                ' If Type of Auto is in Main or IL or Auto, whether the Auto Button is allowed to be pressed is determined
                'by a series of conditions that occur in Main, as the Route Setting procedure is unique. If the Signal has not
                'been locked in the same mode, it may not be pressed, unless it is an automatic button
                ' Relies on the ID ending in " Auto" as Validate requires. Removing five
                ' characters from "12 Auto" leaves signal "12".
                Dim SigID As String = Microsoft.VisualBasic.Left(ID, Len(ID) - Len(" Auto")) 'Get the Signal ID
                If Startup.Data.IsRouteSetFromSig(SigID) Then
                    'Route has been set
                    IMisc_State = True 'Turn the Button ON
                Else
                    Message = "Unable to Set " & ID & " : Route must be set first"
                End If
            Case Else
                IMisc_State = True 'Turn the Button ON
        End Select
        Return Message
    End Function

    Public Sub CancelMisc()
        'Cancel Button Reverts the State of the Button to OFF and does not initiate a further Event
        Select Case Type
            Case "Hidden", "LED"
                ' Reverses the simulated input from SetMisc (True reads as off).
                If Startup.Mode = 1 And RPCBit <> -1 Then Startup.HW.SimulateInput(Me.RPCBit, True)
            Case Else
                IMisc_State = False 'Set the Button to OFF
        End Select
    End Sub

    ''' <summary>
    ''' The +4 applied to LEDs here is undone by EnterTestMode or EnterOperateMode only when
    ''' they run while Mode is still 0.
    ''' </summary>
    Public Sub EnterDesignMode() Implements DisplayLimits.IMisc.EnterDesignMode
        IMisc_State = False
        If Type = "LED" Then
            ChangeSymbol(SymbolCode + 4)
            Startup.GUI.UpdateDisplay(X_Pos, Y_Pos)
        End If
        If Type = "Hidden" Then
            ' Hidden devices get a fixed symbol rather than an offset: 135 in design and test,
            ' 156 in operate. Their previous symbol therefore does not matter.
            ChangeSymbol(135)
            Startup.GUI.UpdateDisplay(X_Pos, Y_Pos)
        End If
    End Sub

    Public Sub EnterTestMode() Implements DisplayLimits.IMisc.EnterTestMode
        If Startup.Mode = 0 Then
            If Type = "LED" Then
                ChangeSymbol(SymbolCode - 4)
                Startup.GUI.UpdateDisplay(X_Pos, Y_Pos)
            End If
            IMisc_State = False
        Else
            IMisc_State = False
            If Type = "Hidden" Then
                ChangeSymbol(135)
                Startup.GUI.UpdateDisplay(X_Pos, Y_Pos)
            End If
        End If
    End Sub

    Public Sub EnterOperateMode() Implements DisplayLimits.IMisc.EnterOperateMode
        'Turn off a LED - Turn off a Hidden Misc

        If Startup.Mode = 0 Then
            If Type = "LED" Then
                ChangeSymbol(SymbolCode - 4)
                Startup.GUI.UpdateDisplay(X_Pos, Y_Pos)
            End If
        End If
        IMisc_State = False
        If Type = "Hidden" Then
            ChangeSymbol(156)
            Startup.GUI.UpdateDisplay(X_Pos, Y_Pos)
        End If
    End Sub

End Class
