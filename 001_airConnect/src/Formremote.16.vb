' Runs command exchanges with the connected unit over the channel chosen by COM_MODE, and shows
' the results in this form and its dialogs. new_univ_cmd_exec_END handles the reply to one queued
' universal-command file: it logs the reply, then either runs the next file or finishes by
' resetting the channel and restoring univ_cmd. func_97 requests a file listing and parses it into
' a list box, an array and the tree view. Other members resize the file dialogs, open them, purge
' logs, read the hardware serial, keep most-recent-first address and memo lists, poll sockets and
' pad CAN id text. command_mode is the shared guard: 0 means idle, -1 means a modal dialog is
' open, and a value above 0 makes errors go into command_err instead of message boxes.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class formRemote
	Inherits System.Windows.Forms.Form

    Public Sub new_univ_cmd_exec_END()
        Dim Msgflg As Boolean
        Dim Msg_Flg As Short
        Dim Msgboxsts As Integer
        Dim log_data As String
        Dim Fname As String
        Dim logstr, Msgstr As String
        Dim In_Log_Data(63, 255) As String

        On Error GoTo News_Exection_END_ERR
        Msg_Flg = 0
        ' IRQ_Data is cleared at once, so a later pass does not see this reply again.
        Msgstr = IRQ_Data
        IRQ_Data = ""
        Msgflg = Send(COM_MODE, "@")
        ' A "[D]" marker sets Dummy_Cmd_Flag. Nothing in this routine clears it.
        If InStr(Msgstr, "[D]") <> 0 Then
            'Dummy command ********************************
            Dummy_Cmd_Flag = True
            '**********************************************


        End If
        If InStr(Msgstr, "[C]") <> 0 Or InStr(Msgstr, "[D]") <> 0 Then

        End If


        ' The text before "##" is the log output of the file just run. It is written under a
        ' header line that names that file.
        If InStr(Msgstr, "##") Then
            Fname = Strings.Left(Msgstr, InStr(Msgstr, "##") - 1)
            log_data = get_file_name(univcmd_file(Univcmdfile_Cnt - 1))
            Fname = "/*" & univcmd_file(Univcmdfile_Cnt - 1) & "*/" & vbCrLf & Fname
            Msgflg = make_log_file(Fname)
            If Msgflg = False Then
                Msgstr = "802:LOG FILE ERROR %"
                Msg_Flg = 1

                GoTo Log_Msg_Disp

            End If
            ' If the reply has no "%" after the log text, the step succeeded and execution moves
            ' on to the next file.
            If InStr(Msgstr, "%") = 0 Then

                GoTo Exec_CMD

            End If
            ' Keeps only the text between "##" and "%", then adds " %". The display step drops
            ' that final character again.
            Msgstr = Mid(Msgstr, InStr(Msgstr, "##") + 2, InStr(Msgstr, "%") - InStr(Msgstr, "##") - 2) & " %"
            Msg_Flg = 1
            GoTo Log_Msg_Disp


        End If
        ' A "%" with no "##" leaves the whole reply as the message. Its last character is removed
        ' when it is displayed.
        If InStr(Msgstr, "%") Then

            Msg_Flg = 1
            GoTo Log_Msg_Disp

        End If


Exec_CMD:

        ' The limit of 16 and an empty name both end the queue. Only a valid slot with a file name
        ' is loaded and run.
        If Univcmdfile_Cnt <> 16 AndAlso univcmd_file(Univcmdfile_Cnt) <> "" Then
            ' Clears the 64 by 256 buffer so entries from the previous file cannot carry over into
            ' this one.
            System.Array.Clear(In_Log_Data, 0, In_Log_Data.Length)

            ' A non-empty return from get_univ_cmd or exec_univ_cmd is error text. An empty return
            ' means the step is in progress.
            logstr = get_univ_cmd(In_Log_Data)

            If logstr <> "" Then
                Msg_Flg = 1
                Msgstr = logstr & " %"
            Else
                logstr = exec_univ_cmd(In_Log_Data)
                If logstr <> "" Then
                    Msg_Flg = 1
                    Msgstr = logstr & " %"
                Else
                    ' On success, the counter moves to the next slot and the routine returns.
                    ' univ_cmd stays disabled and EVENT_STATUS is left as it was.
                    Univcmdfile_Cnt = Univcmdfile_Cnt + 1
                    Exit Sub
                End If
            End If

        Else

            ' The queue is finished with no error. The channel is flushed and the routine falls
            ' through to the common completion code with Msg_Flg still 0.
            Reset_ESC() ' ESC C Flush

        End If


