' Talks to the AF930 over the serial link in COM_MODE to list folders and files and to read one
' C70 reply. A listing is a sequence of calls: func_c00_start opens it, func_c00_dir (or
' func_c00_continue) sends a path and parses the reply into func_c00_fold and func_c00_file, and
' func_c00_end closes it. Each reply is read in a DoEvents loop that Remote.Timer1 bounds through
' the shared over_min and time_out values. Errors go to command_err when command_mode > 0 and to a
' message box otherwise, and tout_err_msg holds the timeout text.
Imports System.Windows.Forms
Module TI_Func
    ''' <summary>
    ''' Filled only by func_c70_area: the collected reply without its last three characters.
    ''' </summary>
    Public func_c70_rmsg As String
    ''' <summary>
    ''' Indexes 0 to 2048 exist, but func_c00_dir stores at most 2048 names, at 0 to 2047, and
    ''' clears the whole array before each parse.
    ''' </summary>
    Public func_c00_fold(2048) As String
    Public func_c00_file(2048) As String
    ''' <summary>
    ''' Opens a listing session. Returns True only when Command_Send2 returns 0; any other result or
    ''' a runtime error ends in err_rtn.
    ''' </summary>
    Public Function func_c00_start() As Boolean

        Dim i As Short
        func_c00_start = False

        ' Any runtime error after this point also ends in the reporting code at err_rtn, with the
        ' result still False.
        On Error GoTo err_rtn

        Send_Str = "UC00" & CR & "U" & CR

        ' On a nonzero result there is no GoTo: execution simply runs on into err_rtn after the
        ' reset.
        If Remote.Command_Send2(Send_Str) <> 0 Then
            Remote.Reset_ESC()
        Else
            func_c00_start = True
            Exit Function
        End If
err_rtn:

        ' The default text is used only when tout_err_msg is empty, so a message already stored
        ' there is reported as it stands.
        If tout_err_msg = "" Then
            tout_err_msg = "111:AF930 Time Out 01"
        End If

        ' In command mode the text is left in command_err for the caller instead of being shown,
        ' and the function still returns False.
        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            i = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
        End If

    End Function
    ''' <summary>
    ''' Sends full_path plus CR and parses the reply into func_c00_fold and func_c00_file, returning
    ''' True only after a full parse. It expects a session opened with func_c00_start, and
    ''' BufferClear runs first so that old bytes cannot be mistaken for this reply.
    ''' </summary>
    Public Function func_c00_dir(ByRef full_path As String) As Boolean
        Dim receive_str As String
        Dim receive_buf As String
        Dim f_count As Short
        Dim l4_count As Short
        Dim rtn_true As Boolean
        Dim i As Integer

        func_c00_dir = False
        receive_buf = ""

        Call BufferClear(COM_MODE)

        If Send(COM_MODE, full_path & CR) = False Then
            Remote.Reset_ESC()
            GoTo err_rtn
        End If

        ' The first two characters of the reply must be CR LF. They are dropped, and whatever
        ' followed them in the same read becomes the start of receive_str.
        If Receive(COM_MODE, 2, receive_buf) = True Then

            If Microsoft.VisualBasic.Left(receive_buf, 2) <> CR & LF Then
                Remote.Reset_ESC()
                GoTo err_rtn
            Else
                receive_str = Microsoft.VisualBasic.Right(receive_buf, Len(receive_buf) - 2)
            End If
        Else
            Remote.Reset_ESC()
            GoTo err_rtn
        End If


        ' Each chunk received re-arms Timer1 with these same values, so the wait limit applies to
        ' a gap between chunks rather than to the whole reply.
        over_min = Time_Out_Set_Fun - 1
        Remote.Timer1.Interval = 60000
        time_out = False
        Remote.Timer1.Enabled = True


        Do
            System.Windows.Forms.Application.DoEvents()

            ' The "]" test also matches "[C]" and "[D]", so any bracketed status ends collection,
            ' while "%" ends it as an error reply.
            If InStr(receive_str, "]") Or InStr(receive_str, "%") Or time_out Then
                Remote.Timer1.Enabled = False
                Exit Do
            End If
            If Receive(COM_MODE, 0, receive_buf) Then
                Remote.Timer1.Enabled = False
                receive_str = receive_str & receive_buf
                over_min = Time_Out_Set_Fun - 1
                Remote.Timer1.Interval = 60000
                time_out = False
                Remote.Timer1.Enabled = True
            End If
        Loop
        Remote.Timer1.Enabled = False

        ' The "@" acknowledgement goes out after "[C]", "[D]" or "%", and its send result is not
        ' checked.
        If Not InStr(receive_str, "[C]") = 0 Or Not InStr(receive_str, "%") = 0 Or Not InStr(receive_str, "[D]") = 0 Then
            rtn_true = Send(COM_MODE, "@")
        End If

        If InStr(receive_str, "[D]") Then Dummy_Cmd_Flag = True

        ' A timeout only sets the message here and then falls through to err_rtn, so the result
        ' stays False.
        If time_out = True Then
            tout_err_msg = "111:AF930 Time Out 01"
        Else

            ' The error text is everything before the first "%". For example, "E01 NO PATH%" gives
            ' "E01 NO PATH".
            If InStr(receive_str, "%") Then

                If command_mode > 0 Then
                    command_err = Microsoft.VisualBasic.Left(receive_str, InStr(receive_str, "%") - 1)
                Else
                    Beep()
                    i = MsgBox(Microsoft.VisualBasic.Left(receive_str, InStr(receive_str, "%") - 1), MsgBoxStyle.Critical, "AF930 ERR")
                End If
                Remote.Reset_ESC()
                Exit Function
            Else

                ' The last five characters of the collected reply are cut off before parsing, so
                ' they never become an entry.
                receive_str = Microsoft.VisualBasic.Left(receive_str, Len(receive_str) - 5)

                Dim temp_s1, temp_str As String

                f_count = 0
                l4_count = 0

                Array.Clear(func_c00_fold, 0, func_c00_fold.Length)
                Array.Clear(func_c00_file, 0, func_c00_file.Length)

                ' Each line's first character is a type marker and the rest of that line is the
                ' name. A final line without CR LF is taken whole. For example, "+ABC" CR LF "-X1"
                ' gives fold(0) = "ABC" and file(0) = "X1".
                Do
                    If receive_str = "" Then
                        Exit Do
                    End If

                    temp_s1 = Microsoft.VisualBasic.Left(receive_str, 1)
                    receive_str = Microsoft.VisualBasic.Right(receive_str, Len(receive_str) - 1)

                    If InStr(receive_str, CR & LF) = 0 Then
                        temp_str = receive_str
                        receive_str = ""
                    Else
                        temp_str = Microsoft.VisualBasic.Left(receive_str, InStr(receive_str, CR & LF) - 1)
                        receive_str = Microsoft.VisualBasic.Right(receive_str, Len(receive_str) - Len(temp_str) - 2)
                    End If


                    ' A "+" line is a folder unless its name is exactly "LOG", which is skipped. A
                    ' line with any other marker is a file.
                    If temp_s1 = "+" Then

                        If temp_str <> "LOG" Then
                            ' The limit is checked before storing, so a 2049th folder aborts the
                            ' whole listing with False, even though the entries already stored
                            ' stay in the array.
                            If f_count >= 2048 Then
                                If command_mode > 0 Then
                                    command_err = "204:YIM Folder Full"
                                Else
                                    MsgBox("204:YIM Folder Full", MsgBoxStyle.Critical, "AF930 ERROR")
                                End If
                                Remote.Reset_ESC()
                                Return False
                            End If

                            ' The element was cleared above, so this concatenation leaves just the
                            ' upper-cased name.
                            func_c00_fold(f_count) = func_c00_fold(f_count) & UCase(temp_str)
                            f_count = f_count + 1

                        End If
                    Else
                        ' The limit is the same for files either way. Only the error text differs:
                        ' 205 when listing the root ":\", and 206 for any other path.
                        If full_path = ":\" Then
                            If l4_count >= 2048 Then
                                If command_mode > 0 Then
                                    command_err = "205:Control File Full"
                                Else
                                    MsgBox("205:Control File Full", MsgBoxStyle.Critical, "AF930 ERROR")
                                End If
                                Remote.Reset_ESC()
                                Return False
                            End If
                        Else
                            If l4_count >= 2048 Then
                                If command_mode > 0 Then
                                    command_err = "206:Current Module File Full"
                                Else
                                    MsgBox("206:Current Module File Full", MsgBoxStyle.Critical, "AF930 ERROR")
                                End If
                                Remote.Reset_ESC()
                                Return False
                            End If
                        End If

                        func_c00_file(l4_count) = func_c00_file(l4_count) & UCase(temp_str)
                        l4_count = l4_count + 1
                    End If
                Loop

                Return True
            End If
        End If
