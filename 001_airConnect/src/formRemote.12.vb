' Handles events of the remote-control form, which sends parameters, file commands and target
' actions to the device over the selected link (COM_MODE). Command handlers share the command_mode
' flag: each one refuses while it is nonzero, sets it to -1 while its dialog or exchange runs, and
' sets it back to 0 afterwards. iEDIT marks unsent edits on the current tab, and while it is set
' the command handlers only show a prompt. Para_Execute checks the current tab, copies it into the
' parameters, builds the send buffer, sends it with Para_Send and reads it back with Para_Rcv.
' Errors go to command_err when command_mode is positive, and to a message box otherwise.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic

Partial Friend Class formRemote
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Runs after the busy and edit guards pass. VB's And does not short-circuit, so all five tab
	''' checks run even when an earlier one fails. formFile opens only if every check returns 0.
	''' </summary>
	Public Sub FUNC_62_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FUNC_62.Click
		
		Dim ans As Integer
		If command_mode <> 0 Then
			
			ans = MsgBox("Other command executing." & vbNewLine & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR") 
			Exit Sub
		End If
		
		If iEDIT = 0 Then
			' Marks the form busy so other command handlers refuse while the dialog is open. It is
			' cleared at the end whether or not the checks passed.
			command_mode = - 1
			
			If CHK_HostInterfaceConfigurationTabData() = 0 And CHK_TargetActionTabData() = 0 And CHK_SpecificParameterTabData() = 0 And CHK_AirInformationTabData() = 0 And CHK_FileOperationTabData() = 0 Then
				
				File_ACT = "FUNC 62"
				File = New formFile
				File.ShowDialog()
				
				
			End If 
			command_mode = 0
			Exit Sub
		End If
		' Reached only when iEDIT is nonzero. The reply is not used and nothing is sent.
		ans = MsgBox("Parameters are not set into AF930." & vbNewLine & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set") 
	End Sub
	
	
	Private Sub FUNC_D1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FUNC_D1.CheckedChanged
		' Only the member that becomes checked marks the tab as edited, so switching within the
		' group counts once.
		If eventSender.Checked Then
			Dim Index As Short = FUNC_D1.GetIndex(eventSender)
			iEdit_set()
		End If
	End Sub
	
	Private Sub FUNC8_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FUNC8_1.TextChanged
		Dim Index As Short = FUNC8_1.GetIndex(eventSender)
		iEdit_set()
	End Sub
	
	Private Sub FUNC8_1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles FUNC8_1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = FUNC8_1.GetIndex(eventSender)
		
		' data1_chk filters the key. When it returns 0, Handled is set, so the character is
		' dropped.
		KeyAscii = data1_chk(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub FUNC8_1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FUNC8_1.Leave
		Dim Index As Short = FUNC8_1.GetIndex(eventSender)
		Dim SetNo As Short
		' Pads to two characters: "5" becomes "05", "" becomes "00", and "123" keeps only its last
		' two, "23".
		FUNC8_1(Index).Text = VB.Right("00" & FUNC8_1(Index).Text, 2)
		' The controls form sets of 16. Int floors the quotient, so index 0–15 gives set 1, 16
		' gives set 2 and 37 gives set 3. FUNC8_CHR then works on that set.
		SetNo = CShort(Int((Index / 16)) + 1)
		FUNC8_CHR(SetNo)
	End Sub
	
	
	Private Sub MCU_Freq_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MCU_Freq.TextChanged
		' A leading "." gets a "0" in front, so ".5" becomes "0.5". The caret goes after "0." so
		' typing continues. Setting Text raises this event again, but the first character is then
		' "0", so it does not repeat.
		If Mid(MCU_Freq.Text, 1, 1) = "." Then
			MCU_Freq.Text = "0" & MCU_Freq.Text
			MCU_Freq.SelectionStart = 2
		End If
		iEdit_set()
	End Sub
	
	Private Sub MCU_Freq_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MCU_Freq.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim ii As Integer
		
		' Key 46 is ".". When the text already holds one, the key is zeroed before data3_chk, so
		' at most one decimal point can be typed.
		If KeyAscii = 46 Then
			For ii = 1 To Len(MCU_Freq.Text)
				If Mid(MCU_Freq.Text, ii, 1) = "." Then
					KeyAscii = 0
				End If
			Next 
		End If
		
		KeyAscii = data3_chk(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub MCU_Freq_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MCU_Freq.Leave
		' Val reads the leading number, so "12.50" becomes "12.5" and empty or non-numeric text
		' becomes "0". A whole number then gets ".0", so "8" becomes "8.0".
		MCU_Freq.Text = Val(MCU_Freq.Text)
		If InStr(MCU_Freq.Text, ".") = 0 Then
			MCU_Freq.Text = MCU_Freq.Text & ".0"
		End If
	End Sub
	
	Public Sub Menu_Go_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		Dim ans As Integer
		' In this start mode the form closes the socket, stops Timer5 and closes without
		' confirmation or Reg_Save. In the other path, com_if_exec skips the question and still
		' saves.
		If App.StartMode = 1 Then
			Sleep(500)
			WinSock1(socket_no).Close()
			' Lets pending messages run after the socket closes and before the form closes.
			Application.DoEvents()
			Timer5.Stop()
			Me.Close()
			Exit Sub
		End If
		
		If com_if_exec Then
			ans = MsgBoxResult.Ok
		Else
			ans = MsgBox("Terminate the 'Remote Controller' ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "confirmation")
		End If
		If ans = MsgBoxResult.Ok Then
			Sleep(500)
			WinSock1(socket_no).Close()
			Application.DoEvents()
			Reg_Save()
			Me.Close()
		End If
	End Sub
	
	Private Sub PC_file_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PC_file.SelectedIndexChanged
		' Shows the full text of the selected entry, which may be wider than the list.
		ToolTip1.SetToolTip(PC_file, PC_file.Text)
	End Sub
	
	Private Sub PC_file_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PC_file.DoubleClick
		
		Dim Extention As String
		
		Me.Cursor = Cursors.WaitCursor
		
		Extention = UCase(VB.Right(VB6.GetItemString(PC_file, PC_file.SelectedIndex), 3))
		
		' Selects the tree node for C_module's folder, then calls the tree's click handler with a
		' left-click argument so the tree acts as if the user clicked it.
		frmTreeView.SelectedNode = frmTreeView.GetFolderNode(C_module.Text)
		frmTreeView.TreeView1_NodeMouseClick(Nothing, New System.Windows.Forms.TreeNodeMouseClickEventArgs(frmTreeView.SelectedNode, System.Windows.Forms.MouseButtons.Left, 1, 0, 0))
		' file_in stays 1 while the dialog is open, so PC_file_Leave, which fires when focus moves
		' to the dialog, does not clear the selection.
		file_in = 1
		D_File = New formD_File
		D_File.ShowDialog()
		file_in = 0
		PC_file.SelectedIndex = -1
		' When File_MODE is "Save" after the file dialog, the save dialog opens next. File_MODE is
		' cleared at the end so no later handler sees a stale mode.
		If File_MODE = "Save" Then
			FUNC123 = New formFUNC123
			FUNC123.ShowDialog()
			command_mode = 0
		End If
		Me.Cursor = Cursors.Default
		
		File_MODE = ""
	End Sub
	
	Private Sub PC_file_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PC_file.Leave
		If file_in <> 1 Then
			PC_file.SelectedIndex = -1
		End If
	End Sub
	
	Private Sub Port_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Port.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		KeyAscii = data1_chk(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Port_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Port.Leave
		' Pads with zeros to four characters: "80" becomes "0080", "" becomes "0000", and "12345"
		' keeps its last four, "2345".
		Port.Text = VB.Right("00000000" & Port.Text, 4)
	End Sub
	
	Public Sub program_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles program.Click
		Dim ANSWER As Short
		If command_mode <> 0 Then
			
            ANSWER = MsgBox("Other command executing." & vbNewLine & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
		End If
		
		If iEDIT = 0 Then
			' command_mode is set before the confirmation, so the busy flag also covers the
			' question. Cancel resets it to 0.
			command_mode = - 1
			
			ANSWER = MsgBox("PROGRAM ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Target Action")
            If ANSWER = MsgBoxResult.Ok Then
                Me.Cursor = Cursors.WaitCursor
                ' Dev_mode picks the action formDEV_FUNC performs: 6 here, 4 for read and 5 for
                ' blank.
                Dev_mode = 6
                DEV_FUNC = New formDEV_FUNC
                DEV_FUNC.ShowDialog()
                Me.Cursor = Cursors.Default
            End If
			command_mode = 0
			Exit Sub
		End If
		
		ANSWER = MsgBox("Parameters are not set into AF930." & vbNewLine & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
	End Sub
	
	
	
	Public Sub R_all_del_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles R_all_del.Click
		
		Dim ANSWER As Integer
		Dim cache_err As Integer
		Dim Func_Ans As String
		Dim Com_OK As Integer
		' command_mode 249 is also accepted. In that case the confirmation is skipped, and because
		' the mode stays positive, errors go to command_err instead of a message box.
		If command_mode <> 0 And command_mode <> 249 Then
			
			ANSWER = MsgBox("Other command executing." & vbNewLine & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
			Exit Sub
		End If
		
		If iEDIT = 0 Then
			If command_mode = 0 Then
				ANSWER = MsgBox("Control File All Purge ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation, "Function")
				If ANSWER = MsgBoxResult.Cancel Then
					Exit Sub
				End If
			End If
			
			
			Me.Cursor = Cursors.WaitCursor
			If command_mode = 0 Then
				command_mode = - 1
			End If
			R_all_del.Enabled = False
			Com_OK = 0
			' Com_OK = 1 marks a communication failure: Reset_ESC returned 0, or the purge command
			' got an empty reply.
			If Reset_ESC() = 0 Then
				Com_OK = 1
			Else
				Func_Ans = Command_Send3("UF9" & vbCr & "U" & vbCr & vbCr)
				If Func_Ans = "" Then
					Com_OK = 1
				Else
					' A reply without "%" counts as success and clears the control-file list and
					' rtfile. A reply containing "%" leaves both as they are.
					If InStr(Func_Ans, "%") = 0 Then
						R_list.Items.Clear()
						System.Array.Clear(rtfile, 0, rtfile.Length)
						If Para_Get_Flag = 2 Or Para_Rcv_Flag Then
							' command_mode is already nonzero here (-1 or 249), so only
							' command_disp decides whether the clear starts from the tree root
							' rather than the selected node.
							If command_mode <> 0 And command_disp = True Then
								frmTreeView.SelectedNode = frmTreeView.RootNode
							End If
							With frmTreeView
								.NodeClear(.SelectedNode, 2)
							End With
						End If
					End If
				End If
			End If
			If Com_OK = 1 Then
				If tout_err_msg = "" Then
					' This default text is used only when no earlier error set a message.
					tout_err_msg = "111:AF930 Time Out 01"
				End If
				If command_mode > 0 Then
					command_err = tout_err_msg
				Else
					cache_err = MsgBox(tout_err_msg, Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "AF930 ERROR")
				End If
			End If
			
			R_all_del.Enabled = True
			' The mode returns to 0 even when the caller entered with 249.
			command_mode = 0
			Me.Cursor = Cursors.Default
			Exit Sub
		End If
		cache_err = MsgBox("Parameters are not set into AF930." & vbNewLine & "Push the ""OK""Button or ""Cancel""Button.", Microsoft.VisualBasic.MsgBoxStyle.Question, "Parameter set")
	End Sub
	
	Private Sub R_list_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles R_list.SelectedIndexChanged
		ToolTip1.SetToolTip(R_list, R_list.Text)
	End Sub
	
	Private Sub R_purge_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles R_purge.Click
		Dim ANSWER As Integer
		If command_mode <> 0 Then
			
			ANSWER = MsgBox("Other command executing." & vbNewLine & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
			Exit Sub
		End If
		
		If iEDIT = 0 Then
			command_mode = - 1
			' SI_exec_flg is true only while the purge dialog is open. FUNC123 gets its title and
			' the "Purge" mode before ShowDialog.
			SI_exec_flg = True
			FUNC123 = New formFUNC123
			Purge_flag = 0
			FUNC123.Text = "Control File Name"
			File_MODE = "Purge"
			
			FUNC123.ShowDialog()
			SI_exec_flg = False
			command_mode = 0
			Exit Sub
		End If
		
		ANSWER = MsgBox("Parameters are not set into AF930." & vbNewLine & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
	End Sub
	
	Private Sub read_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles read.Click
		Dim ANSWER As Short
		If command_mode <> 0 Then
			
			ANSWER = MsgBox("Other command executing." & vbNewLine & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
			Exit Sub
		End If
		
		If iEDIT = 0 Then
			command_mode = - 1
			
			ANSWER = MsgBox("READ ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Target Action")
			If ANSWER = MsgBoxResult.Ok Then
				Me.Cursor = Cursors.WaitCursor
				Dev_mode = 4
				DEV_FUNC = New formDEV_FUNC
                DEV_FUNC.ShowDialog()
                Me.Cursor = Cursors.Default
			End If
			command_mode = 0
			Exit Sub
		End If
		
		ANSWER = MsgBox("Parameters are not set into AF930." & vbNewLine & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
	End Sub
	
	Private Sub blank_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles blank.Click
		Dim ANSWER As Short
		If command_mode <> 0 Then
			ANSWER = MsgBox("Other command executing." & vbNewLine & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
			Exit Sub
		End If
		
		If iEDIT = 0 Then
			command_mode = -1
			ANSWER = MsgBox("BLANK ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Target Action")
			If ANSWER = MsgBoxResult.Ok Then
				Me.Cursor = Cursors.WaitCursor
				Dev_mode = 5
				DEV_FUNC = New formDEV_FUNC
				DEV_FUNC.ShowDialog()
				Me.Cursor = Cursors.Default
			End If
			command_mode = 0
			Exit Sub
		End If
		
		ANSWER = MsgBox("Parameters are not set into AF930." & vbNewLine & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
	End Sub
	
	Public Function Reset_ESC2() As Short
		Dim responce As String
		
		Dim result As Short
		result = 0
		responce = ""
		Dim receive_ok As Boolean
		' In dummy mode a failed Dummy_Recv returns 0 at once, with tout_err_msg set to the reply
		' text before its first "%".
		If Dummy_Cmd_Flag Then
			receive_ok = Dummy_Recv(responce)
			If Not receive_ok Then
				tout_err_msg = VB.Left(responce, InStr(responce, "%") - 1)
				Reset_ESC2 = result
				Exit Function
			End If
		End If
		' The probe runs with shorter intervals of 1000 and 800 ms. Both are restored from
		' TIME_OUT_SEC before returning.
		Timer2.Interval = 1000
		Timer3.Interval = 800
		
		' Because of Resume Next, a failing send or receive continues, and the probe falls through
		' to Reset_ESC.
		On Error Resume Next
		
		BufferClear(COM_MODE)
		responce = ""
		Call Send(COM_MODE, Chr(25))
		Application.DoEvents()
		
		Call Receive(COM_MODE, 1, responce)
		
		' An echoed Chr(25) gives 1 without a full reset. Otherwise the result of Reset_ESC is
		' returned.
		If InStr(responce, Chr(25)) = 0 Then
			
			result = Reset_ESC()
		Else
			
			result = 1
		End If
		Timer2.Interval = CInt(TIME_OUT_SEC / 2)
		Timer3.Interval = TIME_OUT_SEC
		
		Reset_ESC2 = result
	End Function
	
	Public Function Para_Send() As Boolean
		On Error GoTo escape
		
		Dim W_Cmd As String
		Dim result As Boolean
		Dim CR_count As Integer
		Dim msg_box As Integer
		Dim receive_ok As Boolean
		Dim oneChr As String
		
		' A return of 1 from the "U61" command means failure: the link is reset and the error path
		' reports it.
		If Command_Send2("U61" & vbCr & "U" & vbCr) = 1 Then
			Reset_ESC()
			GoTo escape
		End If
		
		
		BufferClear(COM_MODE)
		W_Cmd = ""
		
		' Sends the 32 entries of Send_Para, reading after each one except on COM_MODE 3. The loop
		' stops early once "%" appears in the collected reply. The Send_Para2 block follows the
		' same pattern.
		For CR_count = 0 To 31
			If InStr(W_Cmd, "%") <> 0 Then
				Exit For
			End If
			oneChr = ""
			Call Send(COM_MODE, Send_Para(CR_count))
			If COM_MODE <> 3 Then
				If Receive(COM_MODE, 0, oneChr) Then
					W_Cmd = W_Cmd & oneChr
				End If
			End If
		Next 
		
		W_Cmd = ""
		
		For CR_count = 0 To 31
			If InStr(W_Cmd, "%") <> 0 Then
				Exit For
			End If
			oneChr = ""
			Call Send(COM_MODE, Send_Para2(CR_count))
			If COM_MODE <> 3 Then
				If Receive(COM_MODE, 0, oneChr) Then
					W_Cmd = W_Cmd & oneChr
				End If
			End If
		Next 
		
		
		' Each chunk received restarts Timer1 and reloads over_min, so the limit counts from the
		' last data received, not from the start.
		over_min = Time_Out_Set_Fun - 1
		Timer1.Interval = 60000
		time_out = False
		Timer1.Enabled = True
		
		' InStr returns a position and Or works bitwise here. True is -1, so the expression is 0
		' only while neither "]" nor "%" has arrived and time_out is false. For example, "]" at
		' position 5 gives 5 and ends the loop.
		While (InStr(W_Cmd, "]") Or InStr(W_Cmd, "%") Or time_out) = 0
			
			oneChr = ""
			If Receive(COM_MODE, 1, oneChr) Then
				Timer1.Enabled = False
				W_Cmd = W_Cmd & oneChr
				
				over_min = Time_Out_Set_Fun - 1
				Timer1.Interval = 60000
				time_out = False
				Timer1.Enabled = True
			End If
		End While
		Timer1.Enabled = False
		
		If InStr(W_Cmd, "]") Or InStr(W_Cmd, "%") Then
			' Acknowledges the end mark or error with "@".
			receive_ok = Send(COM_MODE, "@")
		End If
		
		If InStr(W_Cmd, "[D]") <> 0 Then
			
			' A "[D]" in the reply turns on dummy mode, which Reset_ESC2 checks.
			Dummy_Cmd_Flag = True
		End If
		
		Timer1.Enabled = False
		
		result = True
		oneChr = ""
		If COM_MODE = 3 Then
			' For USB the timeout is changed for one final read, then restored to TIME_OUT_SEC and
			' half of it.
			airUSB.USB_SetTimeout(TIME_OUT_SEC, 1)
		End If
		If Receive(COM_MODE, 0, oneChr) Then
			W_Cmd = W_Cmd & oneChr
		End If
		If COM_MODE = 3 Then
			airUSB.USB_SetTimeout(TIME_OUT_SEC, CInt(TIME_OUT_SEC / 2))
		End If
		' A timeout does not exit here, so it falls into the escape block and returns False.
		If time_out Then
			tout_err_msg = "111:AF930 Time Out 01"
		Else
			
			' Text before the first "%" is the device's error message. After reporting it the link
			' is reset and False is returned.
			If InStr(W_Cmd, "%") <> 0 Then
				If command_mode > 0 Then
					command_err = VB.Left(W_Cmd, InStr(W_Cmd, "%") - 1)
				Else
					
					msg_box = MsgBox(VB.Left(W_Cmd, InStr(W_Cmd, "%") - 1), MsgBoxStyle.Critical, "AF930 ERROR")
				End If
				
				result = Reset_ESC()
				Para_Send = False
				Exit Function
			Else
				Para_Send = result
				Exit Function
			End If
			
			
		End If
' Reached by a runtime error, a failed "U61" command, or a timeout.
escape: 
		If tout_err_msg = "" Then
			tout_err_msg = "111:AF930 Time Out 01"
		End If
		
		If command_mode > 0 Then
			command_err = tout_err_msg
		Else
			
			msg_box = MsgBox(tout_err_msg, Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "AF930 ERROR")
		End If
		
		
		Para_Send = False
	End Function
	
	Public Sub Comm_Default_Set()
		Dim Ret As Integer
		Dim COMDATA As String
		' Writes the link mode, address, port and host format into INIFILE. The return values of
		' WritePrivateProfileString are not checked.
		COMDATA = COM_MODE
		Ret = WritePrivateProfileString("TARGET_ADDRESS", "TARGET_ADDRESS_COMM", COMDATA, INIFILE)
		
		COMDATA = cmbAddress.Text
		Ret = WritePrivateProfileString("TARGET_ADDRESS", "TARGET_ADDRESS", COMDATA, INIFILE)
		
		COMDATA = Port.Text
		Ret = WritePrivateProfileString("TARGET_ADDRESS", "TARGET_ADDRESS_PORT", COMDATA, INIFILE)
		
		' With no format selected, "-1" is written.
		COMDATA = CStr(oFormat.SelectedIndex)
		Ret = WritePrivateProfileString("HOST_FORMAT", "HOST_FORMAT_DEF", COMDATA, INIFILE)
	End Sub
	
	
	
	
	''' <summary>
	''' Holds the index of the tab being left. It is recorded in Selecting because SelectedIndex
	''' already points at the new tab when SelectedIndexChanged runs.
	''' </summary>
	Private stab1_prev As Short
	
	Private Sub SSTab1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles SSTab1.Selecting
		With CType(sender, TabControl)
			stab1_prev = .SelectedIndex
			' A disabled page cannot be selected, because the change is cancelled before it
			' happens.
			If .TabPages.Item(e.TabPageIndex).Enabled = False Then
				e.Cancel = True
			End If
		End With
	End Sub
	
	Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged
		' The Static initializer runs on the first call only, so on the first tab change stab1_old
		' starts as the index recorded in SSTab1_Selecting, the one being left.
		Static stab1_old As Short = stab1_prev
		
		Dim ANSWER As Short
		
		tab_stop()
		
		
		' The prompts run only when no positive command_mode is active and Comm_Err is 0.
		If command_mode <= 0 Then
			If Comm_Err = 0 Then
				' Leaving the tab that holds unsent edits asks first. No redraws the old tab
				' from the stored parameters and drops the edits, and Yes goes back. Setting
				' SelectedIndex raises this event again.
				If iEDIT = 1 And SSTab1.SelectedIndex <> iEDIT_P Then
					ANSWER = MsgBox("Parameters are not set into AF930." & vbNewLine & "Return to previous window.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Parameter set")
					If ANSWER = MsgBoxResult.No Then
						Select Case stab1_old
							Case 0
								CRTset_HostInterfaceConfiguration()
							Case 1
								CRTset_TargetAction()
							Case 2
								CRTset_SpecificParameter()
							Case 3
								CRTset_airInformation()
							Case 4
								CRTset_FileOperation()
						End Select
						iEDIT = 0
					Else
						SSTab1.SelectedIndex = stab1_old
					End If
				End If
				' Tab 2 asks for the password once. After a successful login, sstab_p3 stays 1 and
				' the dialog does not open again. A failed login returns to the previous tab.
				If SSTab1.SelectedIndex = 2 Then
					If sstab_p3 = 0 Then
						Me.Cursor = Cursors.WaitCursor
						passwd = New formpasswd
						passwd.ShowDialog()
						If passwd.LoginSucceeded Then
							sstab_p3 = 1
						Else
							SSTab1.SelectedIndex = stab1_old
						End If
						Me.Cursor = Cursors.Default
					End If
				End If
			End If
		End If
		
		' This runs after any reassignment above, so stab1_old holds the tab finally shown.
		stab1_old = SSTab1.SelectedIndex
	End Sub
	
	Sub Para_Execute()
		Dim IniOK As Short
		Dim mSSTab1 As Short
		
		mSSTab1 = SSTab1.SelectedIndex
		' Only the current tab is checked and copied. A check result of 0 means the tab data is
		' valid.
		Select Case mSSTab1
			Case 0
				IniOK = CHK_HostInterfaceConfigurationTabData()
			Case 1
				IniOK = CHK_TargetActionTabData()
			Case 2
				IniOK = CHK_SpecificParameterTabData()
			Case 3
				IniOK = CHK_AirInformationTabData()
			Case 4
				IniOK = CHK_FileOperationTabData()
		End Select
		If IniOK = 0 Then
			Select Case mSSTab1
				Case 0
					SetHostInterfaceConfigurationTabDataToParameter()
				Case 1
					SetTargetActionTabDataToParameter()
				Case 2
					SetSpecificParameterTabDataToParameter()
				Case 3
					SetAirInformationTabDataToParameter()
				Case 4
					SetFileOperationTabDataToParameter()
			End Select
			SendBuf_Make()
			If Para_Send() Then
				' Tab 0 over link mode 2 returns after sending with no read-back, so Para_Set and
				' CRT_Set do not run and iEDIT is left unchanged.
				If mSSTab1 = 0 And COM_MODE = 2 Then
					Exit Sub
				End If
				If Not Para_Rcv() Then
					If tout_err_msg = "" Then
						tout_err_msg = "111:AF930 Time Out 01"
					End If
					If command_mode > 0 Then
						' A pending FileFolder_Full message takes precedence over the timeout text
						' and is cleared once reported.
						If FileFolder_Full <> "" Then
							command_err = FileFolder_Full
							FileFolder_Full = ""
						Else
							command_err = tout_err_msg
						End If
					Else
                        If FileFolder_Full <> "" Then
							Dim msg_box As Integer
							msg_box = MsgBox(FileFolder_Full, Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "AF930 ERROR")
							FileFolder_Full = ""
						Else
							Dim msg_box As Integer
							msg_box = MsgBox(tout_err_msg, Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "AF930 ERROR")
						End If
					End If
					Exit Sub
				End If
				' Only after a successful read-back are the parameters applied and shown and the
				' edit flag cleared, so the command handlers will proceed again.
				Para_Set()
				CRT_Set()
				iEDIT = 0
			End If
		End If
	End Sub
	Private Sub SUM_MODE_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SUM_MODE.SelectedIndexChanged
		iEdit_set()
	End Sub
	
	Sub folder_disp(ByRef disp0 As Short, ByRef disp1 As Short, ByRef disp2 As Short, ByRef disp3 As Short, ByRef disp4 As Short, ByRef disp5 As Short)
		Dim NodeType As Short
		' Each nonzero disp argument enables its Command14 button. None of the arguments are
		' changed even though they are ByRef.
		If disp0 <> 0 Then
			Command14(0).Enabled = True
		Else
			Command14(0).Enabled = False
		End If
		If disp1 <> 0 Then
			Command14(1).Enabled = True
		Else
			Command14(1).Enabled = False
		End If
		If disp2 <> 0 Then
			Command14(2).Enabled = True
		Else
			Command14(2).Enabled = False
		End If
		
		' Button 3 also needs a non-empty C_module and node type 0.
		If C_module.Text <> "" Then
			With frmTreeView
				NodeType = .GetNodeType()
			End With
			If NodeType = 0 Then
				If disp3 <> 0 Then
					Command14(3).Enabled = True
				Else
					Command14(3).Enabled = False
				End If
			Else
				Command14(3).Enabled = False
			End If
		Else
			Command14(3).Enabled = False
		End If
		' e_hard is read as hexadecimal. "1300" gives &H1300 (4864), which is not below &H1270
		' (4720), so buttons 4 and 5 follow disp4 and disp5. "1200", or empty text (which gives
		' 0), disables both.
		If Val("&H" & E_ParaChr.e_hard) < &H1270 Then 
			Command14(4).Enabled = False
			Command14(5).Enabled = False
		Else
			If disp4 <> 0 Then
				Command14(4).Enabled = True
			Else
				Command14(4).Enabled = False
			End If
			If disp5 <> 0 Then
				Command14(5).Enabled = True
			Else
				Command14(5).Enabled = False
			End If
		End If
	End Sub
	
	Sub obj_disp(ByRef disp As Short)
		' 0 disables and 1 enables. Any other value leaves the controls as they are, and the other
		' *_disp methods follow the same rule.
		Select Case disp
			Case 0
				FUNC_41.Enabled = False
				FUNC_42.Enabled = False
				chkAutoClearBuffer.Enabled = False
			Case 1
				FUNC_41.Enabled = True
				FUNC_42.Enabled = True
				chkAutoClearBuffer.Enabled = True
		End Select
	End Sub
	
	Sub bdl_disp(ByRef disp As Short)
		Select Case disp
			Case 0
				Command4.Enabled = False
				Command5.Enabled = False
				Command13(0).Enabled = False
				Command13(1).Enabled = False
			Case 1
				Command4.Enabled = True
				Command5.Enabled = True
				Command13(0).Enabled = True
				Command13(1).Enabled = True
		End Select
	End Sub
	
	Sub prm_disp(ByRef disp As Short)
		Select Case disp
			Case 0
				FUNC_61.Enabled = False
				FUNC_62.Enabled = False
			Case 1
				FUNC_61.Enabled = True
				FUNC_62.Enabled = True
		End Select
	End Sub
	
	Sub def_disp(ByRef disp As Short)
		Select Case disp
			Case 0
				Command6.Enabled = False
				Command10.Enabled = False
			Case 1
				Command6.Enabled = True
				Command10.Enabled = True
		End Select
	End Sub
	
	
	Private Sub TVcc_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TVcc.TextChanged
		
		' Works the same way as in MCU_Freq: ".5" becomes "0.5" with the caret after "0.".
		If Mid(TVcc.Text, 1, 1) = "." Then
			TVcc.Text = "0" & TVcc.Text
			TVcc.SelectionStart = 2
		End If
		iEdit_set()
	End Sub
End Class
