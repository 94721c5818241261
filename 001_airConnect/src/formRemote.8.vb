' Loads a grouped list from remote2.ini, converts between hex strings and text, and validates and
' copies the form's tab controls into the parameter records M_ParaChr and M_ParaChr_2. It also
' builds two checksummed 32-line send buffers from P_Moji1K and P_Moji1K_2, and runs the
' connection test against the device. Most methods read and write shared form and module state
' rather than arguments. COMM_TEST_GO and Comm_Test_Click coordinate through command_mode,
' com_check_flag, Comm_Err and the tab enablement of SSTab1. Comm_Test_Click marks command_mode as
' -1 around COMM_TEST_GO and locks the form when the test fails.
Option Strict Off
Option Explicit On
Partial Friend Class formRemote
	Inherits System.Windows.Forms.Form
	
	'＜前置定義＞

    Public Sub Load_GrLst()

        '----------------------------------
        '     リソースの読込
        '----------------------------------
        'ヘッダー、及びフッダーは、
        '２行目以降に記録すること
        '３行目からデータ開始
        '----------------------------------
        Dim iRet As Integer         'Return値
        ' Reads remote2.ini from the program folder into GrLst, one row per group, and fills it
        ' only when the file's checksum matches. The first two lines are skipped. A line ending in
        ' "3A" opens a new row, and a line ending in "3B" adds a column to the current row. The
        ' first line ending in "2A" ends the scan and gives the expected checksum in its first two
        ' characters. If the file is absent, GrLst stays empty with bounds (-1, -1).
        Dim fn As Short             'File No
        Dim D1 As String
        Dim D2 As String
        Dim GrI As String

        Dim inp_filenam As String
        Dim GrL_line1 As Integer
        Dim GrL_line2 As Integer
        Dim ub1_line As Integer
        Dim rcv_len As Short
        Dim i As Integer
        Dim rcvdt_table() As String
        Dim k_line As Short
        'プログラムを配置するフォルダに移ったとして
        'カレントディレクトリを取得
        inp_filenam = App.DirectoryPath & "\remote2.ini"
        fn = FreeFile()
        'リスト 配列
        ReDim GrLst(-1, -1)
        ' Slot 0 is reserved for the checksum from the "2A" line; kept lines are appended from
        ' index 1 on.
        ReDim rcvdt_table(0)

        GrL_line1 = 0
        GrL_line2 = 0
        ' ub1_line tracks the widest group seen so far, so the second dimension fits the longest
        ' row.
        ub1_line = 1
        rcv_len = 0
        Comment12 = ""


        i = 0

        If Dir(inp_filenam) = "" Then
            Exit Sub
        Else
            'ファイルをOPEN
            FileOpen(fn, inp_filenam, OpenMode.Input)

            '１行読込（ファイル名、ファイルサイズ）
            D1 = LineInput(fn)
            D2 = LineInput(fn)

            '行末まで
            Do Until Seek(fn) >= FileLen(inp_filenam)
                '1行の文字列を取得
                GrI = LineInput(fn)

                ' Lines ending in anything other than "3A", "3B" or "2A" are read but ignored.
                If Microsoft.VisualBasic.Right(GrI, 2) = "3A" Or Microsoft.VisualBasic.Right(GrI, 2) = "3B" Then
                    If Microsoft.VisualBasic.Right(GrI, 2) = "3A" Then
                        GrL_line1 = GrL_line1 + 1
                        GrL_line2 = 1
                    End If
                    If Microsoft.VisualBasic.Right(GrI, 2) = "3B" Then
                        ' After each ReDim, UBound(GrLst, 2) + 1 equals ub1_line, so the width
                        ' grows only when this group gets longer than any earlier one; one "3A"
                        ' line followed by two "3B" lines ends with GrL_line2 = 3 and a width of
                        ' 3.
                        If UBound(GrLst, 2) + 1 < GrL_line2 + 1 Then
                            ub1_line = GrL_line2 + 1
                        End If
                        GrL_line2 = GrL_line2 + 1
                    End If
                    ' ReDim without Preserve discards the cells on every kept line; here it only
                    ' settles the final size, and the cells are filled after the checksum check.
                    ReDim GrLst(GrL_line1 - 1, ub1_line - 1)
                    ReDim Preserve rcvdt_table(UBound(rcvdt_table) + 1)
                    rcvdt_table(UBound(rcvdt_table)) = GrI
                End If

                If Microsoft.VisualBasic.Right(GrI, 2) = "2A" Then
                    rcvdt_table(0) = Microsoft.VisualBasic.Left(GrI, 2)
                    Exit Do
                End If
            Loop
            FileClose(fn)


            For i = 1 To UBound(rcvdt_table)
                k_line = 0
                Do
                    ' Each kept line adds its first eight hex byte pairs (characters 1 to 16) to
                    ' the running sum, which drops by 1000 whenever it passes 1000.
                    rcv_len = rcv_len + Val("&H" & Mid(rcvdt_table(i), k_line * 2 + 1, 2))
                    If rcv_len > 1000 Then
                        rcv_len = rcv_len - 1000
                    End If
                    k_line = k_line + 1
                Loop Until k_line > 7
            Next i

            ' Only the low two hex digits of the sum are compared; for example, pairs summing to
            ' 0x24 need a "2A" line starting with "24".
            If rcvdt_table(0) = Microsoft.VisualBasic.Right("00" & Hex(rcv_len), 2) Then
                For i = 0 To UBound(rcvdt_table)
                Next i
                GrL_line1 = -1
                GrL_line2 = -1
                ' Second pass: a "3A" line starts row GrL_line1 at column 0, and each following
                ' line fills the next column of that row; every cell keeps the first 14 characters
                ' of its line.
                For i = 1 To UBound(rcvdt_table)
                    If Microsoft.VisualBasic.Right(rcvdt_table(i), 2) = "3A" Then
                        GrL_line1 = GrL_line1 + 1
                        GrL_line2 = 0
                        GrLst(GrL_line1, GrL_line2) = Microsoft.VisualBasic.Left(rcvdt_table(i), 14)
                    Else
                        GrL_line2 = GrL_line2 + 1
                        GrLst(GrL_line1, GrL_line2) = Microsoft.VisualBasic.Left(rcvdt_table(i), 14)
                    End If
                Next i
            Else
                ' On a mismatch, only command_mode 0 shows the error and empties the table; in
                ' other modes GrLst keeps the size from the scan with its cells unfilled.
                If command_mode = 0 Then
                    iRet = MsgBox("140:Remote2.ini File Format Error ", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "ERROR")
                    ReDim GrLst(-1, -1)
                End If
            End If

        End If
    End Sub
    Public Sub FUNC8_CHR(ByRef data As Short)
        Dim D1 As String
        Dim D2 As Short
        Dim st As Short
        Dim D As Integer

        ' Builds the text preview for grid row data (1-based) from that row's 16 hex cells; data =
        ' 2 reads FUNC8_1 cells 16 to 31 and writes FUNC8_1_CHR(1).
        st = (data - 1) * 16
        D2 = st + 15

        D1 = ""

        For D = st To D2
            ' Empty cells, "00", and text comparing below "20" or above "7E" as strings show as
            ' "."; anything else becomes its character, so "41" shows "A".
            If FUNC8_1(CShort(D)).Text = "" Or FUNC8_1(CShort(D)).Text = "00" Or FUNC8_1(CShort(D)).Text < "20" Or FUNC8_1(CShort(D)).Text > "7E" Then
                D1 = D1 & "."
            Else
                D1 = D1 & Chr(CInt("&H" & FUNC8_1.Item(CShort(D)).Text))
            End If
        Next

        FUNC8_1_CHR(CShort(data - 1)).Text = D1

    End Sub
    Function ByteToMoji(ByRef moji As String) As String
        Dim BaiWork As String
        Dim i As Integer
        Dim Two As String

        ' - 2003-09/09 追加
        On Error Resume Next

        ' Turns a hex string back into text two digits at a time and drops "00" pairs. A pair
        ' whose first digit is "8" is joined with the next pair and converted as one four-digit
        ' code. Conversion errors are passed over by On Error Resume Next. "414200" gives "AB".
        BaiWork = ""
        For i = 1 To Len(moji) / 2
            Two = Mid(moji, i * 2 - 1, 2)
            If Microsoft.VisualBasic.Left(Two, 1) = "8" Then
                ' Advancing i here makes the loop skip the pair just consumed.
                i = i + 1
                Two = Two & Mid(moji, i * 2 - 1, 2)
            End If
            If Two <> "00" Then
                BaiWork = BaiWork & Chr(Val("&H" & Two))
            End If
        Next
        ByteToMoji = BaiWork
    End Function
    Function MojiToByte(ByRef data As String, ByRef Length As Short) As String
        Dim Bai As String
        Dim i As Integer
        Dim Sp As String
        Dim MojiWork As String

        Bai = ""

        Sp = ""

        For i = 1 To Len(data)
            ' Each character becomes its Asc value in hex with no leading zero added, so "AB"
            ' gives "4142".
            Bai = Bai & Hex(Asc(Mid(data, i, 1)))
        Next

        For i = 1 To Length
            Sp = Sp & "00"
        Next

        ' Length counts hex characters, not bytes; Length zero pairs always cover any shortfall,
        ' so "AB" with Length 8 gives "41420000", and longer input is cut to Length characters.
        MojiWork = Microsoft.VisualBasic.Left(Bai & Sp, Length)

        MojiToByte = MojiWork

    End Function
	Public Function CHK_HostInterfaceConfigurationTabData() As Short

		' Performs no checks and always returns 0.
		Dim ret As Short
		
        '------------------------------------------------------------------
        '   変数の初期化
        '------------------------------------------------------------------
        ret = 0


        '------------------------------------------------------------------
        'ERR:1 File Operation Formatは固定のため、エラーチェック無し
        '------------------------------------------------------------------
		
		Return ret
		
	End Function
	Public Function CHK_TargetActionTabData() As Short
		' Returns 0 when the tab is valid, otherwise the code of the first failed rule. Codes 5
		' and 6 mean the first or last address, read as hex, lies outside frmMemConfig's F_D6_F to
		' F_D6_S range. Code 7 means the first address exceeds the last. Codes 8 and 9 mean a CAN
		' ID box is empty.
		Dim ret As Short
		
		'-------------------------------------------------------------
		'   変数の初期化
		'-------------------------------------------------------------
		ret = 0
		
		'-------------------------------------------------------------
		'ERR:1 F_F0_F:F_D6_f〜F_D6_Sの範囲にあること
		'-------------------------------------------------------------
		If CULng("&H" & F_F0_F.Text) < CULng("&H" & frmMemConfig.F_D6_F.Text) Or CULng("&H" & F_F0_F.Text) > CULng("&H" & frmMemConfig.F_D6_S.Text) Then
			ret = 5
		'-------------------------------------------------------------
		'ERR:2 F_F0_L:F_D6_f〜F_D6_Sの範囲にあること
		'-------------------------------------------------------------
		ElseIf CULng("&H" & F_F0_L.Text) < CULng("&H" & frmMemConfig.F_D6_F.Text) Or CULng("&H" & F_F0_L.Text) > CULng("&H" & frmMemConfig.F_D6_S.Text) Then
			ret = 6
		'------------------------------------------------------------------
		'ERR:3 F_F0_F:F_F0_Lよりも小さい値
		'------------------------------------------------------------------
		ElseIf CULng("&H" & F_F0_F.Text) > CULng("&H" & F_F0_L.Text) Then
			ret = 7
		'-------------------------------------------------------------
        'ERR:4 txtCAN_Target_CanId:必須入力項目であること
        '-------------------------------------------------------------
        ElseIf txtCAN_Target_CanId.Text = "" Then
            ret = 8
        '-------------------------------------------------------------
        'ERR:5 txtCAN_air_CanId:必須入力項目であること
        '-------------------------------------------------------------
        ElseIf txtCAN_air_CanId.Text = "" Then
            ret = 9
        End If

        If ret <> 0 Then
            ' Codes up to 7 concern the address range and 8 or 9 the CAN IDs, which picks the
            ' message text.
            If ret <= 7 Then
                MsgBox("Target Action Address" & vbCrLf & "Data Error", MsgBoxStyle.Critical, "Irregal parameter")
            Else
                MsgBox("CAN ID" & vbCrLf & "Data Error", MsgBoxStyle.Critical, "Irregal parameter")
            End If
            Return ret
        End If

        '-------------------------------------------------------------
        '   正常処理完了
        '-------------------------------------------------------------
        Return ret
	End Function
	
	Public Function CHK_SpecificParameterTabData() As Short
		' No rules are checked; the result is always 0.
		Dim ret As Short
		
		'-------------------------------------------------------------
		'変数の初期化
		'-------------------------------------------------------------
		ret = 0
		
		
		
		'-------------------------------------------------------------
		'   正常処理完了
		'-------------------------------------------------------------
		Return ret
	End Function
	
	Public Function CHK_AirInformationTabData() As Short
		' No rules are checked; the result is always 0.
		Dim ret As Short
		
		'-------------------------------------------------------------
		'変数の初期化
		'-------------------------------------------------------------
		ret = 0
		
		
		'------------------------------------------------------------
		'   正常処理完了
		'-------------------------------------------------------------
		Return ret
	End Function
	
	
	Public Function CHK_FileOperationTabData() As Short
		' No rules are checked; the result is always 0.
		Dim ret As Short
		
		'-------------------------------------------------------------
		'変数の初期化
		'-------------------------------------------------------------
		ret = 0
		
		
		'-------------------------------------------------------------
		'   正常処理完了
		'-------------------------------------------------------------
		Return ret
	End Function
	
    Public Sub SetHostInterfaceConfigurationTabDataToParameter()

    End Sub

    Public Sub SetTargetActionTabDataToParameter()

        ' Copies the Target Action controls into M_ParaChr and M_ParaChr_2; SSTab1.Enabled is
        ' forced on meanwhile and restored from tmp at the end.
        Dim tmp As Boolean
        Dim WorkBaud As Integer
        Dim WorkMat As Integer
        Dim WorkTgt As String
        Dim WorkAir As String
        Dim mcu_first As ULong
        Dim Work As String
        Dim work2 As String
        Dim work3 As String

        tmp = SSTab1.Enabled
        SSTab1.Enabled = True
        '------------------------------------------------------------------
        '   Write & Verify
        '------------------------------------------------------------------
        mcu_first = CULng("&H" & M_ParaChr.s_mcu_first)

        ' 520 is a count of hex characters in MojiToByte's output, not of text characters.
        M_ParaChr_2.s_current_file2 = MojiToByte(C_File_TargetAction.Text, 520)

        ' Addresses are stored relative to s_mcu_first as eight hex digits; F_F0_F "00010000" with
        ' s_mcu_first "00008000" gives "00008000". s_adset_rom receives the same value as
        ' s_adset_first.
        M_ParaChr.s_adset_first = Microsoft.VisualBasic.Right("00000000" & Hex(CULng("&H" & F_F0_F.Text) - mcu_first), 8)
        M_ParaChr.s_adset_last = Microsoft.VisualBasic.Right("00000000" & Hex(CULng("&H" & F_F0_L.Text) - mcu_first), 8)
        M_ParaChr.s_adset_rom = Microsoft.VisualBasic.Right("00000000" & Hex(CULng("&H" & F_F0_F.Text) - mcu_first), 8)


        ' Combo indexes become two digits: index 1 gives Str " 1", trimmed to "1", then "01".
        M_ParaChr.s_read_verify_mode = Microsoft.VisualBasic.Right("00" & Trim(Str(Verify_MODE.SelectedIndex)), 2)
        '------------------------------------------------------------------
        M_ParaChr.s_sum_mode = Microsoft.VisualBasic.Right("00" & Trim(Str(SUM_MODE.SelectedIndex)), 2)
        '------------------------------------------------------------------
        '   Target Program/Config Value
        '------------------------------------------------------------------
        work2 = M_ParaChr.s_tgt_define1.Substring(0, 8)
        ' s_tgt_define1 holds the CAN baud code in characters 1-8, the target CAN ID in 9-16, the
        ' other CAN ID in 17-24 and the rest from 25 on; it is rebuilt in that order below.
        WorkBaud = calcCAN_Baudrate(work2)

        ' The decoded baud rate becomes the matching combo index; unknown rates map to index 0.
        Select Case WorkBaud
            Case 1000
                WorkMat = 0
            Case 500
                WorkMat = 1
            Case 250
                WorkMat = 2
            Case 125
                WorkMat = 3
            Case Else
                WorkMat = 0
        End Select

        If cmbCAN_Baudrate.Enabled = True Then
            ' If the combo still shows the stored rate, the stored code is kept unchanged instead
            ' of taking the table value from cCAN_Baud.
            If cmbCAN_Baudrate.SelectedIndex = WorkMat Then
                Work = M_ParaChr.s_tgt_define1.Substring(0, 8)
            Else
                Work = cCAN_Baud(cmbCAN_Baudrate.SelectedIndex)
            End If
        Else
            Work = M_ParaChr.s_tgt_define1.Substring(0, 8)
        End If

        '####################################################################################
        '20200824 : KWLIB_CAN.DLLからの制御方法の変更よりITRON側のデータ設定に伴う修正
        If radCAN_Target_CanIdFormat_Normal.Checked = True Then
            ' Standard IDs are zero-padded on the left to eight characters, so "7E0" becomes
            ' "000007E0"; longer text keeps its last eight characters.
            WorkTgt = Microsoft.VisualBasic.Right("00000000" & txtCAN_Target_CanId.Text, 8)
        Else
            WorkTgt = makeCAN_ExtIDStrToParam(txtCAN_Target_CanId.Text)
        End If
        '###################################################################################

        If radCAN_air_CanIdFormat_Normal.Checked = True Then
            WorkAir = Microsoft.VisualBasic.Right("00000000" & txtCAN_air_CanId.Text, 8)
        Else
            WorkAir = makeCAN_ExtIDStrToParam(txtCAN_air_CanId.Text)
        End If
        work3 = M_ParaChr.s_tgt_define1.Substring(24)
        M_ParaChr.s_tgt_define1 = Work & WorkTgt & WorkAir & work3

        If cmbKLine_Baudrate.Enabled = True Then
            ' The K-Line baud changes only while its combo is enabled; otherwise the previous
            ' value stays.
            M_ParaChr.s_tgt_uart_baud = cKLine_Baud(cmbKLine_Baudrate.SelectedIndex)
        End If
        ' The threshold is stored in tenths as four hex digits: "12.5" becomes 125, stored as
        ' "007D".
        M_ParaChr.s_tgt_vbat_threshold = Microsoft.VisualBasic.Right("0000" & Hex(CDbl(txtVBAT_Threshold.Text) * 10), 4)
        '------------------------------------------------------------------
        SSTab1.Enabled = tmp
    End Sub

    Public Sub SetSpecificParameterTabDataToParameter()
        Dim D As String
        Dim i As Integer


        D = ""
        ' Concatenates grid cells 0-63 into s_tgt_define1, 64-79 into s_tgt_define2 and 80-143
        ' into s_tgt_define3. SetTargetActionTabDataToParameter also rewrites the first 24
        ' characters of s_tgt_define1, so whichever of the two runs last decides the baud and CAN
        ' ID fields.
        For i = 1 To 64
            D = D & FUNC8_1(i - 1).Text
        Next
        M_ParaChr.s_tgt_define1 = D

        D = ""

        For i = 1 To 16
            D = D & FUNC8_1(i - 1 + 64).Text
        Next
        M_ParaChr.s_tgt_define2 = D

        D = ""

        For i = 1 To 64
            D = D & FUNC8_1(i - 1 + 64 + 16).Text
        Next
        M_ParaChr_2.s_tgt_define3 = D
    End Sub

    Public Sub SetAirInformationTabDataToParameter()
    End Sub

    Public Sub SetFileOperationTabDataToParameter()
        '------------------------------------------------------------------
        'ERR:1 File Operation Formatは固定のため、エラーチェック無し
        '------------------------------------------------------------------
        M_ParaChr.s_hst_data_format = cFormat(oFormat.SelectedIndex)
    End Sub

    Public Sub SendBuf_Make()
        Dim cv2za As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(2)
        Dim zcv2a As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(2)
        Dim Moji As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(64)
        Dim i As Integer
        Dim zzc As Short
        Dim ccs As Short
        Dim ic As Integer


        ' Cuts Moto1K into 32 blocks of 64 characters, which is 32 hex byte pairs each, and trims
        ' the padding of short blocks. It then appends a checksum and CRLF to each block.
        ' Send_Para2 is built the same way from Moto1K_2.
        For i = 0 To 31
            Send_Para(i) = ""
            Moji.Value = Mid(P_Moji1K.Moto1K, (i * 64) + 1, 64)
            Send_Para(i) = Trim(Moji.Value)
        Next
        For i = 0 To 31
            zzc = 0
            ccs = 0
            For ic = 1 To 32
                cv2za.Value = Mid((Send_Para(i)), ((ic - 1) * 2) + 1, 2)
                zzc = zzc + Val("&H" & cv2za.Value)
            Next
            ' The checksum is 256 minus the sum, kept to its low byte, so pairs plus checksum add
            ' to a multiple of 0x100. A sum of 500 gives -244, whose hex "FF0C" yields "0C", and
            ' 500 + 12 = 512. A sum of 0 gives 256, written "00".
            ccs = Val(255) - CShort(zzc) + Val(1)
            zcv2a.Value = Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Right(Hex(ccs), 2), 2)
            Send_Para(i) = Send_Para(i) & zcv2a.Value & vbCrLf
        Next i

        For i = 0 To 31
            Send_Para2(i) = ""
            Moji.Value = Mid(P_Moji1K_2.Moto1K_2, (i * 64) + 1, 64)
            Send_Para2(i) = Trim(Moji.Value)
        Next
        For i = 0 To 31
            zzc = 0
            ccs = 0
            For ic = 1 To 32
                cv2za.Value = Mid((Send_Para2(i)), ((ic - 1) * 2) + 1, 2)
                zzc = zzc + Val("&H" & cv2za.Value)
            Next
            ccs = Val(255) - CShort(zzc) + Val(1)
            zcv2a.Value = Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Right(Hex(ccs), 2), 2)
            Send_Para2(i) = Send_Para2(i) & zcv2a.Value & vbCrLf
        Next i

    End Sub

    Public Function COMM_TEST_GO() As Short
        Dim Ret As Short
        Dim itmp As Integer
        Dim iRet As Integer
        Dim SerialErr As String

        ' Resets the link and, once the device answers, loads its parameters and unlocks the form.
        ' Returns 1 on success and 2 on failure after reporting the reason. Returns 3 when
        ' Comm_RESET gives 2, with nothing reported here.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        '**********************************************************
        '   RESET発行
        '**********************************************************
        '** RESET
        com_check_flag = True
        Ret = Comm_RESET()
        If Ret = 2 Then
            com_check_flag = False
            Me.Cursor = System.Windows.Forms.Cursors.Default
            COMM_TEST_GO = 3
            Exit Function
        End If
        ' A Comm_RESET result of 1 skips the handshake and goes straight to the failure report
        ' with the generic message; any result other than 1 or 2 enters it.
        If Ret <> 1 Then
            ' Loop Until True runs the body once: each Exit Do jumps to the failure report, and
            ' only the success path leaves through Exit Function.
            Do
                Ret = Reset_ESC()
                If Ret = 1 Then
                    If Para_Rcv_Flag = False Then
                        ' A Para_Get failure with an empty message or the "01" connection message
                        ' fails the test. Any other message is shown, or stored in command_err
                        ' when command_mode is above 0, and the connection still counts as made.
                        If Para_Get() = False Then
                            If tout_err_msg = "" Or tout_err_msg = "110:Can not Connected to AF930. 01" Then Exit Do
                            If command_mode > 0 Then
                                command_err = tout_err_msg
                            Else
                                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "AF930 ERROR")
                            End If
                        End If
                    Else

                        ' On the Para_Rcv path both serial checks must return an empty string;
                        ' otherwise the text is kept in tout_err_msg and the test fails.
                        If Para_Rcv() = False Then Exit Do
                        SerialErr = CF_Serial()
                        If SerialErr <> "" Then
                            tout_err_msg = SerialErr
                            Exit Do
                        End If
                        SerialErr = Hard_Serial()
                        If SerialErr <> "" Then
                            tout_err_msg = SerialErr
                            Exit Do
                        End If
                    End If

                    If Para_Rcv_Flag = True Then
                        Para_Set()
                        CRT_Set()
                    End If
                    ' The "Connected" box is suppressed in StartMode 1, for the listed File_ACT
                    ' values, during an exchange, and for command_mode 40 or 98.
                    If App.StartMode <> 1 And File_ACT <> "FUNC 45" And File_ACT <> "FUNC B7" And File_ACT <> "FirmUpdate" And exchange_flg = False And command_mode <> 40 And command_mode <> 98 Then
                        iRet = MsgBox("Connected to AF930.", MsgBoxStyle.Information, "Communication")
                    End If

                    ' Tabs 1 to 4 are enabled and tab 1 is selected only when e_soft differs from
                    ' "0000".
                    If E_ParaChr.e_soft = "0000" Then
                    Else
                        For itmp = 1 To 4
                            SSTab1.TabPages.Item(itmp).Enabled = True
                        Next itmp
                        iEDIT = 0
                        SSTab1.SelectedIndex = 1
                    End If

                    SSTab1.Enabled = True

                    Ope_Unlock()

                    ' Both branches run Comm_Default_Set; the interactive case shows the wait
                    ' cursor first.
                    If App.StartMode <> 1 And File_ACT <> "FUNC 45" And exchange_flg = False And command_mode <> 40 And command_mode <> 98 Then
                        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                        Comm_Default_Set()
                    Else
                        Comm_Default_Set()
                    End If

                    Set_MemoRegistry()

                    Set_IPAddrCombo()
                    ether_msg = ""
                    Comm_Err = 0
                    iEDIT = 0
                    COMM_TEST_GO = 1
                    Me.Cursor = System.Windows.Forms.Cursors.Default

                    ' Para_Get_Flag records which path loaded the parameters: 1 for Para_Get, 2
                    ' for Para_Rcv.
                    If Para_Rcv_Flag = False Then
                        Para_Get_Flag = 1
                    Else
                        Para_Get_Flag = 2
                    End If
                    Exit Function

                End If
            Loop Until True
        End If

        ' A pending FileFolder_Full message takes priority and is cleared. Otherwise Ret = 2
        ' reports tout_err_msg and sends an ESC character, and any other Ret gives the generic
        ' message. In StartMode 1 the text goes to command_err instead of a message box.
        frmTreeView.Clear()
        frmTreeView.cmdFind.Enabled = False
        frmTreeView.cmdAllView.Enabled = False
        If App.StartMode <> 1 Then
            If FileFolder_Full <> "" Then
                iRet = MsgBox(FileFolder_Full, MsgBoxStyle.Critical, "Communication")
                FileFolder_Full = ""
            Else
                If Ret = 2 Then
                    iRet = MsgBox(tout_err_msg, MsgBoxStyle.Critical, "Communication")
                    Send(COM_MODE, Chr(27))
                Else
                    iRet = MsgBox("Can not Connected to AF930." & vbCr & vbCr & "Press reset key on AF930 and " & vbCr & vbCr & "correct the irreagal value in Host Configuration  window.", MsgBoxStyle.Critical, "Communication")
                End If
            End If
        Else
            If FileFolder_Full <> "" Then
                command_err = FileFolder_Full
                FileFolder_Full = ""
            Else
                If Ret = 2 Then
                    command_err = tout_err_msg
                    Send(COM_MODE, Chr(27))
                Else
                    command_err = "110:Can not Connected to AF930. 00"
                End If
            End If
        End If

        ' com_check_flag is cleared here and on the result-3 path; the success path returns with
        ' it still set.
        com_check_flag = False
        COMM_TEST_GO = 2
        Me.Cursor = System.Windows.Forms.Cursors.Default


    End Function

    ''' <summary>
    ''' Communication Check button (tab 0 and form). A failed check locks the tabs and listens for
    ''' the device, as the failure path of Remote_Load does.
    ''' </summary>
    Public Sub Comm_Test_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Comm_Test.Click, Command8.Click
        Dim a As Integer

        ' A nonzero command_mode means another command is running. The value -1 marks the test as
        ' running, and because it is not above 0, COMM_TEST_GO reports through message boxes.
        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If
        command_mode = -1
        Key_onoff(0)
        a = COMM_TEST_GO()
        ' Enabled again first: tab 0 of a disabled SSTab1 cannot be selected.
        Key_onoff(1)
        ' Only result 2 locks the form; result 3 from a failed reset leaves the tabs as they were.
        ' The variable a is reused as the loop counter.
        If a = 2 Then
            Comm_Err = 1
            Ope_Lock()
            For a = 1 To 4
                SSTab1.TabPages(a).Enabled = False
            Next
            SSTab1.SelectedIndex = 0
            Etr2StartFlag = False
            Winsock2_Listen(winsock2_num)
        End If
        ' Resetting command_mode to 0 releases the busy state for the next command.
        command_mode = 0
    End Sub

End Class
