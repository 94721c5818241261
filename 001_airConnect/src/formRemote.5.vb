' Exchanges commands and replies with a connected device over a socket, USB or another COM_MODE
' link from the remote form. Para_Get reads a parameter block, fills the parameter structures and
' writes start and end address text to frmMemConfig. Command_Send reads that text to size its
' progress bar, so Para_Get should run first. Command_Send2 types a command one character at a
' time and waits for each echo; any bytes after the echo are left in cmdsend2rcvdata. Command_Send
' and Command_SendA then gather the reply from the link, first adding those leftover bytes, until
' an end marker or a time-out. ln_on_send fills LnCurFold and sets LnOnFlag, which changes what
' Para_Get shows. Errors are passed on through tout_err_msg and command_err.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports libProgrammerUSB
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class formRemote
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once a framed parameter block has been parsed and the device reset succeeds, or
    ''' is skipped because SI_reset_flag is nonzero. Returns False on any receive failure. The frame
    ''' is a 0x1A byte, then 8 hex digits giving the payload length, then the payload.
    ''' </summary>
    Public Function Para_Get() As Boolean
        Dim rtn_status As Boolean
        Dim Memory_send, Memory_send1, HARD_Version As String
        Dim Memory As String
        Dim num_MOJI As Short
        Dim hex_para_data_len As Short
        Dim auto_cursol As Short
        Dim para_data_buf As String
        Dim para_data_start As Short
        Dim para_data_com As String
        Call BufferClear(COM_MODE)
        para_data_buf = ""
        tout_err_msg = ""
        ' Requests the block by sending the single byte 0x1A, and then waits for the same byte to
        ' come back as the start of the frame.
        Call Send(COM_MODE, Chr(&H1A))
        Do
            ' Data before the 0x1A byte is not kept. Each pass reads again until the byte appears,
            ' and the loop condition repeats only while para_data_start is 0.
            rtn_status = Receive(COM_MODE, 1, para_data_buf)
            If Not rtn_status Then Exit Do
            ' Under Option Strict Off the string "&H1A" converts to 26, so this searches for the
            ' same 0x1A byte that was sent.
            para_data_start = InStr(para_data_buf, Chr("&H1A"))
            If para_data_start = 0 Then
            Else
                para_data_com = VB.Right(para_data_buf, Len(para_data_buf) - para_data_start)
                ' The length field needs 8 characters. If fewer followed the marker, only the
                ' missing count is asked for. For example, 3 characters after the marker means 5
                ' more are requested.
                If Len(para_data_com) < 8 Then
                    rtn_status = Receive(COM_MODE, 8 - Len(para_data_com), para_data_buf)
                    If Not rtn_status Then Exit Do
                    para_data_com = para_data_com & para_data_buf
                End If
                ' For example, a field of "00000060" gives 96. The payload is then topped up so it
                ' holds that many characters in total.
                hex_para_data_len = Val("&H" & Mid(para_data_com, 1, 8))
                para_data_com = VB.Right(para_data_com, Len(para_data_com) - 8)
                rtn_status = Receive(COM_MODE, hex_para_data_len - Len(para_data_com), para_data_buf)
                If Not rtn_status Then Exit Do
                para_data_com = para_data_com & para_data_buf
                '親コマンド
                M_ParaChr.s_mcu_first = Mid(para_data_com, 1, 8)
                '装置ハードバージョン
                E_ParaChr.e_hard = Mid(para_data_com, 17, 4)
                '子コマンドバージョン
                E_ParaChr.e_soft = Mid(para_data_com, 21, 4)
                '使用モード(P/D/C)
                Memory = Mid(para_data_com, 25, 1)
                ' Each mode letter is stored as the hex code of its own character: "P" is 0x50,
                ' "D" is 0x44 and "C" is 0x43. Any other letter leaves e_type unchanged.
                If Memory = "P" Then
                    E_ParaChr.e_type = "50"
                End If
                If Memory = "D" Then
                    E_ParaChr.e_type = "44"
                End If
                If Memory = "C" Then
                    E_ParaChr.e_type = "43"
                End If
                '仕向け地コード
                Memory_send = Mid(para_data_com, 26, 1)
                HARD_Version = ""
                num_MOJI = 0
                ' Reads a zero-terminated string starting at position 27, stopping at a NUL
                ' character or at the end of the data. Each character becomes its hex code. For
                ' example, "AB" then NUL gives "4142", which the next loop pads with zeros to 40
                ' characters.
                Do
                    If Mid(para_data_com, 27 + (num_MOJI), 1) = "" OrElse Hex(Asc(Mid(para_data_com, 27 + (num_MOJI), 1))) = "0" Then
                        Exit Do
                    End If
                    If num_MOJI = 0 Then
                        HARD_Version = Hex(Asc(Mid(para_data_com, 27 + (num_MOJI), 1)))
                    Else
                        HARD_Version = HARD_Version & Hex(Asc(Mid(para_data_com, 27 + (num_MOJI), 1)))
                    End If
                    num_MOJI = num_MOJI + 1
                Loop
                For num_MOJI = 1 To 40 - Len(HARD_Version)
                    HARD_Version = HARD_Version & "0"
                Next num_MOJI
                M_ParaChr.s_code = HARD_Version
                '受信部バージョン
                Memory = ""
                Memory_send1 = ""
                num_MOJI = 0
                ' Same scan from position 47, but it also keeps the raw text for display. For
                ' example, "XY" gives "XY" on screen and "5859" padded to 64 characters for
                ' e_c_module.
                Do
                    If Mid(para_data_com, 47 + (num_MOJI), 1) = "" OrElse Hex(Asc(Mid(para_data_com, 47 + (num_MOJI), 1))) = "0" Then
                        Exit Do
                    End If
                    If num_MOJI = 0 Then
                        Memory = Mid(para_data_com, 47 + (num_MOJI), 1)
                        Memory_send1 = Hex(Asc(Mid(para_data_com, 47 + (num_MOJI), 1)))
                    Else
                        Memory = Memory & Mid(para_data_com, 47 + (num_MOJI), 1)
                        Memory_send1 = Memory_send1 & Hex(Asc(Mid(para_data_com, 47 + (num_MOJI), 1)))
                    End If
                    num_MOJI = num_MOJI + 1
                Loop
                For num_MOJI = 1 To 64 - Len(Memory_send1)
                    Memory_send1 = Memory_send1 & "0"
                Next num_MOJI
                C_module.Text = Memory
                E_ParaChr.e_c_module = Memory_send1
                ' When ln_on_send has run, its LnCurFold text replaces the parsed value. The
                ' display text comes from the hex digits before the first "00" pair. For example,
                ' "414200..." stops with auto_cursol at 5, so "4142" is passed to ByteToMoji.
                If LnOnFlag Then
                    E_ParaChr.e_c_module = LnCurFold
                    For auto_cursol = 1 To Len(LnCurFold) - 1
                        If Mid(LnCurFold, auto_cursol, 1) = "0" And Mid(LnCurFold, auto_cursol + 1, 1) = "0" Then Exit For
                    Next auto_cursol
                    C_module.Text = ByteToMoji(VB.Left(LnCurFold, auto_cursol - 1))
                End If
                '出荷先頭アドレス
                M_ParaChr.s_out_first = Mid(para_data_com, 79, 8)
                '出荷最終アドレス
                M_ParaChr.s_out_last = Mid(para_data_com, 87, 8)
                Dim c_module_tmp As ULong

                ' Both shipping addresses are offsets from s_mcu_first. For example, a base of
                ' "00100000" and a first address of "00000200" show "00100200". Right keeps only
                ' the lowest 8 hex digits of the sum.
                c_module_tmp = CULng("&H" & M_ParaChr.s_mcu_first)
                frmMemConfig.F_F5_F.Text = Microsoft.VisualBasic.Right("00000000" & Hex(CULng("&H" & M_ParaChr.s_out_first) + c_module_tmp), 8)
                frmMemConfig.F_F5_L.Text = Microsoft.VisualBasic.Right("00000000" & Hex(CULng("&H" & M_ParaChr.s_out_last) + c_module_tmp), 8)
                com_check_flag = False
                ' OrElse short-circuits, so Reset_ESC is called only when SI_reset_flag is 0.
                If Not SI_reset_flag = 0 OrElse Reset_ESC() Then
                    Para_Get = True
                    Exit Function
                End If
            End If
        Loop While para_data_start = 0
        ' Reached after a receive failure, or when the reset fails after a marker was found. In
        ' that case para_data_start is nonzero, so the loop ends.
        com_check_flag = False
        Para_Get = False
    End Function

    ''' <summary>
    ''' Returns an empty string on success and stores the serial in SerialNo. Otherwise it returns
    ''' error text and clears SerialNo.
    ''' </summary>
    Public Function CF_Serial() As String
        Dim serial_no As String
        If Reset_ESC() Then
            ' Sends two carriage-return-terminated lines and takes the collected reply. An empty
            ' reply means Command_Send failed or timed out, and its message is already in
            ' tout_err_msg.
            serial_no = Command_Send("UAE" & vbCr & "U" & vbCr)
            If Len(serial_no) <= 0 Then
                Reset_ESC()
                CF_Serial = tout_err_msg
                SerialNo = ""
            ElseIf InStr(serial_no, "%") Then
                Reset_ESC()
                CF_Serial = VB.Left(serial_no, InStr(serial_no, "%") - 1)
                SerialNo = ""
            Else
                ' The last three characters of the reply are dropped. For example, an 11-character
                ' reply leaves an 8-character serial.
                SerialNo = VB.Left(serial_no, Len(serial_no) - 3)
                CF_Serial = ""
            End If
        Else
            ' Supplies a default time-out message when Reset_ESC failed without setting one.
            If tout_err_msg = "" Then
                tout_err_msg = "111:AF930 Time Out 01"
            End If
            CF_Serial = tout_err_msg
        End If
    End Function

    ''' <summary>
    ''' Returns 0 on success and 1 on failure. When COM_MODE is 2 it sends nothing, returns 0 and
    ''' only trims LnCurFold.
    ''' </summary>
    Public Function ln_on_send() As Short
        Dim receive_status As Boolean
        Dim max_num1 As Short
        Dim start_num_ln As Short
        ln_on_send = 0
        If COM_MODE <> 2 Then

            ' LnOnFlag is set whatever Command_Send2 returns, so a later Para_Get uses LnCurFold
            ' even after a failed exchange here.
            start_num_ln = Command_Send2("~")
            LnOnFlag = True
            If start_num_ln = 0 Then
                ' The reply is built up to 512 characters. Bytes already read past the echo are
                ' kept and only the rest is requested. For example, 100 leftover characters means
                ' 412 more are asked for.
                If Len(cmdsend2rcvdata) < 512 Then
                    max_num1 = 512 - Len(cmdsend2rcvdata)
                    receive_status = Receive(COM_MODE, max_num1, LnCurFold)
                    If receive_status Then
                        LnCurFold = cmdsend2rcvdata & LnCurFold
                    Else
                        tout_err_msg = "111:AF930 Time Out 00"
                    End If
                Else
                    LnCurFold = cmdsend2rcvdata
                    receive_status = True
                End If
            Else
                receive_status = False
            End If
            If receive_status Then
                ln_on_send = 0
            Else
                ln_on_send = 1
            End If
        End If
        LnCurFold = Trim$(LnCurFold)
    End Function

    ''' <summary>
    ''' Sends a command and returns the whole reply, including its end marker. It returns an empty
    ''' string on time-out, on a failed send or on a runtime error, with the reason left in
    ''' tout_err_msg.
    ''' </summary>
    Public Function Command_Send(ByRef command As String) As String
        Dim receive_data, ch_data As String
        Dim i, i_max, response_size, receive_size As Integer
        Dim Dummydata As String
        Dim wkSize As Integer
        Dim ret_code As UInteger
        Dim rtn_status As Boolean
        Dim rtn As Integer
        Dim buf_data(4096) As Byte
        On Error GoTo command_send_err

        Dummydata = ""
        ' After a "[D]" reply, Dummy_Cmd_Flag sends every call through Dummy_Recv first. If
        ' Dummy_Recv returns False, its "%"-terminated text is used as the result and nothing is
        ' sent. If it returns True, the normal exchange goes ahead.
        If Dummy_Cmd_Flag Then
            If Dummy_Recv(Dummydata) Then
            Else
                If Dummydata = "111:AF930 Time Out 01" & "%" Then
                    Command_Send = ""
                Else
                    Command_Send = Dummydata
                    If command_mode > 0 Then
                        command_err = VB.Left(Dummydata, InStr(Dummydata, "%") - 1)
                    Else
                        MsgBox(VB.Left(Dummydata, InStr(Dummydata, "%") - 1), MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "AF930 ERROR")
                    End If
                    Command_Send = Dummydata
                End If
                tout_err_msg = VB.Left(Dummydata, InStr(Dummydata, "%") - 1)
                Exit Function
            End If
        End If

        Call BufferClear(COM_MODE)
        ' Expected reply length is three characters per address in the frmMemConfig range written
        ' by Para_Get. For example, from "00100000" to "00100200" gives 0x200 × 3 = 1536. The
        ' "&H0" prefix turns empty text into 0.
        response_size = (CInt("&H0" & frmMemConfig.F_F5_L.Text) - CInt("&H0" & frmMemConfig.F_F5_F.Text)) * 3
        receive_size = response_size
        File.ProgressBar1.Value = 0
        receive_data = ""
        ch_data = ""
        ' Command_Send2 reports any failure as 1 and has already set tout_err_msg. This branch
        ' falls through to the error label, where Err.Number is 0, so that message is kept.
        If Command_Send2(command) = 1 Then
        Else
            over_min = Time_Out_Set_Fun - 1
            Timer1.Interval = 60000
            time_out = False
            Timer1.Enabled = True
            ' Polls the link in a loop. DoEvents lets pending form and timer events run, which is
            ' the only way time_out can change during the wait.
            Do
                System.Windows.Forms.Application.DoEvents()
                If time_out Then
                    Timer1.Enabled = False
                    Exit Do
                End If
                ch_data = ""

                If Module1.COM_MODE = 1 Then
                    wkSize = WinSock1(Module1.socket_no).BytesReceived

                    If (1 <= wkSize) Then
                        ' Reads everything waiting on the socket and decodes only the Length bytes
                        ' as Shift_JIS.
                        Call WinSock1(Module1.socket_no).GetData(buf_data, 0, -1)
                        wkSize = WinSock1(Module1.socket_no).Length
                        ch_data = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(buf_data, 0, wkSize)
                    End If

                ElseIf Module1.COM_MODE = 3 Then
                    ret_code = airUSB.USB_ReceiveData(ch_data, 0, receive_size)
                    Select Case ret_code
                        ' Only these two return codes continue the loop. Any other code resets the
                        ' device and ends the call with a "%"-terminated error.
                        Case 0UI, &H1FF30020UI
                        Case Else
                            Call Reset_ESC()
                            If command_mode > 0 Then
                                command_err = "902:USB Communication Error."
                            Else
                                rtn = MsgBox("902:USB Communication Error.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "AF930 ERROR")
                            End If
                            Command_Send = "902:USB Communication Error." & "%"
                            Exit Function
                    End Select

                End If

                ' Bytes that Command_Send2 read past the last echo belong to the reply. They are
                ' placed ahead of the new data once and then cleared.
                If Len(cmdsend2rcvdata) Then
                    ch_data = cmdsend2rcvdata & ch_data
                    cmdsend2rcvdata = ""
                End If

                If Len(ch_data) > 0 Then

                    System.Windows.Forms.Application.DoEvents()
                    Timer1.Enabled = False
                    receive_data = receive_data & ch_data
                    receive_size = Len(receive_data)
                    ' With no usable address range the expected size becomes the first chunk's
                    ' length, so progress shows complete at once.
                    If response_size = 0 Then response_size = receive_size
                    If File_ACT = "FUNC 42" Then
                        ' For example, 768 of 1536 expected characters gives 50. The bar moves
                        ' only when the value rises by more than one point, and it is capped at
                        ' 100.
                        i = Convert.ToInt32(receive_size / response_size * 100)
                        If i_max + 1 < i Then
                            If i > 100 Then
                                File.ProgressBar1.Value = 100
                            Else
                                File.ProgressBar1.Value = i
                            End If
                            i_max = i
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If
                    ' "[C]", "%" or "[D]" anywhere in the reply ends the wait. InStr positions are
                    ' combined with Or, so any nonzero position counts as found.
                    If (InStr(receive_data, "[C]") Or InStr(receive_data, "%") Or InStr(receive_data, "[D]") Or time_out) Then
                        Exit Do
                    End If
                    ' The timer restarts after every chunk, so the limit applies to silence
                    ' between chunks rather than to the whole reply.
                    over_min = Time_Out_Set_Fun - 1
                    Timer1.Interval = 60000
                    time_out = False
                    Timer1.Enabled = True
                    System.Windows.Forms.Application.DoEvents()
                End If
            Loop
            If (InStr(receive_data, "[C]") Or InStr(receive_data, "%") Or InStr(receive_data, "[D]")) Then
                ' After any end marker the device is sent the single byte 0x40.
                rtn_status = Send(COM_MODE, Chr(&H40))
            End If
            If (InStr(receive_data, "[D]")) Then
                Dummy_Cmd_Flag = True
            End If
            Timer1.Enabled = False

            ' USB_SetTimeout gets 1 as its second argument for the final drain, then goes back to
            ' half of TIME_OUT_SEC.
            If COM_MODE = 3 Then
                Call airUSB.USB_SetTimeout(Module1.TIME_OUT_SEC, 1)
            End If
            ' Any data that arrives after the marker is read with a count of 0 and added to the
            ' reply.
            rtn_status = Receive(COM_MODE, 0, ch_data)
            If rtn_status Then
                receive_data = receive_data & ch_data
            End If
            If COM_MODE = 3 Then
                Call airUSB.USB_SetTimeout(Module1.TIME_OUT_SEC, Module1.TIME_OUT_SEC / 2)
            End If
            If time_out Then
                receive_data = ""
                tout_err_msg = "111:AF930 Time Out 01"
            Else
                ' The text before "%" goes to command_err when command_mode is positive, and to a
                ' message box otherwise. The device is then reset, but the full reply is still
                ' returned.
                If InStr(receive_data, "%") Then
                    If command_mode > 0 Then
                        command_err = VB.Left(receive_data, InStr(receive_data, "%") - 1)
                    Else
                        rtn = MsgBox(VB.Left(receive_data, InStr(receive_data, "%") - 1), MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "AF930 ERROR")
                    End If
                    Call Reset_ESC()
                End If
                If File_ACT = "FUNC 42" Then
                    File.ProgressBar1.Value = 100
                End If
                Command_Send = receive_data
                Exit Function
            End If
        End If
command_send_err:
        If Err.Number <> 0 Then tout_err_msg = Err.Description
        Command_Send = ""
    End Function

    ''' <summary>
    ''' Sends data one character at a time and waits for each echo. Returns 0 on success and 1 on
    ''' any failure, with tout_err_msg set. Bytes that follow the last echo are left in
    ''' cmdsend2rcvdata.
    ''' </summary>
    Public Function Command_Send2(ByRef data As String) As Short
        Dim receive_data, index_end As String
        Dim data_num, result As Short
        Dim command_size As Short
        Dim receive_size As Short
        Dim ch_data As String
        Dim rtn_status As Boolean
        receive_data = ""
        If Dummy_Cmd_Flag Then
            If Dummy_Recv(receive_data) Then
            Else
                tout_err_msg = VB.Left(receive_data, InStr(receive_data, "%") - 1)
                Command_Send2 = 1
                Exit Function
            End If
        End If

        Call BufferClear(COM_MODE)
        command_size = Len(data)
        result = 0
        cmdsend2rcvdata = ""
        For data_num = 1 To command_size
            index_end = Mid(data, data_num, 1)
            rtn_status = Send(COM_MODE, index_end)
            ' A carriage return is answered with two characters, so two are requested. Other
            ' characters ask for one.
            If Asc(index_end) = &HD Then
                receive_size = 2
            Else
                receive_size = 1
            End If
            Do
                ch_data = ""
                rtn_status = Receive(COM_MODE, receive_size, ch_data)
                If Not rtn_status Then
                    result = 1
                    GoTo command_send2_exit
                End If
                ' "%" means the device rejected the input. The device is sent 0x40 and the message
                ' is kept for tout_err_msg.
                If InStr(ch_data, "%") Then
                    rtn_status = Send(COM_MODE, Chr(&H40))
                    result = 3
                    receive_data = receive_data & ch_data
                    GoTo command_send2_exit
                End If
                ' A chunk without the echoed character is collected as noise, unless it holds "<",
                ' which marks the command as unsupported.
                If InStr(ch_data, index_end) = 0 Then
                    If InStr(ch_data, "<") Then
                        result = 2
                        GoTo command_send2_exit
                    Else
                        receive_data = receive_data & ch_data
                    End If
                Else
                    ' Keeps whatever followed the echo. For example, a carriage return with
                    ' receive_size 2 and chunk CR LF "AB" has the echo at 1, so Right takes 4 − 1
                    ' − 2 + 1 = 2 characters, "AB".
                    If Len(ch_data) > receive_size Then
                        cmdsend2rcvdata = VB.Right(ch_data, Len(ch_data) - InStr(ch_data, index_end) - receive_size + 1)
                    End If
                    ' Noise collected before the echo is thrown away once the echo arrives.
                    receive_data = ""
                    Exit Do
                End If

            Loop
        Next data_num
command_send2_exit:
        Select Case result
            Case 1
                tout_err_msg = "111:AF930 Time Out 00"
            Case 2
                tout_err_msg = "999:Unspported Command."
            Case 3
                ' Drops the last character of the collected device text.
                tout_err_msg = VB.Left(receive_data, Len(receive_data) - 1)
            Case 0
                GoTo command_send2_exit_ok
        End Select
        ' Codes 1, 2 and 3 all reach here and become 1, so callers only see 0 or 1.
        result = 1
command_send2_exit_ok:
        Command_Send2 = result
    End Function

    ''' <summary>
    ''' Same flow as Command_Send, except the command goes out through Command_Send2A. The same
    ''' shared flags, progress bar, timer and error reporting are used.
    ''' </summary>
    Public Function Command_SendA(ByRef command As String) As String
        Dim receive_data, ch_data As String
        Dim i, i_max, response_size, receive_size As Integer
        Dim Dummydata As String
        Dim wkSize As Integer
        Dim ret_code As UInteger
        Dim rtn_status As Boolean
        Dim rtn As Integer
        Dim buf_data(4096) As Byte
        On Error GoTo command_send_err
        Dummydata = ""
        ' Replays a pending "[D]" response the same way as Command_Send, without touching the
        ' link.
        If Dummy_Cmd_Flag Then
            If Dummy_Recv(Dummydata) Then
            Else
                If Dummydata = "111:AF930 Time Out 01" & "%" Then
                    Command_SendA = ""
                Else
                    Command_SendA = Dummydata
                    If command_mode > 0 Then
                        command_err = VB.Left(Dummydata, InStr(Dummydata, "%") - 1)
                    Else
                        MsgBox(VB.Left(Dummydata, InStr(Dummydata, "%") - 1), MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "AF930 ERROR")
                    End If
                    Command_SendA = Dummydata
                End If
                tout_err_msg = VB.Left(Dummydata, InStr(Dummydata, "%") - 1)
                Exit Function
            End If
        End If

        Call BufferClear(COM_MODE)
        ' Progress is sized from the same frmMemConfig range that Para_Get wrote.
        response_size = (CInt("&H0" & frmMemConfig.F_F5_L.Text) - CInt("&H0" & frmMemConfig.F_F5_F.Text)) * 3
        receive_size = response_size
        File.ProgressBar1.Value = 0
        receive_data = ""
        ch_data = ""
        ' A result of 1 skips the exchange and returns an empty string with tout_err_msg left as
        ' set.
        If Command_Send2A(command) = 1 Then
        Else
            over_min = Time_Out_Set_Fun - 1
            Timer1.Interval = 60000
            time_out = False
            Timer1.Enabled = True
            Do
                System.Windows.Forms.Application.DoEvents()
                If time_out Then
                    Timer1.Enabled = False
                    Exit Do
                End If
                ch_data = ""

                If Module1.COM_MODE = 1 Then
                    wkSize = WinSock1(Module1.socket_no).BytesReceived

                    If (1 <= wkSize) Then
                        Call WinSock1(Module1.socket_no).GetData(buf_data, 0, -1)
                        wkSize = WinSock1(Module1.socket_no).Length
                        ch_data = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(buf_data, 0, wkSize)
                    End If

                ElseIf Module1.COM_MODE = 3 Then
                    ret_code = airUSB.USB_ReceiveData(ch_data, 0, receive_size)
                    Select Case ret_code
                        Case 0UI, &H1FF30020UI
                        Case Else
                            Call Reset_ESC()
                            If command_mode > 0 Then
                                command_err = "902:USB Communication Error."
                            Else
                                rtn = MsgBox("902:USB Communication Error.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "AF930 ERROR")
                            End If
                            Command_SendA = "902:USB Communication Error." & "%"
                            Exit Function
                    End Select

                End If

                ' Leftover bytes from the echo step are placed ahead of the newly received data.
                If Len(cmdsend2rcvdata) Then
                    ch_data = cmdsend2rcvdata & ch_data
                    cmdsend2rcvdata = ""
                End If

                If Len(ch_data) > 0 Then
                    System.Windows.Forms.Application.DoEvents()
                    Timer1.Enabled = False
                    receive_data = receive_data & ch_data
                    receive_size = Len(receive_data)
                    If response_size = 0 Then response_size = receive_size
                    If File_ACT = "FUNC 42" Then
                        i = Convert.ToInt32(receive_size / response_size * 100)
                        If i_max + 1 < i Then
                            If i > 100 Then
                                File.ProgressBar1.Value = 100
                            Else
                                File.ProgressBar1.Value = i
                            End If
                            i_max = i
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If
                    ' Ends the wait on any of the three end markers. Otherwise the one-minute
                    ' timer is restarted below.
                    If (InStr(receive_data, "[C]") Or InStr(receive_data, "%") Or InStr(receive_data, "[D]") Or time_out) Then
                        Exit Do
                    End If
                    over_min = Time_Out_Set_Fun - 1
                    Timer1.Interval = 60000
                    time_out = False
                    Timer1.Enabled = True
                    System.Windows.Forms.Application.DoEvents()
                End If
            Loop
            ' Every marker is followed by the 0x40 byte, and "[D]" also turns on replay for later
            ' calls.
            If (InStr(receive_data, "[C]") Or InStr(receive_data, "%") Or InStr(receive_data, "[D]")) Then
                rtn_status = Send(COM_MODE, Chr(&H40))
            End If
            If (InStr(receive_data, "[D]")) Then
                Dummy_Cmd_Flag = True
            End If
            Timer1.Enabled = False

            If COM_MODE = 3 Then
                Call airUSB.USB_SetTimeout(Module1.TIME_OUT_SEC, 1)
            End If
            ' Final short drain, with the USB timeout lowered and then restored around it.
            rtn_status = Receive(COM_MODE, 0, ch_data)
            If rtn_status Then
                receive_data = receive_data & ch_data
            End If
            If COM_MODE = 3 Then
                Call airUSB.USB_SetTimeout(Module1.TIME_OUT_SEC, Module1.TIME_OUT_SEC / 2)
            End If
            If time_out Then
                receive_data = ""
                tout_err_msg = "111:AF930 Time Out 01"
            Else
                ' Device errors are reported and the device is reset, but the reply is still
                ' returned with its "%".
                If InStr(receive_data, "%") Then
                    If command_mode > 0 Then
                        command_err = VB.Left(receive_data, InStr(receive_data, "%") - 1)
                    Else
                        rtn = MsgBox(VB.Left(receive_data, InStr(receive_data, "%") - 1), MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "AF930 ERROR")
                    End If
                    Call Reset_ESC()
                End If
                If File_ACT = "FUNC 42" Then
                    File.ProgressBar1.Value = 100
                End If
                Command_SendA = receive_data
                Exit Function
            End If
        End If
command_send_err:
        ' Any runtime error's description replaces tout_err_msg, and the result is an empty
        ' string.
        If Err.Number <> 0 Then tout_err_msg = Err.Description
        Command_SendA = ""
    End Function

End Class
