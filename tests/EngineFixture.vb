Imports System.Diagnostics
Imports System.Net.Sockets
Imports Microsoft.Win32

''' <summary>
''' Starts the device stand-in and one automation engine (remote_class11, as airConnectCom loads it)
''' for every test: Module1 holds the program's state, so one engine serves the whole run.
''' </summary>
Public Class EngineFixture
    Implements IDisposable

    ' Free ports, so that two runs on one machine do not meet.
    Private Shared ReadOnly Rnd As New Random()
    Public Shared ReadOnly LanPort As Integer = FreePort()
    Public Shared ReadOnly UsbPort As Integer = FreePort()
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
    Public Device As Process
    Public Engine As airConnect.remote_class11
    Public ReadOnly DeviceLog As New Text.StringBuilder

    Public Sub New()
        ' The installer's step: ExePath under both keys the code reads.
        For Each key As String In {"SOFTWARE\RALMEDEX INSIGHT\airConnect\Basic", "SOFTWARE\SYVAREL\airConnect\Basic"}
            Registry.LocalMachine.CreateSubKey(key).SetValue("ExePath", Folder)
        Next
        Environment.SetEnvironmentVariable("AIRCONNECT_USB_PORT", CStr(UsbPort))
        Device = StartDevice("--lan " & LanPort & " --usb " & UsbPort, DeviceLog)
        WaitForPort(LanPort)
        Engine = New airConnect.remote_class11()
        If Not Engine.com_check("LAN", LanPort, "127.0.0.1") Then
            Dispose()
            Assert.Fail(airConnect.command_err)
        End If
    End Sub

    ''' <summary>Starts the device stand-in with args; the lines it prints go to log.</summary>
    Public Function StartDevice(ByVal args As String, ByVal log As Text.StringBuilder) As Process
        Dim info As New ProcessStartInfo("mono", "airDevice.exe " & args)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.WorkingDirectory = Folder
        Dim p As Process = Process.Start(info)
        AddHandler p.OutputDataReceived, Sub(s, e)
                                             SyncLock log
                                                 log.AppendLine(e.Data)
                                             End SyncLock
                                         End Sub
        p.BeginOutputReadLine()
        Return p
    End Function

    ' Below &H8000: the program reads the port back with Val("&H" & Port.Text), which makes 8000-FFFF
    ' negative, and the system's own free ports lie above it.
    Friend Shared Function FreePort() As Integer
        Do
            Dim p As Integer = Rnd.Next(10000, 32000)
            Dim l As New TcpListener(Net.IPAddress.Loopback, p)
            Try
                l.Start()
                l.Stop()
                Return p
            Catch ex As SocketException
            End Try
        Loop
    End Function

    Private Shared Sub WaitForPort(ByVal port As Integer)
        For i As Integer = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", port)
                End Using
                Exit Sub
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>Runs code on the forms' thread, as remote_class11 does.</summary>
    Public Sub OnForms(ByVal code As MethodInvoker)
        airConnect.Remote.Invoke(code)
    End Sub

    ''' <summary>Lines the device stand-in printed since the mark.</summary>
    Public Function LogSince(ByVal mark As Integer) As String
        SyncLock DeviceLog
            Return DeviceLog.ToString().Substring(mark)
        End SyncLock
    End Function

    Public Function LogMark() As Integer
        SyncLock DeviceLog
            Return DeviceLog.Length
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Device.Kill()
        Catch ex As Exception
        End Try
    End Sub
End Class

<CollectionDefinition("engine")>
Public Class EngineCollection
    Implements ICollectionFixture(Of EngineFixture)
End Class
