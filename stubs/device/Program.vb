' Stands in for the flash-programmer device (not here): opens its LAN and USB ports on 127.0.0.1 and,
' on request, announces it to the program's listener. Usage:
'   mono airDevice.exe [--lan 8080] [--usb 8082] [--announce 127.0.0.1:4096]
' The USB port defaults to AIRCONNECT_USB_PORT, else 8082; the USB driver stand-in connects there.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program

    Sub Main(ByVal args As String())
        Dim lanPort As Integer = 8080
        Dim usbPort As Integer = 8082
        Dim target As String = ""
        If Environment.GetEnvironmentVariable("AIRCONNECT_USB_PORT") <> "" Then usbPort = CInt(Environment.GetEnvironmentVariable("AIRCONNECT_USB_PORT"))
        For i As Integer = 0 To args.Length - 2
            Select Case args(i)
                Case "--lan" : lanPort = CInt(args(i + 1))
                Case "--usb" : usbPort = CInt(args(i + 1))
                Case "--announce" : target = args(i + 1)
            End Select
        Next
        Dim o As New IO.StreamWriter(Console.OpenStandardOutput())
        o.AutoFlush = True
        Console.SetOut(o)

        Device.LanPort = lanPort
        Listen(lanPort, "LAN")
        Listen(usbPort, "USB")
        Console.WriteLine("device: LAN port " & lanPort & " (hex " & lanPort.ToString("X4") & "), USB port " & usbPort & " on 127.0.0.1")
        If target <> "" Then
            Dim t As New Thread(Sub() Announce(target, lanPort))
            t.IsBackground = True
            t.Start()
        End If
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Private Sub Listen(ByVal port As Integer, ByVal kind As String)
        Dim l As New TcpListener(IPAddress.Loopback, port)
        l.Start()
        Dim t As New Thread(Sub()
                                Do
                                    Dim d As New Device(l.AcceptTcpClient().Client, kind)
                                    Dim w As New Thread(AddressOf d.Run)
                                    w.IsBackground = True
                                    w.Start()
                                Loop
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    ''' <summary>
    ''' Connects to the listener (retrying every 2 s) and sends "[IIIIIIIIPPPPTHHHH]": own IPv4 and
    ''' LAN port in hex, type P, e_hard. The connection stays open until the program closes it.
    ''' </summary>
    Private Sub Announce(ByVal target As String, ByVal lanPort As Integer)
        Dim p As Integer = target.LastIndexOf(":"c)
        Do
            Dim c As New TcpClient()
            Try
                c.Connect(target.Substring(0, p), CInt(target.Substring(p + 1)))
            Catch ex As Exception
                Thread.Sleep(2000)
                Continue Do
            End Try
            Dim ip As Byte() = CType(c.Client.LocalEndPoint, IPEndPoint).Address.GetAddressBytes()
            If ip.Length <> 4 Then ip = New Byte() {127, 0, 0, 1}
            Dim msg As String = "[" & BitConverter.ToString(ip).Replace("-", "") & lanPort.ToString("X4") & "P" & Device.HardRev & "]"
            c.Client.Send(Encoding.ASCII.GetBytes(msg))
            Console.WriteLine("announce: sent " & msg & " to " & target)
            Try
                Dim b(255) As Byte
                While c.Client.Receive(b) > 0
                End While
            Catch ex As Exception
            End Try
            c.Close()
            Exit Sub
        Loop
    End Sub

End Module
