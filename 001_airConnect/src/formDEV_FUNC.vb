' Runs one target action on the connected device and shows its progress in a small dialog. When
' the form is shown it fills the command, step message and caption tables for six modes, takes the
' mode from Remote.Dev_mode and calls Func_Exec. Func_Exec sends the command and polls the socket
' or the USB link, collecting reply text until a completion, dummy or error marker arrives. A
' reply marked CONT pauses the run: DEV_NEXT resumes it by sending a space, and DEV_OK stops it by
' clearing Dev_mode. In socket mode with command_mode outside 30 to 35 the reply is left to the
' event path that Dev_End finishes from IRQ_Data, while Dev_Timeout ends a run on timeout; both
' report through command_err when command_mode is positive and through a message box otherwise.
Option Strict Off
Option Explicit On
Imports libProgrammerUSB
Partial Friend Class formDEV_FUNC
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Mode index copied from Remote.Dev_mode when the form is shown; it selects entries of cmd and
	''' sCap, so a value above 6 is out of range.
	''' </summary>
	Private iMODE As Short
	''' <summary>
	''' Command text per mode, filled in DEV_FUNC_Shown; slot 0 is never set. Each entry holds two
	''' carriage-return-terminated commands: the mode code, then a plain V.
	''' </summary>
	Private cmd(6) As String
	''' <summary>
	''' Step messages indexed by mode and then step, starting at 1; rows hold one to four entries
	''' and the remaining slots stay empty.
	''' </summary>
	Private sMES(6, 5) As String
	''' <summary>
	''' Caption per mode, used as the window title, the DEV_NM label and the name in the finish
	''' message; it is also compared with COPY to decide whether the file path boxes are cleared.
	''' </summary>
	Private sCap(6) As String
	
	''' <summary>
	''' Resumes a run paused on a CONT reply. Both buttons are disabled until the next CONT reply
	''' enables them again. The timeout is rearmed as in Func_Exec, the receive buffer is cleared
	''' and a single space is sent, after which the polling loop that is still running picks up the
	''' next reply. The wait cursor stays until the run ends.
	''' </summary>
	Private Sub Dev_Next_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DEV_NEXT.Click
		On Error Resume Next
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		'DEV ボタンディセーブル
		DEV_NEXT.Enabled = False
		DEV_OK.Enabled = False

		' over_min and the 60000 ms interval are set before time_out is cleared and the timer is
		' enabled; this form never sets time_out to True, it only reads it in the polling loops.
		over_min = Time_Out_Set_Dev - 1 '--- 01/01/06
		Remote.Timer1.Interval = 60000
		'タイムアウトフラグ クリア
		time_out = False
		'AF930再起動用タイマー発動
		Remote.Timer1.Enabled = True
		'データバッファのクリア
		BufferClear(COM_MODE)
		' The buffer is cleared before the space is sent, so bytes left over from the paused reply
		' are not read as part of the next one.
		Send(COM_MODE, " ")
	End Sub
	
	
	''' <summary>
	''' Setting Remote.Dev_mode to 0 is what makes the read loops in Func_Exec and Dev_End stop
	''' waiting; Reset_ESC is sent before the form closes.
	''' </summary>
	Private Sub DEV_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DEV_OK.Click
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		Remote.Dev_mode = 0
		'(1.03)
		Remote.Reset_ESC()
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Close()
	End Sub
	
    ''' <summary>
    ''' Fills the lookup tables on every show and then starts the run directly, so the whole run
    ''' happens inside the Shown event and the dialog stays responsive only through the DoEvents
    ''' calls in the read loops.
    ''' </summary>
    Public Sub DEV_FUNC_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' Chr(&HD) is a carriage return, so mode 2, for example, sends V8, CR, V, CR.
        cmd(1) = "VF" & Chr(&HD) & "V" & Chr(&HD)
        cmd(2) = "V8" & Chr(&HD) & "V" & Chr(&HD)
        cmd(3) = "VC" & Chr(&HD) & "V" & Chr(&HD)
        cmd(4) = "VE" & Chr(&HD) & "V" & Chr(&HD)
        cmd(5) = "V9" & Chr(&HD) & "V" & Chr(&HD)
        cmd(6) = "VD" & Chr(&HD) & "V" & Chr(&HD)

        sMES(1, 1) = "ERASING"
        sMES(1, 2) = "BLANK CHECKING"
        sMES(1, 3) = "PROGRAMMING"
        sMES(1, 4) = "READ CHECKING"

        sMES(2, 1) = "COPYING"
        sMES(2, 2) = "READ CHECKING"

        sMES(3, 1) = "ERASING"
        sMES(3, 2) = "BLANK CHECKING"

        sMES(4, 1) = "READ CHECKING"

        sMES(5, 1) = "BLANK CHECKING"

        sMES(6, 1) = "ERASING"
        sMES(6, 2) = "BLANK CHECKING"
        sMES(6, 3) = "PROGRAMMING"

        sCap(1) = "E.P.R"
        sCap(2) = "COPY"
        sCap(3) = "ERASE"
        sCap(4) = "READ"
        sCap(5) = "BLANK"
        sCap(6) = "PROGRAM"
        ' iMODE must be set before Me.Text and Func_Exec read sCap(iMODE); Dev_mode 3, for
        ' example, gives the caption ERASE and the command VC.
        iMODE = Remote.Dev_mode

        Me.Text = sCap(iMODE)

        'キャプションをセットする
        Func_Exec()
    End Sub

    ''' <summary>
    ''' Reset_ESC must succeed first. A failed reset, or a send result of 1, leaves the outer If
    ''' without Exit Sub and runs straight into the Time_Out block. Otherwise the timer is armed and
    ''' replies collect in sdata until a marker is found: [C] or [D] means done, % without CONT
    ''' means an error whose text is reported, and % with CONT pauses for the user. Because of On
    ''' Error Resume Next, a failing statement is skipped instead of ending the run.
    ''' </summary>
    Sub Func_Exec()
        'Target Action 実行
        On Error Resume Next

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim TimeoutFlg As Short
        Dim usbLen As Integer
        Dim dummy As Short
        Dim rflag As Integer
        Dim sdata As String
        Dim startCount As Short = 1
        Dim retInt As Short
        Dim sumFlag As Short = 0
        sdata = ""
        ' command_sum is shared with other code; it is reset here and on every pass of the loop,
        ' so after the loop it only holds a value parsed in the final pass.
        command_sum = 0 'Command SUM 値
        Dim ret As Boolean
        Dim cmpPos As Short
        Dim fieldCtr As Short
        Dim dstCmp As Short
        Dim PassCount As Short
        Dim sumCtr As Short
        Dim data_ctr As Integer
        Dim dev_mode As String
        dev_mode = ""
        DEV_NM.Text = sCap(iMODE)

        'ESC　キャンセルを　すべてクリアする
        If Remote.Reset_ESC Then
            ' A result of 1 resets ESC and then, with no Exit Sub, reaches the Time_Out block,
            ' which reports tout_err_msg or the default 111 text.
            If Remote.Command_Send2(cmd(iMODE)) = 1 Then
                Remote.Reset_ESC()
            Else
                'Target Action 実行中(1.02)
                over_min = Time_Out_Set_Dev - 1
                Remote.Timer1.Interval = 60000
                'タイムアウトフラグ クリア
                time_out = False
                'AF930再起動用タイマー発動
                Remote.Timer1.Enabled = True
                '(1.03)
                If COM_MODE = 1 And (command_mode < 30 Or command_mode > 35) Then
                    ' Socket mode with command_mode outside 30 to 35 does not poll here. It clears
                    ' IRQ_Data, records the mode in Device_Type, sets EVENT_STATUS to 11, raises
                    ' IRQ_Flag and returns with the timer still running. Dev_End later starts from
                    ' IRQ_Data. For example, COM_MODE 1 with command_mode 0 takes this path, and
                    ' command_mode 32 does not.
                    IRQ_Data = "" 'event read データクリア
                    Device_Type = Remote.Dev_mode
                    EVENT_STATUS = 11
                    IRQ_Flag = True
                    Remote.WinSock1(socket_no).clearArrival()
                    Exit Sub
                End If

                sdata = "" ' 06/19/02
                'AF930チェックスタート
                While True
                    command_sum = 0 'Command SUM 値
                    rflag = 0
                    Dim retData As String
                    ' COM_MODE 1 reads the socket and any other value polls USB. Each read loop
                    ' sleeps Sleep_Time and pumps events, and stops on ] (rflag 1), on % (rflag 2)
                    ' or when Dev_mode drops to 0. sdata is not cleared between passes, so once a
                    ' ] has arrived, each later pass reads at most once before parsing again.
                    If COM_MODE = 1 Then
                        Do
                            Sleep(Sleep_Time) '(1.07)
                            System.Windows.Forms.Application.DoEvents()

                            'モードセレクトがオフだった場合の処理
                            If Remote.Dev_mode = 0 Then
                                Exit Do
                            End If

                            ' time_out is checked before reading, so a timeout skips all parsing
                            ' of any reply that is still pending.
                            If time_out = True Then
                                '(1.01)
                                'AF930再起動用タイマー停止
                                Remote.Timer1.Enabled = False
                                GoTo Time_Out
                            End If

                            ' New data is appended to sdata rather than replacing it, because
                            ' markers are searched in the whole accumulated text and may arrive
                            ' over several reads.
                            If Remote.WinSock1(socket_no).BytesReceived > 0 Then
                                retData = ""
                                Remote.WinSock1(socket_no).GetData(retData, 0, -1)
                                sdata = sdata & retData
                            End If
                            System.Windows.Forms.Application.DoEvents()
                            'AF930が動作中(]のチェック)
                            If InStr(sdata, "]") Then rflag = 1
                            'AF930が動作完了
                            If InStr(sdata, "%") Then rflag = 2
                        Loop While rflag = 0
                    Else
                        Do
                            Sleep(Sleep_Time) '(1.07)
                            System.Windows.Forms.Application.DoEvents()
                            If Remote.Dev_mode = 0 Then Exit Do
                            If time_out = True Then
                                '(1.01)
                                'AF930再起動用タイマー停止
                                Remote.Timer1.Enabled = False
                                GoTo Time_Out
                            End If
                            retData = ""
                            Dim usbRet As UInteger
                            usbRet = airUSB.USB_ReceiveData(retData, 0, usbLen)
                            ' A USB result other than 0 or &H20001020 ends the run with the 902
                            ' message. &H20001020 passes without appending anything and the loop
                            ' polls again; only 0 adds retData to sdata.
                            If usbRet <> 0 And usbRet <> &H20001020UI Then
                                tout_err_msg = "902:USB Communication Error."
                                GoTo Time_Out
                            End If
                            If usbRet = 0 Then
                                sdata = sdata & retData
                            End If
                            System.Windows.Forms.Application.DoEvents()
                            'AF930が動作中(]のチェック)
                            If InStr(sdata, "]") Then rflag = 1
                            'AF930が動作完了
                            If InStr(sdata, "%") Then rflag = 2
                        Loop While rflag = 0
                    End If

                    ' Dev_mode 0 here means it was cleared during the read, for example by DEV_OK.
                    ' The loop is then left without parsing, and because TimeoutFlg is still 0 the
                    ' code after the loop takes the non-error branch.
                    If Remote.Dev_mode Then
                        ' The @ is sent whenever [C], % or [D] is present, before the markers are
                        ' interpreted, so completion, error and CONT replies all get it.
                        If InStr(sdata, "[C]") <> 0 Or InStr(sdata, "%") <> 0 Or InStr(sdata, "[D]") Then
                            'Dummy送信
                            ret = Send(COM_MODE, "@")
                        End If

                        'データー受信
                        dstCmp = InStr(sdata, "[C]")
                        ' InStr returns 0 when the text is absent, so each position also serves as
                        ' a found flag. A [D] sets the shared Dummy_Cmd_Flag and also skips the
                        ' final Reset_ESC.
                        dummy = InStr(sdata, "[D]")
                        fieldCtr = InStr(sdata, "%")
                        If dummy <> 0 Then Dummy_Cmd_Flag = True
                        If dstCmp <> 0 Or fieldCtr <> 0 Or dummy <> 0 Then 'データがコンプリートする
                            'AF930再起動用タイマー停止
                            Remote.Timer1.Enabled = False
                            'Pass Count
                            PassCount = InStr(sdata, "[PASS]")
                            If PassCount Then
                                startCount = startCount + 1
                            End If

                            sumCtr = InStr(sdata, "[SUM")
                            If sumCtr <> 0 Then
                                sumFlag = 1
                                ' [SUM is followed by four hex digits. For [SUM1A2B], Mid from 4
                                ' past the [ gives 1A2B, Val of &H1A2B puts 6699 in command_sum,
                                ' and dev_mode, reused here as text, becomes 00001A2B, padded to
                                ' eight characters like the [WSUM value.
                                command_sum = Val("&H" & Mid(sdata, InStr(sdata, "[SUM") + 4, 4))
                                dev_mode = "0000" & Mid(sdata, InStr(sdata, "[SUM") + 4, 4)
                            End If
                            data_ctr = InStr(sdata, "[WSUM")
                            If data_ctr <> 0 Then
                                sumFlag = 2
                                ' [WSUM carries eight hex digits starting 5 past the [;
                                ' [WSUM0012ABCD] gives the text 0012ABCD. When both markers are
                                ' present, this later parse wins.
                                command_sum = Val("&H" & Mid(sdata, InStr(sdata, "[WSUM") + 5, 8))
                                dev_mode = Mid(sdata, InStr(sdata, "[WSUM") + 5, 8)
                            End If
                            'AF930が動作完了
                            cmpPos = InStr(sdata, "[C]")
                            ' [C] or [D] ends the loop as a success even when % is also present,
                            ' because this test comes before the % checks.
                            If cmpPos <> 0 Or dummy <> 0 Then 'データがコンプリートする
                                Exit While
                            End If

                            fieldCtr = InStr(sdata, "%")
                            ' % without CONT is an error reply. When a SUM, WSUM or PASS marker is
                            ' present, Right keeps all but the first 11, 16 or 8 characters; for
                            ' example, a 20-character sdata with [SUM keeps its last 9 characters.
                            ' The rest becomes the error text.
                            If fieldCtr <> 0 Then
                                If InStr(sdata, "CONT") = 0 Then
                                    If InStr(sdata, "[SUM") Then
                                        sumFlag = 1
                                        sdata = Strings.Right(sdata, Len(sdata) - 11)
                                    End If
                                    If InStr(sdata, "[WSUM") Then
                                        sumFlag = 2
                                        sdata = Strings.Right(sdata, Len(sdata) - 16)
                                    End If
                                    If InStr(sdata, "[PASS]") Then
                                        sdata = Strings.Right(sdata, Len(sdata) - 8)
                                    End If
                                    ' TimeoutFlg 1 is the only error signal read after the loop;
                                    ' every other exit reaches the finish branch.
                                    TimeoutFlg = 1
                                    Exit While
                                End If
                            End If

                            ' At this point % came with CONT. With command_mode above 0 it is
                            ' recorded as error 120 and the loop ends. Otherwise the fields are
                            ' shown, both buttons are enabled, sdata is cleared and the loop goes
                            ' back to reading until DEV_NEXT resumes the device.
                            If fieldCtr <> 0 Then
                                '(1.04)
                                If command_mode > 0 Then
                                    '(1.04)
                                    command_err = "120:Target Action error."
                                    Exit While
                                End If
                                '(1.04)
                                Data_Disp((sdata))

                                DEV_NEXT.Enabled = True
                                DEV_OK.Enabled = True
                                DEV_NEXT.Focus()
                                Me.Cursor = System.Windows.Forms.Cursors.Default
                                sdata = ""
                                'データがフィールド ステータスである.
                                Continue While
                            End If
                        End If

                    Else
                        Exit While
                    End If

                End While

                'スタートフラグリセット /ESC
                Remote.Dev_mode = 0 '20100713
                ' The form is closed before the result is reported, so the message boxes below
                ' appear after the dialog has gone.
                Beep()
                Me.Close()
                If TimeoutFlg = 1 Then
                    '(1.04)
                    If command_mode > 0 Then
                        ' Left drops the last character of the remaining text, so ABC% becomes
                        ' ABC. The text goes to command_err when command_mode is above 0 and to a
                        ' message box otherwise.
                        command_err = Strings.Left(sdata, Len(sdata) - 1)
                    Else
                        Beep()
                        retInt = MsgBox(Strings.Left(sdata, Len(sdata) - 1), MsgBoxStyle.Critical, "AF930 ERR")
                    End If
                    '(1.04)
                Else
                    ' A finished COPY clears the file path boxes on the Remote form and their tool
                    ' tips.
                    If sCap(iMODE) = "COPY" Then
                        'ファイルパスの削除
                        Remote.C_file.Text = ""
                        Remote.ToolTip1.SetToolTip(Remote.C_file, "")
                        Remote.C_File_TargetAction.Text = ""
                        Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, "")
                    End If

                    ' The finish message is only shown when command_mode is 0 or below. A sumFlag
                    ' of 1 or 2 adds the eight-character sum text from dev_mode.
                    If command_mode <= 0 Then
                        If sumFlag Then
                            MsgBox(sCap(iMODE) & " is finished." & Chr(13) & Chr(10) & "SUM = " & dev_mode, MsgBoxStyle.Information, "Target Action")
                        Else
                            MsgBox(sCap(iMODE) & " is finished.", MsgBoxStyle.Information, "Target Action")
                        End If
                    End If
                End If

                'ダミー送信
                If dummy = 0 Then
                    '(1.03)
                    Call Remote.Reset_ESC()
                End If
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If
        End If
        '(1.03)

