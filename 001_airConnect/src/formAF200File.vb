Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Lets the user pick a folder and a name, then receives a single file, a folder tree or a set of
''' log files from the connected device over a socket or USB link and writes them to disk.
''' File_RW_Click dispatches on the shared File_ACT value. Folder uploads go through FB8_Execute,
''' FB8_Exec and FB8_Command, and the all-log save goes through Save_AllLogFiles into the same
''' FB8_Command. Single files use the receive logic inside File_RW_Click itself. Incoming data is
''' first gathered in a temporary file from tmp_file_open, and IsInsideFolder checks that names
''' supplied by the device stay under the chosen folder. Results go to command_err when command_mode
''' is positive and to message boxes otherwise.
''' </summary>
Friend Class formAF200File
    Inherits System.Windows.Forms.Form

    '***********************************************************************
    '	module	:formADTFile.frm
    '	Outline	:ADT File Save/Read Screen Form
    '
    '	Date	:2006/08/17
    '***********************************************************************


    Private iSelect As Short
    ''' <summary>
    ''' Set by AF200File_Load when the log list cannot be fetched. The Activated handler then closes
    ''' the form, because the load handler returns without closing it.
    ''' </summary>
    Private Unload_Flag As Boolean		'if TRUE then Form_Activete in Unload form

    ''' <summary>
    ''' Tries up to 129 names in the system temp folder, built from CreateTime plus an offset of 0
    ''' to 128, and returns the first one Dir reports as absent. The file is not created here;
    ''' callers open it with FileOpen. Str puts a leading space before non-negative numbers, so a
    ''' sum of 5 gives a name ending in "remote 5.tmp". If every candidate exists, the bare relative
    ''' name remote999.tmp is returned, and it resolves against the current directory.
    ''' </summary>
    Public Function tmp_file_open() As String
        '	テンポラリ・ファイルの作成
        '	Return:テンポラリファイル名

        Dim strFile As String
        Dim flg, cnt As Short
        strFile = ""
        flg = 0

        For cnt = 0 To 128
            strFile = GetTempPath() & "\remote" & Str(CreateTime + cnt) & ".tmp"
            If Dir(strFile) = "" Then
                flg = 1
                Exit For
            End If
        Next

        If flg = 1 Then
            tmp_file_open = strFile
            Exit Function
        Else
            tmp_file_open = "remote999.tmp"
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Folder and all-log actions are handed off at once. The single-file actions resolve a folder
    ''' and a name and send a command header. They then receive either a framed binary stream
    ''' (COM_MODE 1 or 3) or hex text records (other modes) into a temp file, and write the target
    ''' from it. Failure paths close the form, or re-enable File_RW and CANCEL, before returning.
    ''' </summary>
    Public Sub File_RW_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles File_RW.Click
        '---------------------------------------------------------------
        'ファイルの読み出し、書き込みを行う

        '
        '   入力：なし
        '-----------------------------------------------------------------

        Dim strFile As String 'ファイル名
        Dim cnt As Integer
        Dim buff() As Byte
        Dim buff_int() As Byte
        ' Declared with upper bound 2, so it holds exactly the three trailing bytes that follow
        ' the file data in the binary transfer.
        Dim buff_int2(2) As Byte
        Dim strHexData As String
        Dim strHeader As String
        Dim strFilename As String
        Dim intHeader As Integer
        Dim intDatasize, intSum As Integer
        Dim intDatasize2, intSum2 As Integer
        Dim blnExist As Boolean
        Dim strStr As String
        Dim intflg As Integer
        Dim intStrLen As Integer
        Dim intPos As Integer
        Dim intCount As Integer
        Dim intChkSum As Integer
        Dim intChk As Integer
        Dim intSumData As Integer
        Dim intChunk As Integer
        Dim intRecvCnt As Integer
        Dim intPrefix As Integer
        Dim intFilepoint As Integer
        Dim strRseq_Str As String
        Dim strRseq2_Str As String
        Dim strRseq_Date As String
        Dim strRseq_Filesize As String
        Dim intRseq_Filesize As Integer
        Dim strData_Check_Str As String
        Dim strData_Check_Str2 As String
        Dim strData_Check_Str3 As String
        Dim strData_Check_Str4 As String
        Dim strHexPair As String
        Dim strNameHex As String
        Dim strData As String
        Dim strDataTest As String
        Dim usbStatus As UInteger
        Dim SuccessLen As Integer
        Dim usbBytes As Integer
        Dim rxData(4096) As Byte

        ' buff_int receives each raw USB chunk; only its filled part is copied into buff.
        ReDim buff_int(1024)
        ' Any runtime error from here on jumps to Prog_Err. Prog_Err clears strStr, so ex_Finish
        ' reports the error as a failed transfer rather than as a file-access failure.
        On Error GoTo Prog_Err
        strHeader = ""

        ' FUNC B8 and SAVE ALL LOG skip the single-file flow entirely; their handlers manage the
        ' cursor, the buttons and closing the form themselves.
        If File_ACT = "FUNC B8" Then
            FB8_Execute()
            Exit Sub
        End If


        If File_ACT = "SAVE ALL LOG" Then
            Call Save_AllLogFiles()
            Exit Sub
        End If

        strData_Check_Str = ""
        strRseq_Str = ""
        strRseq_Date = ""
        strDataTest = ""
        strRseq2_Str = ""
        strFile = ""

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


        ' When an earlier transfer set Dummy_Cmd_Flag, Dummy_Recv is called before anything else.
        ' A False result aborts, reports the text of its output up to the '%' and closes the form.
        If (Dummy_Cmd_Flag = True) Then
            If Not (Dummy_Recv(strData_Check_Str) = True) Then
                If (command_mode > 0) Then
                    command_err = Strings.Left(strData_Check_Str, InStr(strData_Check_Str, "%") - 1)
                Else
                    MsgBox(Strings.Left(strData_Check_Str, InStr(strData_Check_Str, "%") - 1), MsgBoxStyle.Critical, "AF930 ERROR")
                End If
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Me.Close()
                Exit Sub
            End If
        End If

        ' For each single-file action the chosen folder is stored in a shared variable, and
        ' AF200File_Load restores func44_file and funcCA4_file the next time the form opens. A
        ' trailing backslash is dropped, so later code can always add "\" before the name.
        If File_ACT = "FUNC 44" Then
            func44_file = Dir1.Path
            strRseq_Str = Text1.Text
            If Strings.Right(Dir1.Path, 1) = "\" Then
                strRseq_Date = Strings.Left(Dir1.Path, Len(Dir1.Path) - 1)
            Else
                strRseq_Date = Dir1.Path
            End If
        End If


        ' Reads the folder and the name from the Dir1 and Text1 controls of the form referenced as
        ' File, not from this form. A .CM extension is forced with a case-insensitive test, so
        ' "job" becomes "job.CM" while "JOB.cm" is kept.
        If File_ACT = "FUNC 4B" Then
            func4B_file = File.Dir1.Path

            If Not (Strings.Right(UCase(File.Text1.Text), 3) = ".CM") Then
                File.Text1.Text = File.Text1.Text & ".CM"
            End If

            strRseq_Str = File.Text1.Text
            If Strings.Right(File.Dir1.Path, 1) = "\" Then
                strRseq_Date = Strings.Left(File.Dir1.Path, Len(File.Dir1.Path) - 1)
            Else
                strRseq_Date = File.Dir1.Path
            End If
        End If



        If File_ACT = "FUNC CA4" Then
            funcCA4_file = Dir1.Path
            strRseq_Str = Text1.Text
            If Strings.Right(Dir1.Path, 1) = "\" Then
                strRseq_Date = Strings.Left(Dir1.Path, Len(Dir1.Path) - 1)
            Else
                strRseq_Date = Dir1.Path
            End If
        End If


        ' Both buttons stay disabled while the DoEvents loops below keep the window responsive, so
        ' a second click cannot start another transfer.
        File_RW.Enabled = False
        CANCEL.Enabled = False


        '	チュートリアル（モジュール)チェック
        If (Remote.C_module.Text = "") And (SI_exec_flg = False) And Not (File_ACT = "FUNC CA4") Then
            'チュートリアル（モジュール）がない
            If (command_mode > 0) Then
                ' No current module is set, and neither SI_exec_flg nor the log action exempts the
                ' check. In command mode the error is only recorded, and the form stays open with
                ' its buttons re-enabled.
                command_err = "200:Current Module Undefined."
            Else
                MsgBox("200:Current Module Undefined", MsgBoxStyle.Critical, "ERROR")
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Me.Close()
            End If

            File_RW.Enabled = True
            CANCEL.Enabled = True

            Exit Sub

        End If


        ' A blank name stops only interactive use; in command mode the name is taken from
        ' command_str below.
        If (strRseq_Str = "") And (command_mode <= 0) Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            'ファイル名未定義
            MsgBox("File Name ?", MsgBoxStyle.Critical, "File Save")
            File_RW.Enabled = True
            CANCEL.Enabled = True
            Exit Sub
        End If


        ' strStr starts non-empty and is cleared on time-outs and by Prog_Err. ex_Finish reads a
        ' non-empty value as a file-access failure and an empty one as a transfer failure.
        strStr = "test"

        If (command_mode > 0) Then 'コマンド実行（コマンドモード）の場合、パスを分離する

            ' command_str holds a full path, and the scan from the end leaves cnt at the last
            ' backslash. For "C:\logs\a.CM" the name becomes "a.CM" and the folder becomes
            ' "C:\logs" (the first cnt - 1 characters).
            strRseq2_Str = command_str
            intStrLen = Len(command_str)

            For cnt = intStrLen To 1 Step -1
                If Mid(command_str, cnt, 1) = "\" Then
                    strRseq2_Str = Mid(command_str, cnt + 1)
                    Exit For
                End If
            Next

            ' The controls are updated along with the local variables, so the dialog shows the
            ' path that came from the command.
            If (File_ACT = "FUNC 44") Or (File_ACT = "FUNC CA4") Then
                'ディレクトリの設定( SAVE )
                Dir1.Path = Strings.Left(command_str, cnt - 1)
                Text1.Text = strRseq2_Str
                strRseq_Date = Strings.Left(command_str, cnt - 1)
                strRseq_Str = strRseq2_Str
            End If
            If (File_ACT = "FUNC 4B") Then
                File.Dir1.Path = Strings.Left(command_str, cnt - 1)
                File.Text1.Text = strRseq2_Str
                strRseq_Date = Strings.Left(command_str, cnt - 1)
                strRseq_Str = strRseq2_Str
            End If

        Else
            '上書きチェック
            If Dir(strRseq_Date & "\" & strRseq_Str) <> "" Then
                ' Saving over an existing target needs an explicit OK. Cancel restores the cursor
                ' and the buttons and leaves the form open.
                intChkSum = MsgBox(strRseq_Date & "\" & strRseq_Str & Chr(13) & "Over Write ?", _
                                                          MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, "File Save")
                If intChkSum = MsgBoxResult.Cancel Then
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    File_RW.Enabled = True
                    CANCEL.Enabled = True
                    Exit Sub
                End If
            End If
        End If


        ' COM_MODE 1 and 3 use the framed binary transfer. The header prefix depends on the action
        ' and, for FUNC 44, on SI_exec_flg. Every header ends with CR, "U", CR.
        If COM_MODE = 1 Or COM_MODE = 3 Then
            If File_ACT = "FUNC 44" Then
                If (SI_exec_flg = True) Then
                    ' SI_exec_flg, set by optSaveArea, switches the FUNC 44 prefix, so one dialog
                    ' serves both source lists.
                    strHeader = "U4D3" & strRseq_Str & Chr(&HD) + "U" + Chr(&HD)
                Else
                    strHeader = "U4A" & strRseq_Str & Chr(&HD) + "U" + Chr(&HD)
                End If
            End If


            If File_ACT = "FUNC 4B" Then
                strHeader = "U4C" & strRseq_Str & Chr(&HD) + "U" + Chr(&HD)
            End If

            If File_ACT = "FUNC CA4" Then
                strHeader = "UCA4" & strRseq_Str & Chr(&HD) + "U" + Chr(&HD)
            End If

            ' The socket path sends on the selected socket and polls with DoEvents until
            ' winsock_complete or time_out becomes True. Timer1 is armed for 60 seconds as the
            ' limit.
            If COM_MODE = 1 Then
                over_min = Time_Out_Set_Fun - 1 ''1分前に該当モジュールのタイマーに宛先を渡すよう設定
                Remote.Timer1.Interval = 60000
                time_out = False
                Remote.Timer1.Enabled = True
                winsock_complete = False

                ' A zero result from Reset_ESC aborts before anything is sent. strFile is still
                ' empty at this point, so ex_Finish shows the connection failure message.
                If Remote.Reset_ESC() = 0 Then
                    GoTo ex_Finish
                End If

                Remote.WinSock1(socket_no).SendData(strHeader)

                Do
                    If winsock_complete = True Or time_out = True Then
                        Remote.Timer1.Enabled = False
                        Exit Do
                    End If
                    System.Windows.Forms.Application.DoEvents()
                Loop

                ' The temp file does not exist yet, so ex_Finish reports this time-out as a
                ' connection failure.
                If time_out = True Then
                    strStr = ""
                    tout_err_msg = "111:AF930 Time Out 00"
                    GoTo ex_Finish
                End If
            Else
                If Remote.Reset_ESC() = 0 Then
                    GoTo ex_Finish
                End If

                ' The send runs under a temporary timeout setting, which is restored to
                ' TIME_OUT_SEC and half of it right afterwards. Status &H20001021 is reported as a
                ' time-out, and any other non-zero status is reported as a USB error.
                airUSB.USB_SetTimeout(TIME_OUT_SEC, 1)
                usbStatus = airUSB.USB_SendData(strHeader, Len(strHeader), SuccessLen)
                airUSB.USB_SetTimeout(TIME_OUT_SEC, TIME_OUT_SEC / 2)

                If usbStatus = &H20001021 Then
                    strStr = ""
                    tout_err_msg = "111:AF930 Time Out 01"
                    GoTo ex_Finish
                ElseIf usbStatus <> 0 Then
                    strStr = ""
                    tout_err_msg = "902:USB Communication Error."
                    GoTo ex_Finish
                End If
            End If

            System.Windows.Forms.Application.DoEvents()
            ' The temp file is opened write-only in binary mode on handle 1. Every error path
            ' below closes handle 1 and deletes the file.
            strFile = tmp_file_open()

            '中間ファイルを開く
            FileOpen(1, strFile, OpenMode.Binary, OpenAccess.Write)
            over_min = Time_Out_Set_Fun - 1 ''1分前に該当モジュールのタイマーに宛先を渡すよう設定

            Remote.Timer1.Interval = 60000
            time_out = False
            Remote.Timer1.Enabled = True
            System.Windows.Forms.Application.DoEvents()

            ' intflg is the receive state: 0 and 1 skip lines up to the second LF, 2 parses the
            ' header, and 3 or more streams file bytes. intFilepoint counts the file bytes
            ' written, and intRseq_Filesize becomes the expected total once the header is parsed.
            intflg = 0
            intFilepoint = 0
            intRseq_Filesize = 0
            strData = ""

            Do
                System.Windows.Forms.Application.DoEvents()

                If COM_MODE = 1 Then
                    ' BytesReceived only sizes the read; GetData below fetches that many bytes
                    ' into buff.
                    intRecvCnt = Remote.WinSock1(socket_no).BytesReceived

                Else
                    intRecvCnt = 0

                    ' A status of &H20001020 is treated as "nothing yet": intRecvCnt stays 0 and
                    ' the loop polls again. Any other non-zero status ends the transfer with the
                    ' USB error.
                    usbStatus = airUSB.USB_ReceiveDataB(buff_int, 0, usbBytes)
                    If usbStatus <> 0 And usbStatus <> &H20001020 Then
                        tout_err_msg = "902:USB Communication Error."
                        GoTo ex_Finish
                    ElseIf (usbStatus = 0) Then
                        intRecvCnt = usbBytes
                    End If

                End If


                ' Timer1 is paused while a chunk is handled and re-armed for 60 seconds
                ' afterwards. The time-out therefore measures silence between chunks, not the
                ' length of the whole transfer.
                If intRecvCnt Then
                    Remote.Timer1.Enabled = False

                    If COM_MODE = 1 Then
                        ReDim buff(intRecvCnt - 1)
                        Remote.WinSock1(socket_no).GetData(buff)
                    Else
                        ReDim buff(usbBytes - 1)
                        System.Array.Copy(buff_int, 0, buff, 0, usbBytes)
                    End If

                    Select Case intflg
                        ' Bytes after the second LF in the same chunk are kept in strData for the
                        ' header parser. The append is tested before the LF counter moves, so that
                        ' LF itself is not kept.
                        Case 0, 1 'AF200の応答待状態（モード１、２）
                            For cnt = 0 To intRecvCnt - 1
                                If (intflg >= 2) Then strData = strData & Chr(buff(cnt))
                                If buff(cnt) = &HA Then
                                    If intflg < 2 Then
                                        intflg = intflg + 1
                                    End If
                                End If
                            Next

                        Case 2 'モード２　パラメータ取得
                            strData_Check_Str2 = ""
                            For cnt = 0 To intRecvCnt - 1
                                strData_Check_Str2 = strData_Check_Str2 & Chr(buff(cnt))
                            Next
                            ' The chunk is joined to any header text left from earlier reads, so a
                            ' header split across chunks is parsed once it is complete.
                            strData_Check_Str2 = strData & strData_Check_Str2
                            strData = ""

                            ' A '%' anywhere in the header text marks an error reply from the
                            ' device, whose message is the text before it. '@' is sent, the temp
                            ' file is removed and the form closes.
                            If InStr(strData_Check_Str2, "%") Then
                                blnExist = Send(COM_MODE, "@")
                                If (command_mode > 1) Then
                                    command_err = Strings.Left(strData_Check_Str2, InStr(strData_Check_Str2, "%") - 1) ''コマンドモードの場合!!
                                Else
                                    intChkSum = MsgBox(Strings.Left(strData_Check_Str2, InStr(strData_Check_Str2, "%") - 1), MsgBoxStyle.Exclamation, "AF930 ERROR")
                                End If

                                FileClose(1) '閉じる

                                If Dir(strFile, FileAttribute.Normal) <> "" Then
                                    Kill(strFile)
                                End If

                                Remote.Reset_ESC()
                                Me.Cursor = System.Windows.Forms.Cursors.Default
                                Close()
                                Exit Sub
                            End If

                            'バイトカウント
                            intDatasize = Val("&H" & Strings.Left(strData_Check_Str2, 2))


                            ' The first two characters give the header length N in hex. The header
                            ' is complete once 2*N+4 characters are buffered. For "10", N is 16
                            ' and 36 characters are needed: the count, 15 content pairs, the
                            ' checksum pair and two more characters before the data begin.
                            intSum = 0
                            strRseq2_Str = ""
                            strFilename = ""
                            intChk = 0

                            ''file data read
                            intPrefix = Len(strData_Check_Str2) - intRecvCnt
                            If Len(strData_Check_Str2) >= intDatasize * 2 + 4 Then

                                intflg = intflg + 1 '次のモードへ
                                ' Content pairs are summed for the checksum and split at each "20"
                                ' pair. Characters before the first split form the received file
                                ' name, and characters after the third form the size text in
                                ' strFilename. Pairs of value 32 or less are dropped from both.
                                For cnt = 1 To intDatasize - 1
                                    strHexData = Mid(strData_Check_Str2, (cnt - 1) * 2 + 3, 2)
                                    intSum = intSum + Val("&H" & strHexData)

                                    If strHexData = "20" Then
                                        intChk = intChk + 1
                                    End If

                                    Select Case intChk
                                        Case 0
                                            If Val("&H" & strHexData) > 32 Then
                                                strRseq2_Str = strRseq2_Str & Chr(CInt(Val("&H" & strHexData)))
                                            End If
                                        Case 3
                                            If Val("&H" & strHexData) > 32 Then
                                                strFilename = strFilename & Chr(CInt(Val("&H" & strHexData)))
                                            End If
                                    End Select

                                Next


                                ' The checksum is the inverted low byte of the sum: a sum of 0x2A3
                                ' gives 0xA3 and then 0x5C, so the pair after the content must
                                ' read "5C". After the loop cnt equals N, which is why the same
                                ' Mid expression now points at that pair.
                                intSum = intSum And 255
                                intSum = intSum Xor 255

                                ' The received name must also resolve inside the target folder. A
                                ' name such as "..\x" fails IsInsideFolder and is treated as a
                                ' format error.
                                If intSum <> Val("&H" & Mid(strData_Check_Str2, ((cnt - 1) * 2) + 3, 2)) OrElse Not IsInsideFolder(strRseq_Date, strRseq_Date & "\" & strRseq2_Str) Then
                                    Remote.Reset_ESC()
                                    If (command_mode > 1) Then
                                        command_err = ("133:Format error.")
                                    Else
                                        intChkSum = MsgBox("133:Format error.", MsgBoxStyle.Exclamation, "AF930 ERROR")
                                    End If
                                    FileClose(1) '閉じる

                                    If Dir(strFile, FileAttribute.Normal) <> "" Then
                                        Kill(strFile)
                                    End If

                                    Me.Cursor = System.Windows.Forms.Cursors.Default
                                    Close()
                                    Exit Sub
                                End If

                                ' The expected byte count is the size text plus 3, because three
                                ' trailing bytes follow the file data and are split off after the
                                ' transfer.
                                intRseq_Filesize = Val(strFilename) + 3

                                ' Data that arrived in the same read as the header is written at
                                ' once. Positions before intPrefix come from text buffered in
                                ' earlier reads, and the rest come from the raw chunk, so the
                                ' current bytes are written as received rather than through Chr
                                ' and Asc.
                                If Len(strData_Check_Str2) > intDatasize * 2 + 4 Then
                                    intFilepoint = Len(strData_Check_Str2) - (intDatasize * 2 + 4)
                                    For cnt = intDatasize * 2 + 4 To Len(strData_Check_Str2) - 1
                                        If cnt < intPrefix Then
                                            FilePut(1, CByte(Asc(Mid(strData_Check_Str2, cnt + 1, 1)) And &HFF))
                                        Else
                                            FilePut(1, buff(cnt - intPrefix))
                                        End If
                                    Next

                                    ' Reaching exactly the expected count finishes the transfer;
                                    ' going past it is a format error.
                                    If intFilepoint >= intRseq_Filesize Then
                                        If intFilepoint = intRseq_Filesize Then 'ファイルサイズと一致
                                            GoTo Strgoal3
                                        Else
                                            Remote.Reset_ESC()
                                            If (command_mode > 1) Then
                                                command_err = ("133:Format error.")
                                            Else
                                                intChkSum = MsgBox("133:Format error.", MsgBoxStyle.Exclamation, "AF930 ERROR")
                                            End If

                                            FileClose(1) '閉じる

                                            If Dir(strFile, FileAttribute.Normal) <> "" Then
                                                Kill(strFile)
                                            End If

                                            Me.Cursor = System.Windows.Forms.Cursors.Default
                                            Close()
                                            Exit Sub
                                        End If
                                    End If
                                End If

                            Else
                                ' An incomplete header is kept in strData and joined with the next
                                ' chunk.
                                strData = strData_Check_Str2
                            End If

                        Case Else

                            ' Later chunks are appended whole. The False argument marks the array
                            ' as not dynamic, so FilePut writes only the bytes, with no array
                            ' descriptor in front.
                            FilePut(1, buff, , False)
                            intFilepoint = intFilepoint + intRecvCnt
                            If intFilepoint >= intRseq_Filesize Then
                                If intFilepoint = intRseq_Filesize Then 'ファイルサイズと一致
                                    GoTo Strgoal3
                                Else
                                    Remote.Reset_ESC()
                                    If (command_mode > 1) Then
                                        command_err = ("133:Format error.")
                                    Else
                                        intChkSum = MsgBox("133:Format error.", MsgBoxStyle.Exclamation, "AF930 ERROR")
                                    End If

                                    FileClose(1) '閉じる

                                    If Dir(strFile, FileAttribute.Normal) <> "" Then
                                        Kill(strFile)
                                    End If

                                    Me.Cursor = System.Windows.Forms.Cursors.Default
                                    Close()
                                    Exit Sub
                                End If
                            End If
                    End Select

                    over_min = Time_Out_Set_Fun - 1 ''1分前に該当モジュールのタイマーに宛先を渡すよう設定
                    Remote.Timer1.Interval = 60000
                    time_out = False
                    Remote.Timer1.Enabled = True
                End If

                ' time_out is checked on every pass, so a silent link leaves the loop through
                ' ex_Finish with a time-out message.
                If time_out = True Then
                    strStr = ""
                    tout_err_msg = "111:AF930 Time Out 01"
                    GoTo ex_Finish
                End If

            Loop

' Reached only when the byte count matched exactly. '@' is sent and the temp file is closed so it
' can be reread and split.
Strgoal3:
            blnExist = Send(COM_MODE, "@")
            Remote.Timer1.Enabled = False
            FileClose(1) '閉じる

            ' A temp file of 1003 bytes yields a 1000-byte body plus three trailing bytes. Exactly
            ' 3 bytes yields an empty target. Any existing target is deleted before the new one is
            ' written.
            intRseq_Filesize = FileLen(strFile)

            If intRseq_Filesize > 3 Then
                ReDim buff(intRseq_Filesize - 3 - 1)
                FileOpen(1, strFile, OpenMode.Binary, OpenAccess.Read)
                FileGet(1, buff)
                FileGet(1, buff_int2)
                FileClose(1)

                If Dir(strRseq_Date & "\" & strRseq2_Str, FileAttribute.Normal) <> "" Then
                    Kill(strRseq_Date & "\" & strRseq2_Str)
                End If

                ' For FUNC 4B the target keeps the local name, with its .CM extension, instead of
                ' the name sent by the device.
                If File_ACT = "FUNC 4B" Then
                    strRseq2_Str = strRseq_Str
                End If

                FileOpen(2, strRseq_Date & "\" & strRseq2_Str, OpenMode.Binary, OpenAccess.Write)
                FilePut(2, buff, , False)
                FileClose(2)

                ' A middle trailing byte of "D" sets Dummy_Cmd_Flag, so the next File_RW_Click
                ' calls Dummy_Recv first.
                If Chr(buff_int2(1)) = "D" Then
                    Dummy_Cmd_Flag = True
                End If
            Else
                If intRseq_Filesize = 3 Then
                    FileOpen(1, strFile, OpenMode.Binary, OpenAccess.Read)
                    FileGet(1, buff_int2)
                    FileClose(1)

                    If Chr(buff_int2(1)) = "D" Then
                        Dummy_Cmd_Flag = True
                    End If
                End If

                If Dir(strRseq_Date & "\" & strRseq2_Str, FileAttribute.Normal) <> "" Then
                    Kill(strRseq_Date & "\" & strRseq2_Str)
                End If

                If File_ACT = "FUNC 4B" Then
                    strRseq2_Str = strRseq_Str
                End If

                ' With no body the target is still created, as an empty file.
                FileOpen(2, strRseq_Date & "\" & strRseq2_Str, OpenMode.Binary, OpenAccess.Write)
                FileClose(2)
            End If

            If Dir(strFile, FileAttribute.Normal) <> "" Then
                Kill(strFile)
            End If

            Me.Cursor = System.Windows.Forms.Cursors.Default
            Close()

            Exit Sub

        Else

            ' Other COM_MODE values use the text exchange. The reply is gathered as text into the
            ' temp file, then reread record by record and decoded into the target. Only FUNC 44
            ' and FUNC 4B build a header here.
            If File_ACT = "FUNC 44" Then
                If (SI_exec_flg = True) Then
                    strHeader = "U4D1" & strRseq_Str & Chr(&HD) + "U" + Chr(&HD)
                Else
                    strHeader = "U44" & strRseq_Str & Chr(&HD) + "U" + Chr(&HD)
                End If

            End If

            If File_ACT = "FUNC 4B" Then
                strHeader = "U4B" & strRseq_Str & Chr(&HD) + "U" + Chr(&HD)
            End If

            strStr = ""

            Call BufferClear(COM_MODE)
            strFile = tmp_file_open()
            FileOpen(1, strFile, OpenMode.Binary)

            ' If Command_Send2 returns 1, the receive is skipped. strStr is empty by then, so
            ' ex_Finish reports tout_err_msg or the default upload error.
            If Remote.Command_Send2(strHeader) <> 1 Then
                over_min = Time_Out_Set_Fun - 1 ''1分前に該当モジュールのタイマーに宛先を渡すよう設定
                Remote.Timer1.Interval = 60000
                time_out = False
                Remote.Timer1.Enabled = True
                intChunk = 0
                strStr = ""

                Do
                    System.Windows.Forms.Application.DoEvents()
                    strData_Check_Str2 = ""

                    If COM_MODE = 1 Then
                        usbBytes = Remote.WinSock1(socket_no).BytesReceived
                        If usbBytes > 0 Then
                            Remote.WinSock1(socket_no).GetData(rxData)
                        End If
                        ' The first usbBytes bytes of rxData are decoded as Shift_JIS, so the
                        ' reply is handled as text from here on.
                        strData_Check_Str2 = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(rxData, 0, usbBytes)
                    ElseIf COM_MODE = 3 Then
                        usbStatus = airUSB.USB_ReceiveData(strData_Check_Str2, 0, usbBytes)
                        If usbStatus <> 0 And usbStatus <> &H20001020 Then
                            tout_err_msg = "902:USB Communication Error."
                            GoTo ex_Finish
                        End If
                    End If

                    System.Windows.Forms.Application.DoEvents()

                    If strData_Check_Str2 <> "" Then
                        Remote.Timer1.Enabled = False

                        ' Received text is batched and written on every fifth chunk; whatever is
                        ' left is written after the loop.
                        intChunk = intChunk + 1
                        strStr = strStr & strData_Check_Str2
                        System.Windows.Forms.Application.DoEvents()

                        If intChunk > 4 Then
                            FilePut(1, strStr)
                            System.Windows.Forms.Application.DoEvents()
                            intChunk = 0
                            strStr = ""
                        End If

                        over_min = Time_Out_Set_Fun - 1 ''1分前に該当モジュールのタイマーに宛先を渡すよう設定
                        Remote.Timer1.Interval = 60000
                        time_out = False
                        Remote.Timer1.Enabled = True

                    End If
                    System.Windows.Forms.Application.DoEvents()

                    ' "]" marks the end of the reply. Only the latest chunk is searched for it.
                    If InStr(strData_Check_Str2, "]") Or time_out = True Then
                        Remote.Timer1.Enabled = False
                        If time_out = True Then
                            tout_err_msg = "111:AF930 Time Out 01"
                            GoTo ex_Finish
                        End If
                        Exit Do
                    End If
                Loop

                If InStr(strData_Check_Str2, "]") Then
                    blnExist = Send(COM_MODE, "@")
                End If

                ' "[D]" in the last chunk sets Dummy_Cmd_Flag, just as the trailing marker does in
                ' the binary path.
                If InStr(strData_Check_Str2, "[D]") Then
                    Dummy_Cmd_Flag = True
                End If

                Remote.Timer1.Enabled = False
                ' Writes the chunks still batched in strStr before the file is reread.
                FilePut(1, strStr)

                FileClose(1) '閉じる

                '-----------------------------------------------------------------
                'A4コマンドの中身は、エラーもチェックする


                FileOpen(1, strFile, OpenMode.Input)
                ' The temp text is reread with Input, one field per record. A record holds N in
                ' hex, a two-character type, N-2 data pairs and a checksum pair, so its length
                ' must be 2*N+2.
                intCount = 0

                Do
                    System.Windows.Forms.Application.DoEvents()
                    Input(1, strDataTest)
                    intCount = intCount + 1
                    ' A record that is not valid hex raises an error here, which Prog_Err catches.
                    intDatasize2 = CShort("&H" & Strings.Left(strDataTest, 2))

                    If Len(strDataTest) <> intDatasize2 * 2 + 2 Then
                        If (command_mode > 0) Then
                            command_err = ("133:Format error.")
                        Else
                            intChkSum = MsgBox("133:Format error.", MsgBoxStyle.Exclamation, "AF930 ERROR")
                        End If

                        FileClose(2) '閉じる
                        FileClose(1) '閉じる

                        If Dir(strFile, FileAttribute.Normal) <> "" Then
                            Kill(strFile)
                        End If

                        If (Dir(strRseq_Date & "\" & strRseq2_Str, FileAttribute.Normal) <> "") And (strRseq2_Str <> "") Then
                            Kill(strRseq_Date & "\" & strRseq2_Str)
                        End If

                        Close()
                        Exit Sub
                    End If

                    ' The checksum starts from the record type and adds each data pair, then takes
                    ' the inverted low byte. Type 02 with data AA BB CC sums to 0x233 and gives
                    ' 0xCC, so the whole record reads "0502AABBCCCC".
                    strRseq_Filesize = Mid(strDataTest, 3, 2)
                    intSum2 = CShort("&h" & strRseq_Filesize)

                    ' buff gets N-2 elements, one per data pair, and is written as it stands for
                    ' type 02 records.
                    ReDim buff(intDatasize2 - 3)

                    For cnt = 2 To intDatasize2 - 1
                        strHexPair = Mid(strDataTest, 2 + (cnt - 1) * 2 + 1, 2)
                        intSumData = CShort("&H" & strHexPair)
                        intSum2 = intSum2 + intSumData
                        buff(cnt - 2) = intSumData
                    Next

                    intSum2 = ((-1) Xor intSum2) And &HFF

                    'チェックサム
                    If intSum2 <> CShort("&H" & Mid(strDataTest, 2 + (cnt - 1) * 2 + 1)) Then
                        If (command_mode > 0) Then
                            command_err = ("133:Format error.")
                        Else
                            intChkSum = MsgBox("133:Format error.", MsgBoxStyle.Exclamation, "AF930 ERROR")
                        End If

                        FileClose(2) '閉じる
                        FileClose(1) '閉じる

                        If Dir(strFile, FileAttribute.Normal) <> "" Then
                            Kill(strFile)
                        End If

                        If (Dir(strRseq_Date & "\" & strRseq2_Str, FileAttribute.Normal) <> "") And (strRseq2_Str <> "") Then
                            Kill(strRseq_Date & "\" & strRseq2_Str)
                        End If

                        Close()
                        Exit Sub

                    End If

                    ' A type 01 record starts a file. Its name is the hex text from character 5 up
                    ' to a "20" found at an odd position of 6 or more within the text still being
                    ' searched. Earlier hits are skipped by cutting the search text after them,
                    ' and intHeader adds up those offsets to give the absolute position.
                    If strRseq_Filesize = "01" Then ''転送開始

                        intPos = 0
                        intHeader = 0
                        strData_Check_Str3 = strDataTest

                        Do
                            intPos = InStr(strData_Check_Str3, "20")
                            intHeader = intHeader + intPos
                            If intPos Mod 2 = 0 Or intPos < 6 Then
                                'チェック文字（&H20）が奇数番目にある場合、一つ前にシフト
                                strData_Check_Str3 = Mid(strData_Check_Str3, intPos + 1, Len(strData_Check_Str3) - intPos + 1)
                            Else
                                strNameHex = Mid(strDataTest, 5, intHeader - 5)
                                Exit Do
                            End If
                        Loop

                        strRseq2_Str = ""

                        ''ASCII->BIN
                        For cnt = 1 To Len(strNameHex) / 2
                            ' Each hex pair becomes one character, so a "20" at absolute position
                            ' 11 leaves six hex characters and a three-character name.
                            strRseq2_Str = strRseq2_Str & Chr(CShort("&H" & Mid(strNameHex, ((cnt - 1) * 2) + 1, 2)))
                        Next

                        FileClose(2) '閉じる

                        intRecvCnt = 0

                        ' Handle 2 is opened on the target here and receives every following type
                        ' 02 record. For FUNC 4B the local name is used in place of the decoded
                        ' one.
                        If File_ACT = "FUNC 4B" Then
                            strRseq2_Str = strRseq_Str
                        End If

                        FileOpen(2, strRseq_Date & "\" & strRseq2_Str, OpenMode.Binary, OpenAccess.Write)

                    End If

                    ' intRecvCnt counts type 02 records, so the closing record can be checked
                    ' against that count.
                    If strRseq_Filesize = "02" Then 'データ転送

                        intRecvCnt = intRecvCnt + 1

                        FilePut(2, buff, , False)

                    End If

                    ' A type 03 record ends the transfer. Its data pairs, decoded to characters,
                    ' must spell the record count in hex: 26 data records need "1A". Any mismatch
                    ' deletes the partial target.
                    If strRseq_Filesize = "03" Then ''転送終了
                        For cnt = 1 To intDatasize2 - 2
                            strData_Check_Str2 = Chr(CShort("&h" & Mid(strDataTest, 5 + ((cnt - 1) * 2), 2)))
                            strData_Check_Str4 = Mid(Hex(intRecvCnt), cnt, 1)
                            If strData_Check_Str4 <> strData_Check_Str2 Then
                                'チェックサムエラー
                                If (command_mode > 1) Then
                                    command_err = ("133:Format error.")
                                Else
                                    intChkSum = MsgBox("133:Format error.", MsgBoxStyle.Exclamation, "AF930 ERROR")
                                End If

                                FileClose(2) '閉じる
                                FileClose(1) '閉じる

                                If Dir(strFile, FileAttribute.Normal) <> "" Then
                                    Kill(strFile)
                                End If

                                If (Dir(strRseq_Date & "\" & strRseq2_Str, FileAttribute.Normal) <> "") And (strRseq2_Str <> "") Then
                                    Kill(strRseq_Date & "\" & strRseq2_Str)
                                End If

                                Close()
                                Exit Sub
                            End If
                        Next

                        ' Both handles are closed before the loop exits; the temp file is deleted
                        ' after it.
                        FileClose(2) '閉じる
                        FileClose(1) '閉じる

                        Exit Do
                    End If
                Loop

                ' Success: the temp file is removed and the form closes.
                If Dir(strFile, FileAttribute.Normal) <> "" Then
                    Kill(strFile)
                End If

                Me.Cursor = System.Windows.Forms.Cursors.Default
                Close()
                Exit Sub
            End If
        End If

' Shared failure exit, with handles 1 and 2 closed and errors ignored. When a temp file name is
' set, strStr decides the outcome: non-empty reports a file-access failure, and empty deletes any
' partial target and reports tout_err_msg, or the default upload error if it is blank. Without a
' temp file the connection message is shown.
ex_Finish:
        On Error Resume Next
        FileClose(1)
        FileClose(2)

        If strFile <> "" Then
            If Dir(strFile, FileAttribute.Normal) <> "" Then
                Kill(strFile)
            End If

            If strStr <> "" Then 'NG

                If (command_mode > 0) Then
                    command_err = ("101:File access error.")
                Else
                    cnt = MsgBox(strRseq_Date & "\" & strRseq2_Str & Chr(&HD) & Chr(&HA) & " is not accessible.", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, "Save")
                End If

            Else
                ' The partial target is deleted only when a received name is known, not when only
                ' the folder is.
                If (Dir(strRseq_Date & "\" & strRseq2_Str, FileAttribute.Normal) <> "") And (strRseq2_Str <> "") Then
                    Kill(strRseq_Date & "\" & strRseq2_Str)
                End If

                If tout_err_msg = "" Then tout_err_msg = "117:File Upload Error"

                If (command_mode > 0) Then
                    command_err = tout_err_msg
                Else
                    intChkSum = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
                End If

            End If

        Else

            ' tout_err_msg gets a default here, but the message shown is the fixed connection
            ' text.
            If tout_err_msg = "" Then tout_err_msg = "111:AF930 Time Out 01"

            If (command_mode > 0) Then
                command_err = "110:Can not Connected to AF930. 01"
            Else
                intChkSum = MsgBox("110:Can not Connected to AF930. 01", MsgBoxStyle.Exclamation, "AF930 ERROR")
            End If
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default
        Close()

        Exit Sub
' Clearing strStr makes ex_Finish treat any unexpected error as a failed transfer.
Prog_Err:
        strStr = ""
        Resume ex_Finish
    End Sub

    ''' <summary>
    ''' Fills the picker for the current File_ACT. Folder uploads get their own setup. Log actions
    ''' fetch the device's log list through FCA3_Exec when command_mode is negative or command_disp
    ''' is set. Other actions copy lists held by Remote, chosen by SI_exec_flg. The last-used folder
    ''' is restored, and iSelect records the drive index used to undo a failed drive change.
    ''' </summary>
    Public Sub AF200File_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim result As Boolean
        Dim i As Double
        Dim intCount As Integer
        Dim str_rec_temp(2047) As String

        ' Reset on every load, so a deferred close from an earlier opening does not carry over.
        Unload_Flag = False		'if True Then Unload Form in Form_Activate

        If File_ACT = "FUNC B8" Then
            FB8_FormLoad()
            Exit Sub
        End If

        Randomize()

        ' Text1 is editable only when the stored UNIV_CMD setting is "1"; otherwise names can only
        ' be picked from the list.
        If GetSetting("airConnect", "Basic", "UNIV_CMD", "0") = "1" Then
            Text1.ReadOnly = False
        Else
            Text1.ReadOnly = True
        End If

        If SI_exec_flg = False Then
            Me.Text = "File name (Bundle File Upload from DOS Area)"
        End If

        If File_ACT = "FUNC CA4" Then
            Me.Text = "Save Log File"
        End If

        If File_ACT = "SAVE ALL LOG" Then
            Me.Text = "Save All Log Files"
        End If

        ' Errors are ignored from here on. If the selected drive's folder cannot be shown, Err is
        ' tested and the picker falls back to the application folder.
        On Error Resume Next

        Dir1.Path = Drive1.Drive

        List1.Items.Clear()

        If Err.Number <> 0 Then
            Err.Clear()
            Drive1.Drive = App.DirectoryPath & "\"
            Dir1.Path = Drive1.Drive
            List1.Items.Clear()
        End If

        If (File_ACT = "FUNC CA4") Or (File_ACT = "SAVE ALL LOG") Then
            ' str_rec_temp holds 2048 entries, matching the 0x800 cap in FCA3_Exec. The list stops
            ' at the first empty entry.
            If command_mode < 0 Or command_disp = True Then
                Array.Clear(str_rec_temp, 0, str_rec_temp.Length)
                result = FCA3_Exec(str_rec_temp)
                If result = False Then
                    ' Closing is deferred through Unload_Flag to the Activated handler.
                    Unload_Flag = True
                    Exit Sub
                End If

                i = 0
                Do
                    If str_rec_temp(i) = "" Then
                        Exit Do
                    End If
                    List1.Items.Add((str_rec_temp(i)))
                    i = i + 1
                Loop While (i <= &H7FF)
            End If

            If File_ACT = "SAVE ALL LOG" Then
                ' For the all-log action Text1 only shows "All Files", and
                ' List1_SelectedIndexChanged leaves it unchanged in that mode.
                Text1.Text = "All Files"
            End If
        ElseIf SI_exec_flg = False Then
            For intCount = 1 To Remote.PC_file.Items.Count
                List1.Items.Add(VB6.GetItemString(Remote.PC_file, intCount - 1))
            Next intCount
        Else
            For intCount = 1 To Remote.R_list.Items.Count
                List1.Items.Add(VB6.GetItemString(Remote.R_list, intCount - 1))
            Next intCount
        End If

        File_RW.Enabled = True
        CANCEL.Enabled = True

        ' The remembered folders are applied after the lists are filled, and Drive1 is then set
        ' from the folder path.
        If (func44_file <> "") And (File_ACT = "FUNC 44") Then
            Dir1.Path = func44_file
            Drive1.Drive = Dir1.Path
        End If


        If (funcCA4_file <> "") And ((File_ACT = "FUNC CA4") Or (File_ACT = "SAVE ALL LOG")) Then
            Dir1.Path = funcCA4_file
            Drive1.Drive = Dir1.Path
        End If

        iSelect = Drive1.SelectedIndex

    End Sub


    ''' <summary>
    ''' Copies the picked entry into Text1, except in SAVE ALL LOG mode, where the name box is not
    ''' used for the transfer.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.SelectedIndexChanged
        '
        ' 一覧より選択されたデータをテキストボックスへ表示
        '
        If File_ACT <> "SAVE ALL LOG" Then
            Text1.Text = VB6.GetItemString(List1, List1.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Option 0 selects the PC_file list and clears SI_exec_flg; any other option selects R_list
    ''' and sets the flag. SI_exec_flg later chooses the alternative FUNC 44 header and skips the
    ''' module check in File_RW_Click.
    ''' </summary>
    Private Sub optSaveArea_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSaveArea.CheckedChanged
        'クリックしたラジオボタンにより、P0BC(ファイル)の表示を行う
        Dim intCount As Short

        If eventSender.Checked Then
            Dim Index As Short = optSaveArea.GetIndex(eventSender)
            If optSaveArea(0).Checked = True Then

                SI_exec_flg = False

                List1.Items.Clear() 'クリア

                '現在のディレクトリデータを表示する
                For intCount = 0 To Remote.PC_file.Items.Count - 1
                    List1.Items.Add(VB6.GetItemString(Remote.PC_file, intCount))
                Next intCount
            Else
                SI_exec_flg = True

                List1.Items.Clear() 'クリア

                For intCount = 0 To Remote.R_list.Items.Count - 1
                    List1.Items.Add(VB6.GetItemString(Remote.R_list, intCount))
                Next intCount
            End If
        End If
    End Sub

    Private Sub Dir1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dir1.SelectedIndexChanged
        ToolTip1.SetToolTip(Dir1, Dir1.Path)
    End Sub

    ''' <summary>
    ''' Setting Dir1.Path fails when the chosen drive cannot be read. The error is caught and the
    ''' selection returns to iSelect. Only the load handlers set iSelect, so this is the drive shown
    ''' when the form opened, not the previous choice.
    ''' </summary>
    Private Sub Drive1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Drive1.SelectedIndexChanged
        On Error Resume Next
        If Err.Number <> 0 Then
            Drive1.SelectedIndex = iSelect
        End If
        Dir1.Path = Drive1.Drive

        If Err.Number <> 0 Then
            Drive1.SelectedIndex = iSelect
            Dir1.Path = Drive1.Drive
        End If
    End Sub

    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        ToolTip1.SetToolTip(Text1, Text1.Text)
    End Sub

    Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CANCEL.Click
        Me.Close()
    End Sub

    Private Sub AF200File_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        If Unload_Flag = True Then Close()
    End Sub

    ''' <summary>
    ''' Folder-upload version of the load handler. It relabels the form for a folder name, lists
    ''' Remote.M_list and restores funcB8_folder, using the same application-folder fallback when
    ''' the drive cannot be shown.
    ''' </summary>
    Private Sub FB8_FormLoad()   'FB8 YIMファイルアップロード　フォームロード

        Me.Text = "Upload YIM Folder"
        Label1.Text = "Folder Name"

        On Error Resume Next

        Dir1.Path = Drive1.Drive

        If Err.Number <> 0 Then
            Err.Clear()
            Drive1.Drive = App.DirectoryPath & "\"
            Dir1.Path = Drive1.Drive
        End If

        List1.Items.Clear()

        ' For an empty list the upper bound is -1, so the loop body does not run.
        For giLoop As Short = 0 To CShort(Remote.M_list.Items.Count - 1)
            List1.Items.Add(VB6.GetItemString(Remote.M_list, CInt(giLoop)))
        Next

        File_RW.Enabled = True
        CANCEL.Enabled = True

        If funcB8_folder <> "" Then
            Dir1.Path = funcB8_folder
        End If

        iSelect = Drive1.SelectedIndex

    End Sub

    ''' <summary>
    ''' Checks the target for a folder upload, then calls FB8_Exec. In command mode the folder name
    ''' comes from command_str and the parent path from command_str2; otherwise they come from Text1
    ''' and Dir1. The form closes after FB8_Exec whatever its result.
    ''' </summary>
    Private Sub FB8_Execute()  'FB8　YIMファイルアップロード　ファンクション実行

        Dim intCheck As Short
        Dim strExecPath As String
        Dim strExecFolder As String
        Dim strErr As String
        Dim strPath As String

        '*****  FB8   YIMフォルダのアップロード

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        File_RW.Enabled = False
        CANCEL.Enabled = False

        If (command_mode < 0 AndAlso Text1.Text = "") Then
            'ファイル名未定義
            MsgBox("Folder Name ?", MsgBoxStyle.Critical, "File YIM Folder")
            Me.Cursor = System.Windows.Forms.Cursors.Default
            File_RW.Enabled = True
            CANCEL.Enabled = True
            Exit Sub
        End If

        If (command_mode > 0) Then
            strExecFolder = command_str
            strExecPath = command_str2
        Else
            strExecFolder = Text1.Text
            strExecPath = Dir1.Path
        End If

        ' The parent folder must exist before anything is sent to the device.
        If Dir(strExecPath, FileAttribute.Directory) = "" Then
            If (command_mode > 0) Then
                command_err = "123:Folder Path Error"
            Else
                MsgBox("123:Folder Path Error", MsgBoxStyle.Critical, "YIM Folder Save")
            End If
            Me.Cursor = System.Windows.Forms.Cursors.Default
            File_RW.Enabled = True
            CANCEL.Enabled = True
            Exit Sub
        End If


        If command_mode > 0 Then
            Text1.Text = command_str
            Dir1.Path = strExecPath
        End If

        If Strings.Right(strExecPath, 1) = "\" Then
            strPath = strExecPath + strExecFolder
        Else
            strPath = strExecPath + "\" + strExecFolder
        End If

        ' Dir with the Directory attribute also matches ordinary files, so GetAttr is used to tell
        ' a folder from a file of the same name. A file there is a name error, and an existing
        ' folder needs OK to be overwritten interactively.
        If Dir(strPath, FileAttribute.Directory) <> "" Then          '指定されたフォルダの存在を調べる
            If (GetAttr(strPath) And FileAttribute.Directory) = FileAttribute.Directory Then
                If command_mode < 0 Then
                    intCheck = MsgBox(strPath & Chr(&HD) & "Over Write ?", _
                          MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, "YIM Folder Save")
                    If intCheck = MsgBoxResult.Cancel Then
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        File_RW.Enabled = True
                        CANCEL.Enabled = True
                        Exit Sub
                    End If
                End If
            Else
                If (command_mode > 0) Then
                    command_err = "124:YIM Folder Name Error"
                Else
                    MsgBox("124:YIM Folder Name Error", MsgBoxStyle.Critical, "YIM Folder Save")
                End If
                Me.Cursor = System.Windows.Forms.Cursors.Default
                File_RW.Enabled = True
                CANCEL.Enabled = True
                Exit Sub
            End If
        End If

        ' The buttons are re-enabled before any error is shown and the form is closed.
        strErr = FB8_Exec(strExecFolder, strExecPath)

        Me.Cursor = System.Windows.Forms.Cursors.Default
        File_RW.Enabled = True
        CANCEL.Enabled = True

        If strErr <> "" Then
            If (command_mode > 0) Then
                command_err = strErr
            Else
                MsgBox(strErr, MsgBoxStyle.Critical, "YIM Folder Save")
            End If
        End If

        Close()

    End Sub

    ''' <summary>
    ''' Requires the hardware value, read as hex, to be at least 4720 and the folder name to end in
    ''' ".YIM". It stores the parent path in funcB8_folder for the next load, makes sure the target
    ''' folder exists and runs FB8_Command. It returns "" on success and the error text otherwise.
    ''' </summary>
    Private Function FB8_Exec(ByRef strfoldername As String, ByRef strfolderpath As String) As String

        'FB8 YIMフォルダアップロードコマンド実行

        Dim strMsg As String
        Dim strRet As String    'return value.
        Dim blnCreated As Boolean = False

        If Val("&H" & E_ParaChr.e_hard) < 4720 Then 'ハードが対応してないと使えない
            strRet = "900:This function is not support."
            FB8_Exec = strRet
            Exit Function
        End If

        If Strings.Right(strfoldername, 4) <> ".YIM" Then     'フォルダ名がYIM形式かのチェック　不正ならエラー
            strRet = "124:YIM Folder Name Error"
            FB8_Exec = strRet
            Exit Function
        End If

        funcB8_folder = strfolderpath

        If Strings.Right(strfolderpath, 1) = "\" Then
            strMsg = strfolderpath + strfoldername
        Else
            strMsg = strfolderpath + "\" + strfoldername
        End If

        ' blnCreated records whether this call made the folder. A failed upload then deletes it
        ' recursively only in that case, and a folder that already existed is left in place.
        If Dir(strMsg, FileAttribute.Directory) = "" Then
            MkDir(strMsg)
            blnCreated = True
        End If


        strRet = FB8_Command(strfoldername, strMsg)
        If strRet <> "" Then
            On Error Resume Next
            FB8_Exec = strRet
            If blnCreated Then System.IO.Directory.Delete(strMsg, True)
            Exit Function
        Else
            FB8_Exec = ""
        End If

    End Function

    ''' <summary>
    ''' Receives a stream of entries for the named folder and writes them under strfolderpath.
    ''' intMode steps through 0 (waiting for the echoed header), 1 (reading an entry header line up
    ''' to CR LF), 2 (header parsed) and 3 (copying file bytes into a temp file). Each directory
    ''' entry and each finished file is answered with a CR. "[C]" ends with success, and '%' ends
    ''' with the device's error text.
    ''' </summary>
    Private Function FB8_Command(ByRef strfoldername As String, ByRef strfolderpath As String) As String

        'YIMフォルダ(アップデート状態のファイルのみ)をアップロードする
        Dim ret As Boolean          'return value for function.
        Dim strData As String
        Dim strStr As String = ""   'return error messege.
        Dim strHeader As String
        Dim strRet As String
        Dim strTmp As String
        Dim strFile As String       'temprary file name for use.
        Dim buff() As Byte          'data buffer for receive.
        Dim rxData(1024) As Byte    'data buffer for receive.
        Dim intFile As Short        'handle# of strFile
        Dim cnt As Integer          'count
        Dim i As Double             'count
        Dim j As Double             'count
        Dim k As Double             'count
        Dim intMode, intStep As Short
        Dim strDate As String
        Dim dblSIZE As Double
        Dim dblPoint As Double
        Dim bBuff() As Byte
        Dim startPos As Double
        Dim strWorkData As String
        Dim usbStatus As UInteger
        Dim usbBytes As Integer

        On Error GoTo fb8Error

        ' A zero result from Reset_ESC means no connection. Nothing has been opened yet, so the
        ' function returns directly.
        If Remote.Reset_ESC = 0 Then
            strStr = "110:Can not Connected to AF930. 01"
            FB8_Command = strStr
            Exit Function
        End If

        strHeader = "UB8" & strfoldername & Chr(&HD) & "U" & Chr(&HD)

        ' A failed send is reported as the first time-out; the temp file has not been opened yet.
        ret = Send(COM_MODE, strHeader)
        If ret = False Then
            strStr = "111:AF930 Time Out 00"
            Call Remote.Reset_ESC()
            FB8_Command = strStr
            Exit Function
        End If

        ' FreeFile supplies an unused handle instead of the fixed handles 1 and 2 used by
        ' File_RW_Click.
        strFile = tmp_file_open()
        intFile = FreeFile()
        FileOpen(intFile, strFile, OpenMode.Binary, OpenAccess.Write)

        over_min = Time_Out_Set_Fun - 1
        Remote.Timer1.Interval = 60000
        time_out = False
        Remote.Timer1.Enabled = True

        intMode = 0
        dblPoint = 0 'that mean how many byte receive in this time.
        intStep = 1 'counter for "$"

        strTmp = ""
        strWorkData = ""

        ' strStr now holds the expected echo of the header, with CR LF after each part where only
        ' CR was sent. Mode 0 matches incoming bytes against it.
        strStr = "UB8" & strfoldername & Chr(&HD) + Chr(&HA) + "U" + Chr(&HD) + Chr(&HA)

        Do
            System.Windows.Forms.Application.DoEvents()

            If COM_MODE = 1 Then
                cnt = Remote.WinSock1(socket_no).BytesReceived
            Else
                cnt = 0

                usbStatus = airUSB.USB_ReceiveDataB(rxData, 0, usbBytes)
                If usbStatus <> 0 And usbStatus <> &H20001020 Then
                    FB8_Command = "902:USB Communication Error."
                    GoTo fb8Exit
                ElseIf usbStatus = 0 Then
                    cnt = usbBytes
                End If
            End If


            If cnt Then
                ' As in File_RW_Click, Timer1 runs only between chunks, so it measures silence on
                ' the link.
                Remote.Timer1.Enabled = False

                If COM_MODE = 1 Then
                    ReDim buff(0 To cnt - 1)
                    Remote.WinSock1(socket_no).GetData(buff)
                Else
                    ReDim buff(0 To cnt - 1)
                    System.Array.Copy(rxData, 0, buff, 0, cnt)
                End If

                startPos = 0
                Do
                    Select Case intMode

                        Case 0

                            For i = 0 To cnt - 1
                                ' intStep advances only on a matching byte and is not reset by a
                                ' mismatch, so the echo is found as a subsequence of the incoming
                                ' bytes.
                                If buff(CInt(i)) = Asc(Mid$(strStr, CInt(intStep), 1)) Then intStep = intStep + 1
                                If (intStep > Len(strStr)) Then
                                    intStep = 1
                                    intMode = 1
                                    Exit For
                                End If
                                ' A '%' during the echo ends the upload, with the bytes before it
                                ' in this chunk as the error text.
                                If (buff(CInt(i)) = 37) Then    '%
                                    For k = 0 To i - 1
                                        strTmp = strTmp & Chr(buff(CInt(k)))
                                    Next
                                    FB8_Command = strTmp
                                    ret = Send(COM_MODE, "@")

                                    GoTo fb8Exit

                                End If
                            Next i
                            ' After a full scan i equals cnt, so startPos passes the end and the
                            ' inner loop stops. After a match, the byte following the echo becomes
                            ' the next starting point.
                            startPos = i + 1

                        Case 1
                            ' intStep = 2 means the previous chunk ended with a CR. An LF at the
                            ' start of this chunk completes the line; any other byte means the CR
                            ' was data, and it is kept in strWorkData together with that byte.
                            If (intStep = 2) Then
                                If (buff(CInt(startPos)) = 10) Then
                                    intMode = 2
                                Else
                                    intStep = 1
                                    strWorkData = strWorkData & Chr(&HD) & Chr(CInt(buff(CInt(startPos))))
                                End If
                                startPos = startPos + 1
                            Else
                                For i = startPos To cnt - 1
                                    If buff(CInt(i)) = &HD Then
                                        ' A CR as the last byte of the chunk is held back until
                                        ' the next chunk shows whether an LF follows. A CR LF
                                        ' inside the chunk ends the line, and the byte after it
                                        ' starts the next mode.
                                        If i = (cnt - 1) Then
                                            intStep = 2
                                            startPos = i + 1
                                            Exit For
                                        Else
                                            If buff(CInt(i + 1)) = &HA Then
                                                intMode = 2
                                                startPos = i + 2
                                                Exit For
                                            End If
                                        End If
                                    Else
                                        strWorkData = (strWorkData & Chr(CInt(buff(CInt(i)))))

                                        startPos = startPos + 1
                                    End If
                                Next
                            End If

                            ' These tests run on every pass, even before the header line is
                            ' complete.
                            If InStr(strWorkData, "[C]") Then
                                ret = Send(COM_MODE, "@")
                                FB8_Command = ""
                                GoTo fb8Exit

                            ElseIf InStr(strWorkData, "%") Then
                                FB8_Command = Strings.Left(strWorkData, InStr(strWorkData, "%") - 1)
                                ret = Send(COM_MODE, "@")
                                GoTo fb8Exit
                            End If

                            If (intMode = 2) Then 'get parameter

                                strRet = ""
                                strData = ""

                                ' Get_Header reuses intStep to return 1 for a directory and 0 for
                                ' a file, and fills in the relative path and the size. A bad
                                ' checksum, or a path that leaves strfolderpath, is a format
                                ' error. The path is appended to strfolderpath with no separator
                                ' inserted.
                                ret = Get_Header(strWorkData, intStep, strRet, strDate, dblSIZE)

                                If ret = False OrElse Not IsInsideFolder(strfolderpath, strfolderpath + strRet) Then
                                    FB8_Command = "133:Format error."
                                    GoTo fb8Exit
                                Else

                                    ' A directory entry is created if it is missing, and an
                                    ' existing file with that name is a save error. A CR then asks
                                    ' for the next entry.
                                    If (intStep = 1) Then   'フォルダーであればフォルダーを作成するだけ
                                        If Dir(strfolderpath + strRet, FileAttribute.Directory) = "" Then
                                            MkDir(strfolderpath + strRet)
                                        Else
                                            If (GetAttr(strfolderpath + strRet) And FileAttribute.Directory) <> FileAttribute.Directory Then
                                                FB8_Command = "125:YIM Folder Save Error."
                                                GoTo fb8Exit
                                            End If
                                        End If

                                        ret = Send(COM_MODE, Chr(&HD))

                                        If ret = False Then
                                            FB8_Command = "111:AF930 Time Out 01"
                                            GoTo fb8Exit
                                        End If


                                        intMode = 1 'get next filename
                                    Else
                                        intMode = 3 ''file receive mode
                                    End If

                                    strWorkData = ""
                                    intStep = 1 'reset

                                End If
                            End If

                        ' Bytes from startPos to the end of the chunk are appended and counted in
                        ' dblPoint; startPos = 0 means the whole chunk is file data. At the size
                        ' from the header, the temp file is copied over the target and deleted, a
                        ' CR is sent, and a fresh temp file is opened for the next entry. A count
                        ' past the size is a format error.
                        Case 3

                            If (startPos = 0) Then
                                FilePut(intFile, buff, , False)
                                dblPoint = dblPoint + cnt
                                startPos = cnt
                            Else
                                ' bBuff holds the tail of the chunk after the header line, so only
                                ' file bytes reach the temp file.
                                ReDim bBuff(cnt - startPos - 1)
                                For j = 0 To cnt - startPos - 1
                                    bBuff(j) = buff(CInt(startPos + j))
                                Next
                                FilePut(intFile, bBuff, , False)
                                dblPoint = dblPoint + cnt - startPos
                                startPos = cnt
                            End If

                            If dblPoint >= dblSIZE Then
                                If dblPoint <> dblSIZE Then
                                    FB8_Command = "133:Format error."
                                    GoTo fb8Exit
                                End If

                                FileClose(intFile) 'Close file.

                                'レシーブファイルをコピー.移動
                                System.IO.File.Copy(strFile, strfolderpath + strRet, True)

                                Kill(strFile) 'delete temp file after copy.

                                'Send Control to AF930-->"UB8"Exit
                                ret = Send(COM_MODE, Chr(&HD))
                                If ret = False Then
                                    FB8_Command = "111:AF930 Time Out 01"
                                    GoTo fb8Exit
                                End If

                                intMode = 1 ''Next File Header(10 24 $ )Read Mode
                                dblPoint = 0

                                strFile = tmp_file_open()
                                intFile = FreeFile()
                                FileOpen(intFile, strFile, OpenMode.Binary, OpenAccess.Write)

                            End If


                    End Select
                    over_min = Time_Out_Set_Fun - 1 ''1分前に該当モジュールのタイマーに宛先を渡すよう設定

                    ' The inner loop repeats until one of the modes has consumed every byte of the
                    ' chunk.
                    If (cnt <= startPos) Then Exit Do

                Loop
                Remote.Timer1.Enabled = True

            End If

            If time_out = True Then
                FB8_Command = "111:AF930 Time Out 01"
                GoTo fb8Exit
            End If

        Loop

        Remote.Timer1.Enabled = False
        Remote.Reset_ESC()

        FB8_Command = ""

        Exit Function

' Unexpected errors close and delete the temp file and report the generic folder save error, which
' Save_AllLogFiles turns into the log error.
fb8Error:

        On Error Resume Next
        Remote.Timer1.Enabled = False
        FileClose(intFile)
        FB8_Command = "125:YIM Folder Save Error."
        If strFile <> "" Then
            If Dir(strFile, FileAttribute.Normal) <> "" Then
                Kill(strFile)
            End If
        End If

        Remote.Reset_ESC()
        Exit Function

' Exit for success and for protocol errors, with the return value already set. The device is
' reset, and the current temp file is closed and deleted.
fb8Exit:
        Remote.Reset_ESC()
        Remote.Timer1.Enabled = False
        FileClose(intFile)
        If Dir(strFile, FileAttribute.Normal) <> "" Then
            Kill(strFile)
        End If

        Exit Function


    End Function

    ''' <summary>
    ''' Normalizes both paths with GetFullPath, drops trailing separators and compares them
    ''' case-insensitively. The target passes if it equals the base or starts with the base plus a
    ''' separator. With base C:\Data, C:\Data\a\b passes. C:\Data\..\x resolves to C:\x and fails,
    ''' and C:\DataX\y fails because it lacks the separator.
    ''' </summary>
    Private Function IsInsideFolder(ByVal strBase As String, ByVal strTarget As String) As Boolean
        Dim strRoot As String = System.IO.Path.GetFullPath(strBase).TrimEnd("\"c, "/"c)
        Dim strFull As String = System.IO.Path.GetFullPath(strTarget).TrimEnd("\"c, "/"c)
        If String.Equals(strFull, strRoot, System.StringComparison.OrdinalIgnoreCase) Then
            Return True
        End If
        Return strFull.StartsWith(strRoot & System.IO.Path.DirectorySeparatorChar, System.StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Parses a hex-encoded entry header. The first four characters select file (intmode 0) or
    ''' directory (intmode 1). The rest is fields of hex pairs separated by spaces: the path, then
    ''' for files a date and a size. The two pairs after the last field each decode to one hex digit
    ''' of the checksum. Any parse error returns False.
    ''' </summary>
    Private Function Get_Header(ByRef strdata As String, ByRef intmode As Short, _
                          ByRef strPath As String, ByRef strDate As String, ByRef dblsize As Double) As Boolean
        Dim strWord As String
        Dim intcnt As Short 'Header Parsing's counter
        Dim intsum As Short 'cheksum made buffer
        Dim strTmp As String
        Dim strSize As String
        On Error GoTo GetHeaderErrr

        strWord = strdata

        strPath = "" '    .CM file path
        strDate = "" '    .CM file date

        'discriminate file or directory.
        If Strings.Left(strWord, 4) = "3030" Then
            intmode = 0 'file
        ElseIf Strings.Left(strWord, 4) = "3031" Then
            intmode = 1 'directory
        Else
            GoTo GetHeaderErrr
        End If

        'Parsing to get fine path.
        strWord = Strings.Right(strWord, Len(strWord) - 4)
        strTmp = Strings.Left(strWord, InStr(strWord, " ") - 1)
        For intcnt = 0 To Len(strTmp) - 1 Step 2
            strPath = strPath + Chr(Val("&H" & Mid(strTmp, intcnt + 1, 2)))
        Next intcnt


        'Parsing to get file date.
        strWord = Strings.Right(strWord, Len(strWord) - InStr(strWord, " "))
        If (intmode = 0) Then
            strTmp = Strings.Left(strWord, InStr(strWord, " ") - 1)
            For intcnt = 0 To Len(strTmp) - 1 Step 2
                strDate = strDate + Chr(Val("&H" & Mid(strTmp, intcnt + 1, 2)))
            Next intcnt

            'Parsing to get file size.
            strWord = Strings.Right(strWord, Len(strWord) - InStr(strWord, " "))
            dblsize = 0
            strSize = ""
            strTmp = Strings.Left(strWord, InStr(strWord, " ") - 1)
            For intcnt = 0 To Len(strTmp) - 1 Step 2
                strSize = strSize + Chr(Val("&H" & Mid(strTmp, intcnt + 1, 2)))
            Next intcnt

            ' The decoded size text is converted to Double implicitly, which is allowed because
            ' Option Strict is Off. Text that is not a number raises an error, and the handler
            ' returns False.
            dblsize = strSize

            intsum = Val("&H" & Chr(CInt("&H" & Mid(strWord, InStr(strWord, " ") + 1, 2)))) * 16 + Val("&H" & Chr(CInt("&H" & Mid(strWord, InStr(strWord, " ") + 3, 2))))


        Else
            dblsize = 0
            intsum = Val("&H" & Chr(CInt("&H" & Mid(strWord, 1, 2)))) * 16 + Val("&H" & Chr(CInt("&H" & Mid(strWord, 3, 2))))
        End If


        ' Adds the character code of every character except the last four, which are the checksum
        ' pairs. Characters totalling 499 need a checksum of 12, giving 511, which is 255 modulo
        ' 256.
        For intcnt = 1 To Len(strdata) - 4
            intsum = intsum + Asc(Mid(strdata, intcnt, 1))

        Next intcnt

        If intsum Mod 256 = 255 Then
            Get_Header = True
            Exit Function
        End If

GetHeaderErrr:

        Get_Header = False

    End Function
    ''' <summary>
    ''' Asks the device for its log file list and fills strlogfile from index 0. Failures report an
    ''' error and return False. The exception is a '%' reply, which returns False with no message.
    ''' </summary>
    Public Function FCA3_Exec(ByRef strlogfile() As String) As Boolean

        '***********************************************************************
        '   
        'strlogfile(unit of CMD FILE LIS strlogfile(n)FULL PATH FILE NAME          
        '
        '***********************************************************************

        Dim strStr, strHeader As String
        Dim filecnt As Double

        On Error GoTo FCA3_Error


        If Remote.Reset_ESC() = 0 Then
            If (command_mode > 0) Then
                command_err = "110:Can not Connected to AF930. 01"
            Else
                MsgBox("110:Can not Connected to AF930. 01", MsgBoxStyle.Exclamation, "AF930 ERROR")
            End If

            FCA3_Exec = False
            Exit Function
        End If
        strHeader = "UCA3" & Chr(&HD) & "U" & Chr(&HD)

        strStr = Remote.Command_SendA(strHeader)

        ' An empty reply means the exchange failed, and tout_err_msg is shown as the reason.
        If strStr = "" Then
            If (command_mode > 0) Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "AF930 ERROR")
            End If
            FCA3_Exec = False
            Exit Function

        End If

        If InStr(strStr, "%") Then
            FCA3_Exec = False
            Exit Function
        End If

        ' Both list markers are required before any names are extracted.
        If (InStr(strStr, "/LOG-FILE-LIST S/") = 0) Or (InStr(strStr, "/LOG-FILE-LIST E/") = 0) Then
            'コマンドファイル読み込みエラー
            If (command_mode > 0) Then
                command_err = ("126:Log file access error.")
            Else
                MsgBox("126:Log file access error.", MsgBoxStyle.OkOnly, "Log file save")
            End If
            FCA3_Exec = False
            Exit Function
        End If

        filecnt = 0

        ' With the opening marker at position 1, the kept text starts at character 20: the
        ' 17-character marker and the two characters after it are dropped. The text is then cut
        ' before the closing marker.
        strStr = Strings.Right(strStr, Len(strStr) - InStr(strStr, "/LOG-FILE-LIST S/") + 1 - 19)
        strStr = Strings.Left(strStr, InStr(strStr, "/LOG-FILE-LIST E/") - 1)

        Do
            ' Records are 257 characters: a name trimmed from the first 255, then two characters
            ' that are skipped. Extraction stops when fewer than 257 characters remain or 2048
            ' names are stored, so a 600-character body yields two names.
            If Len(strStr) < 257 Then Exit Do
            strlogfile(filecnt) = Trim(Strings.Left(strStr, 255))
            strStr = Mid(strStr, 258)

            filecnt = filecnt + 1
            If filecnt >= &H800 Then Exit Do

        Loop

        FCA3_Exec = True

        Exit Function


FCA3_Error:

        If (command_mode > 0) Then
            command_err = ("126:Log file access error.")
        Else
            MsgBox("126:Log file access error.", MsgBoxStyle.OkOnly, "Log file save")
        End If
        FCA3_Exec = False

    End Function

    ''' <summary>
    ''' Saves all log files into one folder by running FB8_Command with the folder name "Log". On
    ''' success the form closes; on failure the buttons come back.
    ''' </summary>
    Public Function Save_AllLogFiles() As Boolean

        '全てのログファイル一覧を作成し、一括で保存します
        Dim intChk As Short
        Save_AllLogFiles = False
        Dim strError, strPath As String

        ' The hardware value, read as hex, must be at least 4864. This test runs before the
        ' buttons are disabled, so nothing needs to be restored.
        If Val("&H" & E_ParaChr.e_hard) < 4864 Then 'ハードが対応してないと使えない
            If (command_mode < 0) Then
                MsgBox("900:This function is not support.", MsgBoxStyle.Critical, "Save Log File")
            Else
                command_err = "900:This function is not support."
            End If
            Save_AllLogFiles = False
            Exit Function
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        File_RW.Enabled = False
        CANCEL.Enabled = False
        'Save All Log Files

        If (command_mode > 0) Then
            strPath = command_str
        Else
            strPath = Dir1.Path
        End If

        If (command_mode < 0) Then
            ' The overwrite test uses the names currently shown in List1.
            If (Check_FileExistence(strPath)) Then
                intChk = MsgBox("Over Write ?", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Save Log File")
                ' 2 is the Cancel result of the OK/Cancel box.
                If (intChk = 2) Then
                    Remote.Reset_ESC()
                    File_RW.Enabled = True
                    CANCEL.Enabled = True
                    Save_AllLogFiles = False
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Function
                End If
            End If
        End If

        If Dir(strPath, FileAttribute.Directory) = "" Then
            If (command_mode < 0) Then
                MsgBox("123:Folder Path Error", MsgBoxStyle.Critical, "Save Log File")
            Else
                command_err = "123:Folder Path Error"
            End If
            Save_AllLogFiles = False
            Remote.Reset_ESC()
            File_RW.Enabled = True
            CANCEL.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Function
        End If

        ' Stores the folder so AF200File_Load restores it for the log actions.
        funcCA4_file = strPath

        strError = Me.FB8_Command("Log", strPath)
        If strError <> "" Then
            ' The generic folder save error from FB8_Command is reported as the log access error
            ' instead.
            If (InStr(strError, "125")) Then
                strError = "126:Log file access error."
            End If
            If (command_mode < 0) Then
                MsgBox(strError, MsgBoxStyle.Critical, "Save Log File")
            Else
                command_err = (strError)
            End If
            File_RW.Enabled = True
            CANCEL.Enabled = True
            Save_AllLogFiles = False
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Else
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.Close()
        End If

    End Function

    ''' <summary>
    ''' Returns True as soon as any name in List1 exists as a file in strPath; an empty list gives
    ''' False.
    ''' </summary>
    Private Function Check_FileExistence(ByRef strPath As String) As Boolean

        'Listからのファイル名とstrPathから、すでに同じ名前のファイルがフォルダに存在するか調べる

        Dim i As Short

        For i = 0 To List1.Items.Count - 1
            If Dir(strPath & "\" & VB6.GetItemString(List1, i), FileAttribute.Normal) <> "" Then
                'ファイルが存在する
                Check_FileExistence = True
                Exit Function
            End If
        Next i

        Check_FileExistence = False

    End Function

End Class
