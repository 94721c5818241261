' Lets the user pick or type a module or file name and then load, save, purge, create, delete,
' copy or select it on a remote unit through Remote.Command_Send3. When SI_exec_flg is False,
' names are browsed on the unit itself: Shown sends a UF request, and UP/DOWN send " " or "/",
' each time reading the name between brackets in the reply. When SI_exec_flg is True, browsing
' walks Remote.M_list or Remote.R_list locally, and module_list_cnt holds the current index.
' FL_OK_Click chooses LOAD, SAVE, PURGE or exec_cmd from the MODE text that Shown copies from
' File_MODE. An empty reply is handled as a timeout and a reply containing "%" as a device error;
' in both cases the form closes.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Friend Class formFUNC123
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Index of the name shown in filename within R_list (Purge) or M_list (other modes). It wraps
	''' at both ends and can start at -1 when the list had no selection.
	''' </summary>
	Public module_list_cnt As Short
	Public module_type As String
	Public copyname As String
	Public c_cnt As Short


    ''' <summary>
    ''' Copies the whole name into the tooltip, so a name longer than the box can still be read on
    ''' hover.
    ''' </summary>
    Private Sub filename_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles filename.TextChanged
        ToolTip1.SetToolTip(filename, filename.Text)
    End Sub

    ''' <summary>
    ''' Filters typed characters only while the box is editable. Remote.data5_chk returns the code
    ''' to keep, and a result of 0 marks the key as handled so the character is dropped.
    ''' </summary>
    Private Sub filename_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles filename.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If Not filename.ReadOnly Then
            KeyAscii = Remote.data5_chk(KeyAscii)
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

	''' <summary>
	''' Shows the next name. In device mode the unit is stepped and replies with the name; in list
	''' mode the local list is walked with wrap-around.
	''' </summary>
	Private Sub UP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UP.Click
        Dim ErrorNumber As Integer
        If SI_exec_flg = False Then
            ' plus_button is a re-entry guard, so clicks are ignored while a request is
            ' outstanding. It returns to 0 only after a successful reply; on timeout it stays 1
            ' and the form closes.
            If plus_button = 1 Then
            Else
                plus_button = 1
                DOWN.Enabled = False
                UP.Enabled = False
                FL_OK.Enabled = False
                FL_CANCEL.Enabled = False
                ' Sends a single space. Ret_file extracts the bracketed name and returns "" when
                ' there is no reply, which is routed to the timeout handler.
                filename.Text = VB.UCase(Ret_file(" "))
                If filename.Text = "" Then GoTo DATA_TOUT
                ' Controls are disabled during the round trip, so buttons are only re-enabled once
                ' a name has actually arrived.
                DOWN.Enabled = True
                UP.Enabled = True : UP.Focus()
                FL_OK.Enabled = True
                FL_CANCEL.Enabled = True
                plus_button = 0
            End If
        Else
            DOWN.Enabled = False
            UP.Enabled = False
            FL_OK.Enabled = False
            FL_CANCEL.Enabled = False
            If MODE.Text = "Purge" Then
                ' Wraps to the first entry after the last one. With 3 items and module_list_cnt =
                ' 2, 2 + 1 = 3 equals Count, so index 0 is shown. A stored -1 moves to 0 on the
                ' first click.
                If module_list_cnt + 1 = Remote.R_list.Items.Count Then
                    filename.Text = Compatibility.VB6.GetItemString(Remote.R_list, 0)
                    module_list_cnt = 0
                Else
                    module_list_cnt = CShort(module_list_cnt + 1)
                    filename.Text = Compatibility.VB6.GetItemString(Remote.R_list, module_list_cnt)
                End If
            Else
                If module_list_cnt + 1 = Remote.M_list.Items.Count Then
                    filename.Text = Compatibility.VB6.GetItemString(Remote.M_list, 0)
                    module_list_cnt = 0
                Else
                    module_list_cnt = CShort(module_list_cnt + 1)
                    filename.Text = Compatibility.VB6.GetItemString(Remote.M_list, module_list_cnt)
                End If
            End If

            DOWN.Enabled = True
            UP.Enabled = True : UP.Focus()
            FL_OK.Enabled = True
            FL_CANCEL.Enabled = True
        End If
        Exit Sub

