' Browses for files or folders and runs the transfer between the PC and the connected device that
' the shared File_ACT string names. File_Shown prepares the Drive1/Dir1/File1 browser for that
' action. File_RW_Click then dispatches to an *_EXECUTE routine, which validates the path, calls
' Remote.Reset_ESC and hands the data to Remote's send and receive methods. When command_mode is
' above zero a command drives the run: the path comes from command_str and errors go to
' command_err instead of message boxes. Over COM_MODE 1 some downloads return early, and
' FUNC41_EXECUTE_END or FUNC43_EXECUTE_END completes them later.
Option Explicit On
Imports Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class formFile
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drive index recorded in File_Load. Drive1_SelectedIndexChanged falls back to it when a
    ''' chosen drive cannot be opened, so a failed switch returns to the drive that was selected
    ''' when the form loaded.
    ''' </summary>
    Dim iSelect As Short
    ''' <summary>
    ''' Full path of the file FUNC41_EXECUTE began sending. FUNC41_EXECUTE_END reads it later to
    ''' derive the name it reports, because an asynchronous send finishes after FUNC41_EXECUTE has
    ''' returned.
    ''' </summary>
    Dim func4x_filename As String
    Dim esc_file_ As String

    Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CANCEL.Click
        Call Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps File1 on the folder now shown in Dir1 and puts its current file into Text1. For the
    ''' folder actions (FUNC B7 and Batch_Download) the folder itself is the selection, so its path
    ''' replaces the file name in Text1.
    ''' </summary>
    Private Sub Dir1_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dir1.Change
        File1.Path = Dir1.Path
        Text1.Text = File1.FileName
        If File_ACT = "FUNC B7" Or File_ACT = "Batch_Download" Then
            Text1.Text = Dir1.Path
        End If
    End Sub

    Private Sub Dir1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dir1.SelectedIndexChanged
        ToolTip1.SetToolTip(Dir1, Dir1.Path)
    End Sub

    ''' <summary>
    ''' Setting Dir1 to a drive that cannot be read raises an error. With errors resumed, Err is
    ''' tested after the assignment, and the drive saved in iSelect is selected and applied again so
    ''' Dir1 keeps a valid path before File1 follows it.
    ''' </summary>
    Private Sub Drive1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Drive1.SelectedIndexChanged
        On Error Resume Next
        If Err.Number <> 0 Then
            Drive1.SelectedIndex = iSelect
        End If
        Me.Dir1.Path = Me.Drive1.Drive
        If Err.Number <> 0 Then
            Drive1.SelectedIndex = iSelect
            Me.Dir1.Path = Me.Drive1.Drive
        End If
        File1.Path = Dir1.Path
        Text1.Text = File1.FileName
    End Sub

    ''' <summary>
    ''' Runs the action named in File_ACT with a wait cursor while the buttons and text boxes are
    ''' disabled. Most branches first store Dir1.Path in a shared per-action variable (func41_file,
    ''' func42_file and so on), which File_Shown reads to reopen that folder the next time. A result
    ''' of 1 clears File_ACT and iEDIT. Branches that start an asynchronous send exit early and
    ''' leave the controls disabled until File_RW_FUNC_4x_end runs.
    ''' </summary>
    Public Sub File_RW_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles File_RW.Click
        Dim result As Boolean
        Dim loop1 As Integer
        Dim tbuf As String
        Dim ret As Short
        Dim result3 As Boolean
        ' The controls stay disabled for the whole run, so neither the action button nor Cancel
        ' can be clicked while a transfer is in progress.
        Me.Cursor = Cursors.WaitCursor
        Me.File_RW.Enabled = False
        Me.CANCEL.Enabled = False
        Me.Text1.Enabled = False
        Me.Text2.Enabled = False

        Select Case File_ACT
            Case "FUNC 41"
                ret = 1
                ' When command_mode is -1 (interactive) and auto-clear is ticked,
                ' Remote.FUNC_2_Click runs first with command_mode 2 so that it reports through
                ' command_err. An error there shows a message, closes the form and skips the
                ' download. In both cases command_mode is set back to -1 afterwards.
                If command_mode = -1 Then
                    If Remote.chkAutoClearBuffer.Checked = True Then
                        command_err = ""
                        command_mode = 2
                        Remote.FUNC_2_Click(Nothing, New System.EventArgs())
                        If command_err <> "" Then
                            MsgBox(command_err, MsgBoxStyle.Exclamation, "AF930 ERROR")
                            command_mode = -1
                            ret = 0
                            Me.Close()
                        End If
                        command_mode = -1
                    End If
                End If
                If ret = 1 Then
                    func41_file = Dir1.Path
                    ret = FUNC41_EXECUTE()
                    ' A result of 1 over COM_MODE 1, with command_mode other than 65, means
                    ' FUNC41_EXECUTE has only started an asynchronous send. Leaving here keeps the
                    ' controls disabled until FUNC41_EXECUTE_END finishes the job.
                    ' Batch_Download_EXECUTE uses 65 to force a synchronous send.
                    If ret = 1 And COM_MODE = 1 And command_mode <> 65 Then
                        Exit Sub
                    End If
                End If
            Case "FUNC 42"
                func42_file = Dir1.Path
                ret = FUNC42_EXECUTE()
            Case "FUNC 43"
                func43_file = Dir1.Path
                ret = FUNC43_EXECUTE()
                ' Same early exit for an asynchronous bundle send. command_mode 67 (batch) and
                ' 1232 (firmware and hard version) are the synchronous cases, handled by
                ' FUNC43_EXECUTE_END otherwise.
                If ret = 1 And COM_MODE = 1 And command_mode <> 67 And command_mode <> 1232 Then
                    Exit Sub
                End If
            Case "FUNC 45"
                func45_file = Dir1.Path
                ret = FUNC45_EXECUTE()
            Case "FUNC 4B"
                func4B_file = Dir1.Path
                ret = FUNC4B_EXECUTE()
            Case "FUNC 61"
                func61_file = Dir1.Path
                ret = FUNC61_EXECUTE()
            Case "FUNC 62"
                func62_file = Dir1.Path
                ' FUNC 62 saves the parameters read from the device into a .PRM file through
                ' HD_To_Save. It is the counterpart of FUNC61_EXECUTE.
                ret = HD_To_Save()
            Case "FUNC B7"
                funcB7_folder = Dir1.Path
                ret = FUNCB7_EXECUTE()
            Case "SaveLicence"
                licence_text = Dir1.Path
                ret = SaveLicence()
            Case "AddLicence"
                ' Adding a license transfers nothing here: the joined path goes into
                ' Remote.txtLicence and the form closes. The backslash test avoids a doubled
                ' separator at a drive root. For example, 'C:\' with 'a.ALC' gives 'C:\a.ALC', and
                ' 'C:\lic' with it gives 'C:\lic\a.ALC'.
                licence_file = Dir1.Path
                If Microsoft.VisualBasic.Right(Dir1.Path, 1) <> "\" Then
                    tbuf = Dir1.Path & "\" & Text1.Text
                Else
                    tbuf = Dir1.Path & Text1.Text
                End If
                Remote.txtLicence.Text = tbuf
                Me.Close()
                ret = 1
            Case "FirmUpdate"
                firmupdate_file = Dir1.Path
                If Microsoft.VisualBasic.Right(Dir1.Path, 1) <> "\" Then
                    tbuf = Dir1.Path & "\" & Text1.Text
                Else
                    tbuf = Dir1.Path & Text1.Text
                End If

                ' The extension decides the route. An .APD file is first copied to the device by
                ' FUNC43_EXECUTE under command_mode 1232, which runs synchronously and reports
                ' through command_err, and FBB_Exec then runs. Any other file from the *.APD;*.LGF
                ' filter goes straight to FCB7_Exec, so ret is forced to 1 to let that branch
                ' proceed.
                result = tbuf.ToUpper.EndsWith(".APD")
                If result = True Then
                    SI_exec_flg = True
                    command_mode = 1232
                    command_err = ""
                    command_str = tbuf
                    ret = FUNC43_EXECUTE()
                Else
                    ret = 1
                End If
                If ret = 0 Then
                    MsgBox(command_err, MsgBoxStyle.Critical, "Firm Update")
                Else
                    ' Remote's keys are switched off and pending events processed so the main
                    ' window repaints before the long step. Setting command_mode to -1 makes
                    ' FBB_Exec and FCB7_Exec report with message boxes.
                    Remote.Cursor = Cursors.WaitCursor
                    Remote.Key_onoff(0)
                    System.Windows.Forms.Application.DoEvents()
                    command_mode = -1
                    If result = True Then
                        result3 = Me.FBB_Exec()
                    Else
                        result3 = Me.FCB7_Exec(tbuf)
                    End If

                    ' After a successful update a USB link (COM_MODE 3) is closed and disposed.
                    ' Twenty one-second sleeps, with events processed between them, give about 20
                    ' seconds before a new USBComm is created. Remote.Comm_Test_Click then
                    ' reconnects under command_mode 0.
                    If result3 = True Then
                        If COM_MODE = 3 Then
                            airUSB.USB_CloseDevice()
                            airUSB.Dispose()
                        End If
                        For loop1 = 1 To 20
                            System.Windows.Forms.Application.DoEvents()
                            Sleep(1000)
                        Next
                        If COM_MODE = 3 Then
                            airUSB = New USBComm()
                        End If
                        command_mode = 0
                        Remote.Comm_Test_Click(Nothing, New System.EventArgs())
                        ' For an .APD update, the file name in Text1 is purged through FUNC123 in
                        ' Purge mode with command_mode 248 and SI_exec_flg set around the call.
                        ' SetHardVersion takes the same step after FCF1_Exec.
                        If result = True Then
                            command_mode = 248
                            command_err = ""
                            command_str = Text1.Text
                            SI_exec_flg = True
                            FUNC123.filename.Text = command_str
                            FUNC123.MODE.Text = "Purge"
                            FUNC123.FL_OK_Click(Nothing, New System.EventArgs())
                            SI_exec_flg = False
                        End If
                        Remote.SSTab1.SelectedIndex = 3
                    Else
                        ' Only this failure branch calls Key_onoff(1) and restores Remote's
                        ' cursor.
                        Remote.Key_onoff(1)
                        Remote.Cursor = Cursors.Default
                    End If

                    ' A message in command_err takes precedence over the success notice, so an
                    ' error raised during the reconnect or the purge is what the user sees.
                    If command_err <> "" Then
                        MsgBox(command_err, MsgBoxStyle.Critical, "Firm Update")
                    Else
                        If result3 Then
                            MsgBox("Firm Update finished.", MsgBoxStyle.Information, "Firm Update")
                        End If
                    End If
                End If
                Me.Close()
                File_ACT = ""
            ' Batch_Download_EXECUTE sets File_ACT again for each of its steps, so File_ACT is
            ' cleared here once the whole batch has returned.
            Case "Batch_Download"
                batchdownload_folder = Dir1.Path
                ret = Batch_Download_EXECUTE()
                Me.Close()
                File_ACT = ""
            Case "SetHardVersion"
                hardversion_file = Dir1.Path
                If Microsoft.VisualBasic.Right(Dir1.Path, 1) <> "\" Then
                    tbuf = Dir1.Path & "\" & Text1.Text
                Else
                    tbuf = Dir1.Path & Text1.Text
                End If
                ' The hard-version file is copied to the device by FUNC43_EXECUTE under
                ' command_mode 1232. FCF1_Exec then runs, and on success the file is purged
                ' through FUNC123 as in the firmware path.
                SI_exec_flg = True
                command_mode = 1232
                command_err = ""
                command_str = tbuf
                ret = FUNC43_EXECUTE()
                If ret = 0 Then
                    MsgBox(command_err, MsgBoxStyle.Critical, "Set Hard Version")
                Else
                    Remote.Cursor = Cursors.WaitCursor
                    Remote.Key_onoff(0)
                    System.Windows.Forms.Application.DoEvents()
                    command_mode = -1
                    result3 = Me.FCF1_Exec()
                    If result3 = True Then
                        command_mode = 248
                        command_err = ""
                        command_str = Text1.Text
                        SI_exec_flg = True
                        FUNC123.filename.Text = command_str
                        FUNC123.MODE.Text = "Purge"
                        FUNC123.FL_OK_Click(Nothing, New System.EventArgs())
                        SI_exec_flg = False
                        Remote.SSTab1.SelectedIndex = 3
                    End If
                    Remote.Key_onoff(1)
                    Remote.Cursor = Cursors.Default

                    If command_err <> "" Then
                        MsgBox(command_err, MsgBoxStyle.Critical, "Set Hard Version")
                    Else
                        If result3 Then
                            MsgBox("Hard Version Set finished.", MsgBoxStyle.Information, "Set Hard Version")
                        End If
                    End If

                End If
                Me.Close()
                File_ACT = ""
        End Select

        ' On failure ret stays 0, so File_ACT survives and the still-open dialog can retry the
        ' same action.
        If ret = 1 Then
            File_ACT = ""
            iEDIT = 0
        End If
        Me.File_RW.Enabled = True
        Me.CANCEL.Enabled = True
        Me.Text1.Enabled = True
        Me.Text2.Enabled = True
        Me.Cursor = Cursors.Default
        Dir(App.DirectoryPath)
    End Sub

    ''' <summary>
    ''' Completion hook for the asynchronous FUNC 41 and FUNC 43 sends; both _END methods call it
    ''' before closing the form. It re-enables what File_RW_Click disabled and resets command_mode
    ''' to 0, so a later interactive run does not inherit the command-mode value.
    ''' </summary>
    Public Sub File_RW_FUNC_4x_end()
        Me.File_RW.Enabled = True
        Me.CANCEL.Enabled = True
        Me.Text1.Enabled = True
        Me.Text2.Enabled = True
        Me.Cursor = Cursors.Default
        command_mode = 0
        Dir(App.DirectoryPath)
    End Sub

    ''' <summary>
    ''' Text1 receives the bare file name; the *_EXECUTE routines join it to Dir1.Path when they
    ''' build the full path.
    ''' </summary>
    Private Sub File1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles File1.SelectedIndexChanged
        Text1.Text = File1.FileName
        ToolTip1.SetToolTip(File1, File1.FileName)
    End Sub

    ''' <summary>
    ''' Sets up the dialog only when command_mode is below zero (interactive use). Command-driven
    ''' runs, such as the steps of Batch_Download_EXECUTE, call File_Load and File_RW_Click directly
    ''' instead. Each action sets the title, whether Text1 can be typed into (upload targets) or
    ''' only filled from the list (downloads), the File1 filter, and the folder last used for that
    ''' action.
    ''' </summary>
    Private Sub File_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        On Error Resume Next
        Dim buf As String
        buf = ""
        Me.Label1.Text = "File Name"
        If command_mode < 0 Then
            Select Case File_ACT
                Case "FUNC 41"
                    buf = "Object Data Download"
                    Text1.ReadOnly = True
                    Label2.Visible = True
                    Text2.Visible = True
                    ' The FUNC 41 and FUNC 43 filters can be edited in Text2 and are saved by
                    ' File_FormClosing under Data_Pattern and File_Pattern. An empty stored value
                    ' falls back to *.*.
                    Text2.Text = GetSetting("airConnect", "Dir", "Data_Pattern", "")
                    If Text2.Text = "" Then
                        Text2.Text = "*.*"
                    End If
                    File1.Pattern = Text2.Text
                    If func41_file <> "" Then
                        ' Drive1 is set from the same remembered path so the drive list matches
                        ' the reopened folder.
                        Dir1.Path = func41_file
                        Drive1.Drive = Dir1.Path
                    End If
                Case "FUNC 42"
                    buf = "Object Data Upload"
                    Text1.ReadOnly = False
                    File1.Pattern = "*.*"
                    If func42_file <> "" Then
                        Dir1.Path = func42_file
                        Drive1.Drive = Dir1.Path
                    End If
                Case "FUNC 43"
                    buf = "Bundle File Download to DOS Area"
                    Text1.ReadOnly = True
                    Label2.Visible = True
                    Text2.Visible = True
                    Text2.Text = GetSetting("airConnect", "Dir", "File_Pattern", "")
                    If Text2.Text = "" Then
                        Text2.Text = "*.*"
                    End If
                    File1.Pattern = Text2.Text
                    If func43_file <> "" Then
                        Dir1.Path = func43_file
                        Drive1.Drive = Dir1.Path
                    End If
                Case "FUNC 45"
                    buf = "Definition Program Download"
                    Text1.ReadOnly = True
                    File1.Pattern = "*.cm"
                    If func45_file <> "" Then
                        Dir1.Path = func45_file
                        Drive1.Drive = Dir1.Path
                    End If
                Case "FUNC 4B"
                    buf = "Definition Program Upload"
                    Text1.ReadOnly = False
                    File1.Pattern = "*.cm"
                    If func4B_file <> "" Then
                        Dir1.Path = func4B_file
                        Drive1.Drive = Dir1.Path
                    End If
                Case "FUNC 61"
                    buf = "Parameter Download"
                    Text1.ReadOnly = True
                    File1.Pattern = "*.prm"
                    If func61_file <> "" Then
                        Dir1.Path = func61_file
                        Drive1.Drive = Dir1.Path
                    End If
                Case "FUNC 62", "HD to Save"
                    buf = "Parameter Upload"
                    Text1.ReadOnly = False
                    File1.Pattern = "*.prm"
                    If func62_file <> "" Then
                        Dir1.Path = func62_file
                        Drive1.Drive = Dir1.Path
                    End If
                ' The folder actions hide File1 and put the folder path into Text1, because
                ' FUNCB7_EXECUTE and Batch_Download_EXECUTE read the folder from Text1.
                Case "FUNC B7"
                    buf = "Download YIM Folder"
                    Text1.ReadOnly = True
                    If funcB7_folder <> "" Then
                        Dir1.Path = funcB7_folder
                        Drive1.Drive = Dir1.Path
                    End If
                    Text1.Text = Dir1.Path
                    File1.Visible = False
                Case "SaveLicence"
                    buf = "Save To TextFile"
                    Text1.ReadOnly = False
                    File1.Pattern = "*.*"
                    If licence_text <> "" Then
                        Dir1.Path = licence_text
                        Drive1.Drive = Dir1.Path
                    End If
                Case "AddLicence"
                    buf = "Add License"
                    Text1.ReadOnly = True
                    ProgressBar1.Visible = False
                    File1.Pattern = "*.ALC"
                    If licence_file <> "" Then
                        Dir1.Path = licence_file
                        Drive1.Drive = Dir1.Path
                    End If
                Case "FirmUpdate"
                    buf = "Firmware Update"
                    Text1.ReadOnly = True
                    ProgressBar1.Visible = False
                    File1.Pattern = "*.APD;*.LGF"
                    If firmupdate_file <> "" Then
                        Dir1.Path = firmupdate_file
                        Drive1.Drive = Dir1.Path
                    End If
                Case "Batch_Download"
                    buf = "Batch Download"
                    Text1.ReadOnly = True
                    If batchdownload_folder <> "" Then
                        Dir1.Path = batchdownload_folder
                        Drive1.Drive = Dir1.Path
                    End If
                    Text1.Text = Dir1.Path
                    File1.Visible = False
                Case "SetHardVersion"
                    buf = "Hard Version File"
                    Text1.ReadOnly = True
                    ProgressBar1.Visible = False
                    File1.Pattern = "*.HVR"
                    If hardversion_file <> "" Then
                        Dir1.Path = hardversion_file
                        Drive1.Drive = Dir1.Path
                    End If
            End Select
            If File_ACT = "FUNC B7" Or File_ACT = "Batch_Download" Then
                Me.Text = "Folder name (" & buf & ")"
                Me.Label1.Text = "Folder Name"
            Else
                Me.Text = "File name (" & buf & ")"
            End If
            ProgressBar1.Value = 0

            ' When YIM_dragdrop_flg is set, the path in YIM_dragdrop_str becomes the selection and
            ' the action runs immediately, then the form closes. The flag is cleared first so the
            ' same path is not processed again on a later Shown event.
            If YIM_dragdrop_flg = True Then
                YIM_dragdrop_flg = False
                Text1.Text = YIM_dragdrop_str
                Dir1.Path = YIM_dragdrop_str
                Drive1.Drive = Dir1.Path
                File_RW_Click(Nothing, New System.EventArgs())
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prepares every instance, including the ones Batch_Download_EXECUTE creates without showing.
    ''' It removes one system-menu entry and makes Text1 read-only for FUNC 61, FUNC 41 and OPEN. It
    ''' also saves the current drive index in iSelect and points Dir1 at that drive.
    ''' </summary>
    Public Sub File_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim huSysMenu As Integer
        Dim huResult As Integer
        huSysMenu = GetSystemMenu(Me.Handle.ToInt32, 0)
        huResult = RemoveMenu(huSysMenu, -4000, 0)

        If File_ACT = "FUNC 61" Or File_ACT = "FUNC 41" Or File_ACT = "OPEN" Then
            Me.Text1.ReadOnly = True
        Else
            Me.Text1.ReadOnly = False
        End If
        iSelect = Drive1.SelectedIndex
        Me.Dir1.Path = Me.Drive1.Drive
    End Sub

    ''' <summary>
    ''' Writes the parameter file as 64 random-access records of 68 bytes, after Remote.SendBuf_Make
    ''' has filled Send_Para and Send_Para2. Records 1 to 32 hold Send_Para(0 to 31) and records 33
    ''' to 64 hold Send_Para2(0 to 31). FUNC61_EXECUTE reads the same layout back.
    ''' </summary>
    Public Sub Para_Save_HD(ByRef data As String)
        On Error GoTo ErrorHandler
        Dim ipara As Integer
        Dim ret2 As Integer

        Remote.SendBuf_Make()
        ' An existing file is deleted first because random-access writes replace only the 64
        ' records. Any bytes a longer old file had beyond them would otherwise stay in place.
        If Dir(data) <> "" Then
            Kill(data)
        End If
        FileOpen(1, data, OpenMode.Random, , , 68)

        For ipara = 0 To 31
            ' LSet pads each entry with spaces, or truncates it, to the length of
            ' ParaFileBuf.ParaBuf. The fixed-length flag stops FilePut from writing a length
            ' prefix in front of the text.
            ParaFileBuf.ParaBuf = LSet(Send_Para(ipara), Len(ParaFileBuf.ParaBuf))
            FilePut(1, ParaFileBuf.ParaBuf, ipara + 1, True)
        Next ipara

        For ipara = 0 To 31
            ParaFileBuf.ParaBuf = LSet(Send_Para2(ipara), Len(ParaFileBuf.ParaBuf))
            FilePut(1, ParaFileBuf.ParaBuf, ipara + 33, True)
        Next ipara
        FileClose(1)
        Exit Sub
' File number 1 is closed on failure too, so the next FileOpen on number 1 in this form does not
' find it still in use.
ErrorHandler:
        FileClose(1)
        If command_mode > 0 Then
            command_err = "101:File access error."
        Else
            ret2 = MsgBox(data & vbCrLf & " is not accessible.", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, "Save")
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Saves the device's parameters to a .PRM file and returns 1 on success or 0. Command mode
    ''' takes the full path from command_str. Interactive mode builds the path from Dir1 and Text1
    ''' and asks before overwriting a file.
    ''' </summary>
    Public Function HD_To_Save() As Short
        Dim tbuf As String
        Dim ret As Short
        Dim result As Integer
        Text1.Text = Trim(Text1.Text)
        If command_mode > 0 Then
            ' Command mode first tests the link. A result of 2 sets Remote.Comm_Err but the save
            ' still goes on, while 3 returns 0 at once.
            ret = Remote.COMM_TEST_GO()
            If ret = 2 Then
                Remote.Comm_Err = 1
            ElseIf ret = 3 Then
                Return (0)
            End If
            If Remote.Reset_ESC() = 1 Then
                tbuf = command_str
                Me.Text1.Text = tbuf
                Para_Save_HD(tbuf)
                File_ACT = ""
                ret = 1
            Else
                ' In command mode the connection message with code 110 is swapped for time-out
                ' code 111 before it is passed on as command_err.
                If tout_err_msg = "110:Can not Connected to AF930. 01" Then
                    tout_err_msg = "111:AF930 Time Out 00"
                End If
                command_err = tout_err_msg
                ret = 0
            End If
            Me.Close()
        Else
            Dim dd As Integer
            If Text1.Text <> "" Then
                ' A name without any dot gets .PRM, so 'setup' becomes 'setup.PRM'. A name that
                ' already has a dot anywhere, such as 'v1.0', is kept as typed.
                If InStr(Text1.Text, ".") = 0 Then
                    Text1.Text = Text1.Text & ".PRM"
                End If
                If Microsoft.VisualBasic.Right(Dir1.Path, 1) <> "\" Then
                    tbuf = Dir1.Path & "\" & Text1.Text
                Else
                    tbuf = Dir1.Path & Text1.Text
                End If
                ' dd = 1 means go ahead. A new file needs no question; for an existing file, the
                ' prompt returns 1 for OK and 2 for Cancel.
                If Dir(tbuf) = "" Then
                    dd = 1
                Else
                    dd = MsgBox(tbuf & vbCr & "Over Write ?", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel, "File Save")
                End If

                If dd = 1 Then
                    ' Reset_ESC must return 1 before the file is written. If tout_err_msg is
                    ' empty, it is given a default time-out text so the message box is not blank.
                    If Remote.Reset_ESC() = 1 Then
                        Para_Save_HD(tbuf)
                        File_ACT = ""
                        ret = 1
                        Me.Close()
                    Else
                        If tout_err_msg = "" Then
                            tout_err_msg = "111:AF930 Time Out 01"
                        End If
                        result = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
                        ret = 0
                    End If
                Else
                    ret = 0
                End If
            Else
                result = MsgBox("File Name ?", MsgBoxStyle.Critical, "File Save")
                ret = 0
            End If
        End If
        Return (ret)
    End Function

    ''' <summary>
    ''' Downloads a parameter file as Para_Save_HD writes it: records 1 to 32 into Send_Para(0 to
    ''' 31) and 33 to 64 into Send_Para2(0 to 31), sent with Para_Send ("U61"); the parameters are
    ''' then read back as Para_Execute does.
    ''' </summary>
    Public Function FUNC61_EXECUTE() As Short
        Dim tbuf As String
        Dim rbuf As String
        Dim ipara As Integer
        Dim sent As Boolean
        Dim ret As Short
        Dim result As Integer
        ret = 0
        ' Command mode takes the full path from command_str as given. Interactive mode joins
        ' Dir1.Path and the trimmed Text1, adding a separator unless the folder is a drive root.
        If command_mode > 0 Then
            tbuf = command_str
        Else
            Text1.Text = Trim(Text1.Text)
            If Text1.Text = "" Then
                result = MsgBox("File Name ?", MsgBoxStyle.Critical, "File Send")
                Return (ret)
            End If
            If Microsoft.VisualBasic.Right(Dir1.Path, 1) <> "\" Then
                tbuf = Dir1.Path & "\" & Text1.Text
            Else
                tbuf = Dir1.Path & Text1.Text
            End If
        End If
        ' A missing file gives error 100 and closes the form in command mode. Interactively only
        ' the message is shown, so the dialog stays open for another choice.
        If Dir(tbuf, FileAttribute.Normal) = "" Then
            If command_mode > 0 Then
                command_err = "100:File not found."
                Me.Close()
            Else
                result = MsgBox("File Name ?", MsgBoxStyle.Critical, "File Send")
            End If
            Return (ret)
        End If

        On Error GoTo ErrorHandler
        ' The file is opened read-only with the 68-byte record length Para_Save_HD used, so record
        ' n starts at byte (n - 1) × 68. For example, record 33, the first of Send_Para2, starts
        ' at byte 2176.
        FileOpen(1, tbuf, OpenMode.Random, OpenAccess.Read, , 68)
        ' RTrim drops the spaces LSet added in Para_Save_HD.
        For ipara = 0 To 31
            ' The buffer is refilled with 68 spaces before each read because FileGet with the
            ' fixed-length flag reads as many characters as the string already holds.
            rbuf = Space(68)
            FileGet(1, rbuf, ipara + 1, True)
            Send_Para(ipara) = RTrim(rbuf)
            rbuf = Space(68)
            FileGet(1, rbuf, ipara + 33, True)
            Send_Para2(ipara) = RTrim(rbuf)
        Next ipara
        FileClose(1)
        On Error GoTo 0

        ' A failed reset or read-back is reported here; Para_Send reports its own errors.
        sent = True
        If Remote.Reset_ESC() = 1 Then
            sent = Remote.Para_Send()
            If sent AndAlso Remote.Para_Rcv() Then
                Remote.Para_Set()
                Remote.CRT_Set()
                File_ACT = ""
                ret = 1
            End If
        End If
        If ret = 0 And sent Then
            If tout_err_msg = "" Then
                tout_err_msg = "111:AF930 Time Out 01"
            End If
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                result = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
            End If
        End If
        ' An interactive failure keeps the dialog open for another attempt; success or any
        ' command-mode run closes it.
        If ret = 1 Or command_mode > 0 Then
            Me.Close()
        End If
        Return (ret)
' Only the file read is covered by this handler, since On Error GoTo 0 follows the read. A file
' access failure gives code 101 in command mode, or a message naming the path.
ErrorHandler:
        FileClose(1)
        If command_mode > 0 Then
            command_err = "101:File access error."
            Me.Close()
        Else
            result = MsgBox(tbuf & vbCrLf & " is not accessible.", MsgBoxStyle.Critical, "File Send")
        End If
        Return (0)
    End Function

    ''' <summary>
    ''' Classifies a file by its first record. It returns 1 when the file starts with ':' and that
    ''' record's checksum matches, 2 when it starts with 'S' and matches, and -1 otherwise. Only the
    ''' first 1024 bytes are read. FUNC41_EXECUTE sends a -1 file with Pro_bin_Send mode 0 and the
    ''' others with mode 1.
    ''' </summary>
    Public Function Check_File_Format(ByRef filename As String) As Short
        On Error GoTo FileErrorHandler
        Dim buf() As Byte
        Dim ret_value As Short
        Dim file_no As Integer
        Dim i, j, r_len As Integer
        Dim chr_val As Double
        ' The length is capped at 1024 so only the head of the file is loaded. The same cap is
        ' computed again after the read and used as the scan bound.
        file_no = FileLen(filename)
        If file_no > 1024 Then
            file_no = 1024
        End If
        ReDim buf(file_no - 1)
        FileOpen(1, filename, OpenMode.Binary, OpenAccess.Read)
        FileGet(1, buf)
        FileClose(1)
        file_no = FileLen(filename)
        If file_no > 1024 Then
            file_no = 1024
        End If
        On Error GoTo ErrorHandler
        ret_value = 0
        ' Every Exit For in this loop falls through to ErrorHandler just below it. A mismatch, a
        ' short buffer or an unexpected lead byte therefore returns -1, and only a fully verified
        ' first record reaches the Return inside the loop.
        For i = 0 To file_no - 1
            Select Case buf(i)
                Case Asc(":")
                    If ret_value <> 0 And ret_value <> 1 Then
                        ret_value = -1
                        Exit For
                    End If
                    ret_value = 1
                Case Asc("S")
                    If ret_value <> 0 And ret_value <> 2 Then
                        ret_value = -1
                        Exit For
                    End If
                    ret_value = 2
                Case Else
                    If (ret_value = 1 Or ret_value = 2) And buf(i) <> EOF(1) Then
                        Exit For
                    End If
                    ret_value = -1
                    Exit For
            End Select
            ' Skips the lead character, and for 'S' records the type digit as well, to land on the
            ' two hex digits of the count.
            i = i + 1
            If ret_value = 2 Then
                i = i + 1
            End If
            If i + 2 > file_no Then
                Exit For
            End If
            ' The count is parsed from two hex characters and starts the sum. For ':' records 4 is
            ' added, so the loop sums count + 3 more bytes. For 'S' records it sums count - 1
            ' bytes. In both cases the next two characters are the checksum.
            r_len = Val("&H" & Chr(buf(i)) & Chr(buf(i + 1)))
            i = i + 2
            chr_val = r_len
            If ret_value = 1 Then
                r_len = r_len + 4
            End If
            If i + ((r_len - 1) * 2) > file_no Then
                Exit For
            End If
            For j = 1 To r_len - 1
                chr_val = chr_val + Val("&H" & Chr(buf(i)) & Chr(buf(i + 1)))
                i = i + 2
            Next j
            If i + 2 > file_no Then
                Exit For
            End If
            ' ':' records use the two's complement of the low byte of the sum, written as (sum -
            ' 1) Xor &HFF; 'S' records use the one's complement. For example, ':00000001FF'
            ' followed by CR LF sums 0 + 0 + 0 + 1 = 1. (1 - 1) Xor &HFF gives &HFF, which matches
            ' 'FF', so the result is 1.
            Select Case ret_value
                Case 1
                    chr_val = (chr_val - 1)
                    chr_val = chr_val Xor &HFF
                    chr_val = chr_val And &HFF
                Case 2
                    chr_val = (chr_val) Xor &HFF
                    chr_val = chr_val And &HFF
            End Select
            If Microsoft.VisualBasic.Right("00" & Hex(chr_val), 2) <> Chr(buf(i)) & Chr(buf(i + 1)) Then
                Exit For
            End If
            i = i + 2
            ' At least one byte must follow the checksum, so a single record with no line ending
            ' returns -1.
            If i + 1 > file_no Then
                Exit For
            End If
            If buf(i) = &HD Then
                i = i + 1
            End If
            Check_File_Format = ret_value
            Exit Function
        Next i
ErrorHandler:
        Check_File_Format = -1
        Exit Function
' After a read failure a message names File1's folder and Text1, and the function returns 0, which
' is neither -1 nor a record type.
FileErrorHandler:
        MsgBox(File1.Path & "\" & Text1.Text & vbCrLf & "is access error !!", MsgBoxStyle.Critical, "Error Message")
    End Function

    ''' <summary>
    ''' Downloads an object data file and returns 1 on success or once an asynchronous send has
    ''' started, otherwise 0. Command mode checks command_str and writes errors to command_err;
    ''' interactive mode checks Dir1 plus Text1 and shows message boxes. After a synchronous send,
    ''' Remote's labels take the file name, and for mode-0 files the device also receives it.
    ''' </summary>
    Public Function FUNC41_EXECUTE() As Short
        On Error Resume Next
        Dim t_yesno As Boolean
		Dim ret As Short
		Dim tmp_ret As Short
		Dim strLInePath As String
		Dim i As Integer
		Dim tbuf As String
		Dim tbuf2 As String
		Dim tbuf3 As String
		Dim result As Integer
        Dim res As String
        ret = 0
		strLInePath = ""
		func4x_filename = ""
        If command_mode > 0 Then
            tbuf = command_str
            ' The name after the last backslash is copied into Text1 for the checks that follow. A
            ' command_str without a backslash leaves Text1 as it was.
            For i = Len(tbuf) To 1 Step -1
                If Mid(tbuf, i, 1) = "\" Then
                    Text1.Text = Mid(tbuf, i + 1)
                    Exit For
                End If
            Next i
            tbuf3 = Text1.Text
            ' isKanji returning False rejects the name with error 104. The file must then exist
            ' before the device is reset.
            If Not (isKanji(tbuf3)) Then
                command_err = "104:Can not use double byte character to filename."
                ret = 0
            Else
                If Dir(tbuf, FileAttribute.Normal) = "" Then
                    command_err = "100:File not found."
                    ret = 0
                Else
                    command_err = ""
                    If Remote.Reset_ESC() = 1 Then
                        t_yesno = True
                        If t_yesno = True Then
                            esc_file_ = strLInePath
                            func4x_filename = tbuf
                            ' Check_File_Format picks the send mode: -1 sends with mode 0, and a
                            ' ':' or 'S' file (1 or 2) with mode 1. tmp_ret records which mode was
                            ' used for the naming step below.
                            If Check_File_Format(tbuf) = -1 Then
                                tmp_ret = 0
                                ' Over COM_MODE 1, except in batch runs (command_mode 65), the
                                ' send is only started, with EVENT_STATUS 21, and a result of 1
                                ' returns at once so FUNC41_EXECUTE_END can finish later.
                                ' Otherwise Pro_bin_Send runs to completion here and File_ACT is
                                ' cleared.
                                If COM_MODE = 1 And command_mode <> 65 Then
                                    EVENT_STATUS = 21
                                    ret = Remote.Pro_bin_Send_start(tbuf, 0)
                                    If ret = 1 Then
                                        Return (ret)
                                    End If
                                Else
                                    Remote.Pro_bin_Send(tbuf, 0)
                                    File_ACT = ""
                                    ret = 1
                                End If
                            Else
                                tmp_ret = 1
                                If COM_MODE = 1 And command_mode <> 65 Then
                                    EVENT_STATUS = 21
                                    ret = Remote.Pro_bin_Send_start(tbuf, 1)
                                    If ret = 1 Then
                                        Return (ret)
                                    End If
                                Else
                                    Remote.Pro_bin_Send(tbuf, 1)
                                    File_ACT = ""
                                    ret = 1
                                End If
                            End If
                        End If
                    Else
                        If tout_err_msg = "" Then
                            tout_err_msg = "111:AF930 Time Out 01"
                        End If
                        command_err = tout_err_msg
                        ret = 0
                    End If
                End If
            End If
        Else
            Text1.Text = Trim(Text1.Text)
            If Text1.Text <> "" Then
                If Microsoft.VisualBasic.Right(Dir1.Path, 1) <> "\" Then
                    tbuf = Dir1.Path & "\" & Text1.Text
                Else
                    tbuf = Dir1.Path & Text1.Text
                End If
                ' result 1 means the file is ready to send. A missing file or a name failing
                ' isKanji sets 2. Both checks always run, so one bad choice can produce two
                ' messages.
                If Dir(tbuf, FileAttribute.Normal) = "" Then
                    result = MsgBox("File Name ?", MsgBoxStyle.Critical, "File Send")
                    result = 2
                Else
                    result = 1
                End If
                tbuf3 = Text1.Text
                If Not (isKanji(tbuf3)) Then
                    result = MsgBox("Can not use double byte character to filename." & vbCr & vbCr & Text1.Text, MsgBoxStyle.Critical, "File Save")
                    result = 2
                End If

                command_err = ""
                If result = 1 Then
                    If Remote.Reset_ESC() = 1 Then
                        t_yesno = True
                        If t_yesno = True Then
                            esc_file_ = strLInePath
                            func4x_filename = tbuf
                            If Check_File_Format(tbuf) = -1 Then
                                command_err = ""
                                tmp_ret = 0
                                If COM_MODE = 1 And command_mode <> 65 Then
                                    EVENT_STATUS = 21
                                    ret = Remote.Pro_bin_Send_start(tbuf, 0)
                                    If ret = 1 Then
                                        Return (ret)
                                    End If
                                Else
                                    Remote.Pro_bin_Send(tbuf, 0)
                                    File_ACT = ""
                                    ret = 1
                                End If
                            Else
                                tmp_ret = 1
                                If COM_MODE = 1 And command_mode <> 65 Then
                                    EVENT_STATUS = 21
                                    ret = Remote.Pro_bin_Send_start(tbuf, 1)
                                    If ret = 1 Then
                                        Return (ret)
                                    End If
                                Else
                                    Remote.Pro_bin_Send(tbuf, 1)
                                    File_ACT = ""
                                    ret = 1
                                End If
                            End If
                        End If
                    Else
                        result = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
                        ret = 0
                    End If
                Else
                    ret = 0
                End If
            Else
                result = MsgBox("File Name ?", MsgBoxStyle.Critical, "File Send")
                ret = 0
                Return (ret)
            End If
        End If
		 
		' The naming step runs only after a synchronous send that left no error. tbuf2 is the
		' upper-cased name after the last / or \. For 'C:\data\prog.hex', InStrRev finds position
		' 8 of 16, Right keeps 8 characters, and the name is 'PROG.HEX'.
		If ret = 1 And command_err = "" Then
            tbuf2 = UCase(Microsoft.VisualBasic.Right(tbuf, Len(tbuf) - InStrRev(Replace(tbuf, "/", "\"), "\")))
			' For mode-1 files (tmp_ret 1), only Remote's two file labels, their tooltips and
			' s_current_file2 are updated. s_current_file2 holds the name as bytes from MojiToByte
			' with length 520, and no command is sent.
			If tmp_ret = 1 Then
                Remote.C_file.Text = UCase(tbuf2)
                Remote.ToolTip1.SetToolTip(Remote.C_file, UCase(tbuf2))

                Remote.C_File_TargetAction.Text = UCase(tbuf2)
                Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, UCase(tbuf2))

                M_ParaChr_2.s_current_file2 = Remote.MojiToByte(Remote.C_file.Text, 520)
                Me.Close()
                Return (ret)
            End If

            ' Mode-0 files need a fresh Reset_ESC and then the UF6 command carrying the name. A
            ' reply of [C] or [D] updates the labels. An empty reply with no other error is
            ' reported as a time-out.
            If Remote.Reset_ESC() = 0 Then
                If command_mode > 0 Then
                    command_err = tout_err_msg
                Else
                    MsgBox(tout_err_msg, MsgBoxStyle.Critical, "AF930 ERROR")
                End If
                ret = 0
                Me.Close()
                Return (ret)
            End If
            tbuf = "UF6" & tbuf2 & vbCr & "U" & vbCr
            res = Remote.Command_Send(tbuf)

            If res = "[C]" Or res = "[D]" Then
                Remote.C_file.Text = tbuf2
                Remote.ToolTip1.SetToolTip(Remote.C_file, tbuf2)

                Remote.C_File_TargetAction.Text = UCase(tbuf2)
                Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, UCase(tbuf2))
                M_ParaChr_2.s_current_file2 = Remote.MojiToByte(Remote.C_file.Text, 520)
            End If
            If res = "" And command_err = "" Then
                If tout_err_msg = "" Then
                    tout_err_msg = "111:AF930 Time Out 01"
                End If
                If command_mode > 0 Then
                    command_err = tout_err_msg
                Else
                    result = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
                End If
            End If
        End If

		' An EVENT_STATUS of 21 or 22 left by this transfer is set to 255 on the way out, whether
		' or not the send succeeded.
		If EVENT_STATUS = 21 Or EVENT_STATUS = 22 Then
			EVENT_STATUS = 255
		End If
		Me.Close()
		Return (ret)
    End Function

    ''' <summary>
    ''' Finishes an asynchronous FUNC 41 send. If command_err is still empty, it reports the current
    ''' file name using func4x_filename. It then clears File_ACT, settles EVENT_STATUS (255 in
    ''' command mode, 0 interactively), re-enables the controls through File_RW_FUNC_4x_end and
    ''' closes the form.
    ''' </summary>
    Public Sub FUNC41_EXECUTE_END()
        On Error GoTo ErrorHandler1
        Dim tbuf As String
        Dim ret As Boolean
        Dim tbuf2, res As String
        Dim result As Integer
        Dim cExp As String
        ret = True
        tbuf = func4x_filename
        File_ACT = ""
        ' If command_err already holds an error, the naming step is skipped and only the cleanup
        ' below runs.
        If command_err = "" Then
            tbuf2 = UCase(Microsoft.VisualBasic.Right(tbuf, Len(tbuf) - InStrRev(Replace(tbuf, "/", "\"), "\")))
            ' e_hard is read as a hexadecimal number, so '1185' gives 4485, the lowest value for
            ' this branch. A ':' or 'S' file over COM_MODE 1 or 3 then only updates Remote's
            ' labels. Otherwise the UF6 command is sent as in FUNC41_EXECUTE.
            If Check_File_Format(tbuf) <> -1 And Val("&H" & E_ParaChr.e_hard) >= 4485 And (COM_MODE = 1 Or COM_MODE = 3) Then
                Remote.C_file.Text = UCase(tbuf2)
                Remote.ToolTip1.SetToolTip(Remote.C_file, UCase(tbuf2))
                Remote.C_File_TargetAction.Text = UCase(tbuf2)
                Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, UCase(tbuf2))
                M_ParaChr_2.s_current_file2 = Remote.MojiToByte(Remote.C_file.Text, 520)
            Else
                If Remote.Reset_ESC() = 0 Then
                    If command_mode > 0 Then
                        command_err = tout_err_msg
                    Else
                        MsgBox(tout_err_msg, MsgBoxStyle.Critical, "AF930 ERROR")
                    End If
                    ret = False
                Else
                    cExp = "UF6" & tbuf2 & vbCr & "U" & vbCr
                    res = Remote.Command_Send(cExp)
                    If res = "[C]" Or res = "[D]" Then
                        Remote.C_file.Text = tbuf2
                        Remote.ToolTip1.SetToolTip(Remote.C_file, tbuf2)
                        Remote.C_File_TargetAction.Text = UCase(tbuf2)
                        Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, UCase(tbuf2))

                        M_ParaChr_2.s_current_file2 = Remote.MojiToByte(Remote.C_file.Text, 520)
                    End If
                    If res = "" And command_err = "" Then
                        If tout_err_msg = "" Then
                            tout_err_msg = "111:AF930 Time Out 01"
                        End If
                        If command_mode > 0 Then
                            command_err = tout_err_msg
                        Else
                            result = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
                        End If
                    End If
                End If
            End If
        End If
ErrorHandler:
        On Error Resume Next
        If -ret = True Then
            File_ACT = ""
            iEDIT = 0
        End If
        If command_mode > 0 Then
            If EVENT_STATUS = 21 Or EVENT_STATUS = 22 Then
                EVENT_STATUS = 255
            End If
        Else
            EVENT_STATUS = 0
        End If
        With Me
            .File_RW_FUNC_4x_end()
            .Close()
        End With
        Exit Sub
' A runtime error in the naming step is reported as a time-out, then resumed into the cleanup at
' ErrorHandler, so the form is still re-enabled and closed.
ErrorHandler1:
        If tout_err_msg = "" Then
            tout_err_msg = "111:AF930 Time Out 01"
        End If
        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            result = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
        End If
        Resume ErrorHandler
    End Sub

    ''' <summary>
    ''' Downloads a definition program (the .cm filter) with Remote.Cm_Bin_Send and returns 1 on
    ''' success or 0. It uses the same checks as FUNC41_EXECUTE: name after the last backslash,
    ''' isKanji, existence and Reset_ESC. It runs synchronously and has no naming step.
    ''' </summary>
    Public Function FUNC45_EXECUTE() As Short
        Dim tbuf As String
        Dim ret As Short
        Dim i As Integer
        Dim tbuf2 As String
        Dim result As Integer
        If command_mode > 0 Then
            tbuf = command_str
            For i = Len(tbuf) To 1 Step -1
                If Mid(tbuf, i, 1) = "\" Then
                    Text1.Text = Mid(tbuf, i + 1)
                    Exit For
                End If
            Next i
            tbuf2 = Text1.Text
            If Not isKanji(tbuf2) Then
                command_err = "104:Can not use double byte character to filename."
                ret = 0
            Else
                If Dir(tbuf, FileAttribute.Normal) = "" Then
                    command_err = "100:File not found."
                    ret = 0
                Else
                    If Remote.Reset_ESC() = 1 Then
                        Remote.Cm_Bin_Send(tbuf)
                        File_ACT = ""
                        ret = 1
                    Else
                        If tout_err_msg = "" Then
                            tout_err_msg = "111:AF930 Time Out 01"
                        End If
                        command_err = tout_err_msg
                        ret = 0
                    End If
                End If
            End If
            ' Command mode closes the form whatever the outcome. Interactive mode closes it only
            ' on success, so the user can correct the choice.
            Me.Close()
        Else
            Text1.Text = Trim(Text1.Text)
            If Text1.Text <> "" Then
                If Microsoft.VisualBasic.Right(Dir1.Path, 1) <> "\" Then
                    tbuf = Dir1.Path & "\" & Text1.Text
                Else
                    tbuf = Dir1.Path & Text1.Text
                End If
                If Dir(tbuf, FileAttribute.Normal) = "" Then
                    result = MsgBox("File Name ?", MsgBoxStyle.Critical, "File Send")
                    result = 2
                Else
                    result = 1
                End If
                tbuf2 = Text1.Text
                If Not isKanji(tbuf2) Then
                    result = MsgBox("Can not use double byte character to filename." & vbCr & vbCr & Text1.Text, MsgBoxStyle.Critical, "File Save")
                    result = 2
                End If
                If result = 1 Then
                    If Remote.Reset_ESC() = 1 Then
                        Remote.Cm_Bin_Send(tbuf)
                        File_ACT = ""
                        ret = 1
                        Me.Close()
                    Else
                        If tout_err_msg = "" Then
                            tout_err_msg = "111:AF930 Time Out 01"
                        End If
                        result = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
                        ret = 0
                    End If
                Else
                    ret = 0
                End If
            Else
                result = MsgBox("File Name ?", MsgBoxStyle.Critical, "File Send")
                ret = 0
            End If
        End If
        Return (ret)
    End Function

    ''' <summary>
    ''' Uploads object data from the device into a file through Pro_Save_HD and returns 1 when that
    ''' is reached, otherwise 0. Command mode uses command_str as the full path. Interactive mode
    ''' builds the path and asks before overwriting.
    ''' </summary>
    Public Function FUNC42_EXECUTE() As Short
        Dim data As String
        Dim dd, ret As Short
        If command_mode > 0 Then
            data = command_str
            Text1.Text = data
            If Remote.Reset_ESC() = 1 Then
                Pro_Save_HD(data)
                File_ACT = ""
                ret = 1
            Else
                If tout_err_msg = "" Then
                    tout_err_msg = "111:AF930 Time Out 01"
                End If
                command_err = tout_err_msg
                ret = 0
            End If
            Me.Close()
        Else
            Text1.Text = Trim(Text1.Text)
            If Text1.Text <> "" Then
                ' A name without a dot gets an extension from Remote.oFormat: index 0 adds .HEX
                ' and any other index adds .S. So 'dump' becomes 'dump.HEX' or 'dump.S'.
                If InStr(Text1.Text, ".") = 0 Then
                    If Remote.oFormat.SelectedIndex = 0 Then
                        Text1.Text = Text1.Text & ".HEX"
                    Else
                        Text1.Text = Text1.Text & ".S"
                    End If
                End If
                If Microsoft.VisualBasic.Right(Dir1.Path, 1) <> "\" Then
                    data = Dir1.Path & "\" & Text1.Text
                Else
                    data = Dir1.Path & Text1.Text
                End If
                If Dir(data, FileAttribute.Normal) = "" Then
                    dd = 1
                Else
                    dd = MsgBox(data & vbCr & "Over Write ?", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel, "File Save")
                End If
                If dd = 1 Then
                    If Remote.Reset_ESC() = 1 Then
                        Pro_Save_HD(data)
                        File_ACT = ""
                        ret = 1
                        Me.Close()
                    Else
                        If tout_err_msg = "" Then
                            tout_err_msg = "111:AF930 Time Out 01"
                        End If
                        dd = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
                        ret = 0
                    End If
                Else
                    ret = 0
                End If
            Else
                dd = MsgBox("File Name ?", MsgBoxStyle.Critical, "File Save")
                ret = 0
            End If
        End If
        Return (ret)
    End Function

    ''' <summary>
    ''' Downloads a bundle file and returns 1 on success or once an asynchronous send has started,
    ''' otherwise 0. FirmUpdate and SetHardVersion also use it, with command_mode 1232. For those
    ''' two actions File_ACT is kept and the form stays open so File_RW_Click can continue with the
    ''' next step.
    ''' </summary>
    Public Function FUNC43_EXECUTE() As Short
        Dim ret As Boolean
        Dim data As String = ""
        Dim data2 As String = ""
        Dim tbuf As String
        Dim tmp_ret As Short
        Dim j, ret3 As Integer
        If command_mode > 0 Then
            data = command_str
            j = Len(data)
            Do Until j < 1
                If Mid(data, j, 1) = "\" Then
                    Text1.Text = Mid(data, j + 1)
                    Exit Do
                End If
                j = j - 1
            Loop
        End If
        tbuf = Text1.Text
        ' check_filename runs on Text1 before anything else. In command mode Text1 has just been
        ' filled from command_str; interactively it holds what the user picked or typed.
        If Not check_filename(tbuf) Then
            If command_mode > 0 Then
                command_err = "116:File Name Error"
            Else
                MsgBox("116:File Name Error", MsgBoxStyle.Critical, "File Load")
            End If
            tmp_ret = 0
        Else
            ' Func43_FileCheck enforces the 2048-entry limit of the destination list. When it
            ' fails, an EVENT_STATUS of 61 is also reset to 255.
            ret = Func43_FileCheck()
            If ret = False Then
                tmp_ret = 0
                If EVENT_STATUS = 61 Then
                    EVENT_STATUS = 255
                End If
            Else
                If command_mode > 0 Then
                    tbuf = Text1.Text
                    If Not (isKanji(tbuf)) Then
                        command_err = "104:Can not use double byte character to filename."
                        tmp_ret = 0
                    Else
                        If Dir(data, FileAttribute.Normal) = "" Then
                            command_err = "100:File not found."
                            tmp_ret = 0
                        Else
                            If Remote.Reset_ESC() = 1 Then
                                ' As in FUNC41_EXECUTE, COM_MODE 1 only starts the send, with
                                ' EVENT_STATUS 61, and FUNC43_EXECUTE_END finishes it. The
                                ' exceptions are command_mode 67 (batch) and 1232 (firmware and
                                ' hard version).
                                If command_mode <> 67 And command_mode <> 1232 And COM_MODE = 1 Then
                                    EVENT_STATUS = 61
                                    tmp_ret = Remote.File_bin_Send_start(data)
                                    If tmp_ret = 1 Then
                                        Return (tmp_ret)
                                    End If
                                Else
                                    Remote.File_bin_Send(data)
                                    ' For FirmUpdate and SetHardVersion, the result is 0 exactly
                                    ' when command_err has been set, and File_ACT is left for
                                    ' File_RW_Click to clear.
                                    If (File_ACT <> "FirmUpdate" And File_ACT <> "SetHardVersion") Then
                                        File_ACT = ""
                                        tmp_ret = 1
                                    Else
                                        If command_err <> "" Then
                                            tmp_ret = 0
                                        Else
                                            tmp_ret = 1
                                        End If
                                    End If
                                End If
                            Else
                                If tout_err_msg = "" Then
                                    tout_err_msg = "111:AF930 Time Out 01"
                                End If
                                command_err = tout_err_msg
                                tmp_ret = 0
                            End If
                        End If
                    End If
                    ' Command-mode runs close the form here, except FirmUpdate and SetHardVersion,
                    ' whose caller still uses it.
                    If File_ACT <> "FirmUpdate" And File_ACT <> "SetHardVersion" Then
                        Me.Close()
                    End If
                Else
                    ' Interactively, the tree view is first moved to the target list. A name
                    ' already in Remote.PC_file then triggers an overwrite prompt, and its Cancel
                    ' (2) stops the send.
                    Change_TreeView()
                    Text1.Text = Trim(Text1.Text)
                    If Text1.Text <> "" Then
                        If Microsoft.VisualBasic.Right(Dir1.Path, 1) <> "\" Then
                            data = Dir1.Path & "\" & Text1.Text
                        Else
                            data = Dir1.Path & Text1.Text
                        End If
                        If Dir(data, FileAttribute.Normal) = "" Then
                            ret3 = MsgBox("File Name ?", MsgBoxStyle.Critical, "File Send")
                            ret3 = 2
                        Else
                            ret3 = 1
                        End If
                        tbuf = Text1.Text
                        If Not (isKanji(tbuf)) Then
                            ret3 = MsgBox("Can not use double byte character to filename." & vbCr & vbCr & Text1.Text, MsgBoxStyle.Critical, "File Save")
                            ret3 = 2
                        End If
                        data2 = Text1.Text
                        For j = 1 To Remote.PC_file.Items.Count
                            tbuf = VB6.GetItemString(Remote.PC_file, j - 1)
                            If UCase(tbuf) = UCase(data2) Then
                                ret3 = MsgBox(Dir1.Path & "\" & data2 & vbCr & "Over Write ?", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel, "File Save")
                                If ret3 = 2 Then
                                    ret3 = 2
                                End If
                                Exit For
                            End If
                        Next j
                        If ret3 = 1 Then
                            If Remote.Reset_ESC() = 1 Then
                                If COM_MODE = 1 And command_mode <> 67 And command_mode <> 1232 Then
                                    EVENT_STATUS = 61
                                    tmp_ret = Remote.File_bin_Send_start(data)
                                    If tmp_ret = 1 Then
                                        Return (tmp_ret)
                                    End If
                                Else
                                    Remote.File_bin_Send(data)
                                    File_ACT = ""
                                    tmp_ret = 1
                                End If
                                Me.Close()
                            Else
                                If tout_err_msg = "" Then
                                    tout_err_msg = "111:AF930 Time Out 01"
                                End If
                                ret3 = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
                                tmp_ret = 0
                            End If
                        Else
                            tmp_ret = 0
                        End If
                    Else
                        ret3 = MsgBox("File Name ?", MsgBoxStyle.Critical, "File Send")
                        tmp_ret = 0
                    End If
                End If
                If EVENT_STATUS = 61 Then
                    EVENT_STATUS = 255
                End If
            End If
        End If
        Return (tmp_ret)
    End Function

    ''' <summary>
    ''' Completion for an asynchronous FUNC 43 send. It clears File_ACT and iEDIT and sets
    ''' EVENT_STATUS 61 to 255 in command mode or to 0 interactively. For command_mode 1488 it
    ''' clears SI_exec_flg. It then re-enables the controls and closes the form.
    ''' </summary>
    Public Sub FUNC43_EXECUTE_END()
        File_ACT = ""
        iEDIT = 0
        If command_mode > 0 Then
            If EVENT_STATUS = 61 Then
                EVENT_STATUS = 255
            End If
        Else
            EVENT_STATUS = 0
        End If
        If command_mode = 1488 Then
            SI_exec_flg = False
        End If
        File_RW_FUNC_4x_end()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True when the file can be added. The target is Remote.R_list when SI_exec_flg is
    ''' set, otherwise Remote.PC_file. A list above 2048 entries is full; at exactly 2048 the file
    ''' is accepted only if a same-named entry exists to replace. For example, 2048 entries without
    ''' the name leave i at 2048, equal to Count, which gives error 205 or 206. Each failure exits
    ''' with the default False.
    ''' </summary>
    Private Function Func43_FileCheck() As Boolean
        Dim sts As Boolean = False
        Dim i As Short
        If SI_exec_flg = True Then
            If Remote.R_list.Items.Count > 2048 Then
                If command_mode > 0 Then
                    command_err = "205:Control File Full"
                    Me.Close()
                Else
                    MsgBox("205:Control File Full", MsgBoxStyle.Critical, "File Load")
                End If
                Exit Function
            ElseIf Remote.R_list.Items.Count = 2048 Then
                For i = 0 To Remote.R_list.Items.Count - 1
                    If VB6.GetItemString(Remote.R_list, i) = Text1.Text Then
                        Exit For
                    End If
                Next
                If i = Remote.R_list.Items.Count Then
                    If command_mode > 0 Then
                        command_err = "205:Control File Full"
                        Me.Close()
                    Else
                        MsgBox("205:Control File Full", MsgBoxStyle.Critical, "File Load")
                    End If
                    Exit Function
                End If
            End If
        Else
            If Remote.PC_file.Items.Count > 2048 Then
                If command_mode > 0 Then
                    command_err = "206:Current Module File Full"
                    Me.Close()
                Else
                    MsgBox("206:Current Module File Full", MsgBoxStyle.Critical, "File Load")
                End If
                Exit Function
            ElseIf Remote.PC_file.Items.Count = 2048 Then
                For i = 0 To Remote.PC_file.Items.Count - 1
                    If VB6.GetItemString(Remote.PC_file, i) = Text1.Text Then
                        Exit For
                    End If
                Next
                If i = Remote.PC_file.Items.Count Then
                    If command_mode > 0 Then
                        command_err = "206:Current Module File Full"
                        Me.Close()
                    Else
                        MsgBox("206:Current Module File Full", MsgBoxStyle.Critical, "File Load")
                    End If
                    Exit Function
                End If
            End If
        End If
        sts = True
        Return (sts)
    End Function

    ''' <summary>
    ''' The upload is delegated to AF200File.File_RW_Click. Success is judged only by command_err
    ''' being empty afterwards, and this form closes either way.
    ''' </summary>
    Public Function FUNC4B_EXECUTE() As Short
        Dim Ret As Short

        AF200File.File_RW_Click(Nothing, New System.EventArgs())
        If command_err <> "" Then
            Ret = 0
        Else
            Ret = 1
        End If
        Me.Close()
        Return (Ret)
    End Function

    ''' <summary>
    ''' Requests the device's object data with the U42 command through Remote.Command_Send5, which
    ''' is given the target path. A reply containing % ends the method without setting command_err
    ''' here. An empty reply is a time-out. Any other reply sets the FUNC 42 progress bar to 100.
    ''' </summary>
    Public Sub Pro_Save_HD(ByRef data As String)
		On Error GoTo ErrorHandler
		Dim res As String
        Dim ret As Short
        Dim comexp As String
        Dim result As Integer

        ret = 0
		comexp = "U42" & vbCr & "U" & vbCr
		res = Remote.Command_Send5(comexp, data)
		If InStr(res, "%") <> 0 Then
			ret = 1
            Exit Sub
        End If
		
		If res = "" Then
            If tout_err_msg = "" Then
                tout_err_msg = "111:AF930 Time Out 01"
            End If
			If command_mode > 0 Then
				command_err = tout_err_msg
			Else
                result = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
            End If
            Exit Sub
        End If

        If File_ACT = "FUNC 42" Then
            ProgressBar1.Value = 100
        End If
        Exit Sub
' Errors depend on whether a path was given: a non-empty data gives 101 or 'not accessible', an
' empty one gives 100 or 'File not found.'.
ErrorHandler:
        If command_mode > 0 Then
            If data <> "" Then
                command_err = "101:File access error."
            Else
                command_err = "100:File not found."
            End If
            Exit Sub
        End If
        If data <> "" Then
            result = MsgBox(data & vbCrLf & " is not accessible.", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, "Save")
        Else
            result = MsgBox("File not found.", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, "Save")
        End If
    End Sub

    ''' <summary>
    ''' Loads a whole YIM folder into the device. After the version and folder checks it sends UB7
    ''' with the folder name and waits for the device's line. It then streams each top-level file,
    ''' the SYSTEM folder and its three files, and ends with FB7_Finish. The first error stops the
    ''' run and is reported through command_err or a message box; a finished run re-tests the link
    ''' and sets YIM_dragdrop_pass.
    ''' </summary>
    Private Function FUNCB7_EXECUTE() As Short
        Dim result As Boolean
        Dim ret2 As Short
        Dim loop1 As Short
        ' One slot per top-level file. Check_Folder fills them from index 0 and rejects a 2049th
        ' file, so at most slots 0 to 2047 are used, and the send loop stops at the first empty
        ' slot.
        Dim loadfile(2047) As String
        Dim ret As Short
        Dim strInPath As String
        Dim strBuf As String = ""
        Dim strFolderPath As String
        Dim strFolderName As String
        Dim man_buf As String
		Dim man_buf_err As String
		Dim ret3 As Short
        ret = 0
        ' e_hard is read as hex; any value below 4720 (hex '1270') is refused with error 900.
        If Val("&H" & E_ParaChr.e_hard) < 4720 Then
            If command_mode > 0 Then
                command_err = "900:This function is not support."
            Else
                MsgBox("900:This function is not support.", MsgBoxStyle.Critical, "YIM Folder Load")
            End If
            ret = 0
        Else
            If command_mode > 0 Then
                Text1.Text = command_str
            End If
            strFolderPath = Trim(Me.Text1.Text)
            strFolderName = UCase(get_file_name(strFolderPath))
            ' The folder must be named, must exist and must be a directory. Dir with the Directory
            ' attribute also matches plain files, so GetAttr confirms the directory bit.
            If Me.Text1.Text = "" Then
                If command_mode > 0 Then
                    command_err = "117:Folder Name Error"
                Else
                    MsgBox("117:Folder Name Error", MsgBoxStyle.Critical, "YIM Folder Load")
                End If
                ret = 0
            ElseIf Dir(strFolderPath, FileAttribute.Directory) = "" Then
                If command_mode > 0 Then
                    command_err = "118:Folder not found."
                Else
                    MsgBox("118:Folder not found.", MsgBoxStyle.Critical, "YIM Folder Load")
                End If
                ret = 0
            ElseIf (GetAttr(strFolderPath) And FileAttribute.Directory) <> FileAttribute.Directory Then
                If command_mode > 0 Then
                    command_err = "118:Folder not found."
                Else
                    MsgBox("118:Folder not found.", MsgBoxStyle.Critical, "YIM Folder Load")
                End If
                ret = 0
            Else
                If command_mode > 0 Then
                    Me.Dir1.Path = command_str
                End If

                ' FB7_check returns an empty string when the folder may be loaded, 'Cancel' when
                ' the user declined the overwrite, or an error message; the three branches below
                ' follow those results.
                man_buf = Me.FB7_check(loadfile, strFolderPath, strFolderName)
                If man_buf = "" Then
                    If Remote.Reset_ESC() <> 1 Then
                        If tout_err_msg = "" Then
                            tout_err_msg = "111:AF930 Time Out 01"
                        End If
                        If command_mode > 0 Then
                            command_err = tout_err_msg
                        Else
                            MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "YIM Folder Load")
                        End If
                        ret = 0
                    Else
                        ' The UB7 command carries the upper-cased last part of the folder path,
                        ' for example 'PROJ.YIM'.
                        strInPath = "UB7" & strFolderName & vbCr & "U" & vbCr
                        ret3 = Remote.Command_Send2A(strInPath)
                        If ret3 = 0 Then
                            man_buf = cmdsend2rcvdata
                            ' If the UB7 reply has not yet delivered a CR, the loop reads one
                            ' piece at a time until one arrives. A % instead marks a device error:
                            ' '@' is sent, the link is reset, and the text before % becomes the
                            ' error.
                            If InStr(man_buf, vbCr) = 0 Then
                                ' The time-out is set up by loading over_min from
                                ' Time_Out_Set_Fun, setting a 60000 ms interval on Remote.Timer1,
                                ' clearing time_out and then enabling the timer. The loop below
                                ' checks time_out on each pass.
                                over_min = Time_Out_Set_Fun - 1
                                Remote.Timer1.Interval = 60000
                                time_out = False
                                Remote.Timer1.Enabled = True
                                While True
                                    result = Receive(COM_MODE, 1, strBuf)
                                    If result = True Then
                                        man_buf = man_buf & strBuf
                                        If InStr(man_buf, "%") <> 0 Then
                                            result = Send(COM_MODE, "@")
                                            Remote.Timer1.Enabled = False
                                            Remote.Reset_ESC()
                                            man_buf = Microsoft.VisualBasic.Left(man_buf, InStr(man_buf, "%") - 1)
                                            If command_mode > 0 Then
                                                command_err = man_buf
                                            Else
                                                MsgBox(man_buf, MsgBoxStyle.Exclamation, "YIM Folder Load")
                                            End If
                                            ret = 0
                                            Return (ret)
                                        End If
                                        If InStr(man_buf, vbCr) <> 0 Then
                                            Exit While
                                        End If
                                    End If
                                    If time_out = True Then
                                        Remote.Timer1.Enabled = False
                                        If command_mode > 0 Then
                                            command_err = "111:AF930 Time Out 00"
                                        Else
                                            MsgBox("111:AF930 Time Out 00", MsgBoxStyle.Exclamation, "YIM Folder Load")
                                        End If
                                        ret = 0
                                        Return (ret)
                                    End If
                                End While
                                Remote.Timer1.Enabled = False
                            End If

                            loop1 = 0
                            Do
                                ' The loop ends at the first empty slot or after slot 2047. Each
                                ' file is sent with header mode 1, and the first error returned
                                ' ends the run.
                                If loadfile(loop1) = "" Then
                                    Exit Do
                                End If
                                man_buf_err = FB7_FileSend(strFolderPath & "\" & loadfile(loop1), 1)
                                If man_buf_err <> "" Then
                                    If command_mode > 0 Then
                                        command_err = man_buf_err
                                    Else
                                        MsgBox(man_buf_err, MsgBoxStyle.Critical, "YIM Folder Load")
                                    End If
                                    ret = 0
                                    Return (ret)
                                End If
                                loop1 = loop1 + 1
                            Loop While loop1 <= 2047

                            ' Check_Folder has already required this folder and its three files.
                            ' The SYSTEM header (mode 0) is sent first, then BUF.SYS, CM.SYS and
                            ' MOD.SYS in that fixed order with mode 2.
                            If Dir(strFolderPath & "\SYSTEM", FileAttribute.Directory) <> "" Then
                                man_buf_err = FB7_FolderSend(strFolderPath & "\SYSTEM")
                                If man_buf_err <> "" Then
                                    If command_mode > 0 Then
                                        command_err = man_buf_err
                                    Else
                                        MsgBox(man_buf_err, MsgBoxStyle.Critical, "YIM Folder Load")
                                    End If
                                    ret = 0
                                    Return (ret)
                                End If
                                man_buf_err = FB7_FileSend(strFolderPath & "\SYSTEM\BUF.SYS", 2)
                                If man_buf_err <> "" Then
                                    If command_mode > 0 Then
                                        command_err = man_buf_err
                                    Else
                                        MsgBox(man_buf_err, MsgBoxStyle.Critical, "YIM Folder Load")
                                    End If
                                    ret = 0
                                    Return (ret)
                                End If
                                man_buf_err = FB7_FileSend(strFolderPath & "\SYSTEM\CM.SYS", 2)
                                If man_buf_err <> "" Then
                                    If command_mode > 0 Then
                                        command_err = man_buf_err
                                    Else
                                        MsgBox(man_buf_err, MsgBoxStyle.Critical, "YIM Folder Load")
                                    End If
                                    ret = 0
                                    Return (ret)
                                End If
                                man_buf_err = FB7_FileSend(strFolderPath & "\SYSTEM\MOD.SYS", 2)
                                If man_buf_err <> "" Then
                                    If command_mode > 0 Then
                                        command_err = man_buf_err
                                    Else
                                        MsgBox(man_buf_err, MsgBoxStyle.Critical, "YIM Folder Load")
                                    End If
                                    ret = 0
                                    Return (ret)
                                End If
                            End If

                            man_buf_err = FB7_Finish()
                            If man_buf_err <> "" Then
                                If command_mode > 0 Then
                                    command_err = man_buf_err
                                Else
                                    MsgBox(man_buf_err, MsgBoxStyle.Critical, "YIM Folder Load")
                                End If
                                ret = 0
                            Else
                                ' After [END] is accepted the link is tested. A result of 2 locks
                                ' Remote, disables tab pages 1 to 4 and shows tab 0, and ret is
                                ' set to 0.
                                ret2 = Remote.COMM_TEST_GO()
                                If ret2 = 2 Then
                                    Remote.Comm_Err = 1
                                    Remote.Ope_Lock()
                                    For loop1 = 1 To 4
                                        Remote.SSTab1.TabPages.Item(loop1).Enabled = False
                                    Next
                                    Remote.SSTab1.SelectedIndex = 0
                                    ret = 0
                                End If
                                YIM_dragdrop_pass = True
                                Me.Close()
                            End If
                        Else
                            ' A non-zero Command_Send2A result uses tout_err_msg as the error and
                            ' resets the link before reporting.
                            man_buf_err = tout_err_msg
                            Remote.Reset_ESC()
                            If command_mode > 0 Then
                                command_err = man_buf_err
                            Else
                                MsgBox(man_buf_err, MsgBoxStyle.Exclamation, "YIM Folder Load")
                            End If
                            ret = 0
                        End If
                    End If
                ElseIf man_buf = "Cancel" Then
                    ret = 0
                Else
                    If command_mode > 0 Then
                        command_err = man_buf
                    Else
                        MsgBox(man_buf, MsgBoxStyle.Critical, "YIM Folder Load")
                    End If

                    ret = 0
                End If
            End If
        End If
        Return (ret)
    End Function

    ''' <summary>
    ''' Reads the licences by running Remote.cmdReadLicence_Click with command_mode 0, restored to
    ''' -1 afterwards. It then writes them as text to Dir1 plus Text1: a serial-number line, a date
    ''' line in yyyy/mm/dd form, 'License:', and one indented 'column0,column1' line for each row of
    ''' Remote.lstLicence.
    ''' </summary>
    Private Function SaveLicence() As Short
        On Error GoTo ErrorHandler
        Dim buf As String = ""
        Dim i, j, k, ret As Short
        Dim pfile As String
        command_mode = 0
        Remote.cmdReadLicence_Click(Nothing, New System.EventArgs())
        command_mode = -1

        ' With no name, only a message is shown and the function ends with its default 0.
        If Text1.Text = "" Then
            MsgBox("File Name ?", MsgBoxStyle.Critical, "Save License")
        Else
            If (Microsoft.VisualBasic.Right(Dir1.Path, 1) <> "\") Then
                pfile = Dir1.Path & "\" & Text1.Text
            Else
                pfile = Dir1.Path & Text1.Text
            End If

            ' A path that names an existing folder is refused. An existing file needs OK on the
            ' overwrite prompt, and Cancel returns 0.
            If Dir(pfile, FileAttribute.Directory) <> "" Then
                If GetAttr(pfile) And FileAttribute.Directory Then
                    MsgBox("Folder is exist.", MsgBoxStyle.Critical, "Save License")
                    Return 0
                End If
            End If

            If Dir(pfile, FileAttribute.Normal) <> "" Then
                k = MsgBox(pfile & vbCr & "Over Write ?", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel, "Save License")
                If k = MsgBoxResult.Cancel Then
                    Return (0)
                End If
            End If

            ' FreeFile supplies an unused file number, so this write does not clash with file
            ' number 1, which other methods of this form use.
            i = FreeFile()
            FileOpen(i, pfile, OpenMode.Output)
            PrintLine(i, "Compact Flash Serial No.:" & SerialNo)
            PrintLine(i, "Date:" & VB6.Format(Today, "yyyy\/mm\/dd"))
            PrintLine(i, "License:")
            For j = 0 To Remote.lstLicence.Items.Count - 1
                buf = "    " & Remote.lstLicence.Items(j).SubItems(0).Text
                buf = buf & "," & Remote.lstLicence.Items(j).SubItems(1).Text
                PrintLine(i, buf)
            Next j
            FileClose(i)

            ret = 1
            Me.Close()
            Return (ret)
        End If
        Exit Function
' Any failure closes the FreeFile number, reports code 999 and closes the form with result 0.
ErrorHandler:
        FileClose(i)
        MsgBox("999:Unknown Error.", MsgBoxStyle.Critical, "Save License")
        ret = 0
        Me.Close()
        Return (ret)
    End Function

    ''' <summary>
    ''' Downloads a project folder in a fixed order. It checks the folder, deletes an existing YIM
    ''' folder of that name (interactive only), then creates and selects it. Next it sends the .CM
    ''' with FUNC 45, the .PRM with FUNC 61, each object with FUNC 41 and each bundle with FUNC 43,
    ''' and finally re-tests the link. Each step runs on a fresh formFile in command mode; the
    ''' caller's mode is saved in sv_com_mode and restored before the later returns.
    ''' </summary>
    Private Function Batch_Download_EXECUTE() As Short
        Dim isOverwrite As Boolean
        Dim result As Short
        Dim tmp_ret As String = ""
        Dim errstr As String
        Dim cmbuf As String = ""
        Dim dtbuf As String = ""
        Dim prmbuf As String = ""
        Dim Bufstr2 As String
        Dim objects() As String = {""}
        Dim bundles() As String = {""}
        Dim sv_com_mode As Short
        Dim dtbuf_no As Short
        Dim fname As String

        sv_com_mode = command_mode

        If command_mode > 0 Then
            Text1.Text = command_str
        End If
        Bufstr2 = Trim(Text1.Text)

        ' cmbuf receives the upper-cased folder name, dtbuf the .CM path and prmbuf the .PRM path
        ' from Batch_Download_before_check.
        errstr = Batch_Download_before_check(Bufstr2, cmbuf, dtbuf, prmbuf, objects, bundles)
        If errstr <> "" Then
            If command_mode > 0 Then
                command_err = errstr
            Else
                MsgBox(errstr, MsgBoxStyle.Critical, "Batch Download")
            End If
            Return (0)
        End If
        If command_mode > 0 Then
            Me.Dir1.Path = command_str
        End If

        ' Search_Folder reports whether cmbuf plus '.YIM' already exists and how many folders
        ' there are. For a folder named 'PROJ' it looks for 'PROJ.YIM'.
        errstr = Search_Folder(cmbuf & ".YIM", isOverwrite, dtbuf_no)
        If errstr <> "" Then
            If command_mode > 0 Then
                command_err = errstr
            Else
                MsgBox(errstr, MsgBoxStyle.Critical, "Batch Download")
            End If
            Return (0)
        End If

        ' An existing folder is deleted through FUNC123 (Delete, command_mode 178) only after an
        ' interactive OK. Cancel returns 1, which File_RW_Click treats as success and so clears
        ' File_ACT. In command mode no delete is issued and the run goes straight to Create.
        If isOverwrite = True Then
            If command_mode <= 0 Then
                result = MsgBox(cmbuf & ".YIM" & vbCrLf & "Over Write ?", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel, "Batch Download")
                If result = MsgBoxResult.Cancel Then
                    Return 1
                End If
                command_mode = 178
                command_err = ""
                command_str = UCase(cmbuf & ".YIM")
                SI_exec_flg = True
                FUNC123.filename.Text = command_str
                FUNC123.MODE.Text = "Delete"
                FUNC123.FL_OK_Click(Nothing, New System.EventArgs())
                SI_exec_flg = False
                If command_err <> "" Then
                    If sv_com_mode <= 0 Then
                        MsgBox(command_err, MsgBoxStyle.Critical, "Batch Download")
                    End If
                    command_mode = sv_com_mode
                    Return (0)
                End If
            End If
        Else
            ' A new folder needs room; with 2048 folders already present the result is error 204.
            If dtbuf_no >= 2048 Then
                If command_mode > 0 Then
                    command_err = "204:YIM Folder Full"
                Else
                    MsgBox("204:YIM Folder Full", MsgBoxStyle.Critical, "Batch Download")
                End If
                Return (0)
            End If
        End If

        command_mode = 177
        command_err = ""
        command_str = UCase(cmbuf & ".YIM")
        SI_exec_flg = True
        FUNC123.filename.Text = command_str
        FUNC123.MODE.Text = "Create"
        FUNC123.FL_OK_Click(Nothing, New System.EventArgs())
        SI_exec_flg = False
        If command_err <> "" Then
            If sv_com_mode <= 0 Then
                MsgBox(command_err, MsgBoxStyle.Critical, "Batch Download")
            End If
            command_mode = sv_com_mode
            Return (0)
        End If

        command_mode = 176
        command_err = ""
        command_str = UCase(cmbuf & ".YIM")
        ' When Display_Flag is set, Para_Rcv_Flag is switched off for the Select step and switched
        ' back on right after it.
        If Display_Flag = True Then
            Para_Rcv_Flag = False
        End If
        SI_exec_flg = True
        FUNC123.filename.Text = command_str
        FUNC123.MODE.Text = "Select"
        FUNC123.FL_OK_Click(Nothing, New System.EventArgs())
        SI_exec_flg = False
        If Display_Flag = True Then
            Para_Rcv_Flag = True
        End If
        If command_err <> "" Then
            If sv_com_mode <= 0 Then
                MsgBox(command_err, MsgBoxStyle.Critical, "Batch Download")
            End If
            command_mode = sv_com_mode
            Return (0)
        End If

        command_mode = 69
        command_err = ""
        command_str = dtbuf
        File_ACT = "FUNC 45"
        ' A fresh formFile runs File_Load and File_RW_Click directly without being shown. File_ACT
        ' 'FUNC 45' with command_mode 69 selects the command-mode definition-program path, and
        ' command_str carries the .CM path.
        File = New formFile
        File.File_Load(Nothing, New System.EventArgs())
        File.File_RW_Click(Nothing, New System.EventArgs())

        If command_err <> "" Then
            If sv_com_mode <= 0 Then
                MsgBox(command_err, MsgBoxStyle.Critical, "Batch Download")
            End If
            command_mode = sv_com_mode
            Return (0)
        End If

        command_mode = 97
        command_err = ""
        command_str = prmbuf

        File_ACT = "FUNC 61"
        File = New formFile
        File.File_Load(Nothing, New System.EventArgs())
        File.File_RW_Click(Nothing, New System.EventArgs())
        If command_err <> "" Then
            If sv_com_mode <= 0 Then
                MsgBox(command_err, MsgBoxStyle.Critical, "Batch Download")
            End If
            command_mode = sv_com_mode
            Return (0)
        End If

        ' Objects use command_mode 65, which keeps FUNC41_EXECUTE synchronous over COM_MODE 1 so
        ' one file finishes before the next starts. '102B:ADDRESS WARNING' does not stop the
        ' batch: it is kept in tmp_ret and reported after the link test, which makes the result 0.
        For Each fname In objects
            command_mode = 65 'FUNC 41
            command_err = ""
            command_str = fname
            File_ACT = "FUNC 41"
            File = New formFile
            File.File_Load(Nothing, New System.EventArgs())
            File.File_RW_Click(Nothing, New System.EventArgs())
            If command_disp Then
                File.Close() 'Window Hide
            End If

            If command_err <> "" Then
                If command_err = "102B:ADDRESS WARNING" Then
                    tmp_ret = command_err
                    command_err = ""
                Else
                    If sv_com_mode <= 0 Then
                        MsgBox(command_err, MsgBoxStyle.Critical, "Batch Download")
                    End If
                    command_mode = sv_com_mode
                    Return (0)
                End If
            End If
        Next fname

        ' Bundles use command_mode 67, which keeps FUNC43_EXECUTE synchronous for the same reason.
        For Each fname In bundles
            command_mode = 67 'FUNC 43
            command_err = ""
            command_str = fname
            File_ACT = "FUNC 43"
            File = New formFile
            File.File_Load(Nothing, New System.EventArgs())
            File.File_RW_Click(Nothing, New System.EventArgs())

            If command_err <> "" Then
                If sv_com_mode <= 0 Then
                    MsgBox(command_err, MsgBoxStyle.Critical, "Batch Download")
                End If
                command_mode = sv_com_mode
                Return (0)
            End If
        Next fname

        ' Before the final link test, Para_Rcv_Flag is set, Para_Get_Flag is cleared and
        ' command_mode becomes 40. A test result of 2 or 3 returns 0.
        Para_Rcv_Flag = True

        Para_Get_Flag = 0

        command_mode = 40
        command_err = ""
        Application.DoEvents()

        result = Remote.COMM_TEST_GO()
        If result = 2 Then
            If sv_com_mode <= 0 Then
                MsgBox(command_err, MsgBoxStyle.Critical, "Batch Download")
            End If
            command_mode = sv_com_mode
            Return (0)
        ElseIf result = 3 Then
            command_mode = sv_com_mode
            Return (0)
        End If
        ' Remote's tab 4 is shown after a completed batch, before any kept address warning is
        ' reported.
        Remote.SSTab1.SelectedIndex = 4

        If tmp_ret <> "" Then
            If sv_com_mode <= 0 Then
                MsgBox(tmp_ret, MsgBoxStyle.Critical, "Batch Download")
            Else
                command_err = tmp_ret
            End If
            command_mode = sv_com_mode
            Return (0)
        End If
        command_mode = sv_com_mode
        Return (1)
    End Function

    ''' <summary>
    ''' Saves the editable Text2 filter for FUNC 41 and FUNC 43 so File_Shown can restore it, and
    ''' hides the filter controls that only those actions show. The Cancel value is written back
    ''' unchanged, so this handler does not block closing.
    ''' </summary>
    Private Sub File_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Select Case File_ACT
            Case "FUNC 41"
                SaveSetting("airConnect", "Dir", "Data_Pattern", Text2.Text)
            Case "FUNC 43"
                SaveSetting("airConnect", "Dir", "File_Pattern", Text2.Text)
        End Select
        Label2.Visible = False
        Text2.Visible = False
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Option 0 targets the current-module list (SI_exec_flg False), and any other option targets
    ''' the control list. Func43_FileCheck and Change_TreeView both read this flag.
    ''' </summary>
    Private Sub optLoadArea_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optLoadArea.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Short = optLoadArea.GetIndex(eventSender)
            If optLoadArea(0).Checked Then
                SI_exec_flg = False
            Else
                SI_exec_flg = True
            End If
        End If
    End Sub

    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        ToolTip1.SetToolTip(Text1, Text1.Text)
    End Sub

    ''' <summary>
    ''' Text2 is applied to File1 as it is typed; a pattern that File1 rejects is ignored through
    ''' Resume Next.
    ''' </summary>
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next
        File1.Pattern = Text2.Text
    End Sub

    ''' <summary>
    ''' Moves the tree view to the destination of a FUNC 43 download: the root node for the control
    ''' list, otherwise the folder node named by Remote.C_module. Errors are ignored.
    ''' </summary>
    Private Sub Change_TreeView()
        On Error Resume Next
        If SI_exec_flg = True Then
            frmTreeView.SelectedNode = frmTreeView.RootNode
        Else
            frmTreeView.SelectedNode = frmTreeView.GetFolderNode(Trim(Remote.C_module.Text))
        End If
    End Sub

    ''' <summary>
    ''' Decides whether the folder may be loaded. Its name must pass check_filename and end in .YIM.
    ''' An existing folder of that name needs OK interactively, while command mode goes ahead
    ''' without asking; a new one needs fewer than 2048 folders. Check_Folder then validates the
    ''' contents and fills load_file.
    ''' </summary>
    Private Function FB7_check(ByRef load_file() As String, ByRef strfolderpath As String, ByRef folder_name As String) As String
        Dim errstr As String
        Dim result As Short
        Dim fold_cnt As Short
        Dim folder_load_ng As Boolean
        If Not (check_filename(folder_name)) Or Microsoft.VisualBasic.Right(folder_name, 4) <> ".YIM" Then
            errstr = "117:Folder Name Error"
            Return (errstr)
        End If

        errstr = Search_Folder(folder_name, folder_load_ng, fold_cnt)
        If errstr <> "" Then
            Return (errstr)
        End If

        If folder_load_ng = True Then
            If command_mode <= 0 Then
                result = MsgBox(folder_name & vbCr & "Over Write ?", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel, "YIM Folder Load")
                If result = MsgBoxResult.Cancel Then
                    Return "Cancel"
                End If
            End If
        Else
            If fold_cnt >= 2048 Then
                errstr = "204:YIM Folder Full"
                Return (errstr)
            End If
        End If

        errstr = Check_Folder(strfolderpath, load_file)
        If errstr <> "" Then
            Return (errstr)
        End If
        Return ("")
    End Function

    ''' <summary>
    ''' Looks for strfold among the YIM folders, setting result when it is found and fold_cnt to the
    ''' number of folders. Command mode asks through TI_treeview.com_folder_info3; interactive mode
    ''' reads Remote.M_list.
    ''' </summary>
    Private Function Search_Folder(ByRef strfold As String, ByRef result As Boolean, ByRef fold_cnt As Short) As String
        On Error GoTo ErrorHandler
        Dim pointer As Short
        Dim buf2 As String
        Dim buf As String

        buf2 = ""
        If command_mode > 0 Then
            TI_treeview.com_folder_info3(":\", "*", buf2)
            If command_err <> "" Then
                Return (command_err)
            End If
            ' The parsing expects names separated by '/' and ended by '//'; cutting at the first
            ' '//' keeps one trailing '/'. For example, 'A.YIM/B.YIM//' becomes 'A.YIM/B.YIM/',
            ' which splits into two names, so fold_cnt is 2. Without '//' the list is empty and
            ' the count is 0.
            buf2 = Microsoft.VisualBasic.Left(buf2, InStr(buf2, "//"))
            fold_cnt = 0
            result = False
            Do While True
                If buf2 = "" Then
                    Exit Do
                End If
                buf = Microsoft.VisualBasic.Left(buf2, InStr(buf2, "/") - 1)
                buf2 = Microsoft.VisualBasic.Right(buf2, Len(buf2) - InStr(buf2, "/"))
                fold_cnt = fold_cnt + 1
                If buf = UCase(strfold) Then
                    result = True
                End If
            Loop
        Else
            result = False
            For pointer = 0 To Remote.M_list.Items.Count - 1
                If UCase(strfold) = VB6.GetItemString(Remote.M_list, pointer) Then
                    result = True
                    Exit For
                End If
            Next
            fold_cnt = Remote.M_list.Items.Count
        End If
        Return ("")
ErrorHandler:
        Return ("999:Unknown Error.")
    End Function

    ''' <summary>
    ''' Enforces the folder layout. The folder name must pass isKanji, and the only allowed
    ''' subfolder is SYSTEM. SYSTEM may hold only CM.SYS, BUF.SYS and MOD.SYS, and all three must
    ''' exist. Every top-level file name must pass isKanji; those names go into load_file from index
    ''' 0.
    ''' </summary>
    Private Function Check_Folder(ByRef strfold As String, ByRef load_file() As String) As String
        On Error GoTo ErrorHandler
        Dim fcount As Short = 0
        Dim fcount_cm As Short
        Dim buf As String
        Dim tmp_fname As String

        tmp_fname = get_file_name(strfold)

        If Not isKanji(tmp_fname) Then
            Return "104:Can not use double byte character to filename."
        End If

        ' Dir with the Directory attribute lists files as well as folders, so GetAttr picks out
        ' the folders. The name test is case-sensitive, so only a subfolder spelled SYSTEM passes.
        buf = Dir(strfold & "\*", FileAttribute.Directory)
        Do While buf <> ""
            If (GetAttr(strfold & "\" & buf) And FileAttribute.Directory) = FileAttribute.Directory Then
                If Not (buf = "SYSTEM") And Not (buf = ".") And Not (buf = "..") Then
                    Return "122:YIM Folder System Error."
                End If
            End If
            buf = Dir()
        Loop
        ' Inside SYSTEM, any subfolder or any file other than the three .SYS names (compared
        ' upper-cased) gives error 122, and so does a missing SYSTEM folder.
        If Dir(strfold & "\SYSTEM", FileAttribute.Directory) <> "" Then
            buf = Dir(strfold & "\SYSTEM\*", FileAttribute.Normal)
            Do While buf <> ""
                If (GetAttr(strfold & "\SYSTEM\" & buf) And FileAttribute.Directory) = FileAttribute.Directory Then
                    Return "122:YIM Folder System Error."
                End If
                If UCase(buf) <> "CM.SYS" And UCase(buf) <> "BUF.SYS" And UCase(buf) <> "MOD.SYS" Then
                    Return "122:YIM Folder System Error."
                End If
                buf = Dir()
            Loop
        Else
            Return "122:YIM Folder System Error."
        End If

        ' All three files must be present, because FUNCB7_EXECUTE sends each of them.
        If Dir(strfold & "\SYSTEM\CM.SYS", FileAttribute.Normal) = "" Or Dir(strfold & "\SYSTEM\BUF.SYS", FileAttribute.Normal) = "" Or Dir(strfold & "\SYSTEM\MOD.SYS", FileAttribute.Normal) = "" Then
            Return "122:YIM Folder System Error."
        End If

        fcount_cm = 0
        ' Hidden, system and read-only files are listed too, so they are sent with the rest. The
        ' 2049th file returns 206, so at most 2048 names reach load_file.
        buf = Dir(strfold & "\*", FileAttribute.Normal Or FileAttribute.ReadOnly Or FileAttribute.System Or FileAttribute.Hidden)
        Do While buf <> ""
            If Not isKanji(buf) Then
                Return "104:Can not use double byte character to filename."
            End If
            If fcount >= 2048 Then
                Return "206:Current Module File Full"
            End If
            fcount = fcount + 1
            load_file(fcount_cm) = buf
            buf = Dir()
            fcount_cm = fcount_cm + 1
        Loop
        Return ("")
ErrorHandler:
        Return ("999:Unknown Error.")
    End Function

    ''' <summary>
    ''' Builds the header line sent before a folder or a file. Each text field is written as two
    ''' uppercase hex digits per character and ends with a space, and a checksum and CRLF follow.
    ''' Mode 0 is the SYSTEM folder, mode 1 a top-level file and mode 2 a file in SYSTEM; modes 1
    ''' and 2 add the file's timestamp and size.
    ''' </summary>
    Private Function Make_B7Header(ByRef strPath As String, ByRef intmode As Short) As String
        Dim data_size As Double
        If intmode <> 0 Then
            data_size = FileLen(strPath)
        End If
        Dim i As Short
        Dim tmp_str As String
        Dim t_str As String
        Dim A_str As String = ""
        Dim csm As Short

        ' A_str is the upper-cased name after the last backslash; for example
        ' 'C:\p\PROJ.YIM\a.obj' gives 'A.OBJ'.
        For i = Len(strPath) To 1 Step -1
            If Mid(strPath, i, 1) = "\" Then
                A_str = UCase(Mid(strPath, i + 1))
                Exit For
            End If
        Next i

        csm = 0
        t_str = ""
        Select Case intmode
            Case 0
                'Directory Make
                tmp_str = "01\SYSTEM"
                For i = 1 To Len(tmp_str)
                    t_str = t_str & Microsoft.VisualBasic.Right("00" & Hex(Asc(Mid(tmp_str, i, 1))), 2)
                Next i
                t_str = t_str & " "
            Case 1
                'File Name & Timestamp & Size
                tmp_str = "00\" & A_str
                For i = 1 To Len(tmp_str)
                    t_str = t_str & Microsoft.VisualBasic.Right("00" & Hex(Asc(Mid(tmp_str, i, 1))), 2)
                Next i
                t_str = t_str & " "
                ' The timestamp is formatted as yyyy/mm/dd hh:mm:ss and the size as decimal text;
                ' both are hex-encoded in the same way as the name.
                tmp_str = VB6.Format(FileDateTime(strPath), "yyyy\/mm\/dd hh:mm:ss")
                For i = 1 To Len(tmp_str)
                    t_str = t_str & Microsoft.VisualBasic.Right("00" & Hex(Asc(Mid(tmp_str, i, 1))), 2)
                Next i
                t_str = t_str & " "
                tmp_str = Trim(Str(data_size))
                For i = 1 To Len(tmp_str)
                    t_str = t_str & Microsoft.VisualBasic.Right("00" & Hex(Asc(Mid(tmp_str, i, 1))), 2)
                Next i
                t_str = t_str & " "
            Case 2
                'File Name & Timestamp & Size Cm.sys Buf.sys Mod.sys Fix
                tmp_str = "00\SYSTEM\" & A_str
                For i = 1 To Len(tmp_str)
                    t_str = t_str & Microsoft.VisualBasic.Right("00" & Hex(Asc(Mid(tmp_str, i, 1))), 2)
                Next i
                t_str = t_str & " "
                tmp_str = VB6.Format(FileDateTime(strPath), "yyyy\/mm\/dd hh:mm:ss")
                For i = 1 To Len(tmp_str)
                    t_str = t_str & Microsoft.VisualBasic.Right("00" & Hex(Asc(Mid(tmp_str, i, 1))), 2)
                Next i
                t_str = t_str & " "
                tmp_str = Trim(Str(data_size))
                For i = 1 To Len(tmp_str)
                    t_str = t_str & Microsoft.VisualBasic.Right("00" & Hex(Asc(Mid(tmp_str, i, 1))), 2)
                Next i
                t_str = t_str & " "
        End Select

        ' The checksum adds the ASCII codes of the hex text itself, spaces included, takes the sum
        ' Mod 256 and subtracts that from 255. For example, a sum of 1000 gives 232 and then 23,
        ' hex '17'. Those two characters are hex-encoded again and sent as '3137'.
        csm = 0
        For i = 1 To Len(t_str)
            csm = csm + Asc(Mid(t_str, i, 1))
        Next i
        csm = csm Mod 256
        csm = 255 - csm
        tmp_str = Microsoft.VisualBasic.Right("00" & Hex(csm), 2)
        tmp_str = Microsoft.VisualBasic.Right("00" & Hex(Asc(Mid(tmp_str, 1, 1))), 2) & Microsoft.VisualBasic.Right("00" & Hex(Asc(Mid(tmp_str, 2, 1))), 2)

        Make_B7Header = t_str & tmp_str & vbCrLf
        Return Make_B7Header
    End Function

    ''' <summary>
    ''' Sends one file: its header from Make_B7Header, then its bytes in chunks (1024 over COM_MODE
    ''' 1, 32768 otherwise), then waits for the device's line. Returns an empty string on success,
    ''' the text before % when the device reports an error, or code 111, 902 or 999.
    ''' </summary>
    Private Function FB7_FileSend(ByRef strPath As String, ByRef intmode As Short) As String
        Dim pt As UInteger
        On Error GoTo ErrorHandler
        Dim res As String
        Dim tmp_str As String = ""
        Dim buf() As Byte
        Dim result As Boolean
        Dim data_size As Double
        Dim FileNo As Short
        Dim max_file_size As Integer
        Dim ret As UInteger
        ' A failed header send is reported as a time-out before the file is opened.
        res = Make_B7Header(strPath, intmode)
        If Not (Send(COM_MODE, res)) Then
            Return ("111:AF930 Time Out 01")
        End If
        If COM_MODE = 1 Then
            max_file_size = 1024
        Else
            max_file_size = 32768
        End If
        res = ""
        ReDim buf(max_file_size - 1)
        data_size = FileLen(strPath)
        FileNo = FreeFile()

        FileOpen(FileNo, strPath, OpenMode.Binary, OpenAccess.Read)
        While EOF(1) = False
            ' Chunk sizes are counted down from the file length. For example, a 2500-byte file
            ' over COM_MODE 1 is read as 1024, 1024 and then 452 bytes after buf is resized. The
            ' next pass sees 0 and stops.
            If data_size > max_file_size Then
                data_size = data_size - max_file_size
            Else
                If data_size = 0 Then
                    Exit While
                End If
                ReDim buf(data_size - 1)
                data_size = 0
            End If
            FileGet(FileNo, buf)
            Application.DoEvents()

            ' Between chunks over COM_MODE 1, any pending reply is polled, and a % in it aborts
            ' the send with the device's message.
            If COM_MODE = 1 Then
                Receive(COM_MODE, 0, tmp_str)
                If Len(tmp_str) > 0 Then
                    res = res & tmp_str
                    If InStr(res, "%") <> 0 Then
                        result = Send(COM_MODE, "@")
                        tmp_str = Microsoft.VisualBasic.Left(res, InStr(res, "%") - 1)
                        FileClose(FileNo)
                        Remote.Reset_ESC()
                        Return (tmp_str)
                    End If
                End If
            End If
            ' Events are processed until winsock_complete or time_out is set, so each chunk waits
            ' for the previous one before the next is read.
            If COM_MODE = 1 Then
                over_min = Time_Out_Set_Fun - 1
                Remote.Timer1.Interval = 60000
                time_out = False
                Remote.Timer1.Enabled = True
                winsock_complete = False
                Remote.WinSock1(socket_no).SendData(buf)

                Do While (winsock_complete = False) And (time_out = False)
                    Application.DoEvents()
                Loop
                Remote.Timer1.Enabled = False
                If time_out = True Then
                    FileClose(FileNo)
                    Return ("111:AF930 Time Out 01")
                End If
            Else
                ' USB_SetTimeout(3000, 1) applies only around this send; TIME_OUT_SEC and half of
                ' it are restored afterwards. Status &H20001021 is followed by reading the
                ' device's reply, which ends the loop when it contains %. Any other non-zero
                ' status gives error 902.
                airUSB.USB_SetTimeout(3000, 1)
                ret = airUSB.USB_SendDataB(buf, UBound(buf) + 1, pt)
                airUSB.USB_SetTimeout(TIME_OUT_SEC, TIME_OUT_SEC / 2)
                If ret = &H20001021UI Then
                    tmp_str = ""
                    airUSB.USB_ReceiveData(tmp_str, 0, pt)
                    If InStr(tmp_str, "%") <> 0 Then
                        res = tmp_str
                        Exit While
                    Else
                        Return ("111:AF930 Time Out 01")
                    End If
                ElseIf ret <> 0 Then 'TIME_OUT
                    Return ("902:USB Communication Error.")
                End If
            End If
        End While
        FileClose(FileNo)
        ' The timer is re-armed after every received piece, so the time-out counts from the last
        ' data received rather than from the end of the send. The wait ends on CRLF, % or
        ' time_out.
        over_min = Time_Out_Set_Fun - 1
        Remote.Timer1.Interval = 60000
        time_out = False
        Remote.Timer1.Enabled = True

        Do While True
            Application.DoEvents()
            If (InStr(res, vbCrLf) Or InStr(res, "%") Or time_out) Then
                Remote.Timer1.Enabled = False
                Exit Do
            End If
            If Receive(COM_MODE, 1, tmp_str) = True Then
                Remote.Timer1.Enabled = False
                res = res & tmp_str
                over_min = Time_Out_Set_Fun - 1
                Remote.Timer1.Interval = 60000
                time_out = False
                Remote.Timer1.Enabled = True
            End If
        Loop
        ' On %, '@' is sent back and the link reset before the message is returned. This also
        ' covers a % that arrived during the USB send loop.
        If InStr(res, "%") <> 0 Then
            result = Send(COM_MODE, "@")
            FB7_FileSend = Microsoft.VisualBasic.Left(res, InStr(res, "%") - 1)
            Remote.Reset_ESC()
            Return (FB7_FileSend)
        End If
        Remote.Timer1.Enabled = False
        If time_out = True Then
            Return ("111:AF930 Time Out 01")
        End If

        Return ("")
ErrorHandler:
        FileClose(FileNo)
        Return ("999:Unknown Error")
    End Function

    ''' <summary>
    ''' Announces the SYSTEM folder with a mode-0 header. It then waits, with the same re-armed
    ''' timer, for a CRLF, a % error or a time-out.
    ''' </summary>
    Private Function FB7_FolderSend(ByRef strPath As String) As String
        On Error GoTo ErrorHandler
        Dim ret2 As Boolean
        Dim bufstr As String
        Dim Bufstr2 As String = ""
        bufstr = Make_B7Header(strPath, 0)
        If Not (Send(COM_MODE, bufstr)) Then
            Return ("111:AF930 Time Out 01")
        Else
            bufstr = ""
            over_min = Time_Out_Set_Fun - 1
            Remote.Timer1.Interval = 60000
            time_out = False
            Remote.Timer1.Enabled = True
            Do While True
                Application.DoEvents()
                If Receive(COM_MODE, 1, Bufstr2) = True Then
                    Remote.Timer1.Enabled = False
                    bufstr = bufstr & Bufstr2
                    over_min = Time_Out_Set_Fun - 1
                    Remote.Timer1.Interval = 60000
                    time_out = False
                    Remote.Timer1.Enabled = True
                End If
                If (InStr(bufstr, vbCrLf) Or InStr(bufstr, "%") Or time_out) Then
                    Remote.Timer1.Enabled = False
                    Exit Do
                End If
            Loop
            If (InStr(bufstr, "%") <> 0) Then
                ret2 = Send(COM_MODE, "@")
                FB7_FolderSend = Microsoft.VisualBasic.Left(bufstr, InStr(bufstr, "%") - 1)
                Remote.Reset_ESC()
                Return (FB7_FolderSend)
            End If
            If time_out = True Then
                Return ("111:AF930 Time Out 01")
            End If

        End If
        Return ("")
ErrorHandler:
        Return ("999:Unknown Error")
    End Function

    ''' <summary>
    ''' Sends [END] and waits for ']' or '%'. '@' is sent back for either, and a % makes the result
    ''' the text before it.
    ''' </summary>
    Private Function FB7_Finish() As String
        On Error GoTo ErrorHandler
        Dim ret2 As Boolean
        Dim bufstr As String = ""
        Dim Bufstr2 As String = ""
        If Not (Send(COM_MODE, "[END]")) Then
            Return "111:AF930 Time Out 01"
        Else
            bufstr = ""
            over_min = Time_Out_Set_Fun - 1
            Remote.Timer1.Interval = 60000
            time_out = False
            Remote.Timer1.Enabled = True
            Do While True
                Application.DoEvents()
                If Receive(COM_MODE, 1, Bufstr2) = True Then
                    Remote.Timer1.Enabled = False
                    bufstr = bufstr & Bufstr2
                    over_min = Time_Out_Set_Fun - 1
                    Remote.Timer1.Interval = 60000
                    time_out = False
                    Remote.Timer1.Enabled = True
                End If
                If (InStr(bufstr, "]") Or InStr(bufstr, "%") Or time_out) Then
                    Remote.Timer1.Enabled = False
                    Exit Do
                End If
            Loop
            If (InStr(bufstr, "]") Or InStr(bufstr, "%")) Then
                ret2 = Send(COM_MODE, "@")
            End If

            If (InStr(bufstr, "%") <> 0) Then
                FB7_Finish = Microsoft.VisualBasic.Left(bufstr, InStr(bufstr, "%") - 1)
                Remote.Reset_ESC()
                Return (FB7_Finish)
            End If
            If time_out = True Then
                Return "111:AF930 Time Out 01"
            End If
        End If
        Return ("")
ErrorHandler:
        Return ("999:Unknown Error")
    End Function

    ''' <summary>
    ''' Runs the UBB command after File_RW_Click has copied the .APD file with FUNC43_EXECUTE. It
    ''' resets the link, sends UBB through Remote.Command_SendA, and returns True unless the reply
    ''' is empty (reported as a time-out) or contains %. A runtime error gives code 910 and returns
    ''' the default False.
    ''' </summary>
    Public Function FBB_Exec() As Boolean
        On Error GoTo ErrorHandler
        Dim Mex As String

        If (Remote.Reset_ESC() = 0) Then
            If command_mode > 0 Then
                command_err = "110:Can not Connected to AF930. 01"
            Else
                MsgBox("110:Can not Connected to AF930. 01", MsgBoxStyle.Exclamation, "AF930 ERROR")
            End If
            Return False
        End If

        Dim comexp As String 'Send command

        comexp = "UBB" & vbCr & "U" & vbCr
        Mex = Remote.Command_SendA(comexp)
        If Mex = "" Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "Firm Update")
            End If
            Return False
        End If

        If InStr(Mex, "%") <> 0 Then
            Return False
        Else
            Return True
        End If
        Exit Function
ErrorHandler:
        If command_mode > 0 Then
            command_err = "910:Firm Update error."
            Return FBB_Exec
        Else
            MsgBox("910:Firm Update error.", MsgBoxStyle.OkOnly, "Firm Update")
            Return FBB_Exec
        End If
    End Function

    ''' <summary>
    ''' The non-APD firmware route: Remote.License_Update_File_Send does the whole transfer with the
    ''' UCB7 command, and its Boolean result is passed straight back.
    ''' </summary>
    Public Function FCB7_Exec(ByVal strFilepath As String) As Boolean
        Return Remote.License_Update_File_Send("UCB7", strFilepath)
    End Function

    ''' <summary>
    ''' Same sequence as FBB_Exec with the UCF1 command, run after SetHardVersion has copied the
    ''' .HVR file; its errors use the hard-version wording.
    ''' </summary>
    Public Function FCF1_Exec() As Boolean
        On Error GoTo ErrorHandler
        Dim Mex As String

        If (Remote.Reset_ESC() = 0) Then
            If command_mode > 0 Then
                command_err = "110:Can not Connected to AF930. 01"
            Else
                MsgBox("110:Can not Connected to AF930. 01", MsgBoxStyle.Exclamation, "AF930 ERROR")
            End If
            Return False
        End If

        Dim comexp As String 'Send command

        comexp = "UCF1" & vbCr & "U" & vbCr
        Mex = Remote.Command_SendA(comexp)
        If Mex = "" Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "Firm Update")
            End If
            Return False
        End If

        If InStr(Mex, "%") <> 0 Then
            Return False
        Else
            Return True
        End If
        Exit Function
ErrorHandler:
        If command_mode > 0 Then
            command_err = "910:Hard Version Set error."
            Return FCF1_Exec
        Else
            MsgBox("910:Hard Version Set error.", MsgBoxStyle.OkOnly, "SetHardVersion")
            Return FCF1_Exec
        End If
    End Function

    ''' <summary>
    ''' Checks the project folder and returns its parts. strfoldername is the upper-cased last path
    ''' part; strCMFilepath and strPRMFilepath are the single .CM and .PRM in Config. Objects and
    ''' bundles come back as sorted arrays of full paths. The codes 160 to 165 tell which
    ''' rule failed.
    ''' </summary>
    Private Function Batch_Download_before_check(ByVal strfolderpath As String, ByRef strfoldername As String, ByRef strCMFilepath As String, ByRef strPRMFilepath As String, ByRef strObjectFilepath() As String, ByRef strBundleFilepath() As String) As String
        Dim ErrStr As String
        Dim Loop1 As Integer
        Dim lstObject As ListBox
        Dim lstBundle As ListBox
        Dim bufStrObject() As String
        Dim bufStrBundle() As String

        Dim strFolderPath_YIM_Config As String
        Dim strFolderPath_YIM_Object As String

        Dim strBuf As String

        strFolderPath_YIM_Config = strfolderpath & "\" & "Config"
        strFolderPath_YIM_Object = strfolderpath & "\" & "Object"

        ' The empty check comes after the Config and Object paths are built, which only joins
        ' strings, so nothing touches the disk before it.
        If strfolderpath = "" Then
            ErrStr = "160:Folder Name Error"
            Return (ErrStr)
        End If

        If My.Computer.FileSystem.DirectoryExists(strfolderpath) = False Then
            ErrStr = "161:Folder Not Found."
            Return (ErrStr)
        End If

        strfoldername = UCase(get_file_name(strfolderpath))
        ' check_String_Zenkaku returning True rejects the name; check_filename then applies its
        ' own rules.
        If check_String_Zenkaku(strfoldername) Then
            ErrStr = "160:Folder Name Error"
            Return (ErrStr)
        End If

        If check_filename(strfoldername) = False Then
            ErrStr = "160:Folder Name Error"
            Return (ErrStr)
        End If

        If My.Computer.FileSystem.DirectoryExists(strFolderPath_YIM_Config) = False Then
            ErrStr = "162:Folder Format Error."
            Return (ErrStr)
        End If

        If My.Computer.FileSystem.DirectoryExists(strFolderPath_YIM_Object) = False Then
            ErrStr = "162:Folder Format Error."
            Return (ErrStr)
        End If

        ' Sorted hidden ListBoxes put the paths in order. Config bundles and Object .YSM files
        ' share one list, so by full path the Config entries come first, for example
        ' '...\Config\b.dat' before '...\Object\a.ysm'.
        lstObject = New ListBox
        lstObject.Sorted = True
        lstObject.Items.Clear()

        lstBundle = New ListBox
        lstBundle.Sorted = True
        lstBundle.Items.Clear()

        strCMFilepath = ""
        strPRMFilepath = ""
        ' Config may hold one .CM and one .PRM: a second of either gives 164, and a missing one
        ' gives 163 after the scan. Every other file in Config is treated as a bundle.
        For Each foundFile As String In My.Computer.FileSystem.GetFiles(strFolderPath_YIM_Config)
            strBuf = get_file_name(foundFile)
            If check_String_Zenkaku(strBuf) Then
                ErrStr = "165:File Name Error."
                Return (ErrStr)
            End If

            If UCase(Microsoft.VisualBasic.Right(foundFile, 3)) = ".CM" Then
                If strCMFilepath = "" Then
                    strCMFilepath = foundFile
                Else
                    ErrStr = "164:File Count Error."
                    Return (ErrStr)
                End If
                Continue For
            End If

            If UCase(Microsoft.VisualBasic.Right(foundFile, 4)) = ".PRM" Then
                If strPRMFilepath = "" Then
                    strPRMFilepath = foundFile
                Else
                    ErrStr = "164:File Count Error."
                    Return (ErrStr)
                End If
                Continue For
            End If

            lstBundle.Items.Add(foundFile)
        Next

        If strCMFilepath = "" Or strPRMFilepath = "" Then
            ErrStr = "163:File Not Found."
            Return (ErrStr)
        End If

        For Each foundFile As String In My.Computer.FileSystem.GetFiles(strFolderPath_YIM_Object)
            strBuf = get_file_name(foundFile)
            If check_String_Zenkaku(strBuf) Then
                ErrStr = "165:File Name Error."
                Return (ErrStr)
            End If

            If UCase(Microsoft.VisualBasic.Right(foundFile, 4)) = ".YSM" Then
                lstBundle.Items.Add(foundFile)
            Else
                lstObject.Items.Add(foundFile)
            End If
        Next

        ' An empty list gives ReDim to -1, a zero-length array, so the matching send loop in
        ' Batch_Download_EXECUTE runs zero times.
        ReDim bufStrObject(lstObject.Items.Count - 1)
        For Loop1 = 0 To lstObject.Items.Count - 1
            bufStrObject(Loop1) = lstObject.Items(Loop1)
        Next
        strObjectFilepath = bufStrObject

        ReDim bufStrBundle(lstBundle.Items.Count - 1)
        For Loop1 = 0 To lstBundle.Items.Count - 1
            bufStrBundle(Loop1) = lstBundle.Items(Loop1)
        Next
        strBundleFilepath = bufStrBundle

        Return ("")
    End Function
End Class
