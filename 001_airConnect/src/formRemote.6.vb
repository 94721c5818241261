Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class formRemote
	Inherits System.Windows.Forms.Form
	'SIDM format changed 2003.06.17
	'***Sub for SIDM*******************************************************************************************
	'   Command_Send2A: Send command to receive two types answer.
	'***Arguments**********************************************************************************************
	'   data          In            String                   Character to send
	'***Return code********************************************************************************************
	'   0             Normal end. The Recieve data is copied on Module1.cmdsend2rcvdata
	'   1             Error (Time-Out, Unsupported Command or end of %). The message is in tout_err_msg
	Public Function Command_Send2A(ByRef data As String) As Short
		' Com_flag holds the outcome: 0 means the reply is complete, 1 a failed send or read, 2 a
		' "<" reply and 3 a reply with "%".
		Dim Snd_length, i, ln, Com_flag As Short
		
		Dim rcv_mono_data As String
		Dim rcv_data, rcv_temp_data As String
		Dim retf As Boolean
		
		rcv_data = ""
		rcv_mono_data = ""
		
		If Dummy_Cmd_Flag Then
			retf = Dummy_Recv(rcv_data) 'SIDM format changed 2003.06.17
			' Only a False result ends here. A True result falls through to the real exchange
			' below.
			If retf = False Then
				tout_err_msg = VB.Left(rcv_data, InStr(rcv_data, "%") - 1)
				Command_Send2A = 1 'SIDM format changed 2003.06.17
				Exit Function
			End If
		End If
		BufferClear(COM_MODE)
		
		Snd_length = Len(data)
		Com_flag = 0
		cmdsend2rcvdata = ""
		ln = 1
		rcv_data = ""
		rcv_temp_data = ""

		'Communication with AF930
		'Start to send character
		retf = Send(COM_MODE, data) 'SIDM format changed 2003.06.17
		'Send is false
		If retf = False Then
			Com_flag = 1 'SIDM format changed 2003.06.17
			GoTo Send2_End
		End If
		
		'Start to recieve character
		Do While True
			retf = Receive(COM_MODE, 1, rcv_mono_data)
			
			'Recieve is true
			If retf = True Then
				' rcv_data keeps every character, while rcv_temp_data is trimmed as the echo is
				' matched.
				rcv_data = rcv_data & rcv_mono_data
				rcv_temp_data = rcv_temp_data & rcv_mono_data
				'If the % character is included, finish receive and return the % character.
				If InStr(rcv_temp_data, "%") Then
					retf = Send(COM_MODE, "@") 'SIDM format changed 2003.06.17
					Do While True
						' Strips the unmatched part of the command echo from the front, so only
						' the error text and "%" remain. A CR in the command matches a CRLF pair.
						' For example, data "AB" with buffer "AB123:Err%" leaves "123:Err%".
						If Mid(data, ln, 1) = VB.Left(rcv_temp_data, 1) Then
							ln = ln + 1
							If VB.Left(rcv_temp_data, 2) = vbCrLf Then
								rcv_temp_data = Mid(rcv_temp_data, 3)
							Else
								rcv_temp_data = Mid(rcv_temp_data, 2)
							End If
						Else
							Exit Do
						End If
					Loop 
					Com_flag = 3 'SIDM format changed 2003.06.17
					Call Reset_ESC() 'SIDM format changed 2003.06.17
					GoTo Send2_End
				End If
				'When the < character is included, return close.
				If InStr(rcv_temp_data, "<") Then
					Com_flag = 2 'SIDM format changed 2003.06.17
					Call Reset_ESC() 'SIDM format changed 2003.06.17
					GoTo Send2_End
				Else
					'Recieve until [C] of the mute status is included.
					Do While True
						' Each pass looks for the next expected echo character (position ln of
						' data) anywhere in the buffer. It drops everything up to and including
						' that character, so noise before it is discarded. A CR in the command
						' also takes the LF that follows it.
						i = InStr(rcv_temp_data, Mid(data, ln, 1))
						If (Mid(data, ln, 1) = vbCr) AndAlso (Mid(rcv_temp_data, i + 1, 1) = vbLf) Then 'SIDM format changed 2003.06.17
							i = i + 1 'SIDM format changed 2003.06.17
						End If
						If i Then
							rcv_temp_data = VB.Right(rcv_temp_data, Len(rcv_temp_data) - i) 'SIDM format changed 2003.06.17
							ln = ln + 1 'SIDM format changed 2003.06.17
							If rcv_temp_data = "" Then Exit Do 'SIDM format changed 2003.06.17
							If ln > Len(data) Then Exit Do 'SIDM format changed 2003.06.17
						Else
							Exit Do 'SIDM format changed 2003.06.17
						End If
					Loop 
					' Reading goes on until every character of data has been echoed. Once ln
					' passes Len(data), whatever is left after the echo is the reply.
					If ln <= Len(data) Then GoTo [continue] 'SIDM format changed 2003.06.17
					Exit Do 'SIDM format changed 2003.06.17
				End If
			Else
				Com_flag = 1 'SIDM format changed 2003.06.17
				GoTo Send2_End
			End If
