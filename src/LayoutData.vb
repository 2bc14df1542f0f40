' Holds the layout's device lists and Devices, which maps each type code to its list. It also
' holds the grid DeviceIndex, which gives each cell a type code in slot 0 and a list position in
' slot 1. The constructor fills Devices and marks every cell empty. The validation methods gather
' error text from point keys, routes, requests, points, signals and misc outputs. The misc section
' builds one IMisc array over misc inputs and outputs to update them, switch their mode and read
' their state. CreateMiscInterface must run before any of those loops.
Partial Public Class LayoutData

#Region " Class level Data Variables "

    ' Device Collections
    Public ShuntSig As New ArrayList(20)
    Public Sig2Asp As New ArrayList(20)
    Public Sig3Asp As New ArrayList(20)
    Public Sig4Asp As New ArrayList(20)
    Public IsolatedExits As New ArrayList(20)
    Public PlainTrack As New ArrayList(20)
    Public Points As New ArrayList(20)
    Public TkSec As New ArrayList(20)
    Public MiscIO As New ArrayList(20)
    Public MiscOP As New ArrayList(10)
    Public PKey As New ArrayList(20)
    ' Device Collections indexed by Device Type
    Public Devices As New ArrayList(11)

    ' Individual Device Locations
    Public DeviceIndex(Max_X - 1, Max_Y - 1, 3) As Integer
    ' (X, Y, Z)
    ' ========
    ' 0 Device Type
    ' 1 Sub location

#End Region

#Region " Constructor "

    Public Sub New()
        ' Insert at the current end works like Add, so these calls must stay in ascending order.
        ' Several codes share a list: 1, 2, 3, 5 and 7 all give Sig2Asp, so a cell with any of
        ' those codes is looked up in the two-aspect list.
        Devices.Insert(0, ShuntSig)
        Devices.Insert(1, Sig2Asp)
        Devices.Insert(2, Sig2Asp)
        Devices.Insert(3, Sig2Asp)
        Devices.Insert(4, Sig3Asp)
        Devices.Insert(5, Sig2Asp)
        Devices.Insert(6, Sig4Asp)
        Devices.Insert(7, Sig2Asp)
        Devices.Insert(8, IsolatedExits)
        Devices.Insert(9, PlainTrack)
        Devices.Insert(10, Points)
        Devices.Insert(11, TkSec)
        Devices.Insert(12, MiscIO)
        Devices.Insert(13, PKey)
        Devices.Insert(14, MiscOP)
        ' Mark every Location as Empty
        Dim X As Integer
        ' Empty is marked with -1 rather than 0 because 0 is the shunt signal type code. Loops of
        ' 1 to Max_X and 1 to Max_Y, less one, cover indices 0 to 79 and 0 to 63.
        For X = 1 To Max_X
            Dim Y As Integer
            For Y = 1 To Max_Y
                DeviceIndex(X - 1, Y - 1, 0) = -1
                ' Position 0 is a valid list position, so only the -1 type marks a cell as empty.
                DeviceIndex(X - 1, Y - 1, 1) = 0
            Next Y
        Next X
    End Sub

#End Region

#Region " Data Entry Validation "

#Region " Validate All "

    ''' <summary>
    ''' Errors are appended in a fixed order, point keys first. The RPC message comes last and has
    ''' no line break after it.
    ''' </summary>
    Public Function ValidateAllData() As String
        Dim ErrorList As String = ""
        ErrorList += ValidateAllPointKeys()
        ErrorList += ValidateAllRoutes()
        ErrorList += ValidateAllRequests()
        ErrorList += ValidateAllPointIL()
        ErrorList += ValidateAllSignalIL()
        ErrorList += ValidateAllMiscOPIL()
        If MaxRPCBytes = -1 Then
            ErrorList += "RPC Hardware Configuration Not Entered"
        End If
        Return ErrorList
    End Function

    Public Sub DisplayDataErrors()
        Dim ErrorList As String = ValidateAllData()
        ' An empty string means no errors, and in that case no form is shown.
        If Not ErrorList = "" Then
            Dim Errors As New frmErrorReport
            Errors.ErrorBox.Text = ErrorList
            ' Leaves no text selected when the dialog opens.
            Errors.ErrorBox.SelectionLength = 0
            Errors.ShowDialog()
            Errors.Close()
            Errors = Nothing
        End If
    End Sub

#End Region

#Region " Validate All ILs "

