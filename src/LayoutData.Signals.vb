' Collects the signals of all five signal lists into one ISignal array, so the main loop and mode
' changes treat them alike. It also answers whether any set route starts at a given signal. The
' array is a snapshot, so CreateSignalInterface must run again after the signal lists change.
Option Strict On

Partial Public Class LayoutData


#Region " Directs Section "

#Region " Properties "

    Private Signals() As ISignal

#End Region

#Region " Procedures "

    Public Sub CreateSignalInterface()
        Dim Index As Integer
        Dim Counter As Integer
        Dim SignalHolder() As ISignal
        ' With all five lists empty the upper bound is -1, which gives an empty array.
        ReDim SignalHolder( _
        ShuntSig.Count + Sig2Asp.Count + Sig3Asp.Count + Sig4Asp.Count + IsolatedExits.Count - 1 _
        )
        Index = 0
        For Counter = 0 To ShuntSig.Count - 1
            SignalHolder(Index + Counter) = CType(ShuntSig(Counter), ISignal)
        Next
        ' After a For loop, Counter equals the list's Count, e.g. 3 shunt signals leave Counter at
        ' 3, so two-aspect signals start at slot 3.
        Index += Counter
        For Counter = 0 To Sig2Asp.Count - 1
            SignalHolder(Index + Counter) = CType(Sig2Asp(Counter), ISignal)
        Next
        Index += Counter
        For Counter = 0 To Sig3Asp.Count - 1
            SignalHolder(Index + Counter) = CType(Sig3Asp(Counter), ISignal)
        Next
        Index += Counter
        For Counter = 0 To Sig4Asp.Count - 1
            SignalHolder(Index + Counter) = CType(Sig4Asp(Counter), ISignal)
        Next
        Index += Counter
        For Counter = 0 To IsolatedExits.Count - 1
            SignalHolder(Index + Counter) = CType(IsolatedExits(Counter), ISignal)
        Next
        Signals = SignalHolder
    End Sub

    Public Sub AspectSequencer()
        Dim sig As ISignal
        For Each sig In Signals
            sig.UpdateAspect()
        Next
    End Sub

    Public Function IsRouteSetFromSig(ByVal Signal As String) As Boolean
        Dim Counter As Integer = 0
        Dim Result As Boolean = False
        For Counter = 0 To Routes.Count - 1
            ' Every route is checked with no early exit, and And evaluates both sides, so the
            ' result is True if any route from this signal is set.
            If CType(Routes.GetByIndex(Counter), Route).EntrySig = Signal And CType(Routes.GetByIndex(Counter), Route).USet Then
                Result = True
            End If
        Next
        Return Result
    End Function

    Public Sub SignalsToDesignMode()
        Dim sig As ISignal
        For Each sig In Signals
            sig.EnterDesignMode()
        Next
    End Sub

    Public Sub SignalsToOperateMode()
        Dim sig As ISignal
        For Each sig In Signals
            sig.EnterOperateMode()
        Next
    End Sub

#End Region

#End Region

End Class
