' Sends a binary file to a device over either a WinSock connection (COM_MODE 1) or the airUSB
' interface, in three variants that share one pattern. Each variant sends a short command through
' Command_Send2 and then a header from Header_Make, and streams the file in blocks while updating
' File.ProgressBar1. Between blocks it watches incoming text for a "%" error marker and then waits
' for a closing "]" or "%" under Timer1. The routines share the form-level flags time_out,
' winsock_complete, command_mode, command_err and tout_err_msg, and all of them use file number 1.
' Errors go to a dialog, or only to command_err when command_mode is above zero.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class formRemote
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	'UPGRADE_NOTE: WinSock1 は、Form ではデフォルトのインスタンスを持たないので宣言されました。新しいインスタンスを作成するには、宣言をインスタンス名で変更してください。"'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A6EF05A5-2634-4B94-B020-BAF80ED459E2"'
#End Region 

    ''' <summary>
    ''' Streams the file named by data and then blocks, pumping events, until the device answers or
    ''' Timer1 times out; data2 selects between the "U47" and "U48" start commands, and any runtime
    ''' error jumps to the report at L3.
    ''' </summary>
    Public Sub Pro_bin_Send(ByRef data As String, ByRef data2 As Short)


        'バイナリファイルのデータ送信

        On Error GoTo L3
        Dim buf As String
        buf = ""

        Dim s As Integer
        Dim char_buf As String
        Dim ilen, blk_size, blen_data As Integer
        Dim buf_data As Byte()
        Dim cmd As String
        Dim wk_cnt As Short
        Dim SndCount As Integer
        Dim res As Boolean
        Dim rec_data As String
        Dim src_cnt As Integer
        Dim ret As Integer
        Dim usb_ret As UInteger
        rec_data = ""
        'ヘッダー送信
        If data2 = 0 Then
            ' In both branches a Command_Send2 result of 1 resets the device and ends in the error
            ' report, and any other result continues to the header and data transfer at L0.
            If Command_Send2("U47" & vbCr & "U" & vbCr) <> 1 Then GoTo L0
            Reset_ESC()
            GoTo L3
        Else
            If Command_Send2("U48" & vbCr & "U" & vbCr) = 1 Then
                Reset_ESC()
                GoTo L3
            End If
        End If
L0:
        ilen = FileLen(data)
        cmd = Header_Make(data, buf)
        If Not Send(COM_MODE, cmd) Then GoTo L3
        File.ProgressBar1.Value = 0
        s = 0
        char_buf = ""
        ' WinSock sends 1024-byte blocks, and the USB path sends 32768-byte blocks.
        If COM_MODE = 1 Then
            blk_size = 1024
        Else
            blk_size = 32768
        End If
        blen_data = ilen
        ReDim buf_data(blk_size - 1)
        FileOpen(1, data, OpenMode.Binary, OpenAccess.Read)
        Do Until EOF(1)
            ' src_cnt counts bytes queued so far and blen_data counts bytes left; for example, a
            ' 2500-byte file over WinSock gives blocks of 1024, 1024 and 452, and the buffer
            ' shrinks to 452 before the last FileGet.
            If blen_data > blk_size Then
                src_cnt = src_cnt + blk_size
                blen_data = blen_data - blk_size
            Else
                If blen_data = 0 Then
                    Exit Do '2005/8/25追加
                End If
                src_cnt = src_cnt + blen_data
                ReDim buf_data(blen_data - 1)
                blen_data = 0
            End If

            ' In Binary mode FileGet fills exactly buf_data's current length, which is why the
            ' array is resized before the final short block.
            FileGet(1, buf_data)
            System.Windows.Forms.Application.DoEvents()

            ' Before each WinSock block, any text that has already arrived is appended to char_buf
            ' so that a device error can stop the transfer early.
            If COM_MODE = 1 Then
                rec_data = ""
                Call Receive(COM_MODE, 0, rec_data)
                If VB.Len(rec_data) > 0 Then
                    char_buf = char_buf & rec_data
                    wk_cnt = InStr(char_buf, "%")
                    If wk_cnt <> 0 Then
                        res = Send(COM_MODE, "@") '20091215と20090910確認してベックアモードの時はエラーで、通常の時　common エラーかとNo113をチェック
                        If command_mode > 0 Then
                            ' Everything before the first "%" becomes the error text, so a reply
                            ' such as "E12%" yields "E12".
                            command_err = VB.Left(char_buf, InStr(char_buf, "%") - 1)
                        Else
                            Beep()
                            Ret = MsgBox(VB.Left(char_buf, InStr(char_buf, "%") - 1), MsgBoxStyle.Critical, "AF930 ERR")
                            command_err = VB.Left(char_buf, InStr(char_buf, "%") - 1)
                        End If
                        FileClose(1)
                        Reset_ESC()
                        Exit Sub
                    End If
                End If
            End If

            If COM_MODE = 1 Then
                ' Both time_out and winsock_complete are cleared before SendData, so only a
                ' completion or timeout raised after this send can end the wait loop below.
                over_min = Time_Out_Set_Fun - 1
                Timer1.Interval = 60000
                time_out = False
                Timer1.Enabled = True

                winsock_complete = False
                WinSock1(socket_no).SendData(buf_data)

                Do
                    If winsock_complete Or time_out Then
                        Timer1.Enabled = False
                        Exit Do
                    End If
                    ' DoEvents lets the event handlers that set winsock_complete or time_out run,
                    ' because nothing else in this loop changes them.
                    System.Windows.Forms.Application.DoEvents()
                Loop
                If time_out Then
                    FileClose(1)
                    tout_err_msg = "111:AF930 Time Out 01"
                    GoTo L3
                End If
            Else
                ' A 3000 ms timeout applies only to the block send, and the normal TIME_OUT_SEC
                ' setting is restored right after it.
                Call airUSB.USB_SetTimeout(3000, 1)
                'データを送信する
                usb_ret = airUSB.USB_SendDataB(buf_data, UBound(buf_data) + 1, SndCount)
                Call airUSB.USB_SetTimeout(TIME_OUT_SEC, TIME_OUT_SEC / 2)
                ' For this specific return code the device's reply is read; if it holds "%", it
                ' becomes char_buf and the loop ends so that the final stage reports it, and
                ' otherwise the transfer fails as a timeout.
                If usb_ret = 536875041UI Then
                    rec_data = ""
                    Call airUSB.USB_ReceiveData(rec_data, 0, SndCount)
                    If InStr(rec_data, "%") <> 0 Then
                        char_buf = rec_data
                        Exit Do
                    Else
                        '一旦クローズする
                        FileClose(1)
                        tout_err_msg = "111:AF930 Time Out 01"
                        GoTo L3
                    End If
                ElseIf usb_ret <> 0 Then
                    FileClose(1)
                    tout_err_msg = "902:USB Communication Error."
                    GoTo L3
                End If
            End If
L1:
            ' The bar moves only when src_cnt has advanced past the last shown count; with the
            ' 2500-byte example, CInt gives 41, 82 and then 100 percent.
            If s + 1 < src_cnt Then
                File.ProgressBar1.Value = CInt(src_cnt / ilen * 100)
                s = src_cnt
            End If

        Loop

        FileClose(1)
        ' After the last block the code waits for the device's verdict, and DoEvents keeps the
        ' form responsive while it waits.
        over_min = Time_Out_Set_Fun - 1
        Timer1.Interval = 60000 '2003/3

        time_out = False
        Timer1.Enabled = True
        Do
            System.Windows.Forms.Application.DoEvents()
            ' The InStr results are combined with Or as integers, so any non-zero position counts
            ' as found.
            If InStr(char_buf, "]") Or InStr(char_buf, "%") Or time_out Then
                Timer1.Enabled = False
                Exit Do
            End If

            ' Each received fragment restarts Timer1, so the timeout counts from the last data
            ' received and not from the end of sending.
            If Receive(COM_MODE, 1, rec_data) Then
                Timer1.Enabled = False
                char_buf = char_buf & rec_data
                over_min = Time_Out_Set_Fun - 1
                Timer1.Interval = 60000 '2003/3
                time_out = False
                Timer1.Enabled = True

            End If
        Loop

        ' "@" is sent whenever either end marker arrived, whether or not the reply was an error.
        If InStr(char_buf, "]") Or InStr(char_buf, "%") Then res = Send(COM_MODE, "@")
        ' A "[D]" anywhere in the reply sets Dummy_Cmd_Flag for other code to act on.
        If InStr(char_buf, "[D]") Then Dummy_Cmd_Flag = True
        Timer1.Enabled = False
        If time_out Then
            tout_err_msg = "111:AF930 Time Out 01"
        Else
            If InStr(char_buf, "%") Then
                If command_mode > 0 Then
                    command_err = VB.Left(char_buf, InStr(char_buf, "%") - 1)
                Else
                    Beep()
                    Ret = MsgBox(VB.Left(char_buf, InStr(char_buf, "%") - 1), MsgBoxStyle.Critical, "AF930 ERR")
                    command_err = VB.Left(char_buf, InStr(char_buf, "%") - 1)
                End If

                ' The device is reset after a 500 ms pause, and only on an error reply.
                Sleep(500)
                Reset_ESC()
            End If
            Exit Sub
        End If
' This is the common failure path for a rejected start command, a failed header send, a timeout, a
' USB error or a runtime error; tout_err_msg falls back to the timeout text when it is empty.
L3:
        FileClose(1)
        If tout_err_msg = "" Then tout_err_msg = "111:AF930 Time Out 01"
        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            Ret = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "AF930 ERROR")
            command_err = tout_err_msg
        End If
    End Sub
    ''' <summary>
    ''' Works like Pro_bin_Send but always uses WinSock with 1024-byte blocks, and it returns once
    ''' the data is sent instead of waiting for the reply. It returns 1 on success and 0 on failure
    ''' or an early device error.
    ''' </summary>
    Public Function Pro_bin_Send_start(ByRef data As String, ByRef data2 As Short) As Short


        'バイナリファイルのデータ送信

        On Error GoTo L2
        Dim buf As String
        buf = ""

        Dim s As Integer
        Dim char_buf As String
        Dim ilen, blen_data As Integer
        Dim buf_data As Byte()
        Dim cmd As String
        Dim wk_cnt As Short
        Dim res As Boolean
        Dim rec_data As String
        Dim src_cnt As Integer
        Dim ret As Integer
        rec_data = ""
        If data2 = 0 Then
            If Command_Send2("U47" & vbCr & "U" & vbCr) <> 1 Then GoTo L0
            Reset_ESC()
            GoTo L2
        Else
            If Command_Send2("U48" & vbCr & "U" & vbCr) = 1 Then
                Reset_ESC()
                GoTo L2
            End If
        End If
