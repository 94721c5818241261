' Holds the remote form's parameter-entry handlers, the buttons that start AF930 operations, and
' two routines that talk to the device directly. Key filters and padding helpers keep the CAN IDs
' and the battery threshold in fixed formats, and changes to the combo boxes, radio buttons and
' threshold box call iEdit_set. Most buttons share one guard: a nonzero command_mode means another
' command is running, so they refuse to start, and otherwise set it to -1 around their dialog or
' transfer and back to 0 afterwards. Sending operations also require iEDIT to be 0, which
' ActCancelParameterClick restores by reloading the current tab. GetHardVersionString and
' License_Update_File_Send store errors in command_err when command_mode is positive, and show
' them in message boxes otherwise.
Imports VB = Microsoft.VisualBasic

Partial Friend Class formRemote
	Inherits System.Windows.Forms.Form

    Private Sub txtCAN_air_CanId_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCAN_air_CanId.KeyPress

        ' The character goes through data1_chk as a Short code. A result of 0 means the key is
        ' rejected, and any other result is written back to e.KeyChar, so data1_chk may also
        ' replace the typed character.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = data1_chk(KeyAscii)
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        ElseIf radCAN_air_CanIdFormat_Normal.Checked And txtCAN_air_CanId.TextLength >= 3 And Not e.KeyChar = Chr(System.Windows.Forms.Keys.Back) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Left-pads the air CAN ID with zeros to the width of its format. Text longer than the width
    ''' keeps only its rightmost characters. For example, "7F" in normal format becomes "0007F" and
    ''' then "07F", and "12345" in extended format becomes "00012345".
    ''' </summary>
    Private Sub lenCheck_txtCAN_air_CanId()
        If radCAN_air_CanIdFormat_Normal.Checked = True Then
            txtCAN_air_CanId.Text = VB.Right("000" & txtCAN_air_CanId.Text, 3) 'If text length = 3, nothing happens.
        Else
            txtCAN_air_CanId.Text = VB.Right("00000000" & txtCAN_air_CanId.Text, 8)
        End If
    End Sub

    Private Sub cmbCAN_Baudrate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCAN_Baudrate.SelectedIndexChanged
        iEdit_set()
    End Sub

    Private Sub radCAN_Target_CanIdFormat_Normal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radCAN_Target_CanIdFormat_Normal.CheckedChanged
        iEdit_set()
    End Sub

    Private Sub radCAN_Target_CanIdFormat_EXT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radCAN_Target_CanIdFormat_EXT.CheckedChanged
        iEdit_set()
    End Sub

    Private Sub radCAN_air_CanIdFormat_Normal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radCAN_air_CanIdFormat_Normal.CheckedChanged
        iEdit_set()
    End Sub

    Private Sub radCAN_air_CanIdFormat_EXT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radCAN_air_CanIdFormat_EXT.CheckedChanged
        iEdit_set()
    End Sub

    Private Sub cmbKLine_Baudrate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbKLine_Baudrate.SelectedIndexChanged
        iEdit_set()
    End Sub

    Private Sub txtVBAT_Threshold_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVBAT_Threshold.TextChanged
        ' A leading dot gets a zero in front, so ".5" becomes "0.5" and the caret lands after "0."
        ' so typing continues normally. Setting Text raises TextChanged again, but the text now
        ' starts with "0", so the handler does not loop.
        If VB.Mid(txtVBAT_Threshold.Text, 1, 1) = "." Then
            txtVBAT_Threshold.Text = "0" & txtVBAT_Threshold.Text
            txtVBAT_Threshold.SelectionStart = 2
        End If
        iEdit_set()
    End Sub

    Private Sub txtVBAT_Threshold_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVBAT_Threshold.Leave
        ' Val followed by CStr normalises the number. "12.50" becomes "12.5", "12" becomes "12"
        ' and then "12.0" below, and empty or non-numeric text becomes "0" and then "0.0".
        txtVBAT_Threshold.Text = CStr(Val(txtVBAT_Threshold.Text))
        If InStr(txtVBAT_Threshold.Text, ".") = 0 Then
            txtVBAT_Threshold.Text = txtVBAT_Threshold.Text & ".0"
        End If
    End Sub

    Private Sub txtVBAT_Threshold_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVBAT_Threshold.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' A second decimal point is rejected by zeroing the code before data3_chk sees it, so the
        ' box never holds two dots.
        If e.KeyChar = "." And InStr(txtVBAT_Threshold.Text, ".") Then
            KeyAscii = 0
        End If
        KeyAscii = data3_chk(KeyAscii)
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub cmdShowMemoryConfigurationWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowMemoryConfigurationWindow.Click
        ' Busy guard shared by the command buttons: command_mode is nonzero while another command
        ' runs. The -1 set below makes every other guarded handler refuse until the dialog closes.
        If command_mode Then
            MsgBox("Other command executing." & Chr(13) & Chr(10) & "AF930 is busy.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If
        command_mode = -1
        frmMemConfig.ShowDialog()
        ' Under Mono the owner counts as disabled during ShowDialog, so a Set inside the dialog
        ' keeps SSTab1 disabled (SetTargetActionTabDataToParameter restores what it read).
        SSTab1.Enabled = True
        command_mode = 0
    End Sub

    Private Sub cmdWLAN_ShowWlanSettingWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWLAN_ShowWlanSettingWindow.Click

        If command_mode Then
            MsgBox("Other command executing." & Chr(13) & Chr(10) & "AF930 is busy.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If
        command_mode = -1

        ' The WLAN password is asked for only until one login succeeds. After that,
        ' blnWlanPasswordSuccess skips the prompt for the rest of the session. A failed or
        ' cancelled login opens no settings window, and command_mode is still reset below.
        If blnWlanPasswordSuccess = False Then
            Dim strPassword As String
            strPassword = GetWlanWindowPassword()
            Dim frmPasswd As formpasswd = New formpasswd(strPassword)
            frmPasswd.ShowDialog()
            If frmPasswd.LoginSucceeded Then
                blnWlanPasswordSuccess = True
            End If
        End If

        If blnWlanPasswordSuccess = True Then
            Dim frmWLANsettingWindow As frmWLANsettings = New frmWLANsettings()
            frmWLANsettingWindow.ShowDialog()

        End If

        command_mode = 0

    End Sub

    Private Sub cmbAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAddress.TextChanged
        Dim i As Integer
        ' GetMemo is read as a flat list of pairs, an address followed by its memo. The loop steps
        ' by 2 over the addresses and shows the memo of the matching one. With several matches the
        ' last one wins, and with no match the memo box keeps its old text.
        Dim strArray() As String = GetMemo()

        For i = 0 To strArray.Length - 1 Step 2
            If cmbAddress.Text = strArray(i) Then
                txtMemo_Text.Text = strArray(i + 1)
            End If
        Next

    End Sub

    Private Sub cmdBatch_Download_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBatch_Download.Click

        If command_mode Then
            MsgBox("Other command executing." & Chr(13) & Chr(10) & "AF930 is busy.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        ' A batch download runs only while iEDIT is 0. File_ACT tells the new formFile which
        ' action to perform while it is shown modally.
        If iEDIT = 0 Then 'Parameter Set OK ?
            command_mode = -1
            File_ACT = "Batch_Download"
            File = New formFile
            File.ShowDialog()
            command_mode = 0
        Else
            MsgBox("Parameters are not set into AF930." & Chr(13) & Chr(10) & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If
    End Sub

    Private Sub cmdSpecificParameterSetParameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSpecificParameterSetParameter.Click
        ActSetParameterClick()
    End Sub

    Private Sub cmdSpecificParameterCancelParameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSpecificParameterCancelParameter.Click
        ActCancelParameterClick()
    End Sub

    Private Sub cmdTargetActionSetParameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTargetActionSetParameter.Click
        ' Both CAN ID boxes are zero-padded to their format's width before the parameters are
        ' sent, so short entries go out at full width.
        lenCheck_txtCAN_air_CanId()
        lenCheck_txtCAN_Target_CanId()
        ActSetParameterClick()
    End Sub

    Private Sub cmdTargetActionCancelParameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTargetActionCancelParameter.Click
        ActCancelParameterClick()
    End Sub

    Private Sub cmdFileOperationSetParameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileOperationSetParameter.Click
        ActSetParameterClick()
    End Sub

    Private Sub cmdFileOperationCancelParameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileOperationCancelParameter.Click
        ActCancelParameterClick()
    End Sub

    ''' <summary>
    ''' Shared by every tab's Set button. After the user confirms, the device is reset, the current
    ''' parameters are read back with Para_Rcv and staged with Para_Set_Temp. Para_Execute runs only
    ''' when the staged s_code equals the one in M_ParaChr. Each exit path calls Key_onoff(1),
    ''' clears all_ok and command_mode, and restores the cursor. Choosing Cancel in the confirmation
    ''' box only undoes Key_onoff(0) and the busy state.
    ''' </summary>
    Private Sub ActSetParameterClick()

        Dim ret As MsgBoxResult

        If command_mode Then
            MsgBox("Other command executing." & Chr(13) & Chr(10) & "AF930 is busy.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "AF930 ERROR")
            SSTab1.Focus()
            Exit Sub
        End If
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        command_mode = -1

        all_ok = 1
        ret = MsgBox("Set parameter to AF930.", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "Parameter set")
        Key_onoff(0)

        If ret = MsgBoxResult.Ok Then       'Push Set Button

            ' Reset_ESC must return exactly 1 and Para_Rcv must succeed. Otherwise nothing is
            ' written, and the time-out or folder error is reported at ERR11.
            If (Me.Reset_ESC <> 1) Then GoTo ERR11
            If Para_Rcv() = False Then GoTo ERR11        'Error(Return False)
            Call Para_Set_Temp()
            ' A pack whose s_code differs from the one held in M_ParaChr is refused at ERR12
            ' before anything is executed.
            If M_ParaChr.s_code <> Temp_Para.s_code Then GoTo ERR12

            Cursor = System.Windows.Forms.Cursors.WaitCursor
            Call Para_Execute()

        End If

        Key_onoff(1)
        all_ok = 0
        command_mode = 0
        Cursor = System.Windows.Forms.Cursors.Default
        SSTab1.Focus()
        Exit Sub

ERR11:
        ' An empty tout_err_msg falls back to the standard time-out text. A pending
        ' FileFolder_Full message takes priority over it and is cleared once it has been reported.
        If tout_err_msg = "" Then tout_err_msg = "111:AF930 Time Out 01"
        If command_mode > 0 Then
            If FileFolder_Full <> "" Then
                command_err = FileFolder_Full
                FileFolder_Full = ""
            Else
                command_err = tout_err_msg
            End If
        Else
            If FileFolder_Full <> "" Then
                MsgBox(FileFolder_Full, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "AF930 ERROR")
                FileFolder_Full = ""
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "AF930 ERROR")
            End If
        End If
        Key_onoff(1)
        all_ok = 0
        command_mode = 0
        Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub

