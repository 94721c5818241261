' Part of formRemote: this code receives a device's data dump into a file and fills the form's
' controls from parameter records. Command_Send5 sends a command and reads the reply over a socket
' (COM_MODE 1) or USB (COM_MODE 3), writing it to a file. It re-arms Timer1 whenever data arrives,
' updates a progress bar and stops at a reply marker or on timeout. CRT_Set copies M_ParaChr,
' M_ParaChr_2 and E_ParaChr into the controls by calling the CRTset_ routines in turn, ending with
' the memory-configuration screen. si_disp and Ope_Lock switch groups of controls on or off.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic
Imports System.math
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class formRemote
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナ"
#End Region

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '     外部コマンド  
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Function Command_Send5(ByRef command As String, ByRef data As String) As String
        On Error GoTo Send_err
        Dim file_name As String
        Dim s As Decimal
        Dim i, j As Integer
        Dim sh As String
        Dim p1, p2 As Short
        Dim sumd As Decimal
        Dim prog As Short
        Dim err_code As String
        Dim io_err As Integer
        Dim recvnum As Integer
        Dim Dummy_ok As Boolean
        Dim file_created As Boolean

        err_code = ""

        '▼2.5 Dummy中の場合
        If Dummy_Cmd_Flag Then
            ' Runs only after an earlier call saw a "[D]" reply. If Dummy_Recv succeeds, the
            ' normal transfer below still runs; otherwise the call ends here.
            Dummy_ok = Dummy_Recv(err_code)

            If Dummy_ok = False Then
                ' Only this exact timeout text returns "" with no message. Any other error text is
                ' returned whole and reported up to its "%", either in command_err or in a message
                ' box.
                If err_code = "111:AF930 Time Out 01%" Then
                    Command_Send5 = ""
                Else
                    Command_Send5 = err_code
                    If command_mode > 0 Then
                        command_err = VB.Left(err_code, InStr(err_code, "%") - 1)
                    Else
                        MsgBox(VB.Left(err_code, InStr(err_code, "%") - 1), MsgBoxStyle.Critical, "AF930 ERROR")
                    End If
                    Command_Send5 = err_code
                End If

                ' If err_code has no "%", InStr gives 0 and Left gets length -1. That raises an
                ' error, so control jumps to Send_err, which returns "" without deleting anything.
                tout_err_msg = VB.Left(err_code, InStr(err_code, "%") - 1)
                Exit Function
            End If
        End If
        '▲2.5 Dummy中の場合


        '先に自身として受信モードを settin する。
        ' スペース等固定長で送られてきても途切れないように
        Call BufferClear(COM_MODE)

        ' Expected character count for the progress bar: the F5 hex address span times 3. For
        ' example, F5_F "0" and F5_L "100" give 256 * 3 = 768.
        sumd = (CULng("&H0" & frmMemConfig.F_F5_L.Text) - CULng("&H0" & frmMemConfig.F_F5_F.Text)) * 3

        File.ProgressBar1.Value = 0

        Dim r As String
        Dim s1 As String
        s1 = ""

        r = ""
        Dim buf As String
        buf = ""
        p2 = 0
        s = 0

        'MAX30～DUMMY中・・・
        'LOW15～
        If Command_Send2(command) <> 1 Then
            '_REQ_MODE 変更対応　仮
            If oFormat.SelectedIndex = 0 Then
                ' Terminator record searched for in the stream: the Intel HEX end-of-file record
                ' when format index 0 is chosen, otherwise the S-record S9 termination record.
                sh = ":00000001FF"
            Else
                sh = "S9030000FC"
            End If

            file_name = Dir(data, FileAttribute.Normal)
            If file_name <> "" Then
                ' The file's attributes are cleared first so Kill can delete a read-only file;
                ' FileOpen then starts from an empty file.
                SetAttr(data, FileAttribute.Normal)
                Kill(data)
            End If

            FileOpen(1, data, OpenMode.Output)
            ' Tells Send_err that this call owns file 1's output file and must delete it on error
            ' or timeout.
            file_created = True

            over_min = Time_Out_Set_Fun - 1    '★TIME_OUT時間
            Timer1.Interval = 60000  '★TIME_OUT時間
            time_out = False
            ' time_out is cleared here and polled inside the loop. The same four assignments
            ' re-arm the timer whenever data arrives, so the timeout counts from the last received
            ' chunk.
            Timer1.Enabled = True

            Do
                ' Lets timer and socket events run while this loop polls for data.
                System.Windows.Forms.Application.DoEvents()
                r = ""

                '▼2.3
                If COM_MODE = 1 Then
                    If Remote.WinSock1(socket_no).BytesReceived < 1 Then
                    Else
                        r = ""
                        WinSock1(socket_no).GetData(r, 0)
                        Timer1.Enabled = False
                        over_min = Time_Out_Set_Fun - 1     '★TIME_OUT時間
                        Timer1.Interval = 60000      '★TIME_OUT時間
                        time_out = False
                        Timer1.Enabled = True
                    End If
                ElseIf COM_MODE = 3 Then
                    Dim recvnum2 As UInteger
                    Dim ret2 As UInteger
                    recvnum2 = recvnum
                    ret2 = airUSB.USB_ReceiveData(r, 0, recvnum2)
                    recvnum = recvnum2
                    ' A return of 0 and the one other listed code are treated as normal. Any other
                    ' code closes the file and returns error 902 with a trailing "%", leaving the
                    ' file in place.
                    If ret2 = 0UI Or ret2 = 536875040UI Then
                    Else
                        Timer1.Enabled = False
                        FileClose(1)
                        Reset_ESC()
                        If command_mode > 0 Then
                            command_err = "902:USB Communication Error."
                        Else
                            io_err = MsgBox("902:USB Communication Error.", MsgBoxStyle.Critical, "AF930 ERROR")
                        End If
                        Return "902:USB Communication Error." + "%"
                    End If
                    If recvnum > 0 Then
                        Timer1.Enabled = False
                        over_min = Time_Out_Set_Fun - 1     '★TIME_OUT時間
                        Remote.Timer1.Interval = 60000  '★TIME_OUT時間
                        time_out = False
                        Remote.Timer1.Enabled = True
                    End If
                End If
                '▲2.3

                s1 += r

                ' The buffer is only examined once it reaches 32768 characters or the latest chunk
                ' holds "[" or "%". Below that, chunks simply accumulate in s1.
                If Len(s1) >= 32768 Or InStr(r, "[") <> 0 Or InStr(r, "%") <> 0 Then
                    ' "[C]", "[D]" or "%" marks the end of the reply. Without any of them the
                    ' buffer is plain data and is flushed to the file in the Else branch.
                    If InStr(s1, "[C]") Or InStr(s1, "%") Or InStr(s1, "[D]") Then

                        ' If no terminator record is present, nothing from this final buffer is
                        ' written; it is all kept in buf for the checks after the loop.
                        If InStr(s1, sh) = 0 Then
                            buf = s1

                            Exit Do

                        Else
                            ' j points at the last character of the terminator. For example, with
                            ' s1 = "...:00000001FF" & vbCrLf & "[C]", the file gets everything
                            ' through "FF" plus a newline, and buf keeps vbCrLf & "[C]".
                            j = InStr(s1, sh) + Len(sh) - 1

                            buf = Mid(s1, j + 1)
                            s1 = VB.Left(s1, j)
                            PrintLine(1, s1)
                            Exit Do

                        End If

                    Else

                        System.Windows.Forms.Application.DoEvents()
                        Timer1.Enabled = False
                        ' Print adds no line break, so chunks join exactly as received.
                        Print(1, s1)
                        s = s + Len(s1)

                        ' If the address span was zero, the first flushed count becomes the total,
                        ' so the bar jumps near 100 instead of dividing by zero.
                        If sumd = 0 Then
                            sumd = s
                        End If

                        If File_ACT = "FUNC 42" Then
                            ' Percentage of expected characters written, e.g. s = 400 with sumd =
                            ' 768 gives 52.
                            prog = CShort(s / sumd * 100)

                            ' The bar only moves when progress grows by at least two points over
                            ' the last shown value, and it is capped at 100.
                            If prog > (p2 + 1) Then
                                If prog > 100 Then
                                    File.ProgressBar1.Value = 100
                                Else
                                    File.ProgressBar1.Value = prog
                                End If
                                p2 = prog
                                System.Windows.Forms.Application.DoEvents()
                            End If

                        End If

                        '▼2.3
                        If time_out Then
                            Exit Do
                        End If
                        '▲2.3

                        over_min = Time_Out_Set_Fun - 1     '★TIME_OUT時間
                        Timer1.Interval = 60000    '★TIME_OUT時間
                        time_out = False
                        Timer1.Enabled = True

                        System.Windows.Forms.Application.DoEvents()
                        s1 = ""
                    End If
                End If

                '▼2.3
                If time_out Then
                    ' A timeout also ends the loop while no data is arriving, since this check
                    ' runs on every pass.
                    Exit Do
                End If
                '▲2.3

            Loop

            Timer1.Enabled = False

            ' When an end marker or error arrived, "@" is sent to the device. The result
            ' overwrites Dummy_ok, which is not read again.
            If InStr(buf, "[C]") Or InStr(buf, "%") Or InStr(buf, "[D]") Then
                Dummy_ok = Send(COM_MODE, "@")
            End If

            If InStr(buf, "[D]") Then
                ' The next call will start by calling Dummy_Recv.
                Dummy_Cmd_Flag = True
            End If
            '▼2.3
            If COM_MODE = 3 Then
                ' A short USB timeout is used only for this final Receive, which collects any
                ' trailing reply into buf; afterwards the USB timeout goes back to half of
                ' TIME_OUT_SEC.
                airUSB.USB_SetTimeout(TIME_OUT_SEC, 1)
            End If
            '▲2.3
            If Receive(COM_MODE, CShort(0), r) Then
                buf = buf + r
            End If
            '▼2.3
            If COM_MODE = 3 Then
                airUSB.USB_SetTimeout(TIME_OUT_SEC, CInt(TIME_OUT_SEC / 2))
            End If
            '▲2.3

            '▼2.3
            If time_out Then
                ' After recording the message, control leaves the If block and falls into
                ' Send_err, which deletes the partial file and returns "".
                tout_err_msg = "111:AF930 Time Out 01"
            Else

                ' The file is closed before a possible Kill below, which deletes it.
                FileClose(1)

                If InStr(buf, "%") Then
                    p1 = 4
                    j = InStr(buf, "%")   '11/07

                    ' Scans back from the "%" to the nearest colon. If there is none, i ends at 0
                    ' and the Mid below fails, which sends control to Send_err.
                    For i = j - 1 To 1 Step -1
                        If Mid(buf, i, 1) = ":" Then
                            Exit For
                        End If
                    Next

                    ' Keeps the four characters before the colon through the "%". For example,
                    ' "xx123:ERR%" has its colon at 6 and "%" at 10, so Mid(buf, 2, 9) gives
                    ' "x123:ERR%".
                    buf = Mid(buf, i - p1, j - i + p1 + 1)

                    If command_mode > 0 Then
                        command_err = VB.Left(buf, InStr(buf, "%") - 1)
                    Else
                        io_err = MsgBox(VB.Left(buf, InStr(buf, "%") - 1), MsgBoxStyle.Critical, "AF930 ERROR")
                    End If
                    Reset_ESC() '11/07
                    Kill(data)
                End If

                If File_ACT = "FUNC 42" Then
                    File.ProgressBar1.Value = 100
                End If

                ' On success the caller gets whatever followed the terminator; on a device error
                ' it gets the error text ending in "%".
                Command_Send5 = buf
                Exit Function
            End If
            '▲2.3
        End If

