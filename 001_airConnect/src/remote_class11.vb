''' <summary>
''' Exposes the programmer application to COM clients as a set of script commands. Most commands
''' claim the shared command_mode slot, and answer "Busy" when another command already holds it.
''' They then clear command_err, check Remote.Comm_Err, and run the real work on the remote-control
''' window's thread through Remote.Invoke, mostly by filling form fields and calling the forms'
''' click, load or shown handlers. Blocking calls free the slot before they return, and they report
''' success as an empty command_err. START_ calls can leave the slot and EVENT_STATUS set for a
''' later end routine, which the client polls through END_status, select_status or univ_cmd2_status.
''' com_exec, com_start and the job builders factor this pattern for the later members, and the
''' enums at the end supply the mode codes.
''' </summary>
<ComClass(remote_class11.ClassId, remote_class11.InterfaceId, remote_class11.EventsID)> Public Class remote_class11
    Inherits MarshalByRefObject

#Region "COM Delegate"
    ''' <summary>
    ''' Delegate types for Remote.Invoke, one per signature of a form or module routine handed to
    ''' it. Control.Invoke runs the routine on the window's thread and blocks the COM caller until
    ''' it returns, so form code never runs on the caller's thread. ByRef parameters let a value
    ''' written there come back through the object array given to Invoke.
    ''' </summary>
    Delegate Function COM_Remote_Hard_Serial() As String
    Delegate Function COM_CF_Serial() As String
    Delegate Sub COM_Comm_Test_Click( _
        ByVal eventSender As System.Object, _
        ByVal eventArgs As System.EventArgs)
    Delegate Function COM_COMM_TEST_GO() As Short
    Delegate Sub COM_Key_onoff(ByRef onoff As Short)
    Delegate Function COM_func_c70_area() As Boolean
    ''' <summary>
    ''' folder_file_get packs search_place, search_name and f_list into a three-element object
    ''' array. After Invoke it reads element 2 back, because the ByRef write lands in the array, not
    ''' in the caller's variable.
    ''' </summary>
    Delegate Sub COM_com_folder_info3( _
        ByVal search_place As String, _
        ByVal search_name As String, _
        ByRef f_list As String)
    Delegate Sub COM_Set_SStab1_SelectedIndex(ByVal intcnt As Integer)
    Delegate Function COM_frmTime_Set_Time(ByRef stryear As String, _
                                            ByRef strmonth As String, _
                                            ByRef strday As String, _
                                            ByRef strtime As String, _
                                            ByRef strminute As String) As Boolean
    ''' <summary>
    ''' Used with inline lambdas in com_check, so that the window's Cursor is changed on that
    ''' window's own thread rather than on the COM caller's thread.
    ''' </summary>
    Delegate Sub COM_Set_Remote_Cursor(ByVal cursor As Cursor)
    Delegate Sub COM_BufferClear(ByRef MODE As Short)
    Delegate Function COM_CM_Format_Cmd(ByRef MODE As Integer, ByRef mode2 As Short) As Boolean
    Delegate Sub COM_univ_cmd_exec(ByRef cmd_file As String, ByRef res_file As String, ByRef opt1 As String, ByRef opt2 As String, ByRef Univ_Mode As Short)
    Delegate Sub COM_frmTreeView_disp_type(ByVal flg As Boolean)
    Delegate Sub COM_frmRemote_disp_type(ByVal flg As Boolean)
    Delegate Sub COM_Set_FUNC123_filename_Text(ByVal str As String)
    Delegate Sub COM_Set_FUNC123_MODE_Text(ByVal str As String)
    Delegate Sub COM_new_univ_cmd_exec(ByRef cmd_file As String, ByRef res_file As String)
    Delegate Function COM_frmSerial_SetSerialNumber_CFx(ByVal strSerial As String) As Boolean
    Delegate Function COM_frmLogSetting_FCA0_Exec(ByRef intmode As Short, ByRef lngdata As Integer) As Boolean
    Delegate Function COM_frmPurgeLogFile_FCA5_Exec(ByRef strlogfile As String) As Boolean
    Delegate Function COM_frmWlan_SetWlanSetting(ByVal strSetting As String) As Boolean
    Delegate Function COM_frmWlan_checkWlanSettingString(ByVal strSetting As String) As Boolean
    Delegate Function COM_File_FuncCB7(ByVal strFilePath As String) As Boolean
    ' Wraps the Sub() lambdas that Remote.Invoke runs on the remote-control window's thread.
    Delegate Sub FBBCode()
#End Region

#Region " COM Register "
    ''' <summary>
    ''' These three GUIDs fix the COM identities of the class, its interface and its event interface
    ''' that ComClass registers. Clients bound to the registered identities stop finding this class
    ''' if any of them changes.
    ''' </summary>
    Public Const ClassId As String = "4713A90C-BBE4-463B-8BC1-D4ABEE2EA513"
    Public Const InterfaceId As String = "28274CF5-804A-474F-ADEE-88F1A23C1BF4"
    Public Const EventsID As String = "FC1BE4BC-2F5C-4FD3-94FB-B480C8A5C0CC"
#End Region


    '';@コンストラクタ
    Public Sub New()
        ' Every instance a COM client creates runs Class_Initialize, and through it Main, once at
        ' construction.
        MyBase.New()
        'すべての状態変数を初期化する
        Class_Initialize()
    End Sub

    Private Sub Class_Initialize()
        ' StartMode is written before Main is called, so Main already sees the value 1 when it
        ' starts.
        App.StartMode = 1
        Call Main()
    End Sub

    Private Sub Class_Terminate()
        'すべての状態変数を消去する
        com_if_exec = True
    End Sub

#Region "COM プロパティ"
    '*****************************************************************************
    ' プロパティ
    '*****************************************************************************
    Function GetAppText() As String
        ' Reads the App form's Text straight from the calling thread; unlike the commands below,
        ' this takes no slot and makes no Invoke.
        Return App.Text
    End Function
    Sub SetAppText(ByVal str As String)
        App.Text = str
    End Sub
    ''' <summary>
    ''' Builds a multi-line report with one "name&lt;TAB&gt;= value" line per item, each ended by
    ''' CRLF. It covers the executing assembly's location, names and version, the startup folder,
    ''' the current folder and the ExePath registry value.
    ''' </summary>
    Function GetInfo(ByVal No As Integer) As String
        Dim CurAsm As System.Reflection.Assembly
        Dim CurAsmName As System.Reflection.AssemblyName

        CurAsm = System.Reflection.Assembly.GetExecutingAssembly
        CurAsmName = CurAsm.GetName

        Dim Buf As String = ""
        Buf = Buf & "Location" & vbTab & "= " & CurAsm.Location & " " & vbCrLf
        Buf = Buf & "Name" & vbTab & vbTab & "= " & CurAsmName.Name & " " & vbCrLf
        Buf = Buf & "FullName" & vbTab & "= " & CurAsmName.FullName & " " & vbCrLf
        Buf = Buf & "Version" & vbTab & vbTab & "= " & _
                    CurAsmName.Version.Major.ToString & "." & _
                    CurAsmName.Version.Minor.ToString & "." & _
                    CurAsmName.Version.Build.ToString & "." & _
                    CurAsmName.Version.Revision.ToString & " " & vbCrLf
        Buf = Buf & "StartupPath" & vbTab & "= " & Application.StartupPath & " " & vbCrLf
        Buf = Buf & "CurrentDir" & vbTab & "= " & System.IO.Directory.GetCurrentDirectory & vbCrLf
        Dim Value As String
        Try
            ' Registry.GetValue returns the "" default when the value is missing, but Nothing when
            ' the key itself is missing. ToString on Nothing throws, and the Catch turns that,
            ' like any registry access error, into an empty ExePath.
            Value = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\SYVAREL\airConnect\Basic", "ExePath", "").ToString
        Catch ex As Exception
            Value = ""
        End Try

        ' The ExePath line comes last and, unlike the lines before it, has no CRLF after it.
        Buf = Buf & "ExePath" & vbTab & vbTab & "= " & Value

        Return Buf
    End Function

#End Region

#Region "COM_Communication"
    '*****************************************************************************
    ' Interface Communications
    '   Program -
    '*****************************************************************************

    Function set_rs232c_parameter(ByVal Baud As String, ByVal Bit As String, ByVal StopB As String, ByVal Parity As String) As Boolean
        ' Busy check used by nearly every command. While command_mode is non-zero, a second call
        ' fails at once and leaves command_mode alone, but it does overwrite command_err with
        ' "Busy".
        If command_mode <> 0 Then
            set_rs232c_parameter = False : command_err = "Busy"
            Exit Function
        End If
        ' The slot is taken and given back within this call, so the only lasting effect is error
        ' 900 left for status to report.
        command_mode = ScriptCmd.set_rs232c_parameter
        command_err = "900:This function is not support."
        set_rs232c_parameter = False
        command_mode = 0
    End Function

    '*****************************************************************************
    ' Interface Communications
    '   Status -
    '*****************************************************************************
    Function status(ByRef data As String) As Boolean
        ' Hands back the outcome text of the last command: "" after a success, "Busy", or a
        ' "code:message" error. It always returns True and claims no slot, so it can be called
        ' while another command runs.
        data = command_err
        status = True
    End Function

#End Region

