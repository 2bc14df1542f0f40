Option Strict On
Option Explicit On 
''' <summary>
''' Signal with no relay references. Its aspect is tracked but never sent to the layout, and its
''' symbol is never changed.
''' </summary>
Public Class IsolatedExit
    Inherits Signal
    Implements DisplayLimits.ISignal

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal ID As String, ByVal DefaultAspect As Integer, _
      ByVal SigSymbol As Integer, ByVal Routes As ArrayList, ByVal ILMiscTrue As String, ByVal ILMiscFalse As String, _
       ByVal ILAutoSig As Boolean)
        'Call the New Subroutine from class Signal to set the Signal Colour and Aspect Array Variables.
        MyBase.new(x, y, ID, DefaultAspect, SigSymbol, Routes, ILMiscTrue, ILMiscFalse, ILAutoSig)
    End Sub

    Public Function SaveData() As String
        'Constructs and returns a tab-delimited string containing the object's attributes to the file.
        ' No fields sit between the two base blocks, so this line has five fewer fields than a
        ' Signal4Aspect line.
        Return SaveSignalData() & vbTab & SaveRouteList()
    End Function

    Public ReadOnly Property SigNumber() As String Implements DisplayLimits.ISignal.SigNumber
        Get
            Return Me.SignalID
        End Get
    End Property

    Public Function validate() As Boolean
        'Validates the Signal Data
        Return ValidateSig()
    End Function

    Public Sub UpdateDetails(ByVal SigID As String, ByVal DefAspect As Integer, ByVal SigSymbol As Integer, _
         ByVal Routes As ArrayList, ByVal ILMiscTrue As String, ByVal ILMiscFalse As String, ByVal ILAutoSig As Boolean)
        'Called by the frmInsertIsolatedExit form to update the default aspect and symbol.
        Me.UpdateSigDetails(SigID, DefAspect, SigSymbol, Routes, ILMiscTrue, ILMiscFalse, ILAutoSig)
    End Sub

    ''' <summary>
    ''' Does nothing. The aspect only changes when design or operate mode is entered.
    ''' </summary>
    Public Overridable Sub UpdateAspect() Implements DisplayLimits.ISignal.UpdateAspect
    End Sub

    Public Overridable Sub EnterDesignMode() Implements DisplayLimits.ISignal.EnterDesignMode
        'Switches off the Signal Aspect
        Me.SigAspect = 0
    End Sub

    Public Overridable Sub EnterOperateMode() Implements DisplayLimits.ISignal.EnterOperateMode
        'Sets the Signal Aspect to the Default Aspect.
        Me.SigAspect = Me.SigDefAspect 'Set Aspect to the Default value
    End Sub

End Class