' This is reached when Command_Send2 returns 1, after a timeout, or on any runtime error. It
' closes file 1, deletes the output file if this call created it, and returns "".
Send_err:
        'エラーが発生した時の処理
        FileClose(1)
        ' Only a file this call opened is removed.
        If file_created Then
            Kill(data)
        End If
        Command_Send5 = ""

    End Function


    '↓↓CRT用 ParaChr クラス set↓↓
    Public Sub CRT_Set()
        Dim s_mp_no1 As String
        s_mp_no1 = ""

        ' When the code bytes turn into non-empty text, CNT_CD shows it with an "NA" prefix;
        ' otherwise it is cleared.
        s_mp_no1 = ByteToMoji(M_ParaChr.s_code)

        If s_mp_no1.Length = 0 Then
            CNT_CD.Text = ""
        Else
            CNT_CD.Text = "NA" + s_mp_no1
        End If

        MP_NM.Text = ByteToMoji(M_ParaChr.s_mp_no)

        ' Each section routine fills its own tab from the parameter records; the
        ' memory-configuration form is filled last.
        Call CRTset_HostInterfaceConfiguration()

        Call CRTset_TargetAction()

        Call CRTset_SpecificParameter()

        Call CRTset_airInformation()

        Call CRTset_FileOperation()

        Call frmMemConfig.CRTset_MemoryConfiguration()

    End Sub
    Public Sub CRTset_HostInterfaceConfiguration()
        On Error Resume Next
    End Sub
    Public Sub CRTset_TargetAction()
        ' Any failing conversion or Substring call below skips only that statement, so a bad field
        ' leaves its control unchanged and the rest still load.
        On Error Resume Next

        Dim buf As ULong
        Dim CAN_Baudrate As Integer
        Dim CAN_ClockSource As String
        Dim CAN_ID As String
        Dim cbox As Integer

        ' The MCU start address is added as a hex offset to the address-set range below.
        buf = CULng("&H" + M_ParaChr.s_mcu_first)

        If file_list <> 1 Then
            If VB.Left(M_ParaChr_2.s_current_file2, 2) <> "00" Then
                C_File_TargetAction.Text = ByteToMoji(M_ParaChr_2.s_current_file2)
            Else
                C_File_TargetAction.Text = ""
                ToolTip1.SetToolTip(C_File_TargetAction, "")
            End If

        End If

        ' Sums are shown as 8 hex digits with leading zeros. For example, mcu_first "1000" and
        ' adset_first "20" give "00001020".
        F_F0_F.Text = VB.Right("00000000" & Hex$(CULng("&H" + M_ParaChr.s_adset_first) + buf), 8)
        F_F0_L.Text = VB.Right("00000000" & Hex$(CULng("&H" + M_ParaChr.s_adset_last) + buf), 8)
        ' A stored mode with no matching list entry disables the combo box instead of selecting
        ' out of range.
        If Verify_MODE.Items.Count < Val(M_ParaChr.s_read_verify_mode) + 1 Then
            Verify_MODE.Enabled = False
        Else
            Verify_MODE.SelectedIndex = CInt(Val(M_ParaChr.s_read_verify_mode))
        End If

        If SUM_MODE.Items.Count < Val(M_ParaChr.s_sum_mode) + 1 Then
            SUM_MODE.Enabled = False
        Else
            SUM_MODE.SelectedIndex = CInt(Val(M_ParaChr.s_sum_mode))
        End If

        CAN_ClockSource = M_ParaChr.s_tgt_define1.Substring(0, 8)

        '変更 040217 ↓
        CAN_Baudrate = calcCAN_Baudrate(CAN_ClockSource)
        ' Only the four listed rates map to list entries 0–3; any other computed rate selects
        ' entry 0 and disables the box.
        Select Case CAN_Baudrate
            Case 1000
                cmbCAN_Baudrate.Enabled = True
                cmbCAN_Baudrate.SelectedIndex = 0
            Case 500
                cmbCAN_Baudrate.Enabled = True
                cmbCAN_Baudrate.SelectedIndex = 1
            Case 250
                cmbCAN_Baudrate.Enabled = True
                cmbCAN_Baudrate.SelectedIndex = 2
            Case 125
                cmbCAN_Baudrate.Enabled = True
                cmbCAN_Baudrate.SelectedIndex = 3
            Case Else
                cmbCAN_Baudrate.SelectedIndex = 0
                cmbCAN_Baudrate.Enabled = False
        End Select
        '変更 040217 ↑

        CAN_ID = M_ParaChr.s_tgt_define1.Substring(8, 8)
        ' Bit 31 of the 8-hex-digit ID picks the extended format. Otherwise the standard ID is the
        ' last three hex digits, e.g. "00000123" shows "123".
        If (CLng("&H" & CAN_ID) And &H80000000L) <> 0 Then
            radCAN_Target_CanIdFormat_EXT.Checked = True
            radCAN_Target_CanIdFormat_Normal.Checked = False
            txtCAN_Target_CanId.Text = makeCAN_ExtIDParamToStr(CAN_ID)
        Else
            radCAN_Target_CanIdFormat_EXT.Checked = False
            radCAN_Target_CanIdFormat_Normal.Checked = True
            txtCAN_Target_CanId.Text = VB.Right(CAN_ID, 3)
        End If

        ' Characters 17–24 of the same string hold the air-side CAN ID, decoded the same way.
        CAN_ID = M_ParaChr.s_tgt_define1.Substring(16, 8)

        If (CLng("&H" & CAN_ID) And &H80000000L) <> 0 Then
            radCAN_air_CanIdFormat_EXT.Checked = True
            radCAN_air_CanIdFormat_Normal.Checked = False
            txtCAN_air_CanId.Text = makeCAN_ExtIDParamToStr(CAN_ID)
        Else
            radCAN_air_CanIdFormat_EXT.Checked = False
            radCAN_air_CanIdFormat_Normal.Checked = True
            txtCAN_air_CanId.Text = VB.Right(CAN_ID, 3)
        End If

        ' The K-line box stays disabled on entry 0 unless the stored rate equals one of the seven
        ' cKLine_Baud entries.
        cmbKLine_Baudrate.SelectedIndex = 0
        cmbKLine_Baudrate.Enabled = False

        For cbox = 0 To 6
            If M_ParaChr.s_tgt_uart_baud = cKLine_Baud(cbox) Then
                cmbKLine_Baudrate.Enabled = True
                cmbKLine_Baudrate.SelectedIndex = cbox
                Exit For
            End If
        Next

        ' The threshold is stored as hex in tenths, e.g. "78" = 120 displays as 12.0.
        txtVBAT_Threshold.Text = VB6.Format(Val("&H" & M_ParaChr.s_tgt_vbat_threshold) / 10, "*0.0")

    End Sub

    Public Sub CRTset_SpecificParameter()
        Dim i As Integer

        '256bitの入力ボックス配列

        For i = 1 To 64
            ' Each box takes two hex characters. Box 0 gets characters 1–2 of define1 and box 63
            ' gets characters 127–128; define2 fills boxes 64–79 and define3 fills 80–143.
            FUNC8_1(CShort(i - 1)).Text = Mid(M_ParaChr.s_tgt_define1, i * 2 - 1, 2)
        Next

        For i = 1 To 16
            FUNC8_1(CShort(i - 1 + 64)).Text = Mid(M_ParaChr.s_tgt_define2, i * 2 - 1, 2)
        Next

        For i = 1 To 64
            FUNC8_1(CShort(i - 1 + 80)).Text = Mid(M_ParaChr_2.s_tgt_define3, i * 2 - 1, 2)
        Next

        For i = 1 To 9
            Call FUNC8_CHR(i)
        Next

    End Sub
    Public Sub CRTset_airInformation()
        Dim ver As System.Diagnostics.FileVersionInfo
        ver = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)

        'シリアル表示追加　08/05/15
        '14/01/16 LicenceシリアルNoシリアルNo ver4.0.0.0
        lblLicence.Text = SerialNo
        lblInfo_HardSerialNo.Text = HardSerialNo
        ' The minor version is padded to two digits, so 4.5 shows as "4.05".
        Label57.Text = ver.FileMajorPart.ToString + "." + VB.Right("00" + ver.FileMinorPart.ToString, 2)

        ' Str puts a leading space before a non-negative number, so "0102" displays as " 1.02".
        Label58.Text = Str(Val(VB.Left(E_ParaChr.e_soft, 2))) + "." + VB.Right(E_ParaChr.e_soft, 2)
        Label59.Text = Str(Val(VB.Left(E_ParaChr.e_hard, 2))) + "." + VB.Right(E_ParaChr.e_hard, 2)
        Label29.Text = ByteToMoji(M_ParaChr.s_version_no)

    End Sub
    Public Sub CRTset_FileOperation()
        Dim i As Integer
        Dim buf As ULong
        Dim w_str As String

        buf = CULng("&H" + M_ParaChr.s_mcu_first)

        ' The stored format value in tens picks the list entry: "50" gives index 0 and "60" gives
        ' 1.
        oFormat.Text = Me.sFormat(CInt(Val(M_ParaChr.s_hst_data_format) / 10 - 5))

        If file_list <> 1 Then
            If VB.Left(M_ParaChr_2.s_current_file2, 2) <> "00" Then
                C_file.Text = ByteToMoji(M_ParaChr_2.s_current_file2)
            Else
                C_file.Text = ""
                ToolTip1.SetToolTip(C_file, "")
            End If

            PC_file.Items.Clear()

            ' The PC file list is filled from pcfile in order and stops at the first empty entry
            ' or after index 2048.
            For i = 0 To 2048
                If pcfile(i) = "" Then
                    Exit For
                Else
                    PC_file.Items.Add(pcfile(i))
                End If
            Next
        End If

        If C_module.Text <> "" Then
            frmTreeView.SelectedNode = frmTreeView.GetFolderNode(C_module.Text)

            w_str = ByteToMoji(M_ParaChr.s_mcu)

            ' A module whose MCU text reads "CM UNDEFINED" keeps the object, bundle and parameter
            ' panes off and disables Command10.
            If w_str = "CM UNDEFINED" Then
                folder_disp(1, 0, 1, 1, 1, 1)
                obj_disp(0)
                bdl_disp(0)
                prm_disp(0)
                def_disp(1)
                Command10.Enabled = False

            Else
                folder_disp(1, 0, 1, 1, 1, 1)
                obj_disp(1)
                bdl_disp(1)
                prm_disp(1)
                def_disp(1)
            End If
        Else
            ' With no module selected, the opposite pane set is shown and the tree returns to its
            ' root.
            folder_disp(0, 1, 0, 1, 1, 1)
            obj_disp(0)
            bdl_disp(1)
            prm_disp(0)
            def_disp(0)
            frmTreeView.SelectedNode = frmTreeView.RootNode

        End If

        ' Scrolls the first child into view only when the root has more than one child.
        If frmTreeView.RootNode.Nodes.Count > 1 Then
            frmTreeView.RootNode.Nodes(0).EnsureVisible()
        End If

    End Sub
    '↑↑CRT用 ParaChr クラス set↑↑

    Public Sub si_disp(ByRef disp_mode As Object)

        ' Mode 1 disables the transfer controls. Mode 2 re-enables the same set except Command1
        ' and tab pages 1 and 2; mode 3 and any other value change nothing.
        Select Case disp_mode
            Case 1 '  ビジー中
                Command1.Enabled = False
                SSTab1.TabPages(1).Enabled = False
                SSTab1.TabPages(2).Enabled = False
                FUNC_41.Enabled = False
                FUNC_42.Enabled = False
                Command4.Enabled = False
                Command5.Enabled = False
                FUNC_61.Enabled = False
                FUNC_62.Enabled = False
                Label2.Enabled = False
                oFormat.Enabled = False
                FUNC_2.Enabled = False
            Case 2 '  解除ブック
                FUNC_41.Enabled = True
                FUNC_42.Enabled = True
                Command4.Enabled = True
                Command5.Enabled = True
                FUNC_61.Enabled = True
                FUNC_62.Enabled = True
                Label2.Enabled = True
                oFormat.Enabled = True
                FUNC_2.Enabled = True
            Case 3
        End Select

    End Sub

    '#############################################################################
    '  画面操作ロック用
    '#############################################################################

    '#############################################################################
    Public Sub Ope_Lock()

        ' Disables the time, log-setting and Command1 buttons.
        cmdTime.Enabled = False
        cmdLogSetting.Enabled = False
        Command1.Enabled = False
    End Sub


End Class
