' Serialises the whole layout into one text block that OpenData reads back. It writes a fixed
' header, then a section for each device list and for routes and requests. Each section is a "!"
' heading with its count and an underline; when the count is above zero, column titles and one
' record per item follow. Record text comes from each object's own SaveData, so its field order
' must match what OpenData expects after splitting on tabs. Device lists are written in list order
' and OpenData appends in file order, so list positions and DeviceIndex entries come back the
' same.
Partial Public Class LayoutData


    Public Function SaveData() As String
        ' Write the Layout to a String of Data for the File.
        Dim DataFile As String
        Dim Counter As Integer = 0
        DataFile = ""
        DataFile += "MRCCC Layout File" & vbNewLine
        DataFile += "=================" & vbNewLine & vbNewLine
        DataFile += "Automatically Generated - Do NOT attempt to Alter Manually." & vbNewLine & vbNewLine
        ' OpenData skips the 16-character label with Mid from 17, so the label's length is part of
        ' the format.
        DataFile += "MRCCC Version : " & MRCCCVersion & vbNewLine & vbNewLine
        DataFile += "Max RPC Bytes : " & MaxRPCBytes & vbNewLine & vbNewLine
        ' ** Track sections
        DataFile += "!TRACK SECTIONS : " & TkSec.Count & vbNewLine
        ' The underline and its blank line, plus the column titles and their blank line, are the
        ' four lines between heading and first record that OpenData skips with Counter += 5.
        DataFile += " **************" & vbNewLine & vbNewLine
        ' An empty section writes no column titles. OpenData reads no body when the count is zero,
        ' so the shorter section still parses.
        If TkSec.Count > 0 Then
            DataFile += "x" & vbTab & "y" & vbTab & "Ref" & vbTab & "Has TC?" & vbTab & "TCRef" & vbTab & "Num Elements" & vbNewLine
            DataFile += vbNewLine
            For Counter = 0 To TkSec.Count - 1
                DataFile += CType(TkSec.Item(Counter), TrackSection).SaveData() & vbNewLine
            Next
        End If
        ' This blank line ends the section. OpenData finds headings by searching, so separators
        ' between sections are not counted.
        DataFile += vbNewLine
        ' ** Plain Track
        DataFile += "!PLAIN TRACK : " & PlainTrack.Count & vbNewLine
        DataFile += " ***********" & vbNewLine & vbNewLine
        ' Plain track records are single lines with twelve fields, the same count OpenData reads
        ' back.
        If PlainTrack.Count > 0 Then
            DataFile += "x" & vbTab & "y" & vbTab & "Sym" & vbTab & "TkAss?" & vbTab & "TkSec" & vbTab & "PntAss?" & vbTab & _
            "Ref 1" & vbTab & "N/R" & vbTab & "Ref 2" & vbTab & "N/R" & vbTab & "Ref 3" & vbTab & "N/R" & vbNewLine
            DataFile += vbNewLine
            For Counter = 0 To PlainTrack.Count - 1
                DataFile += CType(PlainTrack.Item(Counter), PlainTrack).SaveData() & vbNewLine
            Next
        End If
        DataFile += vbNewLine
        ' ** Points
        DataFile += "!POINTS : " & Points.Count & vbNewLine
        DataFile += " ******" & vbNewLine & vbNewLine
        If Points.Count > 0 Then
            DataFile += "x" & vbTab & "y" & vbTab & "Ref" & vbTab & "RPC" & vbTab & "Sym" & vbTab & "TkAss?" & vbTab & "TkSec" & vbTab & _
            "PntAss?" & vbTab & "Ref 1" & vbTab & "N/R" & vbTab & "Ref 2" & vbTab & "N/R" & vbTab & "Pair" & vbTab & "SwapNR" & vbTab & _
            "MiscT" & vbTab & "MiscF" & vbTab & "Num Point Associations" & vbNewLine
            DataFile += vbNewLine
            ' OpenData expects any association lines right after each point record, with their
            ' count in field 16 and one further line after them.
            For Counter = 0 To Points.Count - 1
                DataFile += CType(Points.Item(Counter), Points).SaveData() & vbNewLine
            Next
        End If
        DataFile += vbNewLine
        ' ** Point Keys
        DataFile += "!POINT KEYS : " & PKey.Count & vbNewLine
        DataFile += " **********" & vbNewLine & vbNewLine
        If PKey.Count > 0 Then
            DataFile += "x" & vbTab & "y" & vbTab & "Ref" & vbNewLine
            DataFile += vbNewLine
            ' Point keys are written as x, y and the name of the point they refer to, one line
            ' each.
            For Counter = 0 To PKey.Count - 1
                DataFile += CType(PKey.Item(Counter), PointKey).SaveData() & vbNewLine
            Next
        End If
        DataFile += vbNewLine
        ' ** Exits
        DataFile += "!EXITS : " & IsolatedExits.Count & vbNewLine
        DataFile += " *****" & vbNewLine & vbNewLine
        If IsolatedExits.Count > 0 Then
            DataFile += "x" & vbTab & "y" & vbTab & "ID" & vbTab & "Deflt" & vbTab & "Sym" & vbTab & "MiscT" & vbTab & "MiscF" & vbTab & _
            "Auto?" & vbTab & "Num Routes from Sig" & vbNewLine
            DataFile += vbNewLine
            ' OpenData expects each exit record to be followed by its route lines and then one
            ' further line, even when the exit has no routes.
            For Counter = 0 To IsolatedExits.Count - 1
                DataFile += CType(IsolatedExits.Item(Counter), IsolatedExit).SaveData() & vbNewLine
            Next
        End If
        DataFile += vbNewLine
        ' ** Shunt Signals
        DataFile += "!SHUNT SIGNALS : " & ShuntSig.Count & vbNewLine
        DataFile += " *************" & vbNewLine & vbNewLine
        If ShuntSig.Count > 0 Then
            DataFile += "x" & vbTab & "y" & vbTab & "ID" & vbTab & "Deflt" & vbTab & "Sym" & vbTab & "MiscT" & vbTab & "MiscF" & vbTab & _
            "Auto?" & vbTab & "Mplex?" & vbTab & "RPC1" & vbTab & "RPC2" & vbTab & "NoRed?" & vbTab & "Num Routes from Sig" & vbNewLine
            DataFile += vbNewLine
            ' Shunt signal records carry one more flag column than two-aspect records, which moves
            ' their route count to field 12.
            For Counter = 0 To ShuntSig.Count - 1
                DataFile += CType(ShuntSig.Item(Counter), SignalShunt).SaveData() & vbNewLine
            Next
        End If
        DataFile += vbNewLine
        ' ** Two Aspect Signals
        DataFile += "!2 ASPECT SIGNALS : " & Sig2Asp.Count & vbNewLine
        DataFile += " ****************" & vbNewLine & vbNewLine
        If Sig2Asp.Count > 0 Then
            DataFile += "x" & vbTab & "y" & vbTab & "ID" & vbTab & "Deflt" & vbTab & "Sym" & vbTab & "MiscT" & vbTab & "MiscF" & vbTab & _
            "Auto?" & vbTab & "Mplex?" & vbTab & "RPC1" & vbTab & "RPC2" & vbTab & "Num Routes from Sig" & vbNewLine
            DataFile += vbNewLine
            For Counter = 0 To Sig2Asp.Count - 1
                DataFile += CType(Sig2Asp.Item(Counter), Signal2Aspect).SaveData() & vbNewLine
            Next
        End If
        DataFile += vbNewLine
        ' ** Three Aspect Signals
        DataFile += "!3 ASPECT SIGNALS : " & Sig3Asp.Count & vbNewLine
        DataFile += " ****************" & vbNewLine & vbNewLine
        If Sig3Asp.Count > 0 Then
            DataFile += "x" & vbTab & "y" & vbTab & "ID" & vbTab & "Deflt" & vbTab & "Sym" & vbTab & "MiscT" & vbTab & "MiscF" & vbTab & _
            "Auto?" & vbTab & "Mplex?" & vbTab & "RPC1" & vbTab & "RPC2" & vbTab & "RPC3" & vbTab & "Num Routes from Sig" & vbNewLine
            DataFile += vbNewLine
            For Counter = 0 To Sig3Asp.Count - 1
                DataFile += CType(Sig3Asp.Item(Counter), Signal3Aspect).SaveData() & vbNewLine
            Next
        End If
        DataFile += vbNewLine
        ' ** Four Aspect Signals
        DataFile += "!4 ASPECT SIGNALS : " & Sig4Asp.Count & vbNewLine
        DataFile += " ****************" & vbNewLine & vbNewLine
        If Sig4Asp.Count > 0 Then
            DataFile += "x" & vbTab & "y" & vbTab & "ID" & vbTab & "Deflt" & vbTab & "Sym" & vbTab & "MiscT" & vbTab & "MiscF" & vbTab & _
            "Auto?" & vbTab & "Mplex?" & vbTab & "RPC1" & vbTab & "RPC2" & vbTab & "RPC3" & vbTab & "RPC4" & vbTab & _
            "Num Routes from Sig" & vbNewLine
            DataFile += vbNewLine
            For Counter = 0 To Sig4Asp.Count - 1
                DataFile += CType(Sig4Asp.Item(Counter), Signal4Aspect).SaveData() & vbNewLine
            Next
        End If
        DataFile += vbNewLine
        ' ** Misc Input
        DataFile += "!MISC INPUT : " & MiscIO.Count & vbNewLine
        DataFile += " **********" & vbNewLine & vbNewLine
        If MiscIO.Count > 0 Then
            DataFile += "x" & vbTab & "y" & vbTab & "ID" & vbTab & "Type" & vbTab & "RPC Bit" & vbNewLine
            DataFile += vbNewLine
            For Counter = 0 To MiscIO.Count - 1
                DataFile += CType(MiscIO.Item(Counter), StaticMisc).SaveData() & vbNewLine
            Next
        End If
        DataFile += vbNewLine
        ' ** Misc Output
        DataFile += "!MISC OUTPUT : " & MiscOP.Count & vbNewLine
        DataFile += " ***********" & vbNewLine & vbNewLine
        If MiscOP.Count > 0 Then
            ' The column titles list five condition groups of four fields after the AND flag,
            ' matching the 26 fields OpenData reads.
            DataFile += "x" & vbTab & "y" & vbTab & "ID" & vbTab & "Type" & vbTab & "RPC Bit" & vbTab & "AND?" & vbTab & _
            "1?" & vbTab & "1 Type" & vbTab & "1 ID" & vbTab & "1 Cond" & vbTab & _
            "2?" & vbTab & "2 Type" & vbTab & "2 ID" & vbTab & "2 Cond" & vbTab & _
            "3?" & vbTab & "3 Type" & vbTab & "3 ID" & vbTab & "3 Cond" & vbTab & _
            "4?" & vbTab & "4 Type" & vbTab & "4 ID" & vbTab & "4 Cond" & vbTab & _
            "5?" & vbTab & "5 Type" & vbTab & "5 ID" & vbTab & "5 Cond" & vbNewLine
            DataFile += vbNewLine
            For Counter = 0 To MiscOP.Count - 1
                DataFile += CType(MiscOP.Item(Counter), MiscOutput).SaveData() & vbNewLine
            Next
        End If
        DataFile += vbNewLine
        ' ** Routes
        DataFile += "!ROUTES : " & Routes.Count & vbNewLine
        DataFile += " ******" & vbNewLine & vbNewLine
        If Routes.Count > 0 Then
            DataFile += "ID" & vbTab & "Entry" & vbTab & "Exit" & vbTab & "MiscT" & vbTab & "MiscF" & vbTab & "ER Tk" & vbTab & _
            "Clr/Occ" & vbTab & "A Button" & vbNewLine
            DataFile += vbNewLine
            ' Routes and requests come out in the sorted order of their ID keys, not in the order
            ' they were added.
            For Counter = 0 To Routes.Count - 1
                DataFile += CType(Routes.GetByIndex(Counter), Route).SaveData() & vbNewLine
            Next
        End If
        DataFile += vbNewLine
        ' ** Requests
        DataFile += "!REQUESTS : " & Requests.Count & vbNewLine
        DataFile += " ********" & vbNewLine & vbNewLine
        If Requests.Count > 0 Then
            DataFile += "ID" & vbTab & "Type1" & vbTab & "RPC Bit" & vbTab & "MiscID" & vbTab & "TF" & vbTab & "Type2" & vbTab & _
            "ClkX" & vbTab & "ClkY" & vbTab & "ClkLR" & vbTab & "Route" & vbTab & "Set/Can" & vbTab & "Point" & vbTab & "NCR" & vbNewLine
            DataFile += vbNewLine
            ' OpenData reads each request as one tab-separated line of thirteen fields.
            For Counter = 0 To Requests.Count - 1
                DataFile += CType(Requests.GetByIndex(Counter), Request).SaveData() & vbNewLine
            Next
        End If
        ' The requests section is the last, so no blank separator line follows its final record.
        Return DataFile
    End Function

End Class