L0:
        ilen = FileLen(data)
        cmd = Header_Make(data, buf)
        If Not Send(COM_MODE, cmd) Then GoTo L2
        File.ProgressBar1.Value = 0
        s = 0
        char_buf = ""

        blen_data = ilen
        ReDim buf_data(1024 - 1)
        FileOpen(1, data, OpenMode.Binary, OpenAccess.Read)
        Do Until EOF(1)
            If blen_data > 1024 Then
                src_cnt = src_cnt + 1024
                blen_data = blen_data - 1024
            Else
                If blen_data = 0 Then
                    Exit Do '2005/8/25追加
                End If
                src_cnt = src_cnt + blen_data
                ReDim buf_data(blen_data - 1)
                blen_data = 0
            End If

            FileGet(1, buf_data)
            System.Windows.Forms.Application.DoEvents()

            ' Unlike Pro_bin_Send, this variant polls Receive on every block without checking
            ' COM_MODE.
            Call Receive(COM_MODE, 0, rec_data)
            If VB.Len(rec_data) > 0 Then
                char_buf = char_buf & rec_data
                wk_cnt = InStr(char_buf, "%")
                If wk_cnt <> 0 Then
                    res = Send(COM_MODE, "@") '20091215と20090910確認してベックアモードの時はエラーで、通常の時　common エラーかとNo113をチェック
                    If command_mode > 0 Then
                        command_err = VB.Left(char_buf, InStr(char_buf, "%") - 1)
                    Else
                        Beep()
                        Ret = MsgBox(VB.Left(char_buf, InStr(char_buf, "%") - 1), MsgBoxStyle.Critical, "AF930 ERR")
                        command_err = VB.Left(char_buf, InStr(char_buf, "%") - 1)
                    End If
                    FileClose(1)
                    Reset_ESC()
                    ' Leaving here without assigning a value returns 0, the same as the failure
                    ' path.
                    Exit Function
                End If
            End If

            over_min = Time_Out_Set_Fun - 1
            Timer1.Interval = 60000 '2003/3

            time_out = False
            Timer1.Enabled = True
            winsock_complete = False
            WinSock1(socket_no).SendData(buf_data)

            Do
                If winsock_complete Or time_out Then
                    Timer1.Enabled = False
                    Exit Do
                End If
                System.Windows.Forms.Application.DoEvents()
            Loop
            If time_out Then
                FileClose(1)
                tout_err_msg = "111:AF930 Time Out 01"
                GoTo L2
            End If

            If s + 1 < src_cnt Then
                File.ProgressBar1.Value = CInt(src_cnt / ilen * 100)
                s = src_cnt
            End If
        Loop

        FileClose(1)
        ' Timer1 is restarted and left running, so the timeout keeps counting for whatever code
        ' collects the reply.
        over_min = Time_Out_Set_Fun - 1
        Timer1.Interval = 60000 '2003/3

        time_out = False
        Timer1.Enabled = True

        '巨大データ転送に備え

        IRQ_Data = ""
        ' IRQ_Data is emptied and IRQ_Flag is set before clearArrival is called on the Remote
        ' form's socket, so that later incoming data is gathered through those fields.
        IRQ_Flag = True
        Remote.WinSock1(socket_no).clearArrival()
        Pro_bin_Send_start = 1
        Exit Function
