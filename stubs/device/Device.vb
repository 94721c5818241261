' Stands in for the flash-programmer device (not here): its state (SD card with YIM folders and
' control files, parameter rows, current module and file) and its key-echo terminal, one Device per
' LAN or USB connection. Byte formats are the ones the program's code reads and writes. Target
' actions, time, logs, licences, WLAN, serials and universal commands are in DeviceFunctions.vb.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Partial Friend Class Device

    Public Class SdFile
        Public Name As String
        Public Stamp As String      ' "yyyy/mm/dd hh:mm:ss"
        Public Data As Byte()
        Public Sub New(ByVal n As String, ByVal s As String, ByVal d As Byte())
            Name = n : Stamp = s : Data = d
        End Sub
    End Class

    ''' <summary>A YIM folder: its files, its SYSTEM files (CM.SYS = definition program), buffer and current file.</summary>
    Public Class YimFolder
        Public Name As String
        Public Files As New SortedDictionary(Of String, SdFile)(StringComparer.OrdinalIgnoreCase)
        Public Sys As New SortedDictionary(Of String, SdFile)(StringComparer.OrdinalIgnoreCase)
        Public Buffer As Byte() = New Byte() {}
        Public CurFile As String = ""
        Public Sub New(ByVal n As String)
            Name = n
        End Sub
    End Class

    '----- device state, shared by all connections -----
    Public Shared LanPort As Integer = 8080
    Public Const HardRev As String = "1300"     ' e_hard: >= &H1300 enables time, logs, B7/B8
    Const SoftRev As String = "0370"            ' e_soft: >= 370 (decimal reading) enables everything
    Const Pause As Integer = 200                ' ms between the last echo and a reply body
    Shared ReadOnly Gate As New Object
    Shared ReadOnly Latin As Encoding = Encoding.GetEncoding(28591)
    Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Shared Folders As New SortedDictionary(Of String, YimFolder)(StringComparer.OrdinalIgnoreCase)
    Shared RootFiles As New SortedDictionary(Of String, SdFile)(StringComparer.OrdinalIgnoreCase)
    Shared Logs As New SortedDictionary(Of String, SdFile)(StringComparer.OrdinalIgnoreCase)
    Shared NoModule As New YimFolder("")
    Shared CurName As String = ""
    Shared P1 As String = DefaultP1()           ' parameter rows 1-32 (U62), 2048 hex characters
    Shared P2 As String = New String("0"c, 2048) ' parameter rows 33-64 (U66 rows 19-50)
    Shared Target As Byte() = New Byte() {}     ' the target's memory
    Shared ReadOnly Codes As Dictionary(Of String, String) = MakeCodes()

    '----- terminal state of this connection -----
    Enum Md
        Idle
        Browse
        Prompt
        Header
        Data
        Lines
        Fixed
        UntilEnd
        B7
        B8
        C00
        Discard
    End Enum
    ReadOnly Sock As Socket
    ReadOnly Kind As String
    ReadOnly Outb As New List(Of Byte)
    Dim Mode As Md = Md.Idle
    Dim Line As String = ""
    Dim Stage As Integer                    ' 0 command line, 1 "U"/"V" line, 2 confirmation CR
    Dim Cmd As String = ""
    Dim Arg As String = ""
    Dim Acc As New StringBuilder            ' text being gathered (header, rows, WLAN text, B7 line)
    Dim Bin As New MemoryStream             ' bytes being gathered
    Dim Need As Long
    Dim UpName As String = ""
    Dim UpStamp As String = ""
    Dim UpErr As String = ""
    Dim ParamLines As New List(Of String)
    Dim Pages As New List(Of String)
    Dim PageNo As Integer
    Dim Queue As New List(Of String)
    Dim B7Dir As YimFolder

    Public Sub New(ByVal s As Socket, ByVal k As String)
        Sock = s : Kind = k
    End Sub

    ''' <summary>Code, then flags: A takes arguments, C wants a confirmation CR, I acts as soon as typed.</summary>
    Shared Function MakeCodes() As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For Each s As String In ("U2 U42 U46 U47 U48 U49 U4A:A U4C:A U4D2 U4D3:A U61 U62 U66 U93 U971 U972 U98 UAD UAE " &
                "UB0:AC UB1:AC UB2:AC UB3:AC UB7:A UB8:A UBB UC00 UC70 UCA0:I UCA1 UCA2 UCA3 UCA4:A UCA5:AC UCA6:C " &
                "UCB5 UCB6 UCB7 UCE0 UCE1 UCF1 UCF2 UCF3 UCF4 UEB UEC UF1:I UF2:I UF3:IC UF5:A UF6:A UF7:C UF8:AC " &
                "UF9:C UFA:C UFC:AC V00:A V01:A V02 V8 V9 VC VD VE VF").Split(" "c)
            Dim p() As String = (s & ":").Split(":"c)
            d(p(0)) = p(1)
        Next
        Return d
    End Function

    Public Sub Run()
        Dim buf(65535) As Byte
        Log("connected")
        Try
            Sock.NoDelay = True
            Do
                Dim n As Integer = Sock.Receive(buf)
                If n <= 0 Then Exit Do
                SyncLock Gate
                    Dim i As Integer = 0
                    While i < n
                        If Mode = Md.Data Then
                            Dim k As Integer = CInt(Math.Min(Need, n - i))
                            Bin.Write(buf, i, k)
                            Need -= k
                            i += k
                            If Need = 0 Then DataDone()
                        Else
                            Feed(buf(i))
                            i += 1
                        End If
                    End While
                    Flush()
                End SyncLock
            Loop
        Catch ex As Exception
        End Try
        Log("closed")
        Try
            Sock.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Feed(ByVal b As Byte)
        Dim c As Char = ChrW(b)
        If Mode = Md.Fixed Then
            Bin.WriteByte(b)
            Need -= 1
            If Need = 0 Then FixedDone()
            Return
        End If
        If b = 27 OrElse b = 24 Then
            Reset(b)
            Return
        End If
        Select Case Mode
            Case Md.Idle : Key(c)
            Case Md.Browse : BrowseKey(c)
            Case Md.Prompt : If c = " "c Then Scan()
            Case Md.Header
                Acc.Append(c)
                If c = ControlChars.Lf Then HeaderDone(Acc.ToString().TrimEnd(ControlChars.Cr, ControlChars.Lf))
            Case Md.Lines
                Acc.Append(c)
                If c = ControlChars.Lf Then
                    ParamLines.Add(Acc.ToString().TrimEnd(ControlChars.Cr, ControlChars.Lf))
                    Acc.Length = 0
                    If ParamLines.Count = 64 Then ParamsDone()
                End If
            Case Md.UntilEnd
                Acc.Append(c)
                If Acc.ToString().EndsWith("[END]" & vbCrLf) Then WlanDone(Acc.ToString())
            Case Md.B7 : B7Key(c)
            Case Md.B8 : If c = ControlChars.Cr Then NextB8()
            Case Md.C00 : C00Key(c)
        End Select
    End Sub

    '----- the terminal: echo, "<" for an unknown command, CR -> CR LF, "@" swallowed -----
    Private Sub Key(ByVal c As Char)
        If c = "@"c Then Return
        If Stage = 0 AndAlso Line = "" Then
            Select Case c
                Case "~"c
                    Log("~ (current module)")
                    Send("~" & ModuleHex(512))
                    Return
                Case ChrW(&H1A)
                    ParaGet()
                    Return
                Case ChrW(25), " "c, "/"c
                    Send(c)
                    Return
                Case ControlChars.Cr
                    Send(vbCrLf)
                    Return
            End Select
        End If
        If c = ControlChars.Cr Then
            Enter()
            Return
        End If
        Select Case Stage
            Case 0
                Dim cand As String = (Line & c).ToUpper()
                If Not PrefixOk(cand) Then
                    Send("<")
                    Line = ""
                    Return
                End If
                Line &= c
                Send(c)
                If Codes.ContainsKey(cand) AndAlso Codes(cand).Contains("I") Then Immediate(cand)
            Case 1
                If Line = "" AndAlso Char.ToUpper(c) = Cmd.Chars(0) Then
                    Line = c
                    Send(c)
                Else
                    Send("<")
                    Clear()
                End If
            Case Else
                Send(c)
        End Select
    End Sub

    Private Sub Enter()
        Select Case Stage
            Case 0
                Dim s As String = Line.ToUpper()
                Dim code As String = ""
                For Each k As String In Codes.Keys
                    If (s = k OrElse (Codes(k).Contains("A") AndAlso s.StartsWith(k))) AndAlso k.Length > code.Length Then code = k
                Next
                If code = "" Then
                    Send("200:COMMAND ERROR%")
                    Clear()
                    Return
                End If
                Cmd = code
                Arg = s.Substring(code.Length).Trim()
                Line = ""
                Stage = 1
                Send(vbCrLf)
            Case 1
                If Line.ToUpper() <> Cmd.Substring(0, 1) Then
                    Send("200:COMMAND ERROR%")
                    Clear()
                    Return
                End If
                Send(vbCrLf)
                Line = ""
                If Codes(Cmd).Contains("C") Then Stage = 2 Else Exec()
            Case Else
                Send(vbCrLf)
                Exec()
        End Select
    End Sub

    Shared Function PrefixOk(ByVal s As String) As Boolean
        For Each kv As KeyValuePair(Of String, String) In Codes
            If kv.Key.StartsWith(s) OrElse (kv.Value.Contains("A") AndAlso s.StartsWith(kv.Key)) Then Return True
        Next
        Return False
    End Function

    Private Sub Clear()
        Mode = Md.Idle : Line = "" : Stage = 0 : Cmd = "" : Arg = ""
    End Sub

    Private Sub Reset(ByVal b As Byte)
        Clear()
        Outb.Clear()
        Log(If(b = 27, "ESC", "CAN"))
        Outb.AddRange(New Byte() {b, 13, 10, AscW(">"c)})
        Flush()
    End Sub

    Private Sub Immediate(ByVal code As String)
        Log(code)
        If code = "UCA0" Then
            UcaStart()
        Else
            Cmd = code
            Pages = New List(Of String)(Cur().Files.Keys)
            If code = "UF2" AndAlso CurName <> "" Then Pages.Insert(0, NewName())
            PageNo = 0
            Mode = Md.Browse
            Reply(Page())
        End If
    End Sub

    '----- device-side file browser of UF1/UF2/UF3: " " next, "/" previous, CR picks -----
    Private Function Page() As String
        If Pages.Count = 0 Then Return "[NO FILES]"
        Return "[" & Pages(PageNo) & "]"
    End Function

    Private Sub BrowseKey(ByVal c As Char)
        Select Case c
            Case " "c, "/"c
                If Pages.Count > 0 Then PageNo = (PageNo + If(c = " "c, 1, Pages.Count - 1)) Mod Pages.Count
                Send(c)
                Reply(Page())
            Case ControlChars.Cr
                Arg = If(Pages.Count > 0, Pages(PageNo), "")
                Mode = Md.Idle : Line = "" : Stage = 1
                Send(vbCrLf)
        End Select
    End Sub

    Private Function NewName() As String
        Dim i As Integer = 1
        While Cur().Files.ContainsKey("DATA" & i.ToString("0000") & ".BIN")
            i += 1
        End While
        Return "DATA" & i.ToString("0000") & ".BIN"
    End Function

    '----- output -----
    Private Sub Send(ByVal s As String)
        Outb.AddRange(Latin.GetBytes(s))
    End Sub

    Private Sub Flush()
        If Outb.Count > 0 Then
            Sock.Send(Outb.ToArray())
            Outb.Clear()
        End If
    End Sub

    ''' <summary>Sends the echo so far, waits so the program has read it, then sends s in one piece.</summary>
    Private Sub Reply(ByVal s As String)
        Flush()
        Thread.Sleep(Pause)
        Send(s)
        Flush()
    End Sub

    Private Sub Fail(ByVal msg As String)
        Log("  -> " & msg)
        Reply(msg & "%")
    End Sub

    Private Sub Log(ByVal s As String)
        Console.WriteLine("[" & Kind & "] " & s)
    End Sub

    '----- helpers -----
    Shared Function Hx(ByVal s As String) As String
        Dim sb As New StringBuilder
        For Each b As Byte In Latin.GetBytes(s)
            sb.Append(b.ToString("X2"))
        Next
        Return sb.ToString()
    End Function

    Shared Function HxPad(ByVal s As String, ByVal n As Integer) As String
        Return (Hx(s) & New String("0"c, n)).Substring(0, n)
    End Function

    Shared Function UnHx(ByVal h As String) As String
        Dim sb As New StringBuilder
        For i As Integer = 0 To h.Length - 2 Step 2
            sb.Append(ChrW(Convert.ToInt32(h.Substring(i, 2), 16)))
        Next
        Return sb.ToString()
    End Function

    Shared Function Put(ByVal block As String, ByVal pos As Integer, ByVal v As String) As String
        Return block.Substring(0, pos) & v & block.Substring(pos + v.Length)
    End Function

    Shared Function HexAt(ByVal p As String, ByVal pos As Integer) As Long
        Try
            Return Convert.ToInt64(p.Substring(pos, 8), 16)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Shared Function DefaultP1() As String
        Dim p As String = New String("0"c, 2048)
        p = Put(p, 48, "000800000008000001000000")  ' card buffer, target buffer, card size
        p = Put(p, 248, "00007FFF")                 ' s_mcu_last
        p = Put(p, 592, "00007FFF")                 ' s_out_last (s_out_first 0)
        p = Put(p, 800, "0000000000001000")         ' one ROM block group: offset 0, 4 KiB blocks
        Return Put(p, 772, "0050")                  ' host data format (50 Intel HEX, 60 S-record)
    End Function

    Shared Function Cur() As YimFolder
        If CurName <> "" AndAlso Folders.ContainsKey(CurName) Then Return Folders(CurName)
        Return NoModule
    End Function

    Shared Function ModuleHex(ByVal n As Integer) As String
        Dim name As String = If(Cur() Is NoModule, "", CurName)
        Return HxPad(name, n)
    End Function

    ''' <summary>Size of the buffer and target memory: s_out_first..s_out_last, else 32 KiB.</summary>
    Shared Function Size() As Integer
        Dim n As Long = HexAt(P1, 592) - HexAt(P1, 584) + 1
        If n < 1 OrElse n > &H1000000 Then n = &H8000
        Return CInt(n)
    End Function

    Shared Function BaseAddr() As Long
        Return HexAt(P1, 240) + HexAt(P1, 584)
    End Function

    Shared Function Blank() As Byte()
        Dim d(Size() - 1) As Byte
        For i As Integer = 0 To d.Length - 1
            d(i) = &HFF
        Next
        Return d
    End Function

    Shared Function Fit(ByVal d As Byte()) As Byte()
        If d.Length = Size() Then Return d
        Dim r As Byte() = Blank()
        Array.Copy(d, r, Math.Min(d.Length, r.Length))
        Return r
    End Function

    Shared Function Buf() As Byte()
        Cur().Buffer = Fit(Cur().Buffer)
        Return Cur().Buffer
    End Function

    '----- parameters -----
    ''' <summary>Rows of 64 hex characters, each with its two's-complement checksum and CR LF.</summary>
    Shared Function Rows(ByVal block As String, ByVal n As Integer) As String
        Dim sb As New StringBuilder
        For i As Integer = 0 To n - 1
            Dim r As String = block.Substring(i * 64, 64)
            Dim s As Integer = 0
            For k As Integer = 0 To 31
                s += Convert.ToInt32(r.Substring(k * 2, 2), 16)
            Next
            sb.Append(r).Append(((256 - (s And 255)) And 255).ToString("X2")).Append(vbCrLf)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>Name of the current module's definition program (CM.SYS), "" without one.</summary>
    Shared Function CmName() As String
        If Not Cur().Sys.ContainsKey("CM.SYS") Then Return ""
        Dim n As String = Path.GetFileNameWithoutExtension(Cur().Sys("CM.SYS").Name).ToUpper()
        Return If(n.Length > 20, n.Substring(0, 20), n)
    End Function

    Shared Function Block1() As String
        Dim p As String = Put(P1, 8, HxPad(If(CmName() = "", "CM UNDEFINED", CmName()), 40))   ' s_mcu
        p = Put(p, 72, HxPad(CmName(), 40))                   ' s_code
        Return Put(p, 544, HxPad(Cur().CurFile, 28))         ' s_current_file
    End Function

    Shared Function Block2() As String
        Return Put(P2, 0, HxPad(Cur().CurFile, 520))         ' s_current_file2
    End Function

    ''' <summary>U66 rows 1-18: MAC, port, IP, e_hard, e_soft, time offset, system time, type, module.</summary>
    Shared Function DeviceBlock() As String
        Dim b As String = New String("0"c, 1152)
        b = Put(b, 128, "00A0B0C0D0E0" & LanPort.ToString("X4") & "7F0000017F000001")
        b = Put(b, 1024, HardRev & SoftRev)
        b = Put(b, 1056, DiffText() & SysNow().ToString("yyMMddHHmmss", Inv))
        b = Put(b, 1086, "50")
        Return Put(b, 1088, ModuleHex(64))
    End Function

    Shared Function List(ByVal tag As String, ByVal names As IEnumerable(Of String)) As String
        Dim sb As New StringBuilder("/" & tag & " S/" & vbCrLf)
        For Each n As String In names
            sb.Append(n).Append(vbCrLf)
        Next
        Return sb.Append("/" & tag & " E/").ToString()
    End Function

    ''' <summary>&amp;H1A: &amp;H1A, 8 hex length, then first/last address, e_hard, e_soft, type, code, CM name, module, output range.</summary>
    Private Sub ParaGet()
        Log("1A (parameters)")
        Dim s As String = P1.Substring(240, 16) & HardRev & SoftRev & "P0" &
            (CmName() & New String(ChrW(0), 20)).Substring(0, 20) &
            (If(Cur() Is NoModule, "", CurName) & New String(ChrW(0), 32)).Substring(0, 32) & P1.Substring(584, 16)
        Send(ChrW(&H1A) & s.Length.ToString("X8") & s)
    End Sub

    Private Sub ParamsDone()
        Mode = Md.Idle
        Dim rows As New StringBuilder
        For Each l As String In ParamLines
            Try
                Dim h As String = l.Substring(0, l.Length - 2).PadRight(64, "0"c).Substring(0, 64)
                Dim s As Integer = Convert.ToInt32(l.Substring(l.Length - 2), 16)
                For k As Integer = 0 To 31
                    s += Convert.ToInt32(h.Substring(k * 2, 2), 16)
                Next
                If (s And 255) <> 0 Then Throw New FormatException()
                rows.Append(h.ToUpper())
            Catch ex As Exception
                Fail("211:PARAMETER CHECK SUM ERROR")
                Return
            End Try
        Next
        P1 = rows.ToString().Substring(0, 2048)
        P2 = rows.ToString().Substring(2048)
        Log("  parameters stored")
        Reply("[C]")
    End Sub

    '----- commands: parameters, SD card, modules and files here; the rest is ExecFunction in DeviceFunctions.vb -----
    Private Sub Exec()
        Dim code As String = Cmd, a As String = Arg
        Clear()
        Cmd = code
        Log(code & If(a <> "", " " & a, ""))
        If Not ExecSdCard(code, a) AndAlso Not ExecFunction(code, a) Then Fail("200:COMMAND ERROR")
    End Sub

    Private Function ExecSdCard(ByVal code As String, ByVal a As String) As Boolean
        Dim m As YimFolder = Cur()
        Select Case code
            Case "U62"
                Reply(Rows(Block1(), 32) & "#[C]")
            Case "U66"
                Reply(Rows(DeviceBlock(), 18) & Rows(Block2(), 32) & List("YIM-FILE-LIST", m.Files.Keys) &
                      List("ROOT-FILE-LIST", RootFiles.Keys) & List("FOLD-LIST", Folders.Keys) & "[C]")
            Case "U61"
                ParamLines.Clear() : Acc.Length = 0 : Mode = Md.Lines
            Case "UAE"
                Reply(SdSerial & "[C]")
            Case "UAD"
                Reply(HardSerial & "[C]")
            Case "UB0"
                If Not Folders.ContainsKey(a) Then Fail("201:MODULE NOT FOUND") : Return True
                CurName = Folders(a).Name
                Reply("[C]")
            Case "UB1", "UB3"
                If Not a.EndsWith(".YIM") OrElse a.Length < 5 OrElse a.IndexOfAny("\/:*?"" ".ToCharArray()) >= 0 Then Fail("208:MODULE NAME ERROR") : Return True
                If Folders.ContainsKey(a) Then Fail("207:MODULE ALREADY EXISTS") : Return True
                If code = "UB1" Then
                    Folders(a) = New YimFolder(a)
                Else
                    If m Is NoModule Then Fail("203:MODULE NOT SELECTED") : Return True
                    Dim c As New YimFolder(a)
                    For Each kv As KeyValuePair(Of String, SdFile) In m.Files
                        c.Files(kv.Key) = kv.Value
                    Next
                    For Each kv As KeyValuePair(Of String, SdFile) In m.Sys
                        c.Sys(kv.Key) = kv.Value
                    Next
                    c.Buffer = CType(m.Buffer.Clone(), Byte())
                    c.CurFile = m.CurFile
                    Folders(a) = c
                End If
                Reply("[C]")
            Case "UB2"
                If Not Folders.ContainsKey(a) Then Fail("201:MODULE NOT FOUND") : Return True
                Folders.Remove(a)
                If a = CurName Then CurName = ""
                Reply("[C]")
            Case "UFA"                  ' format: everything
                Folders.Clear() : RootFiles.Clear() : Logs.Clear() : NoModule = New YimFolder("") : CurName = ""
                Reply("[C]")
            Case "UFC"                  ' format mode 0: control files; mode 1: control files and YIM folders
                RootFiles.Clear()
                If a = "1" Then Folders.Clear() : CurName = ""
                Reply("[C]")
            Case "U971"
                Reply(m.CurFile.PadRight(255) & List("YIM-FILE-LIST", m.Files.Keys) & "[C]")
            Case "U972"
                Reply(List("ROOT-FILE-LIST", RootFiles.Keys) & "[C]")
            Case "UF1", "UF6"
                SelectFile(a)
            Case "UF2"
                If m Is NoModule Then Fail("203:MODULE NOT SELECTED") : Return True
                If a = "" Then Fail("201:FILE NOT FOUND") : Return True
                m.Files(a) = New SdFile(a, Stamp(), CType(Buf().Clone(), Byte()))
                m.CurFile = a
                Reply("[C]")
            Case "UF3"
                If Not m.Files.ContainsKey(a) Then Fail("201:FILE NOT FOUND") : Return True
                m.Files.Remove(a)
                If m.CurFile = a Then m.CurFile = ""
                Reply("[C]")
            Case "UF7"
                If m Is NoModule Then Fail("203:MODULE NOT SELECTED") : Return True
                m.Files.Clear() : m.CurFile = ""
                Reply("[C]")
            Case "UF8"
                If Not RootFiles.ContainsKey(a) Then Fail("201:FILE NOT FOUND") : Return True
                RootFiles.Remove(a)
                Reply("[C]")
            Case "UF9"
                RootFiles.Clear()
                Reply("[C]")
            Case "U2"
                m.Buffer = Blank() : m.CurFile = ""
                Reply("[C]")
            Case "UF5"                  ' output range as two absolute hex addresses
                Try
                    Dim p() As String = a.Split(" "c)
                    Dim f As Long = Convert.ToInt64(p(0), 16) - HexAt(P1, 240), l As Long = Convert.ToInt64(p(1), 16) - HexAt(P1, 240)
                    If f < 0 OrElse l < f Then Throw New FormatException()
                    P1 = Put(P1, 584, f.ToString("X8") & l.ToString("X8"))
                    Reply("[C]")
                Catch ex As Exception
                    Fail("212:DATA FORMAT ERROR")
                End Try
            Case "U46", "U47", "U48", "U49", "U4D2", "UCB5", "UCB7"
                UpErr = If(m Is NoModule AndAlso code <> "U4D2" AndAlso code.StartsWith("U4"), "203:MODULE NOT SELECTED", "")
                Acc.Length = 0
                Mode = Md.Header
            Case "U42"
                Reply(ObjectText() & "[C]")
            Case "U4A"
                SendFile(m.Files, a)
            Case "U4D3"
                SendFile(RootFiles, a)
            Case "U4C"
                If Not m.Sys.ContainsKey("CM.SYS") Then Fail("201:FILE NOT FOUND") : Return True
                ReplyImage(m.Sys("CM.SYS"))
            Case "UB7"
                If Not a.EndsWith(".YIM") OrElse a.Length < 5 Then Fail("208:MODULE NAME ERROR") : Return True
                B7Dir = New YimFolder(a)
                Folders(a) = B7Dir
                Acc.Length = 0
                Mode = Md.B7
                Reply(a & vbCrLf)
            Case "UB8"
                B8Start(a)
            Case "UC00"
                Line = "" : Mode = Md.C00
            Case "UC70"
                Dim used As Long = 0
                For Each f As SdFile In AllFiles()
                    used += f.Data.Length
                Next
                Dim total As Long = HexAt(P1, 64)
                If total <= 0 Then total = &H1000000
                Reply(total & " " & Math.Max(0, total - used) & "[C]")
            Case Else
                Return False
        End Select
        Return True
    End Function

    Shared Function AllFiles() As List(Of SdFile)
        Dim l As New List(Of SdFile)(RootFiles.Values)
        l.AddRange(Logs.Values)
        For Each y As YimFolder In Folders.Values
            l.AddRange(y.Files.Values)
            l.AddRange(y.Sys.Values)
        Next
        Return l
    End Function

    '----- object data in the buffer -----
    Private Sub SelectFile(ByVal n As String)
        Dim m As YimFolder = Cur()
        If Not m.Files.ContainsKey(n) Then Fail("201:FILE NOT FOUND") : Return
        Dim warn As Boolean = False
        Dim d As Byte() = LoadImage(m.Files(n).Data, warn)
        If d Is Nothing Then Fail("212:DATA FORMAT ERROR") : Return
        m.Buffer = d
        m.CurFile = n
        If warn Then Fail("230:ADDRESS WARNING") Else Reply("[C]")
    End Sub

    ''' <summary>Intel HEX, S-record or binary file to a buffer image; Nothing when a record is bad.</summary>
    Shared Function LoadImage(ByVal data As Byte(), ByRef warn As Boolean) As Byte()
        Dim d As Byte() = Blank()
        Dim text As String = Latin.GetString(data).TrimStart()
        Dim isHex As Boolean = text.StartsWith(":")
        Dim isS As Boolean = text.Length > 1 AndAlso text.Chars(0) = "S"c AndAlso Char.IsDigit(text.Chars(1))
        If Not isHex AndAlso Not isS Then
            Array.Copy(data, d, Math.Min(d.Length, data.Length))
            warn = data.Length > d.Length
            Return d
        End If
        Dim upper As Long = 0
        Try
            For Each ln As String In text.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                ln = ln.Trim()
                If ln = "" Then Continue For
                Dim r As Byte() = Latin.GetBytes(UnHx(ln.Substring(If(isHex, 1, 2))))
                Dim s As Integer = 0
                For Each x As Byte In r
                    s += x
                Next
                Dim addr As Long, first As Integer
                If isHex Then
                    If Not ln.StartsWith(":") OrElse (s And 255) <> 0 OrElse r.Length <> r(0) + 5 Then Return Nothing
                    Select Case r(3)
                        Case 0 : addr = upper + r(1) * 256 + r(2) : first = 4
                        Case 1 : Exit For
                        Case 2 : upper = CLng(r(4) * 256 + r(5)) * 16 : Continue For
                        Case 4 : upper = CLng(r(4) * 256 + r(5)) * 65536 : Continue For
                        Case Else : Continue For
                    End Select
                    For k As Integer = first To r.Length - 2
                        Place(d, addr + k - first, r(k), warn)
                    Next
                Else
                    If Not ln.StartsWith("S") OrElse (s And 255) <> 255 OrElse r.Length <> r(0) + 1 Then Return Nothing
                    Dim al As Integer = "0123".IndexOf(ln.Chars(1)) + 1
                    If al < 2 Then Continue For
                    addr = 0
                    For k As Integer = 1 To al
                        addr = addr * 256 + r(k)
                    Next
                    For k As Integer = al + 1 To r.Length - 2
                        Place(d, addr + k - al - 1, r(k), warn)
                    Next
                End If
            Next
        Catch ex As Exception
            Return Nothing
        End Try
        Return d
    End Function

    Shared Sub Place(ByVal d As Byte(), ByVal addr As Long, ByVal b As Byte, ByRef warn As Boolean)
        Dim o As Long = addr - BaseAddr()
        If o < 0 OrElse o >= d.Length Then warn = True Else d(CInt(o)) = b
    End Sub

    ''' <summary>U42: the buffer as Intel HEX (host data format below 60) or S-records, blank lines left out.</summary>
    Shared Function ObjectText() As String
        Dim d As Byte() = Buf()
        Dim base As Long = BaseAddr()
        Dim useS As Boolean = Val(P1.Substring(772, 4)) >= 60
        Dim al As Integer = If(base + d.Length - 1 <= &HFFFF, 2, If(base + d.Length - 1 <= &HFFFFFF, 3, 4))
        Dim sb As New StringBuilder
        Dim hi As Long = 0
        For o As Integer = 0 To d.Length - 1 Step 16
            Dim n As Integer = Math.Min(16, d.Length - o)
            Dim used As Boolean = False
            For k As Integer = o To o + n - 1
                If d(k) <> &HFF Then used = True
            Next
            If Not used Then Continue For
            Dim a As Long = base + o
            Dim rec As New List(Of Byte)
            If useS Then
                rec.Add(CByte(al + n + 1))
                For k As Integer = al - 1 To 0 Step -1
                    rec.Add(CByte((a >> (8 * k)) And 255))
                Next
            Else
                If (a >> 16) <> hi Then
                    hi = a >> 16
                    sb.Append(IHex(New Byte() {2, 0, 0, 4, CByte(hi >> 8), CByte(hi And 255)}))
                End If
                rec.AddRange(New Byte() {CByte(n), CByte((a >> 8) And 255), CByte(a And 255), 0})
            End If
            For k As Integer = o To o + n - 1
                rec.Add(d(k))
            Next
            If useS Then sb.Append(SRec(al - 1, rec.ToArray())) Else sb.Append(IHex(rec.ToArray()))
        Next
        Return sb.Append(If(useS, "S9030000FC", ":00000001FF")).Append(vbCrLf).ToString()
    End Function

    Shared Function IHex(ByVal r As Byte()) As String
        Dim s As Integer = 0
        Dim sb As New StringBuilder(":")
        For Each b As Byte In r
            s += b
            sb.Append(b.ToString("X2"))
        Next
        Return sb.Append(((256 - (s And 255)) And 255).ToString("X2")).Append(vbCrLf).ToString()
    End Function

    Shared Function SRec(ByVal t As Integer, ByVal r As Byte()) As String
        Dim s As Integer = 0
        Dim sb As New StringBuilder("S" & t)
        For Each b As Byte In r
            s += b
            sb.Append(b.ToString("X2"))
        Next
        Return sb.Append((255 - (s And 255)).ToString("X2")).Append(vbCrLf).ToString()
    End Function

    '----- uploads PC -> device: header line, then the bytes -----
    ''' <summary>Header hex2(len+2) "01" hex(NAME date time SIZE) checksum; returns the text or Nothing.</summary>
    Shared Function ParseHeader(ByVal h As String) As String
        Try
            Dim n As Integer = Convert.ToInt32(h.Substring(0, 2), 16)
            If h.Length <> 2 + n * 2 OrElse h.Substring(2, 2) <> "01" Then Return Nothing
            Dim sum As Integer = 0
            Dim t As New StringBuilder
            For i As Integer = 1 To n
                Dim b As Integer = Convert.ToInt32(h.Substring(i * 2, 2), 16)
                sum += b
                If i > 1 AndAlso i < n Then t.Append(ChrW(b))
            Next
            If (sum And 255) <> 255 OrElse t.ToString().Split(" "c).Length <> 4 Then Return Nothing
            Return t.ToString()
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Sub HeaderDone(ByVal h As String)
        Dim t As String = ParseHeader(h)
        If t Is Nothing Then
            Fail("210:HEADER ERROR")
            Mode = Md.Discard
            Return
        End If
        Dim p() As String = t.Split(" "c)
        UpName = p(0).ToUpper()
        UpStamp = p(1) & " " & p(2)
        Need = CLng(p(3))
        Bin = New MemoryStream()
        Mode = Md.Data
        If Need = 0 Then DataDone()
    End Sub

    Private Sub DataDone()
        Mode = Md.Idle
        Dim f As New SdFile(UpName, UpStamp, Bin.ToArray())
        If Cmd = "UB7" Then
            B7Store(f)
            Return
        End If
        If UpErr <> "" Then Fail(UpErr) : Return
        Log("  stored " & UpName & " (" & f.Data.Length & " bytes)")
        Select Case Cmd
            Case "U47", "U48"           ' an object file becomes the current file (e_hard >= 4485)
                Cur().Files(UpName) = f
                SelectFile(UpName)
                Return
            Case "U49" : Cur().Files(UpName) = f
            Case "U46" : Cur().Sys("CM.SYS") = f
            Case "U4D2" : RootFiles(UpName) = f
            Case Else : StoredLicenceOrFirmware(f)
        End Select
        Reply("[C]")
    End Sub

    '----- downloads device -> PC: header line, exactly SIZE bytes, "[C]" -----
    Shared Function Image(ByVal f As SdFile) As String
        Dim t As String = f.Name & " " & f.Stamp & " " & f.Data.Length
        Dim sum As Integer = 1
        Dim sb As New StringBuilder((t.Length + 2).ToString("X2") & "01")
        For Each b As Byte In Latin.GetBytes(t)
            sum += b
            sb.Append(b.ToString("X2"))
        Next
        sb.Append(((sum And 255) Xor 255).ToString("X2")).Append(vbCrLf)
        Return sb.Append(Latin.GetString(f.Data)).ToString()
    End Function

    Private Sub SendFile(ByVal d As SortedDictionary(Of String, SdFile), ByVal n As String)
        If Not d.ContainsKey(n) Then Fail("201:FILE NOT FOUND") : Return
        ReplyImage(d(n))
    End Sub

    ''' <summary>The header line first, then after the pause the bytes and "[C]": the program reads the
    ''' header alone and takes a "%" in it for an error, not one in the data.</summary>
    Private Sub ReplyImage(ByVal f As SdFile)
        Dim s As String = Image(f)
        Dim n As Integer = s.IndexOf(vbCrLf) + 2
        Reply(s.Substring(0, n))
        Reply(s.Substring(n) & "[C]")
    End Sub

    '----- UB7: YIM folder from the PC; per file a hex header and the bytes, answered by a line -----
    Private Sub B7Key(ByVal c As Char)
        Acc.Append(c)
        If Acc.ToString() = "[END]" Then
            Mode = Md.Idle
            Log("  folder " & B7Dir.Name & " stored (" & B7Dir.Files.Count & " files)")
            Reply("[C]")
            Return
        End If
        If c <> ControlChars.Lf Then Return
        Dim h As String = Acc.ToString().TrimEnd(ControlChars.Cr, ControlChars.Lf)
        Acc.Length = 0
        Try
            Dim f() As String = h.Split(" "c)
            Dim s As Integer = 0
            For Each ch As Char In h.Substring(0, h.LastIndexOf(" "c) + 1)
                s += AscW(ch)
            Next
            If (s + Convert.ToInt32(UnHx(f(f.Length - 1)), 16)) Mod 256 <> 255 Then Throw New FormatException()
            Dim p As String = UnHx(f(0)).ToUpper()
            If p.StartsWith("01") Then
                Reply("OK" & vbCrLf)
                Return
            End If
            UpName = p.Substring(3)
            UpStamp = UnHx(f(1))
            Need = CLng(UnHx(f(2)))
            Bin = New MemoryStream()
            Cmd = "UB7"
            Mode = Md.Data
            If Need = 0 Then DataDone()
        Catch ex As Exception
            Fail("210:HEADER ERROR")
            Mode = Md.Discard
        End Try
    End Sub

    Private Sub B7Store(ByVal f As SdFile)
        If UpName.StartsWith("SYSTEM\") Then
            f.Name = UpName.Substring(7)
            If f.Name = "BUF.SYS" Then B7Dir.Buffer = f.Data
            If Not (f.Name = "CM.SYS" AndAlso Latin.GetString(f.Data) = "CM UNDEFINED") Then B7Dir.Sys(f.Name) = f
        Else
            B7Dir.Files(UpName) = f
        End If
        Mode = Md.B7
        Reply("OK" & vbCrLf)
    End Sub

    '----- UB8: YIM folder (or the LOG folder) to the PC; the PC answers each entry with CR -----
    Shared Function B8Header(ByVal dir As Boolean, ByVal p As String, ByVal f As SdFile) As String
        Dim t As String = If(dir, "3031", "3030") & Hx(p) & " "
        If Not dir Then t &= Hx(f.Stamp) & " " & Hx(f.Data.Length.ToString()) & " "
        Dim s As Integer = 0
        For Each ch As Char In t
            s += AscW(ch)
        Next
        Return t & Hx((255 - (s Mod 256)).ToString("X2")) & vbCrLf
    End Function

    Private Sub B8Start(ByVal a As String)
        Queue.Clear()
        Dim files As IEnumerable(Of SdFile)
        If a = "LOG" Then
            files = Logs.Values
        ElseIf Folders.ContainsKey(a) Then
            files = Folders(a).Files.Values
        Else
            Fail("201:MODULE NOT FOUND")
            Return
        End If
        For Each f As SdFile In files
            If f.Data.Length > 0 Then Queue.Add(B8Header(False, "\" & f.Name, f) & Latin.GetString(f.Data))
        Next
        If a <> "LOG" Then
            Dim y As YimFolder = Folders(a)
            Dim st As String = Stamp()
            Dim cm As SdFile = If(y.Sys.ContainsKey("CM.SYS"), y.Sys("CM.SYS"), Nothing)
            If cm Is Nothing OrElse cm.Data.Length = 0 Then cm = New SdFile("CM.SYS", st, Latin.GetBytes("CM UNDEFINED"))
            Dim md As SdFile = If(y.Sys.ContainsKey("MOD.SYS"), y.Sys("MOD.SYS"), New SdFile("MOD.SYS", st, Latin.GetBytes(Rows(Block1(), 32) & Rows(Block2(), 32))))
            y.Buffer = Fit(y.Buffer)
            Queue.Add(B8Header(True, "\SYSTEM", Nothing))
            Queue.Add(B8Header(False, "\SYSTEM\BUF.SYS", New SdFile("BUF.SYS", st, y.Buffer)) & Latin.GetString(y.Buffer))
            Queue.Add(B8Header(False, "\SYSTEM\CM.SYS", cm) & Latin.GetString(cm.Data))
            Queue.Add(B8Header(False, "\SYSTEM\MOD.SYS", md) & Latin.GetString(md.Data))
        End If
        Mode = Md.B8
        NextB8()
    End Sub

    Private Sub NextB8()
        If Queue.Count = 0 Then
            Mode = Md.Idle
            Reply("[C]")
            Return
        End If
        Reply(Queue(0))
        Queue.RemoveAt(0)
    End Sub

    '----- UC00: folder listing session; path CR -> CR LF "+FOLDER"/"-FILE" lines "[C]"; "-" ends -----
    Private Sub C00Key(ByVal c As Char)
        If c = "@"c Then Return
        If Line = "" AndAlso c = "+"c Then Return
        If Line = "" AndAlso c = "-"c Then
            Clear()
            Reply("[C]")
            Return
        End If
        If c <> ControlChars.Cr Then
            Line &= c
            Return
        End If
        Dim p As String = Line.Trim().ToUpper().TrimEnd("\"c)
        Line = ""
        Log("  list " & p & "\")
        Dim e As New List(Of String)
        If p = ":" Then
            For Each n As String In Folders.Keys
                e.Add("+" & n)
            Next
            e.Add("+LOG")
            For Each n As String In RootFiles.Keys
                e.Add("-" & n)
            Next
        ElseIf p = ":\LOG" Then
            For Each n As String In Logs.Keys
                e.Add("-" & n)
            Next
        ElseIf p.StartsWith(":\") AndAlso Folders.ContainsKey(p.Substring(2)) Then
            e.Add("+SYSTEM")
            For Each n As String In Folders(p.Substring(2)).Files.Keys
                e.Add("-" & n)
            Next
        ElseIf p.StartsWith(":\") AndAlso p.EndsWith("\SYSTEM") AndAlso Folders.ContainsKey(p.Substring(2, p.Length - 9)) Then
            e.AddRange(New String() {"-BUF.SYS", "-CM.SYS", "-MOD.SYS"})
        Else
            Reply(vbCrLf & "201:FOLDER NOT FOUND%")
            Return
        End If
        Reply(vbCrLf & String.Join(vbCrLf, e.ToArray()) & vbCrLf & "[C]")
    End Sub

End Class
