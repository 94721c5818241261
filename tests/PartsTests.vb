Imports System.Diagnostics
Imports System.IO
Imports System.Linq

''' <summary>
''' The program's own forms and routines over the parts beneath them: the file lists (VB6Compat),
''' the INI file (win32), the sockets (WinSock), the USB link and the tree's node type.
''' </summary>
<Collection("engine")>
Public Class PartsTests
    Implements IDisposable
    ''' <summary>
    ''' Every test shares this one scratch folder. The process id keeps separate test runs from
    ''' sharing it, and TempDir creates it again on demand after Dispose has removed it.
    ''' </summary>
    Private Shared ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "parts_" & Process.GetCurrentProcess().Id)
    Private ReadOnly F As EngineFixture
    Private ReadOnly E As airConnect.remote_class11

    ''' <summary>
    ''' xUnit passes in the fixture shared by the "engine" collection, and E is simply that
    ''' fixture's engine kept under a short name.
    ''' </summary>
    Public Sub New(ByVal fixture As EngineFixture)
        F = fixture : E = fixture.Engine
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit calls Dispose after each test, so the recursive delete clears every subfolder
        ' TempDir made during that test.
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
    End Sub

    '----- helpers -----

    Private Function OnFormsGet(Of T)(ByVal code As Func(Of T)) As T
        ' The lambda assigns the captured r, which is read only after OnForms returns. If the
        ' delegate has not run by then, Default(T) comes back.
        Dim r As T
        F.OnForms(Sub() r = code())
        Return r
    End Function

    ''' <summary>Starts a handler that opens a modal window; the result is done when it has closed.</summary>
    Private Shared Function Open(ByVal code As MethodInvoker) As IAsyncResult
        ' Control.BeginInvoke queues the handler on the form's thread and returns at once. The
        ' test thread stays free while ShowDialog blocks, and the result completes only when the
        ' handler returns.
        Return Remote.BeginInvoke(code)
    End Function

    Private Shared Sub WaitFor(ByVal cond As Func(Of Boolean), ByVal what As String, Optional ByVal ms As Integer = 20000)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until cond()
            ' Assert.True(False, ...) throws, which ends the poll with the message. Otherwise cond
            ' is checked every 100 ms until the limit, 20 s by default.
            If sw.ElapsedMilliseconds > ms Then Assert.True(False, "timed out waiting for " & what)
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Private Shared Function TempDir(ByVal name As String) As String
        Dim d As String = Path.Combine(Work, name)
        ' CreateDirectory also creates Work when it is missing and does nothing if the folder
        ' already exists.
        Directory.CreateDirectory(d)
        Return d
    End Function

    '----- the file lists of formFile -----

    <Fact>
    Public Sub ObjectDownloadDialog_ListsTheFilesOfItsFolderThatMatchThePattern()
        Dim a As String = TempDir("a"), b As String = TempDir("b")
        ' The mixed case shows that "*.hex" matches both ONE.HEX and two.hex, while NOTE.TXT is
        ' left out.
        For Each n As String In {"ONE.HEX", "two.hex", "NOTE.TXT"}
            IO.File.WriteAllText(Path.Combine(a, n), "x")
        Next
        For Each n As String In {"THREE.HEX", "X.BIN"}
            IO.File.WriteAllText(Path.Combine(b, n), "x")
        Next
        ' The folder and the stored pattern are global state, so both are kept here and put back
        ' in Finally.
        Dim oldFolder As String = func41_file
        Dim oldPattern As String = GetSetting("airConnect", "Dir", "Data_Pattern", "")
        Dim savedPattern As String = ""
        func41_file = a
        SaveSetting("airConnect", "Dir", "Data_Pattern", "*.hex")
        Dim dlg As IAsyncResult = Open(Sub() Remote.FUNC_41_Click(Nothing, EventArgs.Empty))
        Try
            ' File_Shown (File_ACT "FUNC 41") opens the last folder with the saved pattern.
            WaitFor(Function() OnFormsGet(Function() File.Visible AndAlso File.Dir1.Path = a), "the file window on " & a)
            ' Each call reads File1 afresh, so it reflects the list after every change below.
            Dim names As Func(Of String) = Function() OnFormsGet(Function() String.Join(",", File.File1.Items.Cast(Of Object).Select(Function(o) o.ToString())))
            Assert.Equal("*.hex", OnFormsGet(Function() File.Text2.Text))
            Assert.Equal("ONE.HEX,two.hex", names())
            ' Another folder (Dir1_Change), then another pattern (Text2_TextChanged).
            F.OnForms(Sub() File.Dir1.Path = b)
            Assert.Equal("THREE.HEX", names())
            F.OnForms(Sub() File.Text2.Text = "*.BIN")
            Assert.Equal("X.BIN", names())
        Finally
            ' Cancel closes the window, which ends the handler that Open started. The wait then
            ' confirms the modal loop has really returned.
            F.OnForms(Sub() If File.Visible Then File.CANCEL.PerformClick())
            Assert.True(dlg.AsyncWaitHandle.WaitOne(10000), "file window still open")
            ' The pattern is read before oldPattern is written back, because the restore would
            ' otherwise overwrite the value under test.
            savedPattern = GetSetting("airConnect", "Dir", "Data_Pattern", "")
            func41_file = oldFolder
            SaveSetting("airConnect", "Dir", "Data_Pattern", oldPattern)
        End Try
        Assert.Equal("*.BIN", savedPattern)        ' File_FormClosing keeps the pattern
        Assert.Equal(0S, command_mode)
    End Sub

    '----- Remote.ini through Init_Set / Comm_Init and Comm_Default_Set -----

    <Fact>
    Public Sub RemoteIni_IsReadIntoTheLinkSettingsAndWrittenBack()
        ' INIFILE is private to formRemote; it is GetIniFilePath("Remote.ini"), so the real file
        ' is used and restored.
        Dim ini As String = GetIniFilePath("Remote.ini")
        ' The raw bytes are kept so that the real Remote.ini is restored exactly, whatever its
        ' encoding or line endings.
        Dim saved As Byte() = IO.File.ReadAllBytes(ini)
        Dim port As String = "", addr As String = "", formats As Object() = Nothing, fmt As Integer
        Dim addrs As Object() = Nothing, mode As Short = COM_MODE, initPort As Short = iInit_Port
        Dim edit As Short = iEDIT, editTab As Short = iEDIT_P       ' oFormat changes mark an edit
        F.OnForms(Sub()
                      port = Remote.Port.Text : addr = Remote.cmbAddress.Text : fmt = Remote.oFormat.SelectedIndex
                      formats = Remote.oFormat.Items.Cast(Of Object).ToArray()
                      addrs = Remote.cmbAddress.Items.Cast(Of Object).ToArray()
                  End Sub)
        Try
            ' HOST_FORMAT_DEF=1 should select the second name in the comma list (Motorola S), and
            ' HOST_PORT_DEF=7 should end up in iInit_Port. This gives the expected
            ' "3|localhost|46A1|Motorola S|7".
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

            ' Only the address, port, mode and format change here. iInit_Port keeps 7 from the
            ' load, so HOST_PORT_DEF=7 must be written back unchanged.
            F.OnForms(Sub()
                          COM_MODE = 1
                          Remote.cmbAddress.Text = "127.0.0.1"
                          Remote.Port.Text = "46A0"
                          Remote.oFormat.SelectedIndex = 0
                          Remote.Comm_Default_Set()
                      End Sub)
            Dim text As String = IO.File.ReadAllText(ini)
            For Each line As String In {"TARGET_ADDRESS_COMM=1", "TARGET_ADDRESS=127.0.0.1", "TARGET_ADDRESS_PORT=46A0", "HOST_FORMAT_DEF=0", "HOST_PORT_DEF=7"}
                ' The trailing vbCrLf makes each check match a whole value. "HOST_FORMAT_DEF=0"
                ' therefore cannot pass on a line such as "HOST_FORMAT_DEF=01".
                Assert.Contains(line & vbCrLf, text)
            Next
        Finally
            IO.File.WriteAllBytes(ini, saved)
            F.OnForms(Sub()
                          COM_MODE = mode : iInit_Port = initPort
                          ' Init_Set refilled both lists from the test file, so the saved items
                          ' are loaded back in full before the index and text are set.
                          Remote.oFormat.Items.Clear() : Remote.oFormat.Items.AddRange(formats)
                          Remote.oFormat.SelectedIndex = fmt
                          Remote.cmbAddress.Items.Clear() : Remote.cmbAddress.Items.AddRange(addrs)
                          Remote.cmbAddress.Text = addr : Remote.Port.Text = port
                          ' The edit flags are restored last, because the item and index changes
                          ' just above can set them again.
                          iEDIT = edit : iEDIT_P = editTab
                      End Sub)
        End Try
    End Sub

    '----- the tree's node type (NodeType.Revision) in the purge of a selected file -----

    <Fact>
    Public Sub PurgeOfASelectedRootFileNode_RemovesTheNodeFromTheTree()
        Dim d As String = TempDir("root")
        Dim name As String = "PTROOT.TXT"
        IO.File.WriteAllText(Path.Combine(d, name), "root file")
        ' The file is first put on the engine so that there is a root file to list and later
        ' purge. command_err becomes the failure message.
        Assert.True(E.ctrl_dosfile_download(Path.Combine(d, name).Replace("/", "\")), command_err)
        ' An interactive communication check that reads the lists (Para_Rcv, as the standalone
        ' program does) puts the root files in the tree.
        Dim rcv As Boolean = Para_Rcv_Flag
        ' The flag is raised only around the check, so the lists are read into the tree without
        ' leaving the global changed.
        Para_Rcv_Flag = True
        F.OnForms(Sub() Remote.Comm_Test_Click(Nothing, EventArgs.Empty))
        Para_Rcv_Flag = rcv
        ' Only the root's direct children are searched, and the tree is queried again on each call
        ' so that the later check sees the state after the purge.
        Dim findNode As Func(Of TreeNode) = Function() OnFormsGet(Function() frmTreeView.RootNode.Nodes.Cast(Of TreeNode).FirstOrDefault(Function(n) n.Text = name))
        Dim node As TreeNode = findNode()
        Assert.NotNull(node)
        Dim disp As Boolean = command_disp
        command_disp = False        ' the selection is kept (no display refresh)
        Try
            F.OnForms(Sub() frmTreeView.SelectedNode = node)
            ' The purge goes by file name, while the node selected just before is the one the tree
            ' must drop.
            Assert.True(E.ctrl_file_purge(name), command_err)
        Finally
            command_disp = disp
        End Try
        Assert.Null(findNode())
    End Sub

    '----- the parameter records (clsPara) -----

    <Fact>
    Public Sub ParameterRecords_CloneIntoARecordOfTheirOwnLayout()
        Dim records As clsByte() = {New _S_Para1K(), New _S_ParaAll(), New _S_ParaAll_2()}
        For Each r As clsByte In records
            ' Setting the last byte to 7 gives each record a nonzero mark that a real copy must
            ' carry. This assumes Count is at least 1.
            r.Data(r.Count - 1) = 7
            ' CallByName binds late, on the record's runtime type, so each record's own Clone is
            ' the one that runs.
            Dim copy As Object = CallByName(r, "Clone", CallType.Method)
            ' IsType demands the exact runtime type, so a base or sibling record type fails.
            Assert.IsType(r.GetType(), copy)
            ' Arrays are compared element by element, so every byte including the marked one must
            ' match.
            Assert.Equal(r.Data, CType(copy, clsByte).Data)
        Next
    End Sub
End Class
