Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Reflection

''' <summary>
''' The program's own forms and routines over the parts beneath them: control arrays and file lists
''' (VB6Compat), the INI file (win32), the sockets (WinSock), the USB link, the values the rules
''' read, the time-out window and the universal command window.
''' </summary>
<Collection("engine")>
Public Class PartsTests
    Private ReadOnly F As EngineFixture
    Private ReadOnly E As airConnect.remote_class11

    Public Sub New(ByVal fixture As EngineFixture)
        F = fixture : E = fixture.Engine
    End Sub

    '----- helpers -----

    ''' <summary>Clicks a button as the user does, visible or not (the automation start hides the windows).</summary>
    Private Shared Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    Private Function OnFormsGet(Of T)(ByVal code As Func(Of T)) As T
        Dim r As T
        F.OnForms(Sub() r = code())
        Return r
    End Function

    ''' <summary>Starts a handler that opens a modal window; the result is done when it has closed.</summary>
    Private Shared Function Open(ByVal code As MethodInvoker) As IAsyncResult
        Return Remote.BeginInvoke(code)
    End Function

    Private Shared Sub WaitFor(ByVal cond As Func(Of Boolean), ByVal what As String, Optional ByVal ms As Integer = 20000)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until cond()
            If sw.ElapsedMilliseconds > ms Then Assert.True(False, "timed out waiting for " & what)
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    ' Below &H8000: Comm_RESET reads the port box with Val("&H" & Port.Text), a 16-bit signed value.
    Private Shared Function FreePort() As Integer
        Dim r As New Random()
        Do
            Dim p As Integer = 20000 + r.Next(12000)
            Try
                Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, p)
                l.Start()
                l.Stop()
                Return p
            Catch ex As Net.Sockets.SocketException
            End Try
        Loop
    End Function

    Private Shared Function TempDir(ByVal name As String) As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "parts_" & Process.GetCurrentProcess().Id, name)
        If Directory.Exists(d) Then Directory.Delete(d, True)
        Directory.CreateDirectory(d)
        Return d
    End Function

    '----- issue 3: control arrays and file lists through the program's forms -----

    <Fact>
    Public Sub TenKeyPad_KeyArrayClicksTypeACommandOnTheDevice()
        Dim m As Integer = F.LogMark()
        Dim dlg As IAsyncResult = Open(Sub() Click(Remote.Command1))
        Try
            WaitFor(Function() OnFormsGet(Function() KEY10.Visible), "the 10-key window")
            ' Key indices of U, A, D, CR, U, CR (formKEY10.Key_Click).
            For Each i As Short In New Short() {16, 14, 19, 5, 16, 5}
                F.OnForms(Sub() Click(KEY10.Key(i)))
            Next
            WaitFor(Function() F.LogSince(m).Contains("[LAN] UAD"), "UAD at the device")
            Assert.Contains("AD", OnFormsGet(Function() KEY10.Display.Text))
        Finally
            F.OnForms(Sub() If KEY10.Visible Then Click(KEY10.Command1))
            Assert.True(dlg.AsyncWaitHandle.WaitOne(10000), "10-key window still open")
        End Try
        Assert.Equal(0S, command_mode)
    End Sub

    <Fact>
    Public Sub ObjectDownloadDialog_ListsTheFilesOfItsFolderThatMatchThePattern()
        Dim a As String = TempDir("a"), b As String = TempDir("b")
        For Each n As String In {"ONE.HEX", "two.hex", "NOTE.TXT"}
            IO.File.WriteAllText(Path.Combine(a, n), "x")
        Next
        For Each n As String In {"THREE.HEX", "X.BIN"}
            IO.File.WriteAllText(Path.Combine(b, n), "x")
        Next
        Dim oldFolder As String = func41_file
        Dim oldPattern As String = GetSetting("airConnect", "Dir", "Data_Pattern", "")
        Dim savedPattern As String = ""
        func41_file = a
        SaveSetting("airConnect", "Dir", "Data_Pattern", "*.hex")
        Dim dlg As IAsyncResult = Open(Sub() Remote.FUNC_41_Click(Nothing, EventArgs.Empty))
        Try
            ' File_Shown (File_ACT "FUNC 41") opens the last folder with the saved pattern.
            WaitFor(Function() OnFormsGet(Function() File.Visible AndAlso File.Dir1.Path = a), "the file window on " & a)
            Dim names As Func(Of String) = Function() OnFormsGet(Function() String.Join(",", File.File1.Items.Cast(Of Object).Select(Function(o) o.ToString())))
            Assert.Equal("*.hex", OnFormsGet(Function() File.Text2.Text))
            Assert.Equal("ONE.HEX,two.hex", names())
            ' Another folder (Dir1_Change), then another pattern (Text2_TextChanged).
            F.OnForms(Sub() File.Dir1.Path = b)
            Assert.Equal("THREE.HEX", names())
            F.OnForms(Sub() File.Text2.Text = "*.BIN")
            Assert.Equal("X.BIN", names())
        Finally
            F.OnForms(Sub() If File.Visible Then Click(File.CANCEL))
            Assert.True(dlg.AsyncWaitHandle.WaitOne(10000), "file window still open")
            savedPattern = GetSetting("airConnect", "Dir", "Data_Pattern", "")
            func41_file = oldFolder
            SaveSetting("airConnect", "Dir", "Data_Pattern", oldPattern)
        End Try
        Assert.Equal("*.BIN", savedPattern)        ' File_FormClosing keeps the pattern
        Assert.Equal(0S, command_mode)
    End Sub

    '----- issue 4: Remote.ini through Init_Set / Comm_Init and Comm_Default_Set -----

    <Fact>
    Public Sub RemoteIni_IsReadIntoTheLinkSettingsAndWrittenBack()
        ' INIFILE is private to formRemote; it is GetIniFilePath("Remote.ini"), so the real file
        ' is used and restored.
        Dim ini As String = GetIniFilePath("Remote.ini")
        Dim saved As Byte() = IO.File.ReadAllBytes(ini)
        Dim port As String = "", addr As String = "", formats As Object() = Nothing, fmt As Integer
        Dim addrs As Object() = Nothing, mode As Short = COM_MODE, initPort As Short = iInit_Port
        F.OnForms(Sub()
                      port = Remote.Port.Text : addr = Remote.cmbAddress.Text : fmt = Remote.oFormat.SelectedIndex
                      formats = Remote.oFormat.Items.Cast(Of Object).ToArray()
                      addrs = Remote.cmbAddress.Items.Cast(Of Object).ToArray()
                  End Sub)
        Try
            IO.File.WriteAllText(ini, "[TARGET_ADDRESS]" & vbCrLf & "TARGET_ADDRESS_COMM=3" & vbCrLf &
                                 "TARGET_ADDRESS=localhost" & vbCrLf & "TARGET_ADDRESS_PORT=46A1" & vbCrLf &
                                 "[HOST_FORMAT]" & vbCrLf & "HOST_FORMAT_NUM=2" & vbCrLf &
                                 "HOST_FORMAT=Intel HEX,Motorola S," & vbCrLf & "HOST_FORMAT_CODE=0050,0060," & vbCrLf &
                                 "HOST_FORMAT_DEF=1" & vbCrLf & "[HOST_PORT]" & vbCrLf & "HOST_PORT_DEF=7" & vbCrLf)
            Dim got As String = OnFormsGet(Function()
                                               Remote.Init_Set()
                                               Remote.Comm_Init()
                                               Return COM_MODE & "|" & Remote.cmbAddress.Text & "|" & Remote.Port.Text & "|" & Remote.oFormat.Text & "|" & iInit_Port
                                           End Function)
            Assert.Equal("3|localhost|46A1|Motorola S|7", got)

            F.OnForms(Sub()
                          COM_MODE = 1
                          Remote.cmbAddress.Text = "127.0.0.1"
                          Remote.Port.Text = "46A0"
                          Remote.oFormat.SelectedIndex = 0
                          Remote.Comm_Default_Set()
                      End Sub)
            Dim text As String = IO.File.ReadAllText(ini)
            For Each line As String In {"TARGET_ADDRESS_COMM=1", "TARGET_ADDRESS=127.0.0.1", "TARGET_ADDRESS_PORT=46A0", "HOST_FORMAT_DEF=0", "HOST_PORT_DEF=7"}
                Assert.Contains(line & vbCrLf, text)
            Next
        Finally
            IO.File.WriteAllBytes(ini, saved)
            F.OnForms(Sub()
                          COM_MODE = mode : iInit_Port = initPort
                          Remote.oFormat.Items.Clear() : Remote.oFormat.Items.AddRange(formats)
                          Remote.oFormat.SelectedIndex = fmt
                          Remote.cmbAddress.Items.Clear() : Remote.cmbAddress.Items.AddRange(addrs)
                          Remote.cmbAddress.Text = addr : Remote.Port.Text = port
                      End Sub)
        End Try
    End Sub

    '----- issue 5: WinSock -----

    <Fact>
    Public Sub Lan_ResetEscIsAnsweredOverTheSocket()
        Dim m As Integer = F.LogMark()
        Assert.Equal(1S, OnFormsGet(Function() Remote.Reset_ESC()))
        ' ESC, then ln_on_send's "~" with the 512-character module name.
        Assert.Contains("[LAN] ESC" & vbLf & "[LAN] ~", F.LogSince(m).Replace(vbCr, ""))
    End Sub

    <Fact>
    Public Sub Lan_StartedCommandIsEndedByTheDataArrivalDispatch()
        Dim m As Integer = F.LogMark()
        Assert.True(E.START_buffer_clear(), command_err)
        ' FUNC_2_Click leaves EVENT_STATUS 41; Winsock1_DataArrival calls FUNC_2_ClickEnd, which
        ' sets 255 and frees command_mode.
        Dim st As String = Nothing
        WaitFor(Function() E.END_status(st), "END_status")
        Assert.Equal("", st)
        Assert.Equal(0S, command_mode)
        Assert.Contains("[LAN] U2", F.LogSince(m))
    End Sub

    <Fact>
    Public Sub Listener_ConnectsToADeviceThatAnnouncesItself()
        Dim lan2 As Integer = FreePort(), listenPort As Integer = FreePort()
        ' Listen on a free port (Winsock2_Listen rebinds once Etr2StartFlag is cleared), so that
        ' another run on this machine cannot take the announcement.
        F.OnForms(Sub()
                      Etr2StartFlag = False
                      Remote.Winsock2_Listen(listenPort)
                  End Sub)
        Dim log2 As New Text.StringBuilder
        Dim info As New ProcessStartInfo("mono", "airDevice.exe --lan " & lan2 & " --usb " & FreePort() & " --announce 127.0.0.1:" & listenPort)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.WorkingDirectory = F.Folder
        Dim dev2 As Process = Process.Start(info)
        AddHandler dev2.OutputDataReceived, Sub(s, ev)
                                                SyncLock log2
                                                    log2.AppendLine(ev.Data)
                                                End SyncLock
                                            End Sub
        dev2.BeginOutputReadLine()
        Try
            ' Winsock2_ConnectionRequest reads "[7F000001" & hex port & "P1300]", then (automation)
            ' Comm_RESET to that address and Reset_ESC.
            WaitFor(Function() OnFormsGet(Function() ether_msg = "" AndAlso Remote.Port.Text = lan2.ToString("X4")), "the link to the announced port")
            Assert.Equal("127.0.0.1", OnFormsGet(Function() Remote.cmbAddress.Text))
            Assert.Equal(0S, Remote.Comm_Err)
            Assert.Equal(1S, COM_MODE)
            SyncLock log2
                Assert.Contains("[LAN] ESC", log2.ToString())
            End SyncLock
        Finally
            Assert.True(E.com_check("LAN", EngineFixture.LanPort, "127.0.0.1"), command_err)
            dev2.Kill()
            dev2.WaitForExit()
            ' The announcing link closes with the device; listen again as before.
            WaitFor(Function() OnFormsGet(Function() Remote.WinSock2.CtlState) = 0, "the announce link closed")
            F.OnForms(Sub()
                          Etr2StartFlag = False
                          Remote.Winsock2_Listen(winsock2_num)
                      End Sub)
        End Try
    End Sub

    '----- issue 6: USB -----

    <Fact>
    Public Sub Usb_CommunicationCheckReadsParametersAndClosesOnReturnToLan()
        Dim m As Integer = F.LogMark()
        Try
            Assert.True(E.com_check("USB", 0, ""), command_err)
            Assert.Equal(3S, COM_MODE)
            Assert.True(airUSB.isOpen)
            ' Reset (CAN), then the parameters: U62 (Para_Rcv) or 0x1A (Para_Get).
            Assert.Matches("\[USB\] CAN\n\[USB\] ~[^\n]*\n\[USB\] (U62|1A)", F.LogSince(m).Replace(vbCr, ""))
        Finally
            Assert.True(E.com_check("LAN", EngineFixture.LanPort, "127.0.0.1"), command_err)
            If airUSB.isOpen Then F.OnForms(Sub() airUSB.USB_CloseDevice())
        End Try
        Assert.Equal(1S, COM_MODE)
        WaitFor(Function() F.LogSince(m).Contains("[USB] closed"), "the USB link closed at the device")
    End Sub

    '----- issue 7: the tree's node type (NodeType.Revision) in the purge of a selected file -----

    <Fact>
    Public Sub PurgeOfASelectedRootFileNode_RemovesTheNodeFromTheTree()
        Dim d As String = TempDir("root")
        Dim name As String = "PTROOT.TXT"
        IO.File.WriteAllText(Path.Combine(d, name), "root file")
        Assert.True(E.ctrl_dosfile_download(Path.Combine(d, name).Replace("/", "\")), command_err)
        ' An interactive communication check that reads the lists (Para_Rcv, as the standalone
        ' program does) puts the root files in the tree.
        Dim rcv As Boolean = Para_Rcv_Flag
        Para_Rcv_Flag = True
        F.OnForms(Sub() Remote.Comm_Test_Click(Nothing, EventArgs.Empty))
        Para_Rcv_Flag = rcv
        Dim findNode As Func(Of TreeNode) = Function() OnFormsGet(Function() frmTreeView.RootNode.Nodes.Cast(Of TreeNode).FirstOrDefault(Function(n) n.Text = name))
        Dim node As TreeNode = findNode()
        Assert.NotNull(node)
        Dim disp As Boolean = command_disp
        command_disp = False        ' the selection is kept (no display refresh)
        Try
            F.OnForms(Sub() frmTreeView.SelectedNode = node)
            Assert.True(E.ctrl_file_purge(name), command_err)
        Finally
            command_disp = disp
        End Try
        Assert.Null(findNode())
    End Sub

    '----- issue 8: time-out window and universal command window -----

    <Fact>
    Public Sub TimeOutWindow_OkStoresTheChosenMinutes()
        Dim dev As Integer = Time_Out_Set_Dev, fun As Integer = Time_Out_Set_Fun
        Dim dlg As IAsyncResult = Open(Sub() Click(Remote.Command7))
        Try
            WaitFor(Function() OnFormsGet(Function() Time_Out_Frm.Visible), "the time-out window")
            Assert.Equal((dev - 1) & "|" & (fun - 1), OnFormsGet(Function() Time_Out_Frm.Combo1.SelectedIndex & "|" & Time_Out_Frm.Combo2.SelectedIndex))
            F.OnForms(Sub()
                          Time_Out_Frm.Combo1.SelectedIndex = 29
                          Time_Out_Frm.Combo2.SelectedIndex = 9
                          Click(Time_Out_Frm.cmdOK)
                      End Sub)
            Assert.True(dlg.AsyncWaitHandle.WaitOne(10000), "time-out window still open")
            Assert.Equal("30|10", Time_Out_Set_Dev & "|" & Time_Out_Set_Fun)
            ' Remote_Load reads these back at the next start.
            Assert.Equal("30|10", GetSetting("airConnect", "TIMEOUT", "DEV") & "|" & GetSetting("airConnect", "TIMEOUT", "FUNC"))
        Finally
            F.OnForms(Sub() If Time_Out_Frm.Visible Then Click(Time_Out_Frm.cmdCancel))
            Time_Out_Set_Dev = dev : Time_Out_Set_Fun = fun
            SaveSetting("airConnect", "TIMEOUT", "DEV", CStr(dev))
            SaveSetting("airConnect", "TIMEOUT", "FUNC", CStr(fun))
        End Try
    End Sub

    <Fact>
    Public Sub UniversalCommandWindow_RunsTheCommandFileIntoTheResultFile()
        Dim d As String = TempDir("univ")
        IO.File.WriteAllText(Path.Combine(d, "UCMD.TXT"), "command")
        E.create_module("PARTS.YIM")
        Try
            Assert.True(E.select_module("PARTS.YIM"), command_err)
            Assert.True(E.dosfile_download(Path.Combine(d, "UCMD.TXT").Replace("/", "\")), command_err)
            Dim m As Integer = F.LogMark()
            EVENT_STATUS = 0            ' as in a standalone run: no automation command pending
            F.OnForms(Sub() Click(Remote.Command11))
            F.OnForms(Sub()
                          univ_cmd.Text1.Text = "UCMD.TXT" : univ_cmd.Text2.Text = "URES.TXT"
                          univ_cmd.Text3.Text = "12" : univ_cmd.Text4.Text = "AB"
                          Click(univ_cmd.exec)
                      End Sub)
            ' LAN: the reply comes through Winsock1_DataArrival (71) to univ_cmd_exec_END, which
            ' takes the options, re-enables the window and hides it.
            WaitFor(Function() OnFormsGet(Function() Not univ_cmd.Visible AndAlso univ_cmd.exec.Enabled), "univ_cmd_exec_END")
            Assert.Contains("[LAN] V01 UCMD.TXT URES.TXT 12 AB", F.LogSince(m))
            Assert.Equal("12|AB", UNIV_opt1 & "|" & UNIV_opt2)
            Assert.True(E.dosfile_upload(Path.Combine(d, "URES.TXT").Replace("/", "\")), command_err)
            Assert.Contains("RESULT OK", IO.File.ReadAllText(Path.Combine(d, "URES.TXT")))
        Finally
            F.OnForms(Sub() univ_cmd.Hide())
            E.delete_module("PARTS.YIM")
        End Try
    End Sub
End Class