#Region "COM Control Module"
    '*****************************************************************************
    '■メソッド名：univ_cmd
    '■機能：ユニバーサルコマンド
    '*****************************************************************************
    Function univ_cmd(ByVal cmd_file As String, ByVal res_file As String) As Boolean
        ' On Error Resume Next makes any exception continue at the next statement. A failing
        ' Invoke therefore still reaches the reset of command_mode at the end, and the result
        ' rests on command_err alone.
        On Error Resume Next

        If command_mode <> 0 Then
            univ_cmd = False : command_err = "Busy" : Exit Function
        Else
            command_mode = ScriptCmd.univ_cmd : command_err = ""
        End If

        Dim UNIV_opt1 As String = ""
        Dim UNIV_opt2 As String = ""

        If Remote.Comm_Err = 0 Then
            ' univ_cmd_exec runs on the window's thread and blocks until done. Univ_Mode 0 means
            ' it sends without options, and the two empty strings only fill its ByRef option
            ' parameters. Its Boolean result is replaced by the command_err test at the end, which
            ' alone decides what is returned.
            univ_cmd = Convert.ToBoolean(Remote.Invoke(New COM_univ_cmd_exec(AddressOf Remote.univ_cmd_exec), _
                                                       cmd_file, _
                                                       res_file, _
                                                       UNIV_opt1, _
                                                       UNIV_opt2, _
                                                       [Short].Parse(UniversalCommand.Mode.GPIB_RS232C_SER_ENET)))

            ' Unless Dummy_Cmd_Flag is set, the file buffer is cleared on the window's thread
            ' after the command, whatever command_err holds.
            If Dummy_Cmd_Flag = False Then
                Remote.Invoke(New COM_BufferClear(AddressOf BufferClear), _
                              [Short].Parse(BufferMode.FILE))
            End If
        Else
            ' The number after the 110 text tells which check found the link down: 01 in the
            ' command calls, 02 in com_check2, 00 when com_check's own test fails.
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err = "" Then
            univ_cmd = True
        Else
            univ_cmd = False
        End If
        command_mode = 0
    End Function

    '*****************************************************************************
    '■メソッド名：START_univ_cmd
    '■機能：ユニバーサルコマンドコール（スタート）
    '*****************************************************************************
    Function START_univ_cmd(ByVal cmd_file As String, ByVal res_file As String) As Boolean
        ' Same error handling as univ_cmd: any exception falls through to the command_err test, so
        ' the slot is still either freed or left for the end routine as intended.
        On Error Resume Next

        If command_mode <> 0 Then
            START_univ_cmd = False : command_err = "Busy" : Exit Function
        Else
            command_mode = ScriptCmd.START_univ_cmd : command_err = ""
        End If

        Dim UNIV_opt1 As String = ""
        Dim UNIV_opt2 As String = ""

        ' START_ forms are accepted only when COM_MODE equals univ_start_proc. On any other link
        ' the command is refused with 900 before the connection is even looked at.
        If COM_MODE <> COM_STAT.univ_start_proc Then
            command_err = "900:This function is not support."
        Else
            If Remote.Comm_Err = 0 Then
                ' Univ_Mode 1 sends the command with its options. On success command_mode is not
                ' reset here, so the slot stays held until the routine that ends the command frees
                ' it.
                Remote.Invoke(New COM_univ_cmd_exec(AddressOf Remote.univ_cmd_exec), _
                cmd_file, _
                res_file, _
                UNIV_opt1, _
                UNIV_opt2, _
                UniversalCommand.Mode.START_GPIB_RS232C_SER_ENET)
            Else
                command_err = "110:Can not Connected to AF930. 01"
            End If
        End If

        ' On failure the slot is freed and EVENT_STATUS set to 255, so END_status reports the
        ' error on its next poll. On success both are left for the end routine.
        If command_err = "" Then
            START_univ_cmd = True
        Else
            START_univ_cmd = False
            command_mode = 0
            EVENT_STATUS = 255
        End If

    End Function

    ''' <summary>
    ''' Selects a module the way a user would: the upper-cased name goes into FUNC123's filename
    ''' box, MODE is set to "Select", and the OK handler runs, all within one blocking Invoke.
    ''' </summary>
    Function select_module(ByVal data As String) As Boolean

        If command_mode <> 0 Then
            select_module = False
            command_err = "Busy"
            Exit Function
        End If

        command_mode = ScriptCmd.select_module : command_err = ""
        ' Upper-cased once here, and the lambda reads command_str rather than data, so a name
        ' given as "abc" reaches the form as "ABC".
        command_str = UCase(data)

        If Remote.Comm_Err = 0 Then
            If data <> "" Then

                ' With the display on, Para_Rcv_Flag is cleared for the duration of the selection
                ' and set back afterwards. With the display off, it is left as it was.
                If Display_Flag = True Then
                    Para_Rcv_Flag = False
                End If

                ' SI_exec_flg is True only while the form handler runs, and is cleared as soon as
                ' Invoke returns.
                SI_exec_flg = True

                Remote.Invoke(New FBBCode(Sub()
                                              FUNC123.filename.Text = command_str
                                              FUNC123.MODE.Text = "Select"
                                              FUNC123.FL_OK_Click(Nothing, New EventArgs())
                                          End Sub))

                SI_exec_flg = False

                If Display_Flag = True Then
                    Para_Rcv_Flag = True
                End If
            Else
                command_err = "201:Module not found."
            End If
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err = "" Then
            select_module = True
        Else
            select_module = False
        End If

        command_mode = 0
        ' Para_Get_Flag becomes 1 after every call that got past the busy check, whether it
        ' succeeded or not.
        Para_Get_Flag = 1
    End Function

    '*****************************************************************************
    '■メソッド名：START_select_module
    '■機能：モジュール選択（スタート）
    '*****************************************************************************
    Function START_select_module(ByVal data As String) As Boolean
        If command_mode <> 0 Then
            START_select_module = False
            command_err = "Busy"
            Exit Function
        End If

        command_mode = ScriptCmd.START_select_module : command_err = ""
        command_str = UCase(data)

        ' The link type is tested before the connection, so on a non-LAN link the answer is 900
        ' even when the device is disconnected.
        If COM_MODE <> COM_STAT.module_start_proc Then
            command_err = "900:This function is not support."

        ElseIf Remote.Comm_Err = 0 Then
            If data <> "" Then

                If Display_Flag = True Then
                    Para_Rcv_Flag = False
                End If

                SI_exec_flg = True

                Remote.Invoke(New FBBCode(Sub()
                                              FUNC123.filename.Text = command_str
                                              FUNC123.MODE.Text = "Select"
                                              FUNC123.FL_OK_Click(Nothing, New EventArgs())
                                          End Sub))

                If Display_Flag = True Then
                    Para_Rcv_Flag = True
                End If
            Else
                command_err = "201:Module not found."
            End If
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err = "" Then
            START_select_module = True
        Else
            START_select_module = False
            ' Unlike select_module, SI_exec_flg stays True after a successful start, for the end
            ' routine to clear. Here it is cleared only on failure, together with the slot.
            SI_exec_flg = False
            command_mode = 0
            EVENT_STATUS = 255
        End If
        Para_Get_Flag = 1
    End Function

    Function create_module(ByVal data As String) As Boolean
        ' Same FUNC123 route as select_module with MODE "Create", but without the Para_Rcv_Flag
        ' toggling and without setting Para_Get_Flag. An empty name is reported as 201.
        If command_mode <> 0 Then
            create_module = False
            command_err = "Busy"
            Exit Function
        End If

        command_mode = ScriptCmd.create_module : command_err = ""
        command_str = UCase(data)

        If Remote.Comm_Err = 0 Then
            If data <> "" Then
                SI_exec_flg = True
                Remote.Invoke(New FBBCode(Sub()
                                              FUNC123.filename.Text = command_str
                                              FUNC123.MODE.Text = "Create"
                                              FUNC123.FL_OK_Click(Nothing, New EventArgs())
                                          End Sub))
                SI_exec_flg = False
            Else
                command_err = "201:Module not found."
            End If
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err = "" Then
            create_module = True
        Else
            create_module = False
        End If
        command_mode = 0
    End Function

    Function delete_module(ByVal data As String) As Boolean
        ' MODE "Delete" through the same form. Unlike create_module, this ends by setting
        ' Para_Get_Flag to 1.
        If command_mode <> 0 Then
            delete_module = False
            command_err = "Busy"
            Exit Function
        End If

        command_mode = ScriptCmd.delete_module : command_err = ""
        command_str = UCase(data)

        If Remote.Comm_Err = 0 Then
            If data <> "" Then
                SI_exec_flg = True
                Remote.Invoke(New FBBCode(Sub()
                                              FUNC123.filename.Text = command_str
                                              FUNC123.MODE.Text = "Delete"
                                              FUNC123.FL_OK_Click(Nothing, New EventArgs())
                                          End Sub))
                SI_exec_flg = False
            Else
                command_err = "201:Module not found."
            End If
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err = "" Then
            delete_module = True
        Else
            delete_module = False
        End If
        command_mode = 0
        Para_Get_Flag = 1

    End Function

    Function copy_module(ByVal data As String) As Boolean
        If command_mode <> 0 Then
            copy_module = False : command_err = "Busy" : Exit Function
        Else
            command_mode = ScriptCmd.copy_module : command_err = ""
            command_str = UCase(data)
        End If

        If Remote.Comm_Err = 0 Then
            ' e_soft is read as hex: "0000" gives 0 and fails with 200, while "0105" gives 261 and
            ' lets the copy go on. Because this check comes first, an empty name with no control
            ' module reports 200, not 201.
            If Val("&H" & E_ParaChr.e_soft) = 0 Then
                command_err = "200:Control Module Undefined."
            ElseIf data <> "" Then
                SI_exec_flg = True
                Remote.Invoke(New FBBCode(Sub()
                                              FUNC123.filename.Text = command_str
                                              FUNC123.MODE.Text = "Copy"
                                              FUNC123.FL_OK_Click(Nothing, New EventArgs())
                                          End Sub))
                SI_exec_flg = False
            Else
                command_err = "201:Module not found."
            End If
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err = "" Then
            copy_module = True
        Else
            copy_module = False
        End If
        command_mode = 0
    End Function