' Shared timeout path. A preset tout_err_msg is kept, otherwise a default is set. When
' command_mode > 0 the text goes to command_err instead of a dialog.
DATA_TOUT:
        If tout_err_msg = "" Then
            tout_err_msg = "111:AF930 Time Out 01"
        End If
        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            ErrorNumber = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
        End If
        Me.Close()
    End Sub

	''' <summary>
	''' Mirror of UP_Click that steps backward. It sends "/" to the unit in device mode and wraps
	''' from the first to the last entry in list mode.
	''' </summary>
	Private Sub DOWN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DOWN.Click
        Dim ErrorNumber As Integer
        If SI_exec_flg = False Then
            ' minus_button guards re-entry the same way plus_button does in UP_Click, and likewise
            ' stays 1 after a timeout.
            If minus_button = 1 Then
            Else
                minus_button = 1
                DOWN.Enabled = False
                UP.Enabled = False
                FL_OK.Enabled = False
                FL_CANCEL.Enabled = False
                filename.Text = UCase(Ret_file("/"))
                If filename.Text = "" Then GoTo DATA_TOUT
                DOWN.Enabled = True : DOWN.Focus()
                UP.Enabled = True
                FL_OK.Enabled = True
                FL_CANCEL.Enabled = True
                minus_button = 0
            End If
        Else
            DOWN.Enabled = False
            UP.Enabled = False
            FL_OK.Enabled = False
            FL_CANCEL.Enabled = False
            If MODE.Text = "Purge" Then
                ' The test is true when the index is 0, so it jumps to the last entry. With 3
                ' items, index 0 becomes 2; otherwise the index drops by one.
                If module_list_cnt + 1 = 1 Then
                    filename.Text = Compatibility.VB6.GetItemString(Remote.R_list, Remote.R_list.Items.Count - 1)
                    module_list_cnt = CShort(Remote.R_list.Items.Count - 1)
                Else
                    module_list_cnt = CShort(module_list_cnt - 1)
                    filename.Text = Compatibility.VB6.GetItemString(Remote.R_list, module_list_cnt)
                End If
            Else
                If module_list_cnt + 1 = 1 Then
                    filename.Text = Compatibility.VB6.GetItemString(Remote.M_list, Remote.M_list.Items.Count - 1)
                    module_list_cnt = CShort(Remote.M_list.Items.Count - 1)
                Else
                    module_list_cnt = CShort(module_list_cnt - 1)
                    filename.Text = Compatibility.VB6.GetItemString(Remote.M_list, module_list_cnt)
                End If
            End If
            DOWN.Enabled = True : DOWN.Focus()
            UP.Enabled = True
            FL_OK.Enabled = True
            FL_CANCEL.Enabled = True
        End If
        Exit Sub