[continue]: 
		Loop 
		
		cmdsend2rcvdata = rcv_temp_data 'SIDM format changed 2003.06.17
		
Send2_End: 
		Select Case Com_flag
			Case 1
				tout_err_msg = "111:AF930 Time Out 00"
			Case 2
				tout_err_msg = "999:Unspported Command."
			Case 3
				' Drops the last character, which is the "%" when it arrived last. The example
				' above gives "123:Err".
				tout_err_msg = VB.Left(rcv_temp_data, Len(rcv_temp_data) - 1)
			Case 0
				GoTo entry
		End Select
		' Flags 1, 2 and 3 all become 1 here, so callers can tell them apart only by tout_err_msg.
		' Flag 0 jumps past this line and returns 0.
		Com_flag = 1 'Supported error 'SIDM format changed 2003.06.17
entry: 
		Command_Send2A = Com_flag
		
	End Function
	
	'***Sub for SIDM*******************************************************************************************
	'   Command_Send3: Send command and receive until "%" or "]" is received
	'
	'***Arguments**********************************************************************************************
	'   command       In            String                   Command to send
	'
	'***Return value*******************************************************************************************
	'   String        Normal condition has Returning value "%"
	'
	Public Function Command_Send3(ByRef command As String) As String
		Dim result As Boolean 'SIDM format changed 2003.06.17
		
		Dim data, rcv_data As String
		Dim a As Integer
		
		data = ""
		If Dummy_Cmd_Flag Then
			result = Dummy_Recv(data) 'SIDM format changed 2003.06.17
			If result = False Then
				' A simulated time-out returns "", as a real one does. Any other simulated error
				' is reported and returned whole, with its "%".
				If data = "111:AF930 Time Out 01%" Then
					Command_Send3 = ""
				Else
					If command_mode > 0 Then
						command_err = VB.Left(data, InStr(data, "%") - 1)
					Else
						MsgBox(VB.Left(data, InStr(data, "%") - 1), MsgBoxStyle.Critical, "AF930 ERROR") 'SIDM format changed 2003.06.17
					End If
					Command_Send3 = data
				End If
				tout_err_msg = VB.Left(data, InStr(data, "%") - 1)
				Exit Function
			End If
		End If
		BufferClear(COM_MODE)
		
		If Command_Send2(command) = 1 Then
			Command_Send3 = ""
			Exit Function
		End If
		rcv_data = cmdsend2rcvdata
		
		over_min = Time_Out_Set_Fun - 1
		' With 60000 ms, the timer ticks once a minute.
		Timer1.Interval = 60000
		time_out = False
		Timer1.Enabled = True
		
		'SIDM format changed 2003.06.17
		Do Until (InStr(rcv_data, "]") Or InStr((rcv_data), "%") Or (time_out = True))
			data = ""
			If Receive(COM_MODE, 1, data) = True Then
				' Each received chunk restarts the timer and reloads over_min. The limit therefore
				' applies to silence between characters, not to the whole reply.
				Timer1.Enabled = False
				rcv_data = rcv_data & data
				over_min = Time_Out_Set_Fun - 1
				Timer1.Interval = 60000
				time_out = False
				Timer1.Enabled = True
			End If
		Loop 
		Timer1.Enabled = False
		
		' "@" is sent after "[C]", "%" or "[D]", but not after a reply that holds only "]".
		If (InStr(rcv_data, "[C]") Or InStr(rcv_data, "%") Or InStr(rcv_data, "[D]")) Then
			result = Send(COM_MODE, "@") 'SIDM format changed 2003.06.17
		End If
		
		' From now on each sending method here takes the Dummy_Recv branch first.
		If InStr(rcv_data, "[D]") Then Dummy_Cmd_Flag = True
		
		Timer1.Enabled = False
		data = ""
		' On USB (COM_MODE 3), the final read runs with the second timeout value set to 1.
		' Afterwards that value is restored to TIME_OUT_SEC / 2; for example, TIME_OUT_SEC 10
		' gives 5.
		If COM_MODE = 3 Then
			Call airUSB.USB_SetTimeout(TIME_OUT_SEC, 1)
		End If
		' This final read also runs after a time-out, and it picks up bytes that trail the end
		' marker.
		If Receive(COM_MODE, 0, data) = True Then
			rcv_data = rcv_data & data
		End If
		If COM_MODE = 3 Then
			Call airUSB.USB_SetTimeout(TIME_OUT_SEC, TIME_OUT_SEC / 2#)
		End If
		
		' This check comes after the drain, so a time-out returns "" and discards any partial
		' reply.
		If time_out = True Then
			tout_err_msg = "111:AF930 Time Out 01"
			Command_Send3 = ""
			Exit Function
		End If
		
		' Only the text before the first "%" is reported. It goes to command_err when command_mode
		' > 0 and to a message box otherwise.
		If InStr(rcv_data, "%") Then
			If command_mode > 0 Then
				command_err = VB.Left(rcv_data, InStr(rcv_data, "%") - 1)
			Else
				a = MsgBox(VB.Left(rcv_data, InStr(rcv_data, "%") - 1), MsgBoxStyle.Critical, "AF930 ERROR") 'SIDM format changed 2003.06.17
			End If
			Call Reset_ESC()
		End If
		Command_Send3 = rcv_data
		
	End Function
	'***Sub for SIDM*******************************************************************************************
	'   Command_Send3_start: Send command and receive until "%" or "]" is received. (Start Sending)
	'
	'***Arguments**********************************************************************************************
	'   command       In            String                   Command to send
	'
	'***Return value*******************************************************************************************
	'   Boolean       True when sending has started
	'
	Public Function Command_Send3_start(ByRef command As String) As Boolean
		Dim result As Boolean 'SIDM format changed 2003.06.17
		
		Dim data As String
		
		data = ""
		Command_Send3_End_Data = "" 'SIDM format changed 2003.06.17
		If Dummy_Cmd_Flag Then
			result = Dummy_Recv(data) 'SIDM format changed 2003.06.17
			If result = False Then
				If data = "111:AF930 Time Out 01%" Then
					tout_err_msg = data
				Else
					If command_mode > 0 Then
						command_err = VB.Left(data, InStr(data, "%") - 1)
					Else
						MsgBox(VB.Left(data, InStr(data, "%") - 1), MsgBoxStyle.Critical, "AF930 ERROR") 'SIDM format changed 2003.06.17
					End If
					Command_Send3_End_Data = data
				End If
				tout_err_msg = VB.Left(data, InStr(data, "%") - 1)
				' The return value stays False here. Command_Send3_End_Data holds the simulated
				' error unless it was a time-out.
				Exit Function
			End If
		End If
		BufferClear(COM_MODE)
		
		If Command_Send2(command) = 1 Then
			Command_Send3_start = False 'SIDM format changed 2003.06.17
			Exit Function
		End If
		
		over_min = Time_Out_Set_Fun - 1
		Timer1.Interval = 60000
		time_out = False
		Timer1.Enabled = True
		
		IRQ_Data = "" 'SIDM format changed 2003.06.17
		' The reply is not read here: Command_Send3_End later takes it from IRQ_Data. Timer1 is
		' still running when this method returns.
		IRQ_Flag = True
		Remote.WinSock1(socket_no).clearArrival()
		
		Command_Send3_start = True 'SIDM format changed 2003.06.17
	End Function
	'***Sub for SIDM*******************************************************************************************
	'   Command_Send3_End: Send command and receive until "%" or "]" is received. (End Recieved)
	'
	'***Arguments**********************************************************************************************
	'
	'***Return value*******************************************************************************************
	'
	Public Sub Command_Send3_End()
		Dim retf As Boolean 'SIDM format changed 2003.06.17
		Dim rcv_data As String
		Dim a As Integer
        '****************************************************************************************************
		'   When the interrupt data   : IRQ_Data
		'        waiting from AF930 Time Up (False) becomes true
		'   IRQ_Data is replaced in rcv_data, and is done like a normal Send2
		'****************************************************************************************************
		rcv_data = ""
		' IRQ_Data is emptied as soon as it is copied, and the reply is handled from the copy.
		rcv_data = IRQ_Data 'SIDM format changed 2003.06.17
		IRQ_Data = "" 'SIDM format changed 2003.06.17
		retf = Send(COM_MODE, "@") 'SIDM format changed 2003.06.17
		
		If InStr(rcv_data, "[D]") Then Dummy_Cmd_Flag = True
		
		If InStr(rcv_data, "%") Then
			If command_mode > 0 Then
				command_err = VB.Left(rcv_data, InStr(rcv_data, "%") - 1)
			Else
				a = MsgBox(VB.Left(rcv_data, InStr(rcv_data, "%") - 1), MsgBoxStyle.Critical, "AF930 ERROR") 'SIDM format changed 2003.06.17
			End If
			Call Reset_ESC()
		End If
		
		IRQ_Data = "" 'SIDM format changed 2003.06.17
		Command_Send3_End_Data = rcv_data 'SIDM format changed 2003.06.17
	End Sub
	'***Sub for SIDM*******************************************************************************************
	'   Command_Send3_TimeOut: Send command and receive until "%" or "]" is received.
	'
	'***Arguments**********************************************************************************************
	'
	'***Return value*******************************************************************************************
	'
	Public Sub Command_Send3_Timeout()
		Timer1.Enabled = False
		tout_err_msg = "111:AF930 Time Out 01"
		IRQ_Data = ""
		Command_Send3_End_Data = ""
		' Only EVENT_STATUS 31, 41 and 51 have an end handler. Any other value just leaves the
		' cleared state.
		Select Case EVENT_STATUS
			Case 31
				FUNC123.exec_cmd_end()
			Case 41
				FUNC_2_ClickEnd()
			Case 51
				D_File.D_Purge_ClickEnd()
		End Select
	End Sub
	'SIDM format changed 2003.06.17
	'***Sub for SIDM*******************************************************************************************
	'   Command_Send4: Send Command and receiving until "%" or "]" is received
	'***Arguments**********************************************************************************************
	'   command       In            String                   Command to send
	'***Return value*******************************************************************************************
	'   String   :    Normal end
	'
	Public Function Command_Send4(ByRef command As String) As String
		Dim retf As Boolean 'SIDM format changed 2003.06.17
		
		Dim data, rcv_data As String
		Dim ln As Short
		Dim a As Integer
		Dim i As Integer
		
		data = ""
		'*** Dummyƒtƒ@ƒCƒ‹ÝÄÞÝ‚ÌŽž‚Ì“®ì ***
		If Dummy_Cmd_Flag Then
			retf = Dummy_Recv(data) 'SIDM format changed 2003.06.17
			If retf = False Then
				If data = "111:AF930 Time Out 01%" Then
					Command_Send4 = ""
				Else
					Command_Send4 = data 'SIDM format changed 2003.06.17
					If command_mode > 0 Then
						command_err = VB.Left(data, InStr(data, "%") - 1)
					Else
						MsgBox(VB.Left(data, InStr(data, "%") - 1), MsgBoxStyle.Critical, "AF930 ERROR")
					End If
					Command_Send4 = data 'SIDM format changed 2003.06.17
				End If
				tout_err_msg = VB.Left(data, InStr(data, "%") - 1)
				Exit Function
			End If
		End If
		BufferClear(COM_MODE)
		
		'*** commandÌßÝÀÞ“]‘— ***
		rcv_data = ""
		ln = Len(command)
		' The command goes out one character per Send call, and the results of these calls are not
		' checked.
		For i = 1 To ln
			Call Send(COM_MODE, Mid(command, i, 1)) 'SIDM format changed 2003.06.17
		Next i
		
		'*** ŽóMŒ‹‰ÊŠm”Fˆ—‚ÆTimeOutˆ— ***
		over_min = Time_Out_Set_Fun - 1
		Timer1.Interval = 60000
		time_out = False
		Timer1.Enabled = True
		
		Do Until (InStr(rcv_data, "]") Or InStr(rcv_data, "%") Or (time_out = True))
			' "<" ends the wait only for a calling script (command_mode > 0), which gets "" with
			' command_err set. Interactively it is ignored, and waiting continues until "]", "%"
			' or a time-out.
			If InStr(rcv_data, "<") Then
				If command_mode > 0 Then
					command_err = "901:Folder is not selected."
					GoTo Comm_Err
				End If
			End If
			data = ""
			If Receive(COM_MODE, 1, data) = True Then
				Timer1.Enabled = False
				rcv_data = rcv_data & data
				over_min = Time_Out_Set_Fun - 1
				Timer1.Interval = 60000
				time_out = False
				Timer1.Enabled = True
			End If
		Loop 
		Timer1.Enabled = False
		'*** RTS signal reset ***
		If InStr(rcv_data, "[C]") Or InStr(rcv_data, "%") Or InStr(rcv_data, "[D]") Then
			retf = Send(COM_MODE, "@") 'SIDM format changed 2003.06.17
		End If
		'*** Dummyƒtƒ@ƒCƒ‹À¯Ìßì¬»°ÄÞ ***
		If InStr(rcv_data, "[D]") Then Dummy_Cmd_Flag = True
		
		'*** 500mS ‘҂̫ˏˆ—(ˆ—‚ð‘µ½‚ð‚¦‚é‚½‚߂ɂ‚­‚é) ***
		
		Timer1.Enabled = False
		data = ""
		If COM_MODE = 3 Then
			Call airUSB.USB_SetTimeout(TIME_OUT_SEC, 1)
		End If
		If Receive(COM_MODE, 0, data) = True Then
			rcv_data = rcv_data & data
		End If
		If COM_MODE = 3 Then
			Call airUSB.USB_SetTimeout(TIME_OUT_SEC, TIME_OUT_SEC / 2#)
		End If
		
		If time_out = True Then
			tout_err_msg = "111:AF930 Time Out 01"
			GoTo Comm_Err
		End If
		
		'*** Error—L‚è ***
		If InStr(rcv_data, "%") Then
			If command_mode > 0 Then
				command_err = VB.Left(rcv_data, InStr(rcv_data, "%") - 1)
			Else
				If InStr(rcv_data, vbLf) > 0 AndAlso InStr(rcv_data, vbLf) < InStr(rcv_data, "%") Then
					' This shows the text between the first LF and the first "%". For "AB", CR,
					' LF, "123:Err%" (LF at 4, "%" at 12), Right keeps 8 characters and Left keeps
					' 7, which gives "123:Err".
					a = MsgBox(VB.Left(VB.Right(rcv_data, Len(rcv_data) - (InStr(rcv_data, vbLf))), InStr(rcv_data, "%") - 1 - InStr(rcv_data, vbLf)), MsgBoxStyle.Critical, "AF930 ERROR") 'SIDM format changed 2003.06.17
				Else
					' A leading "/" is dropped. For "/123:E%" ("%" at 7), the result is "123:E".
					If InStr(rcv_data, "/") = 1 Then
						a = MsgBox(VB.Left(VB.Right(rcv_data, Len(rcv_data) - 1), InStr(rcv_data, "%") - 2), MsgBoxStyle.Critical, "AF930 ERROR")
					Else
						a = MsgBox(VB.Left(rcv_data, InStr(rcv_data, "%") - 1), MsgBoxStyle.Critical, "AF930 ERROR")
					End If
				End If
			End If
			Call Reset_ESC() 'SIDM format changed 2003.06.17
		End If
		Command_Send4 = rcv_data 'SIDM format changed 2003.06.17
		Exit Function
		
Comm_Err: 
		Command_Send4 = "" 'SIDM format changed 2003.06.17
	End Function
	
	'***Sub for SIDM*******************************************************************************************
	'   Command_Send4B: Send byte[] Command
	'***Arguments**********************************************************************************************
	'   command       In            Byte()                   Command to send
	'***Return value*******************************************************************************************
	'   String   :    Normal end
	'
	Public Function Command_Send4B(ByVal command() As Byte) As String
		Dim retf As Boolean
		
		Dim data, rcv_data As String
		Dim sent As Integer
		Dim a As Integer
		
		data = ""
		'*** Dummyƒtƒ@ƒCƒ‹ÝÄÞÝ‚ÌŽž‚Ì“®ì ***
		If Dummy_Cmd_Flag Then
			retf = Dummy_Recv(data)
			If retf = False Then
				If data = "111:AF930 Time Out 01%" Then
					Command_Send4B = ""
				Else
					Command_Send4B = data
					If command_mode > 0 Then
						command_err = VB.Left(data, InStr(data, "%") - 1)
					Else
						MsgBox(VB.Left(data, InStr(data, "%") - 1), MsgBoxStyle.Critical, "AF930 ERROR")
					End If
					Command_Send4B = data
				End If
				tout_err_msg = VB.Left(data, InStr(data, "%") - 1)
				Exit Function
			End If
		End If
		BufferClear(COM_MODE)
		
		'*** commandÌßÝÀÞ“]‘— ***
		rcv_data = ""
		
		If COM_MODE = 1 Then
			'*** commandÌßÝÀÞ“]‘— ***
			over_min = Time_Out_Set_Fun - 1
			Timer1.Interval = 60000
			time_out = False
			Timer1.Enabled = True
			
			winsock_complete = False
			Call WinSock1(socket_no).SendData(command)
			Do 
				' Neither flag is set inside this loop, so only code run during DoEvents can end
				' it. Other form events can also run while it waits.
				If winsock_complete Or time_out Then
					Timer1.Enabled = False
					Exit Do
				End If
				System.Windows.Forms.Application.DoEvents()
			Loop 
			
			If time_out = True Then
				tout_err_msg = "111:AF930 Time Out 01"
				GoTo Comm_Err
			End If
		Else
			' Any COM_MODE other than 1 sends over USB here, and a nonzero return counts as an
			' error.
			If airUSB.USB_SendDataB(command, command.Length, sent) <> 0 Then
				tout_err_msg = "902:USB Communication Error."
				GoTo Comm_Err
			End If
		End If
		
		'*** ŽóMŒ‹‰ÊŠm”Fˆ—‚ÆTimeOutˆ— ***
		over_min = Time_Out_Set_Fun - 1
		Timer1.Interval = 60000
		time_out = False
		Timer1.Enabled = True
		
		Do Until (InStr(rcv_data, "]") Or InStr(rcv_data, "%") Or (time_out = True))
			If InStr(rcv_data, "<") Then
				If command_mode > 0 Then
					command_err = "901:Folder is not selected."
					GoTo Comm_Err
				End If
			End If
			data = ""
			If Receive(COM_MODE, 1, data) = True Then
				Timer1.Enabled = False
				rcv_data = rcv_data & data
				over_min = Time_Out_Set_Fun - 1
				Timer1.Interval = 60000
				time_out = False
				Timer1.Enabled = True
			End If
		Loop 
		Timer1.Enabled = False
		'*** RTS signal reset ***
		If InStr(rcv_data, "[C]") Or InStr(rcv_data, "%") Or InStr(rcv_data, "[D]") Then
			retf = Send(COM_MODE, "@")
		End If
		'*** Dummyƒtƒ@ƒCƒ‹À¯Ìßì¬»°ÄÞ ***
		If InStr(rcv_data, "[D]") Then Dummy_Cmd_Flag = True
		
		'*** 500mS ‘҂̫ˏˆ—(ˆ—‚ð‘µ½‚ð‚¦‚é‚½‚߂ɂ‚­‚é) ***
		Timer1.Enabled = False
		data = ""
		If COM_MODE = 3 Then
			Call airUSB.USB_SetTimeout(TIME_OUT_SEC, 1)
		End If
		If Receive(COM_MODE, 0, data) = True Then
			rcv_data = rcv_data & data
		End If
		If COM_MODE = 3 Then
			Call airUSB.USB_SetTimeout(TIME_OUT_SEC, TIME_OUT_SEC / 2#)
		End If
		
		If time_out = True Then
			tout_err_msg = "111:AF930 Time Out 01"
			GoTo Comm_Err
		End If
		
		'*** Error—L‚è ***
		If InStr(rcv_data, "%") Then
			If command_mode > 0 Then
				command_err = VB.Left(rcv_data, InStr(rcv_data, "%") - 1)
			Else
				If InStr(rcv_data, vbLf) > 0 AndAlso InStr(rcv_data, vbLf) < InStr(rcv_data, "%") Then
					' This uses the same LF and "/" trimming as in Command_Send4.
					a = MsgBox(VB.Left(VB.Right(rcv_data, Len(rcv_data) - (InStr(rcv_data, vbLf))), InStr(rcv_data, "%") - 1 - InStr(rcv_data, vbLf)), MsgBoxStyle.Critical, "AF930 ERROR")
				Else
					If InStr(rcv_data, "/") = 1 Then
						a = MsgBox(VB.Left(VB.Right(rcv_data, Len(rcv_data) - 1), InStr(rcv_data, "%") - 2), MsgBoxStyle.Critical, "AF930 ERROR")
					Else
						a = MsgBox(VB.Left(rcv_data, InStr(rcv_data, "%") - 1), MsgBoxStyle.Critical, "AF930 ERROR")
					End If
				End If
			End If
			Call Reset_ESC()
		End If
		Command_Send4B = rcv_data
		Exit Function
		
Comm_Err: 
		Command_Send4B = ""
	End Function
	
End Class