L2:
        FileClose(1)
        If tout_err_msg = "" Then tout_err_msg = "111:AF930 Time Out 01"
        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            Ret = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "AF930 ERROR")
            command_err = tout_err_msg
        End If
        ' False converts to 0 for the Short return value.
        Pro_bin_Send_start = False
    End Function
    ''' <summary>
    ''' Sends a file meant for EEPROM writing, then reads two bytes near the file's end, waits for
    ''' the device's verdict and reruns the communication test on success.
    ''' </summary>
    Public Sub Cm_Bin_Send(ByRef data As String)

        'バイナリファイルのデータ送信(EEPROMへの書き込み用)

        Dim char_buf2(15) As Byte
        On Error GoTo L2
        Dim buf_data As Byte()
        Dim ilen, blk_size, blen_data As Integer
        Dim s As String
        Dim buf As String
        buf = ""
        Dim char_buf As String
        Dim s_pos As Integer
        Dim wk_cnt As Short
        Dim ans As Short
        Dim ret As Integer
        Dim usb_ret As UInteger
        Dim cmd As String
        Dim SndCount, src_cnt As Integer
        Dim res As Boolean
        Dim rec_data As String
        ' The device must reset cleanly first, because a Reset_ESC result of 0 goes straight to
        ' the error report.
        If Reset_ESC() = 0 Then GoTo L2
        ' A result of 1 from "U46" resets the device and falls through End If into the L2 error
        ' report.
        If Command_Send2("U46" & vbCr & "U" & vbCr) = 1 Then
            Reset_ESC()
        Else
            ilen = FileLen(data)
            cmd = Header_Make(data, buf)
            If Not Send(COM_MODE, cmd) Then GoTo L2
            File.ProgressBar1.Value = 0
            s_pos = 0
            char_buf = ""
            s = ""
            rec_data = ""
            If COM_MODE = 1 Then
                blk_size = 1024
            Else
                blk_size = 32768
            End If

            ReDim buf_data(blk_size - 1)
            blen_data = ilen
            FileOpen(1, data, OpenMode.Binary, OpenAccess.Read)
            Do Until EOF(1)
                If blen_data > blk_size Then
                    src_cnt = src_cnt + blk_size
                    blen_data = blen_data - blk_size
                Else
                    If blen_data = 0 Then
                        Exit Do '2005/8/25追加
                    End If
                    src_cnt = src_cnt + blen_data
                    ReDim buf_data(blen_data - 1)
                    blen_data = 0
                End If

                FileGet(1, buf_data)
                System.Windows.Forms.Application.DoEvents()
                If COM_MODE = 1 Then
                    rec_data = ""
                    Call Receive(COM_MODE, 0, rec_data)
                    If VB.Len(rec_data) > 0 Then
                        char_buf = char_buf & rec_data
                        wk_cnt = InStr(char_buf, "%")
                        If wk_cnt <> 0 Then
                            res = Send(COM_MODE, "@") '20091216 四位数に対応
                            If command_mode > 0 Then
                                command_err = VB.Left(char_buf, InStr(char_buf, "%") - 1)
                            Else
                                Beep()
                                ans = MsgBox(VB.Left(char_buf, InStr(char_buf, "%") - 1), MsgBoxStyle.Critical, "AF930 ERR")
                                command_err = VB.Left(char_buf, InStr(char_buf, "%") - 1)
                            End If
                            FileClose(1)
                            Reset_ESC()
                            Exit Sub
                        End If
                    End If
                End If

                If COM_MODE = 1 Then
                    over_min = Time_Out_Set_Fun - 1
                    Timer1.Interval = 60000 '2003/3

                    time_out = False
                    Timer1.Enabled = True

                    winsock_complete = False
                    WinSock1(socket_no).SendData(buf_data)

                    Do
                        If winsock_complete Or time_out Then
                            Timer1.Enabled = False
                            Exit Do

                        End If
                        System.Windows.Forms.Application.DoEvents()
                    Loop
                    If time_out Then
                        FileClose(1)
                        tout_err_msg = "111:AF930 Time Out 01"
                        GoTo L2
                    End If
                Else
                    airUSB.USB_SetTimeout(3000, 1)
                    'データを送信する
                    usb_ret = airUSB.USB_SendDataB(buf_data, UBound(buf_data) + 1, SndCount)
                    airUSB.USB_SetTimeout(TIME_OUT_SEC, TIME_OUT_SEC / 2)

                    If usb_ret = 536875041UI Then
                        rec_data = ""
                        airUSB.USB_ReceiveData(rec_data, 0, SndCount)
                        If InStr(rec_data, "%") <> 0 Then
                            char_buf = rec_data
                            Exit Do
                        Else
                            FileClose(1)
                            tout_err_msg = "111:AF930 Time Out 01"
                            GoTo L2
                        End If
                    ElseIf usb_ret <> 0 Then
                        FileClose(1)
                        tout_err_msg = "902:USB Communication Error."
                        GoTo L2
                    End If
                End If