Log_Msg_Disp:

        ' Every error path arrives here with Msgstr ending in "%". command_err gets the text
        ' without that last character.
        If Msg_Flg Then
            command_err = Strings.Left(Msgstr, Len(Msgstr) - 1)
            If command_mode = 0 Then
                Msgboxsts = MsgBox(command_err, MsgBoxStyle.Critical, "AF930 Error")
            End If

            Reset_ESC() ' ESC C Flush
            ' The pause comes before BufferClear, so bytes still arriving are discarded along with
            ' the rest of the buffer.
            Sleep(500)
            BufferClear(COM_MODE)
            UNIV_opt1 = ""
            UNIV_opt2 = ""
        End If

        ' The result is reported as 255 when a command_mode above 0 drove the run, and 0
        ' otherwise. command_mode is then reset to idle.
        If command_mode > 0 Then
            EVENT_STATUS = 255
        Else
            EVENT_STATUS = 0
        End If

        command_mode = 0
        univ_cmd.Text1.Enabled = True
        univ_cmd.Text2.Enabled = True
        univ_cmd.Text3.Enabled = True
        univ_cmd.Text4.Enabled = True
        univ_cmd.exec.Enabled = True

        univ_cmd.cancel.Enabled = True
        univ_cmd.Cursor = Cursors.Default
        univ_cmd.Hide()
        Exit Sub

