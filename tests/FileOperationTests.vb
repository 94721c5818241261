Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Text

''' <summary>
''' The file operation and log buttons of the main window: they open the program's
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
    ''' <summary>
    ''' Values the two program flags had before this test. The constructor overrides them and
    ''' Dispose puts them back, because the module state lasts the whole run.
    ''' </summary>
    Private ReadOnly SavedRcv As Boolean, SavedDisp As Boolean
    ''' <summary>
    ''' Message boxes answered or cancelled during this test. Dispose disposes them on the forms'
    ''' thread.
    ''' </summary>
    Private ReadOnly Answered As New List(Of Form)
    ''' <summary>
    ''' Code page 28591 maps each byte to one character and back. Log files and parameter rows can
    ''' then be read and written as text without changing any byte.
    ''' </summary>
    Private Shared ReadOnly Latin As Encoding = Encoding.GetEncoding(28591)
    ' A positive command_mode of no automation call: path from command_str, errors to command_err.
    Private Const Scripted As Short = 999

    ''' <summary>
    ''' xUnit creates one instance per test, so this runs before each test. It saves the two flags,
    ''' then sets both True so lists and tree are read from the device as in the standalone window,
    ''' and resets iEDIT to 0.
    ''' </summary>
    Public Sub New(ByVal fixture As EngineFixture)
        F = fixture : E = fixture.Engine
        SavedRcv = Para_Rcv_Flag : SavedDisp = command_disp
        Para_Rcv_Flag = True : command_disp = True
        iEDIT = 0
    End Sub

    ''' <summary>
    ''' Runs after each test. It closes modal windows still open, disposes answered boxes, then
    ''' resets SI_exec_flg and command_mode so the next test starts idle, and restores the saved
    ''' flags.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseDialogs()
        ' Answered message boxes stay owned by the window they came from; disposed here, on the
        ' forms' thread, the finalizer does not remove them from a window that is gone.
        OnForms(Sub()
                    ' The IsDisposed check lets the list hold the same box twice, or a box already
                    ' disposed, without disposing it a second time.
                    For Each b As Form In Answered
                        If Not b.IsDisposed Then b.Dispose()
                    Next
                End Sub)
        ' Reset here as well as in Hidden, because a body that throws skips the resets there.
        SI_exec_flg = False
        command_mode = 0
        Para_Rcv_Flag = SavedRcv : command_disp = SavedDisp
    End Sub

    '----- helpers -----

    Private Shared Sub Click(ByVal c As Control)
        ' OnClick is protected, so it is called through reflection. This raises the Click event as
        ' a user click would, with no need for the control to be shown or focused.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Sub Click(ByVal c As ToolStripItem)
        ' The same for tool strip and menu items, whose OnClick is a protected member of
        ' ToolStripItem.
        GetType(ToolStripItem).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Runs code on the forms' thread; fails instead of hanging when that thread is held.</summary>
    Private Function OnFormsGet(Of T)(ByVal code As Func(Of T)) As T
        ' r is written on the forms' thread and read here only after the wait shows the call has
        ' completed.
        Dim r As T
        ' BeginInvoke, not Invoke, so the wait below can time out. If the forms' thread does not
        ' reach the call within 60 seconds, the test ends with a TimeoutException instead of
        ' hanging.
        Dim a As IAsyncResult = Remote.BeginInvoke(New MethodInvoker(Sub() r = code()))
        If Not a.AsyncWaitHandle.WaitOne(60000) Then Throw New TimeoutException("the forms' thread is held (a modal window?)")
        ' Ends the asynchronous call. It returns at once here, because the wait has already seen
        ' the call complete.
        Remote.EndInvoke(a)
        Return r
    End Function

    Private Sub OnForms(ByVal code As MethodInvoker)
        ' Wraps a Sub for OnFormsGet; the True it returns is discarded.
        OnFormsGet(Function()
                       code()
                       Return True
                   End Function)
    End Sub

    ''' <summary>Works a window's controls without waiting: the click may open a modal window.</summary>
    Private Shared Sub Press(ByVal code As MethodInvoker)
        ' Does not wait. If the code clicks a button that shows a modal window, the forms' thread
        ' stays in that window until it is answered, so the test thread must stay free to answer
        ' it.
        Remote.BeginInvoke(code)
    End Sub

    Private Shared Function Boxes() As List(Of Form)
        ' Message boxes appear in Application.OpenForms as forms of a type named MessageBoxForm.
        ' Only visible ones count, so a box already answered and hidden is not returned again. It
        ' must be called on the forms' thread, as all callers do.
        Return Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm" AndAlso x.Visible).ToList()
    End Function

    Private Shared Function BoxText(ByVal b As Form) As String
        ' The box text is read from the private field msgbox_text by reflection.
        Return CStr(b.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(b))
    End Function

    Private Sub WaitFor(ByVal cond As Func(Of Boolean), ByVal what As String)
        ' Polls cond on the test thread every 100 ms. After 30 seconds it fails the test, naming
        ' what was awaited and the text of any message box still open.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until cond()
            If sw.ElapsedMilliseconds > 30000 Then
                ' Texts of all visible boxes, joined with " / ", or an empty string when none is
                ' open.
                Dim open As String = OnFormsGet(Function() String.Join(" / ", Boxes().Select(Function(b) BoxText(b))))
                Assert.True(False, "timed out waiting for " & what & If(open <> "", "; message box: " & open, ""))
            End If
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>Waits for a message box, answers it and returns its text.</summary>
    Private Function Answer(ByVal result As DialogResult) As String
        ' text is filled inside the forms'-thread lambda the first time a box is found.
        Dim text As String = Nothing
        ' Each poll looks on the forms' thread for the first visible box. When there is one, it
        ' records the box, takes its text and sets DialogResult, which closes the modal box and
        ' lets the code that showed it go on with that result.
        WaitFor(Function() OnFormsGet(Function()
                                          Dim b As Form = Boxes().FirstOrDefault()
                                          If b Is Nothing Then Return False
                                          text = BoxText(b)
                                          Answered.Add(b)
                                          b.DialogResult = result
                                          Return True
                                      End Function), "a message box")
        Return text
    End Function

    ''' <summary>Closes every modal window still open (message boxes with Cancel).</summary>
    Private Sub CloseDialogs()
        ' Up to 30 rounds, 200 ms apart, about 6 seconds in all. Closing one modal window can let
        ' a handler go on and open the next, so the loop repeats until a round finds none open.
        For i As Integer = 1 To 30
            Dim left As Integer = OnFormsGet(Function()
                                                 Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.Modal).ToList()
                                                 For Each x As Form In open
                                                     ' Message boxes are ended with DialogResult Cancel;
                                                     ' other modal windows are ended with Close.
                                                     If x.GetType().Name = "MessageBoxForm" Then
                                                         Answered.Add(x)
                                                         x.DialogResult = DialogResult.Cancel
                                                     Else
                                                         x.Close()
                                                     End If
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
        ' The handler is queued on the forms' thread without waiting, as a click event would run.
        ' Meanwhile steps run on the test thread to work any window the handler opens.
        Dim dlg As IAsyncResult = Remote.BeginInvoke(handler)
        Try
            steps()
            ' After steps, the handler must return within 30 seconds. A handler still waiting on a
            ' window fails the test here.
            WaitFor(Function() dlg.IsCompleted, "the handler to return")
        Finally
            ' Runs even when a step or assertion fails, so no modal window is left holding the
            ' forms' thread for the following tests. The handler then gets up to 10 more seconds
            ' to return.
            CloseDialogs()
            dlg.AsyncWaitHandle.WaitOne(10000)
        End Try
    End Sub

    ''' <summary>Runs code on the forms' thread with a positive command_mode; returns command_err.</summary>
    Private Function Hidden(ByVal mode As Short, ByVal str As String, ByVal body As MethodInvoker) As String
        ' Sets the automation state the program reads. A positive command_mode makes the windows
        ' take their path from command_str and write errors into command_err. command_err is
        ' emptied first, so only this run's error is returned.
        command_mode = mode : command_err = "" : command_str = str
        ' Synchronous: body runs on the forms' thread, and the tests expect no window in this mode
        ' to wait for a user.
        OnForms(body)
        ' Once body returns, the state is reset so a later click acts as a user action. If body
        ' throws, Dispose does these resets instead.
        SI_exec_flg = False
        command_mode = 0
        Return command_err
    End Function

    ''' <summary>A formFile job run hidden, as formFile.Batch_Download_EXECUTE runs its steps.</summary>
    Private Function HiddenFile(ByVal mode As Short, ByVal act As String, ByVal path As String, Optional ByVal si As Boolean = False) As String
        ' Every formFile action uses the same steps. The action name goes in File_ACT, a new
        ' window is assigned to the shared File variable, then its Load and OK handlers are called
        ' directly instead of through events.
        Return Hidden(mode, path, Sub()
                                      ' si True gives the run SI_exec_flg. The tests that pass
                                      ' True expect the file in the control list R_list instead of
                                      ' the module's list.
                                      SI_exec_flg = si
                                      File_ACT = act
                                      File = New formFile
                                      File.File_Load(Nothing, EventArgs.Empty)
                                      File.File_RW_Click(Nothing, EventArgs.Empty)
                                  End Sub)
    End Function

    Private Shared Function TempDir(ByVal name As String) As String
        ' A root per process id keeps two runs on one machine apart.
        Dim d As String = Path.Combine(Path.GetTempPath(), "fileops_" & Process.GetCurrentProcess().Id, name)
        ' An existing folder of that name is deleted with its content, so each call hands back an
        ' empty folder.
        If Directory.Exists(d) Then Directory.Delete(d, True)
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>The path as the program's windows write it.</summary>
    Private Shared Function W(ByVal p As String) As String
        ' Only slashes change. Paths passed to the hidden runs through command_str use this
        ' backslash form, and BatchFolder returns it too.
        Return p.Replace("/", "\")
    End Function

    Private Function Items(ByVal l As ListBox) As String()
        ' Read on the forms' thread, giving each item's ToString in list order.
        Return OnFormsGet(Function() l.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray())
    End Function

    ''' <summary>Creates (UB1) and selects (UB0) a YIM folder as Batch_Download_EXECUTE does; the
    ''' select reads the lists back (communication check).</summary>
    Private Sub UseModule(ByVal name As String)
        ' One set of window steps serves both modes: mode 177 puts Create in the MODE text, any
        ' other mode puts Select. SI_exec_flg is True, as the batch sets it.
        Dim fl As MethodInvoker = Sub()
                                      SI_exec_flg = True
                                      FUNC123 = New formFUNC123
                                      FUNC123.filename.Text = command_str
                                      FUNC123.MODE.Text = If(command_mode = 177, "Create", "Select")
                                      FUNC123.FL_OK_Click(Nothing, EventArgs.Empty)
                                  End Sub
        ' The engine and device last the whole run, so the folder may exist from an earlier test.
        ' In that case the error must contain 207, and the failed create is accepted.
        Dim err As String = Hidden(177, name, fl)
        If err <> "" Then Assert.Contains("207", err)     ' already there
        ' The select must succeed, and C_module must then show the folder's name, which is read
        ' back with the lists.
        Assert.Equal("", Hidden(176, name, fl))
        Assert.Equal(name, OnFormsGet(Function() Remote.C_module.Text))
    End Sub

    Private Shared Function Bytes(ByVal n As Integer, ByVal seed As Integer) As Byte()
        ' n = 0 gives b(-1), an empty array.
        Dim b(n - 1) As Byte
        For i As Integer = 0 To n - 1
            ' Byte i is seed*(i+1) mod 256. For seed 7 that gives 7, 14, 21 and so on, and at i =
            ' 36 it wraps: 259 mod 256 = 3. With odd seeds the value FF does occur; ParseHex and
            ' Sparse both drop it, so comparisons are unaffected.
            b(i) = CByte((i * seed + seed) Mod 256)
        Next
        Return b
    End Function

    ''' <summary>
    ''' Writes data as Intel HEX from address addr: 16-byte data records of type 00, a type 04
    ''' extended linear address record whenever the bits above 16 change, and the end-of-file record
    ''' last.
    ''' </summary>
    Private Shared Function IntelHex(ByVal data As Byte(), ByVal addr As Long) As String
        Dim sb As New StringBuilder
        Dim hi As Long = -1
        For o As Integer = 0 To data.Length - 1 Step 16
            Dim a As Long = addr + o
            ' hi starts at -1, so a type 04 record always comes first. For a = 12345 hex, hi is 1
            ' and the record is :020000040001F9.
            If (a >> 16) <> hi Then
                hi = a >> 16
                sb.Append(HexRec(New Byte() {2, 0, 0, 4, CByte(hi >> 8), CByte(hi And 255)}))
            End If
            ' The last record may be shorter: 200 bytes give twelve records of 16 bytes and one of
            ' 8.
            Dim n As Integer = Math.Min(16, data.Length - o)
            ' Record header: byte count, then the low 16 address bits with the high byte first,
            ' then record type 0.
            Dim r As New List(Of Byte) From {CByte(n), CByte((a >> 8) And 255), CByte(a And 255), 0}
            r.AddRange(data.Skip(o).Take(n))
            sb.Append(HexRec(r.ToArray()))
        Next
        Return sb.Append(":00000001FF").Append(vbCrLf).ToString()
    End Function

    Private Shared Function HexRec(ByVal r As Byte()) As String
        ' The checksum is the two's complement of the low byte of the sum. For 2, 0, 0, 4, 0, 1
        ' the sum is 7, and 256 - 7 = 249 = F9. A sum whose low byte is 0 gives 00, because of the
        ' final And 255.
        Dim s As Integer = r.Sum(Function(x) CInt(x))
        Return ":" & String.Concat(r.Select(Function(x) x.ToString("X2"))) & ((256 - (s And 255)) And 255).ToString("X2") & vbCrLf
    End Function

    ''' <summary>
    ''' Writes data as S-records: S3 records with a 4-byte address and up to 16 data bytes, closed
    ''' by a fixed S7 end record.
    ''' </summary>
    Private Shared Function SRecords(ByVal data As Byte(), ByVal addr As Long) As String
        Dim sb As New StringBuilder
        For o As Integer = 0 To data.Length - 1 Step 16
            Dim a As Long = addr + o
            Dim n As Integer = Math.Min(16, data.Length - o)
            ' The count n + 5 covers the 4 address bytes, the data and the checksum, so a full
            ' record has count 21, which is 15 hex.
            Dim r As New List(Of Byte) From {CByte(n + 5), CByte((a >> 24) And 255), CByte((a >> 16) And 255), CByte((a >> 8) And 255), CByte(a And 255)}
            r.AddRange(data.Skip(o).Take(n))
            Dim s As Integer = r.Sum(Function(x) CInt(x))
            ' The checksum is the ones' complement of the low byte of the sum of count, address
            ' and data. For a sum of 5A3 hex it is FF - A3 = 5C.
            sb.Append("S3").Append(String.Concat(r.Select(Function(x) x.ToString("X2")))).Append((255 - (s And 255)).ToString("X2")).Append(vbCrLf)
        Next
        Return sb.Append("S70500000000FA").Append(vbCrLf).ToString()
    End Function

    ''' <summary>The bytes other than FF that an Intel HEX text holds, by address.</summary>
    Private Shared Function ParseHex(ByVal text As String) As SortedDictionary(Of Long, Byte)
        Dim m As New SortedDictionary(Of Long, Byte)
        ' upper holds the address base set by the last type 04 or 02 record. It is 0 until such a
        ' record is read.
        Dim upper As Long = 0
        ' Splitting on both CR and LF and dropping empty entries accepts both CRLF and LF line
        ' ends.
        For Each ln As String In text.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' The hex pairs after the colon become bytes: count, address high, address low, type,
            ' data, then checksum. The checksum is decoded with the rest but not compared.
            Dim r As Byte() = Enumerable.Range(0, (ln.Length - 1) \ 2).Select(Function(i) Convert.ToByte(ln.Substring(1 + i * 2, 2), 16)).ToArray()
            ' Types other than 00, 04 and 02, such as the 01 end record, fall through and are
            ' ignored.
            Select Case r(3)
                Case 0
                    For k As Integer = 0 To r(0) - 1
                        ' Address = base + 16-bit record address + offset. FF bytes are left out,
                        ' so an FF in the data and an address never written look the same, as in
                        ' Sparse.
                        If r(4 + k) <> &HFF Then m(upper + r(1) * 256 + r(2) + k) = r(4 + k)
                    Next
                ' Type 04 sets bits 16 to 31: a value of 0001 gives a base of 10000 hex.
                Case 4 : upper = CLng(r(4) * 256 + r(5)) << 16
                ' Type 02 gives a segment base shifted left by 4: a value of 1000 gives 10000 hex.
                Case 2 : upper = CLng(r(4) * 256 + r(5)) << 4
            End Select
        Next
        Return m
    End Function

    ''' <summary>
    ''' The reference map for ParseHex results. Each non-FF byte is keyed by addr + i, so two maps
    ''' are equal only when the same addresses hold the same non-FF bytes.
    ''' </summary>
    Private Shared Function Sparse(ByVal data As Byte(), ByVal addr As Long) As SortedDictionary(Of Long, Byte)
        Dim m As New SortedDictionary(Of Long, Byte)
        For i As Integer = 0 To data.Length - 1
            If data(i) <> &HFF Then m(addr + i) = data(i)
        Next
        Return m
    End Function

    ''' <summary>Start of the output range as the program holds it: flash first + output first.</summary>
    Private Function BaseAddr() As Long
        ' Both values are hex strings from the program's parameters; the "&H" prefix makes CLng
        ' read them as hexadecimal. They are read on the forms' thread, like all program state.
        Return OnFormsGet(Function() CLng("&H" & M_ParaChr.s_mcu_first) + CLng("&H" & M_ParaChr.s_out_first))
    End Function

    ''' <summary>
    ''' A button that opens formFile (downloads and uploads of the file operation tab): the window,
    ''' its folder and file name, OK; after, if given, works what OK opens.
    ''' </summary>
    Private Sub FileWindow(ByVal button As Control, ByVal dir As String, ByVal name As String, Optional ByVal after As Action = Nothing)
        ' The button's handler opens formFile modally. The steps wait for it to show, set folder
        ' and name, press OK without waiting, and then run after. UserDoes then requires the
        ' handler to have returned.
        UserDoes(Sub() Click(button),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() File.Visible), "the file window of " & button.Name)
                     Press(Sub()
                               ' Set inside Press because OK may open another modal window, such
                               ' as an overwrite question.
                               File.Dir1.Path = dir
                               File.Text1.Text = name
                               Click(File.File_RW)
                           End Sub)
                     If after IsNot Nothing Then after()
                 End Sub)
    End Sub

    '----- object data download (FUNC 41) and upload (FUNC 42) -----

    <Fact>
    Public Sub ObjectData_BinaryHexAndSRecordDownloadsComeBackFromTheUpload()
        ' Each test works in its own YIM folder on the device, created if needed and then
        ' selected.
        UseModule("FOOBJ.YIM")
        Dim d As String = TempDir("obj")
        ' Binary data has no address, so the test expects it at the start of the output range. The
        ' HEX and S-record copies sit 100 and 300 hex above it, so each format's load address can
        ' be told apart in the upload.
        Dim b As Long = BaseAddr()
        Dim data As Byte() = Bytes(200, 7)
        IO.File.WriteAllBytes(Path.Combine(d, "OBJ.BIN"), data)
        IO.File.WriteAllText(Path.Combine(d, "OBJ.HEX"), IntelHex(data, b + &H100))
        IO.File.WriteAllText(Path.Combine(d, "OBJ.MOT"), SRecords(data, b + &H300))
        ' Each case pairs a file with the address where the test expects its data: base for the
        ' binary, base + 100 hex for HEX, base + 300 hex for the S-records.
        For Each c As Tuple(Of String, Long) In {Tuple.Create("OBJ.BIN", b), Tuple.Create("OBJ.HEX", b + &H100), Tuple.Create("OBJ.MOT", b + &H300)}
            FileWindow(Remote.FUNC_41, d, c.Item1)
            ' After a download the main window shows the downloaded name as the current file.
            Assert.Equal(c.Item1, OnFormsGet(Function() Remote.C_file.Text))
            ' Deleted first, so the upload file of an earlier case cannot satisfy the comparison.
            If IO.File.Exists(Path.Combine(d, "UP.HEX")) Then IO.File.Delete(Path.Combine(d, "UP.HEX"))
            FileWindow(Remote.FUNC_42, d, "UP.HEX")
            ' The uploaded non-FF bytes must equal the source data at the expected address.
            ' Equality also requires the buffer to hold no other non-FF bytes, so the previous
            ' case's data must be gone after the next download.
            Assert.Equal(Sparse(data, c.Item2), ParseHex(IO.File.ReadAllText(Path.Combine(d, "UP.HEX"))))
        Next
        ' The window paths leave command_mode at 0.
        Assert.Equal(0S, command_mode)
    End Sub

    '----- clear buffer (FUNC_2) and the auto-clear option -----

    <Fact>
    Public Sub ClearBuffer_EmptiesTheBufferAndForgetsTheCurrentFile()
        UseModule("FOCLR.YIM")
        Dim d As String = TempDir("clr")
        ' 64 bytes at the base address, loaded so the clear has something to remove.
        IO.File.WriteAllText(Path.Combine(d, "CLR.HEX"), IntelHex(Bytes(64, 3), BaseAddr()))
        FileWindow(Remote.FUNC_41, d, "CLR.HEX")
        Assert.Equal("CLR.HEX", OnFormsGet(Function() Remote.C_file.Text))
        ' Marks the device log, so only lines written after this point are checked.
        Dim m As Integer = F.LogMark()
        UserDoes(Sub() Click(Remote.FUNC_2),
                 Sub() Assert.Equal("Clear Buffer ?", Answer(DialogResult.OK)))
        ' LAN: the clear is started and FUNC_2_ClickEnd ends it from the socket's data event.
        WaitFor(Function() command_mode = 0, "the end of the clear")
        Assert.Contains("[LAN] U2", F.LogSince(m))
        ' After the clear the current file is forgotten, and the upload below holds no non-FF
        ' byte.
        Assert.Equal("", OnFormsGet(Function() Remote.C_file.Text))
        FileWindow(Remote.FUNC_42, d, "UP.HEX")
        Assert.Empty(ParseHex(IO.File.ReadAllText(Path.Combine(d, "UP.HEX"))))
    End Sub

    ''' <summary>
    ''' Downloads through the window twice, with the option on and then off, and finally once hidden
    ''' with the option on.
    ''' </summary>
    <Fact>
    Public Sub AutoClearOption_ClearsTheBufferBeforeADownloadFromTheWindowOnly()
        UseModule("FOCLR.YIM")
        Dim d As String = TempDir("auto")
        IO.File.WriteAllText(Path.Combine(d, "AUTO.HEX"), IntelHex(Bytes(32, 5), BaseAddr()))
        ' The checkbox belongs to the main window that all tests share, so its value is restored
        ' in Finally.
        Dim saved As Boolean = OnFormsGet(Function() Remote.chkAutoClearBuffer.Checked)
        Try
            For Each auto As Boolean In {True, False}
                OnForms(Sub() Remote.chkAutoClearBuffer.Checked = auto)
                Dim m As Integer = F.LogMark()
                FileWindow(Remote.FUNC_41, d, "AUTO.HEX")
                Dim log As String = F.LogSince(m)
                ' Both passes must reach the device as a download, U48.
                Assert.Contains("[LAN] U48", log)
                If auto Then
                    ' With the option on, a line that is exactly U2 must come before the U48 line.
                    ' CR is removed because the pattern expects lines ended by \n.
                    Assert.Matches("\[LAN\] U2\n(.*\n)*\[LAN\] U48", log.Replace(vbCr, ""))
                Else
                    ' The trailing line feed keeps a longer command that starts with U2 from
                    ' counting as a clear.
                    Assert.DoesNotContain("[LAN] U2" & vbLf, log.Replace(vbCr, ""))
                End If
            Next
            ' A download run with command_mode > 0 (automation, batch) never clears first.
            OnForms(Sub() Remote.chkAutoClearBuffer.Checked = True)
            Dim m2 As Integer = F.LogMark()
            ' Mode 65 runs FUNC 41 hidden with the option on. It must succeed and send no U2.
            Assert.Equal("", HiddenFile(65, "FUNC 41", W(Path.Combine(d, "AUTO.HEX"))))
            Assert.DoesNotContain("[LAN] U2" & vbLf, F.LogSince(m2).Replace(vbCr, ""))
        Finally
            OnForms(Sub() Remote.chkAutoClearBuffer.Checked = saved)
        End Try
    End Sub

    '----- action log -----

    ''' <summary>The log files the device lists (formAF200File.FCA3_Exec, "UCA3").</summary>
    Private Function LogNames() As String()
        ' FCA3_Exec fills the 2048 slots in order. Unfilled slots hold Nothing, which VB's <>
        ' treats as equal to "", so TakeWhile stops at the first empty or unfilled slot.
        Dim names(2047) As String
        ' Run hidden in Scripted mode with no path; any error text fails the test.
        Assert.Equal("", Hidden(Scripted, "", Sub() AF200File.FCA3_Exec(names)))
        Return names.TakeWhile(Function(n) n <> "").ToArray()
    End Function

    Private Function LogSetting() As Integer
        Dim v As Integer
        ' FCA0_Exec with 0 reads the setting into v; with 1 it writes v.
        Assert.Equal("", Hidden(Scripted, "", Sub() frmLogSetting.FCA0_Exec(0S, v)))
        Return v
    End Function

    Private Sub SetLogSetting(ByVal v As Integer)
        Assert.Equal("", Hidden(Scripted, "", Sub() frmLogSetting.FCA0_Exec(1S, v)))
    End Sub

    ''' <summary>A target action the device records in its log (setting 1: every action).</summary>
    Private Sub MakeLog()
        ' Setting 1 records every action, so the erase below leaves a log on the device.
        SetLogSetting(1)
        ' device_erase is an automation call of the engine; if it returns False, the assertion
        ' shows command_err.
        Assert.True(E.device_erase(), command_err)
        Assert.NotEmpty(LogNames())
    End Sub

    ''' <summary>
    ''' Writes setting 2 directly, checks the window shows it, chooses 0 there, then checks that an
    ''' out-of-range value is refused.
    ''' </summary>
    <Fact>
    Public Sub LogSetting_WindowShowsTheDeviceSettingAndOkWritesTheChosenOne()
        Try
            ' Setting 2 first means the window must show the device's value, not a default.
            SetLogSetting(2)
            UserDoes(Sub() Click(Remote.cmdLogSetting),
                     Sub()
                         ' Load reads the setting ("UCA0") while messages are pumped.
                         WaitFor(Function() OnFormsGet(Function() frmLogSetting.Visible AndAlso frmLogSetting.cmbLog.SelectedIndex = 2), "the log setting window showing 2")
                         Press(Sub()
                                   frmLogSetting.cmbLog.SelectedIndex = 0
                                   Click(frmLogSetting.cmdOK)
                               End Sub)
                     End Sub)
            ' Read back from the device: the entry chosen in the window, 0.
            Assert.Equal(0, LogSetting())
            ' Out of range: refused before anything is sent.
            Dim m As Integer = F.LogMark()
            ' 3 is out of range. The expected result is error 128 with no UCA0 command in the
            ' device log.
            Assert.Equal("128:Log Function Set Error", Hidden(Scripted, "", Sub() frmLogSetting.FCA0_Exec(1S, 3)))
            Assert.DoesNotContain("UCA0", F.LogSince(m))
        Finally
            ' Setting 1 is restored even when the test fails.
            SetLogSetting(1)
        End Try
    End Sub

    ''' <summary>
    ''' Saves one log through the Save Log window and all logs through Save All Log, then compares
    ''' names and bytes.
    ''' </summary>
    <Fact>
    Public Sub SaveLog_OneLogAndAllLogsReachThePcWithTheDeviceContent()
        MakeLog()
        Dim names As String() = LogNames()
        ' The last listed log is the one saved singly and compared with its copy from Save All.
        Dim name As String = names.Last()
        Dim one As String = TempDir("log1"), all As String = TempDir("logall")
        ' Save Log: the window lists the device's logs; pick one, a folder, OK.
        UserDoes(Sub() Click(Remote.cmdSaveLog),
                 Sub()
                     ' The window must list as many logs as LogNames read, and the next line
                     ' requires the same names in the same order.
                     WaitFor(Function() OnFormsGet(Function() AF200File.Visible AndAlso AF200File.List1.Items.Count = names.Length), "the save log window listing the logs")
                     Assert.Equal(names, Items(AF200File.List1))
                     Press(Sub()
                               AF200File.List1.SelectedIndex = AF200File.List1.Items.IndexOf(name)
                               AF200File.Dir1.Path = one
                               Click(AF200File.File_RW)
                           End Sub)
                 End Sub)
        ' Read through Latin so every byte maps to one character. The log of the erase holds ERASE
        ' OK.
        Dim text As String = Latin.GetString(IO.File.ReadAllBytes(Path.Combine(one, name)))
        Assert.Contains("ERASE OK", text)
        ' Save All Log: every log into the chosen folder.
        UserDoes(Sub() Click(Remote.cmdSaveAllLog),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() AF200File.Visible AndAlso AF200File.List1.Items.Count > 0), "the save all logs window")
                     Press(Sub()
                               AF200File.Dir1.Path = all
                               Click(AF200File.File_RW)
                           End Sub)
                 End Sub)
        ' Every listed log lands in the folder, and nothing else does; names are compared in
        ' sorted order.
        Assert.Equal(names.OrderBy(Function(n) n), Directory.GetFiles(all).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n))
        ' The file saved by Save Log and the one saved by Save All match byte for byte.
        Assert.Equal(IO.File.ReadAllBytes(Path.Combine(one, name)), IO.File.ReadAllBytes(Path.Combine(all, name)))
    End Sub

    ''' <summary>
    ''' Purges one log through the window, then all logs through Purge All Log, checking the device
    ''' list after each.
    ''' </summary>
    <Fact>
    Public Sub PurgeLog_WindowPurgesTheChosenLog_PurgeAllEmptiesTheList()
        ' Makes sure at least one log exists before purging.
        MakeLog()
        Dim name As String = LogNames().Last()
        UserDoes(Sub() Click(Remote.cmdPurgeLog),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() frmPurgeLogFile.Visible AndAlso frmPurgeLogFile.lstLogFile.Items.Contains(name)), "the purge log window listing " & name)
                     Press(Sub()
                               ' The chosen name is selected with SetSelected before Purge is
                               ' pressed.
                               frmPurgeLogFile.lstLogFile.SetSelected(frmPurgeLogFile.lstLogFile.Items.IndexOf(name), True)
                               Click(frmPurgeLogFile.cmdPurge)
                           End Sub)
                     ' Purge reports its result in a message box; the window stays open after it.
                     Assert.Equal("Purge of log files was finished.", Answer(DialogResult.OK))
                     ' The purged entry leaves the window's list; Cancel closes it.
                     WaitFor(Function() Not Items(frmPurgeLogFile.lstLogFile).Contains(name), name & " out of the list")
                     Press(Sub() Click(frmPurgeLogFile.cmdCancel))
                 End Sub)
        ' Re-read from the device, the purged log is gone there too.
        Assert.DoesNotContain(name, LogNames())

        MakeLog()
        UserDoes(Sub() Click(Remote.cmdPurgeAllLog),
                 Sub()
                     ' Two boxes in a row: the confirmation, then the result.
                     Assert.Equal("Log File All Purge ?", Answer(DialogResult.OK))
                     Assert.Equal("Purge of log files was finished.", Answer(DialogResult.OK))
                 End Sub)
        ' No log remains on the device.
        Assert.Empty(LogNames())
    End Sub

    '----- bundle file download (FUNC 43) and upload (FUNC 44) -----

    <Fact>
    Public Sub BundleFile_DownloadToTheModuleAndTheControlArea_UploadReturnsTheSameBytes()
        UseModule("FOBUN.YIM")
        Dim d As String = TempDir("bun"), up As String = TempDir("bunup")
        ' 3000 and 1500 bytes with different seeds, so the two files differ.
        Dim modData As Byte() = Bytes(3000, 1), ctlData As Byte() = Bytes(1500, 37)
        IO.File.WriteAllBytes(Path.Combine(d, "FOMOD.DAT"), modData)
        IO.File.WriteAllBytes(Path.Combine(d, "FOCTL.DAT"), ctlData)
        ' Current module: Command4 (Bundle File Download), Command5 (Bundle File Upload). From the
        ' second time on the name is in the module: the window asks first, Cancel sends nothing.
        For Each a As DialogResult In {DialogResult.None, DialogResult.Cancel, DialogResult.OK}
            ' Three rounds. None is the first download, where no question is expected; Cancel and
            ' OK answer the Over Write question the repeats raise. U49 must reach the device in
            ' the first and third rounds only.
            Dim m As Integer = F.LogMark()
            FileWindow(Remote.Command4, d, "FOMOD.DAT",
                       Sub()
                           If a <> DialogResult.None Then Assert.Contains("Over Write ?", Answer(a))
                           ' After Cancel the window stays for another name; the user closes it.
                           If a = DialogResult.Cancel Then Press(Sub() Click(File.CANCEL))
                       End Sub)
            ' Compares the expected send (every answer except Cancel) with whether U49 appears in
            ' the log since the mark.
            Assert.Equal(a <> DialogResult.Cancel, F.LogSince(m).Contains("[LAN] U49"))
        Next
        ' The downloaded name is listed among the module's files.
        Assert.Contains("FOMOD.DAT", Items(Remote.PC_file))
        UserDoes(Sub() Click(Remote.Command5),
                 Sub()
                     ' The upload window lists the module's files. The downloaded one is picked
                     ' and written to the up folder.
                     WaitFor(Function() OnFormsGet(Function() AF200File.Visible AndAlso AF200File.List1.Items.Contains("FOMOD.DAT")), "the bundle upload window listing FOMOD.DAT")
                     Press(Sub()
                               AF200File.List1.SelectedIndex = AF200File.List1.Items.IndexOf("FOMOD.DAT")
                               AF200File.Dir1.Path = up
                               Click(AF200File.File_RW)
                           End Sub)
                 End Sub)
        ' The upload returns the downloaded bytes unchanged.
        Assert.Equal(modData, IO.File.ReadAllBytes(Path.Combine(up, "FOMOD.DAT")))

        ' Control area: the tree's root menu File Load (area option 1), then File Save on the
        ' root file's node.
        OnForms(Sub() frmTreeView.SelectedNode = frmTreeView.RootNode)
        ' The root node was selected first, so the root menu's File Load targets the control area.
        UserDoes(Sub() Click(frmTreeView.mnuRoot_FileLoad),
                 Sub()
                     ' The window must open with load area option 1 checked, the control area.
                     WaitFor(Function() OnFormsGet(Function() File.Visible AndAlso File.optLoadArea(1).Checked), "the bundle download window on the control area")
                     Press(Sub()
                               File.Dir1.Path = d
                               File.Text1.Text = "FOCTL.DAT"
                               Click(File.File_RW)
                           End Sub)
                 End Sub)
        ' The file goes to the control list R_list, not the module's list.
        Assert.Contains("FOCTL.DAT", Items(Remote.R_list))
        Assert.DoesNotContain("FOCTL.DAT", Items(Remote.PC_file))
        ' GetFileNode finds the new file's node under the root; File Save works on the selected
        ' node.
        OnForms(Sub() frmTreeView.SelectedNode = frmTreeView.GetFileNode(frmTreeView.RootNode, "FOCTL.DAT"))
        UserDoes(Sub() Click(frmTreeView.mnuFile_FileSave),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() AF200File.Visible AndAlso AF200File.List1.Items.Contains("FOCTL.DAT")), "the bundle upload window listing the control files")
                     Press(Sub()
                               AF200File.List1.SelectedIndex = AF200File.List1.Items.IndexOf("FOCTL.DAT")
                               AF200File.Dir1.Path = up
                               Click(AF200File.File_RW)
                           End Sub)
                 End Sub)
        Assert.Equal(ctlData, IO.File.ReadAllBytes(Path.Combine(up, "FOCTL.DAT")))
        ' The window paths leave SI_exec_flg False.
        Assert.False(SI_exec_flg)
    End Sub

    '----- definition program download (FUNC 45) and upload (FUNC 4B) -----

    <Fact>
    Public Sub DefinitionProgram_DownloadThenUploadReturnsTheSameBytes()
        UseModule("FODEF.YIM")
        Dim d As String = TempDir("def"), up As String = TempDir("defup")
        Dim data As Byte() = Bytes(2500, 11)
        IO.File.WriteAllBytes(Path.Combine(d, "FODEF.CM"), data)
        ' FODEF.CM becomes the module's definition program.
        FileWindow(Remote.Command6, d, "FODEF.CM")
        ' Upload: a name without .CM gets it (formAF200File, "U4C").
        FileWindow(Remote.Command10, up, "BACK")
        ' .CM was added to BACK, and the uploaded bytes match the download.
        Assert.Equal(data, IO.File.ReadAllBytes(Path.Combine(up, "BACK.CM")))
    End Sub

    '----- parameter file download (FUNC 61) and upload (FUNC 62) -----

    <Fact>
    Public Sub ParameterFile_UploadChangeDownloadUpload_RoundTrip()
        Dim d As String = TempDir("prm")
        ' Uploads the current parameters. FOPAR1 keeps the original, which Finally downloads back.
        FileWindow(Remote.FUNC_62, d, "FOPAR1.PRM")
        Dim a As Byte() = IO.File.ReadAllBytes(Path.Combine(d, "FOPAR1.PRM"))
        ' 64 records of 68 bytes each, 4352 bytes in all.
        Assert.Equal(64 * 68, a.Length)
        ' Record 5 (row 4 of U62), hex characters 36-63: s_mp_no, 14 bytes; new checksum.
        Dim row As String = Latin.GetString(a, 4 * 68, 64)
        ' Keeps the first 36 characters and replaces the other 28 with 26 characters of the new
        ' value plus 00, so the row stays 64 characters long.
        row = row.Substring(0, 36) & "464F2D54455354000000000000" & "00"
        ' Sum of the 32 bytes the row's hex pairs stand for.
        Dim s As Integer = Enumerable.Range(0, 32).Sum(Function(k) Convert.ToInt32(row.Substring(k * 2, 2), 16))
        Dim b As Byte() = CType(a.Clone(), Byte())
        ' Two's complement checksum as two hex characters after the row, so 66 bytes are copied at
        ' offset 272; the record's last 2 bytes stay as uploaded. For a sum of 5A3 hex the
        ' checksum is 100 - A3 = 5D.
        Latin.GetBytes(row & ((256 - (s And 255)) And 255).ToString("X2")).CopyTo(b, 4 * 68)
        IO.File.WriteAllBytes(Path.Combine(d, "FOPAR2.PRM"), b)
        Try
            FileWindow(Remote.FUNC_61, d, "FOPAR2.PRM")
            FileWindow(Remote.FUNC_62, d, "FOPAR3.PRM")
            ' Uploading after the download must return the changed file byte for byte, checksum
            ' included.
            Assert.Equal(b, IO.File.ReadAllBytes(Path.Combine(d, "FOPAR3.PRM")))
        Finally
            ' Puts the original parameters back with a hidden FUNC 61 (mode 97), even when the
            ' round trip fails.
            Assert.Equal("", HiddenFile(97, "FUNC 61", W(Path.Combine(d, "FOPAR1.PRM"))))
        End Try
    End Sub

    '----- files of the current YIM folder -----

    ''' <summary>The activation a window manager gives a window it shows (Xvfb runs none).</summary>
    Private Sub Activated(ByVal fm As Form)
        ' OnActivated is protected, so it is called by reflection and the window's Activated
        ' handler runs as it would on a shown window.
        OnForms(Sub() GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(fm, New Object() {EventArgs.Empty}))
    End Sub

    Private Shared Sub DoubleClick(ByVal c As Control)
        ' OnDoubleClick is protected; raising it runs the list's DoubleClick handler.
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Files into the current module (FUNC 43 run as the batch runs it), then the
    ''' communication check reads the lists back.</summary>
    Private Sub PutFiles(ByVal dir As String, ByVal si As Boolean, ByVal ParamArray names() As String)
        ' A HEX file is written only when none exists, so a file the caller prepared keeps its
        ' content. Generated files hold 48 bytes at base + 40 hex, seeded by the name's length.
        For Each n As String In names
            If Not IO.File.Exists(Path.Combine(dir, n)) Then IO.File.WriteAllText(Path.Combine(dir, n), IntelHex(Bytes(48, n.Length), BaseAddr() + &H40))
            ' Mode 67 runs FUNC 43 hidden. With si True the tests expect the file among the
            ' control files.
            Assert.Equal("", HiddenFile(67, "FUNC 43", W(Path.Combine(dir, n)), si))
        Next
        ' The communication check reads the lists back, so the window shows the new files.
        OnForms(Sub() Remote.Comm_Test_Click(Nothing, EventArgs.Empty))
    End Sub

    ''' <summary>
    ''' Double-clicks a listed file to load it as current, then double-clicks another and purges it.
    ''' </summary>
    <Fact>
    Public Sub FileDoubleClick_LoadMakesTheFileCurrent_PurgeRemovesIt()
        UseModule("FODF.YIM")
        PutFiles(TempDir("df"), False, "FODF1.HEX", "FODF2.HEX")
        ' Double-click on a file of the list opens formD_File on it.
        OnForms(Sub() Remote.PC_file.SelectedIndex = Remote.PC_file.Items.IndexOf("FODF2.HEX"))
        ' The double-click handler opens formD_File modally on the selected name.
        UserDoes(Sub() DoubleClick(Remote.PC_file),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() D_File.Visible), "the file window")
                     Activated(D_File)      ' D_File_Activated takes the selected name
                     ' The window must show the name selected in the list.
                     Assert.Equal("FODF2.HEX", OnFormsGet(Function() D_File.F_Label.Text))
                     Press(Sub() Click(D_File.D_Load))
                 End Sub)
        ' Load makes it the current file.
        Assert.Equal("FODF2.HEX", OnFormsGet(Function() Remote.C_file.Text))
        OnForms(Sub() Remote.PC_file.SelectedIndex = Remote.PC_file.Items.IndexOf("FODF1.HEX"))
        UserDoes(Sub() DoubleClick(Remote.PC_file),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() D_File.Visible), "the file window")
                     Activated(D_File)
                     Assert.Equal("FODF1.HEX", OnFormsGet(Function() D_File.F_Label.Text))
                     Press(Sub() Click(D_File.D_Purge))
                     ' The confirmation shows the name, a line break, then the question.
                     Assert.Equal("FODF1.HEX" & vbCrLf & "Purge OK?", Answer(DialogResult.OK))
                 End Sub)
        ' LAN: D_Purge_ClickEnd ends the purge and reads the list back (U971).
        WaitFor(Function() Not Items(Remote.PC_file).Contains("FODF1.HEX"), "FODF1.HEX out of the list")
        ' Only the other file remains.
        Assert.Equal({"FODF2.HEX"}, Items(Remote.PC_file))
        Assert.Equal(0S, command_mode)
    End Sub

    ''' <summary>
    ''' Loads an existing file through File Load, stepping names with UP, then saves the buffer
    ''' under the name the device offers.
    ''' </summary>
    <Fact>
    Public Sub FileLoadAndSave_TheDeviceOffersTheNames_OkLoadsOrSavesTheBuffer()
        UseModule("FOBR.YIM")
        Dim d As String = TempDir("br")
        Dim data As Byte() = Bytes(40, 9)
        IO.File.WriteAllText(Path.Combine(d, "FOBR2.HEX"), IntelHex(data, BaseAddr() + &H80))
        ' FOBR2.HEX is written here with known data at base + 80 hex; PutFiles generates
        ' FOBR1.HEX.
        PutFiles(d, False, "FOBR1.HEX", "FOBR2.HEX")
        ' File Load ("UF1"): the first name, " " (UP) the next, OK loads it.
        UserDoes(Sub() Click(Remote.file_load),
                 Sub()
                     ' The window opens on the first name; UP steps to the next one.
                     WaitFor(Function() OnFormsGet(Function() FUNC123.Visible AndAlso FUNC123.filename.Text = "FOBR1.HEX"), "the name FOBR1.HEX")
                     Press(Sub() Click(FUNC123.UP))
                     WaitFor(Function() OnFormsGet(Function() FUNC123.filename.Text = "FOBR2.HEX"), "the name FOBR2.HEX")
                     Press(Sub() Click(FUNC123.FL_OK))
                 End Sub)
        Assert.Equal("FOBR2.HEX", OnFormsGet(Function() Remote.C_file.Text))
        ' File Save ("UF2"): the device offers a new name first; OK stores the buffer under it.
        Dim saved As String = Nothing
        UserDoes(Sub() Click(Remote.file_save),
                 Sub()
                     ' The offered name must start with DATA and is kept as offered.
                     WaitFor(Function() OnFormsGet(Function() FUNC123.Visible AndAlso FUNC123.filename.Text.StartsWith("DATA")), "a new name")
                     saved = OnFormsGet(Function() FUNC123.filename.Text)
                     Press(Sub() Click(FUNC123.FL_OK))
                 End Sub)
        ' The saved file is listed and becomes current.
        Assert.Contains(saved, Items(Remote.PC_file))
        Assert.Equal(saved, OnFormsGet(Function() Remote.C_file.Text))
        Dim up As String = TempDir("brup")
        ' Uploads the saved file hidden through FUNC 44 of formAF200File, to the path in
        ' command_str.
        Assert.Equal("", Hidden(Scripted, W(Path.Combine(up, saved)), Sub()
                                                                          File_ACT = "FUNC 44"
                                                                          AF200File = New formAF200File
                                                                          AF200File.AF200File_Load(Nothing, EventArgs.Empty)
                                                                          AF200File.File_RW_Click(Nothing, EventArgs.Empty)
                                                                      End Sub))
        ' The upload is read as raw bytes starting at the base address. Its non-FF bytes must be
        ' the FOBR2 data 80 hex above the base, so the save stored the buffer loaded from FOBR2.
        Assert.Equal(Sparse(data, BaseAddr() + &H80), Sparse(IO.File.ReadAllBytes(Path.Combine(up, saved)), BaseAddr()))
    End Sub

    '----- purge one file / all files of the current module, control files -----

    <Fact>
    Public Sub PurgeFile_Command13_PurgesTheChosenFile_PurgeAllEmptiesTheModule()
        ' Three files, so purging the middle one leaves one on each side.
        UseModule("FOPG.YIM")
        PutFiles(TempDir("pg"), False, "FOPG1.HEX", "FOPG2.HEX", "FOPG3.HEX")
        UserDoes(Sub() Click(Remote.Command13(0)),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() FUNC123.Visible AndAlso FUNC123.filename.Text = "FOPG1.HEX"), "the name FOPG1.HEX")
                     Press(Sub() Click(FUNC123.UP))
                     WaitFor(Function() OnFormsGet(Function() FUNC123.filename.Text = "FOPG2.HEX"), "the name FOPG2.HEX")
                     Press(Sub() Click(FUNC123.FL_OK))
                     Assert.Equal("FOPG2.HEX" & vbCrLf & "Purge OK?", Answer(DialogResult.OK))
                 End Sub)
        ' The other two remain, in list order.
        Assert.Equal({"FOPG1.HEX", "FOPG3.HEX"}, Items(Remote.PC_file))
        UserDoes(Sub() Click(Remote.Command13(1)),
                 Sub() Assert.Equal("DOS File All Purge ?", Answer(DialogResult.OK)))
        Assert.Empty(Items(Remote.PC_file))
        ' Read again from the device, the list must still be empty, so the purge reached the
        ' device and not only the window.
        OnForms(Sub() Remote.Comm_Test_Click(Nothing, EventArgs.Empty))
        Assert.Empty(Items(Remote.PC_file))
    End Sub

    ''' <summary>
    ''' Purges one control file through R_purge, then all of them through R_all_del, and reads the
    ''' list back from the device.
    ''' </summary>
    <Fact>
    Public Sub ControlFiles_PurgeTheChosenOne_PurgeAll()
        UseModule("FOWORK.YIM")
        ' si True puts both files in the control area.
        PutFiles(TempDir("ctl"), True, "FOCTL1.HEX", "FOCTL2.HEX")
        Assert.Contains("FOCTL2.HEX", Items(Remote.R_list))
        OnForms(Sub() Remote.R_list.SelectedIndex = Remote.R_list.Items.IndexOf("FOCTL2.HEX"))
        ' R_purge opens the name window on the entry selected in R_list.
        UserDoes(Sub() Click(Remote.R_purge),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() FUNC123.Visible AndAlso FUNC123.filename.Text = "FOCTL2.HEX"), "the name FOCTL2.HEX")
                     Press(Sub() Click(FUNC123.FL_OK))
                     Assert.Equal("FOCTL2.HEX" & vbCrLf & "Purge OK?", Answer(DialogResult.OK))
                 End Sub)
        Assert.DoesNotContain("FOCTL2.HEX", Items(Remote.R_list))
        Assert.Contains("FOCTL1.HEX", Items(Remote.R_list))
        UserDoes(Sub() Click(Remote.R_all_del),
                 Sub() Assert.Equal("Control File All Purge ?", Answer(DialogResult.OK)))
        Assert.Empty(Items(Remote.R_list))
        ' Read again from the device, the control list must stay empty.
        OnForms(Sub() Remote.Comm_Test_Click(Nothing, EventArgs.Empty))
        Assert.Empty(Items(Remote.R_list))
    End Sub

    '----- YIM folders -----

    <Fact>
    Public Sub YimFolders_CreateSelectCopyDelete_ThroughTheFolderButtons()
        UseModule("FOWORK.YIM")
        ' Create: a typed name gets ".YIM".
        UserDoes(Sub() Click(Remote.Command14(1)),
                 Sub()
                     ' For create and copy, the name field can be edited.
                     WaitFor(Function() OnFormsGet(Function() FUNC123.Visible AndAlso Not FUNC123.filename.ReadOnly), "the module name window")
                     Press(Sub()
                               FUNC123.filename.Text = "FOFOLD1"
                               Click(FUNC123.FL_OK)
                           End Sub)
                 End Sub)
        ' .YIM was added, and the tree got a folder node for the new folder.
        Assert.Contains("FOFOLD1.YIM", Items(Remote.M_list))
        Assert.NotNull(OnFormsGet(Function() frmTreeView.GetFolderNode("FOFOLD1.YIM")))
        ' Select: the entry chosen in the list; LAN: exec_cmd_end ends it and the lists are read.
        OnForms(Sub() Remote.M_list.SelectedIndex = Remote.M_list.Items.IndexOf("FOFOLD1.YIM"))
        UserDoes(Sub() Click(Remote.Command14(0)),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() FUNC123.Visible AndAlso FUNC123.filename.Text = "FOFOLD1.YIM"), "the name FOFOLD1.YIM")
                     Press(Sub() Click(FUNC123.FL_OK))
                 End Sub)
        ' On LAN the select ends from the data event, so the test waits for command_mode to drop
        ' to 0 before reading C_module.
        WaitFor(Function() command_mode = 0, "the end of the select")
        Assert.Equal("FOFOLD1.YIM", OnFormsGet(Function() Remote.C_module.Text))
        ' A file in the folder to be copied, checked in the copy at the end.
        PutFiles(TempDir("fold"), False, "FOFOLD.HEX")
        ' Copy: the current module under a typed name, with its files.
        UserDoes(Sub() Click(Remote.Command14(3)),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() FUNC123.Visible AndAlso Not FUNC123.filename.ReadOnly), "the copy name window")
                     Press(Sub()
                               FUNC123.filename.Text = "FOFOLD2.YIM"
                               Click(FUNC123.FL_OK)
                           End Sub)
                 End Sub)
        Assert.Contains("FOFOLD2.YIM", Items(Remote.M_list))
        ' The Delete key on the tree with no node chosen deletes nothing.
        OnForms(Sub() frmTreeView.SelectedNode = Nothing)
        ' OnKeyUp is protected and is raised here with Delete on the tree. No window is expected,
        ' so steps is empty; UserDoes still requires the handler to return.
        UserDoes(Sub() GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmTreeView.TreeView1, New Object() {New KeyEventArgs(Keys.Delete)}),
                 Sub()
                 End Sub)
        Assert.Contains("FOFOLD2.YIM", Items(Remote.M_list))
        ' Delete: the entry chosen in the list, after the confirmation.
        OnForms(Sub() Remote.M_list.SelectedIndex = Remote.M_list.Items.IndexOf("FOFOLD1.YIM"))
        UserDoes(Sub() Click(Remote.Command14(2)),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() FUNC123.Visible AndAlso FUNC123.filename.Text = "FOFOLD1.YIM"), "the name FOFOLD1.YIM")
                     Press(Sub() Click(FUNC123.FL_OK))
                     ' The confirmation shows the name, a line break, then the question.
                     Assert.Equal("FOFOLD1.YIM" & vbCrLf & "Delete OK?", Answer(DialogResult.OK))
                 End Sub)
        Assert.DoesNotContain("FOFOLD1.YIM", Items(Remote.M_list))
        ' The folder is gone from both the list and the tree.
        Assert.Null(OnFormsGet(Function() frmTreeView.GetFolderNode("FOFOLD1.YIM")))
        ' The copy holds the file.
        UseModule("FOFOLD2.YIM")
        ' The copy holds exactly the file put in the original.
        Assert.Equal({"FOFOLD.HEX"}, Items(Remote.PC_file))
    End Sub

    Private Shared Sub MakeYimFolder(ByVal dir As String, ByVal files As Dictionary(Of String, Byte()))
        ' Creates the folder and its SYSTEM subfolder first, since the keys below may name files
        ' inside it.
        Directory.CreateDirectory(Path.Combine(dir, "SYSTEM"))
        For Each kv As KeyValuePair(Of String, Byte()) In files
            ' Keys use backslashes; they are turned into slashes, the separator this test side
            ' uses for the file system.
            IO.File.WriteAllBytes(Path.Combine(dir, kv.Key.Replace("\", "/")), kv.Value)
        Next
    End Sub

    Private Shared Function FolderFiles(ByVal dir As String) As Dictionary(Of String, Byte())
        ' Relative paths with backslashes, every subfolder included, so the result compares with
        ' MakeYimFolder's keys.
        Return Directory.GetFiles(dir, "*", SearchOption.AllDirectories).ToDictionary(Function(p) p.Substring(dir.Length + 1).Replace("/", "\"), Function(p) IO.File.ReadAllBytes(p))
    End Function

    ''' <summary>
    ''' Downloads a prepared YIM folder with Command14(4) and uploads it with Command14(5); every
    ''' file must come back the same.
    ''' </summary>
    <Fact>
    Public Sub YimFolderDownloadB7_ThenUploadB8_ReturnTheSameFiles()
        UseModule("FOWORK.YIM")
        ' Size of the output range, last minus first plus one. For first 0 and last FFFF that is
        ' 65536 bytes, the size BUF.SYS gets.
        Dim size As Integer = OnFormsGet(Function() CInt(CLng("&H" & M_ParaChr.s_out_last) - CLng("&H" & M_ParaChr.s_out_first) + 1))
        Dim src As String = Path.Combine(TempDir("b7"), "FOB7.YIM")
        Dim files As New Dictionary(Of String, Byte()) From {
            {"A.BIN", Bytes(2100, 3)}, {"B.TXT", Latin.GetBytes("bundle text")},
            {"SYSTEM\BUF.SYS", Bytes(size, 5)}, {"SYSTEM\CM.SYS", Latin.GetBytes("FOB7 DEFINITION")}, {"SYSTEM\MOD.SYS", Bytes(4352, 7)}}
        MakeYimFolder(src, files)
        ' Command14(4): Download YIM Folder, the folder chosen in the window.
        UserDoes(Sub() Click(Remote.Command14(4)),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() File.Visible), "the YIM folder download window")
                     Press(Sub()
                               ' Dir1 is set to the YIM folder itself.
                               File.Dir1.Path = src
                               Click(File.File_RW)
                           End Sub)
                 End Sub)
        Assert.Contains("FOB7.YIM", Items(Remote.M_list))
        ' Command14(5): Upload YIM Folder, the folder chosen from the list, into a PC folder.
        Dim dest As String = TempDir("b8")
        UserDoes(Sub() Click(Remote.Command14(5)),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() AF200File.Visible AndAlso AF200File.List1.Items.Contains("FOB7.YIM")), "the YIM folder upload window")
                     Press(Sub()
                               AF200File.List1.SelectedIndex = AF200File.List1.Items.IndexOf("FOB7.YIM")
                               ' The name typed is the folder's own, so the upload creates
                               ' dest/FOB7.YIM.
                               AF200File.Text1.Text = "FOB7.YIM"
                               AF200File.Dir1.Path = dest
                               Click(AF200File.File_RW)
                           End Sub)
                 End Sub)
        Dim back As Dictionary(Of String, Byte()) = FolderFiles(Path.Combine(dest, "FOB7.YIM"))
        ' The same set of relative paths must come back, and then each file's bytes must match.
        Assert.Equal(files.Keys.OrderBy(Function(k) k), back.Keys.OrderBy(Function(k) k))
        For Each k As String In files.Keys
            Assert.True(files(k).SequenceEqual(back(k)), k & " differs")
        Next
    End Sub

    '----- batch download of a prepared folder -----

    ''' <summary>A batch folder: Config and Object with the given files.</summary>
    Private Shared Function BatchFolder(ByVal name As String, ByVal config As Dictionary(Of String, Byte()), ByVal objects As Dictionary(Of String, Byte())) As String
        ' The folder sits inside a fresh temp folder, so it holds only what is given here.
        Dim dir As String = Path.Combine(TempDir("batch_" & name), name)
        Directory.CreateDirectory(dir)
        For Each part As Tuple(Of String, Dictionary(Of String, Byte())) In {Tuple.Create("Config", config), Tuple.Create("Object", objects)}
            ' A Nothing map leaves that subfolder out, for the refusal cases. An empty map creates
            ' the subfolder with no files in it.
            If part.Item2 Is Nothing Then Continue For
            Directory.CreateDirectory(Path.Combine(dir, part.Item1))
            For Each kv As KeyValuePair(Of String, Byte()) In part.Item2
                IO.File.WriteAllBytes(Path.Combine(dir, part.Item1, kv.Key), kv.Value)
            Next
        Next
        Return W(dir)
    End Function

    ''' <summary>
    ''' Runs Batch_Download on a folder with a definition program, a parameter file, objects and
    ''' bundle files, then checks the module and its files.
    ''' </summary>
    <Fact>
    Public Sub BatchDownload_PreparedFolderBecomesTheCurrentModuleWithItsFiles()
        Dim d As String = TempDir("batch")
        ' A parameter file read from the device gives the batch a valid PRM; mode 98 runs that
        ' upload hidden.
        Assert.Equal("", HiddenFile(98, "FUNC 62", W(Path.Combine(d, "FOB.PRM"))))
        Dim cm As Byte() = Bytes(1200, 13), obj As Byte() = Bytes(64, 17)
        ' Config holds a definition program, the parameter file and a bundle file. Object holds a
        ' binary, a HEX and a bundle file.
        Dim dir As String = BatchFolder("FOBATCH",
            New Dictionary(Of String, Byte()) From {{"FOB.CM", cm}, {"FOB.PRM", IO.File.ReadAllBytes(Path.Combine(d, "FOB.PRM"))}, {"BUN1.TXT", Latin.GetBytes("config bundle")}},
            New Dictionary(Of String, Byte()) From {{"OBJ0.BIN", obj}, {"OBJ1.HEX", Latin.GetBytes(IntelHex(obj, BaseAddr() + &H20))}, {"BUN2.YSM", Latin.GetBytes("object bundle")}})
        ' Runs Batch_Download in formFile with Scripted mode. The folder's name plus .YIM must
        ' become the current module.
        Assert.Equal("", HiddenFile(Scripted, "Batch_Download", dir))
        Assert.Equal("FOBATCH.YIM", OnFormsGet(Function() Remote.C_module.Text))
        ' The module must list the two bundle files and the two object files, compared in name
        ' order. The CM and PRM files are not among them.
        Assert.Equal({"BUN1.TXT", "BUN2.YSM", "OBJ0.BIN", "OBJ1.HEX"}, Items(Remote.PC_file).OrderBy(Function(n) n))
        Assert.Equal("OBJ1.HEX", OnFormsGet(Function() Remote.C_file.Text))
        ' The definition program reached the module: its upload (FUNC 4B) returns the bytes.
        Assert.Equal("", HiddenFile(Scripted, "FUNC 4B", W(Path.Combine(d, "BACK.CM"))))
        Assert.Equal(cm, IO.File.ReadAllBytes(Path.Combine(d, "BACK.CM")))
    End Sub

    ''' <summary>
    ''' Four badly laid-out folders must each give their own error, with no command sent.
    ''' </summary>
    <Fact>
    Public Sub BatchDownload_RefusesAFolderNotLaidOutAsItExpects_BeforeSending()
        Dim one As Byte() = Latin.GetBytes("x")
        ' Each case maps a folder to its exact expected error: no folder at all (161), no Config
        ' (162), no PRM (163), two CM files (164).
        Dim cases As New Dictionary(Of String, String) From {
            {W(Path.Combine(TempDir("batch"), "FONONE")), "161:Folder Not Found."},
            {BatchFolder("FONOCFG", Nothing, New Dictionary(Of String, Byte()) From {{"A.HEX", one}}), "162:Folder Format Error."},
            {BatchFolder("FONOPRM", New Dictionary(Of String, Byte()) From {{"A.CM", one}}, New Dictionary(Of String, Byte())), "163:File Not Found."},
            {BatchFolder("FOTWOCM", New Dictionary(Of String, Byte()) From {{"A.CM", one}, {"B.CM", one}, {"A.PRM", one}}, New Dictionary(Of String, Byte())), "164:File Count Error."}}
        Dim m As Integer = F.LogMark()
        For Each c As KeyValuePair(Of String, String) In cases
            Assert.Equal(c.Value, HiddenFile(Scripted, "Batch_Download", c.Key))
        Next
        ' None of the cases sent any command to the device.
        Assert.DoesNotContain("[LAN] U", F.LogSince(m))
    End Sub

    '----- SD card tree window and Find -----

    ''' <summary>Folder nodes, root file nodes and the file nodes under folder f.</summary>
    Private Function Tree(ByVal f As String) As Tuple(Of String(), String(), String())
        ' Collected on the forms' thread: the root's children split by node type, each list
        ' sorted. inner is empty when folder f has no node.
        Return OnFormsGet(Function()
                              Dim root As TreeNode = frmTreeView.RootNode
                              Dim kids As TreeNode() = root.Nodes.Cast(Of TreeNode).ToArray()
                              Dim folders As String() = kids.Where(Function(n) frmTreeView.GetNodeType(n) = formTreeView.tvNODE_FOLDER).Select(Function(n) n.Text).OrderBy(Function(n) n).ToArray()
                              Dim files As String() = kids.Where(Function(n) frmTreeView.GetNodeType(n) = formTreeView.tvNODE_FILE).Select(Function(n) n.Text).OrderBy(Function(n) n).ToArray()
                              Dim fn As TreeNode = frmTreeView.GetFolderNode(f)
                              Dim inner As String() = If(fn Is Nothing, New String() {}, fn.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(n) n).ToArray())
                              Return Tuple.Create(folders, files, inner)
                          End Function)
    End Function

    Private Sub Find(ByVal text As String, ByVal files As Boolean)
        UserDoes(Sub() Click(frmTreeView.cmdFind),
                 Sub()
                     WaitFor(Function() OnFormsGet(Function() frmFind.Visible), "the find window")
                     Press(Sub()
                               frmFind.cmbFind.Text = text
                               ' Option 0 searches folders, option 1 searches files.
                               frmFind.optFolderFile(If(files, 1, 0)).Checked = True
                               Click(frmFind.cmdFindOK)
                           End Sub)
                 End Sub)
    End Sub

    ''' <summary>
    ''' Checks that the tree matches the lists after the communication check, then checks the view
    ''' after a folder Find, a file Find and All View.
    ''' </summary>
    <Fact>
    Public Sub SdCardTree_ShowsTheDeviceFoldersAndFiles_FindShowsTheMatchingOnes()
        ' Creates a second folder so Find has a match besides the current module. Its result is
        ' not checked, since the folder may already exist.
        Hidden(177, "FOTREE2.YIM", Sub()
                                       SI_exec_flg = True
                                       FUNC123 = New formFUNC123
                                       FUNC123.filename.Text = command_str
                                       FUNC123.MODE.Text = "Create"
                                       FUNC123.FL_OK_Click(Nothing, EventArgs.Empty)
                                   End Sub)
        UseModule("FOTREE1.YIM")
        Dim d As String = TempDir("tree")
        ' One control file and one module file, so the tree has an entry both at the root and
        ' inside a folder.
        PutFiles(d, True, "FOTREE.CTL")
        PutFiles(d, False, "FOTREE.HEX")
        ' After the communication check: every folder, the control files under the root, the
        ' current module's files under its folder.
        Dim all As String() = Items(Remote.M_list).OrderBy(Function(n) n).ToArray()
        ' Root file nodes are compared with the control list R_list.
        Dim roots As String() = Items(Remote.R_list).OrderBy(Function(n) n).ToArray()
        Dim t As Tuple(Of String(), String(), String()) = Tree("FOTREE1.YIM")
        Assert.Contains("FOTREE2.YIM", all)
        Assert.Equal(all, t.Item1)
        Assert.Contains("FOTREE.CTL", roots)
        Assert.Equal(roots, t.Item2)
        Assert.Equal({"FOTREE.HEX"}, t.Item3)
        ' Find, folders: ".YIM" is added; the current module's folder stays.
        Find("FOTREE2", False)
        ' After the folder Find, only the match and the current module's folder stay, while the
        ' root files stay unchanged.
        t = Tree("FOTREE1.YIM")
        Assert.Equal({"FOTREE1.YIM", "FOTREE2.YIM"}, t.Item1)
        Assert.Equal(roots, t.Item2)
        Assert.Equal("View : FOTREE2 (Folder)", OnFormsGet(Function() frmTreeView.Label1.Text))
        ' Find, files: every folder, only the matching control files.
        Find("*.CTL", True)
        ' After the file Find, every folder stays and only control files ending in .CTL stay at
        ' the root.
        t = Tree("FOTREE1.YIM")
        Assert.Equal(all, t.Item1)
        Assert.Equal(roots.Where(Function(n) n.EndsWith(".CTL")), t.Item2)
        ' All View shows everything again.
        OnForms(Sub() Click(frmTreeView.cmdAllView))
        ' All View brings back every folder and root file.
        t = Tree("FOTREE1.YIM")
        Assert.Equal(all, t.Item1)
        Assert.Equal(roots, t.Item2)
        Assert.Equal("View : All Files and Folders", OnFormsGet(Function() frmTreeView.Label1.Text))
    End Sub

    '----- rules and error paths -----

    <Fact>
    Public Sub Downloads_OfAMissingPcFile_Give100AndSendNothing()
        UseModule("FOWORK.YIM")
        Dim missing As String = W(Path.Combine(TempDir("none"), "NOFILE.BIN"))
        Dim m As Integer = F.LogMark()
        ' Each download action reports 100 for a missing PC file. Prefixing the action name makes
        ' a failure show which action it was.
        For Each act As String In {"FUNC 41", "FUNC 43", "FUNC 45", "FUNC 61"}
            Assert.Equal(act & " 100:File not found.", act & " " & HiddenFile(Scripted, act, missing))
        Next
        ' None of them sent a command.
        Assert.DoesNotContain("[LAN] U", F.LogSince(m))
    End Sub

    <Fact>
    Public Sub Uploads_OfAFileTheDeviceLacks_GiveItsErrorAndLeaveNoPcFile()
        UseModule("FOWORK.YIM")
        Dim d As String = TempDir("lack")
        ' FUNC 44 and FUNC CA4 must both report the device's error 201.
        For Each act As String In {"FUNC 44", "FUNC CA4"}
            Assert.Equal(act & " 201:FILE NOT FOUND", act & " " & Hidden(Scripted, W(Path.Combine(d, "NOSUCH.DAT")), Sub()
                                                                                                                      File_ACT = act
                                                                                                                      AF200File = New formAF200File
                                                                                                                      AF200File.AF200File_Load(Nothing, EventArgs.Empty)
                                                                                                                      AF200File.File_RW_Click(Nothing, EventArgs.Empty)
                                                                                                                  End Sub))
        Next
        ' A failed upload leaves no file in the PC folder.
        Assert.Empty(Directory.GetFiles(d))
    End Sub

    <Fact>
    Public Sub FileOperationButtons_RefuseWhileAnotherCommandRuns()
        ' Every file operation and log button of the main window, collected on the forms' thread.
        Dim buttons As Control() = OnFormsGet(Function() New Control() {
            Remote.FUNC_41, Remote.FUNC_42, Remote.FUNC_61, Remote.FUNC_62, Remote.FUNC_2, Remote.Command4, Remote.Command5,
            Remote.Command6, Remote.Command10, Remote.cmdBatch_Download, Remote.file_load, Remote.file_save,
            Remote.Command13(0), Remote.Command13(1), Remote.R_purge, Remote.R_all_del,
            Remote.Command14(0), Remote.Command14(1), Remote.Command14(2), Remote.Command14(3), Remote.Command14(4), Remote.Command14(5),
            Remote.cmdLogSetting, Remote.cmdSaveLog, Remote.cmdSaveAllLog, Remote.cmdPurgeLog, Remote.cmdPurgeAllLog})
        Dim m As Integer = F.LogMark()
        Try
            For Each b As Control In buttons
                ' A positive command_mode marks another command as running. Each button must
                ' answer with the busy message and leave the mode as it was.
                command_mode = Scripted
                UserDoes(Sub() Click(b),
                         Sub() Assert.Equal(b.Name & ": Other command executing." & vbCrLf & "AF930 is busy.", b.Name & ": " & Answer(DialogResult.OK)))
                Assert.Equal(Scripted, command_mode)
            Next
        Finally
            ' Reset even when a button fails, so later tests do not see a command running.
            command_mode = 0
        End Try
        ' No button sent a command while busy.
        Assert.DoesNotContain("[LAN] U", F.LogSince(m))
    End Sub

    <Fact>
    Public Sub YimFolderTransfers_RefuseBadFoldersBeforeSending()
        Dim d As String = TempDir("bad")
        ' NOTYIM has SYSTEM but a wrong name. NOSYS.YIM has a file but no SYSTEM. NONE.YIM is
        ' never created.
        Directory.CreateDirectory(Path.Combine(d, "NOTYIM", "SYSTEM"))
        Directory.CreateDirectory(Path.Combine(d, "NOSYS.YIM"))
        IO.File.WriteAllText(Path.Combine(d, "NOSYS.YIM", "A.BIN"), "a")
        Dim m As Integer = F.LogMark()
        ' Download (B7): the name must end in .YIM, the folder exist and hold SYSTEM.
        Assert.Equal("117:Folder Name Error", HiddenFile(Scripted, "FUNC B7", W(Path.Combine(d, "NOTYIM"))))
        Assert.Equal("118:Folder not found.", HiddenFile(Scripted, "FUNC B7", W(Path.Combine(d, "NONE.YIM"))))
        Assert.Equal("122:YIM Folder System Error.", HiddenFile(Scripted, "FUNC B7", W(Path.Combine(d, "NOSYS.YIM"))))
        ' Upload (B8): a device folder named .YIM, into a PC folder that exists.
        Dim b8 As Func(Of String, String, String) = Function(folder, pc) Hidden(Scripted, folder, Sub()
                                                                                                     ' command_str carries the device folder and
                                                                                                     ' command_str2 the PC folder.
                                                                                                     command_str2 = pc
                                                                                                     File_ACT = "FUNC B8"
                                                                                                     AF200File = New formAF200File
                                                                                                     AF200File.AF200File_Load(Nothing, EventArgs.Empty)
                                                                                                     AF200File.File_RW_Click(Nothing, EventArgs.Empty)
                                                                                                 End Sub)
        ' A device folder name without .YIM gives 124.
        Assert.Equal("124:YIM Folder Name Error", b8("FOWORK", W(d)))
        ' A PC folder that does not exist gives 123.
        Assert.Equal("123:Folder Path Error", b8("FOWORK.YIM", W(Path.Combine(d, "NONE"))))
        ' Neither transfer command reached the device for any bad case.
        Assert.DoesNotContain("[LAN] UB7", F.LogSince(m))
        Assert.DoesNotContain("[LAN] UB8", F.LogSince(m))
    End Sub

End Class