DATA_TOUT:
        If tout_err_msg = "" Then
            tout_err_msg = "111:AF930 Time Out 01"
        End If
        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            ErrorNumber = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs the operation named in MODE. In device mode it calls LOAD, SAVE or PURGE; in list mode
    ''' it calls exec_cmd with a command number (1 select, 2 create, 3 delete, 4 copy, 5 purge).
    ''' With FuncB0Mode = 2 it goes straight to exec_cmd(1), which replays a stored reply.
    ''' </summary>
    Public Sub FL_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FL_OK.Click
        Dim temp As String
        Dim temp_mode As String
        If FuncB0Mode <> 2 Then
            ' All controls are locked while the command runs and are unlocked again at CANCEL.
            Me.Cursor = Cursors.WaitCursor
            FL_OK.Enabled = False
            FL_CANCEL.Enabled = False
            UP.Enabled = False
            DOWN.Enabled = False
            filename.Enabled = False
            If SI_exec_flg = False Then
                temp = MODE.Text
                Select Case temp
                    Case "Load" : LOAD()
                    Case "Save" : SAVE()
                    Case Else : PURGE()
                End Select
                ' LOAD, SAVE and PURGE close the form themselves on most paths, so the jump only
                ' restores the controls.
                GoTo CANCEL
            Else
                If filename.Text = "" Then GoTo ERR_FIL
                If MODE.Text <> "Purge" Then
                    ' Appends ".YIM" unless the name already ends with it. "ABC" becomes
                    ' "ABC.YIM", and "A.B" becomes "A.B.YIM" because the Or also catches a dot
                    ' with the wrong suffix. Purge names are left as typed.
                    If (InStr(filename.Text, ".") = 0) Or (VB.Right(filename.Text, 4) <> ".YIM") Then
                        filename.Text = filename.Text & ".YIM"
                    End If
                End If
                temp_mode = MODE.Text
                ' "Select" skips this block and reaches exec_cmd(1) below.
                If temp_mode <> "Select" Then
                    Select Case temp_mode
                        Case "Create"
                            ' The 255-character limit is checked after the suffix is added. In
                            ' command mode the error goes to command_err with code 203 instead of
                            ' a dialog.
                            If Len(filename.Text) <= 255 Then
                                exec_cmd((2))
                            ElseIf command_mode <= 0 Then
                                MsgBox("Module Name is too long.", MsgBoxStyle.Critical, "ERROR")
                            Else
                                command_err = "203:Module Name is too long."
                            End If
                        Case "Delete"
                            exec_cmd((3))
                        Case "Copy"
                            If Len(filename.Text) <= 255 Then
                                exec_cmd((4))
                            ElseIf command_mode <= 0 Then
                                MsgBox("Module Name is too long.", MsgBoxStyle.Critical, "ERROR")
                            Else
                                command_err = "203:Module Name is too long."
                            End If
                        Case "Purge"
                            exec_cmd((5))
                        Case Else
                            Me.Close()
                    End Select
                    GoTo CANCEL
                End If
            End If
        End If
        ' Reached for Select mode and for FuncB0Mode = 2.
        exec_cmd((1))
        ' In asynchronous mode (COM_MODE 1 and command_mode not 176), exec_cmd only started the
        ' send and exec_cmd_end will close the form. With FuncB0Mode = 1 it only stored the reply.
        ' Either way the controls stay locked.
        If (COM_MODE = 1 And Not command_mode = 176) Or FuncB0Mode = 1 Then Exit Sub
        GoTo CANCEL

' Falls through into CANCEL after the message, so the controls are unlocked again.
ERR_FIL:
        If MODE.Text = "Purge" Then
            MsgBox("File Name ?", MsgBoxStyle.Critical, "ERROR")
        Else
            MsgBox("Module Name ?", MsgBoxStyle.Critical, "ERROR")
        End If

CANCEL:
        FL_OK.Enabled = True
        FL_CANCEL.Enabled = True
        UP.Enabled = True
        DOWN.Enabled = True
        filename.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' In device mode, clears File_MODE and calls Remote.Reset_ESC before closing; its return value
    ''' is not checked here.
    ''' </summary>
    Private Sub FL_CANCEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FL_CANCEL.Click
        Me.Cursor = Cursors.WaitCursor
        FL_CANCEL.Enabled = False
        If SI_exec_flg = False Then
            File_MODE = ""
            Remote.Reset_ESC()
        End If
        FL_CANCEL.Enabled = True
        Me.Close()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Sends up_down and returns the text between the first "[" and the first "]" of the reply. For
    ''' example, "x[ABC.YIM]y" gives "ABC.YIM". A reply containing "%" is returned whole so callers
    ''' can detect the error, and an empty reply gives "".
    ''' </summary>
    Private Function Ret_file(ByRef up_down As String) As String
        Dim slave_line As String
        slave_line = Remote.Command_Send3(up_down)
        If slave_line <> "" Then
            If InStr(slave_line, "%") <> 0 Then
                Ret_file = slave_line
            Else
                Ret_file = Mid(slave_line, InStr(slave_line, "[") + 1, InStr(slave_line, "]") - InStr(slave_line, "[") - 1)
            End If
        Else
            Ret_file = ""
        End If
    End Function

    ''' <summary>
    ''' Sets up the form for File_MODE and loads the first name, from the unit (device mode) or from
    ''' the local lists (list mode).
    ''' </summary>
    Private Sub formFUNC123_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim temp As String = ""
        Dim ErrorNumber As Integer
        Remote.ToolTip1.SetToolTip(Remote.M_list, "")
        Remote.ToolTip1.SetToolTip(Remote.R_list, "")
        ' The box is editable only when the title is "Module Name" and the mode is neither Select
        ' nor Delete. Otherwise it is read-only, browsed with UP/DOWN, and OK stays disabled until
        ' a name is loaded.
        If Me.Text = "Module Name" And File_MODE <> "Select" And File_MODE <> "Delete" Then
            filename.TabStop = True
            filename.ReadOnly = False
            UP.Visible = False
            DOWN.Visible = False
        Else
            filename.TabStop = False
            filename.ReadOnly = True
            UP.Visible = True
            DOWN.Visible = True
            DOWN.Enabled = False
            UP.Enabled = False
            FL_OK.Enabled = False
            ' Browsing starts from the list's current selection; SelectedIndex is -1 when nothing
            ' is selected.
            If File_MODE = "Purge" Then
                module_list_cnt = CShort(Remote.R_list.SelectedIndex)
            Else
                module_list_cnt = CShort(Remote.M_list.SelectedIndex)
            End If
        End If
        MODE.Text = File_MODE
        If SI_exec_flg = False Then
            ' Picks the unit request for the mode. Purge_F3 takes the first PC_file entry instead
            ' and leaves temp empty.
            Select Case File_MODE
                Case "Load" : temp = "UF1"
                Case "Save" : temp = "UF2"
                Case "Purge" : temp = "UF3"
                Case "Purge_F3" : module_list_cnt = 0 : filename.Text = Compatibility.VB6.GetItemString(Remote.PC_file, module_list_cnt)
            End Select
            ' Reset_ESC must return 1 before the request is sent; any other value is handled as a
            ' timeout.
            If Remote.Reset_ESC = 1 Then
                filename.Text = UCase(Ret_file(temp))
                If filename.Text = "" Then GoTo DATA_TOUT
                ' A "%" reply is a device error, and the form closes without a message.
                If InStr(filename.Text, "%") <> 0 Then Me.Close() : Exit Sub
                ' A "NO FILE" reply leaves nothing to act on, so only Cancel stays usable.
                If InStr(filename.Text, "NO FILE") <> 0 Then
                    DOWN.Enabled = False
                    UP.Enabled = False
                    FL_OK.Enabled = False
                    FL_CANCEL.Focus()
                End If
            Else
                GoTo DATA_TOUT
            End If
        Else
            ' For Create and Copy, the current module name is pre-filled and fully selected so
            ' typing replaces it. Copy with an empty M_list disables OK.
            If File_MODE <> "Select" And File_MODE <> "Purge" And File_MODE <> "Delete" Then
                If File_MODE = "Copy" And Remote.M_list.Items.Count = 0 Then
                    filename.Text = "NO CURENT MODULE"
                    filename.ReadOnly = True
                    FL_OK.Enabled = False
                Else
                    filename.Text = Remote.M_list.Text
                    filename.Focus()
                    filename.SelectionStart = 0
                    filename.SelectionLength = Len(filename.Text)
                End If
            ElseIf File_MODE = "Purge" Then
                If Remote.R_list.Items.Count <> 0 Then
                    filename.Text = Remote.R_list.Text
                    If filename.Text = "" Then
                        filename.Text = Compatibility.VB6.GetItemString(Remote.R_list, 0)
                        module_list_cnt = 0
                    Else
                        module_list_cnt = CShort(Remote.R_list.SelectedIndex)
                    End If
                Else
                    filename.Text = "NO FILES"
                    DOWN.Enabled = False
                    UP.Enabled = False
                    FL_OK.Enabled = False
                    FL_CANCEL.Focus()
                End If
            Else
                ' For Select and Delete, M_list is used with the same fallback to its first entry.
                If Remote.M_list.Items.Count <> 0 Then
                    filename.Text = Remote.M_list.Text
                    If filename.Text = "" Then
                        filename.Text = Compatibility.VB6.GetItemString(Remote.M_list, 0)
                        module_list_cnt = 0
                    Else
                        module_list_cnt = CShort(Remote.M_list.SelectedIndex)
                    End If
                Else
                    filename.Text = "NO MODULES"
                    DOWN.Enabled = False
                    UP.Enabled = False
                    FL_OK.Enabled = False
                    FL_CANCEL.Focus()
                End If
            End If
        End If
        ' The editable Create/Copy layout skips the enabling below, since it does not use UP/DOWN.
        If Not (Me.Text <> "Module Name" Or File_MODE = "Select" Or File_MODE = "Delete") Then GoTo POSITION
        ' Buttons are enabled only when no "NO FILE"/"NO FILES" placeholder is shown, and only for
        ' modes other than Create and Copy.
        If InStr(filename.Text, "NO FILE") = 0 Then
            If File_MODE <> "Create" And File_MODE <> "Copy" Then
                DOWN.Enabled = True
                UP.Enabled = True
                FL_OK.Enabled = True
                FL_OK.Focus()
            End If
        End If
        Exit Sub

