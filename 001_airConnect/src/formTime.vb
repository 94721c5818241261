' Lets the user read and set a clock on a connected device, either the system time or a writer
' time derived from it. On load, the form checks the connection through the Remote form, decodes
' the current time from the E_ParaChr fields and fills the year, month, day, hour and minute
' combos with it. OK passes the chosen values to Set_Time, which sends a stop command and then the
' formatted date-time string through Remote. The module-level flags command_mode and SystemTime
' steer both paths: command_mode chooses between message boxes and command_err, and SystemTime
' chooses which clock is read and set.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class formTime
	Inherits System.Windows.Forms.Form
	
	' Date/Time setting Form
	' Unloadflag = False: Normal Operation
	' Unloadflag = True: Unload
	
	Private Unload_Flag As Boolean
	
	'UPGRADE_WARNING: Event cmdCancel.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
	
	'UPGRADE_WARNING: Event cmdOK.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		' Writer Time Set
		
		Me.UseWaitCursor = True
		
		' Locks the inputs while the device is busy. They are unlocked again only if setting the
		' time fails, because on success the form closes.
		Call Obj_OnOff(False)
		
		Dim strday As String
		Dim strmonth As String
		Dim strtime As String
		Dim strminute As String
		Dim fl_result As Boolean
		Dim stryear As String
		
		stryear = VB6.GetItemString(cmbYear, cmbYear.SelectedIndex)
		' Pads the value to two digits, so "7" becomes "007" and then "07", while "12" stays "12".
		' The year is already four digits and is used as it is.
		strmonth = Strings.Right("00" & VB6.GetItemString(cmbMonth, cmbMonth.SelectedIndex), 2)
		strday = Strings.Right("00" & VB6.GetItemString(cmbDay, cmbDay.SelectedIndex), 2)
		strtime = Strings.Right("00" & VB6.GetItemString(cmbHour, cmbHour.SelectedIndex), 2)
		strminute = Strings.Right("00" & VB6.GetItemString(cmbMinute, cmbMinute.SelectedIndex), 2)
		
		' A value of -1 marks an interactive call, so Set_Time reports through message boxes and
		' confirms success. It is reset to 0 whether the call succeeds or fails.
		command_mode = -1
		fl_result = Set_Time(stryear, strmonth, strday, strtime, strminute)
		command_mode = 0
		If fl_result = True Then
			Me.Close()
			Exit Sub
		End If
		
		Call Obj_OnOff(True)
		
		Me.UseWaitCursor = False
	End Sub
	
	Public Sub frmTime_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim intyear As Short ' ‹pÝ
		Dim intmonth As Short ' ŒpÝ
		Dim intday As Short ' út
		Dim inttime As Short ' ŽžŠÔ
		Dim intminute As Short ' •ªŠÔ
		Dim fl_result As Boolean
		Dim iret As Short ' “®ì‚Ì”»’f
		
		' When command_mode is positive, nothing is read, no combo is filled and the form stays
		' open.
		If command_mode > 0 Then
			Unload_Flag = False
			Exit Sub
		End If
		
		Me.UseWaitCursor = True
		
        If SystemTime = True Then
            Me.lblCaution.Visible = True
        Else
            Me.lblCaution.Visible = False
        End If
		
		exchange_flg = True
		
		' Power Control Command Check
		iret = Remote.COMM_TEST_GO
		' Any result other than 1 from the connection test leaves the form to close on activation,
		' before any time is read.
		If iret <> 1 Then
			Unload_Flag = True
			Exit Sub
		End If
		exchange_flg = False
		
		If SystemTime = True Then
			fl_result = Get_SystemTime(intyear, intmonth, intday, inttime, intminute)
			If fl_result = False Then
				MsgBox("System Time Error!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "System Time")
				
				' Falls back to 2000-01-01 00:00, which maps to index 0 of every combo, so
				' Init_Combo can still select an entry.
				intyear = 2000
				intmonth = 1
				intday = 1
				inttime = 0
				intminute = 0
			End If
		Else
			' Switches the Remote tab control to index 3 before the writer time is read.
			Remote.SSTab1.SelectedIndex = 3
			fl_result = Get_WriterTime(intyear, intmonth, intday, inttime, intminute)
			If fl_result = False Then
				MsgBox("Writer Time Error!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Writer Time")
				
				Unload_Flag = True
				Exit Sub
			End If
		End If
		
		Call Init_Combo(intyear, intmonth, intday, inttime, intminute)
		
		Me.UseWaitCursor = False
		
		Unload_Flag = False
	End Sub
	
	'UPGRADE_WARNING: Event frmTime.Activate may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub frmTime_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		If Unload_Flag = True Then
			Me.Close()
		End If
	End Sub
	
	''' <summary>
	''' Fills fixed ranges and selects by offset: years 2000–2099 (2024 gives index 24), months and
	''' days from 1, hours and minutes from 0. Days always run 1–31, whatever the month.
	''' </summary>
	Private Sub Init_Combo(ByRef intyear As Short, ByRef intmonth As Short, ByRef intday As Short, ByRef inttime As Short, ByRef intminute As Short)
		' Initialize
		Dim int_c As Short
		
		int_c = 2000
		Do 
			Me.cmbYear.Items.Add(Trim(Str(int_c)))
			int_c = int_c + 1
		Loop Until int_c > 2099
		
		int_c = 1
		Do 
			Me.cmbMonth.Items.Add(Trim(Str(int_c)))
			int_c = int_c + 1
		Loop Until int_c > 12
		
		int_c = 1
		Do 
			Me.cmbDay.Items.Add(Trim(Str(int_c)))
			int_c = int_c + 1
		Loop Until int_c > 31
		
		int_c = 0
		Do 
			Me.cmbHour.Items.Add(Trim(Str(int_c)))
			int_c = int_c + 1
		Loop Until int_c > 23
		
		int_c = 0
		Do 
			Me.cmbMinute.Items.Add(Trim(Str(int_c)))
			int_c = int_c + 1
		Loop Until int_c > 59
		
		Me.cmbYear.SelectedIndex = intyear - 2000
		Me.cmbMonth.SelectedIndex = intmonth - 1
		Me.cmbDay.SelectedIndex = intday - 1
		Me.cmbHour.SelectedIndex = inttime
		Me.cmbMinute.SelectedIndex = intminute
	End Sub
	
	''' <summary>
	''' Reads e_system_time as ten digits in the form YYMMDDhhmm. For example, "2403151030" gives
	''' 2024-03-15 10:30. If any of the first ten characters is not a digit, the function returns
	''' False before any ByRef value is written.
	''' </summary>
	Private Function Get_SystemTime(ByRef intyear As Short, ByRef intmonth As Short, ByRef intday As Short, ByRef inttime As Short, ByRef intminute As Short) As Boolean
		' Get System Time
		Dim int_ctl As Short
		Dim fl_result As Boolean
		
		For int_ctl = 0 To 9
			If IsNumeric(Mid(E_ParaChr.e_system_time, 1 + int_ctl, 1)) = False Then
				fl_result = False
				Get_SystemTime = fl_result
				Exit Function
			End If
		Next 
		
		intyear = 2000 + Val(Mid(E_ParaChr.e_system_time, 1, 2))
		intmonth = Val(Mid(E_ParaChr.e_system_time, 3, 2))
		intday = Val(Mid(E_ParaChr.e_system_time, 5, 2))
		inttime = Val(Mid(E_ParaChr.e_system_time, 7, 2))
		intminute = Val(Mid(E_ParaChr.e_system_time, 9, 2))
		
		' Checks the day against the month length, with February allowed 29 days when the year
		' divides by 4. A month outside 1–12 fails the check.
		Select Case intmonth
			Case 1, 3, 5, 7, 8, 10, 12
				If intday < 1 Or intday > 31 Then
					fl_result = False
					Get_SystemTime = fl_result
					Exit Function
				End If
			Case 4, 6, 9, 11
				If intday < 1 Or intday > 30 Then
					fl_result = False
					Get_SystemTime = fl_result
					Exit Function
				End If
			Case 2
				If intyear Mod 4 = 0 Then
					If intday < 1 Or intday > 29 Then
						fl_result = False
						Get_SystemTime = fl_result
						Exit Function
					End If
				Else
					If intday < 1 Or intday > 28 Then
						fl_result = False
						Get_SystemTime = fl_result
						Exit Function
					End If
				End If
			Case Else
				fl_result = False
				Get_SystemTime = fl_result
				Exit Function
		End Select
		
		If inttime >= 24 Then
			fl_result = False
		ElseIf intminute >= 60 Then 
			fl_result = False
		Else
			fl_result = True
		End If
		
		Get_SystemTime = fl_result
	End Function
	
	''' <summary>
	''' Starts from the validated system time and applies e_difference_time, which is a
	''' two-character sign prefix followed by hhmm digits. The prefix "80" adds the offset and "00"
	''' subtracts it. Any other prefix, or a non-digit in the four offset characters, returns False.
	''' </summary>
	Private Function Get_WriterTime(ByRef intyear As Short, ByRef intmonth As Short, ByRef intday As Short, ByRef inttime As Short, ByRef intminute As Short) As Boolean
		' Writer Differenece from System_Time -> Get Writer Time
		Dim int_ctl As Short
		Dim intdifh As Short
		Dim intdifm As Short
		Dim int_year As Short
		Dim int_month As Short
		Dim int_day As Short
		Dim int_time As Short
		Dim int_minute As Short
		Dim fl_result As Boolean
		
		fl_result = Get_SystemTime(int_year, int_month, int_day, int_time, int_minute)
		If fl_result = False Then
			Get_WriterTime = False
			Exit Function
		End If
		
		If Mid(E_ParaChr.e_difference_time, 1, 2) <> "80" And Mid(E_ParaChr.e_difference_time, 1, 2) <> "00" Then
			Get_WriterTime = False
			Exit Function
		End If
		
		For int_ctl = 0 To 3
			If IsNumeric(Mid(E_ParaChr.e_difference_time, 3 + int_ctl, 1)) = False Then
				Get_WriterTime = False
				Exit Function
			End If
		Next 
		
		intdifh = Val(Mid(E_ParaChr.e_difference_time, 3, 2))
		intdifm = Val(Mid(E_ParaChr.e_difference_time, 5, 2))
		
		' Adds the minutes first and carries into the hour, then carries the hour into the day and
		' the day into the month. For example, "800930" applied to 2024-12-31 23:45 gives 75 min,
		' which becomes 15 and pushes the hour to 24. Then 24+9=33 becomes 9 and the day becomes
		' 32, which rolls over to 2025-01-01 09:15.
		If Mid(E_ParaChr.e_difference_time, 1, 2) = "80" Then
			intminute = int_minute + intdifm
			If intminute >= 60 Then
				intminute = intminute - 60
				int_time = int_time + 1
			End If
			inttime = int_time + intdifh
			If inttime >= 24 Then
				inttime = inttime - 24
				intday = int_day + 1
			Else
				intday = int_day
			End If
			Select Case int_month
				Case 1, 3, 5, 7, 8, 10
					If intday > 31 Then
						intday = intday - 31
						intmonth = int_month + 1
					Else
						intmonth = int_month
					End If
					intyear = int_year
				Case 4, 6, 9, 11
					If intday > 30 Then
						intday = intday - 30
						intmonth = int_month + 1
					Else
						intmonth = int_month
					End If
					intyear = int_year
				Case 2
					If int_year Mod 4 = 0 Then
						If intday > 29 Then
							intday = intday - 29
							intmonth = 3
						Else
							intmonth = 2
						End If
					Else
						If intday > 28 Then
							intday = intday - 28
							intmonth = 3
						Else
							intmonth = 2
						End If
					End If
					intyear = int_year
				Case 12
					If intday > 31 Then
						intday = intday - 31
						intmonth = 1
						intyear = int_year + 1
					Else
						intmonth = 12
						intyear = int_year
					End If
			End Select
		Else
			' Borrows in the other direction. For example, "000130" applied to 2023-03-01 00:10
			' gives -20 min, which becomes 40 with the hour at -1. Then -1-1=-2 becomes 22 and the
			' day becomes 0. In March, that is day 28 of February, because 2023 does not divide by
			' 4.
			intminute = int_minute - intdifm
			If intminute < 0 Then
				intminute = intminute + 60
				int_time = int_time - 1
			End If
			inttime = int_time - intdifh
			If inttime < 0 Then
				inttime = inttime + 24
				intday = int_day - 1
			Else
				intday = int_day
			End If
			
			Select Case int_month
				Case 1
					If intday < 1 Then
						intday = 31
						intmonth = 12
						intyear = int_year - 1
					Else
						intmonth = 1
						intyear = int_year
					End If
				' When day 0 is reached in these months, the previous month has 31 days.
				Case 2, 4, 6, 8, 9, 11
					If intday < 1 Then
						intday = 31
						intmonth = int_month - 1
					Else
						intmonth = int_month
					End If
					intyear = int_year
				' When day 0 is reached in these months, the previous month has 30 days.
				Case 5, 7, 10, 12
					If intday < 1 Then
						intday = 30
						intmonth = int_month - 1
					Else
						intmonth = int_month
					End If
					intyear = int_year
				Case 3
					If intday < 1 Then
						If int_year Mod 4 = 0 Then
							intday = 29
						Else
							intday = 28
						End If
						intmonth = 2
					Else
						intmonth = 3
					End If
					intyear = int_year
			End Select
		End If
		
		Get_WriterTime = True
	End Function
	
	''' <summary>
	''' Runs three steps in order: an ESC reset, a stop command and then the time string. Each
	''' failure returns False. When command_mode is positive, the message goes to command_err;
	''' otherwise it is shown in a box.
	''' </summary>
	Public Function Set_Time(ByRef stryear As String, ByRef strmonth As String, ByRef strday As String, ByRef strtime As String, ByRef strminute As String) As Boolean
		' Writer Time Set
		On Error GoTo error_proc
		
		Dim cmdinput As String
		Dim resp As String
		Dim iret As Short
		
		If Remote.Reset_ESC <> 1 Then
			If command_mode > 0 Then
				command_err = tout_err_msg
			Else
				MsgBox(tout_err_msg, MsgBoxStyle.Critical, "Set Time")
			End If
			Set_Time = False
			Exit Function
		End If
		
		' Time timer Operation Stop
		If SystemTime = True Then
			' The stop command names clock 1 for the system time and clock 2 for the writer time,
			' and a bare "U" line follows it. Command_Send2A must return 0.
			cmdinput = "UCA1" & vbCr & "U" & vbCr
		Else
			cmdinput = "UCA2" & vbCr & "U" & vbCr
		End If
		iret = Remote.Command_Send2A(cmdinput)
		If iret <> 0 Then
			If command_mode > 0 Then
				command_err = tout_err_msg
			Else
				MsgBox(tout_err_msg, MsgBoxStyle.Critical, "Set Time")
			End If
			Set_Time = False
			Exit Function
		End If
		
		Dim strymd As String
		Dim strhms As String
		strymd = stryear & "/" & strmonth & "/" & strday
		' Seconds are always sent as 00, so the string looks like "2024/03/05 09:07:00".
		strhms = strtime & ":" & strminute & ":00"
		
		' Timer Set
		cmdinput = strymd & " " & strhms
		resp = Remote.Command_Send4(cmdinput)
		' An empty response is treated as a timeout.
		If resp = "" Then
			If command_mode > 0 Then
				command_err = tout_err_msg
			Else
				MsgBox(tout_err_msg, MsgBoxStyle.Critical, "Set Time")
			End If
			Set_Time = False
			Exit Function
		End If
		
		' A response containing "%" is treated as rejected. This returns False without a message
		' or a command_err entry.
		If InStr(resp, "%") Then
			Set_Time = False
			Exit Function
		End If
		
		' The confirmation box appears only for the interactive call made from cmdOK, where
		' command_mode is -1.
		If command_mode < 0 Then
			MsgBox("Writer Time was set.", MsgBoxStyle.OkOnly, " Set Time")
		End If
		
		Set_Time = True
		Exit Function
		
' Any run-time error in the steps above lands here and is reported as error 127.
error_proc: 
		' Error Proc
		If command_mode > 0 Then
			command_err = "127:Time Set Error"
		Else
			MsgBox("127:Time Set Error", MsgBoxStyle.Critical, " Set Time")
		End If
		
		Set_Time = False
	End Function
	
	''' <summary>
	''' Enables or disables both input frames and both buttons together.
	''' </summary>
	Public Sub Obj_OnOff(ByRef blnmode As Boolean)
		Me.frmDate.Enabled = blnmode
		Me.frmTime2.Enabled = blnmode
		Me.cmdOK.Enabled = blnmode
		Me.cmdCancel.Enabled = blnmode
	End Sub
End Class
