''' <summary>
''' Runs a polling loop, meant for a worker thread, that calls Data.Processing on each pass while
''' Run is true, with ProcessingFlag set true during the call, until StopThread is set true.
''' </summary>
Friend Class Processing

    Private StopThreadFlag As Boolean = False   'tell the thread to stop
    Private Process As Boolean = False       'tell processing to start

#Region "Process"
    Public Sub ProcessData()
        Do While Not StopThreadFlag
            If Process = True Then
                ProcessingFlag = True
                Data.Processing()
                ProcessingFlag = False
            End If
            ' Waits 100 ms only when GUI.UserRequestQueue is empty, so pending user requests make
            ' the loop repeat at once.
            If GUI.UserRequestQueue.Count = 0 Then
                Threading.Thread.Sleep(100)
            End If
        Loop
    End Sub
#End Region

#Region "Properties"

    Public Property StopThread() As Boolean
        Get
            Return StopThreadFlag
        End Get
        Set(ByVal Value As Boolean)
            StopThreadFlag = Value
        End Set
    End Property

    Public Property Run() As Boolean
        Get
            Return Process
        End Get
        Set(ByVal Value As Boolean)
            Process = Value
        End Set
    End Property

#End Region

End Class