ERR12:
        If command_mode > 0 Then
            command_err = "103:Irregular parameters."
        Else
            MsgBox("Warning" & Chr(13) & Chr(10) & "Irregular parameters !" & Chr(13) & Chr(10) & _
                   "This parameter pack can not be used" & Chr(13) & Chr(10) & "with the control module in AF930", _
                   MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Para Set to AF930")
        End If
        Key_onoff(1)
        all_ok = 0
        command_mode = 0
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Discards unsent edits by reloading only the selected tab's controls through its CRTset_
    ''' routine. file_list is 1 while the reload runs, and iEDIT is reset to 0 afterwards so that
    ''' the sending commands are allowed again. An index outside 0 to 4 reloads nothing but still
    ''' resets iEDIT.
    ''' </summary>
    Private Sub ActCancelParameterClick()

        If command_mode Then
            MsgBox("Other command executing." & Chr(13) & Chr(10) & "AF930 is busy.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        command_mode = -1
        file_list = 1

        Select Case SSTab1.SelectedIndex
            Case 0
                CRTset_HostInterfaceConfiguration()
            Case 1
                CRTset_TargetAction()
            Case 2
                CRTset_SpecificParameter()
            Case 3
                CRTset_airInformation()
            Case 4
                CRTset_FileOperation()
        End Select

        iEDIT = 0
        file_list = 0
        command_mode = 0
        Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub cmdSetHardSerial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetHardSerial.Click
        If command_mode <> 0 Then
            MsgBox("Other command executing." & Chr(13) & Chr(10) & "AF930 is busy.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If
        command_mode = -1
        ' The two serial buttons differ only in the argument given to frmSerialSet, "CF2" here and
        ' "CF3" below. Afterwards tab 3, the tab that CRTset_airInformation reloads, is
        ' reselected.
        Dim frmSerial As frmSerialSet = New frmSerialSet("CF2")
        Call frmSerial.ShowDialog()

        command_mode = 0
        Remote.SSTab1.SelectedIndex = 3
    End Sub

    Private Sub cmdSetSDSerial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetSDSerial.Click
        If command_mode <> 0 Then
            MsgBox("Other command executing." & Chr(13) & Chr(10) & "AF930 is busy.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If
        command_mode = -1
        Dim frmSerial As frmSerialSet = New frmSerialSet("CF3")
        Call frmSerial.ShowDialog()

        command_mode = 0
        Remote.SSTab1.SelectedIndex = 3
    End Sub


    Private Sub C_File_TargetAction_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_File_TargetAction.TextChanged
        ' The full text is copied into the tooltip so that a value wider than the box can still be
        ' read on hover.
        ToolTip1.SetToolTip(C_File_TargetAction, C_File_TargetAction.Text)
    End Sub

    Private Sub C_file_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_file.TextChanged
        ToolTip1.SetToolTip(C_file, C_file.Text)
    End Sub

    ''' <summary>
    ''' Selects the current module in the SD card tree, as file_save_Click does.
    ''' </summary>
    Private Sub C_module_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_module.Click
        If command_mode <> 0 Or C_module.Text = "" Then Exit Sub
        ' The folder node for the module is found and selected, and a left click on it is built
        ' and passed to the tree's own click handler, so the same selection logic runs.
        frmTreeView.SelectedNode = frmTreeView.GetFolderNode(C_module.Text)
        frmTreeView.TreeView1_NodeMouseClick(Nothing, New TreeNodeMouseClickEventArgs(frmTreeView.SelectedNode, MouseButtons.Left, 1, 0, 0))
    End Sub

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If
        command_mode = -1
        ' A closed dialog is only hidden and its tmrRecv would go on reading the link, so each
        ' opening gets a new window that is disposed afterwards.
        KEY10 = New formKEY10
        KEY10.ShowDialog()
        KEY10.Dispose()
        command_mode = 0
    End Sub

    Private Sub Command7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command7.Click
        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If
        command_mode = -1
        ' Time_Out_Frm is reused as a single instance each time, unlike KEY10 above.
        Time_Out_Frm.ShowDialog()
        command_mode = 0
    End Sub

    ''' <summary>
    ''' The universal command window stays open beside the main window; univ_cmd_exec_END hides it.
    ''' </summary>
    Private Sub Command11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command11.Click
        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If
        ' Only the busy check applies here. command_mode is not set because the window is modeless
        ' and returns at once.
        univ_cmd.Show()
    End Sub

    Public Sub cmdSetHardVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetHardVersion.Click
        If command_mode <> 0 Then
            MsgBox("Other command executing." & Chr(13) & Chr(10) & "AF930 is busy.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If
        If iEDIT = 0 Then 'Parameter Set OK ?
            ' The licence tab is disabled while formFile runs and re-enabled afterwards.
            ' command_err is cleared first so that any error left after the dialog belongs to this
            ' run, and SI_exec_flg is set before formFile is opened.
            Call Remote.LicenceTab_Enable(False)

            command_mode = -1
            command_err = ""
            File_ACT = "SetHardVersion"
            SI_exec_flg = True
            File = New formFile
            File.ShowDialog()

            Call Remote.LicenceTab_Enable(True)
            command_mode = 0
        Else
            MsgBox("Parameters are not set into AF930." & Chr(13) & Chr(10) & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If
    End Sub


    Private Sub cmdGetHardVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetHardVersion.Click
        Dim ret As Boolean
        Dim strVersion As String = ""
        If command_mode <> 0 Then
            MsgBox("Other command executing." & Chr(13) & Chr(10) & "AF930 is busy.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If
        If iEDIT = 0 Then 'Parameter Set OK ?
            Call Remote.LicenceTab_Enable(False)

            command_mode = -1

            ret = GetHardVersionString(strVersion)
            If ret = True Then
                MsgBox(strVersion, MsgBoxStyle.Information, "Get Hard Version")
            End If

            Call Remote.LicenceTab_Enable(True)
            command_mode = 0
        Else
            MsgBox("Parameters are not set into AF930." & Chr(13) & Chr(10) & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If
    End Sub

    ''' <summary>
    ''' Sends the hard-version request and cuts the version text out of the reply. The reply must
    ''' begin with "[HVER]" and a line break, and must contain "[END]", a line break and "[C]" after
    ''' the version. An empty reply, a reply containing "%", a missing marker or any runtime error
    ''' (through On Error) all end at ERR300, which reports error 171 and returns False.
    ''' </summary>
    Public Function GetHardVersionString(ByRef strVersion As String) As Boolean
        Dim strTemp As String
        Dim intResult As Integer

        'Hard Version Get
        On Error GoTo ERR300

        If Reset_ESC() <> 1 Then GoTo ERR300

        strTemp = Command_SendA("UCF4" & vbCr & "U" & vbCr)

        If strTemp = "" Then GoTo ERR300
        If InStr(strTemp, "%") <> 0 Then GoTo ERR300

        intResult = InStr(strTemp, "[HVER]" & vbCrLf)
        If intResult = 1 Then
            ' Drops the 8 leading characters, "[HVER]" plus CR and LF. For example, "[HVER]" CRLF
            ' "V1.2[END]" CRLF "[C]" becomes "V1.2[END]..." Then "[END]" is found at position 5,
            ' and Left keeps "V1.2".
            strTemp = VB.Right(strTemp, Len(strTemp) - 8)
            intResult = InStr(strTemp, "[END]" & vbCrLf & "[C]")
            If intResult Then
                strTemp = VB.Left(strTemp, intResult - 1)

                strVersion = strTemp
                Return True
            End If

        End If

ERR300:

        If command_mode > 0 Then
            command_err = "171:Hard Version Get Error"
        Else
            MsgBox("171:Hard Version Get Error", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Get Hard Version")
        End If
        Return False

    End Function

    ''' <summary>
    ''' Streams a file to the AF930 after a command. Reset_ESC, then strCmd and "U", then the header
    ''' from Header_Make, then the file contents in chunks, and finally a wait for the device's
    ''' closing reply. It returns True only when that reply arrives without a "%". If Reset_ESC
    ''' returns 0 or Command_Send2 returns 1, the function returns False without any message. All
    ''' other failures close the file and report through ERR300.
    ''' </summary>
    Public Function License_Update_File_Send(ByVal strCmd As String, ByVal strFilename As String) As Boolean

        Dim size_file As Integer
        Dim buff_size As Integer
        Dim r_data(buff_size - 1) As Byte
        Dim endsend_len As Integer
        Dim D_dmy As Integer
        Dim i_data As Short
        Dim mini As Short
        Dim rxd_data As String = ""
        Dim rxd_data_tmp As String = ""
        Dim ucResult As UInteger
        Dim l_data As String

        On Error GoTo ERR300

        If Reset_ESC() = 0 Then Exit Function
        If Command_Send2(strCmd & vbCr & "U" & vbCr) = 1 Then
            Call Reset_ESC()
            Exit Function
        End If


        size_file = FileLen(strFilename)
        l_data = Header_Make(strFilename, "")
        If (Send(COM_MODE, l_data) = False) Then GoTo ERR300

        rxd_data = ""
        ' Chunks are 1024 bytes over the winsock link (COM_MODE 1) and 32768 bytes otherwise.
        ' r_data starts empty and is sized here before the first read.
        If COM_MODE = 1 Then
            buff_size = 1024
        Else
            buff_size = 32768
        End If

        'Memory for data buffer is set
        ReDim r_data(buff_size - 1)

        endsend_len = size_file
        'File of AF930 is opened
        FileOpen(1, strFilename, OpenMode.Binary, OpenAccess.Read)
        Do Until EOF(1)
            ' The last chunk is resized to the bytes that remain. For a 2500-byte file over
            ' winsock, endsend_len goes from 2500 to 1476 and then to 452 after two full 1024-byte
            ' chunks, then r_data is resized to 452 and endsend_len becomes 0. On the next pass
            ' the loop exits through the zero check even if EOF has not yet been seen.
            If endsend_len > buff_size Then
                endsend_len = endsend_len - buff_size
            Else
                If endsend_len = 0 Then Exit Do 'Do Until EOF(1)
                ReDim r_data(endsend_len - 1)
                endsend_len = 0
            End If

            FileGet(1, r_data)
            System.Windows.Forms.Application.DoEvents()

            ' Over winsock, data the device has sent so far is checked before each chunk. A "%"
            ' means the device reported an error: "@" is sent, the text before the first "%" is
            ' stored or shown, the file is closed, the device is reset and False is returned.
            If COM_MODE = 1 Then
                rxd_data_tmp = ""                                           'Clear Receive Data
                Call Receive(COM_MODE, 0, rxd_data_tmp)
                If Len(rxd_data_tmp) > 0 Then
                    rxd_data = rxd_data & rxd_data_tmp
                    i_data = InStr(rxd_data, "%")                          ' 受信データにエラーが
                    If i_data Then
                        rxd_data_tmp = Send(COM_MODE, "@")
                        If command_mode > 0 Then
                            command_err = VB.Left(rxd_data, InStr(rxd_data, "%") - 1)
                        Else
                            Call Beep()
                            mini = MsgBox(VB.Left(rxd_data, InStr(rxd_data, "%") - 1), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "AF930 ERR")
                            command_err = VB.Left(rxd_data, InStr(rxd_data, "%") - 1)
                        End If
                        FileClose(1)
                        Call Reset_ESC()
                        License_Update_File_Send = False
                        Exit Function
                    End If
                End If
            End If


            '-------------------------------------------------------
            '       AF930 Send
            '-------------------------------------------------------
            If COM_MODE = 1 Then          'winsock protocol
                ' Time-out is counted in whole minutes: Timer1 ticks every 60000 ms, and over_min
                ' is set to one less than Time_Out_Set_Fun. winsock_complete and time_out are only
                ' cleared here, so the wait loop depends on event handlers that DoEvents lets run
                ' to set one of them.
                over_min = Time_Out_Set_Fun - 1             '①　MINUTE ovf interval setting for Timer interval
                Timer1.Interval = 60000 'Timer interval is fixed at 1 minut
                time_out = False            'Timer Time Out data is cleared

                Timer1.Enabled = True
                winsock_complete = False
                Call WinSock1(socket_no).SendData(r_data)

                Do
                    If winsock_complete Then            'Winsock data received ?
                        Timer1.Enabled = False
                        Exit Do
                    End If

                    If time_out Then            'Timer Time Out set data is ON ?
                        Timer1.Enabled = False
                        Exit Do
                    End If

                    System.Windows.Forms.Application.DoEvents() 'Focus changing enable

                Loop

                If time_out Then            'Time out ?
                    FileClose(1)
                    tout_err_msg = "111:AF930 Time Out 01"
                    GoTo ERR300
                End If

            Else
                ' The USB send uses a 3000 timeout, and the previous TIME_OUT_SEC setting is
                ' restored right after the call.
                Call airUSB.USB_SetTimeout(3000, 1)

                ucResult = airUSB.USB_SendDataB(r_data, UBound(r_data, 1) + 1, D_dmy)
                Call airUSB.USB_SetTimeout(TIME_OUT_SEC, TIME_OUT_SEC / 2)

                ' For this result code a reply is read. If it contains "%", the loop is left with
                ' that reply in rxd_data so that the error path after the loop reports it. Without
                ' "%" the case counts as a time-out. Any other nonzero result is reported as a USB
                ' error, and 0 lets the next chunk go.
                If ucResult = &H20001021UI Then
                    rxd_data_tmp = ""
                    Call airUSB.USB_ReceiveData(rxd_data_tmp, 0, D_dmy)

                    If InStr(rxd_data_tmp, "%") Then '                    % sing ?
                        rxd_data = rxd_data_tmp
                        Exit Do
                    Else
                        FileClose(1)                           'File of AF930 is closed
                        tout_err_msg = "111:AF930 Time Out 01"
                        GoTo ERR300
                    End If

                ElseIf ucResult <> 0 Then
                    FileClose(1)
                    tout_err_msg = "902:USB Communication Error."
                    GoTo ERR300
                End If
            End If

        Loop

        FileClose(1)


        'Waiting Result after Batch Command
        over_min = Time_Out_Set_Fun - 1                 '①　MINUTE ovf interval setting for Timer interval
        Timer1.Interval = 60000         'Timer interval is fixed at 1 minut
        time_out = False            'Timer Time Out data is cleared

        Timer1.Enabled = True

        Do
            System.Windows.Forms.Application.DoEvents() 'Focus changing enable
            ' Waits for the device's final reply, which ends at the first "]" or reports an error
            ' with "%". Each received piece is appended and restarts the minute-based time-out, so
            ' only a silent device times out.
            If InStr(rxd_data, "]") Or InStr(rxd_data, "%") Or time_out Then 'time out ?
                Timer1.Enabled = False
                Exit Do
            End If
            If Receive(COM_MODE, 1, rxd_data_tmp) Then
                Timer1.Enabled = False
                rxd_data = rxd_data & rxd_data_tmp

                over_min = Time_Out_Set_Fun - 1             'MINUTE ovf interval setting for Timer interval
                Timer1.Interval = 60000         'Timer interval is fixed at 1 minut
                time_out = False            'Timer Time Out data is cleared

                Timer1.Enabled = True
            End If
        Loop

        ' Once a reply has ended, "@" is sent back to the device, and a "[D]" anywhere in the
        ' reply sets Dummy_Cmd_Flag.
        If InStr(rxd_data, "]") Or InStr(rxd_data, "%") Then
            rxd_data_tmp = Send(COM_MODE, "@")
        End If

        If InStr(rxd_data, "[D]") Then Dummy_Cmd_Flag = True

        Timer1.Enabled = False

        If time_out Then
            tout_err_msg = "111:AF930 Time Out 01"
            GoTo ERR300
        Else
            ' The device's error text is everything before the first "%" in the reply. In
            ' interactive mode it is shown with a beep, and the device is reset before the
            ' function returns False.
            If InStr(rxd_data, "%") Then
                ' 受信データにエラーが
                If command_mode > 0 Then
                    command_err = VB.Left(rxd_data, InStr(rxd_data, "%") - 1)
                Else
                    Call Beep()
                    mini = MsgBox(VB.Left(rxd_data, InStr(rxd_data, "%") - 1), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "AF930 ERR")
                End If

                Call Reset_ESC()
                License_Update_File_Send = False
                Exit Function
            Else
                License_Update_File_Send = True
            End If

        End If

        Exit Function

ERR300:
        ' Every failure that jumps here closes file number 1. The report falls back to the
        ' standard time-out text when no other message was set.
        FileClose(1)
        If tout_err_msg = "" Then tout_err_msg = "111:AF930 Time Out 01"
        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            mini = MsgBox(tout_err_msg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "AF930 ERROR")
        End If
        License_Update_File_Send = False

    End Function

End Class
