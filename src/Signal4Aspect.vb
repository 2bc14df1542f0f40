Option Strict On
Option Explicit On 
''' <summary>
''' Panel signal with four aspects (0 Red, 1 Single Yellow, 2 Double Yellow, 3 Green) driven
''' through up to four relay bits. The drawn symbol is the no-display symbol plus the aspect
''' plus one. Every symbol change below therefore moves by the difference between the old and
''' new aspect.
''' </summary>
Public Class Signal4Aspect
    Inherits Signal
    Implements DisplayLimits.ISignal

    '4-Aspect Signal - Offers the option of Multiplex Control.
    '-------------------------------------------------------------
    '                     /  RPC1  /  RPC2  /  RPC3  /  RPC4
    '-------------------------------------------------------------
    ' MULTIPLEXED Signal:
    '                Red  -  CLR   -  CLR  
    '             Single Yellow - SET   -  SET   
    '             Double Yellow - CLR   -  SET   
    '                Green - SET   -  CLR   
    ' SINGLE BITS Signal:
    '                Red  -  SET   -  CLR  /  CLR  /  CLR
    '             Single Yellow - CLR   - SET   /  CLR  /  CLR
    '             Double Yellow - CLR   - SET   /  CLR  /  SET
    '                Green - CLR   - CLR   /  SET  /  CLR
    '-------------------------------------------------------------

    'Global:
    Private Multiplex As Boolean = False          'Is Multiplex Control Applicable?
    ''' <summary>
    ''' A value of -1 means the relay is not fitted. UpdateAspect never drives it, and validate
    ''' only checks values of 0 or more.
    ''' </summary>
    Private RPCBit1 As Integer = -1               'RPC Reference for Aspect Relay 1
    Private RPCBit2 As Integer = -1               'RPC Reference for Aspect Relay 2
    Private RPCBit3 As Integer = -1               'RPC Reference for Aspect Relay 3
    Private RPCBit4 As Integer = -1               'RPC Reference for Aspect Relay 4

    ''' <summary>
    ''' The multiplex flag and relay references are stored as given. The range and multiplex
    ''' rules are checked only in validate.
    ''' </summary>
    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal ID As String, ByVal DefaultAspect As Integer, _
      ByVal SigSymbol As Integer, ByVal MultiTF As Boolean, ByVal RPC1 As Integer, ByVal RPC2 As Integer, _
       ByVal RPC3 As Integer, ByVal RPC4 As Integer, ByVal Routes As ArrayList, ByVal ILMiscTrue As String, _
       ByVal ILMiscFalse As String, ByVal ILAutoSig As Boolean)
        'Call the New Subroutine from class Signal to set the Signal Colour and Aspect Array Variables.
        MyBase.new(x, y, ID, DefaultAspect, SigSymbol, Routes, ILMiscTrue, ILMiscFalse, ILAutoSig)
        Me.Multiplex = MultiTF
        Me.RPCBit1 = RPC1
        Me.RPCBit2 = RPC2
        Me.RPCBit3 = RPC3
        Me.RPCBit4 = RPC4
    End Sub

    Public Function SaveData() As String
        'Constructs and returns a tab-delimited string containing the object's attributes to the file.
        ' The field order is part of the file format: the first base block, then Multiplex as
        ' "True"/"False", RPC1 to RPC4 (unused ones written as -1), then the second base
        ' block. A reader must take them in this order.
        Return SaveSignalData() & vbTab & CStr(Multiplex) & vbTab & CStr(RPCBit1) & vbTab & CStr(RPCBit2) & vbTab & _
             CStr(RPCBit3) & vbTab & CStr(RPCBit4) & vbTab & SaveRouteList()
    End Function

    Public ReadOnly Property SigNumber() As String Implements DisplayLimits.ISignal.SigNumber
        Get
            Return Me.SignalID
        End Get
    End Property

    Public ReadOnly Property Multiplexed() As Boolean
        'Returns the Multiplex State of the Signal
        Get
            Return Me.Multiplex
        End Get
    End Property

    Public ReadOnly Property RPC1() As Integer
        'Returns RPC1 to the calling object
        Get
            Return Me.RPCBit1
        End Get
    End Property

    Public ReadOnly Property RPC2() As Integer
        'Returns RPC2 to the calling object
        Get
            Return Me.RPCBit2
        End Get
    End Property

    Public ReadOnly Property RPC3() As Integer
        'Returns RPC3 to the calling object
        Get
            Return Me.RPCBit3
        End Get
    End Property

    Public ReadOnly Property RPC4() As Integer
        'Returns RPC4 to the calling object
        Get
            Return Me.RPCBit4
        End Get
    End Property

    ''' <summary>
    ''' Every check runs without stopping at the first failure, so each multiplex rule that
    ''' fails shows its own message. In multiplexed mode only RPC1 and RPC2 may be set, and RPC3
    ''' and RPC4 must be negative.
    ''' </summary>
    Public Function validate() As Boolean
        'Validates the Signal Data
        Dim ConfigOK As Boolean = True
        If Not ValidateSig() Then
            ConfigOK = False
        End If

        If RPCBit1 >= 0 Then
            If Not Startup.Data.ValidateRPCBit(Me.RPCBit1) Then
                ConfigOK = False
            End If
        End If
        If RPCBit2 >= 0 Then
            If Not Startup.Data.ValidateRPCBit(Me.RPCBit2) Then
                ConfigOK = False
            End If
        End If
        If RPCBit3 >= 0 Then
            If Not Startup.Data.ValidateRPCBit(Me.RPCBit3) Then
                ConfigOK = False
            End If
            If Multiplex = True Then
                'RPCBit 3 is not permitted if running in Multiplexed Mode
                ConfigOK = False
                MessageBox.Show("RPC Address 3 is not required with Multiplexed Operation - Please Set to -1", Startup.mrcc)
            End If
        End If
        If RPCBit4 >= 0 Then
            If Not Startup.Data.ValidateRPCBit(Me.RPCBit4) Then
                ConfigOK = False
            End If
            If Multiplex = True Then
                'RPCBit4 is not permitted if running in Multiplexed Mode
                ConfigOK = False
                MessageBox.Show("RPC Address 4 is not required with Multiplexed Operation - Please Set to -1", Startup.mrcc)
            End If
        End If

        Return ConfigOK
    End Function

    ''' <summary>
    ''' Overwrites the multiplex flag and all four relay references without checking them.
    ''' </summary>
    Public Sub UpdateDetails(ByVal SigID As String, ByVal DefAspect As Integer, ByVal SigSymbol As Integer, _
          ByVal MultiTF As Boolean, ByVal RPCRef1 As Integer, ByVal RPCRef2 As Integer, ByVal RPCRef3 As Integer, _
           ByVal RPCRef4 As Integer, ByVal Routes As ArrayList, ByVal ILMiscTrue As String, ByVal ILMiscFalse As String, _
             ByVal ILAutoSig As Boolean)
        'Called by the frmInsert4AspSignal form to update the default aspect and symbol.
        Me.UpdateSigDetails(SigID, DefAspect, SigSymbol, Routes, ILMiscTrue, ILMiscFalse, ILAutoSig)
        Me.Multiplex = MultiTF
        Me.RPCBit1 = RPCRef1
        Me.RPCBit2 = RPCRef2
        Me.RPCBit3 = RPCRef3
        Me.RPCBit4 = RPCRef4
    End Sub

    ''' <summary>
    ''' The aspect shown is one above the value GetNextSigAspect returns: -1 gives Red (0), 0
    ''' gives Single Yellow (1), 1 gives Double Yellow (2), and any other value gives Green (3).
    ''' </summary>
    Public Overridable Sub UpdateAspect() Implements DisplayLimits.ISignal.UpdateAspect
        'Check to see if there is a new aspect to display and if there is then update the object
        Dim UpdateToAspect As Integer = Me.GetNextSigAspect()
        Select Case UpdateToAspect
            Case -1   'Return to Red from one of the Yellow Aspects or Green
                'Update the Symbol first
                Select Case Me.SigAspect
                    Case 0 : 'Current Aspect is already Red - STOP
                    Case 1 : 'Current Aspect is Single Yellow - Remove the Yellow Symbols
                        Me.ChangeSymbol(Me.Symbol - 1)
                        Startup.GUI.UpdateDisplay(Me.SignalID)
                    Case 2 : 'Current Aspect is Double Yellow - Remove the Yellow Symbols
                        Me.ChangeSymbol(Me.Symbol - 2)
                        Startup.GUI.UpdateDisplay(Me.SignalID)
                    Case 3
                        Me.ChangeSymbol(Me.Symbol - 3)
                        Startup.GUI.UpdateDisplay(Me.SignalID)
                End Select
                ' The new aspect is recorded before the relays are driven. Any relay set to -1
                ' is left untouched.
                Me.SigAspect = 0
                'Update the Hardware
                If Multiplex = False Then
                    'Use Single Bits
                    If Me.RPCBit1 <> -1 Then Startup.HW.SetBit(Me.RPCBit1)
                    If Me.RPCBit2 <> -1 Then Startup.HW.ClearBit(Me.RPCBit2)
                    If Me.RPCBit3 <> -1 Then Startup.HW.ClearBit(Me.RPCBit3)
                    If Me.RPCBit4 <> -1 Then Startup.HW.ClearBit(Me.RPCBit4)
                Else
                    'Use Multiplex Mode
                    If Me.RPCBit1 <> -1 Then Startup.HW.ClearBit(Me.RPCBit1)
                    If Me.RPCBit2 <> -1 Then Startup.HW.ClearBit(Me.RPCBit2)
                End If
            Case 0   'Return to a Single Yellow Aspect from either a Double Yellow or Green OR Proceed from Danger to Single Yellow
                'Update the Symbol first
                Select Case Me.SigAspect
                    Case 0
                        Me.ChangeSymbol(Me.Symbol + 1)
                        Startup.GUI.UpdateDisplay(Me.SignalID)
                    Case 1 : 'Current Aspect is already Single Yellow - STOP
                    Case 2 : 'Current Aspect is Double Yellow - Remove the Yellow Symbols
                        Me.ChangeSymbol(Me.Symbol - 1)
                        Startup.GUI.UpdateDisplay(Me.SignalID)
                    Case 3
                        Me.ChangeSymbol(Me.Symbol - 2)
                        Startup.GUI.UpdateDisplay(Me.SignalID)

                End Select
                Me.SigAspect = 1
                'Update the Hardware
                If Multiplex = False Then
                    'Use Single Bits
                    If Me.RPCBit1 <> -1 Then Startup.HW.ClearBit(Me.RPCBit1)
                    If Me.RPCBit2 <> -1 Then Startup.HW.SetBit(Me.RPCBit2)
                    If Me.RPCBit3 <> -1 Then Startup.HW.ClearBit(Me.RPCBit3)
                    If Me.RPCBit4 <> -1 Then Startup.HW.ClearBit(Me.RPCBit4)
                Else
                    'Use Multiplex Mode
                    If Me.RPCBit1 <> -1 Then Startup.HW.SetBit(Me.RPCBit1)
                    If Me.RPCBit2 <> -1 Then Startup.HW.SetBit(Me.RPCBit2)
                End If
            Case 1   'Proceed from Red/Single Yellow to Double Yellow OR Return to a Double Yellow Aspect from Green
                'Update the Symbol first
                Select Case Me.SigAspect
                    Case 0
                        Me.ChangeSymbol(Me.Symbol + 2)
                        Startup.GUI.UpdateDisplay(Me.SignalID)
                    Case 1
                        Me.ChangeSymbol(Me.Symbol + 1)
                        Startup.GUI.UpdateDisplay(Me.SignalID)
                    Case 2 : 'Current Aspect is already Double Yellow - STOP
                    Case 3
                        Me.ChangeSymbol(Me.Symbol - 1)
                        Startup.GUI.UpdateDisplay(Me.SignalID)
                End Select
                Me.SigAspect = 2
                'Update the Hardware
                If Multiplex = False Then
                    'Use Single Bits
                    If Me.RPCBit1 <> -1 Then Startup.HW.ClearBit(Me.RPCBit1)
                    If Me.RPCBit2 <> -1 Then Startup.HW.SetBit(Me.RPCBit2)
                    If Me.RPCBit3 <> -1 Then Startup.HW.ClearBit(Me.RPCBit3)
                    ' In single-bit mode Double Yellow is the Single Yellow pattern plus RPC4,
                    ' so RPC4 supplies the second yellow.
                    If Me.RPCBit4 <> -1 Then Startup.HW.SetBit(Me.RPCBit4)
                Else
                    'Use Multiplex Mode
                    If Me.RPCBit1 <> -1 Then Startup.HW.ClearBit(Me.RPCBit1)
                    ' In multiplexed mode the four aspects use the four combinations of RPC1
                    ' and RPC2, so RPC3 and RPC4 are never driven.
                    If Me.RPCBit2 <> -1 Then Startup.HW.SetBit(Me.RPCBit2)
                End If
            ' This branch is also reached for any value below -1 or above 1.
            Case Else  'Proceed from any other Aspect to Green
                'Update the Symbol first
                Select Case Me.SigAspect
                    Case 0
                        Me.ChangeSymbol(Me.Symbol + 3)
                        Startup.GUI.UpdateDisplay(Me.SignalID)
                    Case 1
                        Me.ChangeSymbol(Me.Symbol + 2)
                        Startup.GUI.UpdateDisplay(Me.SignalID)
                    Case 2
                        Me.ChangeSymbol(Me.Symbol + 1)
                        Startup.GUI.UpdateDisplay(Me.SignalID)
                    Case 3 : 'Current Aspect is already Green - STOP
                End Select
                Me.SigAspect = 3
                'Update the Hardware
                If Multiplex = False Then
                    'Use Single Bits
                    If Me.RPCBit1 <> -1 Then Startup.HW.ClearBit(Me.RPCBit1)
                    If Me.RPCBit2 <> -1 Then Startup.HW.ClearBit(Me.RPCBit2)
                    If Me.RPCBit3 <> -1 Then Startup.HW.SetBit(Me.RPCBit3)
                    If Me.RPCBit4 <> -1 Then Startup.HW.ClearBit(Me.RPCBit4)
                Else
                    'Use Multiplex Mode
                    If Me.RPCBit1 <> -1 Then Startup.HW.SetBit(Me.RPCBit1)
                    If Me.RPCBit2 <> -1 Then Startup.HW.ClearBit(Me.RPCBit2)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Removes the aspect offset (aspect plus one) to return to the no-display symbol. For
    ''' example, Double Yellow (2) subtracts 3. The relays are left as they are.
    ''' </summary>
    Public Overridable Sub EnterDesignMode() Implements DisplayLimits.ISignal.EnterDesignMode
        'Switches off the Signal Aspect and Reverts the Symbol to the No Display version
        Select Case Me.SigAspect
            Case 0 : Me.ChangeSymbol(Me.Symbol - 1) : Startup.GUI.UpdateDisplay(Me.SignalID)
            Case 1 : Me.ChangeSymbol(Me.Symbol - 2) : Startup.GUI.UpdateDisplay(Me.SignalID)
            Case 2 : Me.ChangeSymbol(Me.Symbol - 3) : Startup.GUI.UpdateDisplay(Me.SignalID)
            Case 3 : Me.ChangeSymbol(Me.Symbol - 4) : Startup.GUI.UpdateDisplay(Me.SignalID)
        End Select
        Me.SigAspect = 0
    End Sub

    ''' <summary>
    ''' Expects the no-display symbol left by EnterDesignMode. Calling this twice without design
    ''' mode in between adds the offset twice. For example, default aspect 0 adds 1, giving Red.
    ''' </summary>
    Public Overridable Sub EnterOperateMode() Implements DisplayLimits.ISignal.EnterOperateMode
        'Sets the Signal Aspect to the Default Aspect and draws the correct Signal Symbol
        Me.SigAspect = Me.SigDefAspect 'Set Aspect to the Default value
        Me.ChangeSymbol(Me.Symbol + Me.SigAspect + 1) 'Replace the Symbol with the new one,...
        Startup.GUI.UpdateDisplay(Me.SignalID)
    End Sub

End Class
