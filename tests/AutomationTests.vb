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
        R("GetAppText", Function() E.GetAppText())
        R("SetAppText", Function()
                            E.SetAppText("T1") : Return E.GetAppText()
                        End Function)
        R("GetInfo", Function() E.GetInfo(0))
        R("com_check2", Function() E.com_check2())
        R("create_module", Function() E.create_module("ATA.YIM"))
        R("select_module", Function() E.select_module("ATA.YIM"))
        R("get_currentyim_info", Function()
                                     Dim a, b, c, dd, ee As String
                                     Dim ok = E.get_currentyim_info(a, b, c, dd, ee)
                                     Return ok & " " & a & "|" & b & "|" & c & "|" & dd & "|" & ee
                                 End Function)
        R("file_download", Function() E.file_download(W(d & "/DATA.HEX")))
        R("file_download missing", Function() E.file_download(W(d & "/NONE.HEX")))
        R("file_upload", Function() E.file_upload(W(d & "/OUT.HEX")))
        L("   out exists " & IO.File.Exists(d & "/OUT.HEX") & " " & If(IO.File.Exists(d & "/OUT.HEX"), IO.File.ReadAllText(d & "/OUT.HEX"), ""))
        R("file_select", Function() E.file_select("DATA.HEX"))
        R("file_load", Function() E.file_load("DATA.HEX"))
        R("START_file_download", Function() E.START_file_download(W(d & "/DATA.HEX")))
        Threading.Thread.Sleep(2000)
        R("END_status", Function()
                            Dim s As String = "" : Dim ok = E.END_status(s) : Return ok & " " & s
                        End Function)
        R("file_purge", Function() E.file_purge("DATA.HEX"))
        R("file_purge again", Function() E.file_purge("DATA.HEX"))
        R("dosfile_download", Function() E.dosfile_download(W(d & "/BUNDLE.TXT")))
        R("dosfile_upload", Function() E.dosfile_upload(W(d & "/up/BUNDLE.TXT")))
        R("ctrl_dosfile_download", Function() E.ctrl_dosfile_download(W(d & "/CMD.TXT")))
        R("ctrl_dosfile_upload", Function() E.ctrl_dosfile_upload(W(d & "/up/CMD.TXT")))
        R("ctrl_file_purge", Function() E.ctrl_file_purge("CMD.TXT"))
        R("ctrl_file_all_purge", Function() E.ctrl_file_all_purge())
        R("parameter_upload", Function() E.parameter_upload(W(d & "/P.PRM")))
        R("parameter_download", Function() E.parameter_download(W(d & "/P.PRM")))
        R("buffer_clear", Function() E.buffer_clear())
        R("START_buffer_clear", Function() E.START_buffer_clear())
        Threading.Thread.Sleep(1500)
        R("END_status", Function()
                            Dim s As String = "" : Dim ok = E.END_status(s) : Return ok & " " & s
                        End Function)
        R("epr", Function()
                     Dim s As Integer : Dim ok = E.epr(s) : Return ok & " " & s
                 End Function)
        R("read", Function()
                      Dim s As Integer : Dim ok = E.read(s) : Return ok & " " & s
                  End Function)
        R("START_program", Function() E.START_program())
        Threading.Thread.Sleep(2000)
        R("END_status", Function()
                            Dim s As String = "" : Dim ok = E.END_status(s) : Return ok & " " & s
                        End Function)
        R("request_sum", Function()
                             Dim s As Integer : Dim ok = E.request_sum(s) : Return ok & " " & s
                         End Function)
        R("check_ysm", Function() E.check_ysm())
        R("get_cf_serial", Function()
                               Dim s As String = "" : Dim ok = E.get_cf_serial(s) : Return ok & " " & s
                           End Function)
        R("get_hard_serial", Function()
                                 Dim s As String = "" : Dim ok = E.get_hard_serial(s) : Return ok & " " & s
                             End Function)
        R("read_licence", Function()
                              Dim s As String = "" : Dim ok = E.read_licence(s) : Return ok & " " & s
                          End Function)
        R("set_programmer_time", Function() E.set_programmer_time("2024/05/06 07:08"))
        R("set_log_parameter", Function() E.set_log_parameter(2))
        R("logfile_allupload", Function() E.logfile_allupload(W(d & "/logs")))
        R("logfile_allpurge", Function() E.logfile_allpurge())
        R("YIM_folder_save", Function() E.YIM_folder_save("ATA.YIM", W(d & "/save")))
        R("delete_module", Function() E.delete_module("ATA.YIM"))
        L("done")
        Lg.Close()
    End Sub
End Class