' Any runtime error in the routine becomes error 801 and uses the same display and cleanup path.
News_Exection_END_ERR:

        Msgstr = "801:UNIV COMMAND EXEC ERROR %"
        Msg_Flg = 1
        GoTo Log_Msg_Disp
    End Sub
    ''' <summary>
    ''' SI_exec_flg picks both the request and the target. When set, results go to R_list, rtfile
    ''' and the tree's root node. Otherwise they go to PC_file, pcfile and the selected node. The
    ''' function returns True only after a list has been filled. It returns False on an empty reply,
    ''' a "%" reply, a failed list helper, a runtime error, or an overflow when command_mode is
    ''' above 0.
    ''' </summary>
    Public Function func_97() As Boolean
        'File List including folder view
        Dim tmp, FileResultTmp As String
        Dim start, fin, Result_Cnt As Integer


        Dim Targe_func_97 As String
        Dim del_cnt As Integer


        On Error GoTo ERR
        If SI_exec_flg = True Then
            Targe_func_97 = "U972"
        Else
            Targe_func_97 = "U971"
        End If
        FileResultTmp = Command_Send(Targe_func_97 & vbCr & "U" & vbCr)
        If FileResultTmp = "" Then
        Else

            ' A reply with no "%" counts as success. An empty reply or a "%" reply falls through
            ' to the ERR label and returns False.
            If InStr(FileResultTmp, "%") = 0 Then

OKEND97:
                If SI_exec_flg = False Then

                    PC_file.Items.Clear()
                    System.Array.Clear(pcfile, 0, pcfile.Length)
                    frmTreeView.NodeClear(frmTreeView.SelectedNode, 9)
                    ' The reply's first 255 characters, trimmed, go into both C_file and
                    ' C_File_TargetAction.
                    C_file.Text = Trim(Strings.Left(FileResultTmp, 255))
                    C_File_TargetAction.Text = C_file.Text

                    ' With FileFolder_List_Flag set, Get_CurrentFile_List fills pcfile. The list
                    ' box then copies entries until the first empty one, or until 2048 entries
                    ' have been copied.
                    If FileFolder_List_Flag Then
                        If Get_CurrentFile_List(FileResultTmp) = False Then
                            Return False
                        End If
                        del_cnt = 0
                        While True
                            If pcfile(del_cnt) = "" Then
                                Exit While
                            Else
                                PC_file.Items.Add(pcfile(del_cnt))
                                del_cnt += 1
                            End If
                            If del_cnt > 2047 Then
                                Exit While
                            End If

                        End While
                    Else
                        ' The start marker is 17 characters long, so adding 19 skips the marker
                        ' and two more characters. Each record is 32 characters followed by 2
                        ' more, so records are 34 apart. When LnOnFlag is nonzero, records are 255
                        ' characters and 257 apart.
                        start = InStr(FileResultTmp, "/YIM-FILE-LIST S/") + 19
                        fin = InStr(FileResultTmp, "/YIM-FILE-LIST E/")
                        tmp = Mid(FileResultTmp, start, fin - start)
                        Result_Cnt = 1
                        del_cnt = 0
                        While True
                            ' Worked example: with fin - start = 68 and short records, Result_Cnt
                            ' takes the values 1 and 35. At 69 the test start + 69 >= fin stops
                            ' the loop, so exactly two records are read.
                            If start + Result_Cnt >= fin Then
                                Exit While
                            Else
                                ' Past 2048 entries, automated mode records error 206 in
                                ' FileFolder_Full and fails. Interactive mode shows the warning
                                ' and keeps reading.
                                If del_cnt >= 2048 Then
                                    If command_mode > 0 Then
                                        FileFolder_Full = "206:Current Module File Full"
                                        Return False
                                    Else
                                        MsgBox("206:Current Module File Full." & vbCrLf & "Some Files are not Displayed." & vbCrLf & "Please Purge some Files", MsgBoxStyle.Critical, "File List")
                                    End If
                                End If

                                If LnOnFlag = 0 Then
                                    PC_file.Items.Add(Trim(Mid(tmp, Result_Cnt, 32)))
                                    pcfile(del_cnt) = Trim(Mid(tmp, Result_Cnt, 32))
                                Else
                                    PC_file.Items.Add(Trim(Mid(tmp, Result_Cnt, 255)))
                                    pcfile(del_cnt) = Trim(Mid(tmp, Result_Cnt, 255))
                                End If
                            End If

                            If LnOnFlag = 0 Then
                                Result_Cnt = Result_Cnt + 34
                            Else
                                Result_Cnt = Result_Cnt + 257
                            End If

                            del_cnt = del_cnt + 1
                        End While

                    End If

                    ' The tree view gets one node per entry in the list box, under the node that
                    ' was cleared earlier.
                    For del_cnt = 0 To PC_file.Items.Count - 1

                        frmTreeView.FileAdd(frmTreeView.SelectedNode, Compatibility.VB6.GetItemString(PC_file, del_cnt))

                    Next del_cnt
Goto_0bjExec0k:
                Else
                    R_list.Items.Clear()
                    System.Array.Clear(rtfile, 0, rtfile.Length)
                    If command_mode > 0 Then
                        ' In automated mode the root node is selected first, so the root is the
                        ' node that gets cleared.
                        frmTreeView.SelectedNode = frmTreeView.RootNode
                    End If
                    frmTreeView.NodeClear(frmTreeView.SelectedNode, 2)
                    If FileFolder_List_Flag Then
                        If Get_RootFile_List(FileResultTmp) = False Then
                            Return False
                        End If
                        del_cnt = 0
                        While True
                            If rtfile(del_cnt) = "" Then
                                Exit While
                            Else
                                R_list.Items.Add(rtfile(del_cnt))
                                del_cnt += 1
                            End If
                            If del_cnt > 2047 Then
                                Exit While
                            End If

                        End While
                    Else


                        ' This start marker is 18 characters long, so adding 20 again skips two
                        ' characters past it. The record widths and steps match those of the
                        ' current-module list.
                        start = InStr(FileResultTmp, "/ROOT-FILE-LIST S/") + 20
                        fin = InStr(FileResultTmp, "/ROOT-FILE-LIST E/")
                        tmp = Mid(FileResultTmp, start, fin - start)
                        Result_Cnt = 1
                        del_cnt = 0
                        While True
                            If start + Result_Cnt >= fin Then
                                Exit While
                            Else
                                ' The overflow rule matches the current-module list but uses code
                                ' 205.
                                If del_cnt >= 2048 Then

                                    If command_mode > 0 Then
                                        FileFolder_Full = "205:Control File Full"
                                        Return False
                                    Else
                                        MsgBox("205:Control File Full." & vbCrLf & "Some Files are not Displayed." & vbCrLf & "Please Purge some Files.", MsgBoxStyle.Critical, "File List")
                                    End If
                                End If

                                If LnOnFlag = 0 Then
                                    R_list.Items.Add(Trim(Mid(tmp, Result_Cnt, 32)))
                                    rtfile(del_cnt) = Trim(Mid(tmp, Result_Cnt, 32))
                                    Result_Cnt = Result_Cnt + 34
                                Else
                                    R_list.Items.Add(Trim(Mid(tmp, Result_Cnt, 255)))
                                    rtfile(del_cnt) = Trim(Mid(tmp, Result_Cnt, 255))
                                    Result_Cnt = Result_Cnt + 257
                                End If

                            End If

                            del_cnt = del_cnt + 1
                        End While

                    End If

                    ' The root node is filled only for an interactive run, or when command_disp
                    ' asks for display.
                    If command_mode <= 0 Or command_disp Then

                        For del_cnt = 0 To R_list.Items.Count - 1

                            frmTreeView.FileAdd(frmTreeView.RootNode, Compatibility.VB6.GetItemString(R_list, del_cnt))

                        Next del_cnt

                    End If
                End If
                Return True

            Else

Goto_Err98:
            End If
        End If
ERR:
        Return False
    End Function


    ''' <summary>
    ''' Enlarges formFile and moves its controls down so frmLoadArea shows above them. The Top
    ''' values use the same user scale as LoadArea_Hide, so calling the two in turn swaps between
    ''' the layouts. The option that starts checked follows SI_exec_flg.
    ''' </summary>
    Public Sub LoadArea_Show()
        File.Height = VB6.TwipsToPixelsY(4750)
        File.File_RW.Top = VB6.ToPixelsUserY(3720, 0, 3780, 252)
        File.CANCEL.Top = VB6.ToPixelsUserY(3720, 0, 3780, 252)
        File.Text1.Top = VB6.ToPixelsUserY(3240, 0, 3780, 252)
        File.Text2.Top = VB6.ToPixelsUserY(3720, 0, 3780, 252)
        File.Label1.Top = VB6.ToPixelsUserY(3330, 0, 3780, 252)
        File.Label2.Top = VB6.ToPixelsUserY(3820, 0, 3780, 252)
        File.frmLoadArea.Visible = True
        File.frmLoadArea.Top = VB6.ToPixelsUserY(2520, 0, 3780, 252)

        If SI_exec_flg Then
            File.optLoadArea.Item(1).Checked = True
        Else
            File.optLoadArea.Item(0).Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Shrinks formFile back and moves the controls up into the space that frmLoadArea leaves free.
    ''' </summary>
    Public Sub LoadArea_Hide()
        File.Height = VB6.TwipsToPixelsY(4155)
        File.File_RW.Top = VB6.ToPixelsUserY(3150, 0, 3780, 252)
        File.CANCEL.Top = VB6.ToPixelsUserY(3150, 0, 3780, 252)
        File.Text1.Top = VB6.ToPixelsUserY(2640, 0, 3780, 252)
        File.Text2.Top = VB6.ToPixelsUserY(3150, 0, 3780, 252)
        File.Label1.Top = VB6.ToPixelsUserY(2640, 0, 3780, 252)
        File.Label2.Top = VB6.ToPixelsUserY(3165, 0, 3780, 252)
        File.frmLoadArea.Visible = False
    End Sub


    ''' <summary>
    ''' Does the same job as LoadArea_Show for formAF200File and fraSaveArea, but works in plain
    ''' twips.
    ''' </summary>
    Public Sub SaveArea_Show()
        AF200File.Height = VB6.TwipsToPixelsY(5055)
        AF200File.Label1.Top = VB6.TwipsToPixelsY(3400)
        AF200File.Text1.Top = VB6.TwipsToPixelsY(3360)
        AF200File.File_RW.Top = VB6.TwipsToPixelsY(3960)
        AF200File.CANCEL.Top = VB6.TwipsToPixelsY(3960)

        AF200File.fraSaveArea.Visible = True
        AF200File.fraSaveArea.Top = VB6.TwipsToPixelsY(2520)
        If SI_exec_flg Then
            AF200File.optSaveArea.Item(1).Checked = True
        Else
            AF200File.optSaveArea.Item(0).Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Brings formAF200File back to its compact height and hides fraSaveArea.
    ''' </summary>
    Public Sub SaveArea_Hide()
        AF200File.Height = VB6.TwipsToPixelsY(4140)
        AF200File.Label1.Top = VB6.TwipsToPixelsY(2700)
        AF200File.Text1.Top = VB6.TwipsToPixelsY(2640)
        AF200File.File_RW.Top = VB6.TwipsToPixelsY(3120)
        AF200File.CANCEL.Top = VB6.TwipsToPixelsY(3120)
        AF200File.fraSaveArea.Visible = False
    End Sub


    ''' <summary>
    ''' Shortens both timers and the USB timeouts to 800 and 1000 ms for the length of one short
    ''' exchange. The exchange clears the buffer, sends a single control character and reads one
    ''' byte. Timers and timeouts are then restored from TIME_OUT_SEC, with Timer2 at half of it.
    ''' Errors are ignored throughout.
    ''' </summary>
    Public Sub Dummy_Cmd()
        Dim tmp As String
        Timer2.Interval = 1000 'msec
        Timer3.Interval = 800

        airUSB.USB_SetTimeout(800, 1000)
        On Error Resume Next
        BufferClear(COM_MODE)
        tmp = ""
        Send(COM_MODE, Chr(24))
        System.Windows.Forms.Application.DoEvents()
        Receive(COM_MODE, 1, tmp)
        Timer2.Interval = TIME_OUT_SEC / 2 'msec
        Timer3.Interval = TIME_OUT_SEC
        airUSB.USB_SetTimeout(TIME_OUT_SEC, CInt(TIME_OUT_SEC / 2))

    End Sub


    ''' <summary>
    ''' Refuses to start while any command is running, or while iEDIT shows edits that have not been
    ''' sent. While the modal formFile dialog runs, command_mode is -1 and File_ACT tells the dialog
    ''' which action to perform.
    ''' </summary>
    Public Sub Load_YIM_Button()
        Dim tmp As Short


        If command_mode Then
            tmp = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = False Then
            command_mode = -1
            File_ACT = "FUNC B7"
            File = New formFile
            File.ShowDialog()
            command_mode = 0
        Else

            tmp = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")

        End If


    End Sub

    ''' <summary>
    ''' Same guards and command_mode handling as Load_YIM_Button, but it opens formAF200File with
    ''' the save action.
    ''' </summary>
    Public Sub Save_YIM_Button()
        Dim tmp As Short

        If command_mode Then
            tmp = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = False Then
            command_mode = -1
            File_ACT = "FUNC B8"
            AF200File = New formAF200File
            AF200File.ShowDialog()
            command_mode = 0
        Else

            tmp = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")

        End If

    End Sub

    ''' <summary>
    ''' Switches all the licence-tab controls together. The WLAN settings button is enabled only
    ''' when blnmode is True and COM_MODE is 3.
    ''' </summary>
    Private Sub LicenceTab_Enable(ByRef blnmode As Boolean)
        cmdReadLicence.Enabled = blnmode
        cmdSaveLicence.Enabled = blnmode
        cmdAddLicence.Enabled = blnmode
        txtLicence.Enabled = blnmode
        cm_format.Enabled = blnmode
        cmdTime.Enabled = blnmode
        cmdLogSetting.Enabled = blnmode
        cmdFIRM_Update.Enabled = blnmode
        If blnmode AndAlso COM_MODE = 3 Then
            cmdWLAN_ShowWlanSettingWindow.Enabled = True
        Else
            cmdWLAN_ShowWlanSettingWindow.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Error messages go to command_err when command_mode is above 0, and to a message box
    ''' otherwise. A reply containing "%" ends the routine with no message. The completion message
    ''' appears only for a dialog-driven run, when command_mode is below 0.
    ''' </summary>
    Public Sub FCA6_Exec()
        Dim tmp As String

        On Error GoTo ERR
        If Reset_ESC() = False Then
            If command_mode > 0 Then
                command_err = "110:Can not Connected to AF930. 01"
            Else
                MsgBox("110:Can not Connected to AF930. 01", MsgBoxStyle.Exclamation, "AF930 ERROR")
            End If
            Exit Sub
        End If
        tmp = Command_SendA("UCA6" & vbCr & "U" & vbCr & vbCr)
        ' An empty reply is treated as a timeout and reports tout_err_msg.
        If tmp = "" Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "Purge All Log Files")
            End If
            Exit Sub
        End If
        If InStr(tmp, "%") = 0 Then
        Else
            Exit Sub
        End If
        If command_mode < 0 Then
            MsgBox("Purge of log files was finished.", MsgBoxStyle.OkOnly, "Purge All Log Files")
        End If
        Exit Sub

