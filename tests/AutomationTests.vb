Imports System.IO
Imports airConnect

''' <summary>
''' The automation calls of remote_class11, made on the fixture's engine as
''' airConnectCom.remote_class12 forwards them. PC paths are passed with backslashes, as a Windows
''' client writes them (MONO_IOMAP maps them).
''' </summary>
<Collection("engine")>
Public Class AutomationTests
    Implements IDisposable

    ''' <summary>
    ''' The fixture shared by the "engine" collection. xUnit makes a new instance of this class for
    ''' each test but reuses one fixture, so every test drives one engine and one device. Whatever a
    ''' test changes there (link, selected module, command_mode) must be put back by Dispose.
    ''' </summary>
    Private ReadOnly F As EngineFixture
    Private ReadOnly E As remote_class11
    ''' <summary>
    ''' A fresh folder for each test instance. The "N" format gives 32 hex digits without dashes, so
    ''' two tests never share files. Dispose deletes it with everything in it.
    ''' </summary>
    Private ReadOnly Pc As String = Path.Combine(Path.GetTempPath(), "airc_auto_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Modules this test created, which Dispose deletes. UseModule adds its own. Tests that make a
    ''' module another way (copy_module, batch_download) add the name by hand.
    ''' </summary>
    Private ReadOnly Made As New List(Of String)
    ''' <summary>
    ''' The module shown in the form before the test. Dispose selects it again, but only if the test
    ''' made modules.
    ''' </summary>
    Private ReadOnly PriorModule As String

    Public Sub New(ByVal fixture As EngineFixture)
        F = fixture
        E = F.Engine
        Directory.CreateDirectory(Pc)
        Dim m As String = ""
        ' m is read on the next line, so this relies on OnForms having run the lambda before it
        ' returns. The form control is read through OnForms rather than directly from the test
        ' thread.
        F.OnForms(Sub() m = Remote.C_module.Text)
        PriorModule = m
        E.END_status(m)     ' no end status left over from an earlier test
    End Sub

    ''' <summary>Leaves the engine as other tests expect it: free, on LAN, own modules gone, prior module selected.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' A call that never frees the slot (a fault the tests report) would make every later test Busy.
        command_mode = 0
        ' Takes any end status this test left unread, so the next test's WaitEnd cannot return it.
        E.END_status("")
        ' Link tests switch to USB, break the link or leave it marked broken after a failed check.
        ' Any mode but 1, or a nonzero Comm_Err, brings the LAN link back before the module calls
        ' below are sent.
        If COM_MODE <> 1 Or Remote.Comm_Err <> 0 Then E.com_check("LAN", EngineFixture.LanPort, "127.0.0.1")
        For Each m As String In Made
            ' Results are ignored, so a module the test already deleted does not make cleanup
            ' throw and skip the steps after it.
            E.delete_module(m)
        Next
        ' Only modules made here can have changed the selection. An empty PriorModule means
        ' nothing was selected, and then nothing is reselected.
        If Made.Count > 0 And PriorModule <> "" Then E.select_module(PriorModule)
        Directory.Delete(Pc, True)
    End Sub

    '----- helpers -----
    Private Function Err() As String
        ' status fills s with the last call's error text, which is empty after a success. Asserts
        ' pass it as their message, so a failure shows the engine's own error.
        Dim s As String = ""
        E.status(s)
        Return s
    End Function

    ''' <summary>Windows form of a path in the test folder (rel may use "\").</summary>
    Private Function Win(ByVal rel As String) As String
        Return Path.Combine(Pc, rel.Replace("\", "/")).Replace("/", "\")
    End Function

    ''' <summary>A PC file in the test folder (its folder created, text written if given).</summary>
    Private Function PcFile(ByVal rel As String, Optional ByVal text As String = Nothing) As String
        ' With text left as Nothing, only the folder is made and any file already there is
        ' untouched. That gives an upload target, or a missing source such as NONE.HEX. An empty
        ' string would write an empty file instead.
        Dim p As String = Path.Combine(Pc, rel.Replace("\", "/"))
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        If text IsNot Nothing Then IO.File.WriteAllText(p, text)
        Return Win(rel)
    End Function

    Private Function PcDir(ByVal rel As String) As String
        ' rel is combined unchanged, so callers pass plain folder names without "\".
        Directory.CreateDirectory(Path.Combine(Pc, rel))
        Return Win(rel)
    End Function

    Private Function Bytes(ByVal name As String) As Byte()
        Return IO.File.ReadAllBytes(Path.Combine(Pc, name))
    End Function

    ''' <summary>
    ''' The name is recorded only after create_module succeeds, because a failed Assert throws
    ''' first. Dispose therefore never deletes a module this test did not make.
    ''' </summary>
    Private Sub UseModule(ByVal name As String)
        Assert.True(E.create_module(name), Err())
        Made.Add(name)
        Assert.True(E.select_module(name), Err())
    End Sub

    Private Function CurrentFile() As String
        ' Only the fifth value, the current file, is used. Control_module_buffer_clear_and_format
        ' reads the first, the control module name.
        Dim a As String = "", b As String = "", c As String = "", d As String = "", cur As String = ""
        Assert.True(E.get_currentyim_info(a, b, c, d, cur), Err())
        Return cur
    End Function

    ''' <summary>Waits for the end of a START_ call; returns END_status's data.</summary>
    Private Function WaitEnd(Optional ByVal sel As Boolean = False) As String
        ' Polls 100 times at 100 ms, about 10 s in all. sel picks select_status, for
        ' select_module2 and START_select_module, over END_status. The data is "" on success,
        ' otherwise the error text or "SUM = ...".
        Dim d As String = ""
        For i As Integer = 1 To 100
            If If(sel, E.select_status(d), E.END_status(d)) Then
                ' The end is reported just before the program's last cleanup clears command_mode.
                Threading.SpinWait.SpinUntil(Function() command_mode = 0, 5000)
                Return d
            End If
            Threading.Thread.Sleep(100)
        Next
        Throw New TimeoutException("no end status; command_mode " & command_mode)
    End Function

    ''' <summary>Reads the device's own state over a second LAN connection: cmd CR "U" CR, reply to [C] or %.</summary>
    Private Function Ask(ByVal cmd As String) As String
        Using c As New Net.Sockets.TcpClient("127.0.0.1", EngineFixture.LanPort)
            Dim s As Net.Sockets.NetworkStream = c.GetStream()
            s.ReadTimeout = 5000
            ' ESC (27) comes first, then the command, then CR "U" CR, all as ASCII.
            Dim b As Byte() = Text.Encoding.ASCII.GetBytes(ChrW(27) & cmd & vbCr & "U" & vbCr)
            s.Write(b, 0, b.Length)
            Dim r As String = "", buf(4095) As Byte
            ' Stops at the end mark "[C]" or the error mark "%", or when the device closes (Read
            ' gives 0). Because of the 5000 ms ReadTimeout, a silent device makes Read throw
            ' instead of hanging the test.
            Do Until r.Contains("[C]") Or r.Contains("%")
                Dim n As Integer = s.Read(buf, 0, buf.Length)
                If n = 0 Then Exit Do
                ' Code page 28591 (ISO-8859-1) maps each byte to one character, so bytes above 127
                ' survive the decoding.
                r &= Text.Encoding.GetEncoding(28591).GetString(buf, 0, n)
            Loop
            Return r
        End Using
    End Function

    ''' <summary>The device's parameters as a parameter file holds them: U62 rows, then U66 rows 19-50.</summary>
    Private Function DeviceRows() As String
        ' A parameter row is exactly 66 upper-case hex digits on its own line. Other lines of the
        ' reply, such as the end mark, are dropped.
        Dim hexRow As New Text.RegularExpressions.Regex("^[0-9A-F]{66}$")
        Dim rows As New List(Of String)
        For Each cmd As String In {"U62", "U66"}
            Dim r As New List(Of String)
            For Each l As String In Ask(cmd).Split(New String() {vbCrLf}, StringSplitOptions.None)
                If hexRow.IsMatch(l) Then r.Add(l & vbCrLf)
            Next
            ' Keeps the last 32 rows of each reply, giving 64 rows that each end in CRLF. GetRange
            ' throws if a reply holds fewer than 32 rows.
            rows.AddRange(r.GetRange(r.Count - 32, 32))
        Next
        Return String.Concat(rows)
    End Function

    ''' <summary>
    ''' Intel HEX: four data bytes 01 02 03 04 at address 0, then the end record. Checksum:
    ''' 04+01+02+03+04 = 0x0E, and 0x100 - 0x0E = 0xF2. For HEX2 the sum is 04+0A+0B+0C+0D = 0x32,
    ''' giving 0xCE.
    ''' </summary>
    Const HEX1 As String = ":0400000001020304F2" & vbCrLf & ":00000001FF" & vbCrLf
    Const HEX2 As String = ":040000000A0B0C0DCE" & vbCrLf & ":00000001FF" & vbCrLf

    '===== engine and identity =====
    <Fact>
    Public Sub AppText_Info_and_status()
        Dim old As String = E.GetAppText()
        E.SetAppText("AUTOMATION TEST")
        Assert.Equal("AUTOMATION TEST", E.GetAppText())
        ' The app text is put back, because the engine is shared.
        E.SetAppText(old)
        Dim info As String = E.GetInfo(0)
        Assert.Contains("Name" & vbTab & vbTab & "= airConnect ", info)
        ' EndsWith means the ExePath entry must be the last thing GetInfo(0) returns.
        Assert.EndsWith("ExePath" & vbTab & vbTab & "= " & F.Folder, info)
        ' status reports the last call's error, and nothing after a success.
        Assert.False(E.select_module(""))
        Assert.Equal("201:Module not found.", Err())
        Assert.True(E.com_check2())
        Assert.Equal("", Err())
    End Sub

    '===== link =====
    <Fact>
    Public Sub Link_USB_LAN_break_and_reconnect()
        Dim mark As Integer = F.LogMark()
        ' The mark is taken before the call, so LogSince returns only the traffic this call
        ' caused. Its lines name the port, as the patterns below match.
        Assert.True(E.com_check("USB", 0, ""), Err())
        ' Reset (CAN), then the parameters: U62 (Para_Rcv) or 0x1A (Para_Get).
        Assert.Matches("\[USB\] CAN\n\[USB\] ~[^\n]*\n\[USB\] (U62|1A)", F.LogSince(mark).Replace(vbCr, ""))
        mark = F.LogMark()
        Dim serial As String = ""
        Assert.True(E.get_hard_serial(serial), Err())
        Assert.Contains("[USB] UAD", F.LogSince(mark))
        Assert.True(E.com_check("LAN", EngineFixture.LanPort, "127.0.0.1"), Err())
        ' Switching to LAN must also close the USB side.
        Assert.False(airUSB.isOpen)
        mark = F.LogMark()
        Assert.True(E.get_hard_serial(serial), Err())
        Assert.Contains("[LAN] UAD", F.LogSince(mark))
        Assert.True(E.comm_break("127.0.0.1"), Err())
        Assert.False(E.com_check2())
        ' Each 110 text ends in two digits set by the situation. A failed com_check gives 00.
        ' Later calls on a broken link give 01. com_check2 after comm_break gives 02.
        Assert.StartsWith("110:Can not Connected to AF930. 02", Err())
        Assert.True(E.com_check("LAN", EngineFixture.LanPort, "127.0.0.1"), Err())
        Assert.True(E.com_check2())
        ' Each call is wrapped in a Func, so its error is read right after that call and not after
        ' the last one.
        For Each c As Func(Of Boolean) In {Function() E.set_rs232c_parameter("9600", "8", "1", "N"), Function() E.ether_close(), Function() E.power_check()}
            Assert.False(c())
            Assert.Equal("900:This function is not support.", Err())
        Next
    End Sub

    <Fact>
    Public Sub Link_errors_broken_link_answers_110_until_reconnected()
        Assert.False(E.com_check("SERIAL", 0, ""))
        Assert.Equal("900:This function is not support.", Err())
        Assert.False(E.comm_break(""))
        Assert.Equal("114:Not IP Address.", Err())
        ' A failed check leaves the link marked broken: every kind of call answers 110.
        Assert.False(E.com_check("LAN", 1, "127.0.0.1"))
        Assert.Equal("110:Can not Connected to AF930. 00", Err())
        Assert.False(E.buffer_clear())
        Assert.Equal("110:Can not Connected to AF930. 01", Err())
        Assert.False(E.select_module("X.YIM"))
        Assert.Equal("110:Can not Connected to AF930. 01", Err())
        Assert.False(E.START_buffer_clear())
        Assert.Equal("110:Can not Connected to AF930. 01", Err())
        ' 0S is a Short literal, matching command_mode's type. It shows that a refused START_ call
        ' never took the slot.
        Assert.Equal(0S, command_mode)
        Assert.True(E.com_check("LAN", EngineFixture.LanPort, "127.0.0.1"), Err())
        Assert.True(E.buffer_clear(), Err())
    End Sub

    <Fact>
    Public Sub START_calls_need_the_LAN_link_and_free_the_slot_when_refused()
        Assert.True(E.com_check("USB", 0, ""), Err())
        Assert.False(E.START_buffer_clear())
        Assert.Equal("900:This function is not support.", Err())
        Assert.Equal(0S, command_mode)
        ' Even when refused, a START_ call leaves its error as the end status, so a client polling
        ' END_status after it still gets the 900.
        Assert.Equal("900:This function is not support.", WaitEnd())
        Assert.False(E.START_univ_cmd("A.TXT", "B.TXT"))
        Assert.Equal("900:This function is not support.", Err())
        ' Calls other than START_ still work over USB.
        Assert.True(E.buffer_clear(), Err())
    End Sub

    <Fact>
    Public Sub Busy_calls_are_refused_and_leave_the_running_command_alone()
        ' Sets the slot directly, to stand for a running START_program without sending anything to
        ' the device.
        command_mode = ScriptCmd.START_program   ' a START_ call still running
        Try
            For Each c As Func(Of Boolean) In {Function() E.buffer_clear(), Function() E.START_file_purge("A.HEX"), Function() E.select_module2("A.YIM"),
                                               Function() E.com_check("USB", 0, ""), Function() E.display_type("1"), Function() E.select_module("A.YIM"),
                                               Function() E.univ_cmd("A.TXT", "B.TXT")}
                Assert.False(c())
                Assert.Equal("Busy", Err())
                ' The enum is cast to Short so both arguments have one type. The running command
                ' must survive every refused call.
                Assert.Equal(CShort(ScriptCmd.START_program), command_mode)
            Next
        Finally
            ' In Finally, so a failed assert cannot leave every later test answering Busy.
            command_mode = 0
        End Try
    End Sub

    '===== modules =====
    <Fact>
    Public Sub Modules_create_select_copy_delete_info()
        UseModule("AT33A.YIM")
        Assert.True(E.file_download(PcFile("DATA.HEX", HEX1)), Err())
        Assert.Equal("DATA.HEX", CurrentFile())
        ' copy_module copies the selected module, with its files and current file, under a new
        ' name.
        Assert.True(E.copy_module("AT33B.YIM"), Err())
        Made.Add("AT33B.YIM")
        Assert.True(E.select_module2("AT33B.YIM"), Err())
        ' select_module2 only starts the change; the result arrives through select_status.
        Assert.Equal("", WaitEnd(True))
        Dim m As String = ""
        F.OnForms(Sub() m = Remote.C_module.Text)
        Assert.Equal("AT33B.YIM", m)
        Assert.Equal("DATA.HEX", CurrentFile())
        Assert.True(E.START_select_module("AT33A.YIM"), Err())
        Assert.Equal("", WaitEnd(True))
        F.OnForms(Sub() m = Remote.C_module.Text)
        Assert.Equal("AT33A.YIM", m)
        Assert.True(E.delete_module("AT33B.YIM"), Err())
        Assert.False(E.select_module("AT33B.YIM"))
        ' A missing module named in full gets this upper-case text. An empty name gets the
        ' mixed-case "201:Module not found." instead, as in Module_errors.
        Assert.Equal("201:MODULE NOT FOUND", Err())
    End Sub

    <Fact>
    Public Sub Module_errors()
        UseModule("AT33C.YIM")
        Assert.False(E.create_module("AT33C.YIM"))
        Assert.Equal("207:MODULE ALREADY EXISTS", Err())
        Assert.False(E.copy_module("AT33C.YIM"))
        Assert.Equal("207:MODULE ALREADY EXISTS", Err())
        Assert.False(E.delete_module(""))
        Assert.Equal("201:Module not found.", Err())
        ' select_module2 starts; its failure comes through select_status and frees the slot.
        Assert.True(E.select_module2("AT33NONE.YIM"), Err())
        Assert.Equal("201:MODULE NOT FOUND", WaitEnd(True))
        Assert.Equal(0S, command_mode)
        Assert.True(E.delete_module("AT33C.YIM"), Err())
        Dim a As String = "", b As String = "", c As String = "", d As String = "", cur As String = ""
        ' With the selected module deleted, no module is selected, so the info call fails with
        ' 207.
        Assert.False(E.get_currentyim_info(a, b, c, d, cur))
        Assert.Equal("207:YIM folder is not selected.", Err())
    End Sub

    '===== files of the current module =====
    <Fact>
    Public Sub Module_files_download_select_load_upload_purge()
        UseModule("AT34.YIM")
        Assert.True(E.file_download(PcFile("DATA.HEX", HEX1)), Err())
        Assert.True(E.START_file_download(PcFile("DATA2.HEX", HEX2)), Err())
        Assert.Equal("", WaitEnd())
        ' The START_ download made the newest file the current one.
        Assert.Equal("DATA2.HEX", CurrentFile())
        Assert.True(E.file_select("DATA.HEX"), Err())
        Assert.Equal("DATA.HEX", CurrentFile())
        Assert.True(E.file_upload(PcFile("OUT1.HEX")), Err())
        ' The upload writes a 16-byte record (count 10): the four bytes of HEX1 and then FF
        ' padding.
        Assert.Contains(":1000000001020304FF", IO.File.ReadAllText(Path.Combine(Pc, "OUT1.HEX")))
        ' file_load puts DATA2.HEX in the buffer. The next upload returns its bytes, so uploads
        ' take their data from the loaded content.
        Assert.True(E.file_load("DATA2.HEX"), Err())
        Assert.True(E.file_upload(PcFile("OUT2.HEX")), Err())
        Assert.Contains(":100000000A0B0C0DFF", IO.File.ReadAllText(Path.Combine(Pc, "OUT2.HEX")))
        Assert.True(E.file_purge("DATA.HEX"), Err())
        Assert.False(E.file_select("DATA.HEX"))
        Assert.True(E.START_file_purge("DATA2.HEX"), Err())
        Assert.Equal("", WaitEnd())
        Assert.False(E.file_load("DATA2.HEX"))
        ' No text is given, but DATA.HEX still holds HEX1 from the first step, so the download
        ' succeeds.
        Assert.True(E.file_download(PcFile("DATA.HEX")), Err())
        Assert.True(E.file_all_purge(), Err())
        Assert.False(E.file_load("DATA.HEX"))
        Assert.Equal("100:File not found.", Err())
    End Sub

    <Fact>
    Public Sub File_errors_100()
        UseModule("AT34B.YIM")
        ' NONE.HEX was never written (PcFile without text), so the call fails with 100.
        Assert.False(E.file_download(PcFile("NONE.HEX")))
        Assert.Equal("100:File not found.", Err())
        Assert.False(E.file_purge("NONE.HEX"))
        Assert.Equal("100:File not found.", Err())
        Assert.False(E.file_select(""))
        Assert.Equal("100:File not found.", Err())
        Assert.False(E.dosfile_download(PcFile("NONE.TXT")))
        Assert.Equal("100:File not found.", Err())
    End Sub

    '===== DOS area files =====
    <Fact>
    Public Sub DOS_files_round_trip_and_control_purge()
        UseModule("AT35.YIM")
        Assert.True(E.dosfile_download(PcFile("B35A.TXT", "bundle A" & vbCrLf)), Err())
        Assert.True(E.START_dosfile_download(PcFile("B35B.TXT", "bundle B")), Err())
        Assert.Equal("", WaitEnd())
        Dim listed As Boolean
        ' The PC file list of the form must show a file sent by the START_ form once it has ended.
        F.OnForms(Sub() listed = Remote.PC_file.Items.Contains("B35B.TXT"))
        Assert.True(listed, "B35B.TXT in the file list")
        Assert.True(E.ctrl_dosfile_download(PcFile("C35A.TXT", "control A")), Err())
        Assert.True(E.START_ctrl_dosfile_download(PcFile("C35B.TXT", "control B")), Err())
        Assert.Equal("", WaitEnd())
        For Each n As String In {"B35A.TXT", "B35B.TXT"}
            ' The file part of the PC path, not its folder, selects which area file comes back.
            ' Byte equality with the file sent proves the round trip.
            Assert.True(E.dosfile_upload(PcFile("up\" & n)), Err())
            Assert.Equal(Bytes(n), Bytes("up/" & n))
        Next
        For Each n As String In {"C35A.TXT", "C35B.TXT"}
            Assert.True(E.ctrl_dosfile_upload(PcFile("up\" & n)), Err())
            Assert.Equal(Bytes(n), Bytes("up/" & n))
        Next
        Assert.True(E.ctrl_file_purge("C35A.TXT"), Err())
        ' A new folder "up2", so the failed upload cannot be confused with the copies already in
        ' "up".
        Assert.False(E.ctrl_dosfile_upload(PcFile("up2\C35A.TXT")))
        Assert.True(E.ctrl_file_all_purge(), Err())
        Assert.False(E.ctrl_dosfile_upload(PcFile("up2\C35B.TXT")))
        ' Purging a file already removed by the purge-all must fail.
        Assert.False(E.ctrl_file_purge("C35B.TXT"))
    End Sub

    '===== control module and parameters =====
    <Fact>
    Public Sub Parameter_file_round_trip()
        ' As the engine starts (Module1.Main): earlier calls may have switched the full parameter read on.
        Dim was As Boolean = Para_Rcv_Flag
        ' Restored in Finally, so the other tests still see the flag as they left it.
        Para_Rcv_Flag = False
        Try
            UseModule("AT36.YIM")
            Assert.True(E.file_download(PcFile("P36.HEX", HEX1)), Err())   ' the parameters now name P36.HEX
            Assert.True(E.parameter_upload(PcFile("P1.PRM")), Err())
            ' The uploaded file must equal the 64 rows read straight from the device, so the file
            ' holds exactly those rows and nothing else.
            Assert.Equal(DeviceRows(), IO.File.ReadAllText(Path.Combine(Pc, "P1.PRM")))
            Dim mark As Integer = F.LogMark()
            Assert.True(E.parameter_download(PcFile("P1.PRM")), Err())
            Assert.Contains("parameters stored", F.LogSince(mark))
            Assert.True(E.parameter_upload(PcFile("P2.PRM")), Err())
            ' A second upload after sending the file back must match byte for byte, so the round
            ' trip changes nothing.
            Assert.Equal(Bytes("P1.PRM"), Bytes("P2.PRM"))
        Finally
            Para_Rcv_Flag = was
        End Try
    End Sub

    <Fact>
    Public Sub Control_module_buffer_clear_and_format()
        UseModule("AT36B.YIM")
        Assert.True(E.control_module_download(PcFile("PROG.CM", "definition program")), Err())
        Dim cm As String = "", b As String = "", c As String = "", d As String = "", cur As String = ""
        Assert.True(E.get_currentyim_info(cm, b, c, d, cur), Err())
        ' The control module name is the file name without its extension, with "NA" in front:
        ' PROG.CM gives "NAPROG".
        Assert.Equal("NAPROG", cm)
        Assert.True(E.file_download(PcFile("DATA.HEX", HEX1)), Err())
        Assert.True(E.buffer_clear(), Err())
        Assert.True(E.file_upload(PcFile("OUT.HEX")), Err())
        ' After buffer_clear, an upload holds only the end record, so the buffer has no data left.
        Assert.Equal(":00000001FF", IO.File.ReadAllText(Path.Combine(Pc, "OUT.HEX")).Trim())
        Assert.True(E.file_load("DATA.HEX"), Err())
        Dim m As Integer = F.LogMark()
        Assert.True(E.START_buffer_clear(), Err())
        Assert.Equal("", WaitEnd())
        ' Reset_ESC waits for its replies, then U2 ends through the socket's data event.
        Assert.Matches("\[LAN\] ESC\n\[LAN\] ~[^\n]*\n\[LAN\] U2\n", F.LogSince(m).Replace(vbCr, ""))
        ' After START_buffer_clear the module names no current file any more.
        Assert.Equal("", CurrentFile())
        Assert.True(E.ctrl_dosfile_download(PcFile("C36.TXT", "control")), Err())
        Assert.True(E.control_module_format2(0), Err())
        ' Formatting the control module removed the control-area file sent just before.
        Assert.False(E.ctrl_dosfile_upload(PcFile("up\C36.TXT")))
    End Sub

    '===== device functions =====
    <Fact>
    Public Sub Target_actions_sums_and_end_status()
        UseModule("AT37.YIM")
        Assert.True(E.file_download(PcFile("DATA.HEX", HEX1)), Err())
        Assert.True(E.device_erase(), Err())
        Assert.True(E.blank(), Err())
        Dim sum As Integer = -1, sum2 As Integer = -1, sum3 As Integer = -1, both As Integer = -1
        ' The target was just erased and the buffer holds HEX1, so verifying the target against
        ' the buffer fails with 120.
        Assert.False(E.read(sum2))
        Assert.Equal("120:Target Action error.", Err())
        Assert.True(E.program(sum), Err())
        Assert.NotEqual(0, sum)
        Assert.True(E.read(sum2), Err())
        ' Reading back the target that program wrote gives the same sum.
        Assert.Equal(sum, sum2)
        Assert.True(E.device_erase(), Err())
        Assert.True(E.request_sum(both), Err())
        Assert.Equal(sum, both)                   ' target sum (erased: 00), then buffer sum, two hex digits each
        Assert.True(E.epr(sum3), Err())
        Assert.Equal(sum, sum3)
        Assert.True(E.copy(), Err())
        Assert.True(E.check_ysm(), Err())
        Assert.True(E.START_program(), Err())
        ' The end data is "SUM = " and the sum in eight hex digits with leading zeros. A sum of
        ' 0x1F gives "SUM = 0000001F".
        Assert.Equal("SUM = " & Right("0000000" & Hex(sum), 8), WaitEnd())
        Dim again As String = ""
        Assert.False(E.END_status(again))        ' reported once
    End Sub

    '===== folders and full paths =====
    <Fact>
    Public Sub Folder_lists_DOS_area_and_unsupported_full_paths()
        UseModule("AT38.YIM")
        Dim size1 As String = "", size2 As String = ""
        Assert.True(E.dos_area_get(size1), Err())
        Assert.True(E.dosfile_download(PcFile("B38.TXT", New String("x"c, 1000))), Err())
        Assert.True(E.dos_area_get(size2), Err())
        ' The second space-separated field of the area size drops by exactly the 1000 bytes just
        ' written.
        Assert.Equal(Val(size1.Split(" "c)(1)) - 1000, Val(size2.Split(" "c)(1)))
        Dim list As String = ""
        ' ":\" is the root, where the module folders are listed. The search name is a wildcard
        ' pattern. Inside a module the listing holds its files.
        Assert.True(E.folder_file_get(":\", "AT38*", list), Err())
        Assert.Contains("AT38.YIM", list)
        Assert.True(E.folder_file_get(":\AT38.YIM", "*", list), Err())
        Assert.Contains("B38.TXT", list)
        Assert.False(E.folder_file_get(":\AT38.YIM\SYSTEM", "*", list))
        Assert.Equal("1066:Full Path Error!", Err())
        Assert.False(E.folder_file_get(":\", "", list))
        Assert.Equal("115:The search name is not defined.", Err())
        For Each c As Func(Of Boolean) In {Function() E.folder_select(":\A"), Function() E.folder_create(":\A"), Function() E.folder_delete(":\A"),
                                           Function() E.folder_copy(":\A", ":\B"), Function() E.folder_info(":\A", list), Function() E.file_fullpath_download("C:\A", ":\A"),
                                           Function() E.file_fullpath_upload("C:\A", ":\A"), Function() E.file_fullpath_purge(":\A"), Function() E.file_fullpath_all_purge(":\A")}
            Assert.False(c())
            Assert.Equal("900:This function is not support.", Err())
        Next
        ' None of the unsupported calls took the slot.
        Assert.Equal(0S, command_mode)
    End Sub

    '===== universal commands =====
    <Fact>
    Public Sub Universal_commands_run_on_the_device()
        UseModule("AT39.YIM")
        Assert.True(E.dosfile_download(PcFile("CMD39.TXT", "command")), Err())
        ' The command file comes from the module's DOS area, and the result is written there under
        ' the second name, so dosfile_upload can fetch it.
        Assert.True(E.univ_cmd("CMD39.TXT", "RES1.TXT"), Err())
        Assert.True(E.dosfile_upload(PcFile("up\RES1.TXT")), Err())
        Assert.Contains("COMMAND CMD39.TXT", IO.File.ReadAllText(Path.Combine(Pc, "up/RES1.TXT")))
        Assert.True(E.START_univ_cmd("CMD39.TXT", "RES2.TXT"), Err())
        Assert.Equal("", WaitEnd())
        Assert.True(E.dosfile_upload(PcFile("up\RES2.TXT")), Err())
        Assert.False(E.univ_cmd("NONE.TXT", "RES3.TXT"))
        Assert.Equal("U1:COMMAND FILE NOT FOUND", Err())
        Assert.False(E.univ_cmd("TOOLONGNAME.TXT", "RES3.TXT"))   ' refused before sending (8.3 names)
        ' StartsWith, because the text may carry more after the code.
        Assert.StartsWith("U1:COMMAND FILE NOT FOUND", Err())
    End Sub

    <Fact>
    Public Sub univ_cmd2_runs_and_univ_cmd2_status_returns_its_answer()
        UseModule("AT39B.YIM")
        Assert.True(E.dosfile_download(PcFile("CMD39.TXT", "command")), Err())
        Dim a1 As String = "12", a2 As String = "AB"
        ' The two option strings go out with the command. univ_cmd2_status returns them again once
        ' the command has ended.
        Assert.True(E.univ_cmd2("CMD39.TXT", "RES4.TXT", a1, a2), Err())
        Dim d As String = "", o1 As String = "", o2 As String = "", done As Boolean
        ' Polls like WaitEnd: 100 times at 100 ms.
        For i As Integer = 1 To 100
            done = E.univ_cmd2_status(d, o1, o2)
            If done Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.True(done, "univ_cmd2_status never reports the end; command_mode " & command_mode)
        Assert.Equal("", d)
        Assert.Equal({"12", "AB"}, {o1, o2})
        Assert.Equal(0S, command_mode)
        Assert.True(E.dosfile_upload(PcFile("up\RES4.TXT")), Err())
        ' The options reach the device joined by one space.
        Assert.Contains("OPTION 12 AB", IO.File.ReadAllText(Path.Combine(Pc, "up/RES4.TXT")))
    End Sub

    ''' <summary>An S1 record of a universal command file: count, address, data, checksum.</summary>
    Private Shared Function S1(ByVal addr As String, ByVal data As String) As String
        ' The count covers the data bytes, two address bytes and the checksum byte. Example:
        ' S1("0004", "0001") gives count 05, b = "0500040001", sum 0x0A, checksum 255 - 10 = 0xF5,
        ' so the record is "S1050004 0001F5" without the space. S1("00FF", "") gives "S10300FFFD".
        Dim b As String = (data.Length \ 2 + 3).ToString("X2") & addr & data
        Dim sum As Integer = 0
        For i As Integer = 0 To b.Length - 2 Step 2
            sum += Convert.ToInt32(b.Substring(i, 2), 16)
        Next
        Return "S1" & b & (255 - (sum And 255)).ToString("X2") & vbCrLf
    End Function

    <Fact>
    Public Sub new_univ_cmd_runs_a_command_file()
        ' new_univ_cmd takes drive-letter paths; MONO_IOMAP resolves "C:\" to a folder "C:" here.
        Dim dir As String = Path.GetFullPath("C:")
        Directory.CreateDirectory(dir)
        Try
            ' The first record carries 16 data bytes.
            Dim first As String = S1("0000", "0123456789ABCDEF0123456789ABCDEF")
            IO.File.WriteAllText(Path.Combine(dir, "NU.TXT"), first & S1("0001", "1122334455667788") & S1("0002", "A1A2A3A4A5A6A7A8") &
                                 S1("0003", "B1B2B3B4B5B6B7B8") & S1("0004", "0001") & S1("00FF", ""))
            Dim m As Integer = F.LogMark()
            Assert.True(E.new_univ_cmd("C:\NU.TXT", "C:\NRES.TXT"), Err())
            ' Six records were written and the device counted six commands, so each record was
            ' sent as one command.
            Assert.Contains("V02 6 commands", F.LogSince(m))
            Assert.Contains("/*C:\NU.TXT*/", IO.File.ReadAllText(Path.Combine(dir, "NRES.TXT")))
            ' A column that never ends (#0004) is a format error; no V02 is sent.
            IO.File.WriteAllText(Path.Combine(dir, "NU.TXT"), first)
            Assert.False(E.new_univ_cmd("C:\NU.TXT", "C:\NRES2.TXT"))
            Assert.Equal("102:File format error. ", Err())     ' the code drops only the "%" of " %"
        Finally
            ' The folder "C:" is made in the working directory, so it is removed even if an assert
            ' fails.
            Directory.Delete(dir, True)
        End Try
    End Sub

    '===== ysv, led, count, version, display =====
    <Fact>
    Public Sub Unsupported_members_version_and_display()
        ' s starts as "x", so the test can also run ysv_status and program_count, which take a
        ' string.
        Dim s As String = "x"
        For Each c As Func(Of Boolean) In {Function() E.ysv_exec("A", "1"), Function() E.ysv_check("A", "1"), Function() E.ysv_break(),
                                           Function() E.ysv_status(s), Function() E.ysv_start_chk(), Function() E.ysv_end_chk(),
                                           Function() E.led_disp1("1"), Function() E.led_disp2("1"), Function() E.program_count(s)}
            Assert.False(c())
            Assert.Equal("900:This function is not support.", Err())
        Next
        Assert.Equal(0S, command_mode)
        Dim hard As Integer, soft As Integer, ver As Integer
        Assert.True(E.get_ver(hard, soft, ver), Err())
        Assert.Equal(1300, hard)                ' the stand-in's revisions: e_hard "1300", e_soft "0370"
        Assert.Equal(370, soft)
        Dim v As Version = GetType(remote_class11).Assembly.GetName().Version
        ' The engine reports its own version as major times 100 plus minor, taken from the
        ' assembly of remote_class11.
        Assert.Equal(v.Major * 100 + v.Minor, ver)
        ' The display setting is restored in Finally with the value it had before the test.
        Dim was As Boolean = command_disp, shown As Boolean, tree As Boolean
        Try
            Assert.True(E.display_type("1"), Err())
            F.OnForms(Sub()
                          shown = Remote.Visible
                          tree = frmTreeView.Visible
                      End Sub)
            ' "1" must show both the remote form and the tree view; "0" below must hide both.
            Assert.True(shown And tree)
            Assert.True(E.display_type("0"), Err())
            F.OnForms(Sub()
                          shown = Remote.Visible
                          tree = frmTreeView.Visible
                      End Sub)
            Assert.False(shown Or tree)
        Finally
            E.display_type(If(was, "1", "0"))
        End Try
    End Sub

    '===== licences and identity =====
    <Fact>
    Public Sub Licences_and_serials()
        Assert.True(E.add_licence(PcFile("LIC41.ALC", "licence 41")), Err())
        Dim list As String = ""
        Assert.True(E.read_licence(list), Err())
        ' Each licence is listed as the file name without ".ALC", followed by a comma.
        Assert.Contains("LIC41,", list)
        Assert.False(E.add_licence(PcFile("NONE.ALC")))
        Assert.Equal("100:File not found.", Err())
        Dim cf As String = "", hard As String = ""
        Assert.True(E.get_cf_serial(cf), Err())
        Assert.True(E.get_hard_serial(hard), Err())
        Assert.NotEqual("", cf)
        ' The serials the engine returns must equal the last line of the device's own UAE and UAD
        ' replies, read past the engine.
        Assert.Contains(vbCrLf & cf & "[C]", Ask("UAE"))
        Assert.Contains(vbCrLf & hard & "[C]", Ask("UAD"))
    End Sub

    '===== settings and logs =====
    <Fact>
    Public Sub Time_log_setting_and_log_files()
        UseModule("AT42.YIM")
        Dim now As Date = Date.Now
        Dim mark As Integer = F.LogMark()
        ' The slash is escaped, so it stays a literal "/" and is not replaced by the culture's
        ' date separator.
        Assert.True(E.set_programmer_time(now.ToString("yyyy\/MM\/dd HH:mm")), Err())
        ' Only minutes were sent, and the device logs the time with ":00" seconds.
        Assert.Contains("writer time " & now.ToString("yyyy\/MM\/dd HH:mm") & ":00", F.LogSince(mark))
        Assert.False(E.set_programmer_time("tomorrow"))
        Assert.Equal("127:Time Set Error", Err())
        ' 3 is refused; the test uses only 0 and 1 as accepted values.
        Assert.False(E.set_log_parameter(3))
        Assert.Equal("128:Log Function Set Error", Err())

        ' Setting 1 logs every action, 0 none: read back through the action log.
        Dim sum As Integer
        Assert.True(E.set_log_parameter(0), Err())
        ' The purge-all runs after setting 0, so the upload below must find no files. That proves
        ' epr with setting 0 wrote no log.
        Assert.True(E.logfile_allpurge(), Err())
        Assert.True(E.epr(sum), Err())
        Assert.True(E.logfile_allupload(PcDir("none")), Err())
        Assert.Empty(Directory.GetFiles(Path.Combine(Pc, "none")))
        Assert.True(E.set_log_parameter(1), Err())
        Assert.True(E.epr(sum), Err())
        Assert.True(E.logfile_allupload(PcDir("all")), Err())
        Dim logs As String() = Directory.GetFiles(Path.Combine(Pc, "all"))
        ' Single holds only because the purge emptied the log area and setting 0 wrote nothing.
        Assert.Single(logs)
        Assert.Contains("E.P.R OK", IO.File.ReadAllText(logs(0)))
        Dim name As String = Path.GetFileName(logs(0))
        Assert.True(E.logfile_upload(PcFile("one\" & name)), Err())
        Assert.Equal(IO.File.ReadAllBytes(logs(0)), Bytes("one/" & name))
        Assert.True(E.logfile_purge(name), Err())
        ' A second purge of the same name fails with the device's 201.
        Assert.False(E.logfile_purge(name))
        Assert.Equal("201:FILE NOT FOUND", Err())
    End Sub

    <Fact>
    Public Sub WLAN_setting_is_checked_and_sent()
        Dim old As String = Ask("UCE1")
        ' Keeps the text from "[WLAN]" through "[END]" and its CRLF: the 5 characters of "[END]"
        ' plus 2. For example, "[WLAN]" at 0 and "[END]" at 100 give a length of 107.
        old = old.Substring(old.IndexOf("[WLAN]"), old.IndexOf("[END]") + 7 - old.IndexOf("[WLAN]"))
        Try
            Assert.True(E.set_wlan_setting(PcFile("W.INI", "[WLAN]" & vbCrLf & "WID_SSID 'AUTOTEST42'" & vbCrLf & "[END]" & vbCrLf)), Err())
            Assert.Contains("WID_SSID 'AUTOTEST42'", Ask("UCE1"))
            ' Channel '99' is refused with 150.
            Assert.False(E.set_wlan_setting(PcFile("W2.INI", "[WLAN]" & vbCrLf & "WID_CURRENT_CHANNEL '99'" & vbCrLf & "[END]" & vbCrLf)))
            Assert.Equal("150:WLAN set Error", Err())
        Finally
            ' Sends back the setting saved before the test, even if an assert failed.
            E.set_wlan_setting(PcFile("W0.INI", old))
        End Try
    End Sub

    '===== YIM folders and batch =====
    <Fact>
    Public Sub YIM_folder_save_and_load_round_trip()
        UseModule("AT43.YIM")
        Assert.True(E.file_download(PcFile("DATA.HEX", HEX1)), Err())
        Assert.True(E.dosfile_download(PcFile("B43.TXT", "bundle 43")), Err())
        ' The save writes a folder named after the module, holding the module's files byte for
        ' byte.
        Assert.True(E.YIM_folder_save("AT43.YIM", PcDir("save")), Err())
        Assert.Equal(Bytes("DATA.HEX"), Bytes("save/AT43.YIM/DATA.HEX"))
        Assert.Equal(Bytes("B43.TXT"), Bytes("save/AT43.YIM/B43.TXT"))
        Assert.True(E.delete_module("AT43.YIM"), Err())
        ' Loading the saved folder creates the module again, so the deleted module can be selected
        ' and its DOS file read back.
        Assert.True(E.YIM_folder_load(Win("save\AT43.YIM")), Err())
        Assert.True(E.select_module("AT43.YIM"), Err())
        Assert.True(E.dosfile_upload(PcFile("up\B43.TXT")), Err())
        Assert.Equal(Bytes("B43.TXT"), Bytes("up/B43.TXT"))
        ' A target folder that does not exist fails with 123.
        Assert.False(E.YIM_folder_save("AT43.YIM", Win("nowhere")))
        Assert.Equal("123:Folder Path Error", Err())
        ' A failed save into a folder that was already there keeps the folder and its files.
        PcFile("save\AT43NONE.YIM\KEEP.TXT", "kept")
        ' AT43NONE.YIM is not a module, so the save fails. The folder made just before must keep
        ' its file.
        Assert.False(E.YIM_folder_save("AT43NONE.YIM", Win("save")))
        Assert.Equal("kept", IO.File.ReadAllText(Path.Combine(Pc, "save/AT43NONE.YIM/KEEP.TXT")))
    End Sub

    <Fact>
    Public Sub batch_download_of_a_prepared_folder()
        ' The prepared folder holds Config, with the .CM and .PRM named after the folder, and
        ' Object, with the data files.
        PcFile("AT43B\Config\AT43B.CM", "definition program")
        PcFile("AT43B\Object\DATA.HEX", HEX1)
        PcFile("AT43B\Object\A.BIN", "binary object")
        ' Recorded before the call, so Dispose deletes the module named after the folder even if
        ' the asserts below fail.
        Made.Add("AT43B.YIM")
        ' The parameter rows are read from the device itself, so the file holds values the device
        ' already uses.
        PcFile("AT43B\Config\AT43B.PRM", DeviceRows())
        Assert.True(E.batch_download(Win("AT43B")), Err())
        Assert.Equal("DATA.HEX", CurrentFile())
    End Sub

End Class
