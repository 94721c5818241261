' Reads the unit's parameter blocks over the command link and turns them into form state. Para_Rcv
' sends a U62 request and checks 32 hex records by checksum. When that reply holds a "#", it also
' fetches and checks 50 records through U66, splits them into E_ParaAll and M_ParaAll_2, and fills
' the shared pcfile, rtfile and mfolder arrays. Every failure sets ether_msg to ":03", ":05" or
' ":08" and clears com_check_flag. Para_Set then rebuilds the joined parameter strings, enables
' buttons according to the firmware and hardware version fields, and fills the list boxes from the
' arrays Para_Rcv filled.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class formRemote
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only on the success path at the end; every other exit leaves the default False.
    ''' A runtime error, such as a character pair that CShort cannot read as hex, jumps to L1 and is
    ''' reported as a time-out.
    ''' </summary>
    Function Para_Rcv() As Boolean
        'パラメータ受信
        On Error GoTo L1

        Dim pstr As String
        Dim nstr As String
        Dim w_cnt As Integer
        Dim ww_cnt As Integer
        Dim rows As Integer
        Dim ccc As String
        Dim ff_ww As String

        Dim w_data As String
        Dim i_start As Integer
        Dim i_end As Integer
        Dim col As String

        Dim f_start As Integer
        Dim f_end As Integer
        Dim ff_data As String
        Dim ii_start As Integer
        Dim ii_end As Integer

        Dim ss_start As Integer
        Dim ss_end As Integer
        Dim ss_data As String
        Dim ii_ss_c As Integer


        ' An empty reply is treated as a time-out. A "%" anywhere in the reply fails with ":08"
        ' but leaves tout_err_msg unset.
        nstr = Me.Command_Send("U62" & vbCr & "U" & vbCr)

        If nstr = "" Then
            GoTo L1
        Else
            If InStr(nstr, "%") <> 0 Then
                ether_msg = ":08"
                com_check_flag = False
                Return False
            End If

            '#######################
            w_cnt = 0
            ' Aligns the reply so records start at character 1. It finds the first CR LF with at
            ' least 66 characters before it and drops anything ahead of those 66. For example, a
            ' CR at 70 keeps characters 4–71, discards 1–3 and appends everything from 72. If no
            ' such CR LF exists, nstr is left unchanged.
            Do
                w_cnt = w_cnt + 1
                If Mid(nstr, w_cnt, 1) = vbCr And Mid(nstr, w_cnt + 1, 1) = vbLf And w_cnt >= 67 Then
                    nstr = Mid(nstr, w_cnt - 66, 68) & Strings.Right(nstr, Len(nstr) - w_cnt - 1)
                    Exit Do
                End If
            Loop Until w_cnt >= Len(nstr)
            '#######################
            w_cnt = 1
            Do
                ' Each record is 66 characters plus CR LF, so record n starts at (n-1)*68+1; for
                ' example, record 2 starts at character 69.
                pstr = Mid(nstr, (w_cnt - 1) * 68 + 1, 66)
                rows = 0
                ww_cnt = 1
                ' Adds up the 32 data bytes, which are the first 64 hex characters of the record.
                Do
                    ccc = "&h" & Mid(pstr, (ww_cnt - 1) * 2 + 1, 2)
                    rows = rows + CShort(ccc)
                    ww_cnt = ww_cnt + 1
                Loop Until ww_cnt > 32
                ' These three steps give the two's complement of the sum's low byte. For example,
                ' a sum of &H1234 becomes &H12CB, then &H12CC, then &HCC. That value must equal
                ' the pair at characters 65–66, so data plus checksum is 0 modulo 256.
                rows = rows Xor &HFF
                rows = rows + 1
                rows = rows And &HFF
                ccc = "&h" & Mid(pstr, (ww_cnt - 1) * 2 + 1, 2)
                ' A mismatch in any of the 32 records aborts with ":03" before anything is stored.
                If rows <> CShort(ccc) Then
                    ether_msg = ":03"
                    Para_Rcv = False
                    com_check_flag = False
                    Exit Function
                End If
                w_cnt = w_cnt + 1
            Loop Until w_cnt > 32

            ' The aligned reply is stored only after all 32 records have passed.
            M_ParaAll.ParaAll = nstr
            '*EEP ID Open
            If InStr(nstr, "#") <> 0 Then
                ' Without a "#" in the first block, the second request is skipped and the file and
                ' folder arrays keep their earlier contents.
                nstr = Me.Command_Send("U66" & vbCr & "U" & vbCr)

                If nstr = "" Then
                    GoTo L1
                Else
                    If InStr(nstr, "%") <> 0 Then

                        ether_msg = ":08"
                        com_check_flag = False
                        Return False
                    End If

                    '#######################
                    w_cnt = 0
                    ' Same alignment as for the first reply, applied to the U66 reply.
                    Do
                        w_cnt = w_cnt + 1
                        If Mid(nstr, w_cnt, 1) = vbCr And Mid(nstr, w_cnt + 1, 1) = vbLf And w_cnt >= 67 Then
                            nstr = Mid(nstr, w_cnt - 66, 68) & Strings.Right(nstr, Len(nstr) - w_cnt - 1)
                            Exit Do
                        End If
                    Loop Until w_cnt >= Len(nstr)
                    '#######################
                    w_cnt = 1
                    ' Checks 50 records here; a bad checksum fails with ":05".
                    Do
                        pstr = Mid(nstr, (w_cnt - 1) * 68 + 1, 66)
                        rows = 0
                        ww_cnt = 1
                        Do
                            ccc = "&h" & Mid(pstr, (ww_cnt - 1) * 2 + 1, 2)
                            rows = rows + CShort(ccc)
                            ww_cnt = ww_cnt + 1
                        Loop Until ww_cnt > 32
                        rows = rows Xor &HFF
                        rows = rows + 1
                        rows = rows And &HFF
                        ccc = "&h" & Mid(pstr, (ww_cnt - 1) * 2 + 1, 2)
                        If rows <> CShort(ccc) Then
                            ether_msg = ":05"
                            Para_Rcv = False
                            com_check_flag = False
                            Exit Function
                        End If
                        w_cnt = w_cnt + 1
                    Loop Until w_cnt > 50

                    ' 1224 is 18 × 68, so E_ParaAll gets the first 18 records including line ends.
                    ' M_ParaAll_2 starts at record 19, and its length of 2176 (32 records) reaches
                    ' character 3400, the end of record 50.
                    E_ParaAll.ParaAll = Strings.Left(nstr, 1224)
                    M_ParaAll_2.ParaAll_2 = Mid(nstr, 1225, 1224 + 952)

                    ' File List Clear
                    Array.Clear(pcfile, 0, pcfile.Length)
                    Array.Clear(rtfile, 0, rtfile.Length)
                    Array.Clear(mfolder, 0, mfolder.Length)

                    ' The arrays are emptied just above because Para_Set stops reading each one at
                    ' its first empty entry. With FileFolder_List_Flag set, parsing goes to
                    ' Get_FileFolder_List, and its failure is reported as ":08".
                    If FileFolder_List_Flag = True Then
                        If Get_FileFolder_List(nstr) = False Then
                            com_check_flag = False
                            Para_Rcv = False
                            ether_msg = ":08"
                            Exit Function
                        End If
                    Else
                        '*File List
                        f_end = InStr(nstr, "/YIM-FILE-LIST E/")
                        ' The start marker is 17 characters long, so +19 skips the marker and the
                        ' two characters after it. The end marker's position bounds the data.
                        f_start = InStr(nstr, "/YIM-FILE-LIST S/") + 19

                        ff_data = Mid(nstr, f_start, f_end - f_start)

                        ' Names are fixed-width fields read at a step of 34 for 32-character
                        ' names, or 257 for 255-character names when LnOnFlag is set, and then
                        ' trimmed. The loop ends once f_start + ii_end reaches the end marker.
                        ii_end = 1
                        w_cnt = 0
                        Do
                            If f_start + ii_end >= f_end Then
                                Exit Do
                            End If
                            ' At most 2048 names are kept. In command mode the whole call fails
                            ' and FileFolder_Full is set. Otherwise a message box is shown and the
                            ' first 2048 names are kept.
                            If w_cnt >= 2048 Then
                                If command_mode > 0 Then
                                    FileFolder_Full = "206:Current Module File Full"
                                    com_check_flag = False
                                    Para_Rcv = False
                                    ether_msg = ":08"
                                    Exit Function
                                Else
                                    MsgBox("206:Current Module File Full." & vbCrLf & "Some Files are not Displayed." & vbCrLf & "Please Purge some Files.", MsgBoxStyle.Critical, "Communication Check")
                                    Exit Do
                                End If

                            End If
                            ' In the 32-character layout the third name starts at 1 + 2*34 = 69.
                            If LnOnFlag = False Then
                                'File Name Set
                                pcfile(w_cnt) = Trim(Mid(ff_data, ii_end, 32))
                                ii_end = ii_end + 34
                            Else
                                'File Name Set
                                pcfile(w_cnt) = Trim(Mid(ff_data, ii_end, 255))
                                ii_end = ii_end + 257
                            End If

                            w_cnt = w_cnt + 1
                        Loop

                        '*Control File List
                        ss_end = InStr(nstr, "/ROOT-FILE-LIST E/")
                        ' The root marker is 18 characters long, so the offset is +20. The layout
                        ' and the 2048 limit match the file list, and the full error code is 205.
                        ss_start = InStr(nstr, "/ROOT-FILE-LIST S/") + 20

                        ss_data = Mid(nstr, ss_start, ss_end - ss_start)

                        ii_ss_c = 1
                        w_cnt = 0
                        Do
                            If ss_start + ii_ss_c >= ss_end Then
                                Exit Do
                            End If
                            If w_cnt >= 2048 Then
                                If command_mode > 0 Then
                                    FileFolder_Full = "205:Control File Full"
                                    com_check_flag = False
                                    Para_Rcv = False
                                    ether_msg = ":08"
                                    Exit Function
                                Else
                                    MsgBox("205:Control File Full." & vbCrLf & "Some Files are not Displayed." & vbCrLf & "Please Purge some Files.", MsgBoxStyle.Critical, "Communication Check")
                                    Exit Do
                                End If

                            End If
                            If LnOnFlag = False Then
                                'Control File Name Set
                                rtfile(w_cnt) = Trim(Mid(ss_data, ii_ss_c, 32))
                                ii_ss_c = ii_ss_c + 34
                            Else
                                'Control File Name Set
                                rtfile(w_cnt) = Trim(Mid(ss_data, ii_ss_c, 255))
                                ii_ss_c = ii_ss_c + 257
                            End If


                            w_cnt = w_cnt + 1
                        Loop

                        '*Folder List
                        i_end = InStr(nstr, "/FOLD-LIST E/")
                        ' The folder marker is 13 characters long, so the offset is +15. The same
                        ' layout and limit apply, and the full error code is 204.
                        i_start = InStr(nstr, "/FOLD-LIST S/") + 15

                        w_data = Mid(nstr, i_start, i_end - i_start)

                        ii_start = 1

                        w_cnt = 0
                        Do
                            If i_start + ii_start >= i_end Then
                                Exit Do
                            End If
                            If w_cnt >= 2048 Then
                                If command_mode > 0 Then
                                    FileFolder_Full = "204:YIM Folder Full"
                                    com_check_flag = False
                                    Para_Rcv = False
                                    ether_msg = ":08"
                                    Exit Function
                                Else
                                    MsgBox("204:YIM Folder Full." & vbCrLf & "Some Folders are not Displayed." & vbCrLf & "Plese Purge some Folders.", MsgBoxStyle.Critical, "Communication Check")
                                    Exit Do
                                End If

                            End If
                            If LnOnFlag = False Then
                                'Folder Name Set
                                mfolder(w_cnt) = Trim(Mid(w_data, ii_start, 32))
                                ii_start = ii_start + 34
                            Else
                                'Folder Name Set
                                mfolder(w_cnt) = Trim(Mid(w_data, ii_start, 255))
                                ii_start = ii_start + 257
                            End If

                            w_cnt = w_cnt + 1
                        Loop
                    End If
                End If
            End If


            '古いパラの場合
            col = ""
            ' Runs whether or not the second block was read. It joins the first 64 characters of
            ' E_Para66.Para66 entries 0–17 into a 1152-character E_Para1K.ParaAll.
            w_cnt = 0
            Do
                pstr = Strings.Left(E_Para66.Para66(w_cnt), 64)
                col = col & pstr
                w_cnt = w_cnt + 1
            Loop Until w_cnt > 17

            E_Para1K.ParaAll = col
            '追加処理
            ff_ww = Str(Val(Strings.Left(E_ParaChr.e_soft, 2))) & "." & Strings.Right(E_ParaChr.e_soft, 2)

            Para_Rcv = True
            Exit Function
        End If

' Reached by an empty reply or any runtime error. Both report the time-out text and ":08", and the
' function returns False.
L1:
        'ErrorMSGの設定(通信タイムオーバー)
        tout_err_msg = "111:AF930 Time Out 01"
        ether_msg = ":08"
        '処理終了
        com_check_flag = False
        Exit Function

    End Function

    ''' <summary>
    ''' Because of On Error Resume Next, a statement that fails is skipped and the routine carries
    ''' on. The list fills rely on Para_Rcv having cleared the arrays, so that an empty entry marks
    ''' the end.
    ''' </summary>
    Sub Para_Set()
        Dim w_cnt As Integer
        Dim col As String
        Dim pstr As String


        Dim i As Short
        Dim CAN_Baud As Integer

        Dim cmp As New VB6.FixedLengthString(1024)

        '古いパラサをResetする場合

        On Error Resume Next

        ' Joins the first 64 characters of 32 entries into a 2048-character P_Moji1K.Moto1K. The
        ' block below does the same for P_Moji1K_2.
        P_Moji1K.Moto1K = ""
        col = ""
        w_cnt = 0
        Do
            pstr = Strings.Left(M_Para66.Para66(w_cnt), 64)
            col = col & pstr
            w_cnt = w_cnt + 1
        Loop Until w_cnt > 31
        P_Moji1K.Moto1K = col

        col = ""
        P_Moji1K_2.Moto1K_2 = ""
        w_cnt = 0
        Do
            pstr = Strings.Left(M_Para66_2.Para66_2(w_cnt), 64)
            col = col & pstr
            w_cnt = w_cnt + 1
        Loop Until w_cnt > 31
        P_Moji1K_2.Moto1K_2 = col

        ' Controls are disabled and lists cleared up front, so an early exit after a failed
        ' Reset_ESC leaves the form in this disabled state.
        Me.FUNC_93.Enabled = False
        Me.SUM_MODE.Enabled = False
        Me.SUM_MODE.BackColor = System.Drawing.SystemColors.Control
        Me.Verify_MODE.Enabled = False
        Me.Verify_MODE.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Enabled = False
        Me.Command5.Enabled = False
        If File_ACT <> "FUNC 61" Then
            Me.Command6.Enabled = False
        End If
        Me.Command10.Enabled = False
        Me.cmdReadLicence.Enabled = False
        Me.cmdAddLicence.Enabled = False

        Me.C_module.BackColor = System.Drawing.SystemColors.Control
        Me.C_module.Text = ""
        '
        Me.Frame27.Enabled = False
        Me.Frame28.Enabled = False
        Me.Frame29.Enabled = False
        '
        Me.M_list.Items.Clear()
        Me.M_exchange.Enabled = False
        Me.M_create.Enabled = False
        Me.M_delete.Enabled = False
        Me.M_copy.Enabled = False
        '
        Me.R_list.Items.Clear()
        Me.R_purge.Enabled = False
        Me.R_all_del.Enabled = False
        Me.cm_format.Enabled = False
        ''
        col = ""
        w_cnt = 0
        Do
            pstr = Strings.Left(E_Para66.Para66(w_cnt), 64)
            col = col & pstr
            w_cnt = w_cnt + 1
        Loop Until w_cnt > 17
        E_Para1K.ParaAll = col
        '
        If LnOnFlag = True Then
            ' With LnOnFlag set, the current module comes from LnCurFold instead of the received
            ' field.
            E_ParaChr.e_c_module = LnCurFold
        End If

        ' Here e_soft is read as hex: "0100" gives 256 and passes, while "00FF" gives 255 and does
        ' not. The tests below read e_soft as decimal, so "0370" gives 370.
        If Val("&H" & E_ParaChr.e_soft) >= 256 Then
            Me.FUNC_93.Enabled = True
            Me.Command4.Enabled = True
            Me.Command5.Enabled = True
            ' Command6 is enabled only if the card buffer size field is not "00020000".
            If M_ParaChr.s_card_buf_size <> "00020000" Then
                Me.Command6.Enabled = True
            End If
            '
        End If
        ' The two leading digits act as a major number. A value of 2 or more adds the "16/16bit"
        ' and "SUM READ" choices.
        If Val(E_ParaChr.e_soft) >= 200 Then
            Me.SUM_MODE.Items.Clear()
            Me.SUM_MODE.Items.Add(" 8/ 8bit")
            'ROM 1~3
            If Val(Strings.Left(E_ParaChr.e_soft, 2)) >= 2 Then
                Me.SUM_MODE.Items.Add("16/16bit")
            End If
            '
            Me.Verify_MODE.Items.Clear()
            Me.Verify_MODE.Items.Add("FULL READ")
            'ROM 2,3
            If Val(Strings.Left(E_ParaChr.e_soft, 2)) >= 2 Then
                Me.Verify_MODE.Items.Add("SUM READ")
            End If
            Me.SUM_MODE.Enabled = True
            Me.SUM_MODE.BackColor = System.Drawing.SystemColors.Window
            Me.Verify_MODE.Enabled = True
            Me.Verify_MODE.BackColor = System.Drawing.SystemColors.Window
        End If
        '
        If Val(E_ParaChr.e_soft) >= 300 Then
            'ROM 3
            If Val(Strings.Left(E_ParaChr.e_soft, 2)) >= 3 Then
                Me.SUM_MODE.Items.Add(" 8/16bit")
            End If
            Me.SUM_MODE.Enabled = True
            Me.SUM_MODE.BackColor = System.Drawing.SystemColors.Window
        End If
        ' Licence and Command10 access needs a version of at least 370 and a PC card size field
        ' other than "00200000".
        If Val(E_ParaChr.e_soft) >= 370 Then
            '''
            If M_ParaChr.s_pc_card_size <> "00200000" Then 'Licence Key=1
                Me.Command10.Enabled = True
                '''
                Me.cmdReadLicence.Enabled = True
            End If
        End If

        Set_CAN_ComboBox()
        Set_KLine_ComboBox()

        ' The K-Line combo defaults to the first entry and stays disabled unless some sKLine_Baud
        ' entry equals s_tgt_uart_baud. The loop is bounded by the combo's item count, so
        ' sKLine_Baud must hold at least that many entries.
        cmbKLine_Baudrate.SelectedText = sKLine_Baud(0)
        cmbKLine_Baudrate.Enabled = False
        For i = 0 To cmbKLine_Baudrate.Items.Count - 1
            If sKLine_Baud(i) = M_ParaChr.s_tgt_uart_baud Then
                cmbKLine_Baudrate.SelectedText = sKLine_Baud(i)
                cmbKLine_Baudrate.Enabled = True
                Exit For
            End If
        Next i

        ' The first 8 characters of s_tgt_define1 give the CAN rate. 1000, 500, 250 and 125 map to
        ' sCAN_Baud entries 0–3. Any other value shows entry 0 and disables the combo.
        CAN_Baud = calcCAN_Baudrate(M_ParaChr.s_tgt_define1.Substring(0, 8))
        Select Case CAN_Baud
            Case 1000
                cmbCAN_Baudrate.SelectedText = sCAN_Baud(0)
                cmbCAN_Baudrate.Enabled = True
            Case 500
                cmbCAN_Baudrate.SelectedText = sCAN_Baud(1)
                cmbCAN_Baudrate.Enabled = True
            Case 250
                cmbCAN_Baudrate.SelectedText = sCAN_Baud(2)
                cmbCAN_Baudrate.Enabled = True
            Case 125
                cmbCAN_Baudrate.SelectedText = sCAN_Baud(3)
                cmbCAN_Baudrate.Enabled = True
            Case Else
                cmbCAN_Baudrate.SelectedText = sCAN_Baud(0)
                cmbCAN_Baudrate.Enabled = False
        End Select
        ' When SI_reset_flag is 0 and Reset_ESC returns 0, the routine ends. In command mode the
        ' time-out text goes to command_err; otherwise it is shown in a message box. The lists
        ' stay empty.
        com_check_flag = False
        ''Form Resetの場合
        If SI_reset_flag = 0 Then
            '
            If Reset_ESC() = 0 Then
                If command_mode > 0 Then
                    command_err = tout_err_msg
                    Exit Sub
                End If
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "AF930 ERROR")
                Exit Sub
            End If
        End If
        '
        'SDCardは常に存在

        Call Module1.frmTreeView.RootAdd("SD Card")
        '
        Me.Frame27.Enabled = True
        Me.cmdReadLicence.Enabled = True
        Me.cmdAddLicence.Enabled = True
        ' e_hard is read as hex: "1200" gives &H1200, which is below &H1300 and disables the time
        ' and log buttons; "1300" enables them.
        If Val("&H" & E_ParaChr.e_hard) < &H1300 Then
            Me.cmdTime.Enabled = False
            Me.cmdLogSetting.Enabled = False
            Me.cmdSaveLog.Enabled = False
            Me.cmdSaveAllLog.Enabled = False
            Me.cmdPurgeLog.Enabled = False
            Me.cmdPurgeAllLog.Enabled = False
        Else
            Me.cmdTime.Enabled = True
            Me.cmdLogSetting.Enabled = True
            Me.cmdSaveLog.Enabled = True
            Me.cmdSaveAllLog.Enabled = True
            Me.cmdPurgeLog.Enabled = True
            Me.cmdPurgeAllLog.Enabled = True
        End If
        ''
        'FILE List
        'FILE List
        PC_file.Items.Clear()
        ' Adds names until the first empty entry, or until 2049 entries have been read.
        w_cnt = 0
        Do While pcfile(w_cnt) <> ""
            PC_file.Items.Add(pcfile(w_cnt))
            w_cnt = w_cnt + 1
            If w_cnt >= 2049 Then
                Exit Do
            End If
        Loop

        C_module.Text = Me.ByteToMoji(E_ParaChr.e_c_module)
        ' OLE colours are in BGR order, so &HFFFF00 has full blue and green and no red, which is
        ' cyan.
        Me.C_module.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF00)

        '
        Me.Frame28.Enabled = True
        Me.Frame29.Enabled = True
        Me.M_exchange.Enabled = True
        Me.M_create.Enabled = True
        Me.M_delete.Enabled = True
        If C_module.Text <> "" Then
            Me.M_copy.Enabled = True
        Else
            Me.M_copy.Enabled = False
        End If

        Me.R_purge.Enabled = True
        Me.R_all_del.Enabled = True
        Me.cm_format.Enabled = True


        'Folder List
        Me.M_list.Items.Clear()
        w_cnt = 0
        ' Only names ending in ".YIM", in any letter case, go into M_list. Other names are skipped
        ' but still count toward the 2049 limit.
        Do While mfolder(w_cnt) <> ""
            If Strings.Right(UCase(mfolder(w_cnt)), 4) = ".YIM" Then
                M_list.Items.Add(mfolder(w_cnt))
            End If
            w_cnt = w_cnt + 1
            If w_cnt >= 2049 Then
                Exit Do
            End If
        Loop
        'Control File List
        Me.R_list.Items.Clear()

        w_cnt = 0
        Do While rtfile(w_cnt) <> ""
            R_list.Items.Add(rtfile(w_cnt))
            w_cnt = w_cnt + 1
            If w_cnt >= 2049 Then
                Exit Do
            End If
        Loop

        Call fold_file.Sort_Tvw()
        '***
        If C_module.Text <> "" Then
            ' These settings override the version-based enabling above. With a current module,
            ' Command6 is enabled whatever the buffer size, and Command10 depends only on s_mcu.
            Me.Command6.Enabled = True
            If ByteToMoji(M_ParaChr.s_mcu) = "CM UNDEFINED" Then
                Me.Command10.Enabled = False
                Me.Command13(0).Enabled = False
                Me.Command13(1).Enabled = False
            Else
                Me.Command10.Enabled = True
                Me.Command13(0).Enabled = True
                Me.Command13(1).Enabled = True
            End If
        Else
            Me.Command6.Enabled = False
            Me.Command10.Enabled = False
            Me.Command13(0).Enabled = False
            Me.Command13(1).Enabled = False
        End If
        Module1.frmTreeView.cmdAllView.Enabled = True
        Module1.frmTreeView.cmdFind.Enabled = True

        ' Command4 and Command5 end up enabled here whatever the e_soft check decided.
        Me.Command4.Enabled = True
        Me.Command5.Enabled = True
        ' An e_soft of "0000" selects display mode 1, turns editing off and opens tab 4; any other
        ' value selects display mode 2.
        If E_ParaChr.e_soft = "0000" Then
            Call si_disp(1)
            iEDIT = 0
            SSTab1.SelectedIndex = 4
        Else
            Call si_disp(2)
        End If
    End Sub
End Class
