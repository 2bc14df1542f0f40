' Rebuilds the layout from the text that SaveData writes. The text is split into lines, each
' section is found by its "!" heading, and its tab-separated records become device objects. Each
' device is appended to its list in Devices, and its grid cell in DeviceIndex receives the type
' key and the list position. Named devices also go into NameIndex, and RPC bits other than -1 are
' counted through RegisterRPCBit. Routes and requests are read last and go through AddRoute and
' AddRequest. Nothing is cleared first, so everything read is added to whatever the collections
' already hold.
Partial Public Class LayoutData


    ''' <summary>
    ''' Line positions are fixed relative to each heading. The count follows the heading's label on
    ''' the same line. The first record is five lines below the heading, past the underline, a blank
    ''' line, the column titles and another blank. Any change to the layout SaveData writes has to
    ''' be mirrored here.
    ''' </summary>
    Public Sub OpenData(ByVal data As String)
        ' Read a String of Data from the File, parse it to variables and assign it to the layout.
        Dim NumberOfElements As Integer = 0
        Dim SubIndex As Integer = 0
        Dim SubSubIndex As Integer = 0
        Dim Index As Integer
        Dim DataFile() As String
        Dim UpperBound As Integer
        Dim Key As Integer = 0
        ' Splitting on vbNewLine matches the line ends SaveData writes. A file whose lines end in
        ' a bare line feed would come back as one long line and fail the header check.
        DataFile = Split(data, vbNewLine)
        UpperBound = DataFile.GetLength(0)
        Dim Counter As Integer = 0
        ' Only the exact first line written by SaveData is accepted. Anything else goes to the
        ' message box at the end, and nothing is loaded.
        If DataFile(0) = "MRCCC Layout File" Then
            Dim Version As String = Mid(DataFile(5), 17)
            Select Case Version
                ' A version field equal to exactly this string skips every section, so only the
                ' header check runs.
                Case "999.9x"
                Case Else
                    ' Get the RPC configuration
                    MaxRPCBytes = ToInt(Mid(DataFile(7), 17))
                    ' ** Track sections
                    Key = DeviceType.TrackSection
                    ' Each section is located by searching for its heading, so sections may come
                    ' in any order; only the lines after a heading are positional.
                    Counter = FindLine("TRACK SECTIONS", DataFile)
                    ' The heading reads "!TRACK SECTIONS : n". That label is 18 characters, so the
                    ' count starts at character 19, e.g. "!TRACK SECTIONS : 4" gives 4.
                    NumberOfElements = ToInt(Mid(DataFile(Counter), 19))
                    ' A count of zero skips the body, which matches SaveData writing no column
                    ' titles for an empty section.
                    If NumberOfElements > 0 Then
                        Counter += 5
                        For SubIndex = 1 To NumberOfElements
                            ' Fields, from the save header: x, y, name, has-track-circuit flag,
                            ' RPC bit, and the number of element lines that follow this record.
                            Dim RecordData() As String = Split(DataFile(Counter), vbTab)
                            ' Add Data to Layout
                            Index = CInt(Me.Devices(Key).Add(New TrackSection(ToInt(RecordData(0)), ToInt(RecordData(1)), RecordData(2), _
                            CType(RecordData(3), Boolean), ToInt(RecordData(4)))))
                            ' Together, the type key and the list position let GetDevice find this
                            ' object from its cell. The position is the index that ArrayList.Add
                            ' returned.
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 0) = Key
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 1) = Index
                            ' Associate Name in Name Reference Hash to Object
                            NameIndex.Add(RecordData(2), MakePoint(ToInt(RecordData(0)), ToInt(RecordData(1))))
                            ' Register that the RPC Bit is now used
                            If ToInt(RecordData(4)) <> -1 Then RegisterRPCBit(ToInt(RecordData(4)))
                            ' The name must already be in NameIndex at this point, because
                            ' GetTKSection finds the new section through it.
                            If ToInt(RecordData(5)) > 0 Then
                                For SubSubIndex = 1 To ToInt(RecordData(5))
                                    Counter += 1
                                    ' Each element line is two comma-separated integers, passed in
                                    ' order to AddTrackElement.
                                    Dim SegData() As String = Split(DataFile(Counter), ",")
                                    GetTKSection(RecordData(2)).AddTrackElement(ToInt(SegData(0)), ToInt(SegData(1)))
                                Next SubSubIndex
                                ' One more line after the element lines is skipped. A section with
                                ' 2 elements therefore spans 4 lines in all, and one with none
                                ' spans a single line.
                                Counter += 1
                            End If
                            Counter += 1
                        Next SubIndex
                    End If
                    ' ** Plain Track
                    Key = DeviceType.Track
                    Counter = FindLine("PLAIN TRACK", DataFile)
                    ' "!PLAIN TRACK : " is 15 characters, so the count starts at 16.
                    NumberOfElements = ToInt(Mid(DataFile(Counter), 16))
                    If NumberOfElements > 0 Then
                        Counter += 5
                        For SubIndex = 1 To NumberOfElements
                            ' Plain track is placed in DeviceIndex but gets no NameIndex entry and
                            ' no RPC bit, and each record is exactly one line.
                            Dim RecordData() As String = Split(DataFile(Counter), vbTab)
                            ' Add Data to Layout
                            Index = CInt(Me.Devices(Key).Add(New PlainTrack(ToInt(RecordData(0)), ToInt(RecordData(1)), ToInt(RecordData(2)), _
                            CType(RecordData(3), Boolean), RecordData(4), CType(RecordData(5), Boolean), RecordData(6), RecordData(7), RecordData(8), _
                            RecordData(9), RecordData(10), RecordData(11))))
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 0) = Key
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 1) = Index
                            Counter += 1
                        Next SubIndex
                    End If
                    ' ** Points
                    Key = DeviceType.Points
                    Counter = FindLine("POINTS", DataFile)
                    ' "!POINTS : " is 10 characters, so the count starts at 11.
                    NumberOfElements = ToInt(Mid(DataFile(Counter), 11))
                    If NumberOfElements > 0 Then
                        Counter += 5
                        For SubIndex = 1 To NumberOfElements
                            Dim RecordData() As String = Split(DataFile(Counter), vbTab)
                            ' The constructor arguments are not in file order. Fields 4, 5 and 6
                            ' (symbol, track association flag, track section) come before the name
                            ' in field 2 and the RPC bit in field 3.
                            Index = CInt(Me.Devices(Key).Add(New Points(ToInt(RecordData(0)), ToInt(RecordData(1)), _
                            ToInt(RecordData(4)), CType(RecordData(5), Boolean), RecordData(6), RecordData(2), ToInt(RecordData(3)), CType(RecordData(7), Boolean), _
                            RecordData(8), RecordData(9), RecordData(10), RecordData(11), RecordData(12), CType(RecordData(13), Boolean), _
                            RecordData(14), RecordData(15))))
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 0) = Key
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 1) = Index
                            ' Associate Point Reference and Location in Name Hash
                            NameIndex.Add(RecordData(2), MakePoint(ToInt(RecordData(0)), ToInt(RecordData(1))))
                            ' Register that the RPC Bit is now used
                            If ToInt(RecordData(3)) <> -1 Then RegisterRPCBit(ToInt(RecordData(3)))
                            ' Field 16 counts the association lines after the record. They are
                            ' read like track section elements, including the extra skipped line,
                            ' and GetPoint finds the new point through the NameIndex entry added
                            ' just above.
                            If ToInt(RecordData(16)) > 0 Then
                                For SubSubIndex = 1 To ToInt(RecordData(16))
                                    Counter += 1
                                    Dim PointAssoc() As String = Split(DataFile(Counter), ",")
                                    GetPoint(RecordData(2)).AddTrackElement(ToInt(PointAssoc(0)), ToInt(PointAssoc(1)))
                                Next SubSubIndex
                                Counter += 1
                            End If
                            Counter += 1
                        Next SubIndex
                    End If
                    ' ** Point Keys
                    Key = DeviceType.PointKey
                    Counter = FindLine("POINT KEYS", DataFile)
                    ' "!POINT KEYS : " is 14 characters, so the count starts at 15.
                    NumberOfElements = ToInt(Mid(DataFile(Counter), 15))
                    If NumberOfElements > 0 Then
                        Counter += 5
                        For SubIndex = 1 To NumberOfElements
                            Dim RecordData() As String = Split(DataFile(Counter), vbTab)
                            ' A point key record holds only x, y and the name of the point it
                            ' refers to. Point keys get no NameIndex entry of their own.
                            Index = CInt(Me.Devices(Key).Add(New PointKey(ToInt(RecordData(0)), ToInt(RecordData(1)), _
                            RecordData(2))))
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 0) = Key
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 1) = Index
                            Counter += 1
                        Next SubIndex
                    End If
                    ' ** Exits
                    Key = DeviceType.Exit
                    Counter = FindLine("EXITS", DataFile)
                    ' "!EXITS : " is 9 characters, so the count starts at 10.
                    NumberOfElements = ToInt(Mid(DataFile(Counter), 10))
                    If NumberOfElements > 0 Then
                        Counter += 5
                        For SubIndex = 1 To NumberOfElements
                            Dim RecordData() As String = Split(DataFile(Counter), vbTab)
                            ' A new list is made for each record, so each exit receives a list of
                            ' its own.
                            Dim ExitPoints As New ArrayList(10) ' Reset the Routes List
                            ' Read in the Next Routes from Exit
                            If ToInt(RecordData(8)) > 0 Then
                                ' Field 8 counts the route lines after the record, and each is
                                ' stored as the raw line text. They are read before the exit is
                                ' created because the constructor takes the finished list.
                                For SubSubIndex = 1 To ToInt(RecordData(8))
                                    Counter += 1
                                    ExitPoints.Add(DataFile(Counter))
                                Next SubSubIndex
                                Counter += 1
                            Else
                                ' Unlike track sections, the line after the record is skipped even
                                ' when no route lines follow. An exit with no routes spans 2
                                ' lines, and one with 3 routes spans 5.
                                Counter += 1
                            End If
                            ' Add Exit to the Layout with its Routes.
                            Index = CInt(Me.Devices(Key).Add(New IsolatedExit( _
                            ToInt(RecordData(0)), ToInt(RecordData(1)), RecordData(2), _
                            ToInt(RecordData(3)), CInt(RecordData(4)), ExitPoints, RecordData(5), _
                            RecordData(6), CType(RecordData(7), Boolean))))
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 0) = Key
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 1) = Index
                            ' Associate Signal Name in Name Reference Hash to Exit
                            NameIndex.Add(RecordData(2), MakePoint(ToInt(RecordData(0)), ToInt(RecordData(1))))
                            ' Exits register no RPC bit, so only the NameIndex entry and the grid
                            ' cell record them.
                            Counter += 1
                        Next SubIndex
                    End If
                    ' ** Shunt Signals
                    Key = DeviceType.Shunt
                    Counter = FindLine("SHUNT SIGNALS", DataFile)
                    ' "!SHUNT SIGNALS : " is 17 characters, so the count starts at 18.
                    NumberOfElements = ToInt(Mid(DataFile(Counter), 18))
                    If NumberOfElements > 0 Then
                        Counter += 5
                        For SubIndex = 1 To NumberOfElements
                            Dim RecordData() As String = Split(DataFile(Counter), vbTab)
                            Dim ExitPoints As New ArrayList(10) ' Reset the Routes List
                            ' Read in the Next Routes from Exit
                            If ToInt(RecordData(12)) > 0 Then
                                ' Field 12 counts the route lines for shunt signals, which come
                                ' after the two RPC bits in fields 9 and 10 and a flag in field
                                ' 11.
                                For SubSubIndex = 1 To ToInt(RecordData(12))
                                    Counter += 1
                                    ExitPoints.Add(DataFile(Counter))
                                Next SubSubIndex
                                Counter += 1
                            Else
                                Counter += 1
                            End If
                            ' Add Signal to the Layout with its Routes.
                            Index = CInt(Me.Devices(Key).Add(New SignalShunt( _
                            ToInt(RecordData(0)), ToInt(RecordData(1)), RecordData(2), _
                            ToInt(RecordData(3)), ToInt(RecordData(4)), CType( _
                            RecordData(8), Boolean), _
                            ToInt(RecordData(9)), ToInt(RecordData(10)), CType(RecordData(11), Boolean), ExitPoints, _
                            RecordData(5), RecordData(6), CType(RecordData(7), Boolean))))
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 0) = Key
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 1) = Index
                            ' Associate Signal Name in Name Reference Hash to Exit
                            NameIndex.Add(RecordData(2), MakePoint(ToInt(RecordData(0)), ToInt(RecordData(1))))
                            ' Register that the RPC Bit is now used
                            If ToInt(RecordData(9)) <> -1 Then RegisterRPCBit(ToInt(RecordData(9)))
                            ' Both RPC bit fields are registered separately, and each is skipped
                            ' only when it is -1.
                            If ToInt(RecordData(10)) <> -1 Then RegisterRPCBit(ToInt(RecordData(10)))
                            Counter += 1
                        Next SubIndex
                    End If
                    ' ** Two Aspect Signals
                    Key = DeviceType.Signal2
                    Counter = FindLine("2 ASPECT SIGNALS", DataFile)
                    ' "!2 ASPECT SIGNALS : " is 20 characters, as are the 3 and 4 aspect headings,
                    ' so all three read their count from 21.
                    NumberOfElements = ToInt(Mid(DataFile(Counter), 21))
                    If NumberOfElements > 0 Then
                        Counter += 5
                        For SubIndex = 1 To NumberOfElements
                            Dim RecordData() As String = Split(DataFile(Counter), vbTab)
                            Dim ExitPoints As New ArrayList(10) : ' Reset the Routes List
                            ' Read in the Next Routes from Exit
                            If ToInt(RecordData(11)) > 0 Then
                                ' The route count is in field 11 here, one place earlier than for
                                ' shunt signals, because two-aspect records have no field between
                                ' the RPC bits and the count.
                                For SubSubIndex = 1 To ToInt(RecordData(11))
                                    Counter += 1
                                    ExitPoints.Add(DataFile(Counter))
                                Next SubSubIndex
                                Counter += 1
                            Else
                                Counter += 1
                            End If
                            ' Add Signal to the Layout with its Routes.
                            Index = CInt(Me.Devices(Key).Add(New Signal2Aspect( _
                            ToInt(RecordData(0)), ToInt(RecordData(1)), RecordData(2), _
                            ToInt(RecordData(3)), ToInt(RecordData(4)), CType( _
                            RecordData(8), Boolean), _
                            ToInt(RecordData(9)), ToInt(RecordData(10)), ExitPoints, _
                            RecordData(5), RecordData(6), CType(RecordData(7), Boolean))))
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 0) = Key
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 1) = Index
                            ' Associate Signal Name in Name Reference Hash to Exit
                            NameIndex.Add(RecordData(2), MakePoint(ToInt(RecordData(0)), ToInt(RecordData(1))))
                            ' Register that the RPC Bit is now used
                            If ToInt(RecordData(9)) <> -1 Then RegisterRPCBit(ToInt(RecordData(9)))
                            If ToInt(RecordData(10)) <> -1 Then RegisterRPCBit(ToInt(RecordData(10)))
                            Counter += 1
                        Next SubIndex
                    End If
                    ' **Three Aspect Signals
                    Key = DeviceType.Signal3
                    Counter = FindLine("3 ASPECT SIGNALS", DataFile)
                    NumberOfElements = ToInt(Mid(DataFile(Counter), 21))
                    If NumberOfElements > 0 Then
                        Counter += 5
                        For SubIndex = 1 To NumberOfElements
                            Dim RecordData() As String = Split(DataFile(Counter), vbTab)
                            Dim ExitPoints As New ArrayList(10) : ' Reset the Routes List
                            ' Read in the Next Routes from Exit
                            If ToInt(RecordData(12)) > 0 Then
                                ' For three-aspect signals the route count moves to field 12,
                                ' after the RPC bits in fields 9 to 11.
                                For SubSubIndex = 1 To ToInt(RecordData(12))
                                    Counter += 1
                                    ExitPoints.Add(DataFile(Counter))
                                Next SubSubIndex
                                Counter += 1
                            Else
                                Counter += 1
                            End If
                            ' Add Signal to the Layout with its Routes.
                            Index = CInt(Me.Devices(Key).Add(New Signal3Aspect( _
                            ToInt(RecordData(0)), ToInt(RecordData(1)), RecordData(2), _
                            ToInt(RecordData(3)), ToInt(RecordData(4)), CType( _
                            RecordData(8), Boolean), _
                            ToInt(RecordData(9)), ToInt(RecordData(10)), ToInt(RecordData(11)), ExitPoints, _
                            RecordData(5), RecordData(6), CType(RecordData(7), Boolean))))
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 0) = Key
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 1) = Index
                            ' Associate Signal Name in Name Reference Hash to Exit
                            NameIndex.Add(RecordData(2), MakePoint(ToInt(RecordData(0)), ToInt(RecordData(1))))
                            ' Register that the RPC Bit is now used
                            If ToInt(RecordData(9)) <> -1 Then RegisterRPCBit(ToInt(RecordData(9)))
                            If ToInt(RecordData(10)) <> -1 Then RegisterRPCBit(ToInt(RecordData(10)))
                            ' Each extra aspect adds one RPC bit field, so a three-aspect signal
                            ' registers up to three bits.
                            If ToInt(RecordData(11)) <> -1 Then RegisterRPCBit(ToInt(RecordData(11)))
                            Counter += 1
                        Next SubIndex
                    End If
                    ' ** Four Aspect Signals
                    Key = DeviceType.Signal4
                    Counter = FindLine("4 ASPECT SIGNALS", DataFile)
                    NumberOfElements = ToInt(Mid(DataFile(Counter), 21))
                    If NumberOfElements > 0 Then
                        Counter += 5
                        For SubIndex = 1 To NumberOfElements
                            Dim RecordData() As String = Split(DataFile(Counter), vbTab)
                            Dim ExitPoints As New ArrayList(10) : ' Reset the Routes List
                            ' Read in the Next Routes from Exit
                            If ToInt(RecordData(13)) > 0 Then
                                ' For four-aspect signals the route count is in field 13, after
                                ' the four RPC bit fields 9 to 12.
                                For SubSubIndex = 1 To ToInt(RecordData(13))
                                    Counter += 1
                                    ExitPoints.Add(DataFile(Counter))
                                Next SubSubIndex
                                Counter += 1
                            Else
                                Counter += 1
                            End If
                            ' Add Signal to the Layout with its Routes.
                            Index = CInt(Me.Devices(Key).Add(New Signal4Aspect( _
                            ToInt(RecordData(0)), ToInt(RecordData(1)), RecordData(2), _
                            ToInt(RecordData(3)), ToInt(RecordData(4)), CType( _
                            RecordData(8), Boolean), _
                            ToInt(RecordData(9)), ToInt(RecordData(10)), _
                            ToInt(RecordData(11)), ToInt(RecordData(12)), ExitPoints, _
                            RecordData(5), RecordData(6), CType(RecordData(7), Boolean))))
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 0) = Key
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 1) = Index
                            ' Associate Signal Name in Name Reference Hash to Exit
                            NameIndex.Add(RecordData(2), MakePoint(ToInt(RecordData(0)), ToInt(RecordData(1))))
                            ' Register that the RPC Bit is now used
                            If ToInt(RecordData(9)) <> -1 Then RegisterRPCBit(ToInt(RecordData(9)))
                            If ToInt(RecordData(10)) <> -1 Then RegisterRPCBit(ToInt(RecordData(10)))
                            If ToInt(RecordData(11)) <> -1 Then RegisterRPCBit(ToInt(RecordData(11)))
                            If ToInt(RecordData(12)) <> -1 Then RegisterRPCBit(ToInt(RecordData(12)))
                            Counter += 1
                        Next SubIndex
                    End If
                    ' **MISC INPUT
                    Key = DeviceType.Misc
                    Counter = FindLine("MISC INPUT", DataFile)
                    ' "!MISC INPUT : " is 14 characters, so the count starts at 15.
                    NumberOfElements = ToInt(Mid(DataFile(Counter), 15))
                    If NumberOfElements > 0 Then
                        Counter += 5
                        For SubIndex = 1 To NumberOfElements
                            ' Fields: x, y, name, type and RPC bit. Each record is one line.
                            Dim RecordData() As String = Split(DataFile(Counter), vbTab)
                            ' Add Data to Layout
                            Index = CInt(Me.Devices(Key).Add(New StaticMisc(ToInt(RecordData(0)), _
                                             ToInt(RecordData(1)), RecordData(2), ToInt(RecordData(3)), _
                                             ToInt(RecordData(4)))))
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 0) = Key
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 1) = Index
                            ' Associate Name in Name Reference Hash to Object
                            NameIndex.Add(RecordData(2), MakePoint(ToInt(RecordData(0)), ToInt(RecordData(1))))
                            ' Register that the RPC Bit is now used
                            If ToInt(RecordData(4)) <> -1 Then RegisterRPCBit(ToInt(RecordData(4)))
                            Counter += 1
                        Next SubIndex
                    End If
                    ' **MISC OUTPUT
                    Key = DeviceType.MiscOP
                    Counter = FindLine("MISC OUTPUT", DataFile)
                    ' "!MISC OUTPUT : " is 15 characters, so the count starts at 16.
                    NumberOfElements = ToInt(Mid(DataFile(Counter), 16))
                    If NumberOfElements > 0 Then
                        Counter += 5
                        For SubIndex = 1 To NumberOfElements
                            ' Fields 0 to 4 are x, y, name, type and RPC bit, and field 5 is the
                            ' AND flag. Fields 6 to 25 are five condition groups of four fields
                            ' each (enabled flag, type, ID, condition), e.g. the second group is
                            ' fields 10 to 13.
                            Dim RecordData() As String = Split(DataFile(Counter), vbTab)
                            ' Add Data to Layout
                            Index = CInt(Me.Devices(Key).Add(New MiscOutput(ToInt(RecordData(0)), _
                             ToInt(RecordData(1)), RecordData(2), ToInt(RecordData(3)), ToInt(RecordData(4)), _
                             CType(RecordData(5), Boolean), CType(RecordData(6), Boolean), ToInt(RecordData(7)), _
                             RecordData(8), RecordData(9), CType(RecordData(10), Boolean), _
                             ToInt(RecordData(11)), RecordData(12), RecordData(13), _
                             CType(RecordData(14), Boolean), _
                             ToInt(RecordData(15)), RecordData(16), RecordData(17), _
                             CType(RecordData(18), Boolean), _
                             ToInt(RecordData(19)), RecordData(20), RecordData(21), _
                             CType(RecordData(22), Boolean), _
                             ToInt(RecordData(23)), RecordData(24), RecordData(25))))
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 0) = Key
                            DeviceIndex(ToInt(RecordData(0)), ToInt(RecordData(1)), 1) = Index
                            ' Associate Name in Name Reference Hash to Object
                            NameIndex.Add(RecordData(2), MakePoint(ToInt(RecordData(0)), ToInt(RecordData(1))))
                            ' Register that the RPC Bit is now used
                            If ToInt(RecordData(4)) <> -1 Then RegisterRPCBit(ToInt(RecordData(4)))
                            Counter += 1
                        Next SubIndex
                    End If
                    ' **ROUTES
                    Counter = FindLine("ROUTES", DataFile)
                    ' "!ROUTES : " is 10 characters, so the count starts at 11.
                    NumberOfElements = ToInt(Mid(DataFile(Counter), 11))
                    If NumberOfElements > 0 Then
                        Counter += 5
                        For SubIndex = 1 To NumberOfElements
                            ' Record fields: route ID, entry signal, exit signal, then five more
                            ' fields passed to Route as text in file order.
                            Dim RecordData() As String = Split(DataFile(Counter), vbTab)
                            ' Each route record is followed by four comma lines: normal points,
                            ' reverse points, conflicting routes and track sections. Field 0 of
                            ' each line is not read, field 1 is the count, and the items start at
                            ' field 2.
                            Dim NormalPoints As New ArrayList(10)
                            Dim ReversePoints As New ArrayList(10)
                            Dim ConflictingRoutes As New ArrayList(10)
                            Dim TrackSections As New ArrayList(10)
                            ' ** Points Collections
                            Counter += 1
                            Dim NormalPointsLine() As String = Split(DataFile(Counter), ",")
                            If ToInt(NormalPointsLine(1)) > 0 Then
                                ' Items run from field 2 to field count + 1, so a count of 3 reads
                                ' fields 2, 3 and 4. The count becomes 3.0 as a Double, then 4
                                ' after the addition, and goes back through a string to the
                                ' Integer 4.
                                For SubSubIndex = 2 To ToInt(CStr(CType(NormalPointsLine(1), Double) + 1))
                                    NormalPoints.Add(NormalPointsLine(SubSubIndex))
                                Next
                            End If
                            Counter += 1
                            ' This array is Object, so ReversePointsLine(1) + 1 is late bound. A
                            ' numeric string plus 1 adds as numbers, e.g. "2" + 1 gives 3, not "21".
                            Dim ReversePointsLine() As Object = Split(DataFile(Counter), ",")
                            If ToInt(ReversePointsLine(1)) > 0 Then
                                For SubSubIndex = 2 To ToInt(ReversePointsLine(1) + 1)
                                    ReversePoints.Add(ReversePointsLine(SubSubIndex))
                                Next
                            End If
                            ' ** Route and Track Collections
                            Counter += 1
                            Dim ConflictingLine() As String = Split(DataFile(Counter), ",")
                            If ToInt(ConflictingLine(1)) > 0 Then
                                For SubSubIndex = 2 To ToInt(CStr(CType(ConflictingLine(1), Double) + 1))
                                    ConflictingRoutes.Add(ConflictingLine(SubSubIndex))
                                Next
                            End If
                            Counter += 1
                            Dim TracksLine() As String = Split(DataFile(Counter), ",")
                            If ToInt(TracksLine(1)) > 0 Then
                                For SubSubIndex = 2 To ToInt(CStr(CType(TracksLine(1), Double) + 1))
                                    TrackSections.Add(TracksLine(SubSubIndex))
                                Next
                            End If
                            ' Now Create the Entry
                            AddRoute(RecordData(0), _
                            New Route(RecordData(0), RecordData(1), RecordData(2), ConflictingRoutes, NormalPoints, ReversePoints, TrackSections, _
                            RecordData(3), RecordData(4), RecordData(5), RecordData(6), RecordData(7)))
                            ' Moves past the track sections line and one more, so each route spans
                            ' 6 lines: the record, its four list lines and one skipped line.
                            Counter += 2
                        Next SubIndex
                    End If
                    ' **REQUESTS
                    Counter = FindLine("REQUESTS", DataFile)
                    ' "!REQUESTS : " is 12 characters, so the count starts at 13.
                    NumberOfElements = ToInt(Mid(DataFile(Counter), 13))
                    If NumberOfElements > 0 Then
                        Counter += 5
                        For SubIndex = 1 To NumberOfElements
                            Dim RecordData() As String = Split(DataFile(Counter), vbTab)
                            ' Each request is one line keyed by field 0, so a repeated request ID
                            ' makes AddRequest throw, because SortedList keys are unique.
                            AddRequest(RecordData(0), New Request(RecordData(0), CInt(RecordData(1)), CInt(RecordData(2)), RecordData(3), _
                            CType(RecordData(4), Boolean), CInt(RecordData(5)), CInt(RecordData(6)), CInt(RecordData(7)), CType(RecordData(8), Boolean), _
                            RecordData(9), CType(RecordData(10), Boolean), RecordData(11), RecordData(12)))
                            Counter += 1
                        Next SubIndex
                    End If
            End Select
        Else
            ' No collection has been changed when this message is shown.
            MessageBox.Show("Unable to Open" & vbNewLine & vbNewLine & "File " & _
                                  fn & " is invalid or corrupted", mrcc)
        End If
    End Sub

    ''' <summary>
    ''' CInt on a string parses it as a number and rounds halves to even, e.g. "2.5" gives 2 and
    ''' "3.5" gives 4. Text that is not numeric throws InvalidCastException.
    ''' </summary>
    Private Function ToInt(ByVal str As String) As Integer
        Return CInt(str)
    End Function

    ''' <summary>
    ''' Scans from the first line and returns the index of the first line that begins with "!"
    ''' followed by ID, or -1 when none does. "!POINTS" does not match "!POINT KEYS", because the
    ''' seventh character differs.
    ''' </summary>
    Private Function FindLine(ByVal ID As String, ByVal DataFile() As String) As Integer
        Dim Counter As Integer = 0
        Dim UpperBound As Integer
        Dim Location As Integer = -1
        UpperBound = DataFile.GetLength(0)
        ' Or evaluates both sides, but both are plain comparisons. The loop ends at the line after
        ' the first match, or at the end of the array.
        While Not (Counter = UpperBound Or Location > -1)
            If DataFile(Counter).StartsWith("!" & ID) Then Location = Counter
            Counter += 1
        End While
        Return Location
    End Function

End Class
