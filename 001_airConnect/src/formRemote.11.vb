' Handles the remote form's buttons and inputs: choosing the interface mode, starting device
' actions, opening the file, module, log and checksum dialogs, clearing the device buffer, and
' saving settings when the form closes. The shared integer command_mode works as a busy lock. Most
' handlers refuse to start unless it is 0, set it to -1 while their modal dialog or command runs,
' and put it back to 0 afterwards; FUNC_2_Click also accepts 2 and 12, so it can run inside
' another command. Many handlers also refuse while iEDIT is nonzero, which the TextChanged and
' SelectedIndexChanged handlers arrange through iEdit_set. The chosen action reaches each dialog
' through globals set just before ShowDialog, such as Dev_mode, File_MODE and File_ACT, and
' FUNC_2_Click and FUNC_2_ClickEnd split one buffer-clear command into a start and a finish when
' the asynchronous send path is taken.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class formRemote
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selecting this option sets COM_MODE to 1, the value FUNC_2_Click tests before taking its
    ''' asynchronous send path, and enables the address and port inputs. Nothing happens when it
    ''' becomes unchecked; the handler of the newly checked option sets the state instead.
    ''' </summary>
    Private Sub CommIF2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommIF2.CheckedChanged

        ' eventSender is typed Object, so Checked is resolved by late binding, which Option Strict
        ' Off permits.
        If eventSender.Checked Then

            COM_MODE = 1
            Frame16.Enabled = True
            Label51.Enabled = True
            Label52.Enabled = True
            cmbAddress.Enabled = True
            Port.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' COM_MODE 3 disables the address and port inputs, so those inputs stay editable only while
    ''' mode 1 is selected.
    ''' </summary>
    Private Sub CommIF3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommIF3.CheckedChanged

        If eventSender.Checked Then
            COM_MODE = 3
            Frame16.Enabled = False
            Label51.Enabled = False
            Label52.Enabled = False
            cmbAddress.Enabled = False
            Port.Enabled = False
        End If

    End Sub

    Private Sub copy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles copy.Click
        Dim iANS As Short

        ' A nonzero command_mode means another operation holds the device, so this handler shows
        ' the busy message and leaves without changing any state.
        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        ' iEDIT becomes nonzero through iEdit_set when a parameter input changes, and the action
        ' is refused until those edits have been applied or cancelled.
        If iEDIT = 0 Then

            ' Marked busy before the confirmation box, so a second click that arrives while the
            ' box is open is rejected by the check above.
            command_mode = -1
            ' OkCancel plus Question gives two buttons with the question icon, and only the Ok
            ' result starts the action.
            iANS = MsgBox("COPY ?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Target Action")
            If iANS = MsgBoxResult.Ok Then
                Me.Cursor = Cursors.WaitCursor
                ' Dev_mode tells formDEV_FUNC which action to run: 2 here, 1 in epr_Click and 3 in
                ' erase_Renamed_Click.
                Dev_mode = 2 'copy
                DEV_FUNC = New formDEV_FUNC
                ' ShowDialog blocks until the dialog closes, so the cursor restore and the reset
                ' of command_mode below run only after the action has finished.
                DEV_FUNC.ShowDialog()
                Me.Cursor = Cursors.Default
            End If
            ' Reset on both the Ok and the Cancel path, which releases the lock taken before the
            ' confirmation.
            command_mode = 0
        Else
            ' The result is not used; the box only reminds the user that edited parameters are
            ' still pending.
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If

    End Sub


    ''' <summary>
    ''' Typing and picking from the list both count as an edit, so both events mark the parameters
    ''' as changed.
    ''' </summary>
    Private Sub CSI_Baud_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CSI_Baud.TextChanged
        Call iEdit_set()
    End Sub

    Private Sub CSI_Baud_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CSI_Baud.SelectedIndexChanged
        Call iEdit_set()

    End Sub

    '電気的 特性
    Sub epr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles epr.Click
        Dim iANS As Short

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If


        If iEDIT = 0 Then

            command_mode = -1
            iANS = MsgBox("E.P.R ?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Target Action")
            If iANS = MsgBoxResult.Ok Then
                Me.Cursor = Cursors.WaitCursor
                ' Value 1 selects this action in formDEV_FUNC.
                Dev_mode = 1 '電気的　特性
                DEV_FUNC = New formDEV_FUNC
                DEV_FUNC.ShowDialog()
                Me.Cursor = Cursors.Default
            End If
            command_mode = 0
        Else
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If

    End Sub

    ''' <summary>
    ''' Same sequence as copy_Click, but it passes Dev_mode 3 to formDEV_FUNC.
    ''' </summary>
    Private Sub erase_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles erase_Renamed.Click
        Dim iANS As Short

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then

            command_mode = -1
            iANS = MsgBox("ERASE ?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Target Action")
            If iANS = MsgBoxResult.Ok Then
                Me.Cursor = Cursors.WaitCursor
                Dev_mode = 3 '消去
                DEV_FUNC = New formDEV_FUNC
                DEV_FUNC.ShowDialog()
                Me.Cursor = Cursors.Default
            End If
            command_mode = 0
        Else
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If

    End Sub

    Private Sub F_F0_F_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles F_F0_F.TextChanged
        Call iEdit_set()

    End Sub

    Private Sub F_F0_F_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles F_F0_F.KeyPress
        ' data1_chk returns the key code to use, or 0 to reject the key. The returned code is
        ' written back into KeyChar, so the function can also replace a character.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyAscii = data1_chk(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A rejected key is marked Handled, so the text box never receives it.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub F_F0_F_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles F_F0_F.Leave
        ' Pads on the left to exactly eight characters by taking the last 8 of eight zeros plus
        ' the text. For example, "12" becomes "00000012". A longer entry keeps only its last eight
        ' characters, so "123456789" becomes "23456789".
        F_F0_F.Text = Microsoft.VisualBasic.Right("00000000" & F_F0_F.Text, 8)
        ' The padded text passes through BLOCK_ARA with "F"; the matching field F_F0_L passes "R".
        F_F0_F.Text = BLOCK_ARA(F_F0_F.Text, "F")

    End Sub


    Private Sub F_F0_L_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles F_F0_L.TextChanged
        Call iEdit_set()

    End Sub

    ''' <summary>
    ''' Same key filter as F_F0_F_KeyPress: a 0 from data1_chk discards the key.
    ''' </summary>
    Private Sub F_F0_L_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles F_F0_L.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyAscii = data1_chk(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same eight-character left padding as F_F0_F_Leave before BLOCK_ARA, but with "R".
    ''' </summary>
    Private Sub F_F0_L_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles F_F0_L.Leave
        F_F0_L.Text = Microsoft.VisualBasic.Right("00000000" & F_F0_L.Text, 8)
        F_F0_L.Text = BLOCK_ARA(F_F0_L.Text, "R")


    End Sub

    Private Sub file_load_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles file_load.Click
        Dim iANS As Integer

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If


        If iEDIT = 0 Then
            ' Unlike the module handlers, the file handlers show the wait cursor for the whole
            ' time the dialog is open.
            Me.Cursor = Cursors.WaitCursor
            command_mode = -1
            FUNC123 = New formFUNC123
            FUNC123.Text = "File Name"
            ' formFUNC123 reads File_MODE to decide what to do with the name it collects. It is
            ' cleared afterwards, so a later opening of the form does not inherit "Load".
            File_MODE = "Load"
            FUNC123.ShowDialog()
            command_mode = 0
            Me.Cursor = Cursors.Default
            File_MODE = ""
        Else
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If


    End Sub

    Private Sub file_purge_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles file_purge.Click
        Dim iANS As Integer

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then
            Me.Cursor = Cursors.WaitCursor
            command_mode = -1

            ' Toggles Purge_flag before the dialog opens: a value of 2 becomes 0, and any other
            ' value, such as 0 or 1, becomes 1.
            If Purge_flag = 2 Then
                Purge_flag = 0
            Else
                Purge_flag = 1
            End If
            ' Once a purge has run, later purges first select the folder node named by
            ' C_module.Text and call the tree's click handler directly. This refreshes the tree
            ' view before the dialog opens.
            If current_purge_flag = True Then
                frmTreeView.SelectedNode = frmTreeView.GetFolderNode(C_module.Text)
                ' The click is simulated with a Nothing sender and a left single click at 0,0 on
                ' the selected node, so the handler must not depend on the sender.
                frmTreeView.TreeView1_NodeMouseClick(Nothing, New TreeNodeMouseClickEventArgs(frmTreeView.SelectedNode, MouseButtons.Left, 1, 0, 0))
            End If
            FUNC123 = New formFUNC123
            FUNC123.Text = "File Name"
            File_MODE = "Purge"
            FUNC123.ShowDialog()
            ' Set after every purge dialog, so from the second purge onward the tree refresh above
            ' takes place.
            current_purge_flag = True
            command_mode = 0
            Me.Cursor = Cursors.Default
            File_MODE = ""
        Else
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If


    End Sub

    Private Sub file_save_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles file_save.Click
        Dim iANS As Integer

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then
            Me.Cursor = Cursors.WaitCursor
            command_mode = -1

            ' Save always resynchronises the tree to the current module before asking for a file
            ' name, whereas purge does so only after its first run.
            frmTreeView.SelectedNode = frmTreeView.GetFolderNode(C_module.Text)
            frmTreeView.TreeView1_NodeMouseClick(Nothing, New TreeNodeMouseClickEventArgs(frmTreeView.SelectedNode, MouseButtons.Left, 1, 0, 0))

            FUNC123 = New formFUNC123
            FUNC123.Text = "File Name"
            File_MODE = "Save"
            FUNC123.ShowDialog()
            command_mode = 0
            Me.Cursor = Cursors.Default
            File_MODE = ""
        Else
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If


    End Sub

    Private Sub Remote_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The handler works on a local copy of Cancel and writes it back at the end. Paths that
        ' leave early keep the event's original value.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Dim iret As Integer

        ' The message below says a StartMode of 1 means the form was opened through COM. In that
        ' case the user must confirm before the device connection is released.
        If App.StartMode <> 1 Then

            ' Closes the device only if it is open but disposes it in both cases, so airUSB cannot
            ' be used after this point.
            If airUSB.isOpen Then
                airUSB.USB_CloseDevice()
            End If
            airUSB.Dispose()
            ' On a user close, settings are saved and the handler returns at once, skipping the
            ' 500 ms pause below.
            If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
                Reg_Save()
                Exit Sub
            End If
        Else
            ' Critical (16) plus Question (32) sums to Exclamation (48), so the box shows the
            ' exclamation icon together with OK and Cancel.
            iret = MsgBox("This form is called from COM.", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Unload")
            If iret = MsgBoxResult.Ok Then
                If airUSB.isOpen Then
                    airUSB.USB_CloseDevice()
                End If
                airUSB.Dispose()
                If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
                    Reg_Save()
                    Exit Sub
                End If
            Else
                ' Refusing keeps the form open and leaves the device connection untouched. The
                ' cancellation takes effect only after the pause below.
                Cancel = True
            End If
        End If

        ' Reached on non-user close reasons and on a refused COM close, which delays the close or
        ' the cancellation by half a second.
        Sleep(500)

        eventArgs.Cancel = Cancel

    End Sub

    Private Sub Reg_Save()
        ' Each SaveSetting call writes one value into the program's registry section under the
        ' named section and key. The Dir section holds the last paths used by each file function.
        SaveSetting("airConnect", "Basic", "App_Path", App.DirectoryPath) 'Defのデフォルトパス
        SaveSetting("airConnect", "Dir", "func61_file", func61_file)
        SaveSetting("airConnect", "Dir", "func62_file", func62_file)
        SaveSetting("airConnect", "Dir", "func41_file", func41_file)
        SaveSetting("airConnect", "Dir", "func42_file", func42_file)
        SaveSetting("airConnect", "Dir", "func43_file", func43_file)
        SaveSetting("airConnect", "Dir", "func44_file", func44_file)
        SaveSetting("airConnect", "Dir", "func45_file", func45_file)
        SaveSetting("airConnect", "Dir", "func4B_file", func4B_file)
        SaveSetting("airConnect", "Dir", "prm_load_file", prm_load_file)
        SaveSetting("airConnect", "Dir", "funcB7_folder", funcB7_folder)
        SaveSetting("airConnect", "Dir", "funcB8_folder", funcB8_folder)
        SaveSetting("airConnect", "Dir", "funcCA4_file", funcCA4_file)

        SaveSetting("airConnect", "Dir", "licence_text", licence_text)
        SaveSetting("airConnect", "Dir", "licence_file", licence_file)
        SaveSetting("airConnect", "Dir", "firmupdate_file", firmupdate_file)
        SaveSetting("airConnect", "Dir", "batchdownload_folder", batchdownload_folder)
        SaveSetting("airConnect", "Dir", "hardversion_file", hardversion_file)

        ' Sleep_Time is passed as the value, so it is converted to text for the registry.
        SaveSetting("airConnect", "TIMEOUT", "SLEEP", Sleep_Time)
        Dim i As Short
        ' Writes the fixed slots IP1 to IP7 from list items 1 to 7, so item 0 is never stored.
        ' Slots with no item are written empty so stale entries are cleared. For example, with 4
        ' items (indexes 0 to 3), IP1 to IP3 receive items 1 to 3 and IP4 to IP7 become empty.
        For i = 1 To 7
            If i < cmbAddress.Items.Count Then
                ' Str puts a leading space before positive numbers, so Trim turns " 3" into "3"
                ' and the key becomes "IP3".
                SaveSetting("airConnect", "IP", "IP" & Trim(Str(i)), Support.GetItemString(cmbAddress, i))
            Else
                SaveSetting("airConnect", "IP", "IP" & Trim(Str(i)), "")
            End If
        Next

        ' The checkbox is stored as the text "1" or "0".
        If chkAutoClearBuffer.Checked = True Then
            SaveSetting("airConnect", "Basic", "AutoClearBuffer", "1")
        Else
            SaveSetting("airConnect", "Basic", "AutoClearBuffer", "0")
        End If
    End Sub

    ''' <summary>
    ''' Checks only the busy lock, not iEDIT, so the checksum dialog opens even while parameter
    ''' edits are pending.
    ''' </summary>
    Private Sub FUNC_93_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FUNC_93.Click
        Dim iANS As Integer

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        command_mode = -1
        Check_Sum = New formCheck_Sum
        Check_Sum.ShowDialog()
        command_mode = 0
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub M_copy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles M_copy.Click
        Dim iANS As Integer

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If


        If iEDIT = 0 Then
            command_mode = -1
            ' SI_exec_flg is True only while the module dialog is open, which lets shared code
            ' tell that a module command is in progress.
            SI_exec_flg = True
            FUNC123 = New formFUNC123
            FUNC123.Text = "Module Name"
            ' Module commands pass their action to formFUNC123 through File_MODE, with the title
            ' "Module Name" instead of "File Name"; this handler uses "Copy".
            File_MODE = "Copy"
            FUNC123.ShowDialog()
            SI_exec_flg = False
            command_mode = 0
        Else
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If

    End Sub

    Private Sub M_create_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles M_create.Click
        Dim iANS As Integer

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If


        If iEDIT = 0 Then
            command_mode = -1
            SI_exec_flg = True
            FUNC123 = New formFUNC123
            FUNC123.Text = "Module Name"
            ' Same module-dialog sequence as M_copy_Click, with File_MODE "Create".
            File_MODE = "Create"
            FUNC123.ShowDialog()
            SI_exec_flg = False
            command_mode = 0
        Else
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If

    End Sub


    Private Sub M_delete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles M_delete.Click
        Dim iANS As Integer

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If


        If iEDIT = 0 Then
            command_mode = -1
            SI_exec_flg = True
            FUNC123 = New formFUNC123
            FUNC123.Text = "Module Name"
            ' Same module-dialog sequence, with File_MODE "Delete".
            File_MODE = "Delete"
            FUNC123.ShowDialog()
            SI_exec_flg = False

            command_mode = 0
        Else
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If

    End Sub

    Private Sub M_exchange_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles M_exchange.Click
        Dim iANS As Integer

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If


        If iEDIT = 0 Then
            command_mode = -1
            SI_exec_flg = True
            FUNC123 = New formFUNC123
            FUNC123.Text = "Module Name"
            ' Exchanging modules passes File_MODE "Select" to formFUNC123.
            File_MODE = "Select"
            FUNC123.ShowDialog()
            SI_exec_flg = False
            command_mode = 0
        Else
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If


    End Sub

    ' Command13(0) purges one file of the current module, Command13(1) all of them ("UF7").
    Private Sub Command13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command13.Click
        ' GetIndex returns the position of the clicked button in the control array, which chooses
        ' the handler to run.
        If Command13.GetIndex(eventSender) = 0 Then
            file_purge_Click(eventSender, eventArgs)
        Else
            All_Delete_Click()
        End If
    End Sub

    ' Command14(0..5): YIM folder select, create, delete, copy, download (B7), upload (B8), in the
    ' order folder_disp enables them.
    Private Sub Command14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command14.Click
        ' Indexes 0 to 3 reuse the module handlers with their own busy and edit checks, while 4
        ' and 5 call the YIM load and save routines directly.
        Select Case Command14.GetIndex(eventSender)
            Case 0
                M_exchange_Click(eventSender, eventArgs)
            Case 1
                M_create_Click(eventSender, eventArgs)
            Case 2
                M_delete_Click(eventSender, eventArgs)
            Case 3
                M_copy_Click(eventSender, eventArgs)
            Case 4
                Load_YIM_Button()
            Case 5
                Save_YIM_Button()
        End Select
    End Sub

    Private Sub M_list_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles M_list.SelectedIndexChanged

        ' Puts the selected entry's text in the tooltip, so an entry too long for the list width
        ' can still be read.
        ToolTip1.SetToolTip(M_list, M_list.Text)
    End Sub

    Private Sub oFormat_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles oFormat.SelectedIndexChanged
        Call iEdit_set()

    End Sub

    Public Sub FUNC_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FUNC_2.Click
        Dim retS As String
        Dim iError As Short
        Dim iANS As Integer
        Dim bANS As Boolean

        ' Besides idle (0), this also runs when command_mode is 2 or 12, so another command in
        ' progress can call it as a step.
        If command_mode <> 0 And command_mode <> 2 And command_mode <> 12 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then
            ' Only a direct user click, with command_mode 0, asks for confirmation; a call from a
            ' running command proceeds at once.
            If command_mode = 0 Then
                iANS = MsgBox("Clear Buffer ?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Function")
                If iANS = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
            End If

            Me.Cursor = Cursors.WaitCursor


            ' Takes the lock only when idle, so a caller's mode of 2 or 12 stays visible to the
            ' checks below.
            If command_mode = 0 Then
                command_mode = -1
            End If

            ' Key_onoff(0) and the disabled button block further input until the send finishes,
            ' either below or in FUNC_2_ClickEnd.
            Call Key_onoff(0)

            FUNC_2.Enabled = False

            iError = 0

            ' A result of 0 from Reset_ESC counts as failure, and the clear command is then not
            ' sent.
            If Reset_ESC() = 0 Then

                iError = 1

            Else

                ' In interface mode 1, unless called with command_mode 2, the command is only
                ' started here. EVENT_STATUS is set to &H29 (the S suffix makes it a Short
                ' literal) and the same sequence of commands is sent.
                If COM_MODE = 1 And command_mode <> 2 Then
                    EVENT_STATUS = &H29S
                    bANS = Command_Send3_start("U2" & Chr(&HD) & "U" & Chr(&HD))
                    ' On a successful start the method returns with input still disabled, the wait
                    ' cursor on and command_mode unchanged. FUNC_2_ClickEnd performs the remaining
                    ' steps on the data from Command_Send3_End_Data.
                    If bANS = True Then
                        Exit Sub
                    Else
                        iError = 1
                    End If
                Else
                    ' Synchronous path: an empty reply counts as a failure.
                    retS = Command_Send3("U2" & Chr(&HD) & "U" & Chr(&HD))
                    If retS = "" Then
                        iError = 1
                    Else
                        ' A reply without "%" clears the current file display, its tooltips and
                        ' both byte buffers. MojiToByte fills them to 40 and 520 bytes, so no
                        ' stale name remains. A reply containing "%" leaves them as they were.
                        If InStr(retS, "%") = 0 Then
                            C_file.Text = ""
                            ToolTip1.SetToolTip(C_file, "")
                            C_File_TargetAction.Text = ""
                            ToolTip1.SetToolTip(C_File_TargetAction, "")
                            M_ParaChr.s_current_file = MojiToByte(C_file.Text, 40 + 0)
                            M_ParaChr_2.s_current_file2 = MojiToByte("", 520 + 0)
                        End If
                    End If
                End If
            End If

            If iError = 1 Then
                ' If nothing more specific was recorded, the default time-out text is used.
                If tout_err_msg = "" Then tout_err_msg = "111:AF930 Time Out 01"
                ' Inside a caller's command (a positive mode), the error goes to command_err for
                ' the caller to report instead of a message box.
                If command_mode > 0 Then
                    command_err = tout_err_msg
                Else
                    iANS = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
                End If

                ' Sends Reset_ESC again after non-time-out errors only.
                If InStr(tout_err_msg, "AF930 Time Out") = 0 Then Call Reset_ESC()

            End If

            Call Key_onoff(1)

            FUNC_2.Enabled = True

            ' Within a caller's command, an EVENT_STATUS still at &H29 becomes 255; when idle it
            ' is cleared to 0.
            If command_mode > 0 Then
                If EVENT_STATUS = &H29 Then
                    EVENT_STATUS = 255
                End If
            Else
                EVENT_STATUS = 0
            End If

            ' Set to 0 even when the method was entered with 2 or 12, which also ends the caller's
            ' mode.
            command_mode = 0

            Me.Cursor = Cursors.Default
        Else
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If

    End Sub
    ''' <summary>
    ''' Finishes the asynchronous path FUNC_2_Click starts. It runs the same reply check, error
    ''' handling and restore steps, and reads the reply from Command_Send3_End_Data instead of
    ''' Command_Send3.
    ''' </summary>
    Public Sub FUNC_2_ClickEnd()

        Dim retS As String
        Dim iError As Short
        Dim iANS As Integer

        ' An empty result is treated like a time-out, the same as an empty synchronous reply.
        retS = Command_Send3_End_Data
        iError = 0
        If retS = "" Then
            iError = 1
        Else
            If InStr(retS, "%") = 0 Then
                C_file.Text = ""
                ToolTip1.SetToolTip(C_file, "")
                C_File_TargetAction.Text = ""
                ToolTip1.SetToolTip(C_File_TargetAction, "")
                M_ParaChr.s_current_file = MojiToByte(C_file.Text, 40 + 0)
                M_ParaChr_2.s_current_file2 = MojiToByte("", 520 + 0)
            End If
        End If

        If iError = 1 Then
            If tout_err_msg = "" Then tout_err_msg = "111:AF930 Time Out 01"
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                iANS = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
            End If

            If InStr(tout_err_msg, "AF930 Time Out") = 0 Then Call Reset_ESC()

        End If

        Call Key_onoff(1)

        FUNC_2.Enabled = True

        If command_mode > 0 Then
            If EVENT_STATUS = &H29 Then
                EVENT_STATUS = 255
            End If
        Else
            EVENT_STATUS = 0
        End If

        ' Releases the lock that FUNC_2_Click left held when it returned after starting the send.
        command_mode = 0

        Me.Cursor = Cursors.Default

    End Sub
    Public Sub FUNC_41_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FUNC_41.Click
        Dim iANS As Integer

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If


        If iEDIT = 0 Then
            command_mode = -1
            ' File_ACT tells formFile which job to run; FUNC_42_Click and FUNC_61_Click differ
            ' only in this value.
            File_ACT = "FUNC 41"
            File = New formFile
            File.ShowDialog()
            command_mode = 0
        Else
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If

    End Sub

    Private Sub FUNC_42_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FUNC_42.Click
        Dim iANS As Integer

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If


        If iEDIT = 0 Then
            command_mode = -1
            File_ACT = "FUNC 42"
            File = New formFile
            File.ShowDialog()
            command_mode = 0
        Else
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If

    End Sub

    Public Sub FUNC_61_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FUNC_61.Click
        Dim iANS As Integer

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If


        If iEDIT = 0 Then
            command_mode = -1
            File_ACT = "FUNC 61"
            File = New formFile
            File.ShowDialog()
            command_mode = 0
        Else
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If


    End Sub


    ''' <summary>
    ''' Command4, Command6 and Command10 open formFile for FUNC 43, 45 and 4B. Command5, cmdSaveLog
    ''' and cmdSaveAllLog pass toPC as True and open formAF200File.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        File_Dialog_Show("FUNC 43", False)
    End Sub

    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        File_Dialog_Show("FUNC 44", True)
    End Sub

    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        File_Dialog_Show("FUNC 45", False)
    End Sub

    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        File_Dialog_Show("FUNC 4B", False)
    End Sub

    Private Sub cmdSaveLog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveLog.Click
        File_Dialog_Show("FUNC CA4", True)
    End Sub

    Private Sub cmdSaveAllLog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveAllLog.Click
        File_Dialog_Show("SAVE ALL LOG", True)
    End Sub

    Private Sub cmdPurgeLog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPurgeLog.Click
        Dim iANS As Integer

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If
        ' Checks only the busy lock, with no iEDIT check or confirmation here; the purge dialog
        ' handles the choice.
        command_mode = -1
        frmPurgeLogFile = New formPurgeLogFile
        frmPurgeLogFile.ShowDialog()
        command_mode = 0
    End Sub

    Private Sub cmdPurgeAllLog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPurgeAllLog.Click
        Dim iANS As Integer

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If
        ' Question (32) plus Critical (16) sums to Exclamation (48), so this shows the exclamation
        ' icon with OK and Cancel.
        iANS = MsgBox("Log File All Purge ?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Purge All Log Files")
        If iANS = MsgBoxResult.Cancel Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        command_mode = -1
        ' Keyboard input is turned off for the duration of FCA6_Exec and then turned back on.
        Call Key_onoff(0)
        FCA6_Exec()
        Call Key_onoff(1)
        command_mode = 0
        Me.Cursor = Cursors.Default
    End Sub

    ' Opens formFile, or formAF200File when toPC (saves to the PC), for the job File_ACT names,
    ' as FUNC_41_Click does.
    Private Sub File_Dialog_Show(ByVal act As String, ByVal toPC As Boolean)
        Dim iANS As Integer

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then
            command_mode = -1
            File_ACT = act
            ' The toPC argument alone decides which dialog opens; File_ACT is already set before
            ' either one reads it.
            If toPC Then
                AF200File = New formAF200File
                AF200File.ShowDialog()
            Else
                File = New formFile
                File.ShowDialog()
            End If
            command_mode = 0
        Else
            iANS = MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If

    End Sub

End Class
