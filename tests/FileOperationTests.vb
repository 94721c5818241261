Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Text

''' <summary>
''' The file operation jobs of the main window (JOBS.md 14, 18-27): its buttons open the program's
''' own windows (formFile, formAF200File, formFUNC123, formD_File, the log windows, the tree and
''' formFind), which the tests fill and confirm as a user does; message boxes are answered.
''' Error paths run the same windows hidden with command_mode &gt; 0, where the path comes from
''' command_str and errors go to command_err. The program runs as the standalone main window
''' does: lists and tree are read from the device (Para_Rcv_Flag, command_disp).
''' </summary>
<Collection("engine")>
Public Class FileOperationTests
    Implements IDisposable

    Private ReadOnly F As EngineFixture
    Private ReadOnly E As airConnect.remote_class11
    Private ReadOnly SavedRcv As Boolean, SavedDisp As Boolean
    Private Shared ReadOnly Latin As Encoding = Encoding.GetEncoding(28591)
    ' A positive command_mode of no automation call: path from command_str, errors to command_err.
    Private Const Scripted As Short = 999

    Public Sub New(ByVal fixture As EngineFixture)
        F = fixture : E = fixture.Engine
        SavedRcv = Para_Rcv_Flag : SavedDisp = command_disp
        Para_Rcv_Flag = True : command_disp = True
        iEDIT = 0
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseDialogs()
        SI_exec_flg = False
        command_mode = 0
        Para_Rcv_Flag = SavedRcv : command_disp = SavedDisp
    End Sub

    '----- helpers -----

    Private Shared Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    Private Function OnFormsGet(Of T)(ByVal code As Func(Of T)) As T
        Dim r As T
        F.OnForms(Sub() r = code())
        Return r
    End Function

    Private Shared Function Boxes() As List(Of Form)
        Return Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm" AndAlso x.Visible).ToList()
    End Function

    Private Shared Function BoxText(ByVal b As Form) As String
        Return CStr(b.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(b))
    End Function

    Private Sub WaitFor(ByVal cond As Func(Of Boolean), ByVal what As String, Optional ByVal ms As Integer = 30000)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until cond()
            If sw.ElapsedMilliseconds > ms Then
                Dim open As String = OnFormsGet(Function() String.Join(" / ", Boxes().Select(Function(b) BoxText(b))))
                Assert.True(False, "timed out waiting for " & what & If(open <> "", "; message box: " & open, ""))
            End If
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>Waits for a message box, answers it and returns its text.</summary>
    Private Function Answer(ByVal result As DialogResult) As String
        Dim text As String = Nothing
        WaitFor(Function() OnFormsGet(Function()
                                          Dim b As Form = Boxes().FirstOrDefault()
                                          If b Is Nothing Then Return False
                                          text = BoxText(b)
                                          b.DialogResult = result
                                          Return True
                                      End Function), "a message box")
        Return text
    End Function

    ''' <summary>Closes every modal window still open (message boxes with Cancel).</summary>
    Private Sub CloseDialogs()
        For i As Integer = 1 To 30
            Dim left As Integer = OnFormsGet(Function()
                                                 Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.Modal).ToList()
                                                 For Each x As Form In open
                                                     If x.GetType().Name = "MessageBoxForm" Then x.DialogResult = DialogResult.Cancel Else x.Close()
                                                 Next
                                                 Return open.Count
                                             End Function)
            If left = 0 Then Exit For
            Threading.Thread.Sleep(200)
        Next
    End Sub

    ''' <summary>
    ''' Runs a main-window handler as a click does (it may open modal windows), lets steps work
    ''' the windows, and requires the handler to have returned; windows left open are closed.
    ''' </summary>
    Private Sub UserDoes(ByVal handler As MethodInvoker, ByVal steps As Action)
        Dim dlg As IAsyncResult = Remote.BeginInvoke(handler)
        Try
            steps()
            WaitFor(Function() dlg.IsCompleted, "the handler to return")
        Finally
            CloseDialogs()
            dlg.AsyncWaitHandle.WaitOne(10000)
        End Try
    End Sub

    ''' <summary>Runs code on the forms' thread with a positive command_mode; returns command_err.</summary>
    Private Function Hidden(ByVal mode As Short, ByVal str As String, ByVal body As MethodInvoker) As String
        command_mode = mode : command_err = "" : command_str = str
        F.OnForms(body)
        SI_exec_flg = False
        command_mode = 0
        Return command_err
    End Function

    ''' <summary>A formFile job run hidden, as formFile.Batch_Download_EXECUTE runs its steps.</summary>
    Private Function HiddenFile(ByVal mode As Short, ByVal act As String, ByVal path As String, Optional ByVal si As Boolean = False) As String
        Return Hidden(mode, path, Sub()
                                      SI_exec_flg = si
                                      File_ACT = act
                                      File = New formFile
                                      File.File_Load(Nothing, EventArgs.Empty)
                                      File.File_RW_Click(Nothing, EventArgs.Empty)
                                  End Sub)
    End Function

    Private Shared Function TempDir(ByVal name As String) As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "fileops_" & Process.GetCurrentProcess().Id, name)
        If Directory.Exists(d) Then Directory.Delete(d, True)
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>The path as the program's windows write it.</summary>
    Private Shared Function W(ByVal p As String) As String
        Return p.Replace("/", "\")
    End Function

    Private Function Items(ByVal l As ListBox) As String()
        Return OnFormsGet(Function() l.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray())
    End Function

    ''' <summary>Creates (UB1) and selects (UB0) a YIM folder as Batch_Download_EXECUTE does; the
    ''' select reads the lists back (communication check).</summary>
    Private Sub UseModule(ByVal name As String)
        Dim fl As MethodInvoker = Sub()
                                      SI_exec_flg = True
                                      FUNC123 = New formFUNC123
                                      FUNC123.filename.Text = command_str
                                      FUNC123.MODE.Text = If(command_mode = 177, "Create", "Select")
                                      FUNC123.FL_OK_Click(Nothing, EventArgs.Empty)
                                  End Sub
        Dim err As String = Hidden(177, name, fl)
        If err <> "" Then Assert.Contains("207", err)     ' already there
        Assert.Equal("", Hidden(176, name, fl))
        Assert.Equal(name, OnFormsGet(Function() Remote.C_module.Text))
    End Sub

    Private Shared Function Bytes(ByVal n As Integer, ByVal seed As Integer) As Byte()
        Dim b(n - 1) As Byte
        For i As Integer = 0 To n - 1
            b(i) = CByte((i * seed + seed) Mod 256)
        Next
        Return b
    End Function

    Private Shared Function IntelHex(ByVal data As Byte(), ByVal addr As Long) As String
        Dim sb As New StringBuilder
        Dim hi As Long = -1
        For o As Integer = 0 To data.Length - 1 Step 16
            Dim a As Long = addr + o
            If (a >> 16) <> hi Then
                hi = a >> 16
                sb.Append(HexRec(New Byte() {2, 0, 0, 4, CByte(hi >> 8), CByte(hi And 255)}))
            End If
            Dim n As Integer = Math.Min(16, data.Length - o)
            Dim r As New List(Of Byte) From {CByte(n), CByte((a >> 8) And 255), CByte(a And 255), 0}
            r.AddRange(data.Skip(o).Take(n))
            sb.Append(HexRec(r.ToArray()))
        Next
        Return sb.Append(":00000001FF").Append(vbCrLf).ToString()
    End Function

    Private Shared Function HexRec(ByVal r As Byte()) As String
        Dim s As Integer = r.Sum(Function(x) CInt(x))
        Return ":" & String.Concat(r.Select(Function(x) x.ToString("X2"))) & ((256 - (s And 255)) And 255).ToString("X2") & vbCrLf
    End Function

    Private Shared Function SRecords(ByVal data As Byte(), ByVal addr As Long) As String
        Dim sb As New StringBuilder
        For o As Integer = 0 To data.Length - 1 Step 16
            Dim a As Long = addr + o
            Dim n As Integer = Math.Min(16, data.Length - o)
            Dim r As New List(Of Byte) From {CByte(n + 5), CByte((a >> 24) And 255), CByte((a >> 16) And 255), CByte((a >> 8) And 255), CByte(a And 255)}
            r.AddRange(data.Skip(o).Take(n))
            Dim s As Integer = r.Sum(Function(x) CInt(x))
            sb.Append("S3").Append(String.Concat(r.Select(Function(x) x.ToString("X2")))).Append((255 - (s And 255)).ToString("X2")).Append(vbCrLf)
        Next
        Return sb.Append("S70500000000FA").Append(vbCrLf).ToString()
    End Function

    ''' <summary>The bytes other than FF that an Intel HEX text holds, by address.</summary>
    Private Shared Function ParseHex(ByVal text As String) As SortedDictionary(Of Long, Byte)
        Dim m As New SortedDictionary(Of Long, Byte)
        Dim upper As Long = 0
        For Each ln As String In text.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim r As Byte() = Enumerable.Range(0, (ln.Length - 1) \ 2).Select(Function(i) Convert.ToByte(ln.Substring(1 + i * 2, 2), 16)).ToArray()
            Select Case r(3)
                Case 0
                    For k As Integer = 0 To r(0) - 1
                        If r(4 + k) <> &HFF Then m(upper + r(1) * 256 + r(2) + k) = r(4 + k)
                    Next
                Case 4 : upper = CLng(r(4) * 256 + r(5)) << 16
                Case 2 : upper = CLng(r(4) * 256 + r(5)) << 4
            End Select
        Next
        Return m
    End Function

    Private Shared Function Sparse(ByVal data As Byte(), ByVal addr As Long) As SortedDictionary(Of Long, Byte)
        Dim m As New SortedDictionary(Of Long, Byte)
        For i As Integer = 0 To data.Length - 1
            If data(i) <> &HFF Then m(addr + i) = data(i)
        Next
        Return m
    End Function

    ''' <summary>Start of the output range as the program holds it: flash first + output first.</summary>
    Private Function BaseAddr() As Long
        Return OnFormsGet(Function() CLng("&H" & M_ParaChr.s_mcu_first) + CLng("&H" & M_ParaChr.s_out_first))
    End Function

    ''' <summary>FUNC_41 (Object Data Download): the window, its folder and file, OK.</summary>
    Private Sub ObjectDownload(ByVal dir As String, ByVal name As String)
        UserDoes(Sub() Click(Remote.FUNC_41),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() File.Visible), "the object download window")
                     F.OnForms(Sub()
                                   File.Dir1.Path = dir
                                   File.Text1.Text = name
                                   Click(File.File_RW)
                               End Sub)
                 End Sub)
    End Sub

    ''' <summary>FUNC_42 (Object Data Upload) into dir\name.</summary>
    Private Sub ObjectUpload(ByVal dir As String, ByVal name As String)
        UserDoes(Sub() Click(Remote.FUNC_42),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() File.Visible), "the object upload window")
                     F.OnForms(Sub()
                                   File.Dir1.Path = dir
                                   File.Text1.Text = name
                                   Click(File.File_RW)
                               End Sub)
                 End Sub)
    End Sub

    '----- job 19: object data download (FUNC 41) and upload (FUNC 42) -----

    <Fact>
    Public Sub ObjectData_BinaryHexAndSRecordDownloadsComeBackFromTheUpload()
        UseModule("FOOBJ.YIM")
        Dim d As String = TempDir("obj")
        Dim b As Long = BaseAddr()
        Dim data As Byte() = Bytes(200, 7)
        IO.File.WriteAllBytes(Path.Combine(d, "OBJ.BIN"), data)
        IO.File.WriteAllText(Path.Combine(d, "OBJ.HEX"), IntelHex(data, b + &H100))
        IO.File.WriteAllText(Path.Combine(d, "OBJ.MOT"), SRecords(data, b + &H300))
        For Each c As Tuple(Of String, Long) In {Tuple.Create("OBJ.BIN", b), Tuple.Create("OBJ.HEX", b + &H100), Tuple.Create("OBJ.MOT", b + &H300)}
            ObjectDownload(d, c.Item1)
            Assert.Equal(c.Item1, OnFormsGet(Function() Remote.C_file.Text))
            If IO.File.Exists(Path.Combine(d, "UP.HEX")) Then IO.File.Delete(Path.Combine(d, "UP.HEX"))
            ObjectUpload(d, "UP.HEX")
            Assert.Equal(Sparse(data, c.Item2), ParseHex(IO.File.ReadAllText(Path.Combine(d, "UP.HEX"))))
        Next
        Assert.Equal(0S, command_mode)
    End Sub

    '----- job 23: clear buffer (FUNC_2) and the auto-clear option -----

    <Fact>
    Public Sub ClearBuffer_EmptiesTheBufferAndForgetsTheCurrentFile()
        UseModule("FOCLR.YIM")
        Dim d As String = TempDir("clr")
        IO.File.WriteAllText(Path.Combine(d, "CLR.HEX"), IntelHex(Bytes(64, 3), BaseAddr()))
        ObjectDownload(d, "CLR.HEX")
        Assert.Equal("CLR.HEX", OnFormsGet(Function() Remote.C_file.Text))
        Dim m As Integer = F.LogMark()
        UserDoes(Sub() Click(Remote.FUNC_2),
                 Sub() Assert.Equal("Clear Buffer ?", Answer(DialogResult.OK)))
        ' LAN: the clear is started and FUNC_2_ClickEnd ends it from the socket's data event.
        WaitFor(Function() command_mode = 0, "the end of the clear")
        Assert.Contains("[LAN] U2", F.LogSince(m))
        Assert.Equal("", OnFormsGet(Function() Remote.C_file.Text))
        ObjectUpload(d, "UP.HEX")
        Assert.Empty(ParseHex(IO.File.ReadAllText(Path.Combine(d, "UP.HEX"))))
    End Sub

    <Fact>
    Public Sub AutoClearOption_ClearsTheBufferBeforeADownloadFromTheWindowOnly()
        UseModule("FOCLR.YIM")
        Dim d As String = TempDir("auto")
        IO.File.WriteAllText(Path.Combine(d, "AUTO.HEX"), IntelHex(Bytes(32, 5), BaseAddr()))
        Dim saved As Boolean = OnFormsGet(Function() Remote.chkAutoClearBuffer.Checked)
        Try
            For Each auto As Boolean In {True, False}
                F.OnForms(Sub() Remote.chkAutoClearBuffer.Checked = auto)
                Dim m As Integer = F.LogMark()
                ObjectDownload(d, "AUTO.HEX")
                Dim log As String = F.LogSince(m)
                Assert.Contains("[LAN] U48", log)
                If auto Then
                    Assert.Matches("\[LAN\] U2\n(.*\n)*\[LAN\] U48", log.Replace(vbCr, ""))
                Else
                    Assert.DoesNotContain("[LAN] U2" & vbLf, log.Replace(vbCr, ""))
                End If
            Next
            ' A download run with command_mode > 0 (automation, batch) never clears first.
            F.OnForms(Sub() Remote.chkAutoClearBuffer.Checked = True)
            Dim m2 As Integer = F.LogMark()
            Assert.Equal("", HiddenFile(65, "FUNC 41", W(Path.Combine(d, "AUTO.HEX"))))
            Assert.DoesNotContain("[LAN] U2" & vbLf, F.LogSince(m2).Replace(vbCr, ""))
        Finally
            F.OnForms(Sub() Remote.chkAutoClearBuffer.Checked = saved)
        End Try
    End Sub

    '----- job 14: action log -----

    ''' <summary>The log files the device lists (formAF200File.FCA3_Exec, "UCA3").</summary>
    Private Function LogNames() As String()
        Dim names(2047) As String
        Assert.Equal("", Hidden(Scripted, "", Sub() AF200File.FCA3_Exec(names)))
        Return names.TakeWhile(Function(n) n <> "").ToArray()
    End Function

    Private Function LogSetting() As Integer
        Dim v As Integer
        Assert.Equal("", Hidden(Scripted, "", Sub() frmLogSetting.FCA0_Exec(0S, v)))
        Return v
    End Function

    Private Sub SetLogSetting(ByVal v As Integer)
        Assert.Equal("", Hidden(Scripted, "", Sub() frmLogSetting.FCA0_Exec(1S, v)))
    End Sub

    ''' <summary>A target action the device records in its log (setting 1: every action).</summary>
    Private Sub MakeLog()
        SetLogSetting(1)
        Assert.True(E.device_erase(), command_err)
        Assert.NotEmpty(LogNames())
    End Sub

    <Fact>
    Public Sub LogSetting_WindowShowsTheDeviceSettingAndOkWritesTheChosenOne()
        Try
            SetLogSetting(2)
            UserDoes(Sub() Click(Remote.cmdLogSetting),
                     Sub()
                         ' Load reads the setting ("UCA0") while messages are pumped.
                         WaitFor(Function() OnFormsGet(Function() frmLogSetting.Visible AndAlso frmLogSetting.cmbLog.SelectedIndex = 2), "the log setting window showing 2")
                         F.OnForms(Sub()
                                       frmLogSetting.cmbLog.SelectedIndex = 0
                                       Click(frmLogSetting.cmdOK)
                                   End Sub)
                     End Sub)
            Assert.Equal(0, LogSetting())
            ' Out of range: refused before anything is sent.
            Dim m As Integer = F.LogMark()
            Assert.Equal("128:Log Function Set Error", Hidden(Scripted, "", Sub() frmLogSetting.FCA0_Exec(1S, 3)))
            Assert.DoesNotContain("UCA0", F.LogSince(m))
        Finally
            SetLogSetting(1)
        End Try
    End Sub

    <Fact>
    Public Sub SaveLog_OneLogAndAllLogsReachThePcWithTheDeviceContent()
        MakeLog()
        Dim names As String() = LogNames()
        Dim name As String = names.Last()
        Dim one As String = TempDir("log1"), all As String = TempDir("logall")
        ' Save Log: the window lists the device's logs; pick one, a folder, OK.
        UserDoes(Sub() Click(Remote.cmdSaveLog),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() AF200File.Visible AndAlso AF200File.List1.Items.Count = names.Length), "the save log window listing the logs")
                     Assert.Equal(names, Items(AF200File.List1))
                     F.OnForms(Sub()
                                   AF200File.List1.SelectedIndex = AF200File.List1.Items.IndexOf(name)
                                   AF200File.Dir1.Path = one
                                   Click(AF200File.File_RW)
                               End Sub)
                 End Sub)
        Dim text As String = Latin.GetString(IO.File.ReadAllBytes(Path.Combine(one, name)))
        Assert.Contains("ERASE OK", text)
        ' Save All Log: every log into the chosen folder.
        UserDoes(Sub() Click(Remote.cmdSaveAllLog),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() AF200File.Visible AndAlso AF200File.List1.Items.Count > 0), "the save all logs window")
                     F.OnForms(Sub()
                                   AF200File.Dir1.Path = all
                                   Click(AF200File.File_RW)
                               End Sub)
                 End Sub)
        Assert.Equal(names.OrderBy(Function(n) n), Directory.GetFiles(all).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n))
        Assert.Equal(IO.File.ReadAllBytes(Path.Combine(one, name)), IO.File.ReadAllBytes(Path.Combine(all, name)))
    End Sub

    <Fact>
    Public Sub PurgeLog_WindowPurgesTheChosenLog_PurgeAllEmptiesTheList()
        MakeLog()
        Dim name As String = LogNames().Last()
        UserDoes(Sub() Click(Remote.cmdPurgeLog),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() frmPurgeLogFile.Visible AndAlso frmPurgeLogFile.lstLogFile.Items.Contains(name)), "the purge log window listing " & name)
                     F.OnForms(Sub()
                                   frmPurgeLogFile.lstLogFile.SetSelected(frmPurgeLogFile.lstLogFile.Items.IndexOf(name), True)
                                   Click(frmPurgeLogFile.cmdPurge)
                               End Sub)
                     Assert.Equal("Purge of log files was finished.", Answer(DialogResult.OK))
                     Assert.DoesNotContain(name, Items(frmPurgeLogFile.lstLogFile))
                     F.OnForms(Sub() Click(frmPurgeLogFile.cmdCancel))
                 End Sub)
        Assert.DoesNotContain(name, LogNames())

        MakeLog()
        UserDoes(Sub() Click(Remote.cmdPurgeAllLog),
                 Sub()
                     Assert.Equal("Log File All Purge ?", Answer(DialogResult.OK))
                     Assert.Equal("Purge of log files was finished.", Answer(DialogResult.OK))
                 End Sub)
        Assert.Empty(LogNames())
    End Sub

End Class
