' Parses a command file of S-record lines into a two-dimensional command buffer, sends the buffer
' to a device over a socket or USB, waits for the reply and logs part of it. get_univ_cmd reads
' each line through get_univ_srec, which validates it with check_srec, uses the last four address
' digits as a command code, and checks each code against the one before it. Codes #0011 and #0012
' pull extra text from a side file via open_univ_datafile. exec_univ_cmd flattens the filled
' buffer into one length-prefixed message and passes the log part of the reply to make_log_file.
' Form fields such as univcmd_file, Univcmdfile_Cnt, COM_MODE, Timer1 and time_out carry state
' between these methods.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class formRemote
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills univcmd_buf from the command file and returns "" on success or an error text. Each
    ''' column is one block. Row 0 holds its closing #0004 or #00FF, row 1 holds an optional #0013,
    ''' and rows from 2 hold the commands in file order, each stored as its "#00nn" code followed by
    ''' its data.
    ''' </summary>
    Private Function get_univ_cmd(ByRef univcmd_buf(,) As String) As String
        ' univcmd_bufのX方向最大は６４．
        ' univcmd_bufのY方向最大は２５５．

        On Error GoTo ERR_RETURN1

        Dim strLine As String
        Dim strAddr As String
        Dim strdata As String
        Dim intAddrCnt As Short
        Dim intCnt_x As Short
        Dim intCnt_y As Short
        Dim strCmd_bf As String
        Dim intData_cnt As Short
        Dim intAddrCnt_end As Short
        Dim ERR_FLAG As Boolean
        Dim Stop_FLG As Boolean
        Dim prev_cmd As String
        Dim Univcmd_fileno As Short
        Dim formfeed_mark As String
        Dim srec_ret As Short

        strAddr = ""
        strdata = ""
        intCnt_x = 0
        intCnt_y = 2
        strCmd_bf = ""
        intAddrCnt = 0
        intData_cnt = 0
        intAddrCnt_end = 0
        ERR_FLAG = False
        Stop_FLG = False
        prev_cmd = ""

        ' The current command file path is also passed to open_univ_datafile, which looks for side
        ' files in the same folder.
        formfeed_mark = univcmd_file(Univcmdfile_Cnt)


        Univcmd_fileno = FreeFile()
        FileOpen(Univcmd_fileno, formfeed_mark, OpenMode.Input)



        Do Until EOF(Univcmd_fileno)

            strLine = LineInput(Univcmd_fileno)

            ' intAddrCnt is passed by reference and grows by one for each S1, S2 or S3 data
            ' record, for the count check at the end.
            srec_ret = get_univ_srec(strLine, strAddr, strdata, intAddrCnt)

            If srec_ret = -1 Then GoTo ERR_RETURN

            ' An S5 record carries the expected data-record count in its address field, and
            ' clearing strAddr keeps it from being handled as a command. Example: "S5030005F7"
            ' gives address "0005", so intData_cnt becomes 5.
            If srec_ret = 5 Then
                intData_cnt = Val("&H" & strAddr & "&")
                strAddr = ""
            End If

            ' Empty lines, headers and terminators leave strAddr empty and are skipped.
            If strAddr = "" Then GoTo CONT_Readfile


            ' After #00FF, any further command record is a format error.
            If Stop_FLG = True Then GoTo ERR_RETURN

            Dim strAddr_Mask As String
            ' Only the last four hex digits choose the command, so S1, S2 and S3 records with the
            ' same low digits are handled alike.
            strAddr_Mask = VB.Right(strAddr, 4)

            ' #0000 must be the first command of a block (row 2), must carry at least 32 data
            ' characters, and cannot follow #0005.
            If strAddr_Mask = "0000" Then
                If Len(strdata) < 32 Then GoTo ERR_RETURN
                If intCnt_y <> 2 Then GoTo ERR_RETURN
                If prev_cmd = "#0005" Then GoTo ERR_RETURN

                univcmd_buf(intCnt_x, intCnt_y) = "#0000" & strdata

                intCnt_y = intCnt_y + 1

                prev_cmd = "#0000"
                ERR_FLAG = False
            ElseIf strAddr_Mask = "0001" Then

                If prev_cmd = "#0002" Or prev_cmd = "#0005" _
                    Or prev_cmd = "#0012" Or prev_cmd = "#0021" Then GoTo ERR_RETURN

                If Len(strdata) > 16 Then GoTo ERR_RETURN

                Dim PASORI_DATA As String
                ' Data of at most 16 characters is joined with any text buffered by a preceding
                ' #0011 and padded with "0" to a multiple of 16. Example: 10 data characters and
                ' an empty buffer get 6 zeros, giving 16.
                PASORI_DATA = strdata & strCmd_bf
                If Len(PASORI_DATA) Mod 16 <> 0 Then
                    PASORI_DATA = PASORI_DATA & New String("0", 16 - Len(PASORI_DATA) Mod 16)
                End If

                univcmd_buf(intCnt_x, intCnt_y) = "#0001" & PASORI_DATA

                intCnt_y = intCnt_y + 1

                strCmd_bf = ""
                prev_cmd = "#0001"

                ERR_FLAG = False


            ElseIf strAddr_Mask = "0011" Then

                If prev_cmd = "#0002" Or prev_cmd = "#0005" _
                    Or prev_cmd = "#0011" Or prev_cmd = "#0012" _
                    Or prev_cmd = "#0021" Then GoTo ERR_RETURN

                ' #0011 stores no row. It loads a side file whose text waits in strCmd_bf for the
                ' next #0001 or #0002, and an empty result counts as a format error.
                strCmd_bf = open_univ_datafile(strdata, formfeed_mark)

                If strCmd_bf = "" Then GoTo ERR_RETURN

                prev_cmd = "#0011"

                ERR_FLAG = False


            ElseIf strAddr_Mask = "0021" Then

                If prev_cmd = "#0001" Or prev_cmd = "#0002" Or prev_cmd = "#0005" _
                    Or prev_cmd = "#0011" Or prev_cmd = "#0012" Then GoTo ERR_RETURN


                ' #0021 stores only its code and drops its data.
                univcmd_buf(intCnt_x, intCnt_y) = "#0021"

                intCnt_y = intCnt_y + 1

                prev_cmd = "#0021"

                ERR_FLAG = False

            ElseIf strAddr_Mask = "0002" Then

                If prev_cmd <> "#0001" And prev_cmd <> "#0003" _
                    And prev_cmd <> "#0012" And prev_cmd <> "#0021" Then GoTo ERR_RETURN


                ' #0002 appends any buffered side-file text after its own data and then empties
                ' the buffer.
                univcmd_buf(intCnt_x, intCnt_y) = "#0002" & strdata & strCmd_bf

                intCnt_y = intCnt_y + 1

                strCmd_bf = ""
                prev_cmd = "#0002"

                ERR_FLAG = False

            ElseIf strAddr_Mask = "0012" Then

                If prev_cmd <> "#0001" And prev_cmd <> "#0003" _
                    And prev_cmd <> "#0021" Then GoTo ERR_RETURN

                strCmd_bf = open_univ_datafile(strdata, formfeed_mark)

                If strCmd_bf = "" Then GoTo ERR_RETURN

                prev_cmd = "#0012"

                ERR_FLAG = False


            ElseIf strAddr_Mask = "0003" Then

                If (prev_cmd = "#0002" Or prev_cmd = "#0003") = False Then GoTo ERR_RETURN

                ' Example: if the previous row is "#0002" plus 32 characters (length 37), this
                ' data must be 32 characters, because the five-character code is not counted.
                If Len(strdata) Mod 16 <> 0 OrElse Len(strdata) <> Len(univcmd_buf(intCnt_x, intCnt_y - 1)) - 5 Then GoTo ERR_RETURN

                univcmd_buf(intCnt_x, intCnt_y) = "#0003" & strdata

                intCnt_y = intCnt_y + 1

                prev_cmd = "#0003"

                ERR_FLAG = False

            ElseIf strAddr_Mask = "0004" Then

                If prev_cmd <> "#0003" And prev_cmd <> "#0013" And prev_cmd <> "#0021" Then GoTo ERR_RETURN

                ' #0004 closes the block in row 0 and advances the column. intAddrCnt_end keeps
                ' the block's last filled row so that #0005 and #0006 can still be appended to the
                ' closed column.
                univcmd_buf(intCnt_x, 0) = "#0004" & strdata

                intCnt_x = intCnt_x + 1

                intAddrCnt_end = intCnt_y - 1

                intCnt_y = 2

                prev_cmd = "#0004"

                ' ERR_FLAG is set True only by #0004, #0006 and #00FF, and every other command
                ' resets it. The file is therefore accepted only if its last command is one of
                ' these.
                ERR_FLAG = True

            ElseIf strAddr_Mask = "0005" Then

                If prev_cmd <> "#0004" Then GoTo ERR_RETURN

                If Len(strdata) <> 16 Then GoTo ERR_RETURN

                ' #0005 and #0006 each need exactly 16 data characters and go in the next free row
                ' of the column just closed.
                univcmd_buf(intCnt_x - 1, intAddrCnt_end + 1) = "#0005" & strdata

                intAddrCnt_end = intAddrCnt_end + 1
                prev_cmd = "#0005"

                ERR_FLAG = False

            ElseIf strAddr_Mask = "0006" Then

                If prev_cmd <> "#0005" Then GoTo ERR_RETURN

                If Len(strdata) <> 16 Then GoTo ERR_RETURN

                univcmd_buf(intCnt_x - 1, intAddrCnt_end + 1) = "#0006" & strdata

                intAddrCnt_end = intAddrCnt_end + 1
                prev_cmd = "#0006"

                ERR_FLAG = True

            ElseIf strAddr_Mask = "0013" Then

                If prev_cmd <> "#0003" And prev_cmd <> "#0013" And prev_cmd <> "#0021" Then GoTo ERR_RETURN

                If Len(strdata) <> 8 Then GoTo ERR_RETURN

                Dim timeout_data As Short
                ' Characters 3 and 4 of the eight-character data are read as a hex value of at
                ' most 15. The record goes in row 1 of the open block and replaces any earlier
                ' #0013 there.
                timeout_data = Val("&H" & Mid(strdata, 3, 2))

                If timeout_data > 15 Then GoTo ERR_RETURN

                univcmd_buf(intCnt_x, 1) = "#0013" & strdata
                prev_cmd = "#0013"

                ERR_FLAG = False

            ElseIf strAddr_Mask = "00FF" Then

                If prev_cmd <> "#0004" And prev_cmd <> "#0006" Then GoTo ERR_RETURN


                ' #00FF goes in row 0 of the next, unused column, and Stop_FLG then blocks any
                ' later command.
                univcmd_buf(intCnt_x, 0) = "#00FF"

                ERR_FLAG = True

                prev_cmd = "#00FF"

                Stop_FLG = True

            End If


