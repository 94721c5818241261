' Sends a PC file to the AF930 in chunks over a socket or USB link while watching the device's
' replies, parses the device's file and folder listing, fills the baud-rate pick lists, and
' handles the purge, licence, format, time and log-setting buttons. The shared command_mode value
' gates these operations: 0 means idle, -1 means a user-started action is running, and a positive
' value means an externally driven command, whose errors go to command_err instead of a message
' box. Replies are scanned for '%' (the text before it is the error message), ']' (ends the wait)
' and '[D]', and '%' or ']' is acknowledged by sending '@'. Timeouts use Timer1 with the time_out
' flag, which the waiting loops never set themselves and which only changes while DoEvents lets
' other handlers run.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class formRemote
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Sends the file at path data in this order: escape reset, an upload command (U49, or U4D2
	''' when SI_exec_flg is set), a header from Header_Make, the bytes in chunks, then a wait for
	''' the final reply. Each failure path, including Reset_ESC returning 0 or Command_Send2
	''' returning 1, ends in the ERR_ block, which reports tout_err_msg. With command_mode 67 and no
	''' timeout in the final wait, the file name is also added to PC_file and the tree.
	''' </summary>
	Public Sub File_bin_Send(ByRef data As String)
		Dim buf() As Byte
		Dim str1 As String
		Dim fname As String = ""
		Dim FILE_LENGTH As Integer
		Dim BinaryBuf As String
		Dim Receive_num1 As Integer
		Dim Lngx As Integer
		Dim i, Receive_num As Integer
		Dim msg As String
		Dim tmp_wk1 As Integer
		Dim decide_flag As Boolean
		Dim npos As Short
		Dim Receive_PC_String As String = ""
		Dim error_cd As UInteger
		Dim sspec As Integer
		Dim diff_x As Boolean

		' Any runtime error, such as FileLen on a missing path, also jumps to ERR_, where file
		' number 1 is closed.
		On Error GoTo ERR_ 'for file communication errors

		If Reset_ESC() <> 0 Then
			'File Open Operation
			If SI_exec_flg = False Then
				str1 = "U49"
			Else
				str1 = "U4D2"
			End If
			If Command_Send2(str1 & vbCr & "U" & vbCr) = 1 Then
				Reset_ESC()
			Else
				FILE_LENGTH = FileLen(data)

				' fname is filled here and used at the end for the PC_file and tree entries.
				msg = Header_Make(data, fname) 'data = Filepath, fname = filename must return
				If Send(COM_MODE, msg) = False Then GoTo ERR_

				'--- File Data Send --------
				File.ProgressBar1.Value = 0
				Lngx = 0
				BinaryBuf = ""

				' Chunk size per send: 1024 bytes on the socket link (COM_MODE 1), 32768 bytes on
				' USB.
				If COM_MODE = 1 Then
					Receive_num1 = 1024 'Must be the same as Source_Make1 Kbyte=1024 decimal
				Else
					Receive_num1 = 32 * 1024 'Must be the same as Source_Make1 Kbyte=1024 decimal
				End If

				ReDim buf(Receive_num1 - 1)
				' i counts bytes still to read and Receive_num bytes read so far. Only the final
				' partial chunk shrinks buf, so FileGet reads exactly the remaining bytes: a
				' 2500-byte file on the socket goes out as 1024, 1024 and 452 bytes. A 0-byte file
				' sends no chunk.
				i = FILE_LENGTH

				FileOpen(1, data, OpenMode.Binary, OpenAccess.Read)
				Do While Not EOF(1)
					If i > Receive_num1 Then
						Receive_num = Receive_num + Receive_num1
						i = i - Receive_num1
					ElseIf i > 0 Then
						Receive_num = Receive_num + i
						ReDim buf(i - 1)
						i = 0
					ElseIf i = 0 Then
						Exit Do
					End If

					'--- File Read -------
					FileGet(1, buf)
					System.Windows.Forms.Application.DoEvents()

					' On the socket link the device may answer mid-transfer, so Receive is polled
					' with mode 0 before each chunk and the text gathers in BinaryBuf; a '%' in it
					' aborts the upload after acknowledging with '@'.
					If COM_MODE = 1 Then
						'Received string:
						Receive_PC_String = ""
						Receive(COM_MODE, 0, Receive_PC_String)
						If Len(Receive_PC_String) > 0 Then
							BinaryBuf = BinaryBuf & Receive_PC_String
							npos = InStr(BinaryBuf, "%")
							If npos Then
								decide_flag = Send(COM_MODE, "@")
								' The error message is the text before the first '%'; in command
								' mode it is only stored, otherwise it is shown and also stored.
								If command_mode > 0 Then
									command_err = Strings.Left(BinaryBuf, InStr(BinaryBuf, "%") - 1)
								Else
									Beep()
									tmp_wk1 = MsgBox(Strings.Left(BinaryBuf, InStr(BinaryBuf, "%") - 1), MsgBoxStyle.Critical, "AF930 ERR")
									command_err = Strings.Left(BinaryBuf, InStr(BinaryBuf, "%") - 1)
								End If

								FileClose(1)
								Reset_ESC()
								Exit Sub
							End If
						End If
					End If

					If COM_MODE = 1 Then
						' Arms Timer1 at 60000 ms with over_min from Time_Out_Set_Fun and clears
						' winsock_complete before SendData, then waits for either flag while
						' pumping messages.
						over_min = Time_Out_Set_Fun - 1
						Timer1.Interval = 60000
						time_out = False
						Timer1.Enabled = True
						winsock_complete = False
						WinSock1(socket_no).SendData(buf)
						Do
							If winsock_complete = True Or time_out Then
								Timer1.Enabled = False
								Exit Do
							End If
							System.Windows.Forms.Application.DoEvents()
						Loop
						If time_out Then
							FileClose(1)
							tout_err_msg = "111:AF930 Time Out 01"
							GoTo ERR_
						End If
					Else
						' The USB send uses a timeout of 3000 for this call only, then
						' TIME_OUT_SEC and half of it are restored for later calls.
						airUSB.USB_SetTimeout(3000, 1)
						error_cd = airUSB.USB_SendDataB(buf, UBound(buf) + 1, sspec)
						airUSB.USB_SetTimeout(TIME_OUT_SEC, CInt(TIME_OUT_SEC / 2))
						' For this one error code the device is read once: a reply containing '%'
						' becomes BinaryBuf and the send loop ends, so the wait below exits at
						' once and reports it; any other reply is treated as a timeout. Other
						' non-zero codes report a USB error.
						If error_cd = &H20001021UI Then
							'AF930 Don't return data
							Receive_PC_String = ""
							airUSB.USB_ReceiveData(Receive_PC_String, 0, sspec)
							If InStr(Receive_PC_String, "%") Then
								BinaryBuf = Receive_PC_String
								Exit Do
							Else
								FileClose(1)
								tout_err_msg = "111:AF930 Time Out 01"
								GoTo ERR_
							End If
						ElseIf error_cd <> 0 Then
							FileClose(1)
							tout_err_msg = "902:USB Communication Error."
							GoTo ERR_
						End If
					End If

					' Progress is a percentage of FILE_LENGTH: after 1024 of 2500 bytes it is 1024
					' / 2500 * 100 = 40.96, stored as 41. Lngx keeps the last reported count, so
					' the bar is updated only when the count grows by more than one byte.
					If (Lngx + 1) < Receive_num Then
						File.ProgressBar1.Value = Receive_num / FILE_LENGTH * 100
						Lngx = Receive_num
					End If
					'--- End of File Send ------
				Loop
				FileClose(1)

				' Waits for the closing reply, ending on ']', '%' or timeout. Each received piece
				' restarts the 60000 ms timer, so the limit applies to silence, not to total time.
				over_min = Time_Out_Set_Fun - 1
				Timer1.Interval = 60000
				time_out = False
				Timer1.Enabled = True
				Do
					System.Windows.Forms.Application.DoEvents()
					If InStr(BinaryBuf, "]") Or InStr(BinaryBuf, "%") Or time_out Then
						Timer1.Enabled = False
						Exit Do
					End If
					If Receive(COM_MODE, 1, Receive_PC_String) Then
						Timer1.Enabled = False
						BinaryBuf = BinaryBuf & Receive_PC_String
						over_min = Time_Out_Set_Fun - 1
						Timer1.Interval = 60000
						time_out = False
						Timer1.Enabled = True
					End If
				Loop
				' '[D]' anywhere in the reply sets Dummy_Cmd_Flag.
				If InStr(BinaryBuf, "]") Or InStr(BinaryBuf, "%") Then
					decide_flag = Send(COM_MODE, "@")
				End If
				If InStr(BinaryBuf, "[D]") Then
					Dummy_Cmd_Flag = True
				End If
				Timer1.Enabled = False
				' A timeout only sets the message here and then continues into ERR_, which reports
				' it; the other branch leaves through Exit Sub.
				If time_out Then
					tout_err_msg = "111:AF930 Time Out 01"
				Else
					If InStr(BinaryBuf, "%") Then
						If command_mode > 0 Then
							command_err = Strings.Left(BinaryBuf, InStr(BinaryBuf, "%") - 1)
						Else
							Beep()
							tmp_wk1 = MsgBox(Strings.Left(BinaryBuf, InStr(BinaryBuf, "%") - 1), MsgBoxStyle.Critical, "AF930 ERR")
						End If
						Reset_ESC()
					End If
					' diff_x becomes True when PC_file already lists fname, so a name is never
					' added twice. The tree node goes under the module folder's node only when
					' command_disp is set and SI_exec_flg is not; in every other case it goes
					' under the root.
					If command_mode = 67 Then
						For tmp_wk1 = 0 To PC_file.Items.Count - 1
							If GetItemString(PC_file, tmp_wk1) = fname Then
								diff_x = True
								Exit For
							End If
						Next tmp_wk1
						If diff_x = False Then
							PC_file.Items.Add(fname)
							If command_disp = True Then
								frmTreeView.SelectedNode = frmTreeView.GetFolderNode(C_module.Text)

								If SI_exec_flg = True Then
									Call Add_TvwNode(frmTreeView.RootNode, 0, fname)
								Else
									With frmTreeView
										Call Add_TvwNode(.SelectedNode, 0, fname)
									End With
								End If
							Else
								Call Add_TvwNode(frmTreeView.RootNode, 0, fname)
							End If
						End If
					End If
					Exit Sub
				End If
			End If
		End If

' Default message is the AF930 timeout text. In command mode a pending FileFolder_Full message,
' such as one set by the list parsers below, takes priority and is cleared once copied to
' command_err.
ERR_: 'AF930 Time Out 01
		FileClose(1)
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
			tmp_wk1 = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
		End If
	End Sub
	''' <summary>
	''' Starts an upload like File_bin_Send, but always through WinSock1 with fixed 1024-byte
	''' chunks, and does not wait for the final reply. On success it returns 1 with Timer1 armed,
	''' IRQ_Data emptied, IRQ_Flag set and the socket's arrival data cleared, so the reply is not
	''' read here. Every failure returns 0 after reporting through command_err or a message box, and
	''' a '%' seen mid-transfer is handled as in File_bin_Send.
	''' </summary>
	Public Function File_bin_Send_start(ByRef data As String) As Short
		Dim buf() As Byte
		Dim str1 As String
		Dim fname As String = ""
		Dim FILE_LENGTH As Integer
		Dim Receive_PC_String As String
		Dim Lngx, i As Integer
		Dim Receive_num As Integer
		Dim msg As String
		Dim tmp_wk1 As Integer
		Dim decide_flag As Boolean
		Dim npos As Short
		Dim Receive_BUF As String = ""

		On Error GoTo ERR_

		If Reset_ESC() <> 0 Then
			If SI_exec_flg = False Then
				str1 = "U49"
			Else
				str1 = "U4D2"
			End If
			If Command_Send2(str1 & vbCr & "U" & vbCr) = 1 Then
				Reset_ESC()
			Else
				FILE_LENGTH = FileLen(data)
				msg = Header_Make(data, fname)
				If Send(COM_MODE, msg) = False Then GoTo ERR_
				File.ProgressBar1.Value = 0
				Lngx = 0
				Receive_PC_String = ""
				' Same chunk bookkeeping as File_bin_Send: a 1500-byte file goes out as 1024 and
				' 476 bytes.
				ReDim buf(1023)
				i = FILE_LENGTH
				FileOpen(1, data, OpenMode.Binary, OpenAccess.Read)
				Do While Not EOF(1)
					If i > 1024 Then
						Receive_num = Receive_num + 1024
						i = i - 1024
					ElseIf i > 0 Then
						Receive_num = Receive_num + i
						ReDim buf(i - 1)
						i = 0
					ElseIf i = 0 Then
						Exit Do
					End If
					FileGet(1, buf)
					System.Windows.Forms.Application.DoEvents()
					' Polled text is appended to Receive_PC_String and the whole accumulated text
					' is searched, so a '%' arriving in a later poll still yields the full message
					' before it.
					Receive(COM_MODE, 0, Receive_BUF)
					If Len(Receive_BUF) > 0 Then
						Receive_PC_String = Receive_PC_String & Receive_BUF
						npos = InStr(Receive_PC_String, "%")
						If npos Then
							decide_flag = Send(COM_MODE, "@")
							If command_mode > 0 Then
								command_err = Strings.Left(Receive_PC_String, InStr(Receive_PC_String, "%") - 1)
							Else
								Beep()
								tmp_wk1 = MsgBox(Strings.Left(Receive_PC_String, InStr(Receive_PC_String, "%") - 1), MsgBoxStyle.Critical, "AF930 ERR")
								command_err = Strings.Left(Receive_PC_String, InStr(Receive_PC_String, "%") - 1)
							End If
							FileClose(1)
							Reset_ESC()
							File_bin_Send_start = 0
							Exit Function
						End If
					End If
					over_min = Time_Out_Set_Fun - 1
					Timer1.Interval = 60000
					time_out = False
					Timer1.Enabled = True
					winsock_complete = False
					WinSock1(socket_no).SendData(buf)
					Do
						If winsock_complete = True Or time_out Then
							Timer1.Enabled = False
							Exit Do
						End If
						System.Windows.Forms.Application.DoEvents()
					Loop
					If time_out Then
						FileClose(1)
						tout_err_msg = "111:AF930 Time Out 01"
						GoTo ERR_
					End If
					If (Lngx + 1) < Receive_num Then
						File.ProgressBar1.Value = Receive_num / FILE_LENGTH * 100
						Lngx = Receive_num
					End If
				Loop
				FileClose(1)
				over_min = Time_Out_Set_Fun - 1
				Timer1.Interval = 60000
				time_out = False
				Timer1.Enabled = True
				' The timer armed just above keeps running after this function returns.
				IRQ_Data = ""
				IRQ_Flag = True
				Remote.WinSock1(socket_no).clearArrival()
				File_bin_Send_start = 1
				Exit Function
			End If
		End If

ERR_:
		FileClose(1)
		If tout_err_msg = "" Then
			tout_err_msg = "111:AF930 Time Out 01"
		End If
		If command_mode > 0 Then
			command_err = tout_err_msg
		Else
			tmp_wk1 = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
		End If
		File_bin_Send_start = 0
	End Function
	''' <summary>
	''' Parses the device's listing into three arrays in a fixed order: current-module files, root
	''' files, then folders. The first parser that fails stops the rest and gives False.
	''' </summary>
	Private Function Get_FileFolder_List(ByRef Inp As String) As Boolean
		'------------------ <<<< Current file list >>>>> ---------------------------
		If Get_CurrentFile_List(Inp) = False Then
			Return False
		End If
		'------------------ <<<< Root file list >>>>>> ----------------------------------
		If Get_RootFile_List(Inp) = False Then
			Return False
		End If
		'------------------ <<<< Yim Folder list >>>>> ----------------------------------
		If Get_YIMFolder_List(Inp) = False Then
			Return False
		End If

		Return True
	End Function
	Private Function Get_CurrentFile_List(ByRef Inp As String) As Boolean
		Dim npos, n2pos, x, ii As Integer
		Dim Curt_File_List As String
		Dim iii As Short

		On Error GoTo ERR_

		' The offset 19 skips the 17-character start marker and the two characters after it, so
		' npos points at the first name; entries are separated by vbCrLf. A missing end marker
		' makes n2pos 0 and the Mid length negative, which raises an error and returns False.
		npos = InStr(Inp, "/YIM-FILE-LIST S/") + 19
		n2pos = InStr(Inp, "/YIM-FILE-LIST E/")
		Curt_File_List = Mid(Inp, npos, n2pos - npos)
		ii = 1
		iii = 0
		' ii counts characters consumed, each name plus its CRLF. Example: section 'AB' CRLF 'C'
		' CRLF at npos 100 with n2pos 107 stores 'AB' (ii becomes 5) and 'C' (ii becomes 8), then
		' 108 >= 107 ends the loop. An entry without CRLF gives Left a length of -1, which raises
		' an error and returns False.
		Do
			If (npos + ii) >= n2pos Then Exit Do
			' At most 2048 entries are kept. In command mode the overflow text goes to
			' FileFolder_Full and the function returns False; interactively it warns, keeps the
			' first 2048 and returns True.
			If iii >= 2048 Then
				If command_mode > 0 Then
					FileFolder_Full = "206:Current Module File Full"
					GoTo ERR_
				Else
					Call MsgBox("206:Current Module File Full." & vbCrLf & _
					            "Some Files are not Displayed." & vbCrLf & _
					            "Please Purge some Files.", MsgBoxStyle.Critical, _
					            "Communication Check")
				End If
				Exit Do
			End If
			x = InStr(Curt_File_List, vbCrLf)
			pcfile(iii) = Trim(Strings.Left(Curt_File_List, x - 1))
			Curt_File_List = Strings.Right(Curt_File_List, Len(Curt_File_List) - x - 1)
			ii = ii + x + 1
			iii = iii + 1
		Loop
		Get_CurrentFile_List = True
		Exit Function

ERR_:
		Get_CurrentFile_List = False

	End Function
	Private Function Get_RootFile_List(ByRef Inp As String) As Boolean
		Dim npos, n2pos, x, ii As Integer
		Dim Root_File_List As String
		Dim iii As Integer

		On Error GoTo ERR_

		' Same parsing as Get_CurrentFile_List: the 18-character marker plus 2 gives the offset
		' 20, entries go to rtfile, and overflow is reported with code 205.
		npos = InStr(Inp, "/ROOT-FILE-LIST S/") + 20
		n2pos = InStr(Inp, "/ROOT-FILE-LIST E/")
		Root_File_List = Mid(Inp, npos, n2pos - npos)
		ii = 1
		iii = 0
		Do
			If (npos + ii) >= n2pos Then Exit Do
			If iii >= 2048 Then
				If command_mode > 0 Then
					FileFolder_Full = "205:Control File Full"
					GoTo ERR_
				Else
					Call MsgBox("205:Control File Full." & vbCrLf & _
					            "Some Files are not Displayed." & vbCrLf & _
					            "Please Purge some Files.", MsgBoxStyle.Critical, _
					            "Communication Check")
				End If
				Exit Do
			End If
			x = InStr(Root_File_List, vbCrLf)
			rtfile(iii) = Trim(Strings.Left(Root_File_List, x - 1))
			Root_File_List = Strings.Right(Root_File_List, Len(Root_File_List) - x - 1)
			ii = ii + x + 1
			iii = iii + 1
		Loop
		Get_RootFile_List = True
		Exit Function

ERR_:
		Get_RootFile_List = False
	End Function
	Private Function Get_YIMFolder_List(ByRef Inp As String) As Boolean
		Dim npos, n2pos, x, ii As Integer
		Dim Yim_Folder_List As String
		Dim iii As Integer

		On Error GoTo ERR_

		' Same parsing for folders: the 13-character marker plus 2 gives 15, entries go to
		' mfolder, and overflow uses code 204.
		npos = InStr(Inp, "/FOLD-LIST S/") + 15
		n2pos = InStr(Inp, "/FOLD-LIST E/")
		Yim_Folder_List = Mid(Inp, npos, n2pos - npos)
		ii = 1
		iii = 0
		Do
			If (npos + ii) >= n2pos Then Exit Do
			If iii >= 2048 Then
				If command_mode > 0 Then
					FileFolder_Full = "204:YIM Folder Full"
					GoTo ERR_
				Else
					Call MsgBox("204:YIM Folder Full." & vbCrLf & _
					            "Some Folders are not Displayed." & vbCrLf & _
					            "Plese Purge some Folders.", MsgBoxStyle.Critical, _
					            "Communication Check")
				End If
				Exit Do
			End If
			x = InStr(Yim_Folder_List, vbCrLf)
			mfolder(iii) = Trim(Strings.Left(Yim_Folder_List, x - 1))
			Yim_Folder_List = Strings.Right(Yim_Folder_List, Len(Yim_Folder_List) - x - 1)
			ii = ii + x + 1
			iii = iii + 1
		Loop
		Get_YIMFolder_List = True
		Exit Function

ERR_:
		Get_YIMFolder_List = False
	End Function
	''' <summary>
	''' Fills the K-line pick list and two parallel arrays in the same order, so a combo index is
	''' also the index into sKLine_Baud (shown text) and cKLine_Baud (matching code string). Seven
	''' rates, indices 0 to 6.
	''' </summary>
	Private Sub Set_KLine_ComboBox()
		Dim tmp_wk As Integer

		cmbKLine_Baudrate.Items.Clear()

		'  Buadrate STRING  [0]
		tmp_wk = 0
		sKLine_Baud(tmp_wk) = "125000"
		cKLine_Baud(tmp_wk) = "000B"
		cmbKLine_Baudrate.Items.Add(sKLine_Baud(tmp_wk))
		tmp_wk = tmp_wk + 1

		'   Buadrate STRING[1]
		sKLine_Baud(tmp_wk) = "76800"
		cKLine_Baud(tmp_wk) = "0008"
		cmbKLine_Baudrate.Items.Add(sKLine_Baud(tmp_wk))
		tmp_wk = tmp_wk + 1

		'   Buadrate STRING [2]
		sKLine_Baud(tmp_wk) = "57600"
		cKLine_Baud(tmp_wk) = "0006"
		cmbKLine_Baudrate.Items.Add(sKLine_Baud(tmp_wk))
		tmp_wk = tmp_wk + 1

		'   Buadrate STRING[3]
		sKLine_Baud(tmp_wk) = "38400"
		cKLine_Baud(tmp_wk) = "0005"
		cmbKLine_Baudrate.Items.Add(sKLine_Baud(tmp_wk))
		tmp_wk = tmp_wk + 1

		'   Buadrate STRING[4]
		sKLine_Baud(tmp_wk) = "19200"
		cKLine_Baud(tmp_wk) = "0003"
		cmbKLine_Baudrate.Items.Add(sKLine_Baud(tmp_wk))
		tmp_wk = tmp_wk + 1

		'    Buadrate STRING[5]
		sKLine_Baud(tmp_wk) = "10400"
		cKLine_Baud(tmp_wk) = "0009"
		cmbKLine_Baudrate.Items.Add(sKLine_Baud(tmp_wk))
		tmp_wk = tmp_wk + 1

		'    KBaud Rate STRING[6]
		sKLine_Baud(tmp_wk) = "9600"
		cKLine_Baud(tmp_wk) = "0002"
		cmbKLine_Baudrate.Items.Add(sKLine_Baud(tmp_wk))
		tmp_wk = tmp_wk + 1
	End Sub
	''' <summary>
	''' Same layout for CAN: four rates, indices 0 to 3, with sCAN_Baud shown in cmbCAN_Baudrate and
	''' cCAN_Baud holding the matching code string.
	''' </summary>
	Private Sub Set_CAN_ComboBox()
		Dim tmp_wk As Integer

		cmbCAN_Baudrate.Items.Clear()
		'Buadrate STRING  [0]
		tmp_wk = 0
		sCAN_Baud(tmp_wk) = "1M"
		cCAN_Baud(tmp_wk) = "00000740"
		cmbCAN_Baudrate.Items.Add(sCAN_Baud(tmp_wk))
		tmp_wk = tmp_wk + 1

		'Buadrate STRING  [1]
		sCAN_Baud(tmp_wk) = "500K"
		cCAN_Baud(tmp_wk) = "00002F40"
		cmbCAN_Baudrate.Items.Add(sCAN_Baud(tmp_wk))
		tmp_wk = tmp_wk + 1

		'Buadrate STRING  [2]
		sCAN_Baud(tmp_wk) = "250K"
		cCAN_Baud(tmp_wk) = "00002F41"
		cmbCAN_Baudrate.Items.Add(sCAN_Baud(tmp_wk))
		tmp_wk = tmp_wk + 1

		'Buadrate STRING  [3]
		sCAN_Baud(tmp_wk) = "125K"
		cCAN_Baud(tmp_wk) = "00002F43"
		cmbCAN_Baudrate.Items.Add(sCAN_Baud(tmp_wk))
		tmp_wk = tmp_wk + 1
	End Sub
	'-----------------------------------------------------------------------------------
	Public Function FUNC_F5_SEND(ByRef dt1 As String, ByRef dt2 As String) As Boolean
		Dim r_data As String

		' Sends UF5 with dt1 and dt2 joined by a space; any non-empty reply counts as success,
		' including one that contains '%'.
		r_data = Command_Send("UF5" & dt1 & " " & dt2 & vbCr & "U" & vbCr)
		If r_data = "" Then
			FUNC_F5_SEND = False
		Else
			FUNC_F5_SEND = True
		End If
	End Function
	''' <summary>
	''' Purges all device files with UF7. Runs from idle after a confirmation, or as command 247,
	''' and always leaves command_mode at 0.
	''' </summary>
	Public Sub All_Delete_Click()
		Dim r_data As String
		Dim flg, tmp_wk As Integer

		If command_mode <> 0 And command_mode <> 247 Then
			tmp_wk = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
			Exit Sub
		End If

		''--- Purge Message and File Control -----
		If command_mode = 0 Then
			tmp_wk = MsgBox("DOS File All Purge ?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Function")
			If tmp_wk = MsgBoxResult.Cancel Then Exit Sub
		End If
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		If command_mode = 0 Then command_mode = -1
		' From the second purge on, current_purge_flag is already set, so the current module's
		' folder node is selected and a left click on it is passed to the tree's click handler
		' before purging.
		If current_purge_flag Then
			frmTreeView.SelectedNode = frmTreeView.GetFolderNode(C_module.Text)
			frmTreeView.TreeView1_NodeMouseClick(Nothing, New System.Windows.Forms.TreeNodeMouseClickEventArgs(frmTreeView.SelectedNode, System.Windows.Forms.MouseButtons.Left, 1, 0, 0))
		End If
		current_purge_flag = True
		Call Key_onoff(0) 'key disable
		flg = 0
		' flg marks a failed exchange: Reset_ESC returning 0 or an empty UF7 reply. A reply
		' without '%' empties PC_file and pcfile, and the selected tree node is cleared only when
		' Para_Get_Flag is 2 or Para_Rcv_Flag is set.
		If Reset_ESC() = 0 Then
			flg = 1
		Else
			r_data = Command_Send3("UF7" & vbCr & "U" & vbCr & vbCr)
			If r_data = "" Then
				flg = 1
			Else
				If InStr(r_data, "%") = 0 Then
					PC_file.Items.Clear()
					System.Array.Clear(pcfile, 0, pcfile.Length)
					If (Para_Get_Flag = 2) Or Para_Rcv_Flag = True Then
						Call frmTreeView.NodeClear(frmTreeView.SelectedNode, 9)
					End If
				End If
			End If
		End If
		If flg = 1 Then
			If tout_err_msg = "" Then
				tout_err_msg = "111:AF930 Time Out 01"
			End If
			If command_mode > 0 Then
				command_err = tout_err_msg
			Else
				tmp_wk = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
			End If
		End If
		''--- Escape Code Send
		If InStr(tout_err_msg, "AF930 Time Out") = 0 Then
			Reset_ESC()
		End If
		Call Key_onoff(1) 'key enable
		command_mode = 0
		Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	''' <summary>
	''' Adds a licence file with UCB5. From idle the path comes from the formFile dialog through
	''' txtLicence, where empty means cancelled; as command 175 it comes from command_str. After a
	''' send with no error message the list is read again, but only when lstLicence already has
	''' items.
	''' </summary>
	Public Sub cmdAddLicence_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddLicence.Click
		Dim com_flg As Boolean
		Dim tmp_wk As Integer
		Dim Licence_file As String

		If command_mode <> 0 And command_mode <> 175 Then
			tmp_wk = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
			Exit Sub
		End If
		If command_mode = 0 Then
			txtLicence.Text = ""
			command_mode = -1
			File = New formFile()
			File_ACT = "AddLicence"
			File.ShowDialog()
			command_mode = 0
			If txtLicence.Text = "" Then Exit Sub
			Licence_file = txtLicence.Text
		Else
			Licence_file = command_str
			txtLicence.Text = command_str
		End If
		com_flg = AddLicence_FileCheck(Licence_file)
		If com_flg = False Then Exit Sub
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		Call Key_onoff(0)
		Call LicenceTab_Enable(False)
		'For Serial file send
		If Com_flag = True Then
		Else
			command_mode = -1
		End If
		Call License_Update_File_Send("UCB5", Licence_file)
		Call Key_onoff(1)
		Call LicenceTab_Enable(True)
		command_mode = 0
		' command_mode is 0 again here, so this refresh reports its errors in message boxes.
		If tout_err_msg = "" Then
			If lstLicence.Items.Count <> 0 Then
				Call cmdReadLicence_Click(cmdReadLicence, New System.EventArgs())
			End If
		End If
		Cursor = System.Windows.Forms.Cursors.Default
	End Sub

	' Reads the licence list, beside UCB5 (add) and UCB7 (licence file). The device answers one
	' "LICENCE,SERIAL" line per licence, then "[C]".
	Const LICENCE_READ_CMD As String = "UCB6"

	''' <summary>
	''' Fills lstLicence from the device. In mode 155 (read_licence) the list text also goes to
	''' command_str.
	''' </summary>
	Public Sub cmdReadLicence_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReadLicence.Click
		Dim save_mode As Short
		Dim tmp As String = ""
		Dim line As String
		Dim itm As System.Windows.Forms.ListViewItem

		If command_mode <> 0 And command_mode <> 155 Then
			MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
			Exit Sub
		End If
		' save_mode restores the caller's mode at the end: 0 from a click, 155 from a command; a
		' click runs as -1 meanwhile.
		save_mode = command_mode
		If command_mode = 0 Then command_mode = -1
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		Call Key_onoff(0)
		Call LicenceTab_Enable(False)
		' Clearing tout_err_msg first means only this exchange's error is shown. The command is
		' sent only when Reset_ESC returns 1; otherwise tmp stays empty and is reported as a
		' timeout.
		tout_err_msg = ""
		If Reset_ESC() = 1 Then tmp = Command_Send(LICENCE_READ_CMD & vbCr & "U" & vbCr)
		If tmp = "" Then
			If tout_err_msg = "" Then tout_err_msg = "111:AF930 Time Out 01"
			If command_mode > 0 Then
				command_err = tout_err_msg
			Else
				MsgBox(tout_err_msg, MsgBoxStyle.Critical, "AF930 ERROR")
			End If
		ElseIf InStr(tmp, "%") = 0 Then
			' A "%" reply has already been reported by Command_Send.
			tmp = Strings.Left(tmp, InStr(tmp & "[C]", "[C]") - 1)
			lstLicence.Items.Clear()
			For Each line In Split(tmp, vbCrLf)
				If line <> "" Then
					' Each line splits at its first comma; the added ',' makes a line without one
					' a name with an empty second column, so 'A1' gives A1 and "".
					itm = lstLicence.Items.Add(Strings.Left(line, InStr(line & ",", ",") - 1))
					itm.SubItems.Add(Mid(line, InStr(line & ",", ",") + 1))
				End If
			Next
			If command_mode = 155 Then command_str = tmp
		End If
		Call Key_onoff(1)
		Call LicenceTab_Enable(True)
		command_mode = save_mode
		Cursor = System.Windows.Forms.Cursors.Default
	End Sub

	Private Sub cmdSaveLicence_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveLicence.Click
		If command_mode <> 0 Then
			MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
			Exit Sub
		End If
		' formFile.SaveLicence reads the list again before writing it.
		command_mode = -1
		File_ACT = "SaveLicence"
		File = New formFile
		File.ShowDialog()
		command_mode = 0
	End Sub

	''' <summary>
	''' Only the file's presence is checked; the device judges its contents.
	''' </summary>
	Private Function AddLicence_FileCheck(ByVal path As String) As Boolean
		If IO.File.Exists(path) Then Return True
		' In command mode the 100 error goes to command_err; otherwise it is shown in a message
		' box.
		If command_mode > 0 Then
			command_err = "100:File not found."
		Else
			MsgBox("100:File not found.", MsgBoxStyle.Critical, "Add License")
		End If
		Return False
	End Function

	Private Sub cm_format_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cm_format.Click
		' Checks run in order: busy, unsaved parameter edits (iEDIT non-zero), then an OK/Cancel
		' confirmation; only OK starts the format.
		If command_mode <> 0 Then
			MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
		ElseIf iEDIT <> 0 Then
			MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
		ElseIf MsgBox("SD card Format ?", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "SD card Format") = MsgBoxResult.Ok Then
			command_mode = -1
			' Manual format (mode2 0) sends "UFC 0"; CM_Format_Cmd checks the link again and
			' clears command_mode.
			CM_Format_Cmd(0, 0)
		End If
	End Sub

	''' <summary>
	''' air Time Setting and SystemTime share formTime; SystemTime picks UCA1 or UCA2.
	''' </summary>
	Private Sub cmdTime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTime.Click, cmdSystemTime.Click
		' Both buttons share this handler; SystemTime is True only when the sender is
		' cmdSystemTime, and command_mode is -1 while formTime is open and 0 after.
		If command_mode <> 0 Then
			MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
		ElseIf iEDIT <> 0 Then
			MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
		Else
			command_mode = -1
			SystemTime = eventSender Is cmdSystemTime
			frmTime = New formTime
			frmTime.ShowDialog()
			command_mode = 0
		End If
	End Sub

	Private Sub cmdLogSetting_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLogSetting.Click
		If command_mode <> 0 Then
			MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
			Exit Sub
		End If
		' Same busy pattern: -1 while formLogSetting is open, and 0 after it closes, whatever the
		' dialog did.
		command_mode = -1
		frmLogSetting = New formLogSetting
		frmLogSetting.ShowDialog()
		command_mode = 0
	End Sub
End Class