#End Region

#Region "COM File System"
    '*****************************************************************************
    ' ファイルシステム
    '   Control Module Purge - ファイル削除
    '*****************************************************************************
    Function ctrl_file_purge(ByVal data As String) As Boolean
        ' Purges a control-area file through FUNC123 with MODE "Purge". An empty name reports 100
        ' (file not found), and Para_Get_Flag ends at 3 rather than 1.
        If command_mode <> 0 Then
            ctrl_file_purge = False : command_err = "Busy" : Exit Function
        Else
            command_mode = ScriptCmd.ctrl_file_purge : command_err = ""
            command_str = UCase(data)
        End If

        If Remote.Comm_Err = 0 Then
            If data <> "" Then
                SI_exec_flg = True
                Remote.Invoke(New FBBCode(Sub()
                                              FUNC123.filename.Text = command_str
                                              FUNC123.MODE.Text = "Purge"
                                              FUNC123.FL_OK_Click(Nothing, New EventArgs())
                                          End Sub))
                SI_exec_flg = False
            Else
                command_err = "100:File not found."
            End If
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err = "" Then
            ctrl_file_purge = True
        Else
            ctrl_file_purge = False
        End If
        command_mode = 0
        Para_Get_Flag = 3

    End Function

#End Region

#Region "Control Module Format"
    '*****************************************************************************
    '■メソッド名：control_module_format
    '■機能：コントロールモジュール　フォーマット
    '*****************************************************************************
    Function control_module_format() As Boolean
        ' The slot is claimed only once the link is known to be up. When disconnected, the call
        ' fails with 110 and command_mode is never set.
        If command_mode <> 0 Then
            control_module_format = False : command_err = "Busy" : Exit Function
        End If

        If Remote.Comm_Err = 0 Then
            command_mode = ScriptCmd.control_module_format : command_err = ""
            SI_exec_flg = True
            ' Mode 0 with FORMAT_CMD.alldelete makes CM_Format_Cmd send the full-delete format.
            ' SI_exec_flg is held True only around this call.
            Remote.Invoke(New COM_CM_Format_Cmd(AddressOf CM_Format_Cmd), _
                          0, _
                          CShort(FORMAT_CMD.alldelete))
            SI_exec_flg = False
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err = "" Then
            control_module_format = True
        Else
            control_module_format = False
        End If
        command_mode = 0
        Para_Get_Flag = 1

    End Function

#End Region

#Region "Programmer Version"
    '*****************************************************************************
    ' Programmer Command
    '   Version 
    '*****************************************************************************
    Function get_ver(ByRef impress_ver As Integer, ByRef module_ver As Integer, ByRef soft_ver As Integer) As Boolean
        ' Reports three versions as Integers. The device values come from E_ParaChr, and the
        ' application's own comes from App.VersionMajor and App.VersionMinor.
        If command_mode <> 0 Then
            get_ver = False : command_err = "Busy" : Exit Function
        Else
            command_mode = ScriptCmd.get_ver : command_err = ""
        End If

        If Remote.Comm_Err = 0 Then
            ' The version strings are padded on the left to four characters and converted
            ' implicitly on assignment, so "1212" becomes 1212 and "12" becomes "0012", which is
            ' 12.
            impress_ver = Right("0000" & E_ParaChr.e_hard, 4)
            module_ver = Right("0000" & E_ParaChr.e_soft, 4)
            ' Str puts a leading space where a sign would go, and Trim removes it. Major 3 and
            ' minor 5 give "03" & "05" = "0305", which is stored as 305.
            soft_ver = Right("00" & Trim(Str(App.VersionMajor)), 2) & Right("00" & Trim(Str(App.VersionMinor)), 2)
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err = "" Then
            get_ver = True
        Else
            get_ver = False
        End If

        command_mode = 0

    End Function

#End Region

#Region "COM Ethernet"
    '*****************************************************************************
    ' イーサネット
    '   Disconnect 
    '*****************************************************************************
    Function comm_break(ByVal ip_address As String) As Boolean
        ' comm_break makes no busy check and claims no slot, yet it ends by setting command_mode
        ' to 0 whatever command currently holds it.
        command_err = ""

        If ip_address <> "" Then
            ' A False from comm_break_exec becomes error 113. An empty address never reaches it
            ' and gets 114 instead.
            If Remote.comm_break_exec(ip_address) = False Then
                command_err = "113:Can not Communication Break."
            End If
        Else
            command_err = "114:Not IP Address."
        End If

        If command_err = "" Then
            comm_break = True
        Else
            comm_break = False
        End If

        command_mode = 0

    End Function
#End Region

