Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

''' <summary>
''' The main window's buttons and windows, driven as their user drives them: a button's handler runs on
''' the forms' thread, the windows and message boxes it opens are filled in and answered there,
''' and what the device then holds is read back. Each test runs with the standalone program's
''' settings (Para_Rcv_Flag on, Com_flag off, as Module1.Main sets them) and leaves the LAN link up.
''' </summary>
<Collection("engine")>
Public Class MainWindowTests
    Implements IDisposable

    ''' <summary>
    ''' F is the shared engine fixture of the "engine" collection. Its OnForms runs a delegate on
    ''' the forms' thread and waits for it, LogMark and LogSince read the device's output, and
    ''' FreePort gives an unused port. E is the engine that the fixture holds.
    ''' </summary>
    Private ReadOnly F As EngineFixture
    Private ReadOnly E As remote_class11
    ''' <summary>
    ''' Answered holds message boxes that Box has already answered. A box can stay visible for a
    ''' moment after its DialogResult is set, so Box skips these. Opened holds windows that Dialog
    ''' found. Dispose goes through both lists.
    ''' </summary>
    Private ReadOnly Answered As New List(Of Form)
    Private ReadOnly Opened As New List(Of Form)
    ''' <summary>
    ''' These initializers run before the constructor body changes the two globals, so they capture
    ''' the values from before the test. Dispose puts them back.
    ''' </summary>
    Private ReadOnly SavedRcv As Boolean = Para_Rcv_Flag
    Private ReadOnly SavedCom As Boolean = Com_flag
    ''' <summary>
    ''' A temporary folder for this test, named with the first 8 hex digits of a new GUID so
    ''' parallel or repeated runs don't collide. The constructor creates it and Dispose deletes it
    ''' with all its contents.
    ''' </summary>
    Private ReadOnly Work As String = IO.Path.Combine(IO.Path.GetTempPath(), "mainwindow-" & Guid.NewGuid().ToString("N").Substring(0, 8))

    ''' <summary>
    ''' xUnit makes a new instance for every test, so these settings are applied again before each
    ''' one.
    ''' </summary>
    Public Sub New(ByVal f As EngineFixture)
        Me.F = f : E = f.Engine
        Para_Rcv_Flag = True
        Com_flag = False
        IO.Directory.CreateDirectory(Work)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Modal windows left open by a failed assertion are cancelled first. A handler still
        ' blocked in one of them would otherwise keep the forms' thread busy, and the OnForms
        ' calls below would wait on it.
        CloseDialogs()
        ' The windows the program made for this test and closed: left to the finalizer, a closed
        ' dialog's Dispose fails in GDI+ when the runner unloads and the run's summary is lost.
        F.OnForms(Sub()
                      ' Only windows that are no longer visible are disposed. Time_Out_Frm and
                      ' frmMemConfig are kept because the program reaches those instances again
                      ' through these globals.
                      For Each w As Form In Opened.Concat(Answered)
                          If Not w.Visible AndAlso w IsNot Time_Out_Frm AndAlso w IsNot frmMemConfig Then w.Dispose()
                      Next
                  End Sub)
        ' Tests set command_mode to nonzero values (5, 175, 1). With a nonzero value, the buttons
        ' answer "busy" instead of running, so it is reset to 0 for the next test.
        command_mode = 0
        iEDIT = 0
        Para_Rcv_Flag = SavedRcv
        Com_flag = SavedCom
        Dim up As Boolean
        ' The link counts as up only in this case: no communication error, COM_MODE 1 (LAN; USB
        ' gives 3), socket state 7 (connected), and the fixture's LAN port. Any test that switched
        ' to USB, broke the link or pointed it elsewhere therefore triggers a reconnect. If the
        ' reconnect fails, command_err is the assertion message.
        F.OnForms(Sub() up = Remote.Comm_Err = 0 AndAlso COM_MODE = 1 AndAlso Remote.WinSock1(socket_no).CtlState = 7 AndAlso
                       Remote.WinSock1(socket_no).RemotePort = EngineFixture.LanPort)
        If Not up Then Assert.True(E.com_check("LAN", EngineFixture.LanPort, "127.0.0.1"), command_err)
        ' The folder is deleted recursively, so files the program wrote into it (such as LIC.TXT)
        ' go with it.
        IO.Directory.Delete(Work, True)
    End Sub

    '----- the user's hands -----

    ''' <summary>Runs a handler on the forms' thread and waits for it (it must open no window).</summary>
    Private Sub Click(ByVal form As Object, ByVal handler As String, Optional ByVal sender As Object = Nothing)
        ' OnForms blocks until the handler returns, so a handler that shows a modal window would
        ' never come back here. Such handlers go through Start.
        F.OnForms(Sub() HandlerOf(form, handler).Invoke(form, New Object() {sender, EventArgs.Empty}))
    End Sub

    ''' <summary>Starts a handler on the forms' thread without waiting: it opens windows or boxes.</summary>
    Private Function Start(ByVal form As Object, ByVal handler As String, Optional ByVal sender As Object = Nothing) As IAsyncResult
        ' BeginInvoke on Remote queues the handler on the forms' thread and returns at once. The
        ' test thread can then find and answer the windows the handler opens. Finish then collects
        ' the call.
        Return Remote.BeginInvoke(New MethodInvoker(Sub() HandlerOf(form, handler).Invoke(form, New Object() {sender, EventArgs.Empty})))
    End Function

    Private Shared Function HandlerOf(ByVal form As Object, ByVal name As String) As MethodInfo
        ' NonPublic is included because the forms' event handlers need not be public. The lookup
        ' is by exact, case-sensitive name. An unknown name gives Nothing, which makes the
        ' following Invoke throw.
        Return form.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
    End Function

    Private Sub Finish(ByVal job As IAsyncResult)
        ' Waits up to 60 s for the queued handler. EndInvoke then completes the asynchronous call.
        Assert.True(job.AsyncWaitHandle.WaitOne(60000), "the handler did not return")
        Remote.EndInvoke(job)
    End Sub

    Private Sub WaitUntil(ByVal cond As Func(Of Boolean), ByVal what As String, Optional ByVal ms As Integer = 30000)
        ' Polls the condition on the forms' thread, because it reads controls, every 100 ms until
        ' it holds or the deadline passes. The loop tests at the bottom, so the condition is
        ' checked at least once even with ms = 0. The exception names the thing that was awaited.
        Dim t As DateTime = DateTime.Now.AddMilliseconds(ms)
        Dim ok As Boolean
        Do
            F.OnForms(Sub() ok = cond())
            If ok Then Return
            Threading.Thread.Sleep(100)
        Loop While DateTime.Now < t
        Throw New Exception("timed out waiting for " & what)
    End Sub

    ''' <summary>The shown window of type T (a window the handler opened).</summary>
    Private Function Dialog(Of T As Form)() As T
        ' Hidden instances of the same type are skipped, and the first visible one wins. It is
        ' added to Opened so Dispose can release it once closed.
        Dim found As T = Nothing
        WaitUntil(Function()
                      found = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(w) w.Visible)
                      Return found IsNot Nothing
                  End Function, GetType(T).Name)
        Opened.Add(found)
        Return found
    End Function

    ''' <summary>Waits for the next message box, answers it and returns its text.</summary>
    Private Function Box(Optional ByVal answer As DialogResult = DialogResult.OK) As String
        ' The box is the program's own MessageBoxForm, recognised by type name, and its text is
        ' read from the private field msgbox_text. Setting DialogResult on a modal form closes it
        ' with that answer. It is added to Answered in the same pass, so the next Box call waits
        ' for a new box and doesn't pick up this one while it is still closing. OK is the default
        ' and accepts a confirmation.
        Dim w As Form = Nothing
        Dim text As String = ""
        WaitUntil(Function()
                      w = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.GetType().Name = "MessageBoxForm" AndAlso Not Answered.Contains(x))
                      If w Is Nothing Then Return False
                      text = CStr(w.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(w))
                      Answered.Add(w)
                      w.DialogResult = answer
                      Return True
                  End Function, "a message box")
        Return text
    End Function

    Private Sub CloseDialogs()
        ' Up to 30 rounds 200 ms apart, about 6 s. Each round cancels every visible modal window.
        ' A cancelled window can give way to another box, so rounds repeat until one finds nothing
        ' open. univ_cmd is shown without blocking (Click returns while it is up), so it is hidden
        ' separately.
        For i As Integer = 1 To 30
            Dim open As Boolean = False
            F.OnForms(Sub()
                          For Each w As Form In Application.OpenForms.Cast(Of Form)().ToList()
                              If w.Visible AndAlso w.Modal Then open = True : w.DialogResult = DialogResult.Cancel
                          Next
                          If univ_cmd.Visible Then univ_cmd.Hide()
                      End Sub)
            If Not open Then Exit Sub
            Threading.Thread.Sleep(200)
        Next
    End Sub

    ''' <summary>What the device printed since the mark (one line per command it ran).</summary>
    Private Function Device(ByVal mark As Integer) As String
        ' The 300 ms pause gives the device process time to print the lines for the commands just
        ' sent before the log is read from the mark.
        Threading.Thread.Sleep(300)
        Return F.LogSince(mark)
    End Function

    Private Function W(ByVal name As String) As String
        ' Backslashes are forced because the program receives these paths as Windows paths.
        Return IO.Path.Combine(Work, name).Replace("/", "\")
    End Function

    ''' <summary>A module whose buffer holds 01 02 03 04 at 0 (8-bit sum of the 32 KiB buffer: 0E).</summary>
    Private Sub LoadBuffer()
        ' One Intel HEX data record: 4 bytes at address 0000, then the end record. Its checksum:
        ' 04+00+00+00+01+02+03+04 = 0E, and F2 brings the total to 100, which is 00 in 8 bits.
        IO.File.WriteAllText(IO.Path.Combine(Work, "DATA.HEX"), ":0400000001020304F2" & vbCrLf & ":00000001FF" & vbCrLf)
        E.create_module("MWTEST.YIM")
        Assert.True(E.select_module("MWTEST.YIM"), command_err)
        Assert.True(E.file_download(W("DATA.HEX")), command_err)
    End Sub

    ''' <summary>A target action button: confirm, then the progress window's closing message.</summary>
    Private Function Act(ByVal handler As String, ByVal question As String) As String
        ' Two boxes in order: first the confirmation, answered OK, whose text must equal question.
        ' Then the closing message, whose text is the result.
        Dim job As IAsyncResult = Start(Remote, handler)
        Assert.Equal(question, Box())
        Act = Box()
        Finish(job)
    End Function

    ''' <summary>A Set button: confirm "Set parameter to AF930.", then U61 and the read back.</summary>
    Private Sub SetParameter(ByVal handler As String)
        ' Only the confirmation appears as a box. The handler then sends the parameters and reads
        ' them back before Finish returns.
        Dim job As IAsyncResult = Start(Remote, handler)
        Assert.Equal("Set parameter to AF930.", Box())
        Finish(job)
    End Sub

    '----- Communication Check -----

    <Fact>
    Public Sub CommunicationCheckOverLanReadsDeviceAndKeepsAddress()
        ' A memo is typed so the test can see it stored next to the address: GetMemo's first two
        ' entries must be the address and "bench".
        F.OnForms(Sub() Remote.txtMemo_Text.Text = "bench")
        Dim m As Integer = F.LogMark()
        Click(Remote, "Comm_Test_Click")
        Dim log As String = Device(m)
        For Each c As String In {"U62", "U66", "UAE", "UAD"}
            ' CRs are stripped so each command must appear as a whole line ending in LF, whatever
            ' line ending the device printed.
            Assert.Contains("[LAN] " & c & vbLf, log.Replace(vbCr, ""))
        Next
        Assert.Equal(0S, Remote.Comm_Err)
        Assert.True(Remote.SSTab1.TabPages(4).Enabled)
        Assert.Equal(HardSerialNo, Remote.lblInfo_HardSerialNo.Text)
        Assert.NotEqual("", HardSerialNo)
        Assert.Equal("127.0.0.1", Remote.cmbAddress.Items(0))
        Assert.Equal({"127.0.0.1", "bench"}, GetMemo().Take(2).ToArray())
    End Sub

    <Fact>
    Public Sub CommunicationCheckOverUsb()
        ' Selecting the USB option makes the check run over USB (COM_MODE 3). Dispose then sees
        ' COM_MODE <> 1 and reconnects over LAN.
        F.OnForms(Sub() Remote.CommIF3.Checked = True)
        Dim m As Integer = F.LogMark()
        Click(Remote, "Comm_Test_Click")
        Assert.Contains("[USB] U66", Device(m))
        Assert.Equal(0S, Remote.Comm_Err)
        Assert.Equal(3S, COM_MODE)
        Assert.Equal("USB", Remote.P_NO_D.Text)
    End Sub

    <Fact>
    Public Sub CommunicationCheckFailureLocksTabsAndListens()
        ' winsock2_num is pointed at a free port, so the listener the program opens after a
        ' failure can be checked there. The LAN port box gets another free port, as 4 hex digits,
        ' where no device answers, so the connection fails with a "110:" error.
        Dim saved As Integer = winsock2_num
        Try
            winsock2_num = EngineFixture.FreePort()
            F.OnForms(Sub()
                          Remote.SSTab1.SelectedIndex = 4
                          Remote.Port.Text = Hex(EngineFixture.FreePort()).PadLeft(4, "0"c)
                      End Sub)
            Click(Remote, "Comm_Test_Click")
            Assert.Equal(1S, Remote.Comm_Err)
            Assert.StartsWith("110:", command_err)
            For i As Integer = 1 To 4
                Assert.False(Remote.SSTab1.TabPages(i).Enabled)
            Next
            Assert.False(Remote.cmdTime.Enabled)
            ' After the failure, WinSock2 is listening (state 2) on winsock2_num, so a device can
            ' announce itself. Tabs 1 to 4 and the time button stay locked, and the first tab is
            ' selected.
            Assert.Equal({2, winsock2_num}, {Remote.WinSock2.CtlState, Remote.WinSock2.LocalPort})
            Assert.Equal(0, Remote.SSTab1.SelectedIndex)
        Finally
            winsock2_num = saved
            ' Restoring the port box lets Dispose's reconnect reach the fixture's device again.
            F.OnForms(Sub() Remote.Port.Text = Hex(EngineFixture.LanPort))
        End Try
    End Sub

    <Fact>
    Public Sub BusyCheckRefusesWhileACommandRuns()
        ' A nonzero command_mode marks a command as running. Each of these buttons must answer
        ' with the busy box, leave command_mode at 5 and send nothing, so the log since the mark
        ' stays empty.
        Dim m As Integer = F.LogMark()
        command_mode = 5
        For Each h As String In {"Comm_Test_Click", "cmdReadLicence_Click", "cm_format_Click", "cmdTime_Click", "comm_break_Click"}
            Dim job As IAsyncResult = Start(Remote, h)
            Assert.Equal("Other command executing." & vbCrLf & "AF930 is busy.", Box())
            Finish(job)
            Assert.Equal(5S, command_mode)
        Next
        Assert.Equal("", Device(m))
    End Sub

    '----- the device announces itself -----

    <Fact>
    Public Sub DeviceAnnouncingItselfIsConnected()
        Dim saved As Integer = winsock2_num
        Dim lan2 As Integer = EngineFixture.FreePort()
        Dim dev2 As Process = Nothing
        Dim out2 As New Text.StringBuilder
        Try
            winsock2_num = EngineFixture.FreePort()
            F.OnForms(Sub() Assert.True(Remote.comm_break_exec(Remote.cmbAddress.Text)))
            dev2 = F.StartDevice("--lan " & lan2 & " --usb " & EngineFixture.FreePort() & " --announce 127.0.0.1:" & winsock2_num, out2)
            WaitUntil(Function() Remote.Comm_Err = 0 AndAlso Remote.Port.Text = Hex(lan2), "the announced link")
            Assert.Equal("127.0.0.1", Remote.cmbAddress.Text)
            Threading.Thread.Sleep(300)
            ' The second device's output keeps arriving while it runs, so the builder is read
            ' under a lock on it.
            SyncLock out2
                Assert.Contains("[LAN] U66", out2.ToString())
            End SyncLock
        Finally
            winsock2_num = saved
            If dev2 IsNot Nothing Then
                dev2.Kill()
                ' Killing the device closes its link. Waiting for Comm_Err = 1 means Dispose finds
                ' the link down and reconnects to the fixture's device.
                WaitUntil(Function() Remote.Comm_Err = 1, "the closed link")
            End If
            F.OnForms(Sub() Remote.Port.Text = Hex(EngineFixture.LanPort))
        End Try
    End Sub

    '----- communication break -----

    <Fact>
    Public Sub CommunicationBreakDropsOnlyTheNamedLink()
        Dim other As Boolean = True
        ' A break for an address that isn't the linked one returns False and leaves the socket
        ' connected (state 7). Only the button, using the linked address, closes it.
        F.OnForms(Sub() other = Remote.comm_break_exec("127.0.0.2"))
        Assert.False(other)
        Assert.Equal(7S, CShort(Remote.WinSock1(socket_no).CtlState))
        Dim m As Integer = F.LogMark()
        Click(Remote, "comm_break_Click")
        Assert.Contains("[LAN] closed", Device(m))
        Assert.Equal(1S, Remote.Comm_Err)
    End Sub

    '----- function time-out setting -----

    <Fact>
    Public Sub FunctionTimeOutIsSaved()
        ' The old values are kept so the Finally block can put back both the globals and the
        ' stored settings under "airConnect"/"TIMEOUT".
        Dim dev As Integer = Time_Out_Set_Dev, fun As Integer = Time_Out_Set_Fun
        Try
            Dim job As IAsyncResult = Start(Remote, "Command7_Click")
            Dim w As formTime_Out_Frm = Dialog(Of formTime_Out_Frm)()
            F.OnForms(Sub()
                          ' The lists are 1-based in value: index 29 is saved as "30" and index 6
                          ' as "7".
                          w.Combo1.SelectedIndex = 29
                          w.Combo2.SelectedIndex = 6
                      End Sub)
            Click(w, "cmdOK_Click")
            Finish(job)
            Assert.Equal("30", GetSetting("airConnect", "TIMEOUT", "DEV"))
            Assert.Equal("7", GetSetting("airConnect", "TIMEOUT", "FUNC"))
            Assert.Equal(30, Time_Out_Set_Dev)
        Finally
            Time_Out_Set_Dev = dev : Time_Out_Set_Fun = fun
            SaveSetting("airConnect", "TIMEOUT", "DEV", CStr(dev))
            SaveSetting("airConnect", "TIMEOUT", "FUNC", CStr(fun))
        End Try
    End Sub

    '----- target actions -----

    <Fact>
    Public Sub TargetActionsRunOnTheDeviceAndShowTheSum()
        ' Each action is confirmed and its closing message checked. PROGRAM, READ, E.P.R and COPY
        ' add the sum line, here SUM 0000000E for the loaded buffer.
        LoadBuffer()
        Dim m As Integer = F.LogMark()
        Const S As String = vbCrLf & "SUM = 0000000E"
        Assert.Equal("ERASE is finished.", Act("erase_Renamed_Click", "ERASE ?"))
        Assert.Equal("BLANK is finished.", Act("blank_Click", "BLANK ?"))
        Assert.Equal("PROGRAM is finished." & S, Act("program_Click", "PROGRAM ?"))
        Assert.Equal("READ is finished." & S, Act("read_Click", "READ ?"))
        Assert.Equal("E.P.R is finished." & S, Act("epr_Click", "E.P.R ?"))
        Assert.Equal("COPY is finished." & S, Act("copy_Click", "COPY ?"))
        Assert.Equal("", Remote.C_file.Text)
        Dim log As String = Device(m)
        ' With (?s), "." also matches line ends, so the pattern checks the commands' order across
        ' lines: VC erase, V9 blank, VD program, VE read, VF E.P.R and V8 copy.
        Assert.Matches("(?s)VC.*ERASE.*V9.*BLANK \[PASS\].*VD.*VE.*READ \[PASS\].*VF.*V8.*COPY", log)
    End Sub

    <Fact>
    Public Sub ReadStopsAtEachDifferenceUntilNext()
        ' After the erase, every target byte is FF while the buffer holds 01 to 04 at addresses 0
        ' to 3. Reading therefore stops four times, once per differing byte, and waits for Next.
        LoadBuffer()
        Act("erase_Renamed_Click", "ERASE ?")
        Dim job As IAsyncResult = Start(Remote, "read_Click")
        Assert.Equal("READ ?", Box())
        Dim w As formDEV_FUNC = Dialog(Of formDEV_FUNC)()
        For i As Integer = 1 To 4
            WaitUntil(Function() w.DEV_NEXT.Enabled, "a difference")
            ' "00000" & i - 1 is "00000" & (i - 1), because & binds after -. For i = 2, the window
            ' must show address 000001, buffer byte 02 and target byte FF.
            Assert.Equal({"00000" & i - 1, "0" & i, "FF"}, {w.Dev_adr.Text, w.Dev_AF.Text, w.Dev_ROM.Text})
            Click(w, "Dev_Next_Click")
        Next
        Assert.Equal("READ is finished." & vbCrLf & "SUM = 00000000", Box())
        Finish(job)
    End Sub

    '----- check sum -----

    <Fact>
    Public Sub CheckSumShowsBufferAndTargetSums()
        LoadBuffer()
        Act("erase_Renamed_Click", "ERASE ?")
        Dim job As IAsyncResult = Start(Remote, "FUNC_93_Click")
        Dim w As formCheck_Sum = Dialog(Of formCheck_Sum)()
        ' The window fills its sums in after reading the device. Command1 becoming enabled and
        ' Label4 being non-empty show the reading has finished.
        WaitUntil(Function() w.Command1.Enabled AndAlso w.Label4.Text <> "", "the sums")
        Assert.Equal("00", w.Label3.Text)       ' Target Action Area SUM (erased)
        Assert.Equal("0E", w.Label4.Text)       ' Buffer Area SUM
        Click(w, "Command1_Click")
        Finish(job)
    End Sub

    '----- target action parameters and memory configuration -----

    <Fact>
    Public Sub TargetActionParameterIsSetAndReadBack()
        Dim old As String = ""
        F.OnForms(Sub()
                      Remote.SSTab1.SelectedIndex = 1
                      ' The old text is saved so the device's setting can be put back in Finally,
                      ' which sends it with another Set.
                      old = Remote.txtVBAT_Threshold.Text
                      Remote.txtVBAT_Threshold.Text = "13.5"
                  End Sub)
        Try
            Dim m As Integer = F.LogMark()
            SetParameter("cmdTargetActionSetParameter_Click")
            Assert.Contains("[LAN] U61", Device(m))
            ' The threshold is sent in tenths as 4 hex digits: 13.5 × 10 = 135 = 0087.
            Assert.Equal("0087", M_ParaChr.s_tgt_vbat_threshold)
            ' Cancel drops an edit and shows what the device holds.
            F.OnForms(Sub() Remote.txtVBAT_Threshold.Text = "9.9")
            ' Cancel refills the box from the parameters last read from the device, so the 9.9
            ' edit gives way to 13.5.
            Click(Remote, "cmdTargetActionCancelParameter_Click")
            Assert.Equal("13.5", Remote.txtVBAT_Threshold.Text)
        Finally
            F.OnForms(Sub() Remote.txtVBAT_Threshold.Text = old)
            SetParameter("cmdTargetActionSetParameter_Click")
        End Try
    End Sub

    <Fact>
    Public Sub AddressBoxesSnapToTheRomBlocksWhenLeft()
        Dim old() As String = Nothing
        F.OnForms(Sub()
                      Remote.SSTab1.SelectedIndex = 1
                      old = {Remote.F_F0_F.Text, Remote.F_F0_L.Text}
                      Remote.F_F0_F.Text = "1234"
                      Remote.F_F0_L.Text = "1234"
                  End Sub)
        Try
            ' The device's layout: one group of 4 KiB blocks from the flash start.
            Click(Remote, "F_F0_F_Leave")
            Click(Remote, "F_F0_L_Leave")
            ' Leaving each box snaps its address to the block that contains it. 1234 lies in the 4
            ' KiB block 1000 to 1FFF, so the first box becomes 00001000 and the last becomes
            ' 00001FFF, padded to 8 digits.
            Assert.Equal({"00001000", "00001FFF"}, {Remote.F_F0_F.Text, Remote.F_F0_L.Text})
        Finally
            F.OnForms(Sub()
                          Remote.F_F0_F.Text = old(0)
                          Remote.F_F0_L.Text = old(1)
                      End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub MemoryConfigurationIsSetThroughTheDevice()
        F.OnForms(Sub() Remote.SSTab1.SelectedIndex = 1)
        Dim job As IAsyncResult = Start(Remote, "cmdShowMemoryConfigurationWindow_Click")
        Dim w As frmMemoryConfiguration = Dialog(Of frmMemoryConfiguration)()
        Dim m As Integer = F.LogMark()
        Try
            F.OnForms(Sub()
                          ' The first group starts at the flash start shown in F_D6_F, and its
                          ' block size becomes 2000 (8 KiB).
                          w.G_STS(0).Text = w.F_D6_F.Text
                          w.G_BSZ(0).Text = "00002000"
                      End Sub)
            Click(w, "cmdMemoryConfigurationSetParameter_Click")
            Finish(job)
            Assert.Contains("[LAN] U61", Device(m))
            Assert.Equal("0000000000002000", M_ParaChr.s_erase_block(0))
        Finally
            ' The window is opened again so block size 1000 can be set back on the device. The
            ' assertion after Finally checks that this restore took effect.
            job = Start(Remote, "cmdShowMemoryConfigurationWindow_Click")
            Dialog(Of frmMemoryConfiguration)()
            F.OnForms(Sub() w.G_BSZ(0).Text = "00001000")
            Click(w, "cmdMemoryConfigurationSetParameter_Click")
            Finish(job)
        End Try
        Assert.Equal("0000000000001000", M_ParaChr.s_erase_block(0))
    End Sub

    <Fact>
    Public Sub MemoryConfigurationRefusesABlockSizeThatDoesNotDivideTheFlash()
        F.OnForms(Sub() Remote.SSTab1.SelectedIndex = 1)
        Dim job As IAsyncResult = Start(Remote, "cmdShowMemoryConfigurationWindow_Click")
        Dim w As frmMemoryConfiguration = Dialog(Of frmMemoryConfiguration)()
        Dim m As Integer = F.LogMark()
        F.OnForms(Sub()
                      w.G_STS(0).Text = w.F_D6_F.Text
                      ' A block size of 1001 does not divide the flash. The Set must show the data
                      ' error box and send nothing, and the window stays open until Cancel.
                      w.G_BSZ(0).Text = "00001001"
                  End Sub)
        Dim setJob As IAsyncResult = Start(w, "cmdMemoryConfigurationSetParameter_Click")
        Assert.Equal("ROM Block Size" & vbCrLf & "Data Error", Box())
        Finish(setJob)
        Assert.True(w.Visible)
        Click(w, "cmdMemoryConfigurationCancel_Click")
        Finish(job)
        Assert.Equal("", Device(m))
        Assert.Equal("0000000000001000", M_ParaChr.s_erase_block(0))
        ' frmMemConfig's CRTset_MemoryConfiguration runs on the forms' thread before the test
        ' ends, after the refused edit.
        F.OnForms(Sub() frmMemConfig.CRTset_MemoryConfiguration())
    End Sub

    '----- specific parameter tab behind its password -----

    <Fact>
    Public Sub SpecificParameterTabOpensWithPasswordAndSets()
        ' sstab_p3 = 0 makes the tab still locked. Selecting tab 2 then opens the password window
        ' from the tab change, so the selection is queued with BeginInvoke rather than waited on.
        sstab_p3 = 0
        Dim job As IAsyncResult = Remote.BeginInvoke(New MethodInvoker(Sub() Remote.SSTab1.SelectedIndex = 2))
        Dim p As formpasswd = Dialog(Of formpasswd)()
        F.OnForms(Sub() p.txtPassword.Text = "AF200")
        Click(p, "cmdOK_Click")
        Finish(job)
        Assert.Equal(2, Remote.SSTab1.SelectedIndex)
        Dim old As String = Remote.FUNC8_1(143).Text
        Try
            F.OnForms(Sub() Remote.FUNC8_1(143).Text = "5A")
            SetParameter("cmdSpecificParameterSetParameter_Click")
            ' The value typed into box 143 reaches the device as the last two characters of
            ' s_tgt_define3.
            Assert.EndsWith("5A", M_ParaChr_2.s_tgt_define3)
        Finally
            F.OnForms(Sub() Remote.FUNC8_1(143).Text = old)
            SetParameter("cmdSpecificParameterSetParameter_Click")
        End Try
    End Sub

    <Fact>
    Public Sub SpecificParameterTabStaysClosedOnAWrongPassword()
        ' Tab 1 is selected first, so the test can check that a refused password leaves the
        ' selection there. sstab_p3 stays 0, so the tab is still locked.
        sstab_p3 = 0
        F.OnForms(Sub() Remote.SSTab1.SelectedIndex = 1)
        Dim job As IAsyncResult = Remote.BeginInvoke(New MethodInvoker(Sub() Remote.SSTab1.SelectedIndex = 2))
        Dim p As formpasswd = Dialog(Of formpasswd)()
        F.OnForms(Sub() p.txtPassword.Text = "WRONG")
        Dim ok As IAsyncResult = Start(p, "cmdOK_Click")
        Assert.Equal("Invalid Password, try again!", Box())
        Finish(ok)
        Click(p, "cmdCancel_Click")
        Finish(job)
        Assert.Equal(1, Remote.SSTab1.SelectedIndex)
        Assert.Equal(0S, sstab_p3)
    End Sub

    '----- WLAN settings -----

    <Fact>
    Public Sub WlanWindowOpensBehindItsPasswordAndShowsTheDeviceSettings()
        ' This window is tested over USB. Dispose reconnects LAN afterwards because COM_MODE is no
        ' longer 1.
        Assert.True(E.com_check("USB", 0, ""), command_err)
        ' Clearing this flag makes the button ask for the password again, even if an earlier test
        ' gave it.
        blnWlanPasswordSuccess = False
        Dim m As Integer = F.LogMark()
        Dim job As IAsyncResult = Start(Remote, "cmdWLAN_ShowWlanSettingWindow_Click")
        Dim p As formpasswd = Dialog(Of formpasswd)()
        F.OnForms(Sub() p.txtPassword.Text = "AF200")
        Click(p, "cmdOK_Click")
        Dim w As frmWLANsettings = Dialog(Of frmWLANsettings)()
        WaitUntil(Function() w.txtWLAN_Port.Text <> "", "the device's settings")     ' read last (UEC)
        Assert.Contains("[USB] UCE1", Device(m))
        Assert.Equal({"AIRDEVICE", "01"}, {w.txtWLAN_SSID.Text, w.cmbWLAN_Channel.Text})
        Click(w, "cmdWLAN_Cancel_Click")
        Finish(job)
    End Sub

    '----- licences -----

    <Fact>
    Public Sub LicenceIsAddedReadAndSavedToAText()
        ' The licence file's content is arbitrary. The test checks the UCB5 line the device logs,
        ' then the list entry named after the file (MWKEY) carrying the SD serial.
        IO.File.WriteAllText(IO.Path.Combine(Work, "MWKEY.ALC"), "licence")
        Dim m As Integer = F.LogMark()
        Dim job As IAsyncResult = Start(Remote, "cmdAddLicence_Click")
        Dim w As formFile = Dialog(Of formFile)()
        F.OnForms(Sub()
                      w.Dir1.Path = Work
                      w.Text1.Text = "MWKEY.ALC"
                  End Sub)
        Click(w, "File_RW_Click")
        Finish(job)
        Assert.Contains("[LAN] UCB5", Device(m))
        Click(Remote, "cmdReadLicence_Click")
        Dim item As ListViewItem = Remote.lstLicence.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "MWKEY")
        Assert.Equal(SerialNo, item.SubItems(1).Text)

        job = Start(Remote, "cmdSaveLicence_Click")
        w = Dialog(Of formFile)()
        F.OnForms(Sub()
                      w.Dir1.Path = Work
                      w.Text1.Text = "LIC.TXT"
                  End Sub)
        Click(w, "File_RW_Click")
        Finish(job)
        Dim text() As String = IO.File.ReadAllLines(IO.Path.Combine(Work, "LIC.TXT"))
        ' In the saved text, the third line is the "License:" heading. Each licence follows as
        ' four spaces, its name, a comma and the serial.
        Assert.Equal("License:", text(2))
        Assert.Contains("    MWKEY," & SerialNo, text)
    End Sub

    <Fact>
    Public Sub AddingAMissingLicenceFileSendsNothing()
        Dim m As Integer = F.LogMark()
        ' With command_mode already 175 and command_str holding a path, the click runs to its end
        ' without opening a window, which Click requires. The missing file stops it with "100:File
        ' not found." before anything reaches the device.
        command_mode = 175
        command_err = ""
        command_str = W("NONE.ALC")
        Click(Remote, "cmdAddLicence_Click")
        Assert.Equal("100:File not found.", command_err)
        Assert.Equal("", Device(m))
    End Sub

    '----- SD card format -----

    <Fact>
    Public Sub SdCardFormatClearsTheControlFiles()
        IO.File.WriteAllText(IO.Path.Combine(Work, "MWCTRL.TXT"), "control")
        ' A control file is put on the card. The communication check then lists the card's files
        ' in rtfile, so the format's effect on that list can be seen.
        Assert.True(E.ctrl_dosfile_download(W("MWCTRL.TXT")), command_err)
        Click(Remote, "Comm_Test_Click")
        Assert.Contains("MWCTRL.TXT", rtfile)
        Dim m As Integer = F.LogMark()
        Dim job As IAsyncResult = Start(Remote, "cm_format_Click")
        Assert.Equal("SD card Format ?", Box())
        Finish(job)
        ' The format (UFC 0) is followed by a new communication check (U66). That check refreshes
        ' rtfile without the control file and leaves tab 4 selected.
        Assert.Matches("(?s)UFC 0.*U66", Device(m))
        Assert.DoesNotContain("MWCTRL.TXT", rtfile)
        Assert.Equal(4, Remote.SSTab1.SelectedIndex)
    End Sub

    '----- device time -----

    ''' <summary>Opens the time window (it reads the device), optionally sets y/m/d h:m, returns what it showed.</summary>
    Private Function TimeWindow(ByVal button As Control, Optional ByVal setTo() As Integer = Nothing) As String
        ' Both time buttons share cmdTime_Click, and the button passed as sender tells it which
        ' clock to open. The window is ready once the device's minute is selected.
        Dim job As IAsyncResult = Start(Remote, "cmdTime_Click", button)
        Dim w As formTime = Dialog(Of formTime)()
        WaitUntil(Function() w.cmbMinute.SelectedIndex >= 0, "the device time")
        Dim shown As String = ""
        F.OnForms(Sub() shown = String.Join(" ", {w.cmbYear.Text, w.cmbMonth.Text, w.cmbDay.Text, w.cmbHour.Text, w.cmbMinute.Text}))
        If setTo Is Nothing Then
            Click(w, "cmdCancel_Click")
        Else
            F.OnForms(Sub()
                          ' The list indexes map as year minus 2000, month and day minus 1, and
                          ' hour and minute as they are. {2031, 2, 3, 4, 5} selects 31, 1, 2, 4,
                          ' 5.
                          w.cmbYear.SelectedIndex = setTo(0) - 2000
                          w.cmbMonth.SelectedIndex = setTo(1) - 1
                          w.cmbDay.SelectedIndex = setTo(2) - 1
                          w.cmbHour.SelectedIndex = setTo(3)
                          w.cmbMinute.SelectedIndex = setTo(4)
                      End Sub)
            Dim ok As IAsyncResult = Start(w, "cmdOK_Click")
            Assert.Equal("Writer Time was set.", Box())
            Finish(ok)
        End If
        Finish(job)
        Return shown
    End Function

    <Fact>
    Public Sub DeviceSystemAndWriterTimeAreSetAndReadBack()
        Dim m As Integer = F.LogMark()
        Try
            TimeWindow(Remote.cmdSystemTime, {2031, 2, 3, 4, 5})
            TimeWindow(Remote.cmdTime, {2031, 2, 3, 5, 35})
            Assert.Matches("(?s)UCA1.*system time 2031/02/03 04:05:00.*UCA2.*writer time 2031/02/03 05:35:00", Device(m))
            Assert.Equal("2031 2 3 4 5", TimeWindow(Remote.cmdSystemTime))
            ' The system time is held as yyMMddHHmm digits: 2031/02/03 04:05 gives 3102030405.
            Assert.StartsWith("3102030405", E_ParaChr.e_system_time)
            Assert.Equal("800130", E_ParaChr.e_difference_time)
            Assert.Equal("2031 2 3 5 35", TimeWindow(Remote.cmdTime))
        Finally
            ' back to the PC clock, writer time without offset
            F.OnForms(Sub()
                          ' Both clocks are set straight through Set_Time, with command_mode 1 as
                          ' while a command runs. SystemTime picks which clock: True for the
                          ' system time, False for the writer time. The throwaway formTime is
                          ' disposed afterwards.
                          Dim t As New formTime
                          Dim n As DateTime = DateTime.Now
                          command_mode = 1
                          For Each sys As Boolean In {True, False}
                              SystemTime = sys
                              Assert.True(t.Set_Time(n.ToString("yyyy"), n.ToString("MM"), n.ToString("dd"), n.ToString("HH"), n.ToString("mm")), command_err)
                          Next
                          command_mode = 0
                          t.Dispose()
                      End Sub)
        End Try
    End Sub

    '----- service buttons -----

    Private Function SerialWindow(ByVal handler As String, ByVal serial As String) As String
        ' The box text is the result. If the window is still shown after OK, as after a refused
        ' serial, it is cancelled so the button's handler can return.
        Dim job As IAsyncResult = Start(Remote, handler)
        Dim w As frmSerialSet = Dialog(Of frmSerialSet)()
        F.OnForms(Sub() w.txtSerialNo.Text = serial)
        Dim ok As IAsyncResult = Start(w, "cmdOK_Click")
        SerialWindow = Box()
        Finish(ok)
        If w.Visible Then Click(w, "cmdCancel_Click")
        Finish(job)
    End Function

    <Fact>
    Public Sub HardAndSdSerialAreSetAndReadBack()
        ' The communication check reads both serials into HardSerialNo and SerialNo first, so
        ' Finally can write them back.
        Click(Remote, "Comm_Test_Click")
        Dim hard As String = HardSerialNo, sd As String = SerialNo
        Try
            Assert.Equal("Serial Number Setting Finished.", SerialWindow("cmdSetHardSerial_Click", "HS00000042"))
            Assert.Equal("Serial Number Setting Finished.", SerialWindow("cmdSetSDSerial_Click", "SD00000042"))
            Assert.Equal("HS00000042", Remote.lblInfo_HardSerialNo.Text)
            Assert.Equal("SD00000042", Remote.lblLicence.Text)
        Finally
            F.OnForms(Sub()
                          command_mode = 1
                          ' The restore calls the setters directly, with command_mode 1: "CF2"
                          ' takes the hard serial and "CF3" the SD serial, matching the values
                          ' passed.
                          Assert.True(New frmSerialSet("CF2").SetSerialNumber_CFx(hard))
                          Assert.True(New frmSerialSet("CF3").SetSerialNumber_CFx(sd))
                          command_mode = 0
                      End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub ShortSerialIsRefusedWithoutSending()
        Dim m As Integer = F.LogMark()
        ' "HS42" is shorter than the 10-character serials accepted above. It is refused with the
        ' length box before anything is sent.
        Assert.Equal("Serial Number Length Error.", SerialWindow("cmdSetHardSerial_Click", "HS42"))
        Assert.Equal("", Device(m))
    End Sub

    <Fact>
    Public Sub HardVersionIsSetFromAFileAndGot()
        ' The version file holds one line. Get then shows the device's value, "7.65", in a box.
        IO.File.WriteAllText(IO.Path.Combine(Work, "MW.HVR"), "7.65" & vbCrLf)
        Dim job As IAsyncResult = Start(Remote, "cmdSetHardVersion_Click")
        Dim w As formFile = Dialog(Of formFile)()
        F.OnForms(Sub()
                      w.Dir1.Path = Work
                      w.Text1.Text = "MW.HVR"
                  End Sub)
        Dim rw As IAsyncResult = Start(w, "File_RW_Click")
        Assert.Equal("Hard Version Set finished.", Box())
        Finish(rw)
        Finish(job)
        job = Start(Remote, "cmdGetHardVersion_Click")
        Assert.Equal("7.65", Box())
        Finish(job)
    End Sub

    '----- 10-key pad -----

    <Fact>
    Public Sub TenKeyPadSendsKeysAndShowsTheReply()
        Dim job As IAsyncResult = Start(Remote, "Command1_Click")
        Dim k As formKEY10 = Dialog(Of formKEY10)()
        Dim shown As String = ""
        ' The indexes follow the pad's layout, which the comment spells out. The device echoes the
        ' command, so the display starts with "93".
        For Each i As Integer In {16, 13, 3, 5}     ' U 9 3 CR
            F.OnForms(Sub() k.Key(i).PerformClick())
        Next
        F.OnForms(Sub() shown = k.Display.Text)
        Assert.StartsWith("93", shown)
        ' A CR with no command typed makes the device reply "200:COMMAND ERROR".
        F.OnForms(Sub() k.Key(5).PerformClick())    ' CR where the device wants "U"
        F.OnForms(Sub() shown = k.Display.Text)
        Assert.Equal("200:COMMAND ERROR", shown)
        Click(k, "Command1_Click")
        Finish(job)
    End Sub

    '----- universal command window -----

    <Fact>
    Public Sub UniversalCommandReturnsTheDeviceOptions()
        IO.File.WriteAllText(IO.Path.Combine(Work, "CMD.TXT"), "command")
        E.create_module("MWUNIV.YIM")
        Assert.True(E.select_module("MWUNIV.YIM"), command_err)
        Assert.True(E.dosfile_download(W("CMD.TXT")), command_err)
        ' The options are cleared so the assertion below sees the values this run returns: the
        ' typed "a1" and "b2" come back uppercased.
        UNIV_opt1 = "" : UNIV_opt2 = ""
        Dim m As Integer = F.LogMark()
        ' Command11 shows univ_cmd without blocking, so Click returns and its boxes can be filled
        ' in. The window hides itself when the device has answered.
        Click(Remote, "Command11_Click")
        F.OnForms(Sub()
                      univ_cmd.Text1.Text = "CMD.TXT"
                      univ_cmd.Text2.Text = "RES.TXT"
                      univ_cmd.Text3.Text = "a1"
                      univ_cmd.Text4.Text = "b2"
                  End Sub)
        Click(univ_cmd, "exec_Click")
        WaitUntil(Function() Not univ_cmd.Visible, "the result")
        Assert.Contains("[LAN] V01 CMD.TXT RES.TXT A1 B2", Device(m))
        Assert.Equal({"A1", "B2"}, {UNIV_opt1, UNIV_opt2})
    End Sub

    <Fact>
    Public Sub UniversalCommandReportsAMissingCommandFile()
        E.create_module("MWUNIV.YIM")
        Assert.True(E.select_module("MWUNIV.YIM"), command_err)
        Click(Remote, "Command11_Click")
        F.OnForms(Sub()
                      univ_cmd.Text1.Text = "NONE.TXT"
                      univ_cmd.Text2.Text = "RES.TXT"
                      univ_cmd.Text3.Text = ""
                      univ_cmd.Text4.Text = ""
                  End Sub)
        Click(univ_cmd, "exec_Click")
        ' The device's error comes back as a box. The window then hides and enables exec again,
        ' ready for the next command.
        Assert.Equal("U1:COMMAND FILE NOT FOUND", Box())
        WaitUntil(Function() Not univ_cmd.Visible AndAlso univ_cmd.exec.Enabled, "the window to close")
    End Sub
End Class