DATA_TOUT:
        If tout_err_msg = "" Then
            tout_err_msg = "111:AF930 Time Out 01"
        End If
        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            ErrorNumber = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
        End If
        Me.Close()

POSITION:
    End Sub
    ''' <summary>
    ''' Confirms a load on the unit by sending CR, "U", CR. On a plain reply, or on a "%" reply
    ''' containing "ADDRESS WARNING", the name becomes the current file. It is shown in C_file and
    ''' C_File_TargetAction and stored as a 520-byte value in s_current_file2. Other "%" replies
    ''' close the form without changes.
    ''' </summary>
    Public Sub LOAD()
        Dim ErrorNumber As Integer
        Dim returnbuffer As String
        returnbuffer = Remote.Command_Send3(vbCr & "U" & vbCr)
        If returnbuffer <> "" Then
            If InStr(returnbuffer, "%") = 0 Then
                Remote.C_file.Text = Me.filename.Text
                Remote.ToolTip1.SetToolTip(Remote.C_file, Me.filename.Text)
                Remote.C_File_TargetAction.Text = Me.filename.Text
                Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, Me.filename.Text)
                M_ParaChr_2.s_current_file2 = Remote.MojiToByte(Remote.C_file.Text, 520)
            ElseIf InStr(returnbuffer, "ADDRESS WARNING") <> 0 Then
                Remote.C_file.Text = Me.filename.Text
                Remote.ToolTip1.SetToolTip(Remote.C_file, Me.filename.Text)
                Remote.C_File_TargetAction.Text = Me.filename.Text
                Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, Me.filename.Text)
                M_ParaChr_2.s_current_file2 = Remote.MojiToByte(Remote.C_file.Text, 520)
            End If
            Me.Close()
            Exit Sub
        Else
            If tout_err_msg = "" Then
                tout_err_msg = "111:AF930 Time Out 01"
            End If
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                ErrorNumber = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
            End If
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Saves under filename, asking first when PC_file already has that exact name. New names are
    ''' refused once PC_file holds 2048 entries. After the send, Remote.func_97 decides between
    ''' closing normally and the timeout path.
    ''' </summary>
    Public Sub SAVE()
        Dim ErrorNumber As Integer
        Dim same_data As Short
        Dim returnbuffer As String
        Dim bbb As Short
        Dim result As Short
        ' same_data becomes -1 if any PC_file entry matches exactly; 0 means the name is new.
        For bbb = 0 To Remote.PC_file.Items.Count - 1
            If Compatibility.VB6.GetItemString(Remote.PC_file, bbb) = filename.Text Then same_data = -1
        Next
        If same_data <> 0 Then
            ' Choosing Cancel jumps to the end and leaves the form open. FL_OK_Click then unlocks
            ' the controls.
            result = MsgBox("Over Write?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel)
            If result = MsgBoxResult.Ok Then
                returnbuffer = Remote.Command_Send3(vbCr & "U" & vbCr)
                If returnbuffer <> "" Then
                    Remote.C_file.Text = Me.filename.Text
                    Remote.ToolTip1.SetToolTip(Remote.C_file, Me.filename.Text)
                    Remote.C_File_TargetAction.Text = Me.filename.Text
                    Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, Me.filename.Text)
                    M_ParaChr_2.s_current_file2 = Remote.MojiToByte(Remote.C_file.Text, 520)
                    ' The form is closed here, but execution still continues into the func_97
                    ' check below.
                    Me.Close()
                Else
                    GoTo DATA_TOUT
                End If
            Else
                GoTo CANCEL
            End If
        Else
            If Remote.PC_file.Items.Count >= 2048 Then
                MsgBox("206:Current Module File Full", MsgBoxStyle.Critical, "Save")
                Remote.Reset_ESC()
                Me.Close()
                Exit Sub
            Else
                returnbuffer = Remote.Command_Send3(vbCr & "U" & vbCr)
                If returnbuffer <> "" Then
                    Remote.C_file.Text = Me.filename.Text
                    Remote.ToolTip1.SetToolTip(Remote.C_file, Me.filename.Text)
                    Remote.C_File_TargetAction.Text = Me.filename.Text
                    Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, Me.filename.Text)
                    M_ParaChr_2.s_current_file2 = Remote.MojiToByte(Remote.C_file.Text, 520)
                Else
                    GoTo DATA_TOUT
                End If
            End If
        End If
        ' If func_97 returns False, execution falls into DATA_TOUT. There a pending
        ' FileFolder_Full message takes precedence over the timeout text for command_err and is
        ' cleared after use.
        If Remote.func_97() = True Then
            Me.Close()
            Exit Sub
        End If

DATA_TOUT:
        If tout_err_msg = "" Then
            tout_err_msg = "111:AF930 Time Out 01"
        End If
        If command_mode > 0 Then
            If FileFolder_Full <> "" Then
                command_err = FileFolder_Full : FileFolder_Full = ""
            Else
                command_err = tout_err_msg
            End If
        Else
            ErrorNumber = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
        End If
        Me.Close()

CANCEL:
    End Sub
    ''' <summary>
    ''' Confirms, then sends CR, "U", CR, CR to purge the file on the unit. The tree is refreshed by
    ''' re-clicking the current module's folder node. The current file is cleared if it was the one
    ''' purged.
    ''' </summary>
    Public Sub PURGE()
        Dim ErrorNumber As Integer
        Dim returnbuffer As String
        Dim result As Short
        result = MsgBox(filename.Text & vbCrLf & "Purge OK?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel)
        If result = MsgBoxResult.Ok Then
            returnbuffer = Remote.Command_Send3(vbCr & "U" & vbCr & vbCr)
            If returnbuffer <> "" Then
                If InStr(returnbuffer, "%") <> 0 Then Me.Close() : Exit Sub
                ' Reselects the folder of Remote.C_module and simulates a left click so the tree
                ' and lists reload.
                frmTreeView.SelectedNode = frmTreeView.GetFolderNode(Remote.C_module.Text)
                frmTreeView.TreeView1_NodeMouseClick(Nothing, New System.Windows.Forms.TreeNodeMouseClickEventArgs(frmTreeView.SelectedNode, MouseButtons.Left, 1, 0, 0))
                ' A False result from func_97 is handled as a timeout, like an empty reply.
                If Remote.func_97() = True Then
                    ' The current file is cleared in both forms (40-byte s_current_file and
                    ' 520-byte s_current_file2) only when the purged name matches it, compared in
                    ' upper case.
                    If filename.Text = UCase(Remote.C_file.Text) Then
                        Remote.C_file.Text = ""
                        Remote.ToolTip1.SetToolTip(Remote.C_file, "")
                        Remote.C_File_TargetAction.Text = ""
                        Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, "")
                        M_ParaChr.s_current_file = Remote.MojiToByte(Remote.C_file.Text, 40)
                        M_ParaChr_2.s_current_file2 = Remote.MojiToByte(Remote.C_file.Text, 520)
                    End If
                Else
                    GoTo DATA_TOUT
                End If
            Else
                GoTo DATA_TOUT
            End If
        End If
        ' Also runs when the user cancels, re-deriving s_current_file2 from whatever C_file now
        ' holds.
        M_ParaChr_2.s_current_file2 = Remote.MojiToByte(Remote.C_file.Text, 520)
        Me.Close()
        Exit Sub