Time_Out:
        '(1.01)
        If tout_err_msg = "" Then
            ' This block is reached by GoTo on a timeout or USB error, and by falling out of the
            ' outer If. A message already set, such as the 902 USB text, is kept; only an empty
            ' one gets the 111 default.
            tout_err_msg = "111:AF930 Time Out 01"
        End If
        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            Beep()
            retInt = MsgBox(tout_err_msg, MsgBoxStyle.Critical, "AF930 ERR")
        End If
        '(1.03)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the address fields of a CONT reply. It takes six characters after the first [ and,
    ''' when ] lies more than 8 places further on, two-character AF and ROM parts at offsets 8 and
    ''' 10. For example, [123456 ABCD] has [ at 1 and ] at 13, giving 123456, AB and CD. A shorter
    ''' bracket fills only the address. Callers wrap the argument in extra parentheses, so a copy is
    ''' passed even though the parameter is ByRef.
    ''' </summary>
    Sub Data_Disp(ByRef data As String)
        Dim start_sign As Short
        Dim end_sign As Short
        start_sign = InStr(data, "[")
        end_sign = InStr(data, "]")
        If (end_sign - start_sign) > 8 Then
            Dev_adr.Text = Mid(data, start_sign + 1, 6)
            Dev_AF.Text = Mid(data, start_sign + 8, 2)
            Dev_ROM.Text = Mid(data, start_sign + 10, 2)

        Else
            Dev_adr.Text = Mid(data, start_sign + 1, 6)
            Dev_AF.Text = ""
            Dev_ROM.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Finishes a run that Func_Exec handed to the event path. It takes the text saved in IRQ_Data
    ''' and clears that variable. rflag True makes the first pass parse this text without reading;
    ''' later passes read only the socket and do not check time_out. Markers are handled as in
    ''' Func_Exec, but the @ is sent on every pass that gets past the Device_Type test. On both the
    ''' normal end and the error path, EVENT_STATUS 11 moves to 12 when command_mode is above 0 and
    ''' otherwise goes to 0, and command_mode is reset to 0.
    ''' </summary>
    Sub Dev_End()
        On Error GoTo Time_Out
        'Target Action End
        Dim st As Short
        Dim passTotal As Short
        Dim dummy As Short
        Dim rflag As Boolean
        Dim readFlag As Integer
        Dim buffer As String
        buffer = IRQ_Data
        IRQ_Data = ""

        'AF930チェックスタート
        rflag = True
        Dim retInt As Short
        Dim sumFlag As Short = 0
        Dim ret As Boolean
        Dim cmpPos As Short
        Dim fieldCtr As Short
        Dim saddr As Short
        Dim PassCount As Short
        Dim sumCtr As Short
        Dim data_ctr As Integer
        Dim dev_mode As String
        dev_mode = ""
        Const TRUE_MODE = 1
        Const FALSE_MODE = 0

        While True
            command_sum = 0 'Command SUM 値
            readFlag = FALSE_MODE
            Dim retData As String
            If Not rflag Then
                Do
                    Sleep(Sleep_Time) '(1.07)
                    System.Windows.Forms.Application.DoEvents()
                    If Remote.Dev_mode = FALSE_MODE Then
                        Device_Type = Remote.Dev_mode
                        Exit Do
                    End If

                    If Remote.WinSock1(socket_no).BytesReceived > 0 Then
                        retData = ""
                        Remote.WinSock1(socket_no).GetData(retData, 0, -1)
                        buffer = buffer & retData
                    End If
                    System.Windows.Forms.Application.DoEvents()
                    'AF930が動作中(]のチェック)
                    If InStr(buffer, "]") Then readFlag = TRUE_MODE
                    'AF930が動作完了
                    If InStr(buffer, "%") Then readFlag = 2
                Loop While readFlag = FALSE_MODE

            End If

            ' Device_Type holds the mode recorded by Func_Exec and is set to 0 when Dev_mode is
            ' cleared during a read. A 0 leaves the loop before the @ is sent and takes the
            ' non-error end path.
            If Device_Type = 0 Then Exit While

            'Dummy送信
            ret = Send(COM_MODE, "@")
            saddr = InStr(buffer, "[C]")
            dummy = InStr(buffer, "[D]")
            fieldCtr = InStr(buffer, "%")
            If dummy <> 0 Then Dummy_Cmd_Flag = True
            If saddr <> 0 Or fieldCtr <> 0 Or dummy <> 0 Then 'データがフィールド ステータスである.

                '    Pass Count
                PassCount = InStr(buffer, "[PASS]")
                If PassCount Then
                    passTotal = passTotal + 1
                End If


                sumCtr = InStr(buffer, "[SUM")
                If sumCtr <> 0 Then
                    sumFlag = 1
                    command_sum = Val("&H" & Mid(buffer, InStr(buffer, "[SUM") + 4, 4))
                    dev_mode = "0000" & Mid(buffer, InStr(buffer, "[SUM") + 4, 4)
                End If
                data_ctr = InStr(buffer, "[WSUM")
                If data_ctr <> 0 Then
                    sumFlag = 2
                    command_sum = Val("&H" & Mid(buffer, InStr(buffer, "[WSUM") + 5, 8))
                    dev_mode = Mid(buffer, InStr(buffer, "[WSUM") + 5, 8)
                End If

                cmpPos = InStr(buffer, "[C]")
                If cmpPos <> 0 Or dummy <> 0 Then 'データがコンプリートする
                    Exit While
                End If

                fieldCtr = InStr(buffer, "%")
                If fieldCtr <> 0 Then
                    ' CONT decides the branch. Without it the reply is an error: it is trimmed as
                    ' in Func_Exec and marked with st = 1. With it, the code either records error
                    ' 120 or shows the fields and waits, clearing buffer and setting rflag to
                    ' False so the next pass reads.
                    If InStr(buffer, "CONT") = 0 Then
                        If InStr(buffer, "[SUM") Then
                            sumFlag = 1
                            buffer = Strings.Right(buffer, Len(buffer) - 11)
                        End If
                        If InStr(buffer, "[WSUM") Then
                            sumFlag = 2
                            buffer = Strings.Right(buffer, Len(buffer) - 16)
                        End If
                        If InStr(buffer, "[PASS]") Then
                            buffer = Strings.Right(buffer, Len(buffer) - 8)
                        End If
                        st = 1
                    Else
                        '(1.04)
                        If command_mode > 0 Then
                            ' Only command_err is set here; st stays 0, so the Exit While after
                            ' this block leads to the non-error end path.
                            command_err = "120:Target Action error."
                        Else
                            Data_Disp((buffer))
                            DEV_NEXT.Enabled = True
                            DEV_OK.Enabled = True
                            DEV_NEXT.Focus()
                            Me.Cursor = System.Windows.Forms.Cursors.Default
                            buffer = ""
                            rflag = False
                            Continue While
                        End If
                        '(1.04)
                    End If
                End If

                Exit While
            Else
                ' Text without [C], % or [D] is discarded and the next pass reads fresh data;
                ' Func_Exec instead keeps accumulating it.
                buffer = ""
                rflag = False
            End If
        End While

        'スタートフラグリセット /ESC
        '(1.04)
        Remote.Dev_mode = 0
        Beep()
        Me.Close()

        If st = 1 Then
            '(1.04)
            If command_mode > 0 Then
                ' st 1 marks an error reply; its text minus the last character goes to command_err
                ' or to a message box, as in Func_Exec.
                command_err = Strings.Left(buffer, Len(buffer) - 1)
            Else
                Beep()
                retInt = MsgBox(Strings.Left(buffer, Len(buffer) - 1), MsgBoxStyle.Critical, "AF930 ERR")

            End If
            '(1.04)
        Else
            If sCap(iMODE) = "COPY" Then
                'ファイルパスの削除
                Remote.C_file.Text = ""
                Remote.ToolTip1.SetToolTip(Remote.C_file, "")
                Remote.C_File_TargetAction.Text = ""
                Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, "")
            End If
            If command_mode <= 0 Then
                If sumFlag Then
                    MsgBox(sCap(iMODE) & " is finished." & Chr(13) & Chr(10) & "SUM = " & dev_mode, MsgBoxStyle.Information, "Target Action")
                Else
                    MsgBox(sCap(iMODE) & " is finished.", MsgBoxStyle.Information, "Target Action")
                End If
            End If
        End If

        'ダミー送信
        If dummy = 0 Then
            Call Remote.Reset_ESC()
        End If
        Me.Cursor = System.Windows.Forms.Cursors.Default
        '(1.03)
        If command_mode > 0 Then
            ' Only a status of 11, set when Func_Exec handed the run over, advances to 12; when
            ' command_mode is 0 or below the status returns to 0.
            If EVENT_STATUS = 11 Then
                EVENT_STATUS = 12
            End If
        Else
            EVENT_STATUS = 0
        End If
        command_mode = 0
        '(1.03)
        Exit Sub

' On Error GoTo sends any runtime error in Dev_End here. It is reported with tout_err_msg, or with
' the 111 default when that is empty, and gets the same EVENT_STATUS and command_mode clean-up as
' the normal end.
Time_Out:
        '(1.01)
        If tout_err_msg = "" Then
            tout_err_msg = "111:AF930 Time Out 01"
        End If
        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            Beep()
            retInt = MsgBox(tout_err_msg, MsgBoxStyle.Critical, "AF930 ERR")
        End If
        '(1.03)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        '(1.03)
        If command_mode > 0 Then
            If EVENT_STATUS = 11 Then
                EVENT_STATUS = 12
            End If
        Else
            EVENT_STATUS = 0
        End If
        '(1.03)
        command_mode = 0
        '(1.03)
        Me.Close()
        '(1.03)
    End Sub

    ''' <summary>
    ''' Ends a run on timeout. Timer1 is stopped first and tout_err_msg is always replaced with the
    ''' 111 message. IRQ_Data is cleared, so a later Dev_End will not parse old event text.
    ''' EVENT_STATUS is updated as in Dev_End, and the form is closed.
    ''' </summary>
    Sub Dev_Timeout()
        Remote.Timer1.Enabled = False

        '(1.01)
        tout_err_msg = "111:AF930 Time Out 01"
        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            Beep()
            Dim retInt As Integer
            retInt = MsgBox(tout_err_msg, MsgBoxStyle.Critical, "AF930 ERR")
        End If
        '(1.03)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        IRQ_Data = "" 'event read データクリア
        '(1.03)
        If command_mode > 0 Then
            If EVENT_STATUS = 11 Then
                EVENT_STATUS = 12
            End If
        Else
            EVENT_STATUS = 0
        End If
        '(1.03)
        command_mode = 0
        '(1.03)
        Me.Close()
    End Sub
End Class