CONT_Readfile:
        Loop

        FileClose(Univcmd_fileno)


        If ERR_FLAG = True Then
            ' The S5 count is compared only when one was given and it is nonzero.
            If intAddrCnt <> intData_cnt And intData_cnt <> 0 Then GoTo ERR_RETURN
            Return ""
        End If
' A file whose last command does not close a block falls through to this format error.
ERR_RETURN:
        FileClose(Univcmd_fileno)
        Return "102:File format error."

ERR_RETURN1:

        FileClose(Univcmd_fileno)

        Return "800:COMMAND FILE CHECK ERROR"
    End Function
    ''' <summary>
    ''' Splits one S-record line into address and data and returns its type digit, 99 for an empty
    ''' line, or -1 for an invalid record. S1, S2 and S3 use 4, 6 and 8 address digits, and the data
    ''' ends before the two checksum characters. Example: "S1070001AABBCCDD" plus a checksum gives
    ''' address "0001" and data "AABBCCDD".
    ''' </summary>
    Private Function get_univ_srec(ByRef strLine As String, _
                                   ByRef strAddr As String, ByRef strdata As String, _
                                   ByRef intcnt As Short) As Short

        On Error GoTo ERR_RETURN

        strAddr = ""
        strdata = ""
        If Len(strLine) = 0 Then Return 99

        If check_srec(strLine) = False Then GoTo ERR_RETURN

        Dim srec_type As String
        srec_type = Mid(strLine, 2, 1)

        Select Case srec_type

            ' S0 headers are accepted but yield no fields.
            Case "0"
            Case "1"
                strAddr = Mid(strLine, 5, 4)
                strdata = Mid(strLine, 9, Len(strLine) - 10)

                intcnt = intcnt + 1
            Case "2"

                strAddr = Mid(strLine, 5, 6)
                strdata = Mid(strLine, 11, Len(strLine) - 12)

                intcnt = intcnt + 1
            Case "3"

                strAddr = Mid(strLine, 5, 8)
                strdata = Mid(strLine, 13, Len(strLine) - 14)

                intcnt = intcnt + 1
            Case "5"

                ' The line length sets the address width: 10, 12 or 14 characters mean 4, 6 or 8
                ' digits.
                If Len(strLine) = 10 Then
                    strAddr = Mid(strLine, 5, 4)
                ElseIf Len(strLine) = 12 Then
                    strAddr = Mid(strLine, 5, 6)
                ElseIf Len(strLine) = 14 Then
                    strAddr = Mid(strLine, 5, 8)
                Else
                    GoTo ERR_RETURN

                End If
            Case "7"

                ' S7, S8 and S9 terminators need the exact length for their address width and an
                ' all-zero address.
                If Len(strLine) <> 14 Then GoTo ERR_RETURN

                If Mid(strLine, 5, 8) <> "00000000" Then GoTo ERR_RETURN

            Case "8"

                If Len(strLine) <> 12 Then GoTo ERR_RETURN

                If Mid(strLine, 5, 6) <> "000000" Then GoTo ERR_RETURN


            Case "9"

                If Len(strLine) <> 10 Then GoTo ERR_RETURN

                If Mid(strLine, 5, 4) <> "0000" Then GoTo ERR_RETURN

            Case Else
                GoTo ERR_RETURN

        End Select

        Return Val(srec_type)