ERR:
        If command_mode > 0 Then
            command_err = "126:Log file access error."
        Else
            MsgBox("126:Log file access error.", MsgBoxStyle.OkOnly, "Purge All Log Files")
        End If

    End Sub
    ''' <summary>
    ''' Keeps cmbAddress as a most-recent-first list of at most 8 entries. Worked example: with [A,
    ''' B, C] and the text C, C is found at index 2. Items 1 and 2 take A and B, and item 0 takes C,
    ''' giving [C, A, B]. A new address on a full list shifts every item down and drops the oldest.
    ''' </summary>
    Private Sub Set_IPAddrCombo()
        Dim i As Short
        Dim sameflg As Boolean
        Dim samecnt As Short
        Dim addstr As String

        sameflg = False
        addstr = cmbAddress.Text
        For i = 0 To 7
            If addstr = Compatibility.VB6.GetItemString(cmbAddress, i) Then
                sameflg = True
                samecnt = i
                Exit For
            End If
        Next
        If sameflg Then
            For i = samecnt To 1 Step -1
                Compatibility.VB6.SetItemString(cmbAddress, i, Compatibility.VB6.GetItemString(cmbAddress, i - 1))
            Next
            Compatibility.VB6.SetItemString(cmbAddress, 0, addstr)
            cmbAddress.Text = Compatibility.VB6.GetItemString(cmbAddress, 0)
        Else
            If cmbAddress.Items.Count = 8 Then
                For i = 7 To 1 Step -1
                    Compatibility.VB6.SetItemString(cmbAddress, i, Compatibility.VB6.GetItemString(cmbAddress, i - 1))
                Next
                Compatibility.VB6.SetItemString(cmbAddress, 0, addstr)
                cmbAddress.Text = Compatibility.VB6.GetItemString(cmbAddress, 0)
            Else
                cmbAddress.Items.Insert(0, addstr)
            End If
        End If
    End Sub
    ''' <summary>
    ''' GetMemo returns pairs laid out as address, memo, address, memo, with at most 8 pairs. The
    ''' current address and memo move to the front of the list. A known address is lifted from its
    ''' old slot, a new one pushes the last pair out of a full list, and otherwise the array grows
    ''' by one pair.
    ''' </summary>
    Private Sub Set_MemoRegistry()
        Dim i As Short
        Dim stok1 As Boolean
        Dim rgix As Short
        Dim temp_addr As String
        Dim ret As Boolean
        Dim str3() As String
        Dim str4() As String

        str3 = GetMemo()

        stok1 = False
        temp_addr = cmbAddress.Text
        For i = 0 To str3.Length - 1 Step 2
            If temp_addr = str3(i) Then
                stok1 = True
                rgix = i
                Exit For
            End If
        Next

        If stok1 Then
            str4 = CType(str3.Clone, String())
            ' Worked example: a match at rgix = 4 copies pair 1 into slot 2 and pair 0 into slot
            ' 1. Slot 0 then takes the matched address with the new memo text.
            For i = rgix To 2 Step -2
                str4(i) = str4(i - 2)
                str4(i + 1) = str4(i - 2 + 1)
            Next
            str4(0) = str3(rgix)
            str4(1) = txtMemo_Text.Text
        Else
            If str3.Length = 16 Then
                str4 = CType(str3.Clone, String())
                For i = 14 To 2 Step -2
                    str4(i) = str4(i - 2)
                    str4(i + 1) = str4(i - 2 + 1)
                Next
                str4(0) = temp_addr
                str4(1) = txtMemo_Text.Text
            Else
                ReDim str4(str3.Length + 2 - 1)
                str4(0) = temp_addr
                str4(1) = txtMemo_Text.Text
                For i = 0 To str3.Length - 1 Step 2
                    str4(i + 2) = str3(i)
                    str4(i + 2 + 1) = str3(i + 1)
                Next
            End If
        End If


        ret = SetMemo(str4)
    End Sub
    ''' <summary>
    ''' The timer is stopped while the sockets are polled and started again afterwards, so each
    ''' interval is counted from the end of a poll.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer5.Tick
        Timer5.Stop()
        If Not IsNothing(WinSock1(0)) Then
            WinSock1(0).ChkArraval()
        End If
        If Not IsNothing(WinSock1(1)) Then
            WinSock1(1).ChkArraval()
        End If
        If Not IsNothing(WinSock2) Then
            WinSock2.ChkRequest()
        End If
        Timer5.Start()
    End Sub
    Private Sub cmdFIRM_Update_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFIRM_Update.Click

        If command_mode Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        ' SI_exec_flg is forced True for the firmware dialog and left True afterwards. The licence
        ' tab stays disabled until the dialog closes.
        If iEDIT = False Then
            Remote.LicenceTab_Enable(False)
            command_mode = -1
            command_err = ""
            File_ACT = "FirmUpdate"
            SI_exec_flg = True
            File = New formFile
            File.ShowDialog()
            Remote.LicenceTab_Enable(True)
            command_mode = 0
        Else
            MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string on success and stores the serial in HardSerialNo. On failure it
    ''' returns error text and clears HardSerialNo: either the text before "%", or the timeout
    ''' message when the reply is empty. If the reset fails, it supplies a default timeout message
    ''' only when tout_err_msg is empty.
    ''' </summary>
    Public Function Hard_Serial() As String
        Dim tmp, tmp2 As String

        If Reset_ESC() Then
            tmp2 = Command_Send("UAD" & vbCr & "U" & vbCr)
            If Len(tmp2) > 0 Then
                If InStr(tmp2, "%") Then
                    Reset_ESC()
                    tmp = Strings.Left(tmp2, InStr(tmp2, "%") - 1)
                    HardSerialNo = ""
                Else
                    ' Drops the last three characters of the reply.
                    HardSerialNo = Strings.Left(tmp2, Len(tmp2) - 3) '2 Byte eq. Heder of data 
                    tmp = ""
                End If
            Else
                Reset_ESC()
                tmp = tout_err_msg
                HardSerialNo = ""
            End If

        Else
            If tout_err_msg = "" Then tout_err_msg = "111:AF930 Time Out 01"
            tmp = tout_err_msg
        End If

        Return tmp

    End Function

#Region "txtCAN_Target_CanId"

    'description: txtCAN_Target_CanId set to IDEdit
    Private Sub txtCAN_Target_CanId_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCAN_Target_CanId.TextChanged
        iEdit_set()

    End Sub


    'description: txtCAN_Target_CanId length check on Leave 
    Private Sub txtCAN_Target_CanId_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCAN_Target_CanId.Leave
        lenCheck_txtCAN_Target_CanId()
    End Sub

    ' Description Area
    '  CanID data1_chk and length check
    Private Sub txtCAN_Target_CanId_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCAN_Target_CanId.KeyPress
        ' data1_chk returns 0 for a key it rejects, and the key is then swallowed. In Normal
        ' format, a fourth character is blocked, but backspace still works.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyAscii = data1_chk(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        ElseIf radCAN_Target_CanIdFormat_Normal.Checked And Me.txtCAN_Target_CanId.TextLength >= 3 And eventArgs.KeyChar <> Chr(CShort(Keys.Back)) Then
            eventArgs.Handled = True
        End If

    End Sub


    ' description:  length check on leave Event (One place)
    Private Sub lenCheck_txtCAN_Target_CanId()

        ' Left-pads with zeros and keeps the rightmost digits. Worked example: in Normal format
        ' "7" becomes "007" and "1234" becomes "234". Otherwise the value is padded to 8 digits.
        If radCAN_Target_CanIdFormat_Normal.Checked = True Then
            Me.txtCAN_Target_CanId.Text = Strings.Right("000" & Me.txtCAN_Target_CanId.Text, 3)
        Else
            Me.txtCAN_Target_CanId.Text = Strings.Right("00000000" & Me.txtCAN_Target_CanId.Text, 8)
        End If
    End Sub

#End Region

#Region "txtCAN_air_CanId"

    'ADD 2007/12/27 CANID/ISO11783-part2 ID START 
    'description: txtCAN_air_CanId set to IDEdit
    Private Sub txtCAN_air_CanId_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCAN_air_CanId.TextChanged
        iEdit_set()
    End Sub
    'description: txtCAN_air_CanId length check on Leave 
    Private Sub txtCAN_air_CanId_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCAN_air_CanId.Leave
        lenCheck_txtCAN_air_CanId()
    End Sub

#End Region


    ''' <summary>
    ''' display_type (remote_class11): shows the window in its normal size (flg True) or hides it,
    ''' as an automation start leaves it.
    ''' </summary>
    Public Sub disp_type(ByVal flg As Boolean)
        ' WindowState is changed only when showing. Hiding leaves it as it was.
        If flg Then Me.WindowState = FormWindowState.Normal
        Me.Visible = flg
    End Sub
End Class
