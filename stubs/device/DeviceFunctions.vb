' Stands in for the flash-programmer device (not here): its target actions, check sum, keys,
' time, action logs, licences, firmware and hard version, WLAN settings, serials and universal
' commands, answered from the device state the way the program's code reads them.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text

Partial Friend Class Device

    Shared ClockOffset As TimeSpan = TimeSpan.Zero  ' system time = PC clock + offset (UCA1)
    Shared DiffMin As Integer                       ' writer time = system time + DiffMin (UCA2)
    Shared LogSetting As Integer = 1                ' UCA0: 0 off, 1 every action, 2 failed actions
    Shared Licences As New List(Of String)
    Shared HardSerial As String = "0000000001"
    Shared SdSerial As String = "SD00000001"
    Shared HardVersion As String = "1.00"
    Shared Firmware As String = ""
    Shared Wlan As String = "WID_BSS_TYPE 'BSS-STA'" & vbCrLf & "WID_CURRENT_CHANNEL '01'" & vbCrLf & "WID_11I_MODE 'NONE'" & vbCrLf &
        "WID_WEP_KEY_VALUE ''" & vbCrLf & "WID_11I_PSK ''" & vbCrLf & "WID_SSID 'AIRDEVICE'" & vbCrLf
    Shared IpHex As String = "7F000001FF0000007F0000011F90"   ' address, mask, gateway, port (UEC)
    Dim ActPos As Integer
    Dim ActMiss As Integer
    Dim V02Len As Long
    Dim UcaVal As Integer

    Shared Function SysNow() As DateTime
        Return DateTime.Now + ClockOffset
    End Function

    Shared Function Stamp() As String
        Return SysNow().ToString("yyyy/MM/dd HH:mm:ss", Inv)
    End Function

    ''' <summary>e_difference_time: "80" adds hhmm to the system time, "00" subtracts it.</summary>
    Shared Function DiffText() As String
        Dim d As Integer = Math.Abs(DiffMin)
        Return If(DiffMin >= 0, "80", "00") & (d \ 60).ToString("00") & (d Mod 60).ToString("00")
    End Function

    Private Function ExecFunction(ByVal code As String, ByVal a As String) As Boolean
        Select Case code
            Case "VF", "V8", "VC", "VE", "V9", "VD"
                Action(code)
            Case "U93"
                Target = Fit(Target)
                Dim w As Integer = If(SumMode() = 0, 2, 4)
                Reply(SumText(Target, w) & SumText(Buf(), w) & "[C]")
            Case "U98"
                If Cur() Is NoModule Then Fail("203:MODULE NOT SELECTED") Else Reply("[C]")
            Case "UCA0"
                If UcaVal > 2 Then Fail("214:VALUE ERROR") : Return True
                LogSetting = UcaVal
                Reply("[C]")
            Case "UCA1", "UCA2"
                Need = 19 : Bin = New MemoryStream() : Mode = Md.Fixed
            Case "UCA3"
                Dim sb As New StringBuilder("/LOG-FILE-LIST S/" & vbCrLf)
                For Each n As String In Logs.Keys
                    sb.Append(n.PadRight(255)).Append(vbCrLf)
                Next
                Reply(sb.Append("/LOG-FILE-LIST E/[C]").ToString())
            Case "UCA4"
                SendFile(Logs, a)
            Case "UCA5"
                If Not Logs.Remove(a) Then Fail("201:FILE NOT FOUND") Else Reply("[C]")
            Case "UCA6"
                Logs.Clear()
                Reply("[C]")
            Case "UCB6"
                Dim sb As New StringBuilder
                For Each l As String In Licences
                    sb.Append(l).Append(",").Append(SdSerial).Append(vbCrLf)
                Next
                Reply(sb.Append("[C]").ToString())
            Case "UBB", "UCF1"
                Dim f As SdFile = Newest(If(code = "UBB", ".APD", ".HVR"))
                If f Is Nothing Then Fail("201:FILE NOT FOUND") : Return True
                If code = "UBB" Then
                    Firmware = f.Name
                    Log("  firmware started from " & f.Name)
                Else
                    Dim v As String = Latin.GetString(f.Data).Split(New Char() {ControlChars.Cr, ControlChars.Lf})(0).Trim()
                    If v = "" Then Fail("212:DATA FORMAT ERROR") : Return True
                    HardVersion = If(v.Length > 20, v.Substring(0, 20), v)
                    Log("  hard version " & HardVersion)
                End If
                Reply("[C]")
            Case "UCF4"
                Reply("[HVER]" & vbCrLf & HardVersion & "[END]" & vbCrLf & "[C]")
            Case "UCF2", "UCF3"
                Need = 10 : Bin = New MemoryStream() : Mode = Md.Fixed
            Case "UCE1"
                Reply("[WLAN]" & vbCrLf & Wlan & "[END]" & vbCrLf & "[C]")
            Case "UCE0"
                Acc.Length = 0 : Mode = Md.UntilEnd
            Case "UEC"
                Reply(IpHex & "[C]")
            Case "UEB"
                Need = 14 : Bin = New MemoryStream() : Mode = Md.Fixed
            Case "V00", "V01"
                Univ(code, a)
            Case "V02"
                V02Len = -1 : Need = 16 : Bin = New MemoryStream() : Mode = Md.Fixed
            Case Else
                Return False
        End Select
        Return True
    End Function

    '----- target actions: "[PASS]", "[SUMhhhh]"/"[WSUMhhhhhhhh]", "[C]"; mismatches as CONT prompts -----
    Shared Function SumMode() As Integer
        Return CInt(Val(P1.Substring(270, 2)))      ' s_sum_mode: 0 8/8bit, 1 16/16bit, 2 8/16bit
    End Function

    Shared Function ByteSum(ByVal d As Byte()) As Long
        Dim s As Long = 0
        For Each b As Byte In d
            s += b
        Next
        Return s
    End Function

    Shared Function WordSum(ByVal d As Byte()) As Long
        Dim s As Long = 0
        For i As Integer = 0 To d.Length - 1 Step 2
            s += CLng(d(i)) * 256 + If(i + 1 < d.Length, d(i + 1), CByte(&HFF))
        Next
        Return s
    End Function

    Shared Function SumText(ByVal d As Byte(), ByVal w As Integer) As String
        Dim s As Long = If(SumMode() = 1, WordSum(d), ByteSum(d))
        Return (s And If(w = 2, &HFFL, &HFFFFL)).ToString("X" & w)
    End Function

    Shared Function SumTag(ByVal d As Byte()) As String
        If SumMode() = 1 Then Return "[WSUM" & (WordSum(d) And &HFFFFFFFFL).ToString("X8") & "]"
        Return "[SUM" & SumText(d, If(SumMode() = 0, 2, 4)).PadLeft(4, "0"c) & "]"
    End Function

    Private Sub Action(ByVal code As String)
        Dim d As Byte() = Buf()
        Target = Fit(Target)
        Select Case code
            Case "VF"
                Target = CType(d.Clone(), Byte())
                Finish("E.P.R", "[PASS]" & SumTag(Target), True)
            Case "VD"
                Target = CType(d.Clone(), Byte())
                Finish("PROGRAM", SumTag(Target), True)
            Case "V8"
                Cur().Buffer = CType(Target.Clone(), Byte())
                Cur().CurFile = ""
                Finish("COPY", SumTag(Target), True)
            Case "VC"
                Target = Blank()
                Finish("ERASE", "", True)
            Case Else
                ActPos = 0 : ActMiss = 0
                Scan()
        End Select
    End Sub

    ''' <summary>READ (VE) compares the target with the buffer, BLANK (V9) with FF; " " goes on after a prompt.</summary>
    Private Sub Scan()
        Dim d As Byte() = Buf()
        Target = Fit(Target)
        For i As Integer = ActPos To Target.Length - 1
            Dim want As Byte = If(Cmd = "V9", CByte(&HFF), d(i))
            If Target(i) <> want Then
                ActPos = i + 1 : ActMiss += 1
                Mode = Md.Prompt
                Reply("[" & ((BaseAddr() + i) And &HFFFFFF).ToString("X6") & " " & want.ToString("X2") & Target(i).ToString("X2") & "]" &
                      If(Cmd = "V9", "221:BLANK CHECK ERROR", "220:VERIFY ERROR") & " CONT%")
                Return
            End If
        Next
        Mode = Md.Idle
        If Cmd = "V9" Then
            Finish("BLANK", If(ActMiss = 0, "[PASS]", ""), ActMiss = 0)
        Else
            Finish("READ", If(ActMiss = 0, "[PASS]", "") & SumTag(Target), ActMiss = 0)
        End If
    End Sub

    Private Sub Finish(ByVal name As String, ByVal tags As String, ByVal ok As Boolean)
        Log("  " & name & " " & tags)
        If LogSetting = 1 OrElse (LogSetting = 2 AndAlso Not ok) Then
            Dim t As DateTime = SysNow().AddMinutes(DiffMin)
            Dim n As String = t.ToString("yyyyMMdd", Inv) & ".LOG"
            Dim s As New MemoryStream()
            If Logs.ContainsKey(n) Then s.Write(Logs(n).Data, 0, Logs(n).Data.Length)
            Dim l As Byte() = Latin.GetBytes(t.ToString("yyyy/MM/dd HH:mm:ss", Inv) & " " & name & " " & If(ok, "OK", "NG") & " " &
                                             tags.Replace("[", "").Replace("]", " ") & "MODULE=" & CurName & " FILE=" & Cur().CurFile & vbCrLf)
            s.Write(l, 0, l.Length)
            Logs(n) = New SdFile(n, Stamp(), s.ToArray())
        End If
        Reply(tags & "[C]")
    End Sub

    '----- fixed-length data after a command: UCA0 value, time text, serial, IP setting, V02 -----
    Private Sub UcaStart()
        Send(ChrW(LogSetting))
        Cmd = "UCA0" : Need = 1 : Bin = New MemoryStream() : Mode = Md.Fixed
    End Sub

    Private Sub FixedDone()
        Mode = Md.Idle
        Dim b As Byte() = Bin.ToArray()
        Dim t As String = Latin.GetString(b)
        Select Case Cmd
            Case "UCA0"             ' the value is echoed; CR "U" CR then sets it
                Send(t)
                UcaVal = b(0)
                Line = "UCA0" : Stage = 0
            Case "UCA1", "UCA2"
                Dim v As DateTime
                If Not DateTime.TryParseExact(t, "yyyy/MM/dd HH:mm:ss", Inv, Globalization.DateTimeStyles.None, v) Then Fail("213:TIME FORMAT ERROR") : Return
                If Cmd = "UCA1" Then
                    ClockOffset = v - DateTime.Now
                Else
                    DiffMin = CInt(Math.Round((v - SysNow()).TotalMinutes))
                    If Math.Abs(DiffMin) > 1439 Then ClockOffset = v - DateTime.Now : DiffMin = 0 ' hhmm holds less than a day
                End If
                Log("  " & If(Cmd = "UCA1", "system", "writer") & " time " & t)
                Reply("[C]")
            Case "UCF2", "UCF3"
                If Cmd = "UCF2" Then HardSerial = t Else SdSerial = t
                Log("  serial " & t)
                Reply("[C]")
            Case "UEB"              ' address, mask, gateway low byte first, port low byte first
                Dim h As New StringBuilder
                For Each k As Integer In New Integer() {3, 2, 1, 0, 7, 6, 5, 4, 11, 10, 9, 8, 13, 12}
                    h.Append(b(k).ToString("X2"))
                Next
                IpHex = h.ToString()
                Log("  IP setting " & IpHex)
                Reply("[C]")
            Case "V02"
                If V02Len < 0 Then
                    Try
                        V02Len = Convert.ToInt64(t, 16)
                    Catch ex As Exception
                        V02Len = 0
                    End Try
                    If V02Len < 2 Then Fail("212:DATA FORMAT ERROR") : Return
                    Need = V02Len : Bin = New MemoryStream() : Mode = Md.Fixed
                    Return
                End If
                Univ2(t)
        End Select
    End Sub

    Private Sub WlanDone(ByVal t As String)
        Mode = Md.Idle
        If Not t.StartsWith("[WLAN]" & vbCrLf) Then Fail("212:DATA FORMAT ERROR") : Return
        Wlan = t.Substring(8, t.Length - 15)
        Log("  WLAN setting stored")
        Reply("[C]")
    End Sub

    '----- licences, firmware and hard version files -----
    Private Sub StoredLicenceOrFirmware(ByVal f As SdFile)
        If Cmd = "UCB7" AndAlso Not f.Name.EndsWith(".ALC") Then
            Firmware = f.Name
        ElseIf Not Licences.Contains(Path.GetFileNameWithoutExtension(f.Name)) Then
            Licences.Add(Path.GetFileNameWithoutExtension(f.Name))
        End If
    End Sub

    Shared Function Newest(ByVal ext As String) As SdFile
        Dim r As SdFile = Nothing
        For Each f As SdFile In RootFiles.Values
            If f.Name.EndsWith(ext) AndAlso (r Is Nothing OrElse String.CompareOrdinal(f.Stamp, r.Stamp) >= 0) Then r = f
        Next
        Return r
    End Function

    '----- universal commands: V00/V01 run a command file of the current module into a result file -----
    Private Sub Univ(ByVal code As String, ByVal a As String)
        Dim p() As String = a.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        If p.Length < If(code = "V01", 4, 2) OrElse Not Cur().Files.ContainsKey(p(0)) Then Fail("U1:COMMAND FILE NOT FOUND") : Return
        Dim o As String = If(code = "V01", p(2) & " " & p(3), "")
        Dim cmdFile As SdFile = Cur().Files(p(0))
        Dim r As String = "COMMAND " & p(0) & " (" & cmdFile.Data.Length & " BYTES)" & vbCrLf & "OPTION " & o & vbCrLf & "RESULT OK" & vbCrLf
        Cur().Files(p(1)) = New SdFile(p(1), Stamp(), Latin.GetBytes(r))
        Reply(o & "[C]")
    End Sub

    ''' <summary>V02 body "#0004...##": answered with a log, "##", then "[C]" (or "nnn:TEXT%").</summary>
    Private Sub Univ2(ByVal body As String)
        Dim n As Integer = 0, blocks As Integer = 0
        For Each tok As String In body.Split("#"c)
            If tok.Length < 4 Then Continue For
            n += 1
            If tok.StartsWith("0004") OrElse tok.StartsWith("00FF") Then blocks += 1
        Next
        Log("  V02 " & n & " commands")
        If Not body.EndsWith("##") OrElse n = 0 Then
            Reply("V02 FORMAT ERROR" & vbCrLf & "##212:DATA FORMAT ERROR%")
        Else
            Reply("V02 " & n & " COMMANDS " & blocks & " BLOCKS OK" & vbCrLf & "##[C]")
        End If
    End Sub

End Class