ERR_RETURN:

        get_univ_srec = -1
        Exit Function
    End Function
    ''' <summary>
    ''' Checks a line against the S-record layout: a leading "S", a count in characters 3 and 4, a
    ''' total length of count*2+4, hex digits from character 2 onward, and a valid checksum. A line
    ''' without a leading "S" returns False.
    ''' </summary>
    Private Function check_srec(ByRef strdata As String) As Boolean
        On Error GoTo ERR_RETURN


        If VB.Left(strdata, 1) = "S" Then


            If (Len(strdata) < 10) Then GoTo ERR_RETURN

            Dim rec_num As Short
            rec_num = Val("&H" & Mid(strdata, 3, 2))

            If Len(strdata) <> rec_num * 2 + 4 Then GoTo ERR_RETURN

            Dim i As Short

            For i = 2 To Len(strdata)

                ' Val gives 0 for a non-hex character, so a zero result passes only when the
                ' character really is "0".
                If Val("&H" & Mid(strdata, i, 1)) = 0 And Mid(strdata, i, 1) <> "0" Then GoTo ERR_RETURN
            Next

            Dim checksum As Short
            checksum = 0
            ' The count, address, data and checksum bytes are summed modulo 256 and must total
            ' 255. Example: "S1030000FC" has count 3 and length 10, and 03+00+00+FC = FF.
            For i = 0 To rec_num
                checksum = checksum + Val("&H" & Mid(strdata, i * 2 + 3, 2))
                checksum = checksum Mod 256
            Next


            If checksum <> 255 Then GoTo ERR_RETURN
            Return True

        End If

ERR_RETURN:
        Return False

    End Function
    ''' <summary>
    ''' Joins the folder of strfilepath with a file name hex-encoded in strdata and returns that
    ''' file's lines concatenated without line breaks. It returns "" when the path has no backslash,
    ''' the file is absent, or an error occurs.
    ''' </summary>
    Private Function open_univ_datafile(ByRef strdata As String, ByRef strfilepath As String) As String

        On Error GoTo ERR_RETURN

        Dim strLine As String
        Dim strDir As String
        Dim i As Int16
        Dim Open_fileno As Short

        open_univ_datafile = ""
        strDir = ""

        For i = Len(strfilepath) To 1 Step -1
            If Mid(strfilepath, i, 1) = "\" Then
                strDir = VB.Left(strfilepath, i)
                Exit For
            End If
        Next

        If strDir = "" Then Exit Function


        For i = 0 To Len(strdata) / 2 - 1
            ' Each pair of hex digits becomes one character, so 12 data characters name a
            ' six-character file.
            strDir = strDir & Chr(Val("&H" + Mid(strdata, i * 2 + 1, 2)))
        Next

        If Dir(strDir, FileAttribute.Normal) = "" Then Exit Function
        'FileOpen
        Open_fileno = FreeFile()

        Dim strTemp As String

        strLine = ""


        FileOpen(Open_fileno, strDir, OpenMode.Input)

        Do Until EOF(Open_fileno)

            strTemp = LineInput(Open_fileno)

            strLine = strLine & strTemp


        Loop

        FileClose(Open_fileno)

        Return strLine

