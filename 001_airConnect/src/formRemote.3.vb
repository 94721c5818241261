' Holds the part of the remote-control form that reads its start-up settings and opens the link to
' the AF930. Init_Set and Reg_LOAD fill the connection mode, address, port, host-format lists and
' stored file paths from the INI file, the registry and per-user settings. Comm_Init then chooses
' the default host format and host port. Comm_Init_Set and Comm_RESET open either a Winsock TCP
' connection or the USB device, depending on the shared COM_MODE. Comm_Init_Set and Reset_ESC then
' send escape bytes until the device answers. tab_stop enables only the controls of the selected
' tab page.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class formRemote
	Inherits System.Windows.Forms.Form

#Region "Variable"
#End Region

#Region "Controls"
#End Region

#Region "controll enable"
	''' <summary>
	''' Disables every page's frames and buttons first, then re-enables only those of
	''' SSTab1.SelectedIndex 0 to 4, so only one page is ever editable. Any other index leaves
	''' everything disabled.
	''' </summary>
	Public Sub tab_stop()

		'固定
		Frame16.Enabled = False
		frameInterfaceSelect.Enabled = False
		frameFunctionTimeout.Enabled = False
		Frame5.Enabled = False
		frameSUMDisplay.Enabled = False
		frameTargetActionCurrentFile.Enabled = False
		frameMemoryConfiguration.Enabled = False
		frameCAN_Interface.Enabled = False
		frameKLine_Interface.Enabled = False
		frameVBAT_Threshold.Enabled = False
		Frame11.Enabled = False
		cmdTargetActionSetParameter.Enabled = False
		cmdTargetActionCancelParameter.Enabled = False
		Frame14.Enabled = False
		cmdSpecificParameterSetParameter.Enabled = False
		cmdSpecificParameterCancelParameter.Enabled = False
		Frame17.Enabled = False
		frameInfo_SerialNumber.Enabled = False
		Frame25.Enabled = False
		cmdWLAN_ShowWlanSettingWindow.Enabled = False
		Frame4.Enabled = False
		Frame23.Enabled = False
		frameFileUpload.Enabled = False
		frameFileDownload.Enabled = False
		frameFilePurge.Enabled = False
		frameBatch.Enabled = False
		Frame30.Enabled = False
		frmLog.Enabled = False
		cmdFileOperationSetParameter.Enabled = False
		cmdFileOperationCancelParameter.Enabled = False

		Select Case SSTab1.SelectedIndex
			Case 0
				Frame16.Enabled = True
				frameInterfaceSelect.Enabled = True
				frameFunctionTimeout.Enabled = True
			Case 1
				Frame5.Enabled = True
				frameSUMDisplay.Enabled = True
				frameTargetActionCurrentFile.Enabled = True
				frameMemoryConfiguration.Enabled = True
				frameCAN_Interface.Enabled = True
				frameKLine_Interface.Enabled = True
				frameVBAT_Threshold.Enabled = True
				Frame11.Enabled = True
				cmdTargetActionSetParameter.Enabled = True
				cmdTargetActionCancelParameter.Enabled = True
			Case 2
				Frame14.Enabled = True
				cmdSpecificParameterSetParameter.Enabled = True
				cmdSpecificParameterCancelParameter.Enabled = True
			Case 3
				Frame17.Enabled = True
				frameInfo_SerialNumber.Enabled = True
				Frame25.Enabled = True
				' The WLAN settings button on page 3 is enabled only when COM_MODE is 3.
				If COM_MODE = 3 Then
					cmdWLAN_ShowWlanSettingWindow.Enabled = True
				End If
			Case 4
				Frame4.Enabled = True
				Frame23.Enabled = True
				frameFileUpload.Enabled = True
				frameFileDownload.Enabled = True
				frameFilePurge.Enabled = True
				frameBatch.Enabled = True
				Frame30.Enabled = True
				frmLog.Enabled = True
				' The file-operation Set and Cancel buttons stay disabled while the MCU name in
				' M_ParaChr.s_mcu reads "CM UNDEFINED"; the rest of page 4 is still enabled.
				If ByteToMoji(M_ParaChr.s_mcu) <> "CM UNDEFINED" Then
					cmdFileOperationSetParameter.Enabled = True
					cmdFileOperationCancelParameter.Enabled = True
				End If
		End Select

	End Sub
#End Region

#Region "Form LOAD"

#Region "Init Set(Common)"
	''' <summary>
	''' Reads the INI file into COM_MODE, the Port and cmbAddress controls, and the sFormat and
	''' cFormat arrays. It must run before Comm_Init, which indexes sFormat.
	''' </summary>
	Public Sub Init_Set()
		'=============================================================
		'  機能      : INIファイルの読み込み
		'=============================================================
		Dim wGetKey As Short '= カレントセクションセクションのキーの文字列
		Dim ret As Short '戻り値
		Dim sLoadNum As Integer '読込み中のフォーマットインデックス
		Dim sComma As Short 'フォーマット文字列の次の「,」の位置
		Dim sCommaP As Short 'フォーマット文字列の「,」の位置
		Dim tmpFormat As String '接続形式文字列用
		Dim sec, key, def As String
		Dim sb As System.Text.StringBuilder

		sec = "TARGET_ADDRESS"
		key = "TARGET_ADDRESS_COMM"
		' A missing key gives 0 here, so COM_MODE is then 0, which matches neither case 1 nor case
		' 3 in Comm_Init_Set.
		wGetKey = GetPrivateProfileInt(sec, key, 0, INIFILE)
		'接続形式取得(COMMのみ)
		COM_MODE = wGetKey
		sb = New System.Text.StringBuilder(1024)
		sec = "TARGET_ADDRESS"
		key = "TARGET_ADDRESS_PORT"
		def = ""
		ret = GetPrivateProfileString(sec, key, def, sb, 1024, INIFILE)
		Port.Text = CStr(sb.ToString)
		sb = New System.Text.StringBuilder(1024)
		sec = "TARGET_ADDRESS"
		key = "TARGET_ADDRESS"
		def = ""
		ret = GetPrivateProfileString(sec, key, def, sb, 1024, INIFILE)
		tmpFormat = sb.ToString
		cmbAddress.Text = tmpFormat
		' The INI address is also added as the first list item; Reg_LOAD later appends the saved
		' IP history after it.
		cmbAddress.Items.Add(tmpFormat)

		'*** HOST_FORMAT接続形式名称表示
		'*取得内容の分解
		sec = "HOST_FORMAT"
		key = "HOST_FORMAT_NUM"
		wGetKey = GetPrivateProfileInt(sec, key, 0, INIFILE)
		'*形式表示
		sb = New System.Text.StringBuilder(1024)
		sec = "HOST_FORMAT"
		key = "HOST_FORMAT"
		def = ""
		ret = GetPrivateProfileString(sec, key, def, sb, 1024, INIFILE)
		tmpFormat = sb.ToString
		sCommaP = 1
		' Splits HOST_FORMAT into HOST_FORMAT_NUM names. Each name must be followed by a comma, or
		' the parse stops there. For example, "A,BB," with count 2 gives "A" and then "BB".
		For sLoadNum = 0 To wGetKey - 1
			sComma = InStr(sCommaP, tmpFormat, ",")
			If sComma <> 0 Then
				Dim nextComma As Short
				' The search starts at the comma just found, so nextComma equals sComma. The
				' length is the distance from the segment start to that comma: for "A,BB," the
				' second pass has sCommaP 3 and comma 5, so Mid takes 2 characters.
				nextComma = InStr(sComma, tmpFormat, ",")
				sFormat(sLoadNum) = Mid(tmpFormat, sCommaP, CShort(nextComma - sCommaP))
				sCommaP = sComma + 1
				oFormat.Items.Insert(sLoadNum, sFormat(sLoadNum))
			End If
		Next 
		'*フォーマット文字の取得
		sb = New System.Text.StringBuilder(1024)
		sec = "HOST_FORMAT"
		key = "HOST_FORMAT_CODE"
		def = ""
		ret = GetPrivateProfileString(sec, key, def, sb, 1024, INIFILE)
		tmpFormat = sb.ToString
		'*分解してcFormatへ
		sCommaP = 1
		' Splits HOST_FORMAT_CODE the same way, into cFormat at the same indexes as the names in
		' sFormat. The code list therefore needs the same count and trailing commas.
		For sLoadNum = 0 To wGetKey - 1
			sComma = InStr(sCommaP, tmpFormat, ",")
			If sComma <> 0 Then
				Dim nextComma As Short
				nextComma = InStr(sComma, tmpFormat, ",")
				cFormat(sLoadNum) = Mid(tmpFormat, sCommaP, CShort(nextComma - sCommaP))
				sCommaP = sComma + 1
			End If
		Next 

	End Sub
#End Region

#Region "レジストリ読込み"
	'機　能：レジストリ読込み
	Public Sub Reg_LOAD()
		Dim wstr As String
		Dim idx As Short
		Dim strIP As String

		Try
			' If the machine key or value is missing, the failure is caught and wstr falls back to
			' an empty string.
			wstr = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\RALMEDEX INSIGHT\airConnect\Basic", "App_Path", CStr("")).ToString
		Catch ex As Exception
			wstr = ""
		End Try
		'file path
		func62_file = GetSetting("airConnect", "Dir", "func62_file", "")
		func61_file = GetSetting("airConnect", "Dir", "func61_file", "")
		func41_file = GetSetting("airConnect", "Dir", "func41_file", "")
		func42_file = GetSetting("airConnect", "Dir", "func42_file", "")
		func43_file = GetSetting("airConnect", "Dir", "func43_file", "")
		func44_file = GetSetting("airConnect", "Dir", "func44_file", "")
		func45_file = GetSetting("airConnect", "Dir", "func45_file", "")
		func4B_file = GetSetting("airConnect", "Dir", "func4B_file", "")
		prm_load_file = GetSetting("airConnect", "Dir", "prm_load_file", "")

		funcB7_folder = GetSetting("airConnect", "Dir", "funcB7_folder", "")
		funcB8_folder = GetSetting("airConnect", "Dir", "funcB8_folder", "")
		funcCA4_file = GetSetting("airConnect", "Dir", "funcCA4_file", "")
		licence_text = GetSetting("airConnect", "Dir", "licence_text", "")
		licence_file = GetSetting("airConnect", "Dir", "licence_file", "")
		firmupdate_file = GetSetting("airConnect", "Dir", "firmupdate_file", "")
		batchdownload_folder = GetSetting("airConnect", "Dir", "batchdownload_folder", "")
		hardversion_file = GetSetting("airConnect", "Dir", "hardversion_file", "")
		' Adds up to seven saved addresses (IP1 to IP7) from the IP section to the address list;
		' empty entries are skipped.
		For idx = 1 To 7
			strIP = GetSetting("airConnect", "IP", "IP" & Trim(Str(idx)), "")
			If strIP <> "" Then
				cmbAddress.Items.Add(strIP)
			End If
		Next 
	End Sub
#End Region

#Region "Commモードチェック"
	''' <summary>
	''' Sets the default format text from sFormat, so Init_Set must have filled the array up to the
	''' HOST_FORMAT_DEF index.
	''' </summary>
	Public Sub Comm_Init()
		Dim wGetKey As Short '= カレントセクションセクションのキーの文字列
		Dim wSection As String
		Dim wKey As String

		'*** HOST_FORMAT接続形式名称表示
		'取得内容の分解
		wSection = "HOST_FORMAT"
		wKey = "HOST_FORMAT_DEF"
		wGetKey = GetPrivateProfileInt(wSection, wKey, 0, INIFILE)
		oFormat.Text = sFormat(wGetKey)

		' When App.StartMode is not 1, a non-empty command line is taken as the port number and
		' shown in P_NO_D. Val turns "12" into 12 and non-numeric text into 0. The INI default is
		' used otherwise.
		If App.StartMode = 1 Then
			wSection = "HOST_PORT"
			wKey = "HOST_PORT_DEF"
			wGetKey = GetPrivateProfileInt(wSection, wKey, 0, INIFILE)
			iInit_Port = wGetKey
		Else
			If VB.Command() <> "" Then
				wGetKey = Val(VB.Command())
				P_NO_D.Text = VB.Command()
				iInit_Port = wGetKey
			Else
				wSection = "HOST_PORT"
				wKey = "HOST_PORT_DEF"
				wGetKey = GetPrivateProfileInt(wSection, wKey, 0, INIFILE)
				iInit_Port = wGetKey
			End If
		End If
	End Sub
#End Region

#Region "Comm接続とResetコマンド"
	''' <summary>
	''' Returns 3 when the TCP connect times out. In USB mode, 2 covers both open and reset
	''' failures. Modes 2 and other values return 0 without any attempt.
	''' </summary>
	Public Function Comm_Init_Set() As Short
		'=============================================================
		'  機能      : 通信タイプに応じた初期化を実行する
		'  返り値    : 1 = 正常終了
		'            : 2, 3, 4 = 初期化異常
		'=============================================================

		Dim nowTime As Integer
		Dim rtu_ret As Short
		Dim msg As String = ""
		Dim dummyResult As Boolean
		Dim ret As UInteger

		'***** Dummy *****
		If Dummy_Cmd_Flag Then
			' In dummy mode a failed reply ends the call early; the text before the "%" becomes
			' tout_err_msg.
			dummyResult = Dummy_Recv(msg)
			If dummyResult = False Then
				tout_err_msg = VB.Left(msg, CShort(InStr(msg, "%") - 1))
				Comm_Init_Set = 2 ' command error
				ether_msg = ":02"
				Exit Function
			End If
		End If
		'**************
		On Error Resume Next
		' With On Error Resume Next active, a failing statement below is skipped and the next line
		' runs, so results come only from the flags and return codes checked.
		Select Case COM_MODE

			Case 1 ' LAN-rs
				'Etherを開く
				nowTime = 1
				over_min = 0
				Timer1.Interval = 10000
				time_out = False
				Timer1.Enabled = True
				WinSock1(socket_no).Protocol = 0
				WinSock1(socket_no).RemoteHost = cmbAddress.Text
				WinSock1(socket_no).RemotePort = CInt(Val("&h" & Port.Text))
				WinSock1(socket_no).Connect()
				' Waits while pumping messages until the socket reports CtlState 7 or time_out
				' becomes True. Timer1 is armed for 10 seconds just before the connect.
				Do
					System.Windows.Forms.Application.DoEvents()
					If WinSock1(socket_no).CtlState = 7 Then
						nowTime = 0
						Exit Do
					End If
					If time_out Then
						Timer1.Enabled = False
						Exit Do
					End If
				Loop 
				Timer1.Enabled = False
				' nowTime stays 1 unless the loop saw state 7, so a timeout always leads to the
				' ":02" branch.
				If nowTime = 1 Or time_out Then
					nowTime = 1
				Else
					nowTime = 0
				End If
				If nowTime = 0 Then


					'Call CMまで戻す
					rtu_ret = Reset_ESC()
					' A successful reset switches to tab 1, except for FUNC 61, which keeps the
					' current tab. A "%" error reply from Reset_ESC (2) maps to code 4 with ":40";
					' any other failure maps to code 2 with ":01".
					If rtu_ret = 1 Then
						If File_ACT <> "FUNC 61" Then
							Comm_Init_Set = 1
							iEDIT = 0
							SSTab1.SelectedIndex = 1
						Else
							Comm_Init_Set = 1
							iEDIT = 0
						End If
					ElseIf rtu_ret = 2 Then
						ether_msg = ":40"
						SSTab1.SelectedIndex = 0
						Comm_Init_Set = 4
					Else
						ether_msg = ":01"
						SSTab1.SelectedIndex = 0
						Comm_Init_Set = 2
					End If
				Else
					ether_msg = ":02"
					SSTab1.SelectedIndex = 0
					Comm_Init_Set = 3
				End If
				P_NO_D.Text = "WLAN"

			' Infrared mode is rejected with the default return value 0.
			Case 2 'Err No Use Infrared Data Communication
				Exit Function

			Case 3 ' USB
				' A device that is still open is closed first; if that close fails, the function
				' returns 2 with ":52" before any reopen.
				If airUSB.isOpen Then
					ret = airUSB.USB_CloseDevice()
					If ret Then
						ether_msg = ":52" 'USB is used.
						Comm_Init_Set = 2
						Exit Function
					End If
				End If
				ret = airUSB.USB_OpenDevice(0)
				' A failed open sets 2 but does not exit: the timeout, the label and Reset_ESC
				' below still run, and a successful reset does not clear the 2.
				If ret Then
					ether_msg = ":50"
					Comm_Init_Set = 2
				Else
					Comm_Init_Set = 1
				End If

				' These timeout values are the same ones Reset_ESC restores when it finishes.
				airUSB.USB_SetTimeout(CInt(TIME_OUT_SEC), CInt(TIME_OUT_SEC / 2))

				P_NO_D.Text = "USB"

				rtu_ret = Reset_ESC()
				If rtu_ret <> 1 Then
					SSTab1.SelectedIndex = 0
					Comm_Init_Set = 2
					ether_msg = ":01"
				End If

		End Select

	End Function

	'機能：リセットコマンド送付
	Public Function Comm_RESET() As Short
		'=============================================================
		'  機能      : リセッットコマンド送付
		'  返り値    : 0 = 正常終了
		'=============================================================
		On Error Resume Next
		' Returns 0 when the link is reopened and 1 when a close, open or connect fails (ether_msg
		' says which). It returns 2 when a dummy reply fails; the message then goes to command_err
		' in command mode and to a message box otherwise.
		Dim nowTime As Integer
		Dim msg As String = ""
		Dim ret As UInteger

		If Dummy_Cmd_Flag Then
			Dim result As Boolean = Dummy_Recv(msg)
			If result = False Then
				'##### 20140227 STart 未定義命令にて動作が中断する #####
				If command_mode > 0 Then
					command_err = VB.Left(msg, CShort(InStr(msg, "%") - 1))
				Else
					MsgBox(VB.Left(msg, CShort(InStr(msg, "%") - 1)), MsgBoxStyle.Critical, "AF930 ERROR")
				End If
				'##### 20140227 End 未定義命令にて動作が中断する #####
				Comm_RESET = 2 ' command error
				Exit Function
			End If
		End If

		' The socket is closed after a 500 ms pause if the address or hex port differs from the
		' form, or if it is not connected (state 7). A matching, connected socket is closed only
		' in USB mode.
		System.Windows.Forms.Application.DoEvents()
		'Is It Different Host Address?
		If WinSock1(socket_no).RemoteHost <> cmbAddress.Text Or _
			WinSock1(socket_no).RemotePort <> Val("&H" & Port.Text) Or _
			WinSock1(socket_no).CtlState <> 7 Then
			Sleep(500)
			WinSock1(socket_no).Close()
		Else
			If COM_MODE = 3 And WinSock1(socket_no).CtlState <> 0 Then
				WinSock1(socket_no).Close()
			End If

		End If

		' Any open USB handle is released before reopening; a failed close returns 1 with ":53".
		If airUSB.isOpen Then
			ret = airUSB.USB_CloseDevice()
			If ret Then
				ether_msg = ":53"
				Comm_RESET = 1
				Exit Function
			End If
		End If

		Select Case COM_MODE
			Case 2
				Exit Function

			Case 3
				ret = airUSB.USB_OpenDevice(0)
				If ret Then
					ether_msg = ":51"
					Comm_RESET = 1
				Else
					Comm_RESET = 0
				End If
				P_NO_D.Text = "USB"

			Case Else 'LAN-rs
				'Etherを開く
				nowTime = 1
				' Any mode other than 2 and 3 reconnects over TCP with a 20 second Timer1 limit;
				' on timeout it returns 1 with ":14".
				over_min = 0
				Timer1.Interval = 20000
				time_out = False
				Timer1.Enabled = True
				WinSock1(socket_no).Protocol = 0
				WinSock1(socket_no).RemoteHost = cmbAddress.Text
				WinSock1(socket_no).RemotePort = CInt(Val("&h" & Port.Text))
				WinSock1(socket_no).Connect()
				Do
					System.Windows.Forms.Application.DoEvents()
					If WinSock1(socket_no).CtlState = 7 Then
						nowTime = 0
						Exit Do
					End If
					If time_out Then
						Timer1.Enabled = False
						Exit Do
					End If
				Loop 
				Timer1.Enabled = False
				If nowTime = 1 Then
					ether_msg = ":14"
					Comm_RESET = 1
				Else
					Comm_RESET = 0
				End If
				P_NO_D.Text = "WLAN"

		End Select

	End Function
#End Region

#Region "ESCコマンド"
	''' <summary>
	''' Returns 1 when the device echoes the escape byte, CR and LF, and ln_on_send then returns 0.
	''' It returns 2 when the reply carries a "%" error and 0 otherwise. Timer2, Timer3 and the USB
	''' timeouts are switched to reset values for the call and set back on both normal exits.
	''' </summary>
	Public Function Reset_ESC() As Short
		'=============================================================
		'  機能      : ESCコマンドにてCMまで制御戻し
		'  返り値    : 0 = 失敗, 1 = 成功，LNの時は有り
		'=============================================================

		Dim recv_data As String = ""
		Dim rtu As Short
		Dim i, limit As Integer
		Dim msg As String = ""
		Dim timeout As Short
		Dim escResult As Short

		Dim retdummyBool As Boolean

		'***** Dummy *****
		If Dummy_Cmd_Flag Then
			retdummyBool = Dummy_Recv(msg)
			If retdummyBool = False Then
				tout_err_msg = VB.Left(msg, CShort(InStr(msg, "%") - 1))
				Reset_ESC = 0
				Exit Function
			End If
		End If
		'**************
		timeout = CShort(GetSetting("airConnect", "TIMEOUT", "RESET", "5000")) ' RESETタイムアウト時間取得
		' Zero or negative values saved under TIMEOUT/RESET fall back to 5000. The value is
		' written back so the setting always exists.
		If timeout <= 0 Then
			timeout = CShort(5000)
		End If
		SaveSetting("airConnect", "TIMEOUT", "RESET", CStr(CInt(timeout)))

		' During the reset, Timer2 uses the reset timeout and Timer3 uses 800. The USB read
		' timeout is 800 and the write timeout is the reset timeout.
		Timer2.Interval = CInt(timeout)
		Timer3.Interval = CInt(CInt(800))

		airUSB.USB_SetTimeout(CInt(800), CInt(timeout))

		On Error Resume Next

		' FUNC 45 gets its own retry count (default 10); every other action uses NORMAL (default
		' 5). Non-positive values fall back to these defaults.
		If File_ACT = "FUNC 45" Then
			limit = CInt(GetSetting("airConnect", "RESET_RETRY", "FUNC45", "10"))
			If limit <= 0 Then
				limit = 10
			End If
			SaveSetting("airConnect", "RESET_RETRY", "FUNC45", CStr(limit))
		Else
			limit = CInt(GetSetting("airConnect", "RESET_RETRY", "NORMAL", "5"))
			If limit <= 0 Then
				limit = 5
			End If
			SaveSetting("airConnect", "RESET_RETRY", "NORMAL", CStr(limit))
		End If

		escResult = 0
		For i = 1 To limit
			BufferClear(COM_MODE)
			recv_data = ""
			Dim ESCstring As String
			' The TCP link is sent ESC (27) and read with length argument 3. Every other mode is
			' sent CAN (24) and read with 4.
			If COM_MODE = 1 Then
				ESCstring = Chr(27) ' ESC
			Else
				ESCstring = Chr(24) 'キャンセル(シーケンス中止)
			End If
			Send(COM_MODE, ESCstring)
			System.Windows.Forms.Application.DoEvents()
			Sleep(100)
			If COM_MODE = 1 Then
				Receive(COM_MODE, 3, recv_data)
			Else
				'************Add 20130114 AirUSB仕様書改訂1.6(1) *****************
				Call Receive(COM_MODE, 4, recv_data)
				'**************************************************************
			End If
			System.Windows.Forms.Application.DoEvents()
			' Any reply of four or more characters that holds the sent byte clears LnOnFlag and
			' FileFolder_List_Flag. Success needs the byte first, then CR (&HD) and LF (&HA).
			If InStr(recv_data, ESCstring) <> 0 And Len(recv_data) >= 4 Then
				LnOnFlag = False 'LNコマンド直後かのフラグ解除
				FileFolder_List_Flag = False 'File F-No 2013-08-01
				If Mid(recv_data, 1, 1) = ESCstring And Asc(Mid(recv_data, 2, 1)) = &HD And Asc(Mid(recv_data, 3, 1)) = &HA Then
					escResult = 1
					FileFolder_List_Flag = True 'File F-No 2013-08-01
					rtu = ln_on_send()
					' If ln_on_send fails, escResult drops back to 0 and the loop tries again with
					' a fresh escape.
					If rtu = 0 Then
						escResult = 1
					Else
						escResult = 0
					End If
					If escResult = 1 Then
						Exit For 'a modem position?
					End If
				End If
			End If
			System.Windows.Forms.Application.DoEvents()

			' A "%" anywhere in the reply ends all retries: the text before it becomes
			' tout_err_msg, the timers are restored and 2 is returned.
			If InStr(recv_data, "%") Then
				tout_err_msg = VB.Left(recv_data, CShort(InStr(recv_data, "%") - 1))
				Reset_ESC = CShort(2)
				Timer2.Interval = CInt(TIME_OUT_SEC / 2)
				Timer3.Interval = CInt(CInt(TIME_OUT_SEC))

				airUSB.USB_SetTimeout(CInt(TIME_OUT_SEC), CInt(CInt(TIME_OUT_SEC / 2)))
				Exit Function
			End If
			' From the third attempt on, an empty reply rebuilds the link before the next try. The
			' TCP socket is reconnected with a 20 second limit.
			If recv_data = "" And i > 2 And COM_MODE = 1 Then
				Sleep(500)
				WinSock1(socket_no).Close()
				over_min = 0
				Timer1.Interval = 20000
				time_out = False
				Timer1.Enabled = True
				WinSock1(socket_no).Protocol = 0
				WinSock1(socket_no).RemoteHost = cmbAddress.Text
				WinSock1(socket_no).RemotePort = CInt(Val("&h" & Port.Text))
				WinSock1(socket_no).Connect()
				Do
					System.Windows.Forms.Application.DoEvents()
					If WinSock1(socket_no).CtlState = 7 Then
						Exit Do
					End If
					' A reconnect timeout leaves the retry loop at once, with recv_data still
					' empty, so the "Can not Connected" message below is set.
					If time_out Then
						Timer1.Enabled = False
						Exit For
					End If
				Loop 
				Timer1.Enabled = False
			ElseIf recv_data = "" And i > 2 And COM_MODE = 3 Then
				Call airUSB.USB_CloseDevice()
				airUSB.Dispose()
				airUSB = New USBComm
				Call airUSB.USB_OpenDevice(0)
			End If
			System.Windows.Forms.Application.DoEvents()
		Next i
		' Only an empty last reply sets this message; a reply that was not empty but malformed
		' returns 0 and keeps the previous tout_err_msg.
		If recv_data = "" Then
			tout_err_msg = "110:Can not Connected to AF930. 01"
		End If

		Reset_ESC = escResult
		' Restores the normal timings: Timer2 to half of TIME_OUT_SEC, Timer3 to TIME_OUT_SEC, and
		' the matching USB timeouts.
		Timer2.Interval = CInt(TIME_OUT_SEC / 2)
		Timer3.Interval = CInt(CInt(TIME_OUT_SEC))

		airUSB.USB_SetTimeout(CInt(TIME_OUT_SEC), CInt(CInt(TIME_OUT_SEC / 2)))
	End Function
#End Region

#End Region

End Class
