Imports System.IO

<Collection("engine")>
Public Class AutomationTests
    Private ReadOnly F As EngineFixture
    Private ReadOnly E As airConnect.remote_class11
    Private Shared Lg As StreamWriter
    Public Sub New(ByVal f As EngineFixture)
        Me.F = f : E = f.Engine
    End Sub

    Private Sub L(ByVal s As String)
        Lg.WriteLine(s) : Lg.Flush()
    End Sub

    Private Sub R(ByVal name As String, ByVal c As Func(Of Object))
        Dim m As Integer = F.LogMark()
        Dim t = Threading.Tasks.Task.Run(Function() c())
        If Not t.Wait(30000) Then
            L(name & " => TIMEOUT mode=" & airConnect.command_mode)
            Throw New Exception("timeout " & name)
        End If
        Dim st As String = ""
        E.status(st)
        L(name & " => " & CStr(t.Result) & "  err=[" & st & "] mode=" & airConnect.command_mode & " ev=" & airConnect.EVENT_STATUS)
        L("   dev: " & F.LogSince(m).Replace(vbLf, " | "))
    End Sub

    Private Shared Function W(ByVal p As String) As String
        Return p.Replace("/", "\")
    End Function

    <Fact>
    Public Sub Probe()
        Lg = New StreamWriter("/tmp/probe/probe.log")
        Dim d As String = "/tmp/probe/pc"
        If IO.Directory.Exists(d) Then IO.Directory.Delete(d, True)
        IO.Directory.CreateDirectory(d)
        IO.File.WriteAllText(d & "/DATA.HEX", ":0400000001020304F2" & vbCrLf & ":00000001FF" & vbCrLf)
        IO.File.WriteAllText(d & "/BUNDLE.TXT", "hello bundle")
        IO.File.WriteAllText(d & "/CMD.TXT", "command")
        IO.Directory.CreateDirectory(d & "/up") : IO.Directory.CreateDirectory(d & "/logs") : IO.Directory.CreateDirectory(d & "/save")
        IO.File.WriteAllText(d & "/CM.BIN", "cm program")
        IO.File.WriteAllText(d & "/LIC1.ALC", "LICENCE-ONE")
        IO.File.WriteAllText(d & "/WLAN.INI", "[WLAN]" & vbCrLf & "WID_SSID 'TESTNET'" & vbCrLf & "[END]" & vbCrLf)
        R("create_module", Function() E.create_module("ATD.YIM"))
        R("select_module", Function() E.select_module("ATD.YIM"))
        R("dosfile_download", Function() E.dosfile_download(W(d & "/BUNDLE.TXT")))
        R("START_univ_cmd", Function() E.START_univ_cmd("BUNDLE.TXT", "RES2.TXT"))
        Threading.Thread.Sleep(1500)
        R("END_status", Function()
                            Dim s As String = "" : Dim ok = E.END_status(s) : Return ok & " " & s
                        End Function)
        R("univ_cmd2", Function()
                           Dim a As String = "1", b As String = "X" : Dim ok = E.univ_cmd2("BUNDLE.TXT", "RES3.TXT", a, b) : Return ok & " " & a & " " & b
                       End Function)
        airConnect.command_mode = 0
        R("univ_cmd bad name", Function() E.univ_cmd("TOOLONGNAME.TXT", "RES.TXT"))
        R("univ_cmd missing", Function() E.univ_cmd("NONE.TXT", "RES.TXT"))
        IO.File.WriteAllText(d & "/NU.TXT", "V00 BUNDLE.TXT R4.TXT" & vbCrLf)
        R("new_univ_cmd", Function() E.new_univ_cmd("NU.TXT", "NRES.TXT"))
        R("add_licence", Function() E.add_licence(W(d & "/LIC1.ALC")))
        R("read_licence", Function()
                              Dim s As String = "" : Dim ok = E.read_licence(s) : Return ok & " " & s
                          End Function)
        R("add_licence missing", Function() E.add_licence(W(d & "/NOPE.ALC")))
        R("set_wlan_setting", Function() E.set_wlan_setting(W(d & "/WLAN.INI")))
        R("file_download", Function() E.file_download(W(d & "/DATA.HEX")))
        R("set_log_parameter", Function() E.set_log_parameter(1))
        R("program", Function()
                     Dim s As Integer : Dim ok = E.program(s) : Return ok & " " & s
                 End Function)
        R("read", Function()
                     Dim s As Integer : Dim ok = E.read(s) : Return ok & " " & s
                 End Function)
        R("request_sum", Function()
                     Dim s As Integer : Dim ok = E.request_sum(s) : Return ok & " " & s
                 End Function)
        R("device_erase", Function() E.device_erase())
        R("blank", Function() E.blank())
        R("read after erase", Function()
                     Dim s As Integer : Dim ok = E.read(s) : Return ok & " " & s
                 End Function)
        R("copy", Function() E.copy())
        R("START_epr", Function() E.START_epr())
        Threading.Thread.Sleep(1500)
        R("END_status", Function()
                            Dim s As String = "" : Dim ok = E.END_status(s) : Return ok & " " & s
                        End Function)
        R("logfile_allupload", Function() E.logfile_allupload(W(d & "/logs")))
        L("   " & String.Join(",", IO.Directory.GetFileSystemEntries(d & "/logs", "*", IO.SearchOption.AllDirectories)))
        R("logfile_upload", Function() E.logfile_upload(W(d & "/up/" & Now.ToString("yyyyMMdd") & ".LOG")))
        L("   " & String.Join(",", IO.Directory.GetFileSystemEntries(d & "/up")))
        R("logfile_purge", Function() E.logfile_purge(Now.ToString("yyyyMMdd") & ".LOG"))
        R("logfile_purge again", Function() E.logfile_purge(Now.ToString("yyyyMMdd") & ".LOG"))
        R("YIM_folder_save", Function() E.YIM_folder_save("ATD.YIM", W(d & "/save")))
        L("   " & String.Join(",", IO.Directory.GetFileSystemEntries(d & "/save", "*", IO.SearchOption.AllDirectories)))
        R("delete_module", Function() E.delete_module("ATD.YIM"))
        R("YIM_folder_load", Function() E.YIM_folder_load(W(d & "/save/ATD.YIM")))
        R("select_module", Function() E.select_module("ATD.YIM"))
        R("dosfile_upload", Function() E.dosfile_upload(W(d & "/up/BUNDLE.TXT")))
        R("batch_download", Function() E.batch_download(W(d & "/save/ATD.YIM")))
        R("delete_module", Function() E.delete_module("ATD.YIM"))
        L("done")
        Lg.Close()
    End Sub
End Class