ERR_RETURN:
        FileClose(Open_fileno)
        Return ""

    End Function

    ''' <summary>
    ''' Performs a handshake, sends the whole buffer as one message, and returns the reply data, "",
    ''' or an error text that starts with a numeric code.
    ''' </summary>
    Private Function exec_univ_cmd(ByRef univcmd_buf(,) As String) As String 'univcmd_bufのX方向最大は６４、Y方向最大は２５５．

        On Error GoTo ERR_RETURN

        Dim int_x, int_y As Short
        Dim out_data As String
        Dim Buf As String
        Dim Adr_Buf As String
        Dim Temp_Buf As String
        Dim Send_buf As String
        Dim Return_Code As Boolean
        Dim usb_len_w, usb_ret_w As UInteger
        Buf = ""
        out_data = ""
        Send_buf = "V02" & Chr(13) & "V" & Chr(13)

        Call BufferClear(COM_MODE)


        If Reset_ESC() = 0 Then

            Return "110:Can not Connected to AF930. 00"

        End If

        If Command_Send2(Send_buf) <> 0 Then

            If tout_err_msg = "999:Unspported Command." Or InStr(tout_err_msg, "1007") <> 0 Then

                Return "121:Command Not Support"
            Else
                Return tout_err_msg
            End If

        End If


        ' A column with an empty row 0 ends the message. Inside a block, row 0 is sent first, then
        ' row 1, then rows from 2 up to the first empty one.
        Send_buf = ""
        For int_x = 0 To 63
            If univcmd_buf(int_x, 0) = "" Then Exit For
            Send_buf = Send_buf & univcmd_buf(int_x, 0)
            Send_buf = Send_buf & univcmd_buf(int_x, 1)

            For int_y = 2 To 255
                If univcmd_buf(int_x, int_y) = "" Then Exit For
                Send_buf = Send_buf & univcmd_buf(int_x, int_y)
            Next int_y

        Next int_x

        ' The 16-digit hex prefix counts the payload plus the trailing "##". Example: a
        ' 30-character payload gives 32, so the prefix is "0000000000000020".
        Send_buf = VB.Right("0000000000000000" & Hex(Len(Send_buf) + 2), 16) & Send_buf & "##"



        If COM_MODE = 1 Then
            ' Timer1 ticks every minute, with over_min loaded from Time_Out_Set_Dev. The loop ends
            ' when winsock_complete or time_out becomes True while DoEvents runs other events.
            over_min = Time_Out_Set_Dev - 1

            Timer1.Interval = 60000
            time_out = False
            Timer1.Enabled = True


            winsock_complete = False

            WinSock1(socket_no).SendData(Send_buf)

            Do

                If winsock_complete = True Or time_out = True Then Exit Do

                System.Windows.Forms.Application.DoEvents()

            Loop


            Timer1.Enabled = False
            If time_out = True Then
                Return "111:AF930 Time Out 01"
            End If
        Else
            ' The USB timeout is widened to the device minutes for the send and then restored.
            ' Code 536875041 is reported as a timeout and any other nonzero code as an error.
            Call airUSB.USB_SetTimeout((Time_Out_Set_Dev - 1) * 60000, 1)
            usb_ret_w = airUSB.USB_SendData(Send_buf, Len(Send_buf), usb_len_w)
            Call airUSB.USB_SetTimeout(TIME_OUT_SEC, TIME_OUT_SEC / 2)

            If usb_ret_w = 536875041 Then

                Return ("111:AF930 Time Out 01")

            ElseIf usb_ret_w <> 0 Then

                Return ("902:USB Communication Error.")

            End If

        End If


        ' With EVENT_STATUS 91 the reply is not read here: pending socket data is cleared,
        ' IRQ_Flag is set, and "" is returned with Timer1 still running.
        If EVENT_STATUS = 91 Then
            IRQ_Data = ""
            IRQ_Flag = True
            Remote.WinSock1(socket_no).clearArrival()
        End If

        over_min = Time_Out_Set_Dev - 1
        Timer1.Interval = 60000

        time_out = False
        Timer1.Enabled = True

        Temp_Buf = ""

        If EVENT_STATUS = 91 Then

            Return ""

        End If

        Do

            System.Windows.Forms.Application.DoEvents()

            If time_out = True Then
                ' A timeout replaces all collected text with a message that has no "##", so the
                ' message is returned as it is.
                Temp_Buf = "111:AF930 Time Out 01 %"
                Exit Do
            End If

            If COM_MODE = 1 Then
                If Remote.WinSock1(socket_no).BytesReceived > 0 Then
                    WinSock1(socket_no).GetData(Buf, 0, -1)
                    Temp_Buf = Temp_Buf & Buf
                End If
            Else ' USB mode.
                usb_ret_w = airUSB.USB_ReceiveData(Buf, 0, usb_len_w)

                ' Code 536875040 is not an error, but Buf is then not appended.
                If (usb_ret_w <> 0) And (usb_ret_w <> 536875040) Then
                    Return ("902:USB Communication Error.")
                ElseIf usb_ret_w = 0 Then
                    Temp_Buf = Temp_Buf & Buf
                End If
            End If


            System.Windows.Forms.Application.DoEvents()

            ' Reading stops at the first "[C]", "%" or "[D]", and "@" is sent back.
            If InStr(Temp_Buf, "[C]") <> 0 Or InStr(Temp_Buf, "%") <> 0 Or InStr(Temp_Buf, "[D]") <> 0 Then
                Return_Code = Send(COM_MODE, "@")
                Exit Do
            End If

        Loop

        If InStr(Temp_Buf, "[D]") <> 0 Then
            Dummy_Cmd_Flag = True
        End If


        Timer1.Enabled = False

        ' Text before "##" is logged under a comment line naming the command file. Text between
        ' "##" and "%" becomes the result. Example: "LOG##OK%" logs "LOG" and returns "OK";
        ' without a "%" the result is "".
        If InStr(Temp_Buf, "##") <> 0 Then

            Adr_Buf = VB.Left(Temp_Buf, InStr(Temp_Buf, "##") - 1)

            If InStr(Temp_Buf, "%") <> 0 Then
                out_data = Mid(Temp_Buf, InStr(Temp_Buf, "##") + 2, InStr(Temp_Buf, "%") - InStr(Temp_Buf, "##") - 2)
            End If

            Adr_Buf = "/*" + univcmd_file(Univcmdfile_Cnt) & "*/" & Chr(13) & Chr(10) & Adr_Buf

            If make_log_file(Adr_Buf) = False Then Return "802:LOG FILE ERROR"

        Else


            Return Temp_Buf


        End If


        Return out_data