DATA_TOUT:
        If tout_err_msg = "" Then
            tout_err_msg = "111:AF930 Time Out 01"
        End If
        If command_mode > 0 Then
            If FileFolder_Full <> "" Then
                command_err = FileFolder_Full : FileFolder_Full = ""
            Else
                command_err = tout_err_msg
            End If
        Else
            ErrorNumber = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Sends a UB0/UB1/UB2/UB3/UF8 command plus the name, then updates M_list, R_list, rtfile and
    ''' the tree to match. It supports a two-phase FuncB0 mode and an asynchronous select. Because
    ''' of On Error Resume Next, a runtime error skips to the next statement instead of stopping the
    ''' method.
    ''' </summary>
    Public Sub exec_cmd(ByRef cmd_mode As Short)
        On Error Resume Next
        Dim returnbuffer As String
        Dim err_msg As String
        Dim temp As String
        Dim send_data As String
        Dim move As Short
        Dim work1 As Short
        Dim ErrorNumber, result As Integer
        returnbuffer = ""
        ' With FuncB0Mode = 2 nothing is sent; the reply and error saved by an earlier FuncB0Mode
        ' = 1 call are replayed below.
        If FuncB0Mode <> 2 Then
            If filename.Text <> "" Then
                temp = filename.Text
            Else
                err_msg = ""
                Select Case cmd_mode
                    Case 1 To 4
                        err_msg = "Module Name ?"
                    Case 5
                        err_msg = "File Name ?"
                End Select
                ErrorNumber = MsgBox(err_msg, MsgBoxStyle.Critical, "No Select")
                Exit Sub
            End If
            ' Create and copy are refused once M_list reaches 2048 names, with code 204 either in
            ' command_err or in a dialog titled for the operation.
            If cmd_mode = 2 Or cmd_mode = 4 Then
                If Remote.M_list.Items.Count >= 2048 Then
                    If command_mode > 0 Then
                        command_err = "204:YIM Folder Full"
                    Else
                        If cmd_mode = 2 Then
                            ErrorNumber = MsgBox("204:YIM Folder Full.", MsgBoxStyle.Critical, "Create")
                        Else
                            ErrorNumber = MsgBox("204:YIM Folder Full.", MsgBoxStyle.Critical, "Copy")
                        End If
                    End If
                    Exit Sub
                End If
            End If

            ' If Reset_ESC does not return 1, returnbuffer stays "" and the method ends in
            ' DATA_TOUT.
            If Remote.Reset_ESC = 1 Then
                Select Case cmd_mode
                    Case 1
                        exchange_flg = True
                        send_data = "UB0" & temp & vbCr & "U" & vbCr & vbCr
                        ' Asynchronous select: EVENT_STATUS 31 marks the request as pending. When
                        ' Command_Send3_start succeeds the method returns, and exec_cmd_end
                        ' completes the work later; a failed start is a timeout.
                        If COM_MODE = 1 And Not command_mode = 176 Then
                            EVENT_STATUS = 31
                            If Remote.Command_Send3_start(send_data) Then Exit Sub
                            GoTo DATA_TOUT
                        End If
                    Case 2 : send_data = "UB1" & temp & vbCr & "U" & vbCr & vbCr
                    Case 3
                        exchange_flg = True
                        ' In command mode no prompt is shown and the delete proceeds.
                        If command_mode > 0 Then
                            result = MsgBoxResult.Ok
                        Else
                            result = MsgBox(temp & vbCrLf & "Delete OK?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel)
                        End If

                        If result = MsgBoxResult.Ok Then
                            send_data = "UB2" & temp & vbCr & "U" & vbCr & vbCr
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Case 4 : send_data = "UB3" & temp & vbCr & "U" & vbCr & vbCr
                    Case 5
                        If command_mode > 0 Then
                            result = MsgBoxResult.Ok
                        Else
                            result = MsgBox(temp & vbCrLf & "Purge OK?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel)
                        End If
                        If result = MsgBoxResult.Ok Then
                            send_data = "UF8" & temp & vbCr & "U" & vbCr & vbCr
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Case Else : Me.Close() : Exit Sub
                End Select
                returnbuffer = Remote.Command_Send3(send_data)
                ' First phase of FuncB0: the reply and command_err are stored in FuncB0Temp and
                ' FuncB0Err, and the method returns without updating anything.
                If FuncB0Mode = 1 Then FuncB0Temp = returnbuffer : FuncB0Err = command_err : Exit Sub
            End If
        End If
        If FuncB0Mode = 2 Then returnbuffer = FuncB0Temp : command_err = FuncB0Err
        If returnbuffer <> "" Then
            ' A "%" reply skips every update below but still clears exchange_flg and closes.
            If InStr(returnbuffer, "%") = 0 Then
                Select Case cmd_mode
                    Case 1
                        ' e_hard is read as a hexadecimal number and compared with 4720; below
                        ' that, a 2.2-second Sleep precedes the refresh.
                        If Val("&H" & E_ParaChr.e_hard) < 4720 Then
                            Sleep(2200)
                        End If
                        If command_mode <> 0 And command_disp = True Then
                            Para_Rcv_Flag = True
                        End If
                        ' command_mode is zeroed before Comm_Test_Click and, unlike in
                        ' exec_cmd_end, is not restored afterwards.
                        command_mode = 0
                        Remote.Comm_Test_Click(Nothing, New System.EventArgs())
                        Remote.SSTab1.SelectedIndex = 4
                        Remote.tab_stop()
                    Case 2, 4
                        ' move runs from 0 to Count and the item checked is move - 1. If no match
                        ' is found by the time move equals Count, the name is added once. For
                        ' example, with 2 items and no match, the name is added when move = 2.
                        For move = 0 To Remote.M_list.Items.Count
                            If Compatibility.VB6.GetItemString(Remote.M_list, move - 1) = filename.Text Then
                                Exit For
                            End If
                            If move = Remote.M_list.Items.Count Then
                                Remote.M_list.Items.Add(filename.Text)
                            End If
                        Next
                        ' The new module also gets a folder in the tree, which is scrolled into
                        ' view.
                        Dim FolderNode As TreeNode = frmTreeView.FolderAdd(filename.Text)
                        FolderNode.EnsureVisible()
                    Case 3
                        ' Deleting the module that is currently in use triggers the same reconnect
                        ' and tab switch as select.
                        If Remote.C_module.Text = filename.Text Then
                            command_mode = 0
                            Remote.Comm_Test_Click(Nothing, New System.EventArgs())
                            Remote.SSTab1.SelectedIndex = 4
                            Remote.tab_stop()
                        End If
                        ' The loop exits with move - 1 pointing at the matching entry, and that
                        ' index is removed.
                        For move = 1 To Remote.M_list.Items.Count
                            If Compatibility.VB6.GetItemString(Remote.M_list, move - 1) = filename.Text Then
                                Exit For
                            End If
                        Next
                        Remote.M_list.Items.RemoveAt(move - 1)
                        frmTreeView.FolderDel(filename.Text)
                        Remote.CRTset_FileOperation()
                        iEDIT = 0

                    Case 5
                        For move = 1 To Remote.R_list.Items.Count
                            If Compatibility.VB6.GetItemString(Remote.R_list, move - 1) = filename.Text Then Exit For
                        Next
                        Remote.R_list.Items.RemoveAt(move - 1)
                        ' rtfile has 2048 slots. The first match is removed by shifting later
                        ' slots down one and blanking slot 2047. A match at 5 moves slots 6..2047
                        ' to 5..2046; a match at 2047 just blanks it.
                        For move = 0 To 2047
                            If rtfile(move) = filename.Text Then
                                If move = 2047 Then
                                    rtfile(move) = ""
                                    Exit For
                                Else
                                    For work1 = move To 2046
                                        rtfile(work1) = rtfile(work1 + 1)
                                    Next
                                    rtfile(2047) = ""
                                    Exit For
                                End If
                            End If
                        Next
                        ' In command mode with display on, the file is looked up under the root
                        ' node instead of the user's selection.
                        If command_mode > 0 And command_disp Then
                            frmTreeView.SelectedNode = frmTreeView.RootNode
                        End If
                        Dim ParentFolder As TreeNode = frmTreeView.SelectedNode
                        ' A selected revision node is replaced by its parent folder, because
                        ' FileDel takes the folder that holds the file.
                        If frmTreeView.GetNodeType(ParentFolder) = NodeType.Revision Then
                            ParentFolder = ParentFolder.Parent
                        End If
                        frmTreeView.FileDel(ParentFolder, filename.Text)
                        frmTreeView.SelectedNode = frmTreeView.RootNode
                        ' Reselects the root and simulates a click so the tree view reloads after
                        ' the removal.
                        frmTreeView.TreeView1_NodeMouseClick(Nothing, New System.Windows.Forms.TreeNodeMouseClickEventArgs(frmTreeView.RootNode, MouseButtons.Left, 1, 0, 0))
                End Select
            End If
            exchange_flg = False
            Me.Close()
            Exit Sub
        End If

DATA_TOUT:
        If tout_err_msg = "" Then
            tout_err_msg = "111:AF930 Time Out 01"
        End If
        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            ErrorNumber = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
        End If
        exchange_flg = False
        ' In command mode, a pending asynchronous request (EVENT_STATUS 31) is marked 255 and
        ' SI_exec_flg and command_mode are reset. Interactively, EVENT_STATUS returns to 0.
        If command_mode > 0 Then
            If EVENT_STATUS = 31 Then
                EVENT_STATUS = 255 : SI_exec_flg = False : command_mode = 0
            End If
        Else
            EVENT_STATUS = 0
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Second half of the asynchronous select started by exec_cmd case 1. It reads the reply left
    ''' in Command_Send3_End_Data, applies the same refresh as the synchronous path, then settles
    ''' EVENT_STATUS, exchange_flg and command_mode and closes.
    ''' </summary>
    Public Sub exec_cmd_end()
        On Error Resume Next
        Dim returnbuffer As String
        Dim save_comm_mode As Short
        returnbuffer = Command_Send3_End_Data
        If returnbuffer <> "" Then
            If InStr(returnbuffer, "%") = 0 Then
                If Val("&H" & E_ParaChr.e_hard) < 4720 Then
                    Sleep(2200)
                End If
                If command_mode <> 0 And command_disp = True Then
                    Para_Rcv_Flag = True
                End If
                ' command_mode is restored after Comm_Test_Click so the EVENT_STATUS check below
                ' still sees command mode; it is cleared only afterwards.
                save_comm_mode = command_mode
                command_mode = 0
                Remote.Comm_Test_Click(Nothing, New System.EventArgs())
                Remote.SSTab1.SelectedIndex = 4
                Remote.tab_stop()
                command_mode = save_comm_mode
            End If
            exchange_flg = False
            If command_mode > 0 Then
                If EVENT_STATUS = 31 Then
                    EVENT_STATUS = 255 : SI_exec_flg = False
                End If
            Else
                EVENT_STATUS = 0
            End If
            command_mode = 0
            Me.Close()
            Exit Sub
        Else
            ' An empty reply follows the same timeout reporting and state reset as DATA_TOUT in
            ' exec_cmd.
            If tout_err_msg = "" Then
                tout_err_msg = "111:AF930 Time Out 01"
            End If
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                Dim ErrorNumber As Integer = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
            End If
            exchange_flg = False
            If command_mode > 0 Then
                If EVENT_STATUS = 31 Then
                    EVENT_STATUS = 255 : SI_exec_flg = False
                End If
            Else
                EVENT_STATUS = 0
            End If
            command_mode = 0
            Me.Close()
        End If
    End Sub
End Class