err_rtn:

        If tout_err_msg = "" Then
            tout_err_msg = "111:AF930 Time Out 01"
        End If

        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            i = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
        End If

    End Function

    ''' <summary>
    ''' Sends "+" and then runs func_c00_dir with the same path. That call sends the path again and
    ''' replaces both arrays with the new reply, so earlier entries are not kept.
    ''' </summary>
    Public Function func_c00_continue(ByRef full_path As String) As Boolean
        Dim i As Integer
        func_c00_continue = False

        If Send(COM_MODE, "+") = False Then
            Remote.Reset_ESC()
            GoTo err_rtn
        End If

        func_c00_continue = func_c00_dir(full_path)
        Exit Function

err_rtn:

        If tout_err_msg = "" Then
            tout_err_msg = "111:AF930 Time Out 01"
        End If

        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            i = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
        End If

    End Function

    ''' <summary>
    ''' Sends "-" and waits for a reply with the same loop and timer rules as func_c00_dir. It
    ''' returns True only when the reply arrives before the timeout and contains no "%". The listing
    ''' arrays are not touched.
    ''' </summary>
    Public Function func_c00_end() As Boolean
        Dim receive_str As String
        Dim temp_str As String
        Dim i As Integer
        Dim temp_int As Boolean
        func_c00_end = False
        receive_str = ""

        If Send(COM_MODE, "-") = False Then
            Remote.Reset_ESC()
            GoTo err_rtn
        End If

        over_min = Time_Out_Set_Fun - 1
        Remote.Timer1.Interval = 60000
        time_out = False
        Remote.Timer1.Enabled = True

        temp_str = ""
        Do
            System.Windows.Forms.Application.DoEvents()
            If InStr(temp_str, "]") Or InStr(temp_str, "%") Or time_out Then
                Remote.Timer1.Enabled = False
                Exit Do
            End If

            If Receive(COM_MODE, 0, receive_str) = True Then
                Remote.Timer1.Enabled = False
                temp_str = temp_str & receive_str
                over_min = Time_Out_Set_Fun - 1
                Remote.Timer1.Interval = 60000
                time_out = False
                Remote.Timer1.Enabled = True
            End If

        Loop
        Remote.Timer1.Enabled = False

        If Not InStr(temp_str, "[C]") = 0 Or Not InStr(temp_str, "%") = 0 Or Not InStr(temp_str, "[D]") = 0 Then
            temp_int = Send(COM_MODE, "@")
        End If

        If InStr(temp_str, "[D]") Then Dummy_Cmd_Flag = True

        If time_out = True Then
            tout_err_msg = "111:AF930 Time Out 01"
        Else

            If InStr(temp_str, "%") Then
                If command_mode > 0 Then
                    command_err = Microsoft.VisualBasic.Left(temp_str, InStr(temp_str, "%") - 1)
                Else
                    Beep()
                    i = MsgBox(Microsoft.VisualBasic.Left(temp_str, InStr(temp_str, "%") - 1), MsgBoxStyle.Critical, "AF930 ERR")
                End If

                Remote.Reset_ESC()
                Exit Function
            Else
                func_c00_end = True
                Exit Function
            End If
        End If

err_rtn:

        If tout_err_msg = "" Then
            tout_err_msg = "111:AF930 Time Out 01"
        End If

        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            i = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
        End If

    End Function
    ''' <summary>
    ''' Sends the C70 request through Command_Send2 as func_c00_start does, then collects the reply
    ''' itself. On success it keeps the text in func_c70_rmsg.
    ''' </summary>
    Public Function func_c70_area() As Boolean
        Dim receive_str As String
        Dim temp_str As String
        Dim i As Short
        Dim temp_int As Boolean
        func_c70_area = False
        receive_str = ""

        On Error GoTo err_rtn

        Send_Str = "UC70" & CR & "U" & CR
        If Remote.Command_Send2(Send_Str) <> 0 Then
            Remote.Reset_ESC()
            GoTo err_rtn
        End If

        over_min = Time_Out_Set_Fun - 1
        Remote.Timer1.Interval = 60000
        time_out = False
        Remote.Timer1.Enabled = True

        temp_str = ""
        Do
            System.Windows.Forms.Application.DoEvents()
            If InStr(temp_str, "]") Or InStr(temp_str, "%") Or time_out Then
                Remote.Timer1.Enabled = False
                Exit Do
            End If

            If Receive(COM_MODE, 0, receive_str) = True Then
                Remote.Timer1.Enabled = False
                temp_str = temp_str & receive_str
                over_min = Time_Out_Set_Fun - 1
                Remote.Timer1.Interval = 60000
                time_out = False
                Remote.Timer1.Enabled = True
            End If

        Loop
        Remote.Timer1.Enabled = False

        If Not InStr(temp_str, "[C]") = 0 Or Not InStr(temp_str, "%") = 0 Or Not InStr(temp_str, "[D]") = 0 Then
            temp_int = Send(COM_MODE, "@")
        End If

        If InStr(temp_str, "[D]") Then Dummy_Cmd_Flag = True

        If time_out = True Then
            tout_err_msg = "111:AF930 Time Out 01"
        Else

            If InStr(temp_str, "%") Then
                If command_mode > 0 Then
                    command_err = Microsoft.VisualBasic.Left(temp_str, InStr(temp_str, "%") - 1)
                Else
                    Beep()
                    i = MsgBox(Microsoft.VisualBasic.Left(temp_str, InStr(temp_str, "%") - 1), MsgBoxStyle.Critical, "AF930 ERR")
                End If

                Remote.Reset_ESC()
                Exit Function
            Else
                ' The last three characters are dropped. For example, a collected "AREA1[C]"
                ' becomes "AREA1".
                func_c70_rmsg = Microsoft.VisualBasic.Left(temp_str, Len(temp_str) - 3)
                Return True
            End If
        End If

err_rtn:
        If tout_err_msg = "" Then
            tout_err_msg = "111:AF930 Time Out 01"
        End If

        ' In command mode it exits before the message box, which has the same effect as the
        ' If/Else used by the other functions.
        If command_mode > 0 Then
            command_err = tout_err_msg
            Exit Function
        End If

        i = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
    End Function

End Module
