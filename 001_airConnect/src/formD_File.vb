' Runs a dialog that loads or purges a named file on the connected device, or records a save
' request, talking to the device through Remote's command routines. Load and Purge first lock the
' buttons. They take the name from command_str in command mode or from the list selection
' otherwise, then call File_Select2, which sends a UF code and pages through the device listing
' until the name appears. A CR/U/CR sequence then performs the action: Load records the file as
' current, and Purge removes it from the list and tree. Errors go to command_err in command mode
' and to a message box otherwise. On COM_MODE 1, Purge may finish later in D_Purge_ClickEnd, with
' EVENT_STATUS 51 as the shared marker.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility.VB6
Friend Class formD_File
Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Cancel clears any pending File_MODE request and calls Remote.Reset_ESC before closing; the
	''' wait cursor covers that call.
	''' </summary>
	Private Sub D_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles D_Cancel.Click
        Cursor = System.Windows.Forms.Cursors.WaitCursor
		
        File_MODE = ""
        
        Remote.Reset_ESC()
        
        Close()
        
        Cursor = System.Windows.Forms.Cursors.Default
		
	End Sub

    ''' <summary>
    ''' Selects the file named by data on the device. cmd is mapped to a code (Load to UF1, Save to
    ''' UF2, anything else such as Purge to UF3), and because it is ByRef a variable passed in is
    ''' overwritten with that code. Returns True once the listing text contains data. Returns False
    ''' on a time-out, an error reply, or when the listing wraps back to its first page without a
    ''' match.
    ''' </summary>
    Private Function File_Select2(ByRef cmd As String, _
                                  ByRef data As String) As Boolean

        Dim Timeoutstr As String
        Dim dummystr As String
        Dim Rc As Boolean
        Dim Tempstr As String
        Dim wait_count As Short
        Dim BufferStr As String
        Dim echoflag As Boolean

        BufferStr = ""
        Select Case cmd
            Case "Load"
                cmd = "UF1"
            Case "Save"
                cmd = "UF2"
            Case Else
                cmd = "UF3"
        End Select

        ' A zero from Reset_ESC is treated as no response and reported as time-out 00, to
        ' command_err in command mode or in a message box otherwise.
        If Remote.Reset_ESC() = 0 Then
            File_Select2 = False
            '100618
            tout_err_msg = "111:AF930 Time Out 00"
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                Dim result As Integer = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
            End If
            Exit Function
        End If

        ' The first reply starts the accumulated listing text; an empty reply means the command
        ' timed out and a % marks a device error.
        Timeoutstr = Remote.Command_Send3(cmd)
        If Len(Timeoutstr) = 0 Then
            'Commandタイムアウト 
            Remote.Reset_ESC()
            File_Select2 = False
            Exit Function
        ElseIf InStr(Timeoutstr, "%") Then
            'Dir エラー
            Remote.Reset_ESC()
            File_Select2 = False
            Exit Function
        End If
        wait_count = 0

        ' Arms Remote.Timer1 at 60000 ms, resets over_min from Time_Out_Set_Fun minus one and
        ' clears time_out. The loop ends with time-out 01 once time_out becomes True. It is
        ' re-armed after every received chunk, so the limit applies to silence between chunks, not
        ' to the total paging time.
        over_min = Time_Out_Set_Fun - 1
        Remote.Timer1.Interval = 60000
        time_out = False
        Remote.Timer1.Enabled = True
        dummystr = ""
            Do
                ' DoEvents keeps the form and the timer serviced while polling; the callers
                ' disable the buttons beforehand so clicks cannot re-enter this code.
                Application.DoEvents()
                If time_out Then
                    Remote.Timer1.Enabled = False
                    Remote.Reset_ESC()
                    Timeoutstr = "111:AF930 Time Out 01%"
                    tout_err_msg = "111:AF930 Time Out 01"
                    If command_mode > 0 Then
                        command_err = tout_err_msg
                    Else
                        Dim result As Integer = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
                    End If
                    File_Select2 = False
                    Exit Function
                End If

                ' On COM_MODE 3 the second USB timeout argument is dropped to 1 for this poll and
                ' restored afterwards to half of TIME_OUT_SEC. For example, 10 gives 5, and 5
                ' gives 2 because CInt rounds 2.5 to even.
                If COM_MODE = 3 Then
                    airUSB.USB_SetTimeout(TIME_OUT_SEC, 1)
                End If
                echoflag = Receive(COM_MODE, wait_count, BufferStr)
                If COM_MODE = 3 Then
                    airUSB.USB_SetTimeout(TIME_OUT_SEC, CInt(TIME_OUT_SEC / 2))
                End If
                If echoflag = True Then
                Remote.Timer1.Enabled = False
                Timeoutstr = Timeoutstr + BufferStr
                ' A ] marks a complete listing page. The first bracketed token is remembered in
                ' dummystr; seeing the same token again means the listing has wrapped without
                ' finding the file.
                If InStr(Timeoutstr, "]") Then
                    If dummystr = "" Then
                    dummystr = Mid(Timeoutstr, InStr(Timeoutstr, "["))
                        dummystr = Microsoft.VisualBasic.Left(dummystr, InStr(dummystr, "]"))
                        ' [NO FILES] ends the search at once with file-not-found, and here
                        ' command_err is set even outside command mode.
                        If dummystr = "[NO FILES]" Then
                            command_err = "100:File not found."
                            Remote.Reset_ESC()
                            File_Select2 = False
                            Exit Function
                        End If
                    Else
                        Tempstr = Mid(Timeoutstr, InStr(Timeoutstr, "["))
                        Tempstr = Microsoft.VisualBasic.Left(Tempstr, InStr(Tempstr, "]"))
                        If Tempstr = dummystr Then
                            '100618
                            If command_mode > 0 Then
                                command_err = "100:File not found."
                            End If
                            Remote.Reset_ESC()
                            File_Select2 = False
                            Exit Function
                        End If
                    End If
                    ' Only the listing text is upper-cased, so data must already be upper case to
                    ' match.
                    If InStr(UCase(Timeoutstr), data) Then
                        Exit Do
                    End If
                    ' No match on this page: the text is discarded, the receive buffer is cleared
                    ' and a space is sent to request the next page; wait_count becomes 1 for the
                    ' following receives.
                    Timeoutstr = ""
                    BufferClear(COM_MODE)    '100716
                    Rc = Send(COM_MODE, " ")
                    wait_count = 1
                End If
                over_min = Time_Out_Set_Fun - 1
                Remote.Timer1.Interval = 60000
                time_out = False
                Remote.Timer1.Enabled = True
            End If
            Loop

        ' A reply holding [C], [D] or % is followed by an @ sent to the device, and [D] also sets
        ' Dummy_Cmd_Flag.
        If Not (InStr(Timeoutstr, "[C]") = 0) Or Not (InStr(Timeoutstr, "%") = 0) Or Not (InStr(Timeoutstr, "[D]") = 0) Then
            Rc = Send(COM_MODE, "@")
        End If

        If InStr(Timeoutstr, "[D]") Then Dummy_Cmd_Flag = True

        File_Select2 = True

    End Function

    ''' <summary>
    ''' Loads the selected file: after File_Select2 finds it, CR U CR confirms the load. A reply
    ''' without %, or one containing ADDRESS WARNING, makes the file current in Remote's C_file and
    ''' C_File_TargetAction boxes and in s_current_file2 as a 520-byte (260 * 2) buffer. Any other %
    ''' reply closes the dialog without changes.
    ''' </summary>
    Public Sub D_Load_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles D_Load.Click

        Dim T_Tmp As String
        Dim ErrCode As Integer
        Dim ComStr As String

        Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' The buttons stay disabled from here on, since every path below ends in Close.
        DAME()

        ' In command mode the name comes from command_str instead of the list; an empty name is
        ' reported as file-not-found without contacting the device.
        If command_mode > 0 Then
            If command_str = "" Then
                command_err = "100:File not found."

                Close()
                Exit Sub
            Else
                F_Label.Text = command_str
            End If
        End If

        If File_Select2("Load", F_Label.Text) = False Then
            Remote.Reset_ESC()
            Close()
            Exit Sub
        End If

        ComStr = Chr(13) & "U" & Chr(13)
        T_Tmp = Remote.Command_Send3(ComStr)

        ' An empty reply is a time-out; the cursor is reset here because this path skips the
        ' common ending.
        If T_Tmp = "" Then
            tout_err_msg = "111:AF930 Time Out 01"
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                ErrCode = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")    '100618
            End If
            Close()
            Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        Else
            If InStr(T_Tmp, "%") = 0 Then
                'Load ok
                Remote.C_file.Text = F_Label.Text
                Remote.ToolTip1.SetToolTip(Remote.C_file, F_Label.Text)
                Remote.C_File_TargetAction.Text = F_Label.Text
                Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, F_Label.Text)
                M_ParaChr_2.s_current_file2 = Remote.MojiToByte(Remote.C_file.Text, 260 * 2)


            ElseIf InStr(T_Tmp, "ADDRESS WARNING") Then
                Remote.C_file.Text = F_Label.Text
                Remote.ToolTip1.SetToolTip(Remote.C_file, F_Label.Text)
                Remote.C_File_TargetAction.Text = F_Label.Text
                Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, F_Label.Text)
                M_ParaChr_2.s_current_file2 = Remote.MojiToByte(Remote.C_file.Text, 260 * 2)

            End If
        End If

        Close()

        Cursor = System.Windows.Forms.Cursors.Default

    End Sub
    ''' <summary>
    ''' Deletes the selected file on the device after File_Select2 finds it and, outside command
    ''' mode, the user confirms with OK. The delete is sent as CR U CR CR. On COM_MODE 1, unless
    ''' command_mode is 243, the command is only started: EVENT_STATUS is set to 51 and the method
    ''' returns with the dialog still open. D_Purge_ClickEnd repeats the result steps below on
    ''' Command_Send3_End_Data.
    ''' </summary>
    Public Sub D_Purge_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles D_Purge.Click

        Dim T_Tmp As String
        Dim Index As Short
        Dim ErrCode As Integer
        Dim result As Integer
        Dim ComStr As String
        Dim Next2Node As TreeNode
        Dim Flag As Boolean
        Dim NewChildNode As TreeNode
        Cursor = System.Windows.Forms.Cursors.WaitCursor

        DAME()

        If command_mode > 0 Then
            If command_str = "" Then
                command_err = "100:File not found."

                Close()
                Exit Sub
            Else
                F_Label.Text = command_str
            End If
        End If

        If File_Select2("Purge", F_Label.Text) = False Then
            Close()
            Exit Sub
        End If

        ' Command mode skips the question.
        If command_mode > 0 Then    '100619
            result = MsgBoxResult.Ok
        Else
            result = MsgBox(F_Label.Text & vbCrLf & "Purge OK?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question)
        End If

        ' 1 is MsgBoxResult.Ok; Cancel closes without deleting.
        If result <> 1 Then
            Close()
            Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        Cursor = System.Windows.Forms.Cursors.WaitCursor


        ComStr = Chr(13) & "U" & Chr(13) & Chr(13)
        ' If the asynchronous start fails, the error path runs as it does for a time-out.
        If COM_MODE = 1 And command_mode <> 243 Then    '100727
            EVENT_STATUS = 51   '100727
            Flag = Remote.Command_Send3_start(ComStr)
            If Flag = False Then
                GoTo Error_End
            End If
            Exit Sub

        End If


        T_Tmp = Remote.Command_Send3(ComStr)

        If T_Tmp = "" Then
' Error_End is shared by the time-out, a failed start and a failed func_97 call. In command mode a
' pending FileFolder_Full message takes priority over the time-out text and is consumed.
' Afterwards, command mode turns EVENT_STATUS 51 into 255 and clears command_mode, while GUI mode
' sets EVENT_STATUS to 0.
Error_End:
            tout_err_msg = "111:AF930 Time Out 01"
            If command_mode > 0 Then
                If FileFolder_Full <> "" Then
                    command_err = FileFolder_Full
                    FileFolder_Full = ""
                Else
                    command_err = tout_err_msg
                End If

            Else
                ErrCode = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")    '100618
            End If

            Close()
            Cursor = System.Windows.Forms.Cursors.Default

            If command_mode > 0 Then
                If EVENT_STATUS = 51 Then
                    EVENT_STATUS = 255
                    command_mode = 0
                End If
            Else
                EVENT_STATUS = 0     '100630
            End If

            Exit Sub

        Else

            ' A % reply means the device refused the purge, so nothing local is changed.
            If InStr(T_Tmp, "%") Then
                'Purge error
                Close()
                Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub

            Else
                'Purge ok


                If command_mode = 0 Then
                    If frmTreeView.GetFileType(Next2Node) = 2 Then
                        frmTreeView.SelectedNode = frmTreeView.ParentNode
                    End If


                    ' Outside command mode the listing is refreshed through Remote.func_97, and a
                    ' False result is reported like a time-out.
                    If Remote.func_97() = False Then
                        GoTo Error_End
                    End If
                Else
                    ' Command mode removes the first list entry whose upper-cased text equals the
                    ' name. Setting Index to Count ends the loop after removal. With 5 items and a
                    ' match at 2, Count becomes 4 and Index 4; Next makes it 5, past the original
                    ' bound of 4, so no shifted index is read.
                    For Index = 0 To Remote.PC_file.Items.Count - 1
                        If UCase(GetItemString(Remote.PC_file, Index)) = F_Label.Text Then
                            Remote.PC_file.Items.RemoveAt(Index)
                            Index = Remote.PC_file.Items.Count
                        End If

                    Next

                    If command_mode = 0 Then
                        NewChildNode = frmTreeView.RootAdd("SD Card")

                        For Index = 0 To Remote.PC_file.Items.Count - 1

                            frmTreeView.SelectedNode = frmTreeView.FileAdd(NewChildNode, GetItemString(Remote.PC_file, Index))
                            frmTreeView.TreeView1_NodeMouseClick(Nothing, New System.Windows.Forms.TreeNodeMouseClickEventArgs(frmTreeView.SelectedNode, Windows.Forms.MouseButtons.Left, 1, 0, 0))

                        Next

                        frmTreeView.SelectedNode = NewChildNode
                        frmTreeView.TreeView1_NodeMouseClick(Nothing, New System.Windows.Forms.TreeNodeMouseClickEventArgs(NewChildNode, Windows.Forms.MouseButtons.Left, 1, 0, 0))
                        'Add 100727
                    Else
                        ' When command_disp is True the tree is updated too: the file node is
                        ' removed from the folder node for Remote.C_module.Text, if that node
                        ' exists.
                        If command_disp = True Then
                            Next2Node = frmTreeView.GetFolderNode(Remote.C_module.Text)

                            If IsNothing(Next2Node) = False Then
                                frmTreeView.SelectedNode = Next2Node
                                frmTreeView.FileDel(Next2Node, F_Label.Text)
                            End If

                        End If

                    End If

                End If
            End If

            ' If the purged file was the current one, the current-file boxes, tooltips and both
            ' byte buffers (40 bytes and 520 bytes) are cleared. C_file is upper-cased for the
            ' test because F_Label holds the upper-case name.
            If F_Label.Text = UCase(Remote.C_file.Text) Then
                Remote.C_file.Text = ""
                Remote.ToolTip1.SetToolTip(Remote.C_file, "")
                Remote.C_File_TargetAction.Text = ""
                Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, "")
                M_ParaChr.s_current_file = Remote.MojiToByte(Remote.C_file.Text, 40)
                M_ParaChr_2.s_current_file2 = Remote.MojiToByte(Remote.C_file.Text, 260 * 2)
            End If


        End If

        Close()

        Cursor = System.Windows.Forms.Cursors.Default

    End Sub
    ''' <summary>
    ''' Finishes the asynchronous purge from Command_Send3_End_Data with the same rules as
    ''' D_Purge_Click: empty means time-out, % means refused, and otherwise the local list, tree and
    ''' current-file state are updated. Unlike D_Purge_Click, every exit closes the dialog and sets
    ''' command_mode to 0. A % reply skips the error message but still resets EVENT_STATUS.
    ''' </summary>
    Public Sub D_Purge_ClickEnd()

        Dim T_Tmp As String
        Dim Index As Short
        Dim ErrCode As Integer
        Dim Next2Node As TreeNode
        Dim NewChildNode As TreeNode
        T_Tmp = Command_Send3_End_Data
        If T_Tmp = "" Then
            GoTo Error_End
        Else

            If InStr(T_Tmp, "%") Then
                'Purge error
                GoTo Close_End

            Else
                'Purge ok


                If command_mode = 0 Then
                    If frmTreeView.GetFileType(Next2Node) = 2 Then
                        frmTreeView.SelectedNode = frmTreeView.ParentNode
                    End If


                    If Remote.func_97() = False Then
                        GoTo Error_End
                    End If
                Else
                    For Index = 0 To Remote.PC_file.Items.Count - 1
                        If UCase(GetItemString(Remote.PC_file, Index)) = F_Label.Text Then
                            Remote.PC_file.Items.RemoveAt(Index)
                            Index = Remote.PC_file.Items.Count
                        End If

                    Next

                    If command_mode = 0 Then
                        NewChildNode = frmTreeView.RootAdd("SD Card")

                        For Index = 0 To Remote.PC_file.Items.Count - 1

                            Next2Node = frmTreeView.FileAdd(NewChildNode, GetItemString(Remote.PC_file, Index))

                            frmTreeView.SelectedNode = Next2Node
                            frmTreeView.TreeView1_NodeMouseClick(Nothing, New System.Windows.Forms.TreeNodeMouseClickEventArgs(Next2Node, Windows.Forms.MouseButtons.Left, 1, 0, 0))

                        Next

                        frmTreeView.SelectedNode = NewChildNode
                        frmTreeView.TreeView1_NodeMouseClick(Nothing, New System.Windows.Forms.TreeNodeMouseClickEventArgs(NewChildNode, Windows.Forms.MouseButtons.Left, 1, 0, 0))
                        'Add 100727
                    Else
                        If command_disp = True Then
                            Next2Node = frmTreeView.GetFolderNode(Remote.C_module.Text)

                            If IsNothing(Next2Node) = False Then
                                frmTreeView.SelectedNode = Next2Node
                                frmTreeView.FileDel(Next2Node, F_Label.Text)
                            End If

                        End If

                    End If

                End If
            End If

            If F_Label.Text = UCase(Remote.C_file.Text) Then
                Remote.C_file.Text = ""
                Remote.ToolTip1.SetToolTip(Remote.C_file, "")
                Remote.C_File_TargetAction.Text = ""
                Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, "")
                M_ParaChr.s_current_file = Remote.MojiToByte(Remote.C_file.Text, 40)
                M_ParaChr_2.s_current_file2 = Remote.MojiToByte(Remote.C_file.Text, 260 * 2)
            End If

        End If

        Close()

        Cursor = System.Windows.Forms.Cursors.Default
        ' Command mode moves EVENT_STATUS from 51 to 255 and leaves any other value as is, while
        ' GUI mode always returns it to 0.
        If command_mode > 0 Then
            If EVENT_STATUS = 51 Then
                EVENT_STATUS = 255
            End If
        Else
            EVENT_STATUS = 0
        End If
        command_mode = 0    '100727
        Exit Sub