L0:
                If s_pos + 1 < src_cnt Then
                    File.ProgressBar1.Value = CInt(src_cnt / ilen * 100)
                    s_pos = src_cnt
                End If

            Loop

            ' CInt("&HFFFD") is 65533, so 16 bytes are read from that 1-based position in the file
            ' before it is closed.
            FileGet(1, char_buf2, CInt("&HFFFD"))
            FileClose(1)

            over_min = Time_Out_Set_Fun - 1
            Timer1.Interval = 60000 '2003/3

            time_out = False
            Timer1.Enabled = True

            Do
                System.Windows.Forms.Application.DoEvents()
                ' Receive is given a freshly emptied rec_data on each pass, so a fragment is
                ' appended to char_buf only once.
                If InStr(char_buf, "]") Or InStr(char_buf, "%") Or time_out Then
                    Timer1.Enabled = False
                    Exit Do
                End If
                rec_data = ""
                If Receive(COM_MODE, 1, rec_data) Then
                    Timer1.Enabled = False
                    char_buf = char_buf & rec_data
                    over_min = Time_Out_Set_Fun - 1
                    Timer1.Interval = 60000 '2003/3

                    time_out = False
                    Timer1.Enabled = True
                End If
            Loop
            Timer1.Enabled = False

            If InStr(char_buf, "]") Or InStr(char_buf, "%") Then res = Send(COM_MODE, "@")
            ' The pause depends on Val of e_hard read as hex; for example, "1200" gives 4608,
            ' which is at most 4625, so the pause is 2200 ms. Values from 4626 to 4688 get 1200
            ' ms, and higher values get no pause.
            If Val("&H" + E_ParaChr.e_hard) <= 4625 Then
                Sleep(2200)
            ElseIf Val("&H" + E_ParaChr.e_hard) < 4689 Then
                Sleep(1200)
            End If
            If InStr(char_buf, "[D]") Then Dummy_Cmd_Flag = True
            If time_out Then
                tout_err_msg = "111:AF930 Time Out 01"
            Else
                If InStr(char_buf, "%") Then
                    If command_mode > 0 Then
                        command_err = VB.Left(char_buf, InStr(char_buf, "%") - 1)
                    Else
                        Beep()
                        ans = MsgBox(VB.Left(char_buf, InStr(char_buf, "%") - 1), MsgBoxStyle.Critical, "AF930 ERR")
                    End If

                    Reset_ESC()
                    Exit Sub
                Else
                    ' Formats the first two trailer bytes as hex joined by a dot, so bytes 1 and
                    ' 10 give "1.A".
                    s = Hex(char_buf2(0)) & "." & Hex(char_buf2(1))
                    command_mode = 0
                    ' On success command_mode is forced to 0 and the Comm_Test button handler runs
                    ' directly.
                    Comm_Test_Click(Comm_Test, New System.EventArgs())
                    Exit Sub
                End If
            End If

        End If
' Any failure reaches this point, including a rejected "U46"; when command_mode is above zero the
' message goes only to command_err, and otherwise it is only shown in a dialog.
L2:
        FileClose(1)
        If tout_err_msg = "" Then tout_err_msg = "111:AF930 Time Out 01"
        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            ret = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "AF930 ERROR")
        End If
    End Sub


End Class