#Region "Dummy Function"

    ''' <summary>
    ''' Each command in this region claims and frees the slot in one step and leaves 900 in
    ''' command_err. A script therefore always gets False, and can read the reason through status.
    ''' </summary>
    Function folder_select(ByVal full_path As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            folder_select = False
            Exit Function
        End If

        command_mode = ScriptCmd.folder_select
        command_err = "900:This function is not support."
        folder_select = False
        command_mode = 0
    End Function

    Function folder_create(ByVal full_path As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            folder_create = False
            Exit Function
        End If

        command_mode = ScriptCmd.folder_create
        command_err = "900:This function is not support."
        folder_create = False
        command_mode = 0
    End Function

    Function folder_delete(ByVal full_path As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            folder_delete = False
            Exit Function
        End If

        command_mode = ScriptCmd.folder_delete
        command_err = "900:This function is not support."
        folder_delete = False
        command_mode = 0
    End Function

    Function folder_copy(ByVal full_path1 As String, ByVal full_path2 As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            folder_copy = False
            Exit Function
        End If

        command_mode = ScriptCmd.folder_copy
        command_err = "900:This function is not support."
        folder_copy = False
        command_mode = 0
    End Function

    Function file_fullpath_download(ByVal pc_path As String, ByVal file_path As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            file_fullpath_download = False
            Exit Function
        End If

        command_mode = ScriptCmd.file_fullpath_download

        command_err = "900:This function is not support."
        file_fullpath_download = False
        command_mode = 0
    End Function

    Function file_fullpath_upload(ByVal pc_path As String, ByVal file_path As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            file_fullpath_upload = False
            Exit Function
        End If

        command_mode = ScriptCmd.file_fullpath_upload
        command_err = "900:This function is not support."
        file_fullpath_upload = False
        command_mode = 0
    End Function

    Function file_fullpath_purge(ByVal full_path As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            file_fullpath_purge = False
            Exit Function
        End If

        command_mode = ScriptCmd.file_fullpath_purge
        command_err = "900:This function is not support."
        file_fullpath_purge = False
        command_mode = 0
    End Function

    Function file_fullpath_all_purge(ByVal full_path As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            file_fullpath_all_purge = False
            Exit Function
        End If

        command_mode = ScriptCmd.file_fullpath_purge
        command_err = "900:This function is not support."
        file_fullpath_all_purge = False
        command_mode = 0
    End Function

    Function ysv_exec(ByVal full_path As String, ByVal ysv_index As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            ysv_exec = False
            Exit Function
        End If

        command_mode = ScriptCmd.ysv_exec
        command_err = "900:This function is not support."
        ysv_exec = False
        command_mode = 0
    End Function

    Function ysv_check(ByVal full_path As String, ByVal ysv_index As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            ysv_check = False
            Exit Function
        End If

        command_mode = ScriptCmd.ysv_exec
        command_err = "900:This function is not support."
        ysv_check = False
        command_mode = 0
    End Function

    ''' <summary>
    ''' ysv_break and ysv_status make no busy check, so they overwrite command_mode and command_err
    ''' even while another command holds the slot.
    ''' </summary>
    Function ysv_break() As Boolean
        command_mode = ScriptCmd.ysv_exec
        command_err = "900:This function is not support."
        ysv_break = False
        command_mode = 0
    End Function

    Function ysv_status(ByRef status As String) As Boolean
        ' The output is cleared before the refusal, so a caller never sees a stale value in
        ' status.
        status = ""
        command_mode = ScriptCmd.ysv_exec
        command_err = "900:This function is not support."
        ysv_status = False
        command_mode = 0
    End Function

    Function led_disp1(ByVal data As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            led_disp1 = False
            Exit Function
        End If

        command_mode = ScriptCmd.led_disp1
        command_err = "900:This function is not support."
        led_disp1 = False
        command_mode = 0
    End Function

    Function led_disp2(ByVal data As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            led_disp2 = False
            Exit Function
        End If

        command_mode = ScriptCmd.led_disp2
        command_err = "900:This function is not support."
        led_disp2 = False
        command_mode = 0
    End Function

    Function program_count(ByRef count As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            program_count = False
            Exit Function
        End If

        command_mode = ScriptCmd.program_count
        command_err = "900:This function is not support."
        program_count = False
        command_mode = 0
    End Function

    Function ether_close() As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            ether_close = False
            Exit Function
        End If
        command_err = "900:This function is not support."
        ether_close = False
        command_mode = 0
    End Function

    Function com_check2() As Boolean
        '2008/02/01
        If command_mode <> 0 Then
            command_err = "Busy"
            com_check2 = False
            Exit Function
        Else
            command_mode = ScriptCmd.com_check2
        End If

        ' Reports only the link state already recorded in Remote.Comm_Err; nothing is sent to the
        ' device. ether_msg is appended to the 110 text to give more detail.
        If Remote.Comm_Err <> 0 Then
            com_check2 = False
            command_err = "110:Can not Connected to AF930. 02" & ether_msg
        Else
            com_check2 = True
            command_err = ""
        End If
        command_mode = 0
    End Function

#End Region

#Region "COM Add"
    ''2007/12/17 アルバムとおなじ
    Function folder_info(ByVal folder_name As String, ByRef f_list As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            folder_info = False
            Exit Function
        End If
        command_mode = ScriptCmd.folder_info
        command_err = "900:This function is not support."

        folder_info = False
        command_mode = 0
    End Function

    Function power_check() As Boolean

        ' Takes no slot and leaves command_mode as it is; it always answers False with 900.
        command_err = "900:This function is not support."
        power_check = False

    End Function


    '★
    '■メソッド名：ysv_start_chk
    '■機能：スクリプト開始での制御コマンドチェック
    '■参照：なし
    Function ysv_start_chk() As Boolean

        If command_mode <> 0 Then
            command_err = "Busy"
            ysv_start_chk = False
            Exit Function
        End If
        command_mode = ScriptCmd.ysv_start_chk
        command_err = "900:This function is not support."

        ysv_start_chk = False
        command_mode = 0

    End Function

    '★
    '■メソッド名：ysv_end_chk
    '■機能：スクリプト終了での制御コマンドチェック
    '■参照：なし
    Function ysv_end_chk() As Boolean

        If command_mode <> 0 Then
            command_err = "Busy"
            ysv_end_chk = False
            Exit Function
        End If
        command_mode = ScriptCmd.ysv_end_chk
        command_err = "900:This function is not support."


        ysv_end_chk = False
        command_mode = 0

    End Function
    '■メソッド名：folder_file_get
    '■機能：アルバムフォルダの一覧情報＋ポップアップフォルダの情報
    Function folder_file_get(ByVal search_place As String, ByVal search_name As String, ByRef f_list As String) As Boolean

        If command_mode <> 0 Then
            command_err = "Busy"
            folder_file_get = False
            Exit Function
        Else
            command_mode = ScriptCmd.folder_info : command_err = ""
        End If

        If Remote.Comm_Err = 0 Then
            ' e_hard is compared as a string. With four-digit values this orders them like
            ' numbers, so "1199" is refused with 900 and "1212" or later goes on.
            If E_ParaChr.e_hard < "1212" Then
                command_err = "900:This function is not support."
            Else
                ' An upper bound of 2 gives three elements, 0 to 2, one for each parameter of
                ' com_folder_info3.
                Dim args(2 - 0) As Object
                args(0) = search_place
                args(1) = search_name
                args(2) = f_list

                Remote.Invoke(New COM_com_folder_info3(AddressOf TI_treeview.com_folder_info3), args)
                ' The list is read back from the array, because com_folder_info3 writes its ByRef
                ' f_list into args(2), not into this method's parameter.
                f_list = args(2)
            End If
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err = "" Then
            folder_file_get = True
        Else
            folder_file_get = False
        End If

        command_mode = 0
    End Function


    '*****************************************************************************
    '■メソッド名：dos_area_get
    '■機能：DOSエリアサイズを取得する
    '*****************************************************************************
    Function dos_area_get(ByRef size As String) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            dos_area_get = False
            Exit Function
        End If
        command_mode = ScriptCmd.dos_area_get
        command_err = ""

        If Remote.Comm_Err = 0 Then
            Dim i As Boolean

            ' func_c70_area runs on the window's thread. Only when it returns True is size set
            ' from func_c70_rmsg; otherwise size keeps the caller's value and the result follows
            ' command_err.
            i = Convert.ToBoolean(Remote.Invoke(New COM_func_c70_area(AddressOf func_c70_area)))

            If i = False Then
                dos_area_get = False
            Else
                size = func_c70_rmsg
            End If
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err = "" Then
            dos_area_get = True
        Else
            dos_area_get = False
        End If

        command_mode = 0
    End Function

    '*****************************************************************************
    'Add 2012/04/03
    '■メソッド名：control_module_format2
    '■機能：コントロールモジュール　フォーマット２
    '*****************************************************************************
    Function control_module_format2(ByVal Format_Mode As Integer) As Boolean
        If command_mode <> 0 Then
            control_module_format2 = False : command_err = "Busy" : Exit Function
        End If

        If Remote.Comm_Err = 0 Then
            ' Here e_hard is read with Val as a decimal number. "1239" and above pass, while
            ' "1238" is refused with 900, and the slot is claimed only inside this branch.
            If Val(E_ParaChr.e_hard) >= 1239 Then
                command_mode = ScriptCmd.control_module_format2 : command_err = ""

                ' FORMAT_CMD.luanch selects the numbered format, so Format_Mode travels with the
                ' command. This contrasts with control_module_format's full delete.
                Remote.Invoke(New COM_CM_Format_Cmd(AddressOf CM_Format_Cmd), _
                              Format_Mode, _
                              CShort(FORMAT_CMD.luanch))
            Else
                command_err = "900:This function is not support."
            End If

        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err = "" Then
            control_module_format2 = True
        Else
            control_module_format2 = False
        End If

        command_mode = 0
        Para_Get_Flag = 1
    End Function

    '*****************************************************************************
    '■メソッド名：UNIV_CMD2
    '■機能：ユニバーサルコマンド２の発行
    '*****************************************************************************
    Public Function univ_cmd2(ByVal cmd_file As String, _
                              ByVal res_file As String, _
                              ByRef arg1 As String, _
                              ByRef arg2 As String) As Boolean
        On Error Resume Next

        If command_mode <> 0 Then
            univ_cmd2 = False : command_err = "Busy" : Exit Function
        Else
            ' EVENT_STATUS is set to 81 before the link checks. Even a refused call holds 81
            ' briefly, until the failure branch replaces it with 82.
            EVENT_STATUS = ScriptCmd.univ_cmd2
            command_mode = ScriptCmd.univ_cmd2 : command_err = ""
        End If

        If COM_MODE <> COM_STAT.univ_start_proc Then
            command_err = "900:This function is not support."
        Else
            If Remote.Comm_Err = 0 Then
                '---------------------------------------
                ' メインルーチン　呼び出し
                '配列でないときは値渡し
                univ_cmd2 = Convert.ToBoolean(Remote.Invoke(New COM_univ_cmd_exec(AddressOf Remote.univ_cmd_exec), _
                                                            cmd_file, _
                                                            res_file, _
                                                            arg1, _
                                                            arg2, _
                                                           [Short].Parse(UniversalCommand.Mode.START_GPIB_RS232C_SER_ENET)))
            Else
                command_err = "110:Can not Connected to AF930. 01"
            End If
        End If

        If command_err = "" Then
            univ_cmd2 = True
        Else
            ' On failure EVENT_STATUS becomes 82 straight away, so univ_cmd2_status returns True
            ' at once with the error. On success the slot and 81 stay for the end routine.
            univ_cmd2 = False
            command_mode = 0
            EVENT_STATUS = 82
        End If
    End Function

    '*****************************************************************************
    '■メソッド名：END_status
    '■機能： スクリプト終了のステータスを返す
    '*****************************************************************************
    Public Function END_status(ByRef data As String) As Boolean
        ' Polled by the client after a START_ call. Each end is reported once: an EVENT_STATUS of
        ' 12 or 255 is consumed by resetting it to 0, so the next poll returns False until another
        ' command ends.
        data = ""
        If EVENT_STATUS = ScriptCmd.error_display _
        Or EVENT_STATUS = ScriptCmd.EOF Then
            ' A checksum line is built only for the end of a target action (12) on device types 1,
            ' 4 and 6. A command_sum of 6699 (hex 1A2B) gives "SUM = 00001A2B". A non-empty
            ' command_err then replaces the line, so an error always wins over the sum.
            If EVENT_STATUS = ScriptCmd.error_display _
             And (Device_Type = 1 _
                    Or Device_Type = 4 _
                    Or Device_Type = 6) Then
                data = "SUM = " + Right("00000000" + Hex(command_sum), 8)
            End If
            EVENT_STATUS = 0
            If command_err <> "" Then
                data = command_err
            End If
            END_status = True
        Else
            END_status = False
        End If
    End Function

    '*****************************************************************************
    '■メソッド名：univ_cmd2_status
    '■機能：ユニバーサルコマンド２のステータスを返す
    '*****************************************************************************
    Public Function univ_cmd2_status(ByRef data As String, _
                                     ByRef arg1 As String, _
                                     ByRef arg2 As String) As Boolean
        ' All outputs are cleared first, so a False return always leaves data, arg1 and arg2
        ' empty.
        data = "" : arg1 = "" : arg2 = ""
        ' 82 is what univ_cmd2's end, or its failure branch, leaves. Resetting EVENT_STATUS to 0
        ' hands the result out only once.
        If EVENT_STATUS = 82 Then
            EVENT_STATUS = 0
            If command_err <> "" Then
                data = command_err
            End If
            ' These are the shared option values written when the command ends, not the locals of
            ' the same name inside univ_cmd and START_univ_cmd.
            arg1 = UNIV_opt1 '戻り数字
            arg2 = UNIV_opt2 '戻り文字

            univ_cmd2_status = True
        Else
            univ_cmd2_status = False
        End If
    End Function

    '********************************************************************
    '■メソッド名：new_univ_cmd
    '■機能：新ユニバーサルコマンド
    '********************************************************************
    Function new_univ_cmd(ByVal cmd_file As String, _
                          ByVal res_file As String) As Boolean
        On Error Resume Next

        If command_mode <> 0 Then
            new_univ_cmd = False
            command_err = "Busy"
            Exit Function
        End If
        ' Takes the same command_mode value as univ_cmd (255), so it is busy-checked against, and
        ' seen by the window code as, a universal command.
        command_mode = ScriptCmd.univ_cmd
        command_err = ""

        If Remote.Comm_Err = 0 Then
            ' new_univ_cmd_exec takes only the two file names, with no option strings and no
            ' Univ_Mode, and blocks until done. Its result, like univ_cmd's, is replaced by the
            ' command_err test.
            new_univ_cmd = Convert.ToBoolean(Remote.Invoke(New COM_new_univ_cmd_exec(AddressOf Remote.new_univ_cmd_exec), _
                                                           cmd_file, _
                                                           res_file))

            'ダミー対応
            If Dummy_Cmd_Flag = False Then
                Remote.Invoke(New COM_BufferClear(AddressOf BufferClear), _
                   [Short].Parse(BufferMode.FILE))
            End If
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err = "" Then
            new_univ_cmd = True
        Else
            new_univ_cmd = False

        End If
        command_mode = 0
    End Function

    '*****************************************************************************
    '■メソッド名：add_licence
    '■機能：ライセンス追加
    '*****************************************************************************
    Function add_licence(ByVal filepath As String) As Boolean
        If command_mode <> 0 Then
            add_licence = False : command_err = "Busy" : Exit Function
        Else
            ' 175 is a literal with no ScriptCmd member; read_licence uses 155 the same way. The
            ' path is stored in command_str without upper-casing.
            command_mode = 175 : command_err = ""
            command_str = filepath
        End If

        If Remote.Comm_Err = 0 Then
            ' Selects SSTab1's tab at index 4 before calling the add handler, and both steps run
            ' in one Invoke on the window's thread.
            Remote.Invoke(New FBBCode(Sub()
                                          Remote.SSTab1.SelectedIndex = 4
                                          Remote.cmdAddLicence_Click(Nothing, New EventArgs())
                                      End Sub))
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err <> "" Then
            add_licence = False
        Else
            add_licence = True
        End If
        command_mode = 0

    End Function

    '*****************************************************************************
    '■メソッド名：read_licence
    '■機能：ライセンス読出し
    '*****************************************************************************
    Function read_licence(ByRef licence As String) As Boolean
        If command_mode <> 0 Then
            read_licence = False : command_err = "Busy" : Exit Function
        Else
            command_mode = 155 : command_err = ""
        End If

        If Remote.Comm_Err = 0 Then
            Remote.Invoke(New FBBCode(Sub()
                                          Remote.SSTab1.SelectedIndex = 4
                                          Remote.cmdReadLicence_Click(Nothing, New EventArgs())
                                      End Sub))
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err <> "" Then
            licence = ""
            read_licence = False
        Else
            ' The licence text is whatever command_str holds after cmdReadLicence_Click returns.
            ' On error the output is forced to "".
            licence = command_str
            read_licence = True
        End If
        command_mode = 0

    End Function

    '*****************************************************************************
    '■メソッド名：Get_CurrentYIM_Info
    '■機能：Get_currentyim_info
    '*****************************************************************************
    Function get_currentyim_info(ByRef cm_name As String, _
                                 ByRef cm_ver As String, _
                                 ByRef mp_name As String, _
                                 ByRef prm_ver As String, _
                                 ByRef current_file As String) As Boolean
        If command_mode <> 0 Then
            get_currentyim_info = False : command_err = "Busy" : Exit Function
        Else
            command_mode = ScriptCmd.get_currentyim_info : command_err = ""
        End If

        If Remote.Comm_Err = 0 Then
            ' Switches on the full parameter read for the communication test below. It is set True
            ' here and not cleared afterwards.
            Para_Rcv_Flag = True
            ' The whole communication test runs inside one Invoke with the wait cursor shown,
            ' SSTab1 disabled and the keys off, and all three are restored after it. The window
            ' cannot be used in between.
            Remote.Invoke(New FBBCode(Sub()
                                          Remote.Cursor = Cursors.WaitCursor
                                          Remote.SSTab1.Enabled = False
                                          Remote.Key_onoff(0)
                                          Remote.COMM_TEST_GO()
                                          Remote.SSTab1.Enabled = True
                                          Remote.Key_onoff(1)
                                          Remote.Cursor = Cursors.Default
                                      End Sub))
            ' Checked only after a clean test, in this order: a blank module name gives 207 first,
            ' and only then does a zero e_soft give 200.
            If command_err = "" Then
                If Remote.ByteToMoji(E_ParaChr.e_c_module) = "" Then
                    command_err = "207:YIM folder is not selected."
                ElseIf Val("&H" & E_ParaChr.e_soft) = 0 Then
                    command_err = "200:Control Module Undefined."
                End If
            End If
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        If command_err <> "" Then
            cm_name = ""
            cm_ver = ""
            mp_name = ""
            prm_ver = ""
            current_file = ""
            get_currentyim_info = False
        Else
            cm_name = Remote.ByteToMoji(M_ParaChr.s_code)
            ' The "NA" prefix is added only to a non-empty code, so a blank code stays "" rather
            ' than becoming "NA".
            If cm_name.Length <> 0 Then
                cm_name = "NA" & cm_name
            End If

            ' For e_soft "0105": Left gives "01", Val gives 1, and Str then Trim gives "1"; Right
            ' gives "05"; so cm_ver is "1.05".
            cm_ver = Trim(Str(Val(Left(E_ParaChr.e_soft, 2)))) & "." _
                & Right(E_ParaChr.e_soft, 2)

            mp_name = Remote.ByteToMoji(M_ParaChr.s_mp_no)
            prm_ver = Remote.ByteToMoji(M_ParaChr.s_version_no)

            current_file = Remote.ByteToMoji(M_ParaChr_2.s_current_file2)

            get_currentyim_info = True
        End If
        command_mode = 0

    End Function

    Sub thread_abort()
        threadA.Abort()
        ' Join after Abort blocks the caller until threadA has actually stopped, not merely until
        ' the abort is requested.
        threadA.Join()
    End Sub

#End Region

#Region "COM Functions"
    '*****************************************************************************
    ' The members below follow the patterns above through com_exec (the call waits for the end)
    ' and com_start (START_: the socket completion ends the command later).
    '*****************************************************************************

    ''' <summary>
    ''' Busy check, command_mode = mode and command_str = str, then body on the remote-control
    ''' window's thread; the slot is freed afterwards and success is an empty command_err. Invoke
    ''' writes ByRef results of body back into args.
    ''' </summary>
    Private Function com_exec(ByVal mode As Short, ByVal str As String, ByVal body As [Delegate], ByVal ParamArray args() As Object) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            Return False
        End If
        command_mode = mode : command_err = ""
        command_str = str

        If Remote.Comm_Err = 0 Then
            ' Invoke blocks until body has returned. The body signals failure only by writing
            ' command_err, since body's return value is not looked at.
            Remote.Invoke(body, args)
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        ' Cleared after every run, whether or not the body set it, so the si flag set by a
        ' file_job or af200_job never outlives its command.
        SI_exec_flg = False
        command_mode = 0
        Return (command_err = "")
    End Function

    ''' <summary>
    ''' START_ form of com_exec, LAN only. On success command_mode stays set until the form's end
    ''' routine, run from the socket's data event, frees it and sets EVENT_STATUS for END_status
    ''' (12 for target actions, else 255). A failure, or a routine that ended without leaving its
    ''' wait status (EVENT_STATUS still 0, or already 255), frees the slot here and sets 255.
    ''' </summary>
    Private Function com_start(ByVal mode As Short, ByVal str As String, ByVal body As FBBCode) As Boolean
        If command_mode <> 0 Then
            command_err = "Busy"
            Return False
        End If
        command_mode = mode : command_err = ""
        command_str = str
        ' A body that starts no wait leaves this 0. The test below then treats the command as
        ' already finished and frees the slot.
        EVENT_STATUS = 0

        If COM_MODE <> COM_STAT.func_start_proc Then
            command_err = "900:This function is not support."
        ElseIf Remote.Comm_Err = 0 Then
            Remote.Invoke(body)
        Else
            command_err = "110:Can not Connected to AF930. 01"
        End If

        ' Example: a START_file_download over LAN whose body leaves EVENT_STATUS at a waiting
        ' value returns True with command_mode still 321. If the body had ended with EVENT_STATUS
        ' 255, the slot is freed here and END_status reports the end at once.
        If command_err <> "" Or EVENT_STATUS = 0 Or EVENT_STATUS = ScriptCmd.EOF Then
            SI_exec_flg = False
            command_mode = 0
            EVENT_STATUS = 255
        End If
        Return (command_err = "")
    End Function

    ''' <summary>
    ''' A formFile job run the way formFile.Batch_Download_EXECUTE runs its steps: a new formFile
    ''' that is never shown, File_Load, then File_RW_Click, which takes the path from command_str.
    ''' si sets SI_exec_flg (True = control area).
    ''' </summary>
    Private Function file_job(ByVal act As String, Optional ByVal si As Boolean = False) As FBBCode
        Return New FBBCode(Sub()
                               ' si and act are written when the job runs on the window's thread,
                               ' not when the delegate is built.
                               SI_exec_flg = si
                               File_ACT = act
                               ' A fresh formFile replaces the shared File field on every job. Its
                               ' Load handler is called directly rather than by showing the form.
                               File = New formFile
                               File.File_Load(Nothing, New EventArgs())
                               File.File_RW_Click(Nothing, New EventArgs())
                           End Sub)
    End Function

    ''' <summary>
    ''' The same for a formAF200File job (saves to the PC).
    ''' </summary>
    Private Function af200_job(ByVal act As String, Optional ByVal si As Boolean = False) As FBBCode
        Return New FBBCode(Sub()
                               SI_exec_flg = si
                               File_ACT = act
                               AF200File = New formAF200File
                               ' The same two-step run as file_job: load handler first, then the
                               ' read/write handler, on a new formAF200File stored in AF200File.
                               AF200File.AF200File_Load(Nothing, New EventArgs())
                               AF200File.File_RW_Click(Nothing, New EventArgs())
                           End Sub)
    End Function

    ''' <summary>
    ''' Load (UF1) or purge (UF3) of one file of the current module through formD_File.
    ''' </summary>
    Private Function d_file_job(ByVal purge As Boolean) As FBBCode
        Return New FBBCode(Sub()
                               ' Callers set command_str to the upper-cased file name before this
                               ' runs, and a new formD_File replaces D_File each time.
                               D_File = New formD_File
                               If purge Then
                                   D_File.D_Purge_Click(Nothing, New EventArgs())
                               Else
                                   D_File.D_Load_Click(Nothing, New EventArgs())
                               End If
                           End Sub)
    End Function

    ''' <summary>
    ''' Target action dev (Dev_mode 1 E.P.R, 2 COPY, 3 ERASE, 4 READ, 5 BLANK, 6 PROGRAM) through
    ''' formDEV_FUNC, not shown. Command modes 30 to 35 wait for the end; other modes leave it to
    ''' Dev_End on the LAN data event.
    ''' </summary>
    Private Function dev_job(ByVal dev As Short) As FBBCode
        Return New FBBCode(Sub()
                               ' Dev_mode is written before the form is created, so DEV_FUNC_Shown
                               ' already sees which action to run.
                               Remote.Dev_mode = dev
                               DEV_FUNC = New formDEV_FUNC
                               DEV_FUNC.DEV_FUNC_Shown(Nothing, New EventArgs())
                           End Sub)
    End Function

    '*****************************************************************************
    ' Link and display
    '*****************************************************************************
    ''' <summary>
    ''' Sets the link of the Host Interface Configuration tab and runs the communication check,
    ''' the call that connects in automation. com_type is "LAN" (or "ETHERNET", module constant 1)
    ''' or "USB" (3); com_port is the LAN port, shown in hex as the Port box holds it.
    ''' </summary>
    Function com_check(ByVal com_type As String, ByVal com_port As Integer, ByVal com_address As String) As Boolean
        If command_mode <> 0 Then
            com_check = False : command_err = "Busy" : Exit Function
        End If
        command_mode = ScriptCmd.com_check : command_err = ""

        ' UCase makes the type case-insensitive, so "lan", "Ethernet" and "usb" all match.
        ' Anything else gets 900, and the connection test below is skipped.
        Select Case UCase(com_type)
            Case "LAN", "ETHERNET"
                Remote.Invoke(New FBBCode(Sub()
                                              Remote.CommIF2.Checked = True
                                              Remote.cmbAddress.Text = com_address
                                              ' Port 8000 becomes "1F40" and port 80 becomes
                                              ' "0050". A value above FFFF keeps only its last
                                              ' four hex digits, so 70000 (11170 in hex) becomes
                                              ' "1170".
                                              Remote.Port.Text = Right("0000" & Hex(com_port), 4)
                                          End Sub))
            Case "USB"
                Remote.Invoke(New FBBCode(Sub() Remote.CommIF3.Checked = True))
            Case Else
                command_err = "900:This function is not support."
        End Select

        If command_err = "" Then
            ' Cursor and key state are each set through their own Invoke. The test itself runs
            ' between Key_onoff(0) and Key_onoff(1), and both are restored even when the test
            ' fails.
            Remote.Invoke(New COM_Set_Remote_Cursor(Sub(c As Cursor) Remote.Cursor = c), Cursors.WaitCursor)
            Remote.Invoke(New COM_Key_onoff(AddressOf Remote.Key_onoff), CShort(0))
            ' COMM_TEST_GO returns 1 when connected and reports its failures in command_err. A
            ' failure leaves the link marked broken, so other calls answer 110.
            If Remote.Invoke(New COM_COMM_TEST_GO(AddressOf Remote.COMM_TEST_GO)) <> 1 Then
                ' Only a failure is recorded here; nothing in this method sets Comm_Err back to 0.
                ' COMM_TEST_GO's own error text is kept, and 00 is used only when it left none.
                Remote.Comm_Err = 1
                If command_err = "" Then command_err = "110:Can not Connected to AF930. 00"
            End If
            Remote.Invoke(New COM_Key_onoff(AddressOf Remote.Key_onoff), CShort(1))
            Remote.Invoke(New COM_Set_Remote_Cursor(Sub(c As Cursor) Remote.Cursor = c), Cursors.Default)
        End If

        com_check = (command_err = "")
        command_mode = 0
    End Function

    ''' <summary>
    ''' Shows (data non-zero) or hides (0) the main and SD card windows, which an automation start
    ''' hides; command_disp and Display_Flag follow, so the forms also keep their displays up to
    ''' date during commands.
    ''' </summary>
    Function display_type(ByVal data As String) As Boolean
        If command_mode <> 0 Then
            display_type = False : command_err = "Busy" : Exit Function
        End If
        command_mode = ScriptCmd.display_type : command_err = ""

        ' Val reads the leading number, so "1" or "2" shows the windows, while "0", "" or "abc"
        ' hide them.
        command_disp = (Val(data) <> 0)
        Display_Flag = command_disp
        ' Both windows are switched through separate Invokes, tree view first and then the remote
        ' window.
        Remote.Invoke(New COM_frmTreeView_disp_type(AddressOf frmTreeView.disp_type), command_disp)
        Remote.Invoke(New COM_frmRemote_disp_type(AddressOf Remote.disp_type), command_disp)

        display_type = True
        command_mode = 0
    End Function

    Function check_ysm() As Boolean
        ' Check_YSM_main already has FBBCode's no-argument Sub signature, so it is wrapped
        ' directly without a lambda.
        check_ysm = com_exec(ScriptCmd.check_ysm, "", New FBBCode(AddressOf Remote.Check_YSM_main))
    End Function

    Function get_cf_serial(ByRef serial_no As String) As Boolean
        ' CF_Serial returns "" or the error text and leaves the number in SerialNo.
        get_cf_serial = com_exec(ScriptCmd.get_cf_serial, "", New FBBCode(Sub() command_err = Remote.CF_Serial()))
        ' serial_no is filled from SerialNo only on success, so a value left over from an earlier
        ' call is never handed out after a failure.
        If get_cf_serial Then serial_no = SerialNo Else serial_no = ""
    End Function

    Function get_hard_serial(ByRef serial_no As String) As Boolean
        get_hard_serial = com_exec(ScriptCmd.get_hard_serial, "", New FBBCode(Sub() command_err = Remote.Hard_Serial()))
        If get_hard_serial Then serial_no = HardSerialNo Else serial_no = ""
    End Function

    '*****************************************************************************
    ' Target actions (sum = command_sum, as END_status reports it)
    '*****************************************************************************
    Function epr(ByRef sum As Integer) As Boolean
        epr = com_exec(ScriptCmd.epr, "", dev_job(1))
        ' sum is copied from command_sum whatever the outcome. After a Busy or a failure it holds
        ' the value from the previous command.
        sum = command_sum
    End Function

    Function START_epr() As Boolean
        START_epr = com_start(ScriptCmd.START_epr, "", dev_job(1))
    End Function

    Function copy() As Boolean
        copy = com_exec(ScriptCmd.copy, "", dev_job(2))
    End Function

    Function START_copy() As Boolean
        START_copy = com_start(ScriptCmd.START_copy, "", dev_job(2))
    End Function

    Function device_erase() As Boolean
        device_erase = com_exec(ScriptCmd.device_erase, "", dev_job(3))
    End Function

    Function START_device_erase() As Boolean
        START_device_erase = com_start(ScriptCmd.START_device_erase, "", dev_job(3))
    End Function

    Function read(ByRef sum As Integer) As Boolean
        read = com_exec(ScriptCmd.read, "", dev_job(4))
        sum = command_sum
    End Function

    Function START_read() As Boolean
        START_read = com_start(ScriptCmd.START_read, "", dev_job(4))
    End Function

    Function blank() As Boolean
        blank = com_exec(ScriptCmd.blank, "", dev_job(5))
    End Function

    Function START_blank() As Boolean
        START_blank = com_start(ScriptCmd.START_blank, "", dev_job(5))
    End Function

    Function program(ByRef sum As Integer) As Boolean
        program = com_exec(ScriptCmd.program, "", dev_job(6))
        sum = command_sum
    End Function

    Function START_program() As Boolean
        START_program = com_start(ScriptCmd.START_program, "", dev_job(6))
    End Function

    Function request_sum(ByRef sum As Integer) As Boolean
        ' The check-sum form is created fresh and its Shown handler is called directly without
        ' displaying it. The sum is then read from command_sum after com_exec returns.
        Dim body As New FBBCode(Sub()
                                    Check_Sum = New formCheck_Sum
                                    Check_Sum.Check_Sum_Shown(Nothing, New EventArgs())
                                End Sub)
        request_sum = com_exec(ScriptCmd.request_sum, "", body)
        sum = command_sum
    End Function

    '*****************************************************************************
    ' Modules
    '*****************************************************************************
    ''' <summary>
    ''' Starts a module selection on any link; select_status reports its end. Over LAN the
    ''' selection ends in FUNC123.exec_cmd_end (EVENT_STATUS 31 -> 255), otherwise here.
    ''' </summary>
    Function select_module2(ByVal module_name As String) As Boolean
        If command_mode <> 0 Then
            select_module2 = False : command_err = "Busy" : Exit Function
        End If
        command_mode = ScriptCmd.select_module2 : command_err = ""
        command_str = UCase(module_name)

        If Remote.Comm_Err <> 0 Then
            command_err = "110:Can not Connected to AF930. 01"
        ElseIf module_name = "" Then
            command_err = "201:Module not found."
        Else
            ' Same Para_Rcv_Flag and SI_exec_flg handling as select_module, but the filename, MODE
            ' and OK steps run as three separate Invokes.
            If Display_Flag = True Then Para_Rcv_Flag = False
            SI_exec_flg = True
            Remote.Invoke(New COM_Set_FUNC123_filename_Text(Sub(s As String) FUNC123.filename.Text = s), command_str)
            Remote.Invoke(New COM_Set_FUNC123_MODE_Text(Sub(s As String) FUNC123.MODE.Text = s), "Select")
            Remote.Invoke(New FBBCode(Sub() FUNC123.FL_OK_Click(Nothing, New EventArgs())))
            If Display_Flag = True Then Para_Rcv_Flag = True
        End If

        select_module2 = (command_err = "")
        ' EVENT_STATUS 31 means the LAN end routine will finish the selection, so the slot stays
        ' held. Any other value, or an error, frees the slot here and sets 255 for select_status.
        If EVENT_STATUS <> 31 Or Not select_module2 Then
            SI_exec_flg = False
            command_mode = 0
            EVENT_STATUS = 255
        End If
        Para_Get_Flag = 1
    End Function

    ''' <summary>
    ''' Like END_status, for select_module2 and START_select_module: True once the selection has
    ''' ended, with its error (if any) in data.
    ''' </summary>
    Public Function select_status(ByRef data As String) As Boolean
        data = ""
        ' Only EOF (255) counts as an end here. A 12 left by a target action is left untouched for
        ' END_status.
        If EVENT_STATUS = ScriptCmd.EOF Then
            EVENT_STATUS = 0
            data = command_err
            select_status = True
        Else
            select_status = False
        End If
    End Function

    Function YIM_folder_load(ByVal folderpath As String) As Boolean
        ' The folder path goes into command_str exactly as given, without the upper-casing applied
        ' to module and file names.
        YIM_folder_load = com_exec(ScriptCmd.YIM_folder_load, folderpath, file_job("FUNC B7"))
    End Function

    Function YIM_folder_save(ByVal foldername As String, ByVal savepath As String) As Boolean
        ' FB8_Execute takes the device folder from command_str and the PC folder from command_str2.
        Dim body As New FBBCode(Sub()
                                    command_str2 = savepath
                                    ' The built job is run at once, on the same window thread,
                                    ' after command_str2 is set. foldername is upper-cased, but
                                    ' savepath is passed as given.
                                    af200_job("FUNC B8").Invoke()
                                End Sub)
        YIM_folder_save = com_exec(ScriptCmd.YIM_folder_save, UCase(foldername), body)
    End Function

    Function batch_download(ByVal strfolder As String) As Boolean
        batch_download = com_exec(ScriptCmd.batch_download, strfolder, file_job("Batch_Download"))
    End Function

    '*****************************************************************************
    ' Files of the current module and of the control (DOS) area
    '*****************************************************************************
    Function buffer_clear() As Boolean
        ' The blocking and START_ forms call the same handler; only the command_mode value (2 or
        ' 12) tells FUNC_2_Click whether to wait for the end.
        buffer_clear = com_exec(ScriptCmd.buffer_clear, "", New FBBCode(Sub() Remote.FUNC_2_Click(Nothing, New EventArgs())))
    End Function

    Function START_buffer_clear() As Boolean
        START_buffer_clear = com_start(ScriptCmd.START_buffer_clear, "", New FBBCode(Sub() Remote.FUNC_2_Click(Nothing, New EventArgs())))
    End Function

    Function file_load(ByVal data As String) As Boolean
        ' The upper-cased name is left in command_str for formD_File, and d_file_job(False) takes
        ' the load branch.
        file_load = com_exec(ScriptCmd.file_load, UCase(data), d_file_job(False))
    End Function

    Function file_purge(ByVal data As String) As Boolean
        file_purge = com_exec(ScriptCmd.file_purge, UCase(data), d_file_job(True))
    End Function

    Function START_file_purge(ByVal data As String) As Boolean
        START_file_purge = com_start(ScriptCmd.START_file_purge, UCase(data), d_file_job(True))
    End Function

    ''' <summary>
    ''' Makes a file of the current module the current file: the "UF6" step of
    ''' formFile.FUNC41_EXECUTE without the download.
    ''' </summary>
    Function file_select(ByVal data As String) As Boolean
        Dim body As New FBBCode(Sub()
                                    Dim res As String = ""
                                    If command_str = "" Then
                                        command_err = "100:File not found."
                                        Exit Sub
                                    End If
                                    ' UF6 is sent only when Reset_ESC returns 1; otherwise res
                                    ' stays "" and the call falls to the error branch. For a name
                                    ' such as "A.HEX", the text sent is "UF6A.HEX", CR, "U", CR.
                                    If Remote.Reset_ESC() = 1 Then res = Remote.Command_Send("UF6" & command_str & vbCr & "U" & vbCr)
                                    ' Either reply counts as success. Only then are both
                                    ' current-file boxes, their tooltips and the stored current
                                    ' file updated.
                                    If res = "[C]" Or res = "[D]" Then
                                        Remote.C_file.Text = command_str
                                        Remote.ToolTip1.SetToolTip(Remote.C_file, command_str)
                                        Remote.C_File_TargetAction.Text = command_str
                                        Remote.ToolTip1.SetToolTip(Remote.C_File_TargetAction, command_str)
                                        M_ParaChr_2.s_current_file2 = Remote.MojiToByte(command_str, 520)
                                    ElseIf command_err = "" Then
                                        If tout_err_msg = "" Then tout_err_msg = "111:AF930 Time Out 01"
                                        command_err = tout_err_msg
                                    End If
                                End Sub)
        file_select = com_exec(ScriptCmd.file_select, UCase(data), body)
    End Function

    Function file_all_purge() As Boolean
        file_all_purge = com_exec(ScriptCmd.file_all_purge, "", New FBBCode(AddressOf Remote.All_Delete_Click))
    End Function

    Function ctrl_file_all_purge() As Boolean
        ctrl_file_all_purge = com_exec(ScriptCmd.ctrl_file_all_purge, "", New FBBCode(Sub() Remote.R_all_del_Click(Nothing, New EventArgs())))
    End Function

    Function file_download(ByVal data As String) As Boolean
        ' data is passed unchanged as command_str, and the formFile job reads the path from there.
        file_download = com_exec(ScriptCmd.file_download, data, file_job("FUNC 41"))
    End Function

    Function START_file_download(ByVal data As String) As Boolean
        START_file_download = com_start(ScriptCmd.START_file_download, data, file_job("FUNC 41"))
    End Function

    Function file_upload(ByVal data As String) As Boolean
        file_upload = com_exec(ScriptCmd.file_upload, data, file_job("FUNC 42"))
    End Function

    Function dosfile_download(ByVal data As String) As Boolean
        dosfile_download = com_exec(ScriptCmd.dosfile_download, data, file_job("FUNC 43"))
    End Function

    Function START_dosfile_download(ByVal data As String) As Boolean
        START_dosfile_download = com_start(ScriptCmd.START_dosfile_download, data, file_job("FUNC 43"))
    End Function

    Function ctrl_dosfile_download(ByVal data As String) As Boolean
        ' The second argument True sets SI_exec_flg for the control area while the job runs, and
        ' com_exec clears it afterwards.
        ctrl_dosfile_download = com_exec(ScriptCmd.ctrl_dosfile_download, data, file_job("FUNC 43", True))
    End Function

    Function START_ctrl_dosfile_download(ByVal data As String) As Boolean
        START_ctrl_dosfile_download = com_start(ScriptCmd.START_ctrl_dosfile_download, data, file_job("FUNC 43", True))
    End Function

    Function dosfile_upload(ByVal data As String) As Boolean
        dosfile_upload = com_exec(ScriptCmd.dosfile_upload, data, af200_job("FUNC 44"))
    End Function

    Function ctrl_dosfile_upload(ByVal data As String) As Boolean
        ctrl_dosfile_upload = com_exec(ScriptCmd.ctrl_dosfile_upload, data, af200_job("FUNC 44", True))
    End Function

    Function control_module_download(ByVal data As String) As Boolean
        control_module_download = com_exec(ScriptCmd.control_module_download, data, file_job("FUNC 45"))
    End Function

    Function parameter_download(ByVal data As String) As Boolean
        parameter_download = com_exec(ScriptCmd.parameter_download, data, file_job("FUNC 61"))
    End Function

    Function parameter_upload(ByVal data As String) As Boolean
        ' The full read (U62/U66), switched on as get_currentyim_info does, so that the file holds
        ' the device's rows and not what the short block of Para_Get leaves.
        Para_Rcv_Flag = True
        parameter_upload = com_exec(ScriptCmd.parameter_upload, data, file_job("FUNC 62"))
    End Function

    '*****************************************************************************
    ' Settings and logs
    '*****************************************************************************
    ''' <summary>
    ''' Sets the writer (programmer) time, "UCA2". programmer_time is "yyyy/mm/dd hh:mm" as Set_Time
    ''' sends it (seconds optional, always sent as 00).
    ''' </summary>
    Function set_programmer_time(ByVal programmer_time As String) As Boolean
        Dim body As New FBBCode(Sub()
                                    Dim t As Date
                                    ' Exact, culture-independent parsing: month, day, hour and
                                    ' minute need two digits each, and hours run 00 to 23. Seconds
                                    ' are accepted but dropped, because only year to minute go to
                                    ' Set_Time.
                                    If Date.TryParseExact(command_str, New String() {"yyyy/MM/dd HH:mm", "yyyy/MM/dd HH:mm:ss"}, _
                                        Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, t) Then
                                        SystemTime = False
                                        frmTime.Set_Time(Format(t, "yyyy"), Format(t, "MM"), Format(t, "dd"), Format(t, "HH"), Format(t, "mm"))
                                    Else
                                        command_err = "127:Time Set Error"
                                    End If
                                End Sub)
        set_programmer_time = com_exec(ScriptCmd.set_programmer_time, programmer_time, body)
    End Function

    Function set_log_parameter(ByVal lngdata As Integer) As Boolean
        ' Mode 1 writes lngdata (0 to 2) as the action-log setting, "UCA0".
        set_log_parameter = com_exec(ScriptCmd.set_log_parameter, "", New COM_frmLogSetting_FCA0_Exec(AddressOf frmLogSetting.FCA0_Exec), CShort(1), lngdata)
    End Function

    Function logfile_upload(ByVal filepath As String) As Boolean
        logfile_upload = com_exec(ScriptCmd.logfile_upload, filepath, af200_job("FUNC CA4"))
    End Function

    Function logfile_allupload(ByVal filepath As String) As Boolean
        logfile_allupload = com_exec(ScriptCmd.logfile_allupload, filepath, af200_job("SAVE ALL LOG"))
    End Function

    Function logfile_purge(ByVal logfile As String) As Boolean
        ' The log file name goes both into command_str and as the ByRef argument of FCA5_Exec.
        logfile_purge = com_exec(ScriptCmd.logfile_purge, logfile, New COM_frmPurgeLogFile_FCA5_Exec(AddressOf frmPurgeLogFile.FCA5_Exec), logfile)
    End Function

    Function logfile_allpurge() As Boolean
        logfile_allpurge = com_exec(ScriptCmd.logfile_allpurge, "", New FBBCode(AddressOf Remote.FCA6_Exec))
    End Function

    ''' <summary>
    ''' Sends the WLAN part ("[WLAN]" to "[END]") of a settings file as the WLAN window saves it,
    ''' "UCE0".
    ''' </summary>
    Function set_wlan_setting(ByVal strfile As String) As Boolean
        Dim body As New FBBCode(Sub()
                                    Dim s As String
                                    ' Dir returns "" when no file matches the path in command_str,
                                    ' and that is reported as 100 before any read.
                                    If Dir(command_str) = "" Then
                                        command_err = "100:File not found."
                                        Exit Sub
                                    End If
                                    s = IO.File.ReadAllText(command_str)
                                    ' InStr is 1-based. Everything before the first "[WLAN]" is
                                    ' dropped, and a text without the marker is passed whole to
                                    ' the check.
                                    If InStr(s, "[WLAN]") > 0 Then s = Mid(s, InStr(s, "[WLAN]"))
                                    If frmWLAN.checkWlanSettingString(s) Then
                                        frmWLAN.SetWlanSetting(s)
                                    Else
                                        command_err = "150:WLAN set Error"
                                    End If
                                End Sub)
        set_wlan_setting = com_exec(ScriptCmd.set_wlan_setting, strfile, body)
    End Function

#End Region

End Class

''' <summary>
''' command_mode values of the automation calls (command_mode is a Short). Most equal the device
''' FUNC code read as hex (buffer_clear 2 = U2, file_download 65 = &amp;H41, file_purge 243 =
''' &amp;HF3), and a START_ form adds 256 (START_dosfile_download 323, START_ctrl_dosfile_download
''' 1488). Every value is above 1 (formAF200File tests &gt; 1).
''' </summary>
Friend Enum ScriptCmd As Short
    ' EVENT_STATUS values END_status reports: 12 after a target action (Dev_End), 255 otherwise.
    error_display = 12
    ''' <summary>
    ''' EOF shares 255 with univ_cmd, and error_display shares 12 with START_buffer_clear. One is an
    ''' EVENT_STATUS value and the other a command_mode value, so they are held in different
    ''' variables.
    ''' </summary>
    EOF = 255

    ' Values the forms test.
    buffer_clear = 2                    ' FUNC_2_Click waits for the end
    ''' <summary>
    ''' 12 is 2 + 10, not 2 + 256; the form code tests this value directly to tell the START_ form
    ''' apart.
    ''' </summary>
    START_buffer_clear = 12             ' FUNC_2_Click, ended by FUNC_2_ClickEnd
    epr = 30                            ' formDEV_FUNC waits for 30 to 35 (order of Dev_mode)
    copy = 31
    device_erase = 32
    read = 33
    blank = 34
    program = 35
    com_check = 40                      ' COMM_TEST_GO, as in Batch_Download_EXECUTE
    file_download = 65                  ' FUNC 41
    dosfile_download = 67               ' FUNC 43
    control_module_download = 69        ' FUNC 45 (Batch_Download_EXECUTE)
    univ_cmd2 = 81                      ' EVENT_MACRO_LOAD: univ_cmd_exec and its END turn it into 82, which univ_cmd2_status waits for
    parameter_download = 97             ' FUNC 61 (Batch_Download_EXECUTE)
    parameter_upload = 98               ' FUNC 62 (COMM_TEST_GO)
    select_module = 176                 ' UB0 (formFUNC123 waits for 176)
    create_module = 177                 ' UB1
    delete_module = 178                 ' UB2
    file_purge = 243                    ' UF3 (formD_File waits for 243)
    file_all_purge = 247                ' UF7 (All_Delete_Click)
    ctrl_file_purge = 248               ' UF8
    ctrl_file_all_purge = 249           ' UF9 (R_all_del_Click)
    ''' <summary>
    ''' Shares 255 with EOF; new_univ_cmd takes this value too.
    ''' </summary>
    univ_cmd = 255                      ' univ_cmd_exec waits for 255
    START_dosfile_download = 323        ' File_bin_Send_end
    ctrl_dosfile_download = 1232        ' FUNC 43 to the control area waits for 1232
    START_ctrl_dosfile_download = 1488  ' FUNC43_EXECUTE_END

    ' FUNC code read as hex, START_ = base + 256.
    file_upload = 66                    ' U42
    dosfile_upload = 68                 ' U44
    request_sum = 147                   ' U93
    check_ysm = 152                     ' U98
    get_hard_serial = 173               ' UAD
    get_cf_serial = 174                 ' UAE
    copy_module = 179                   ' UB3
    YIM_folder_load = 183               ' UB7
    YIM_folder_save = 184               ' UB8
    file_load = 241                     ' UF1
    file_select = 246                   ' UF6
    control_module_format = 250         ' UFA
    control_module_format2 = 252        ' UFC
    ''' <summary>
    ''' Each of these is its base plus 256: START_epr 286 is epr 30 + 256, START_select_module 432
    ''' is 176 + 256, and START_univ_cmd 511 is 255 + 256.
    ''' </summary>
    START_epr = 286
    START_copy = 287
    START_device_erase = 288
    START_read = 289
    START_blank = 290
    START_program = 291
    START_file_download = 321
    START_select_module = 432
    START_file_purge = 499
    START_univ_cmd = 511
    ctrl_dosfile_upload = 1235          ' U4D3
    folder_info = 3072                  ' UC00
    dos_area_get = 3184                 ' UC70
    set_log_parameter = 3232            ' UCA0
    set_programmer_time = 3234          ' UCA2
    logfile_upload = 3236               ' UCA4
    logfile_purge = 3237                ' UCA5
    logfile_allpurge = 3238             ' UCA6
    set_wlan_setting = 3296             ' UCE0

    ' No FUNC code of their own: values the forms do not test.
    set_rs232c_parameter = 1001
    com_check2 = 1002
    display_type = 1003
    get_ver = 1004
    get_currentyim_info = 1005
    select_module2 = 1006
    logfile_allupload = 1007
    batch_download = 1008
    folder_select = 1009
    folder_create = 1010
    folder_delete = 1011
    folder_copy = 1012
    file_fullpath_download = 1013
    file_fullpath_upload = 1014
    file_fullpath_purge = 1015
    ysv_exec = 1016
    ysv_start_chk = 1017
    ysv_end_chk = 1018
    led_disp1 = 1019
    led_disp2 = 1020
    program_count = 1021
End Enum

''' <summary>
''' The COM_MODE a START_ call needs. Its end arrives as a socket data event, which only the LAN
''' link (COM_MODE 1) raises.
''' </summary>
Friend Enum COM_STAT As Short
    ''' <summary>
    ''' All three members are 1, so every START_ check accepts exactly the same link.
    ''' </summary>
    univ_start_proc = 1
    module_start_proc = 1
    func_start_proc = 1
End Enum

Friend Class UniversalCommand
    ''' <summary>
    ''' Univ_Mode of formRemote.univ_cmd_exec: 0 sends "V00" (no options), any other value "V01"
    ''' with opt1 and opt2.
    ''' </summary>
    Friend Class Mode
        ''' <summary>
        ''' univ_cmd passes 0 and sends no options; START_univ_cmd and univ_cmd2 pass 1 and send the
        ''' option strings.
        ''' </summary>
        Public Const GPIB_RS232C_SER_ENET As Short = 0
        Public Const START_GPIB_RS232C_SER_ENET As Short = 1
    End Class
End Class

''' <summary>
''' MODE of Module1.BufferClear, which clears only for 1.
''' </summary>
Friend Enum BufferMode As Short
    ''' <summary>
    ''' univ_cmd and new_univ_cmd pass this value after their command.
    ''' </summary>
    FILE = 1
End Enum

''' <summary>
''' mode2 of fold_file.CM_Format_Cmd: 0 sends "UFC n", any other value "UFA".
''' </summary>
Friend Enum FORMAT_CMD As Short
    ''' <summary>
    ''' control_module_format2 passes luanch with its Format_Mode, and control_module_format passes
    ''' alldelete with mode 0.
    ''' </summary>
    luanch = 0
    alldelete = 1
End Enum
