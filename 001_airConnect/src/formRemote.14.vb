' These routines send a command file name and a result file name to the AF930 over a socket or
' USB, wait for a reply that ends in "[C]", "[D]" or "%", and split any reply data into two option
' strings. univ_cmd_exec checks the names and sends the request. On the socket path, when
' command_mode is not 255, it returns at once, and univ_cmd_exec_END later parses IRQ_Data;
' univ_cmd_exec_Timeout does the same cleanup when the wait expires. Both tails reset the device,
' clear buffers, move EVENT_STATUS on, zero command_mode and re-enable the univ_cmd controls.
' new_univ_cmd_exec instead runs the command list files that search_univ_file finds, one after
' another.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class formRemote
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Returns True on success. opt1 and opt2 carry options in and carry reply data out, and both
    ''' are emptied on any failure. Univ_Mode selects the request form and can be rewritten to 0
    ''' here.
    ''' </summary>
    Function univ_cmd_exec(ByRef cmd_file As String, ByRef res_file As String, ByRef opt1 As String, ByRef opt2 As String, ByRef Univ_Mode As Short) As Boolean
        Dim L As Integer
        Dim response As String
        ' Cleared first so univ_cmd_exec_END only parses options when this call reaches the socket
        ' branch and stores the mode there.
        UNIV_Univ_mode = 0
		Dim Err_Flag, RES_option1_pos_End As Short
		Dim irq_scan_pos, RES_option1_pos As Short
		Dim OK_No_Flag As Boolean
		Dim RES_option1, RES_option2, Err_Flag2 As Short
		Dim irq_pc As Short
		Dim ResultWork As String
        Dim vRet As UInteger
        Dim bResult As Boolean
        Dim sent As Integer
        Dim x As Integer

        univ_cmd_exec = False
		ResultWork = ""
        Dim USB_Buffer As String = ""

		'ファイルチェック
		If Dummy_Cmd_Flag = True Then
			bResult = Dummy_Recv(ResultWork)
			
			'Dummyコマンドよりエラーを受信した場合
			If bResult = False Then
				'エラーをユーザＩＦに出力
				If command_mode > 0 Then 
                    command_err = VB.Left(ResultWork, InStr(ResultWork, "%") - 1)
                Else
                    MsgBox(VB.Left(ResultWork, InStr(ResultWork, "%") - 1), MsgBoxStyle.Critical, "AF930 ERROR")
                End If
                Call Sleep(500)
                Call BufferClear(COM_MODE)
                opt1 = ""
				opt2 = ""
				univ_cmd_exec = False
                Exit Function
			End If
        End If

		' Command file names follow an 8.3 rule: 1 to 12 characters; with a dot, the dot must be
		' at position 9 or earlier and at most 3 characters may follow it; without a dot, at most
		' 8 characters.
		If Len(cmd_file) >= 1 And Len(cmd_file) <= 12 Then
			If InStr(cmd_file, ".") <> 0 Then
				' A leading dot skips the checks here. Example: "ABCDEFGH.TXT" has its dot at 9
				' and 12 - 9 = 3 characters after it, so it passes; "ABCDEFGHI.T" has its dot at
				' 10 and fails with U1.
				If InStr(cmd_file, ".") <> 1 And (InStr(cmd_file, ".") > 9 Or (Len(cmd_file) - InStr(cmd_file, ".")) > 3) Then
					Err_Flag = 1
					ResultWork = "U1:COMMAND FILE NOT FOUND %"
					GoTo univ_cmd_exec_Err_Disp
				End If
			Else 
                If Len(cmd_file) > 8 Then
                    Err_Flag = 1
                    ResultWork = "U1:COMMAND FILE NOT FOUND %"
                    GoTo univ_cmd_exec_Err_Disp
                End If
            End If
		Else
			Err_Flag = 1
			ResultWork = "U1:COMMAND FILE NOT FOUND %"
			GoTo univ_cmd_exec_Err_Disp
		End If
		
        ' The result file name gets the same 8.3 checks, but failures report error 63 instead.
        If Len(res_file) >= 1 And Len(res_file) <= 12 Then
            If InStr(res_file, ".") <> 0 Then
                If InStr(res_file, ".") <> 1 And (InStr(res_file, ".") > 9 Or (Len(res_file) - InStr(res_file, ".")) > 3) Then
                    Err_Flag = 1
                    ResultWork = "63:NEW FILE ERR %"
                    GoTo univ_cmd_exec_Err_Disp
                End If
            Else
                If Len(res_file) > 8 Then
                    Err_Flag = 1
                    ResultWork = "63:NEW FILE ERR %"
                    GoTo univ_cmd_exec_Err_Disp
                End If
            End If
        Else
            Err_Flag = 1
            ResultWork = "63:NEW FILE ERR %"
            GoTo univ_cmd_exec_Err_Disp
        End If
		
		'モジュールファイルの上限数を調べる。
		If Me.PC_file.Items.Count = 2048 Then
			For L = 0 To Me.PC_file.Items.Count - 1
				If VB6.GetItemString(PC_file, L) = res_file Then Exit For
			Next 
			If L = PC_file.Items.Count Then
				ResultWork = "206:Current Module File Full %"
				Err_Flag = 1
				GoTo univ_cmd_exec_Err_Disp
			End If
		End If
		
		'モジュールとして送信することと、V*\rV\rを送信するための調整。
		If opt1 = "" And opt2 = "" Then Univ_Mode = 0
		If Univ_Mode = 0 Then
			' Example: cmd_file "a.b" and res_file "r" give "V00A.B R", CR, "V", CR. Mode 1
			' appends the two upper-cased options, separated by spaces.
			response = "V00" & UCase(cmd_file) & " " & UCase(res_file) & vbCr & "V" & vbCr
		Else
			response = "V01" & UCase(cmd_file) & " " & UCase(res_file) & " " & UCase(opt1) & " " & UCase(opt2) & vbCr & "V" & vbCr
		End If
		
		'USB-I/F Send Buffer Clear
		Call BufferClear(COM_MODE)
		
		'AF930への開始送信
		Err_Flag = 0
		' A return of 0 from Reset_ESC is treated as no connection, before anything is sent.
		Err_Flag2 = Reset_ESC
		If Err_Flag2 = 0 Then
			Err_Flag = 1
			ResultWork = "110:Can not Connected to AF930. 00 %"
			GoTo univ_cmd_exec_Err_Disp
		End If
		
		'AF930にコマンド送信
		Call BufferClear(COM_MODE)
		' A nonzero return means failure, with the text in tout_err_msg; "%" is appended so the
		' error display can strip it.
		Err_Flag2 = Command_Send2(response)
		If Err_Flag2 <> 0 Then 
            If tout_err_msg = "999:Unspported Command." Then
                ResultWork = "121:Command Not Support %"
            Else
                ResultWork = tout_err_msg & "%"
            End If
			Err_Flag = 1
			GoTo univ_cmd_exec_Err_Disp
		End If

		'AF930から応答
        If COM_MODE = 1 And command_mode <> 255 Then
            IRQ_Data = ""
            If EVENT_STATUS = 0 Then
                EVENT_STATUS = EVENT_ECS.EVENT_ECS_UniversalCommand
            End If
            IRQ_Flag = True
            Remote.WinSock1(socket_no).clearArrival()
            UNIV_Univ_mode = Univ_Mode
            univ_cmd_exec = True
        End If

		' The timer is armed before the early return below, so the socket path also has a running
		' timeout.
		over_min = Time_Out_Set_Dev - 1
		Timer1.Interval = 60000
		time_out = False
        Timer1.Enabled = True

		ResultWork = ""
        ' Socket mode with command_mode 255 does not return here; it polls in the loop below like
        ' USB.
        If COM_MODE = 1 And command_mode <> 255 Then
            Exit Function
        End If

		' The inner loops pump messages with DoEvents so the timer can set time_out. A timeout
		' puts a "%" message into ResultWork, which the parse below then treats as an error reply.
		Do 
            If COM_MODE = 1 Then
                Do
                    System.Windows.Forms.Application.DoEvents()
                    If time_out = True Then
                        Timer1.Enabled = False
                        ResultWork = "111:AF930 Time Out 01 %"
                        Exit Do
                    End If

                    On Error Resume Next
                    If Remote.WinSock1(socket_no).BytesReceived > 0 Then
                        Me.WinSock1(socket_no).GetData(USB_Buffer, 0, -1)
                        ResultWork = ResultWork & USB_Buffer
                    End If

                    System.Windows.Forms.Application.DoEvents()

                    ' Any "]" ends the inner loop. If it is neither "[C]" nor "[D]" and there is
                    ' no "%", nothing below exits, so polling continues, one inner pass per outer
                    ' pass.
                    If InStr(ResultWork, "]") <> 0 Then
                        irq_scan_pos = 1
                    End If

                    'End Of Command Check
                    If InStr(ResultWork, "%") <> 0 Then irq_scan_pos = 2
                Loop While (irq_scan_pos = 0)
            Else
                Do
                    System.Windows.Forms.Application.DoEvents()

                    If time_out = True Then
                        Remote.Timer1.Enabled = False
                        ResultWork = "111:AF930 Time Out 01 %"
                        Exit Do
                    End If

                    On Error Resume Next
                    vRet = airUSB.USB_ReceiveData(USB_Buffer, 0, sent)
                    ' Besides 0, this one status code is accepted as non-fatal; any other code
                    ' ends the wait with error 902.
                    If vRet <> 0 And vRet <> &H20001020 Then
                        '通信エラー
                        Remote.Timer1.Enabled = False
                        ResultWork = "902:USB Communication Error. %"
                        Exit Do
                    End If
                    If (sent) Then
                        ResultWork = ResultWork & USB_Buffer
                    End If

                    System.Windows.Forms.Application.DoEvents()

                    If InStr(ResultWork, "]") <> 0 Then
                        irq_scan_pos = 1
                    End If

                    'End Of Command Check
                    If InStr(ResultWork, "%") <> 0 Then irq_scan_pos = 2
                Loop While (irq_scan_pos = 0)
            End If

			' "@" is sent back to the device after any terminator, including error replies.
			If InStr(ResultWork, "[C]") <> 0 Or InStr(ResultWork, "%") <> 0 Or InStr(ResultWork, "[D]") <> 0 Then
                Send(COM_MODE, "@")
            End If

			' Sets the flag that makes the next call check Dummy_Recv first.
			If InStr(ResultWork, "[D]") <> 0 Then
				Dummy_Cmd_Flag = True
			End If
			
			irq_pc = InStr(ResultWork, "[C]")
			RES_option2 = InStr(ResultWork, "[D]")
			Err_Flag2 = InStr(ResultWork, "%")
			If irq_pc <> 0 Or Err_Flag2 <> 0 Or RES_option2 <> 0 Then
				Timer1.Enabled = False
				'MOD [C]削除 2003/02
				RES_option1_pos_End = InStr(ResultWork, "[C]")
                ' "[C]" or "[D]" means success; a "%" alone leads to the error branch below.
                If RES_option1_pos_End <> 0 Or RES_option2 <> 0 Then
					'MOD ユニバーサル復路対応 2002/11/28
					If Univ_Mode <> 0 Then
						'応答に付加情報を持つ場合 ADD 2002/11/28
						RES_option1_pos = InStr(ResultWork, " ")
						' The text before the first space is opt1, and the text between that space
						' and "[C]" (or "[D]" when there is no "[C]") is opt2. For example,
						' "AB 12[C]" gives opt1 "AB" and opt2 "12".
						If RES_option1_pos_End = 0 Then RES_option1_pos_End = RES_option2
						' Without a space in the reply, opt1 and opt2 keep the values the caller
						' passed in.
						If RES_option1_pos <> 0 Then
							opt1 = VB.Left(ResultWork, RES_option1_pos - 1)
							opt2 = Mid(ResultWork, RES_option1_pos + 1, RES_option1_pos_End - RES_option1_pos - 1)
						End If
					End If
					Exit Do
				Else
					'エラーコードの受信
					Err_Flag2 = InStr(ResultWork, "%")
					If Err_Flag2 <> 0 Then
						Err_Flag = 1
						Exit Do
					End If
				End If
			End If
		Loop 
		
' Reached by GoTo from the checks or after the loop. Dropping the last character removes the
' trailing "%" from the messages built in this function.
univ_cmd_exec_Err_Disp: 
		If Err_Flag <> 0 Then
			command_err = VB.Left(ResultWork, Len(ResultWork) - 1)
            If command_mode = 0 Then
                x = MsgBox(command_err, MsgBoxStyle.Critical, "AF930 Error")
            End If
            Reset_ESC()
            Call Sleep(500)
            Call BufferClear(COM_MODE)
            opt1 = ""
            opt2 = ""
            univ_cmd_exec = False
        Else
            univ_cmd_exec = True
        End If

        ' For scripted calls, 71 becomes READY and 81 becomes 82. Interactive calls store False,
        ' which is 0 under Option Strict Off.
        If command_mode > 0 Then
            If EVENT_STATUS = EVENT_ECS.EVENT_ECS_UniversalCommand Then
                EVENT_STATUS = EVENT_ECS.EVENT_ECS_READY
            End If

            If EVENT_STATUS = EVENT_ECS.EVENT_MACRO_LOAD Then
                EVENT_STATUS = EVENT_ECS.EVENT_MACRO_LOAD_OK
            End If
        Else
            EVENT_STATUS = False
        End If
		command_mode = 0
        Exit Function
	End Function
	
    ''' <summary>
    ''' Finishes the socket path that univ_cmd_exec left pending: it takes and clears IRQ_Data,
    ''' always answers "@", and applies the same reply rules. Options go to UNIV_opt1 and UNIV_opt2
    ''' and are used only when UNIV_Univ_mode is nonzero.
    ''' </summary>
    Sub univ_cmd_exec_END()
        Dim Err_Flag As Short
        Dim ws As String
        Dim option1 As Short
        Dim option2 As String
        Dim err_flag2, Err_pc, RES_option1, RES_option2 As Short
        Dim irq_scan_pos As Short
        Dim temp As Boolean
        Dim x As Integer

        Err_Flag = 0
        ws = ""
        ws = IRQ_Data
        IRQ_Data = ""
        temp = Send(COM_MODE, "@")

        '結果解析処理
        If InStr(ws, "[D]") <> 0 Then
            Dummy_Cmd_Flag = True
        End If

        Err_pc = InStr(ws, "[C]")
        RES_option2 = InStr(ws, "[D]")
        err_flag2 = InStr(ws, "%")
        If Err_pc <> 0 Or err_flag2 <> 0 Or RES_option2 <> 0 Then
			'[C]が受信された場合の処理
			RES_option1 = InStr(ws, "[C]")
            ' A "%" with no "[C]" or "[D]" is the only case that counts as an error. Text without
            ' any terminator passes through as success.
            If RES_option1 <> 0 Or RES_option2 <> 0 Then
                If UNIV_Univ_mode <> 0 Then
                    '応答に付加情報を持つ場合 ADD 2002/11/28
                    option1 = InStr(ws, " ")
                    If RES_option1 = 0 Then RES_option1 = RES_option2
                    If option1 <> 0 Then
                        UNIV_opt1 = VB.Left(ws, option1 - 1)
                        UNIV_opt2 = (Mid(ws, option1 + 1, RES_option1 - option1 - 1))
                    End If
                End If
            Else
                'エラーコードの受信
                err_flag2 = InStr(ws, "%")
                If err_flag2 <> 0 Then
                    Err_Flag = 1
                End If
            End If
        End If

        If Err_Flag <> 0 Then
            ' An empty IRQ_Data cannot reach here, because the error flag requires a "%".
            command_err = VB.Left(ws, Len(ws) - 1)
            If command_mode = 0 Then
                x = MsgBox(command_err, MsgBoxStyle.Critical, "AF930 Error")
            End If
            Reset_ESC()
            Call Sleep(500)
            Call BufferClear(COM_MODE)
            UNIV_opt1 = ""
            UNIV_opt2 = ""
        End If

        ' Mode 1 is the mode the socket branch uses. It is skipped after a "[D]" reply so that
        ' data stays for the next Dummy_Recv.
        If Dummy_Cmd_Flag <> True Then
            Call BufferClear(1)
        End If

        If command_mode > 0 Then
            If EVENT_STATUS = EVENT_ECS.EVENT_ECS_UniversalCommand Then
                EVENT_STATUS = EVENT_ECS.EVENT_ECS_READY
            End If

            If EVENT_STATUS = EVENT_ECS.EVENT_MACRO_LOAD Then
                EVENT_STATUS = EVENT_ECS.EVENT_MACRO_LOAD_OK
            End If
        Else
            EVENT_STATUS = False
        End If
        command_mode = 0
        IRQ_Data = ""
        ' Gives the univ_cmd input controls back to the user and closes that form, which
        ' univ_cmd_exec_Timeout does not do.
        univ_cmd.Text1.Enabled = True
        univ_cmd.Text2.Enabled = True
        univ_cmd.Text3.Enabled = True
        univ_cmd.Text4.Enabled = True
        univ_cmd.exec.Enabled = True
        univ_cmd.cancel.Enabled = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        univ_cmd.Hide()
    End Sub

    ''' <summary>
    ''' Cleanup for an expired wait on the pending socket path. It reports error 111 and clears the
    ''' options; unlike univ_cmd_exec_END, it also turns 91 into READY and leaves the univ_cmd form
    ''' shown.
    ''' </summary>
    Public Sub univ_cmd_exec_Timeout()
        Dim x As Integer
        Timer1.Enabled = False
        command_err = "111:AF930 Time Out 01"
        If command_mode = 0 Then
            x = MsgBox(command_err, MsgBoxStyle.Critical, "AF930 Error")
        End If
        Reset_ESC()
        Call Sleep(500)
        Call BufferClear(COM_MODE)
        UNIV_opt1 = ""
        UNIV_opt2 = ""
        If Dummy_Cmd_Flag <> True Then
            Call BufferClear(1)
        End If

        If command_mode > 0 Then
            If EVENT_STATUS = EVENT_ECS.EVENT_ECS_UniversalCommand Then
                EVENT_STATUS = EVENT_ECS.EVENT_ECS_READY
            End If

            If EVENT_STATUS = EVENT_ECS.EVENT_MACRO_LOAD Then
                EVENT_STATUS = EVENT_ECS.EVENT_MACRO_LOAD_OK
            End If

            If EVENT_STATUS = EVENT_ECS.EVENT_ECS_READY2 Then
                EVENT_STATUS = EVENT_ECS.EVENT_ECS_READY
            End If
        Else
            EVENT_STATUS = False
        End If
        command_mode = 0
        IRQ_Data = ""
        univ_cmd.Text1.Enabled = True
        univ_cmd.Text2.Enabled = True
        univ_cmd.Text3.Enabled = True
        univ_cmd.Text4.Enabled = True
        univ_cmd.exec.Enabled = True
        univ_cmd.cancel.Enabled = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

	''' <summary>
	''' Needs e_hard to be 1254 or higher; for example "1253" gives error 900. It runs the files
	''' that search_univ_file put in univcmd_file in order, stopping at the first empty slot, and
	''' counts each success in Univcmdfile_Cnt.
	''' </summary>
	Function new_univ_cmd_exec(ByRef cmd_file As String, ByRef res_file As String) As Boolean
		Dim Err_Flag As Short
		Dim cmd_work(63, 255) As String
		Dim i As Short
		Dim A As Integer
		Dim respons As String
		Dim response_work As String
		
		' Any runtime error jumps to the display with Err_Flag still 0, which becomes error 801.
		On Error GoTo univ_cmd_exec_Err_Disp
		
		If Val(E_ParaChr.e_hard) < 1254 Then
			Err_Flag = 1
			respons = "900:This function is not support.%"
		Else
			Univcmdfile_Cnt = 0
			
			Err_Flag = 0
			Array.Clear(univcmd_file, 0, univcmd_file.Length)
			response_work = search_univ_file(cmd_file)
			
			'実行ファイルのチェック
			If response_work <> "" Then 
				Err_Flag = 1
                respons = response_work & " %"
            Else
                'ログファイルのチェック
                If check_log_file(res_file) = False Then
                    Err_Flag = 1
                    respons = "802:LOG FILE ERROR %"
                Else

                    Univcmd_Log = res_file

					'実行ファイルの処理
					For i = 0 To 15
						' At most 16 files, matching the 16 hex suffixes that search_univ_file can
						' collect.
						If univcmd_file(i) = "" Then Exit For
						'コマンドリストファイルの入力処理
						Array.Clear(cmd_work, 0, cmd_work.Length)
						
						response_work = get_univ_cmd(cmd_work)
						If response_work <> "" Then
							Err_Flag = 1
                            respons = response_work & " %"
                            GoTo univ_cmd_exec_Err_Disp
                        Else
                            'コマンドの実行
                            response_work = exec_univ_cmd(cmd_work)
                            If response_work <> "" Then
                                Err_Flag = 1
                                respons = response_work & " %"
                                GoTo univ_cmd_exec_Err_Disp
                            Else
                                Univcmdfile_Cnt = Univcmdfile_Cnt + 1
                                'MOD ECS Event対応 2005/03/04
                                If EVENT_STATUS = EVENT_ECS.EVENT_ECS_READY2 Then
                                    new_univ_cmd_exec = True
                                    Exit Function
                                End If
                            End If
                        End If
                    Next

                    Call Reset_ESC()
                    new_univ_cmd_exec = True
                    Exit Function
                End If
            End If
		End If
		
