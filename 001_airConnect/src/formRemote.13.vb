' Filters keystrokes and normalises text in the form's input boxes, records which tab was being
' edited, and closes out device commands that return through the shared reply buffer. The
' completion handlers read IRQ_Data and clear it before acting, send "@" back, turn any reply text
' before "%" into command_err, and show a dialog only when command_mode is not above zero. Every
' completion or timeout path ends by calling the matching File.FUNC41/FUNC43_EXECUTE_END.
' BLOCK_ARA and BLOCK_ARA_SUB map a hex address to the start or end of its block using the block
' table on frmMemConfig. Header_Make builds a hex header line for a file.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class formRemote
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Lets through digits, backspace and one decimal point. A second "." is turned into 0, and a
	''' key code of 0 sets Handled so nothing is inserted.
	''' </summary>
	Private Sub TVcc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TVcc.KeyPress
		Dim Cnt As Integer
		Dim Key As Short
		Key = Asc(eventArgs.KeyChar)
		If Key = Asc(".") Then
			For Cnt = 1 To Len(TVcc.Text)
				If Mid(TVcc.Text, Cnt, 1) = "." Then
					Key = 0
				End If
			Next
		End If
		' data3_chk takes its argument ByRef, so it gets a copy and only its return value is used.
		Dim KeyR As Short = Key
		Key = data3_chk(KeyR)
		eventArgs.KeyChar = Chr(Key)
		If Key = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' Val normalises the text: "007.50" becomes "7.5", "12" becomes "12.0" and empty text becomes
	''' "0.0".
	''' </summary>
	Private Sub TVcc_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TVcc.Leave
		TVcc.Text = CStr(Val(TVcc.Text))
		If InStr(TVcc.Text, ".") = 0 Then
			TVcc.Text = TVcc.Text & ".0"
		End If
	End Sub

	''' <summary>
	''' Any change to the baud rate, verify mode or WDT boxes marks the form as edited through
	''' iEdit_set.
	''' </summary>
	Private Sub UART_Baud_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UART_Baud.TextChanged
		iEdit_set()
	End Sub

	Private Sub UART_Baud_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UART_Baud.SelectedIndexChanged
		iEdit_set()
	End Sub

	Private Sub Verify_MODE_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Verify_MODE.SelectedIndexChanged
		iEdit_set()
	End Sub

	Private Sub WDT_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles WDT.TextChanged
		iEdit_set()
	End Sub
	Public Sub Ope_Unlock()
		Command1.Enabled = True
	End Sub
	''' <summary>
	''' Addresses are 8-digit hex strings compared as text, which follows numeric order only when
	''' both sides have the same length and case. FR "F" asks for the block start and any other
	''' value asks for the block end. Outside the F_D6_F..F_D6_S range, the range bound itself is
	''' returned. Rows 0–12 are scanned in turn, and reaching row 13 hands the address to that last
	''' row's block size.
	''' </summary>
	Public Function BLOCK_ARA(ByRef data As String, ByRef FR As String) As String
		Dim cnt As Integer
		Dim wBLOCK As String
		wBLOCK = ""
		If data >= frmMemConfig.F_D6_F.Text And data <= frmMemConfig.F_D6_S.Text Then
			For cnt = 0 To 13
				If cnt >= 13 Then
					wBLOCK = BLOCK_ARA_SUB(data, frmMemConfig.G_STS(cnt).Text, frmMemConfig.G_BSZ(cnt).Text, FR)
					Exit For
				Else
					If data = frmMemConfig.G_STS(cnt).Text Then
						If FR = "F" Then
							wBLOCK = frmMemConfig.G_STS(cnt).Text
						Else
							' Block end is start + size - 1: start "00020000" with size "00008000"
							' gives "00027FFF". Right pads the result to 8 digits.
							wBLOCK = Strings.Right("00000000" & Hex(CULng("&H" & frmMemConfig.G_STS(cnt).Text) + CULng("&H" & frmMemConfig.G_BSZ(cnt).Text) - 1UL), 8)
						End If
						Exit For
					ElseIf data > frmMemConfig.G_STS(cnt).Text AndAlso (data < frmMemConfig.G_STS(cnt + 1).Text Or frmMemConfig.G_STS(cnt + 1).Text = "") Then
						wBLOCK = BLOCK_ARA_SUB(data, frmMemConfig.G_STS(cnt).Text, frmMemConfig.G_BSZ(cnt).Text, FR)
						Exit For
					Else
					End If
				End If
			Next cnt
		Else
			If FR = "F" Then
				wBLOCK = frmMemConfig.F_D6_F.Text
			Else
				wBLOCK = frmMemConfig.F_D6_S.Text
			End If
		End If
		BLOCK_ARA = wBLOCK
	End Function

	''' <summary>
	''' Moves wStart up by size until it passes cur. The last step reached is then the block start,
	''' and wStart - 1 is the block end. Start 1000, size 1000, cur 2345: wStart goes 1000, 2000,
	''' 3000, so "F" gives 00002000 and otherwise 00002FFF.
	''' </summary>
	Public Function BLOCK_ARA_SUB(ByRef cur As String, ByRef start As String, ByRef size As String, ByRef FR As String) As String
		Dim wBLOCK As String
		Dim wStart As ULong
		Dim wCur As ULong
		wStart = CULng("&H" & start)
		wCur = CULng("&H" & cur)
		Do Until wCur < wStart
			wStart = wStart + CULng("&H" & size)
		Loop
		If FR = "F" Then
			wBLOCK = Strings.Right("00000000" & Hex((wStart - CULng("&H" & size))), 8)
		Else
			wBLOCK = Strings.Right("00000000" & Hex((wStart - 1UL)), 8)
		End If
		BLOCK_ARA_SUB = wBLOCK
	End Function

	''' <summary>
	''' The reply is taken from IRQ_Data and cleared before "@" is sent, so a later reply cannot be
	''' mixed in. A reply of "123:ABC%" sets command_err to "123:ABC", then the device is reset
	''' after 500 ms.
	''' </summary>
	Public Sub Pro_bin_Send_End()
		Dim wData As String
		Dim cnt As Integer
		Dim wCheck As Boolean

		On Error GoTo Err_SUB

		wData = IRQ_Data
		IRQ_Data = ""
		wCheck = Send(COM_MODE, "@")
		If InStr(wData, "[D]") Then
			Dummy_Cmd_Flag = True
		End If
		If InStr(wData, "%") Then
			If command_mode > 0 Then
				command_err = Strings.Left(wData, InStr(wData, "%") - 1)
			Else
				Beep()
				cnt = MsgBox(Strings.Left(wData, InStr(wData, "%") - 1), MsgBoxStyle.Critical, "AF930 ERR")
				command_err = Strings.Left(wData, InStr(wData, "%") - 1)
			End If
			Sleep(500)
			Reset_ESC()
		End If
		File.FUNC41_EXECUTE_END()

		Exit Sub
' Any runtime error lands here and is reported as a timeout, using the default text when
' tout_err_msg is empty.
Err_SUB:
		If tout_err_msg = "" Then
			tout_err_msg = "111:AF930 Time Out 01"
		End If
		If command_mode > 0 Then
			command_err = tout_err_msg
		Else
			cnt = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
			command_err = tout_err_msg
		End If
		File.FUNC41_EXECUTE_END()
	End Sub

	Public Sub Pro_bin_Send_Timeout()
		Dim cnt As Integer
		' Timer1 is stopped first so the timeout cannot fire again while it is being reported.
		Timer1.Enabled = False
		tout_err_msg = "111:AF930 Time Out 01"
		If command_mode > 0 Then
			command_err = tout_err_msg
		Else
			cnt = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
			command_err = tout_err_msg
		End If
		File.FUNC41_EXECUTE_END()
		IRQ_Data = ""
	End Sub

	Public Sub File_bin_Send_end()
		Dim wData As String
		Dim w_file As String
		Dim cnt As Integer
		Dim wCheck As Boolean
		Dim wBoo As Boolean

		On Error GoTo Err_SUB

		' Upper-cased file name after the last slash or backslash of command_str: "C:/dir\a.bin"
		' gives "A.BIN".
		w_file = UCase(Mid(command_str, InStrRev(Replace(command_str, "/", "\"), "\") + 1))
		wData = IRQ_Data
		IRQ_Data = ""
		wCheck = Send(COM_MODE, "@")
		If InStr(wData, "[D]") Then
			Dummy_Cmd_Flag = True
		End If
		If InStr(wData, "%") Then
			If command_mode > 0 Then
				command_err = Strings.Left(wData, InStr(wData, "%") - 1)
			Else
				Beep()
				cnt = MsgBox(Strings.Left(wData, InStr(wData, "%") - 1), MsgBoxStyle.Critical, "AF930 ERR")
			End If
			Reset_ESC()
		End If

		' For any mode other than 323, func_97 alone decides between the normal end and the error
		' path, and the file list is left alone.
		If command_mode <> 323 Then
			If func_97() Then
				GoTo End_SUB
			End If
			GoTo Err_SUB
		End If

		' A name already in PC_file is skipped, so both the list entry and the tree node are added
		' once.
		For cnt = 0 To PC_file.Items.Count - 1
			If VB6.GetItemString(PC_file, cnt) = w_file Then
				wBoo = True
				Exit For
			End If
		Next cnt

		If wBoo = False Then
			PC_file.Items.Add(w_file)
			' With command_disp, the module's folder node is selected first. The new node goes
			' under it unless SI_exec_flg is set, in which case it goes under the root, as it also
			' does without command_disp.
			If command_disp = True Then
				frmTreeView.SelectedNode = frmTreeView.GetFolderNode(C_module.Text)
				If SI_exec_flg = True Then
					Call fold_file.Add_TvwNode(frmTreeView.RootNode, 0, w_file)
				Else
					Call fold_file.Add_TvwNode(frmTreeView.SelectedNode, 0, w_file)
				End If
			Else
				Call fold_file.Add_TvwNode(frmTreeView.RootNode, 0, w_file)
			End If
		End If

End_SUB:
		File.FUNC43_EXECUTE_END()
		IRQ_Data = ""
		Exit Sub

' A pending FileFolder_Full message takes priority over the timeout text and is cleared so it is
' reported only once.
Err_SUB:
		If tout_err_msg = "" Then
			tout_err_msg = "111:AF930 Time Out 01"
		End If
		If command_mode > 0 Then
			If FileFolder_Full <> "" Then
				command_err = FileFolder_Full
				FileFolder_Full = ""
			Else
				command_err = tout_err_msg
			End If
		Else
			cnt = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
		End If
		File.FUNC43_EXECUTE_END()
		IRQ_Data = ""
	End Sub

	Public Sub File_bin_Send_Timeout()
		Dim cnt As Integer
		Timer1.Enabled = False
		tout_err_msg = "111:AF930 Time Out 01"
		If command_mode > 0 Then
			command_err = tout_err_msg
		Else
			cnt = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
		End If
		File.FUNC43_EXECUTE_END()
		IRQ_Data = ""
	End Sub

	''' <summary>
	''' 1 enables the controls and any other value disables them. Command1 and the tree's find
	''' buttons change only when Comm_Err is 0, and Command1 stays off while e_soft is "0000".
	''' COM_MODE values other than 1 and 3 leave the address and port boxes as they were.
	''' </summary>
	Public Sub Key_onoff(ByRef onoff As Short)
		If onoff = 1 Then
			SSTab1.Enabled = True
			Command8.Enabled = True
			If Comm_Err = 0 Then
				If E_ParaChr.e_soft = "0000" Then
					Command1.Enabled = False
				Else
					Command1.Enabled = True
				End If
				frmTreeView.cmdFind.Enabled = True
				frmTreeView.cmdAllView.Enabled = True
			End If
			Select Case COM_MODE
				Case 1
					cmbAddress.Enabled = True
					Port.Enabled = True
				Case 3
					cmbAddress.Enabled = False
					Port.Enabled = False
			End Select
			frmTreeView.NodeEnabled = True
		Else
			SSTab1.Enabled = False
			Command8.Enabled = False
			Command1.Enabled = False
			cmbAddress.Enabled = False
			Port.Enabled = False
			frmTreeView.NodeEnabled = False
			frmTreeView.cmdAllView.Enabled = False
			frmTreeView.cmdFind.Enabled = False
		End If
	End Sub

	''' <summary>
	''' Joins the first 64 characters of each of the 32 Para66 entries, up to 2048 characters.
	''' Shorter entries are not padded, so later entries shift toward the front.
	''' </summary>
	Public Sub Para_Set_Temp()
		Dim cnt As Integer
		Dim wStr As String
		Dim wStr2 As String
		wStr2 = ""
		P_Moji1K.Moto1K = ""
		For cnt = 0 To 31
			wStr = Strings.Left(M_Para66.Para66(cnt), 64)
			wStr2 = wStr2 & wStr
		Next cnt
		P_Moji1K.Moto1K = wStr2
		Temp_Para.Moto1K = P_Moji1K.Moto1K
	End Sub

	''' <summary>
	''' Each dataN_chk returns the key code to use, or 0 with a beep to reject it. 8 is backspace.
	''' This one allows hex digits and turns a–f (97–102) into capitals by subtracting 32.
	''' </summary>
	Public Function data1_chk(ByRef Key As Short) As Short
		Dim wChar As String
		wChar = UCase(Chr(Key))
		If wChar >= "0" And wChar <= "9" Or wChar >= "A" And wChar <= "F" Or Key = 8 Then
			If Key >= 97 And Key <= 102 Then
				Key = Key - 32
			End If
		Else
			Key = 0
			Beep()
		End If
		data1_chk = Key
	End Function

	''' <summary>
	''' Digits and letters, with lower case turned into capitals.
	''' </summary>
	Public Function data2_chk(ByRef Key As Short) As Short
		Dim wChar As String
		wChar = UCase(Chr(Key))
		If wChar >= "0" And wChar <= "9" Or wChar >= "A" And wChar <= "Z" Or Key = 8 Then
			If Key >= 97 And Key <= 122 Then
				Key = Key - 32
			End If
		Else
			Key = 0
			Beep()
		End If
		data2_chk = Key
	End Function

	''' <summary>
	''' Same as data2_chk, plus "." (46).
	''' </summary>
	Public Function data2a_chk(ByRef Key As Short) As Short
		Dim wChar As String
		wChar = UCase(Chr(Key))
		If wChar >= "0" And wChar <= "9" Or wChar >= "A" And wChar <= "Z" Or Key = 8 Or Key = 46 Then
			If Key >= 97 And Key <= 122 Then
				Key = Key - 32
			End If
		Else
			Key = 0
			Beep()
		End If
		data2a_chk = Key
	End Function

	''' <summary>
	''' Digits, backspace and "." only, with no case change.
	''' </summary>
	Public Function data3_chk(ByRef Key As Short) As Short
		Dim wChar As String
		wChar = UCase(Chr(Key))
		If wChar >= "0" And wChar <= "9" Or Key = 8 Or Key = 46 Then
		Else
			Key = 0
			Beep()
		End If
		data3_chk = Key
	End Function

	''' <summary>
	''' Only "0", "1" and backspace.
	''' </summary>
	Public Function data4_chk(ByRef Key As Short) As Short
		Dim wChar As String
		wChar = UCase(Chr(Key))
		If wChar >= "0" And wChar <= "1" Or Key = 8 Then
		Else
			Key = 0
			Beep()
		End If
		data4_chk = Key
	End Function

	''' <summary>
	''' Digits and letters plus "-" (45) and "_" (95).
	''' </summary>
	Public Function data5_chk(ByRef Key As Short) As Short
		Dim wChar As String
		wChar = UCase(Chr(Key))
		If wChar >= "0" And wChar <= "9" Or wChar >= "A" And wChar <= "Z" Or Key = 8 Or Key = 45 Or Key = 95 Then
			If Key >= 97 And Key <= 122 Then
				Key = Key - 32
			End If
		Else
			Key = 0
			Beep()
		End If
		data5_chk = Key
	End Function

	''' <summary>
	''' As data5_chk, plus "\" (92) and ":" (58).
	''' </summary>
	Public Function data6_chk(ByRef Key As Short) As Short
		Dim wChar As String
		wChar = UCase(Chr(Key))
		If wChar >= "0" And wChar <= "9" Or wChar >= "A" And wChar <= "Z" Or Key = 8 Or Key = 45 Or Key = 95 Or Key = 92 Or Key = 58 Then
			If Key >= 97 And Key <= 122 Then
				Key = Key - 32
			End If
		Else
			Key = 0
			Beep()
		End If
		data6_chk = Key
	End Function

	''' <summary>
	''' Every "." is zeroed before data3_chk, so this box takes only whole numbers.
	''' </summary>
	Private Sub WDT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles WDT.KeyPress
		Dim Key As Short
		Key = Asc(eventArgs.KeyChar)
		If Key = Asc(".") Then
			Key = 0
		End If
		Dim KeyR As Short = Key
		Key = data3_chk(KeyR)
		eventArgs.KeyChar = Chr(Key)
		If Key = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub WDT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles WDT.Leave
		' "0050" becomes "50" and empty text becomes "0".
		WDT.Text = CStr(Val(WDT.Text))
	End Sub

	Public Sub Check_YSM_main()
		Dim cnt As Integer
		Dim wData As String

		On Error GoTo Err_SUB

		' A reply containing "%" restores the cursor and returns without a report. An empty reply
		' falls through to Err_SUB as a timeout. Any other reply waits 1 s and resets unless
		' Dummy_Cmd_Flag is set.
		wData = Command_Send3("U98" & vbCr & "U" & vbCr)
		If wData = "" Then
		Else
			If InStr(wData, "%") Then
				Me.Cursor = System.Windows.Forms.Cursors.Default
				Exit Sub
			End If
			Call Sleep(1000)
			If Dummy_Cmd_Flag = False Then
				Call Reset_ESC()
			End If
			Exit Sub
		End If

Err_SUB:
		If tout_err_msg = "" Then
			tout_err_msg = "111:AF930 Time Out 01"
		End If
		If command_mode > 0 Then
			command_err = tout_err_msg
		Else
			cnt = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
		End If
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub

	''' <summary>
	''' Returns True only when Reset_ESC gives nonzero and the UE0 reply is non-empty and has no
	''' "%".
	''' </summary>
	Public Function FUNCE0_Set() As Boolean
		Dim wData As String
		If Reset_ESC() <> 0 Then
			wData = Command_Send("UE0" & vbCr & "U" & vbCr)
			If wData = "" Then
			Else
				If InStr(wData, "%") = 0 Then
					FUNCE0_Set = True
					Exit Function
				End If
			End If
		End If
		FUNCE0_Set = False
	End Function

	Public Sub iEdit_set()
		iEDIT = 1
		iEDIT_P = CShort(SSTab1.SelectedIndex)
	End Sub

	Public Function Header_Make(ByRef data As String, ByRef filename As String) As String
		Dim cnt As Integer
		Dim wFsize As Integer
		Dim wEndByte As Integer
		Dim wEndByte2 As Integer
		Dim wCode As String
		Dim wHead As String
		Dim wData As String
		wFsize = FileLen(data)
		For cnt = Len(data) To 1 Step -1
			If Mid(data, cnt, 1) = "\" Or Mid(data, cnt, 1) = "/" Then
				' filename is ByRef, so the caller gets the upper-cased name after the last
				' backslash or slash. With neither the passed value stays.
				filename = UCase(Mid(data, cnt + 1))
				Exit For
			End If
		Next cnt
		' Name, then " yyyy/mm/dd hh:mm:ss ", then the size as 16 digits: "A.BIN" gives 5 + 21 +
		' 16 = 42 characters.
		wData = filename & VB6.Format(FileDateTime(data), " yyyy\/mm\/dd hh:mm:ss ") & VB6.Format(wFsize, "0000000000000000")
		wEndByte = 0
		wCode = ""
		For cnt = 1 To Len(wData)
			wEndByte2 = Asc(Mid(wData, cnt, 1))
			wEndByte = wEndByte + wEndByte2
			wCode = wCode & Strings.Right("00" & Hex(wEndByte2), 2)
		Next cnt
		' The sum is incremented and bit-inverted, and the low byte is kept. A sum of &H1234 gives
		' &H1235, then &HFFFFEDCA, so the checksum is "CA".
		wEndByte = wEndByte + 1
		wEndByte = -1 Xor wEndByte

		' The length field counts the text plus 2, so 42 characters give "2C". It is followed by
		' "01", the hex of each character, the checksum and CRLF.
		wHead = Strings.Right("00" & Hex(Len(wData) + 2), 2) & "01" & wCode & Strings.Right("00" & Hex(wEndByte), 2) & vbCrLf
		Header_Make = wHead
	End Function
End Class