Error_End:

        tout_err_msg = "111:AF930 Time Out 01"
        If command_mode > 0 Then
            If FileFolder_Full <> "" Then
                command_err = FileFolder_Full
                FileFolder_Full = ""
            Else
                command_err = tout_err_msg
            End If

        Else
            ErrCode = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
        End If

Close_End:
        Close()
        Cursor = System.Windows.Forms.Cursors.Default
        If command_mode > 0 Then
            If EVENT_STATUS = 51 Then
                EVENT_STATUS = 255
            End If
        Else
            EVENT_STATUS = 0     '100630
        End If
        command_mode = 0    '100727
        Exit Sub

    End Sub

    ''' <summary>
    ''' Save sends nothing to the device here; it only records File_MODE as Save and closes.
    ''' command_mode -1 counts as GUI mode for every &gt; 0 and &lt;= 0 test in this form.
    ''' </summary>
    Private Sub D_Save_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles D_Save.Click

        Cursor = System.Windows.Forms.Cursors.WaitCursor
        command_mode = -1
        DAME()

        File_MODE = "Save"

        Close()

        Cursor = System.Windows.Forms.Cursors.Default

    End Sub
    Private Sub F_Label_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F_Label.TextChanged

        ToolTip1.SetToolTip(F_Label, F_Label.Text)

    End Sub
    ''' <summary>
    ''' Each activation outside command mode reloads F_Label from the current PC_file selection; in
    ''' command mode the name set from command_str is kept.
    ''' </summary>
    Private Sub D_File_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        If command_mode <= 0 Then
            F_Label.Text = GetItemString(Remote.PC_file, Remote.PC_file.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same Load/Save/other mapping as File_Select2 but only sends the code with
    ''' Command_Send2. A reply of 1 is treated as failure and the link is reset; the listing is not
    ''' paged.
    ''' </summary>
    Private Function Cmd_Send(ByRef cmd As String) As Boolean

        Select Case cmd
            Case "Load"
                cmd = "UF1"
            Case "Save"
                cmd = "UF2"
            Case Else
                cmd = "UF3"
        End Select

        'add 100618
        If Remote.Reset_ESC() = 0 Then
            Cmd_Send = False
            Exit Function
        End If

        If Remote.Command_Send2(cmd) = 1 Then
            Remote.Reset_ESC()
            Cmd_Send = False
            Exit Function
        End If

        Cmd_Send = True

    End Function

    ''' <summary>
    ''' Disables all four buttons so that events handled during DoEvents polling cannot start a
    ''' second command or a cancel midway.
    ''' </summary>
    Private Sub DAME()
        D_Load.Enabled = False
        D_Save.Enabled = False
        D_Purge.Enabled = False
        D_Cancel.Enabled = False
    End Sub
End Class