#Region " Interlocking "

    Public Function ValidateAllRoutes() As String
        Dim errorlist As String = ""
        Dim Counter As Integer = 0
        For Counter = 1 To Data.Routes.Count
            errorlist += CType(Data.Routes.GetByIndex(Counter - 1), Route).ValidateILData()
        Next
        Return errorlist
    End Function

    Public Function ValidateAllRequests() As String
        Dim errorlist As String = ""
        Dim Counter As Integer = 0
        For Counter = 1 To Data.Requests.Count
            errorlist += CType(Data.Requests.GetByIndex(Counter - 1), Request).ValidateILData()
        Next
        Return errorlist
    End Function

    Public Function ValidateAllSignalIL() As String
        Dim errorlist As String = ""
        Dim counter As Integer
        For counter = 1 To Data.ShuntSig.Count
            errorlist += CType(Data.ShuntSig.Item(counter - 1), SignalShunt).ValidateILData()
        Next
        For counter = 1 To Data.Sig2Asp.Count
            errorlist += CType(Data.Sig2Asp.Item(counter - 1), Signal2Aspect).ValidateILData()
        Next
        For counter = 1 To Data.Sig3Asp.Count
            errorlist += CType(Data.Sig3Asp.Item(counter - 1), Signal3Aspect).ValidateILData()
        Next
        For counter = 1 To Data.Sig4Asp.Count
            errorlist += CType(Data.Sig4Asp.Item(counter - 1), Signal4Aspect).ValidateILData()
        Next
        Return errorlist
    End Function

    Public Function ValidateAllPointIL() As String
        Dim errorlist As String = ""
        Dim Counter As Integer = 0
        For Counter = 1 To Data.Points.Count
            errorlist += CType(Data.Points.Item(Counter - 1), Points).ValidateILData()
        Next
        Return errorlist
    End Function

    Public Function ValidateAllPointKeys() As String
        Dim errorlist As String = ""
        Dim counter As Integer = 0
        For counter = 1 To PKey.Count
            ' CheckReference gives -1 for an unknown name and 99 for
            ' "**AUTO**", so both are reported.
            If CheckReference(CType(PKey.Item(counter - 1), PointKey).PointID) <> DeviceType.Points Then
                errorlist += "Point Key at (" & CType(PKey.Item(counter - 1), PointKey).X_Pos & ", " _
                & CType(PKey.Item(counter - 1), PointKey).Y_Pos & ") references Invalid Point, " _
                & CType(PKey.Item(counter - 1), PointKey).PointID & vbNewLine
            End If
        Next
        Return errorlist
    End Function

    Public Function ValidateAllMiscOPIL() As String
        Dim errorlist As String = ""
        Dim Counter As Integer = 0
        For Counter = 1 To MiscOP.Count
            errorlist += CType(Data.MiscOP.Item(Counter - 1), MiscOutput).ValidateILData()
        Next
        Return errorlist
    End Function

#End Region

#End Region

#End Region

#Region " Misc Interface Control "

#Region " Class Level data Variables "

    Private Miscs() As IMisc ' All Misc Devices Grouped as One.

#End Region

#Region " Procedures "

#Region " Constructor "

    Public Sub CreateMiscInterface()
        Dim Index As Integer
        Dim Counter As Integer
        Dim MiscHolder() As IMisc
        ' Misc inputs take the first slots and misc outputs follow, e.g. 2 inputs put the first
        ' output at slot 2. With both lists empty the bound is -1 and the array is empty.
        ReDim MiscHolder(MiscIO.Count + MiscOP.Count - 1)
        Index = 0
        For Counter = 0 To MiscIO.Count - 1
            MiscHolder(Index + Counter) = CType(MiscIO(Counter), IMisc)
        Next
        Index += Counter
        For Counter = 0 To MiscOP.Count - 1
            MiscHolder(Index + Counter) = CType(MiscOP(Counter), IMisc)
        Next
        ' A misc added to MiscIO or MiscOP after this runs is not updated or switched until it
        ' runs again.
        Miscs = MiscHolder
    End Sub

#End Region

#Region " Update Procedures "

    Public Sub UpdateMiscs() ' Updates the State of All Miscs
        Dim Misc As IMisc
        ' Updates run in array order, inputs before outputs.
        For Each Misc In Miscs
            Misc.Update()
        Next
    End Sub

#End Region

#Region " Change of Mode Procedures "

    Public Sub MiscsToDesignMode() ' Changes all Miscs to Design Mode
        Dim Misc As IMisc
        For Each Misc In Miscs
            Misc.EnterDesignMode()
        Next
    End Sub

    Public Sub MiscsToTestMode() ' Changes all Miscs to Test Mode
        Dim Misc As IMisc
        For Each Misc In Miscs
            Misc.EnterTestMode()
        Next
    End Sub

    Public Sub MiscsToOperateMode() ' Changes all Miscs to Operate Mode
        Dim Misc As IMisc
        For Each Misc In Miscs
            Misc.EnterOperateMode()
        Next
    End Sub

#End Region

#Region " Interrogation Procedures "

    ''' <summary>
    ''' Returns the state of the first misc whose ID matches. An unknown ID gives False, the same as
    ''' a misc whose state is False.
    ''' </summary>
    Public Function GetMiscState(ByVal MiscID As String) As Boolean
        Dim Misc As IMisc
        For Each Misc In Miscs
            If Misc.ID = MiscID Then Return Misc.State
        Next
        Return False
    End Function

#End Region

#End Region

#End Region

End Class
