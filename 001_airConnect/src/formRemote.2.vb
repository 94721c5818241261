' Sets up the main remote form: it creates two outgoing sockets and one listening socket, loads
' registry and INI settings, probes the device link and, if that fails, locks the UI and listens
' for an incoming connection instead. While IRQ_Flag is set, data on either outgoing socket is
' collected until a terminator arrives, then passed to a completion routine chosen by
' EVENT_STATUS; Timer1 sends the same status codes to matching timeout routines. The listener
' accepts a peer, reads a header ending in "]" that holds a hex-encoded IPv4 address, a port and
' two type fields, switches to LAN mode and tests the link. Handlers, timers and polling code
' share module-level flags (time_out, time_out2, time_out3, Etr2StartFlag, Comm_Err, ether_msg).
' Winsock2_Listen reopens the listener only while Etr2StartFlag is False, so every restart path
' clears that flag first.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class formRemote
	Inherits System.Windows.Forms.Form

    Public WithEvents _Label25_3 As System.Windows.Forms.Label
    Public WithEvents _Label25_2 As System.Windows.Forms.Label
    Public WithEvents txtMemo_Text As System.Windows.Forms.TextBox

    Public Sub Remote_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The sockets must exist before any AddHandler below; both outgoing sockets share one set
        ' of handlers, which tell them apart by the sender's Index.
        WinSock1(0) = New WinSock(0, 0)
        WinSock1(1) = New WinSock(0, 1)
        WinSock2 = New WinSock(1, 0)

        AddHandler WinSock1(0).CloseEvent, AddressOf Winsock1_CloseEvent
        AddHandler WinSock1(0).DataArrival, AddressOf Winsock1_DataArrival
        AddHandler WinSock1(0).ErrorEvent, AddressOf Winsock1_Error
        AddHandler WinSock1(0).SendComplete, AddressOf Winsock1_SendComplete
        AddHandler WinSock1(0).ErrorEvent, AddressOf Winsock1_ConnectEvent

        AddHandler WinSock1(1).CloseEvent, AddressOf Winsock1_CloseEvent
        AddHandler WinSock1(1).DataArrival, AddressOf Winsock1_DataArrival
        AddHandler WinSock1(1).ErrorEvent, AddressOf Winsock1_Error
        AddHandler WinSock1(1).SendComplete, AddressOf Winsock1_SendComplete
        AddHandler WinSock1(1).ErrorEvent, AddressOf Winsock1_ConnectEvent

        AddHandler WinSock2.CloseEvent, AddressOf Winsock2_CloseEvent
        AddHandler WinSock2.ErrorEvent, AddressOf Winsock2_Error
        AddHandler WinSock2.ConnectionRequest, AddressOf Winsock2_ConnectionRequest

        Dim a As Integer
        Dim i As Short
        Dim ver As String
        Dim msg_ret As Integer
        Dim localIrqFlag As Boolean

        Timer5.Start()

        localIrqFlag = False

        ' Shared flags are reset so a fresh load starts with no pending interrupt wait and no
        ' accepted listener peer; EVENT_STATUS 0 matches no case in Winsock1_DataArrival or
        ' Timer1_Tick.
        Winsock2_Flg = False
        Select_flag = False
        Treeview_clk_flag = False
        Current_Purge_Flag = True
        ether_msg = ":00"
        Com_check_flag = False
        FileFolder_Full = ""
        FileFolder_List_Flag = False
        Dummy_Cmd_Flag = False
        EVENT_STATUS = 0
        IRQ_Flag = False
        IRQ_Data = ""

        YIM_dragdrop_flg = False

        'コマンド実行制御時間用時刻の保存
        CreateTime = CInt(VB.Timer() * 100)

        ' The listening port defaults to 4096 when the registry value is absent, and it is written
        ' straight back so the key exists from then on.
        winsock2_num = GetSetting("airConnect", "WINSOCK2", "No", CStr(4096))
        SaveSetting("airConnect", "WINSOCK2", "No", winsock2_num)

        SI_reset_flag = GetSetting("airConnect", "Basic", "SI_FLAG", "0")   'SIコマンドによるプリンタリセットのON/OFFステータス読込み

        'ツリービューイメージリストの設定
        ImageList1.Images.Add("open", New Icon(App.DirectoryPath & "\open.ico"))
        ImageList1.Images.Add("close", New Icon(App.DirectoryPath & "\close.ico"))
        ImageList1.Images.Add("text", New Icon(App.DirectoryPath & "\text.ico"))
        ImageList1.Images.Add("impress", New Icon(App.DirectoryPath & "\impress.ico"))

        frmTreeView.TreeView1.ImageList = ImageList1

        Sleep_Time = GetSetting("airConnect", "TIMEOUT", "SLEEP", "0")

        Time_Out_Set_Dev = GetSetting("airConnect", "TIMEOUT", "DEV", "0")
        Time_Out_Set_Fun = GetSetting("airConnect", "TIMEOUT", "FUNC", "0")
        ' Stored timeouts outside range are replaced and saved: device 1 to 180 (else 15),
        ' function 1 to 30 (else 5); a stored 200 becomes 15. Under Option Strict Off the registry
        ' strings are converted for these numeric comparisons.
        If Time_Out_Set_Dev = 0 Or Time_Out_Set_Dev > 180 Then
            SaveSetting("airConnect", "TIMEOUT", "DEV", 15)
            Time_Out_Set_Dev = 15
        End If
        If Time_Out_Set_Fun = 0 Or Time_Out_Set_Fun > 30 Then
            SaveSetting("airConnect", "TIMEOUT", "FUNC", 5)
            Time_Out_Set_Fun = 5
        End If

        ' The combo items run from "1" to "180" and from "1" to "30" at indexes 0 onward, so each
        ' item's index is its value minus one, matching the ranges enforced above.
        For a = 0 To 179
            Time_Out_Frm.Combo1.Items.Insert(a, CStr(a + 1))
        Next
        For a = 0 To 29
            Time_Out_Frm.Combo2.Items.Insert(a, CStr(a + 1))
        Next

        all_ok = 0
        addr_set = 0
        plus_button = 0
        minus_button = 0

        ' socket_no is 1, or 2 if socket 0 already reports a non-zero state; comm_break_exec uses
        ' it to pick the outgoing socket.
        socket_no = 1

        i = 0


        If WinSock1(i).CtlState <> 0 Then
            socket_no = socket_no + 1
        End If

        System.Windows.Forms.Application.DoEvents()

        ' With 10000 ms, Timer2 fires every 5000 ms to set time_out2 and Timer3 every 10000 ms to
        ' set time_out3; the USB layer receives the same pair of values.
        TIME_OUT_SEC = 10000
        Timer2.Interval = TIME_OUT_SEC / 2
        Timer3.Interval = TIME_OUT_SEC
        airUSB.USB_SetTimeout(TIME_OUT_SEC, TIME_OUT_SEC / 2)

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


        Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
        ' The minor version is left-padded to two digits, so major 3 and minor 5 show as "3.05".
        Me.Text = "NETIMPRESS air Connect" & Space(5) & _
      "Version " & fvi.FileMajorPart.ToString & "." & Microsoft.VisualBasic.Right("00" & fvi.FileMinorPart.ToString, 2)

        ' A value still at the default "10" (key absent) is stored as "0", so later reads return
        ' "0"; the string is compared with the number 10 through implicit conversion.
        ver = GetSetting("airConnect", "AZ291_S2", "OUT", "10")
        If ver = 10 Then
            SaveSetting("airConnect", "AZ291_S2", "OUT", "0")
        End If


        ' INIFILE must be set before Init_Set and Reg_LOAD run, and COM_MODE is examined only
        ' after both have returned.
        INIFILE = GetIniFilePath("Remote.ini")
        Init_Set()
        Reg_LOAD()


        ' Mode 1 checks CommIF2 and mode 3 checks CommIF3; mode 2 and any other value leave the
        ' menu as designed.
        Select Case COM_MODE
            Case 1
                CommIF2.Checked = True
            Case 2
            Case 3
                CommIF3.Checked = True
        End Select

        Comm_Init()

        iEDIT = 2

        ' Every path that does not end in a working link disables tabs 1 to 4, clears
        ' Etr2StartFlag and calls Winsock2_Listen, so the program then waits for a peer to connect
        ' in.
        If App.StartMode <> 1 Then
            Com_check_flag = True
            Dim unit_sv As Integer

            unit_sv = iInit_Port
            Dim z As Short = Comm_Init_Set()


            If z = 1 Then

                ' VB's And does not short-circuit, so Para_Rcv and both serial functions are
                ' always called; success needs Para_Rcv True and both serials empty.
                If Para_Rcv() And CF_Serial() = "" And Hard_Serial() = "" Then

                    Para_Set()
                    CRT_Set()
                    Comm_Err = 0

                Else
                    ' ether_msg is replaced only while it still holds its initial or an empty
                    ' value, so a code already set by the calls above is kept.
                    If ether_msg = ":00" Or ether_msg = "" Then
                        ether_msg = ":10"
                    End If
                    Comm_Err = 1
                    Ope_Lock()
                    For a = 1 To 4
                        SSTab1.TabPages(a).Enabled = False
                    Next
                    SSTab1.SelectedIndex = 0

                    ' Text left in FileFolder_Full by the calls above takes priority over the
                    ' generic message and is cleared once shown.
                    If FileFolder_Full <> "" Then
                        MsgBox(FileFolder_Full, MsgBoxStyle.Critical, "Communication")
                        FileFolder_Full = ""
                    Else
                        msg_ret = MsgBox("Can not Connected to AF930." & VB.Chr(13) & VB.Chr(13) & "Press reset key on AF930 and " & VB.Chr(13) & VB.Chr(13) & "correct the irreagal value in Host Configuration  window.", MsgBoxStyle.Critical, "Communication")
                    End If

                    Etr2StartFlag = False
                    Winsock2_Listen(winsock2_num)
                End If

            Else

                Com_check_flag = False
                If ether_msg = ":00" Or ether_msg = "" Then
                    ether_msg = ":09"
                End If
                Comm_Err = 1
                Ope_Lock()

                For a = 1 To 4
                    SSTab1.TabPages(a).Enabled = False
                Next
                SSTab1.SelectedIndex = 0
                ' Result 4 shows tout_err_msg and then sends a single ESC character on the current
                ' COM_MODE; any other failure shows the generic message.
                If z = 4 Then
                    msg_ret = MsgBox(tout_err_msg, MsgBoxStyle.Critical, "Communication")
                    Send(COM_MODE, "" & Chr(27))
                Else
                    msg_ret = MsgBox("Can not Connected to AF930." & VB.Chr(13) & VB.Chr(13) & "Press reset key on AF930 and " & VB.Chr(13) & VB.Chr(13) & "correct the irreagal value in Host Configuration  window.", MsgBoxStyle.Critical, "Communication")
                End If

                Etr2StartFlag = False
                Winsock2_Listen(winsock2_num)


            End If
        Else
            ' In StartMode 1 the connection probe is skipped entirely and the form goes straight
            ' to the locked, listening state.
            iEDIT = 2
            ether_msg = ":11"
            Comm_Err = 1
            Ope_Lock()
            SSTab1.SelectedIndex = 0

            For a = 1 To 4
                SSTab1.TabPages(a).Enabled = False
            Next
            Etr2StartFlag = False
            Winsock2_Listen(winsock2_num)
        End If

        Load_GrLst()


        ' iEDIT stays 2 for the whole load and returns to 0 only after Load_GrLst has finished.
        iEDIT = 0
        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' Each registry flag set to "1" makes a hidden button visible; any other value leaves the
        ' control as designed.
        If GetSetting("airConnect", "Basic", "UNIV_CMD", "0") = "1" Then
            Command11.Visible = True
        End If

        If GetSetting("airConnect", "Basic", "DEBUG", "0") = "1" Then
            comm_break.Visible = True
        End If

        If GetSetting("airConnect", "Basic", "SYSTEM_TIME", "0") = "1" Then
            cmdSystemTime.Visible = True
        End If

        If GetSetting("airConnect", "Basic", "10_KEY", "0") = "1" Then
            Command1.Visible = True
        End If

        If GetSetting("airConnect", "Basic", "SET_HARD_VER", "0") = "1" Then
            cmdSetHardVersion.Visible = True
        End If

        If GetSetting("airConnect", "Basic", "GET_HARD_VER", "0") = "1" Then
            cmdGetHardVersion.Visible = True
        End If

        If GetSetting("airConnect", "Basic", "SET_HARD_SERIAL", "0") = "1" Then
            cmdSetHardSerial.Visible = True
        End If

        If GetSetting("airConnect", "Basic", "SET_SD_SERIAL", "0") = "1" Then
            cmdSetSDSerial.Visible = True
        End If

        If GetSetting("airConnect", "Basic", "AutoClearBuffer", "0") = "1" Then
            chkAutoClearBuffer.Checked = True
        Else
            chkAutoClearBuffer.Checked = False
        End If

        WAIT_DISP.Close() 'コントロール初期化に際し、AirConnectにフォーカスを与える

        ' Both branches show the tree view so that it gets created; outside StartMode 0 it is then
        ' hidden at once.
        If App.StartMode = 0 Then
            frmTreeView.Show()
        Else
            frmTreeView.Show()
            frmTreeView.Visible = False
        End If

    End Sub

    Private Sub formRemote_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'フォーム描画完了通知
        COM_form_shown = True

        ' COM_form_shown is set before the form hides itself, so code waiting for it proceeds even
        ' when the form stays invisible.
        If App.StartMode = 1 Then
            Me.Visible = False
        End If
    End Sub

    Private Sub Remote_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Each socket is disposed and set to Nothing, so running FormClose and then this handler
        ' disposes each one only once; the tree view is released only here.
        If Not IsNothing(WinSock1(0)) Then
            WinSock1(0).Dispose()
            WinSock1(0) = Nothing
        End If

        If Not IsNothing(WinSock1(1)) Then
            WinSock1(1).Dispose()
            WinSock1(1) = Nothing
        End If

        If Not IsNothing(WinSock2) Then
            WinSock2.Dispose()
            WinSock2 = Nothing
        End If

        If Not IsNothing(frmTreeView) Then
            frmTreeView.Dispose()
            frmTreeView = Nothing
        End If

    End Sub

    Public Sub FormClose()

        ' Settings are saved before the sockets are torn down; the tree view is left for
        ' Remote_FormClosed.
        Reg_Save()
        If Not IsNothing(WinSock1(0)) Then
            WinSock1(0).Dispose()
            WinSock1(0) = Nothing
        End If

        If Not IsNothing(WinSock1(1)) Then
            WinSock1(1).Dispose()
            WinSock1(1) = Nothing
        End If
        If Not IsNothing(WinSock2) Then
            WinSock2.Dispose()
            WinSock2 = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Closes the LAN link when it is connected to ip and handles it as a closed link; False when
    ''' there is no such link. Touches no control, as remote_class11 calls it off the UI thread.
    ''' </summary>
    Public Function comm_break_exec(ByVal ip As String) As Boolean
        If WinSock1(socket_no).CtlState <> 7 Or WinSock1(socket_no).RemoteHost <> ip Then Return False
        Sleep(500)
        WinSock1(socket_no).Close()
        ' Calling the close handler directly applies the same reset as a remote close: all
        ' time-out flags are set, Comm_Err becomes 1 and the listener is restarted.
        Winsock1_CloseEvent(WinSock1(socket_no), New WinSockEventArgs())
        Return True
    End Function

    Private Sub comm_break_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comm_break.Click
        ' A running command (command_mode non-zero) blocks the break; otherwise the address box
        ' text is the IP compared against the socket's RemoteHost.
        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
        ElseIf comm_break_exec(cmbAddress.Text) = False Then
            MsgBox("113:Can not Communication Break.", MsgBoxStyle.Critical, "AF930 ERROR")
        End If
    End Sub

    Private Sub Winsock1_ConnectEvent(ByVal eventSender As System.Object, ByVal eventArgs As WinSockEventArgs)
        Dim wsk As WinSock = CType(eventSender, WinSock)
        Dim Index As Short = wsk.Index
        Sleep(500)
        ' Etr2StartFlag is not cleared here, so Winsock2_Listen will not reopen the listener until
        ' another handler clears it.
        WinSock2.Close()

    End Sub

    Public Sub Winsock1_CloseEvent(ByVal eventSender As System.Object, ByVal eventArgs As WinSockEventArgs)

        Dim wsk As WinSock = CType(eventSender, WinSock)
        Dim Index As Short = wsk.Index

        ' Setting all three time-out flags lets any code polling them treat its current wait as
        ' over; Etr2StartFlag is cleared first so Winsock2_Listen really reopens the listener.
        time_out = True
        time_out2 = True
        time_out3 = True
        Etr2StartFlag = False
        ether_msg = ":12"
        Comm_Err = 1
        Winsock2_Listen(winsock2_num)

    End Sub

    Private Sub Winsock1_DataArrival(ByVal eventSender As System.Object, ByVal eventArgs As WinSockEventArgs)
        Dim wsk As WinSock = CType(eventSender, WinSock)
        Dim Index As Short = wsk.Index
        Dim str_dt As String = ""

        ' Data is read only while IRQ_Flag is set and is appended to IRQ_Data, which is not
        ' emptied here. A reply can arrive in pieces: "[12" and then "34]" completes on the second
        ' arrival, when "]" is found.
        If IRQ_Flag = True Then

            wsk.GetData(str_dt)

            IRQ_Data += str_dt

            If InStr(IRQ_Data, "]") <> 0 Or InStr(IRQ_Data, "%") <> 0 Then

                IRQ_Flag = False

                ' Timer1 is stopped before dispatch so its timeout path cannot also run for this
                ' event. Statuses 31, 41 and 51 share Command_Send3_End, 71 and 81 share one
                ' routine, and unmatched codes do nothing.
                Timer1.Enabled = False

                Select Case EVENT_STATUS
                    Case 11
                        DEV_FUNC.Dev_End()
                    Case 21
                        Pro_bin_Send_End()
                    Case 31
                        Command_Send3_End()
                        FUNC123.exec_cmd_end()
                    Case 41
                        Command_Send3_End()
                        FUNC_2_ClickEnd()
                    Case 51
                        Command_Send3_End()
                        D_File.D_Purge_ClickEnd()
                    Case 61
                        File_bin_Send_end()
                    Case 71
                        univ_cmd_exec_END()
                    Case 81
                        univ_cmd_exec_END()
                    Case 91
                        new_univ_cmd_exec_END()
                End Select
            End If
        End If

    End Sub

    Private Sub Winsock1_Error(ByVal eventSender As System.Object, ByVal eventArgs As WinSockEventArgs)

        Dim wsk As WinSock = CType(eventSender, WinSock)
        Dim Index As Short = wsk.Index

        ' An error only sets the time-out flags; unlike the close handler, it neither changes
        ' Comm_Err nor restarts the listener.
        time_out = True
        time_out2 = True
        time_out3 = True
    End Sub

    Private Sub Winsock1_SendComplete(ByVal eventSender As System.Object, ByVal eventArgs As WinSockEventArgs)
        Dim wsk As WinSock = CType(eventSender, WinSock)
        Dim Index As Short = wsk.Index

        ' winsock_complete is only ever set here, so code waiting for a send must clear it before
        ' sending.
        winsock_complete = True
    End Sub


    ''' <summary>
    ''' Does nothing and returns True while Etr2StartFlag is True. Otherwise it clears the header
    ''' fields, closes a non-idle listener and listens on Port; any error returns False with the
    ''' flag still False, so the next call tries again.
    ''' </summary>
    Public Function Winsock2_Listen(ByRef Port As Integer) As Boolean
        On Error GoTo SUB_HERR

        If Etr2StartFlag = False Then

            Etr2IPAddress = ""
            Etr2Port = ""
            Etr2e_type.Value = ""
            Etr2e_hard.Value = ""
            Winsock2_Flg = False

            If WinSock2.CtlState <> 0 Then
                WinSock2.Close()
            End If

            WinSock2.LocalPort = Port
            WinSock2.Listen()

            Etr2StartFlag = True

        End If

        Winsock2_Listen = True
        Exit Function

SUB_HERR:
        Winsock2_Listen = False
    End Function

    Private Sub Winsock2_CloseEvent(ByVal eventSender As System.Object, ByVal eventArgs As WinSockEventArgs)

        ' The flag is cleared but the listener is not reopened here, unlike in Winsock2_Error.
        Sleep(500)
        WinSock2.Close()

        Etr2StartFlag = False


    End Sub

    Private Sub Winsock2_Error(ByVal eventSender As System.Object, ByVal eventArgs As WinSockEventArgs)

        Sleep(500)
        WinSock2.Close()
        Etr2StartFlag = False
        Winsock2_Listen(winsock2_num)
    End Sub


    Private Sub Winsock2_ConnectionRequest(ByVal eventSender As System.Object, ByVal eventArgs As WinSockEventArgs)
        On Error GoTo ConReqErrExit
        Dim returnCode, Cr As Integer
        Dim strRcv, str As String

        ' A listener not in state 0 is closed first so the request can be accepted on that same
        ' socket.
        If WinSock2.CtlState <> 0 Then
            Sleep(500)
            WinSock2.Close()
        End If

        WinSock2.Accept(eventArgs.requestID)

        strRcv = ""
        'STX受信（ホスト設定情報）
        Etr2ToutFlag = False

        ' Timer4 is a one-shot that sets Etr2ToutFlag. The loop polls with DoEvents until "]"
        ' arrives, and aborts on that timeout or when a close or error handler clears
        ' Etr2StartFlag.
        Timer4.Enabled = True
        Do While 1 = 1

            System.Windows.Forms.Application.DoEvents()
            If Etr2ToutFlag = True Then
                GoTo ConReqErrExit
            End If

            Cr = InStr(strRcv, "]")
            If Cr <> 0 Then
                Exit Do
            End If

            str = ""

            If Etr2StartFlag = False Then
                GoTo ConReqErrExit
            End If
            WinSock2.GetData(str)

            strRcv = strRcv & str

        Loop


        ' The header is read by fixed position: character 1 is skipped, characters 2 to 9 are four
        ' hex pairs ("0A" gives 10), 10 to 13 are the port, 14 the type character and 15 to 18 the
        ' hard field.
        Etr2IPAddress = Val("&H" & Mid(strRcv, 2, 2)) & "."
        Etr2IPAddress = Etr2IPAddress & Val("&H" & Mid(strRcv, 4, 2)) & "."
        Etr2IPAddress = Etr2IPAddress & Val("&H" & Mid(strRcv, 6, 2)) & "."
        Etr2IPAddress = Etr2IPAddress & Val("&H" & Mid(strRcv, 8, 2))
        Etr2Port = Mid(strRcv, 10, 4)
        Etr2e_type.Value = Mid(strRcv, 14, 1)
        Etr2e_hard.Value = Mid(strRcv, 15, 4)

        ether_msg = ":20"

        Winsock2_Flg = True

        cmbAddress.Text = Etr2IPAddress
        Port.Text = Etr2Port
        ' Asc raises an error on an empty type field, and On Error then sends it to the error
        ' exit.
        E_ParaChr.e_type = Asc(Etr2e_type.Value)
        E_ParaChr.e_hard = Etr2e_hard.Value

        ' Mode 1 is the same value that checks CommIF2 at load.
        COM_MODE = 1

        ' When Com_flag is False, only a COMM_TEST_GO result of 1 opens tab 4. Otherwise
        ' Comm_RESET must return 0; if Reset_ESC then returns something other than 1, ether_msg
        ' stays ":20" and Comm_Err is unchanged, but nothing fails.
        If Com_flag = False Then

            'USBポートだった場合、ACKを待ってから復帰
            WAIT_DISP = New formWAIT_DISP()
            WAIT_DISP.Show()
            returnCode = COMM_TEST_GO()

            ' Only a return of 1 counts as success; anything else takes the error exit.
            If returnCode <> 1 Then
                GoTo ConReqErrExit
            End If

            SSTab1.TabPages(4).Enabled = True
            SSTab1.SelectedIndex = 4
            WAIT_DISP.Close()
        Else

            Select Case Comm_RESET()
                Case 0
                    If Reset_ESC() = 1 Then
                        ether_msg = ""
                        Comm_Err = 0
                    End If
                Case Else
                    GoTo ConReqErrExit
            End Select
        End If

        Exit Sub

ConReqErrExit:

        ' The error exit clears the address and port and reuses Winsock2_Error, which closes the
        ' listener, clears Etr2StartFlag and listens again.
        ether_msg = ":30"
        Etr2IPAddress = ""
        Etr2Port = ""
        Winsock2_Error(WinSock2, New WinSockEventArgs())

    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick

        ' over_min counts extra minutes to wait: while it is 1 or more, each tick decrements it
        ' and sets a 60000 ms interval. With over_min 2, the first two ticks bring it to 1 and
        ' then 0, and the third tick times out. Clearing IRQ_Flag stops Winsock1_DataArrival from
        ' collecting a late reply.
        If over_min < 1 Then
            time_out = True
            IRQ_Flag = False
            If EVENT_STATUS = 11 Then
                DEV_FUNC.Dev_Timeout()
            End If
            If EVENT_STATUS = 21 Then
                Pro_bin_Send_Timeout()
            End If
            If EVENT_STATUS = 31 Or EVENT_STATUS = 41 Or EVENT_STATUS = 51 Then
                Command_Send3_Timeout()
            End If
            If EVENT_STATUS = 61 Then
                File_bin_Send_Timeout()
            End If
            If EVENT_STATUS = 71 Or EVENT_STATUS = 81 Then
                univ_cmd_exec_Timeout()
            End If
            If EVENT_STATUS = 91 Then
                univ_cmd_exec_Timeout()
            End If
        Else
            over_min = over_min - 1
            Timer1.Interval = 60000
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
        ' Timer2 and Timer3 only set their flags and keep firing each interval; whoever polls a
        ' flag must clear it.
        time_out2 = True
    End Sub

    Private Sub Timer3_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer3.Tick
        time_out3 = True
    End Sub

    Private Sub Timer4_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer4.Tick
        ' The timer disables itself first so it fires once per accept attempt, ending the loop in
        ' Winsock2_ConnectionRequest.
        Timer4.Enabled = False
        Etr2ToutFlag = True
    End Sub


End Class