univ_cmd_exec_Err_Disp: 
		If Err_Flag = 0 Then respons = "801:UNIV COMMAND EXEC ERROR %"
		
		command_err = VB.Left(respons, Len(respons) - 1)
		If command_mode = 0 Then A = MsgBox(command_err, MsgBoxStyle.Critical, "AF930 Error")
		Call Reset_ESC()
        Call Sleep(500)
        Call BufferClear(COM_MODE)
        new_univ_cmd_exec = False
        If command_mode > 0 Then
            EVENT_STATUS = EVENT_ECS.EVENT_ECS_READY
        Else
            EVENT_STATUS = False
        End If
		command_mode = 0
		Exit Function
	End Function
	
	''' <summary>
	''' Returns "" on success and error text otherwise, and fills univcmd_file from index 0. A name
	''' with an extension must exist as given; a bare name collects every existing name.YU0 to
	''' name.YUF.
	''' </summary>
	Private Function search_univ_file(ByRef cmd_file As String) As String
		Dim i, last, A As Short
		Dim response, Work, filename As String
		Dim filename_get, filename_find As Boolean
        Dim find_univ_file(15) As Boolean

		On Error GoTo search_univ_file_Err_Disp
		filename_find = False
		response = ""
		last = 0
		
		'検索用フラグのクリア
		For i = 0 To 15
			find_univ_file(i) = False
		Next 
		
		'ファイル名の正当性のチェック
        If Not check_pathname(cmd_file) Then
            search_univ_file = "U1:COMMAND FILE NOT FOUND"
            Exit Function
        End If
		
		Work = get_file_name(cmd_file)
		If Work = "" Then
			search_univ_file = "U1:COMMAND FILE NOT FOUND"
			Exit Function
		End If
		
		'拡張子の有無を調べる
		If InStr(Work, ".") <> 0 Then
			'拡張子の存在
			filename = Dir(cmd_file, FileAttribute.ReadOnly Or FileAttribute.Hidden)
			If filename = "" Then
				search_univ_file = "U1:COMMAND FILE NOT FOUND"
				Exit Function
			Else
				'取得ファイル名の保存
				univcmd_file(0) = cmd_file
				
				search_univ_file = response
				Exit Function
			End If
		Else
			' The "?" wildcard matches any last character, so the hex check below filters the
			' matches.
			filename = Dir(cmd_file & ".YU?", FileAttribute.ReadOnly Or FileAttribute.Hidden)
			
			'検索用フラグのセット
			filename_find = False
			
			Do While filename <> ""
				'16進数の妥当性チェック
				If Val("&H" & VB.Right(filename, 1)) <> 0 Or VB.Right(filename, 1) = "0" Then
					' The index is 0 to 15, one flag per suffix, so a suffix found twice is kept
					' only once.
					find_univ_file(Val("&H" & VB.Right(filename, 1))) = True
					filename_find = True
				End If
				
				filename = Dir()
			Loop 
			
			If filename_find = False Then
				search_univ_file = "U1:COMMAND FILE NOT FOUND"
				Exit Function
			Else
				last = 0
				' Names are rebuilt in digit order with an upper-case Hex suffix. Example:
				' "CMD.YUA" and "CMD.YU3" give CMD.YU3 in slot 0 and CMD.YUA in slot 1, whatever
				' order Dir returned them in.
				For i = 0 To 15
					If find_univ_file(i) = True Then
						univcmd_file(last) = cmd_file & ".YU" & Hex(i)
						last = last + 1
					End If
				Next 
			End If
		End If
		
		search_univ_file = response
		Exit Function
		
search_univ_file_Err_Disp: 
		search_univ_file = "800:COMMAND FILE CHECK ERROR"
	End Function
End Class

''' <summary>
''' EVENT_STATUS values of the universal command. 71 and 81 are the ones the socket path hands to
''' univ_cmd_exec_END, 82 is what remote_class11.univ_cmd2_status waits for, 91 marks
''' new_univ_cmd_exec. READY is the 255 that other scripted completions set.
''' </summary>
Friend Enum EVENT_ECS As Short
    EVENT_ECS_UniversalCommand = 71
    EVENT_MACRO_LOAD = 81
    EVENT_MACRO_LOAD_OK = 82
    EVENT_ECS_READY2 = 91
    EVENT_ECS_READY = 255
End Enum