ERR_RETURN:
        Return "801:UNIV COMMAND EXEC ERROR"
    End Function

    ''' <summary>
    ''' Appends strdata to the file named by Univcmd_Log. Print adds no line break, and any error
    ''' returns False.
    ''' </summary>
    Private Function make_log_file(ByRef strdata As String) As Boolean
        On Error GoTo ERR_RETURN
        Dim filenum As Short
        filenum = FreeFile()
        FileOpen(filenum, Univcmd_Log, OpenMode.Append)
        Print(filenum, strdata)

        FileClose(filenum)
        Return True

ERR_RETURN:
        FileClose(filenum)
        Return False

    End Function
    ''' <summary>
    ''' Validates a log path and deletes any existing file there. The path needs a backslash, must
    ''' pass check_pathname, and must have an existing folder without "\\". An existing file there
    ''' must be neither read-only nor hidden.
    ''' </summary>
    Private Function check_log_file(ByRef strLog As String) As Boolean
        On Error GoTo ERR_RETURN


        Dim lPos As Short
        Dim strDir As String
        strDir = ""
        Dim f_attr As Short

        If InStr(strLog, "\") = False Then GoTo ERR_RETURN

        'ファイル名判定
        If check_pathname(strLog) = False Then GoTo ERR_RETURN


        For lPos = Len(strLog) To 1 Step -1
            If Mid(strLog, lPos, 1) = "\" Then
                strDir = VB.Left(strLog, lPos)
                Exit For
            End If
        Next lPos

        If InStr(strDir, "\\") <> 0 Then GoTo ERR_RETURN

        If Dir(strDir, FileAttribute.Directory) = "" Then GoTo ERR_RETURN


        ' The ReadOnly and Hidden flags let Dir find such files, so the attribute test below can
        ' reject them.
        If Dir(strLog, FileAttribute.ReadOnly Or FileAttribute.Hidden) <> "" Then
            'file exist
            f_attr = GetAttr(strLog)

            If (f_attr And FileAttribute.ReadOnly) <> 0 OrElse (f_attr And FileAttribute.Hidden) <> 0 Then GoTo ERR_RETURN
            Kill(strLog)


        End If


        Return True
ERR_RETURN:
        Return False


    End Function

End Class
