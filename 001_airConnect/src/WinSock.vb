Imports System.Collections.Generic
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Arguments of every WinSock event; requestID names the pending connection of ConnectionRequest.
''' </summary>
Public Class WinSockEventArgs
    Inherits EventArgs
    Public requestID As Integer
End Class

''' <summary>
''' A TCP socket with the Winsock control's surface. Nothing runs on its own thread except the
''' connect: received bytes are read when BytesReceived, CtlState, GetData or ChkArraval is called,
''' and the events are raised from ChkArraval / ChkRequest (Timer5), so on the UI thread.
''' CtlState: 0 closed, 2 listening, 6 connecting, 7 connected, 8 closed by the peer, 9 error.
''' Strings go over the wire as Shift_JIS.
''' </summary>
Public Class WinSock
    Implements IDisposable

    Public Event DataArrival(ByVal sender As Object, ByVal e As WinSockEventArgs)
    Public Event CloseEvent(ByVal sender As Object, ByVal e As WinSockEventArgs)
    Public Event ErrorEvent(ByVal sender As Object, ByVal e As WinSockEventArgs)
    Public Event SendComplete(ByVal sender As Object, ByVal e As WinSockEventArgs)
    Public Event ConnectionRequest(ByVal sender As Object, ByVal e As WinSockEventArgs)

    Public Protocol As Integer
    Public RemoteHost As String = ""
    Public RemotePort As Integer
    Public LocalPort As Integer

    Private Shared ReadOnly enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
    Private _index As Short
    Private state As Integer
    Private sock As Socket
    Private lsn As TcpListener
    Private pend As Socket                  ' accepted by ChkRequest, kept through Close until Accept
    Private reqNo As Integer
    Private buf As New List(Of Byte)
    Private _len As Integer
    Private arrived As Boolean              ' DataArrival is due
    Private errPending As Boolean           ' ErrorEvent is due
    Private closeRaised As Boolean          ' CloseEvent already raised for this connection

    ''' <summary>kind is 0 for a client link and 1 for a listener; both behave the same here.</summary>
    Public Sub New(ByVal kind As Integer, ByVal index As Short)
        _index = index
    End Sub

    Public ReadOnly Property Index() As Short
        Get
            Return _index
        End Get
    End Property

    Public ReadOnly Property CtlState() As Integer
        Get
            Pump()
            Return state
        End Get
    End Property

    Public ReadOnly Property BytesReceived() As Integer
        Get
            Pump()
            Return buf.Count
        End Get
    End Property

    ''' <summary>Bytes returned by the last GetData.</summary>
    Public ReadOnly Property Length() As Integer
        Get
            Return _len
        End Get
    End Property

    ''' <summary>Starts connecting to RemoteHost:RemotePort; a live connection is kept as it is.</summary>
    Public Sub Connect()
        If state = 7 Then Exit Sub
        Close()
        closeRaised = False
        Try
            sock = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            state = 6
            sock.BeginConnect(RemoteHost, RemotePort, AddressOf Connected, sock)
        Catch
            state = 9
            errPending = True
        End Try
    End Sub

    Private Sub Connected(ByVal ar As IAsyncResult)
        Dim s As Socket = CType(ar.AsyncState, Socket)
        Try
            s.EndConnect(ar)
            If s Is sock Then state = 7
        Catch
            If s Is sock Then state = 9 : errPending = True
        End Try
    End Sub

    Public Sub Listen()
        Close()
        lsn = New TcpListener(IPAddress.Any, LocalPort)
        lsn.Start()
        state = 2
    End Sub

    ''' <summary>Takes over the connection announced by ConnectionRequest, even after Close.</summary>
    Public Sub Accept(ByVal requestID As Integer)
        If pend Is Nothing Then Exit Sub
        Close()
        sock = pend
        pend = Nothing
        closeRaised = False
        state = 7
    End Sub

    ''' <summary>Closes the link or the listener without raising CloseEvent.</summary>
    Public Sub Close()
        If lsn IsNot Nothing Then lsn.Stop() : lsn = Nothing
        If sock IsNot Nothing Then sock.Close() : sock = Nothing
        buf.Clear()
        arrived = False
        errPending = False
        state = 0
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
        If pend IsNot Nothing Then pend.Close() : pend = Nothing
    End Sub

    Public Sub SendData(ByVal data As String)
        SendData(enc.GetBytes(data))
    End Sub

    Public Sub SendData(ByVal data() As Byte)
        sock.Send(data)
        RaiseEvent SendComplete(Me, New WinSockEventArgs())
    End Sub

    ''' <summary>Everything received so far as text; "" when nothing is waiting.</summary>
    Public Sub GetData(ByRef data As String, Optional ByVal type As Integer = 0, Optional ByVal maxLen As Integer = -1)
        Dim b(BytesReceived - 1) As Byte
        GetData(b)
        data = enc.GetString(b, 0, _len)
    End Sub

    ''' <summary>Fills data from its start with as many waiting bytes as fit; Length tells how many.</summary>
    Public Sub GetData(ByRef data() As Byte, Optional ByVal type As Integer = 0, Optional ByVal maxLen As Integer = -1)
        Pump()
        _len = Math.Min(data.Length, buf.Count)
        buf.CopyTo(0, data, 0, _len)
        buf.RemoveRange(0, _len)
    End Sub

    ''' <summary>Makes the next ChkArraval raise DataArrival for bytes already waiting.</summary>
    Public Sub clearArrival()
        arrived = True
    End Sub

    ''' <summary>Raises at most one due event: ErrorEvent, DataArrival, or CloseEvent once the peer has closed.</summary>
    Public Sub ChkArraval()
        Pump()
        If errPending Then
            errPending = False
            RaiseEvent ErrorEvent(Me, New WinSockEventArgs())
        ElseIf arrived Then
            arrived = False
            If buf.Count > 0 Then RaiseEvent DataArrival(Me, New WinSockEventArgs())
        ElseIf state = 8 And Not closeRaised Then
            closeRaised = True
            RaiseEvent CloseEvent(Me, New WinSockEventArgs())
        End If
    End Sub

    ''' <summary>While listening, raises ConnectionRequest for a waiting connection; otherwise as ChkArraval.</summary>
    Public Sub ChkRequest()
        If state = 2 AndAlso lsn.Pending() Then
            If pend IsNot Nothing Then pend.Close()
            pend = lsn.AcceptSocket()
            reqNo = reqNo + 1
            Dim e As New WinSockEventArgs()
            e.requestID = reqNo
            RaiseEvent ConnectionRequest(Me, e)
        Else
            ChkArraval()
        End If
    End Sub

    ' Moves the bytes waiting in the socket into buf; a readable socket with nothing to read
    ' means the peer has closed.
    Private Sub Pump()
        If state <> 7 Then Exit Sub
        Try
            Do While sock.Available > 0
                Dim b(sock.Available - 1) As Byte
                Dim n As Integer = sock.Receive(b)
                If n < b.Length Then ReDim Preserve b(n - 1)
                buf.AddRange(b)
                arrived = True
            Loop
            If sock.Poll(0, SelectMode.SelectRead) AndAlso sock.Available = 0 Then state = 8
        Catch
            state = 8
        End Try
    End Sub
End Class
