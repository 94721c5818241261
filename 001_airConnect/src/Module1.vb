''' <summary>
''' Holds the program's shared state and helpers: module-wide flags, buffers, form references, the
''' Main entry point, and routines for device I/O, paths, registry settings and input checks. Main
''' builds App, takes a named mutex and then either starts the COM thread or creates every form and
''' runs Remote as the main window. Receive, Send, BufferClear and Dummy_Recv use the WinSock path
''' for mode 1 and the USB path for mode 3. They rely on Remote's Timer1 to Timer3 and the time_out
''' flags, so they need the standalone setup that Main performs first. GetIniFilePath and
''' GetTempPath read App.AssemblyName and App.DirectoryPath, so App must be built before they are
''' called.
''' </summary>
Module Module1
    '******************************************************************************
    '* Take,Initinal values for COM port..etc
    '******************************************************************************
    Structure sApp
        ''' <summary>
        ''' StartMode holds vbSModeStandalone (0) or vbSModeAutomation (1), and Main branches on it.
        ''' </summary>
        Public StartMode As Integer
        Public AssemblyName As String
        Public DirectoryPath As String
        Public VersionMajor As Integer
        Public VersionMinor As Integer
        Public Text As String

        ''' <summary>
        ''' Fills every field from the running assembly and the registry; the mode argument is only
        ''' copied into StartMode.
        ''' </summary>
        Public Sub New(ByVal mode As Integer)
            Dim currentAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
            ' CodeBase is a URI string, and LocalPath turns it into a plain file path that
            ' FileVersionInfo can open.
            Dim codeBase As New Uri(currentAssembly.CodeBase)
            Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(codeBase.LocalPath)

            Dim myName As Reflection.AssemblyName = currentAssembly.GetName()

            Me.StartMode = mode
            Me.AssemblyName = myName.Name
            Try
                ' When the key is missing, My.Computer.Registry.GetValue returns Nothing, so
                ' ToString throws and the Catch leaves DirectoryPath empty. When the key exists
                ' but the value is missing, the "" default is returned instead.
                Me.DirectoryPath = My.Computer.Registry.GetValue(REG_HKLM_BASIC, "ExePath", "").ToString
            Catch ex As Exception
                Me.DirectoryPath = ""
            End Try
            Me.VersionMajor = versionInfo.FileMajorPart
            ' Minor and build are packed into one number. Example: file version 2.3.1 gives
            ' VersionMajor 2 and VersionMinor 3*10+1 = 31. A build number of 10 or more runs into
            ' the next minor.
            Me.VersionMinor = versionInfo.FileMinorPart * 10 + versionInfo.FileBuildPart
            Me.Text = "Init"
        End Sub

    End Structure

    ''' <summary>
    ''' These are the two values App.StartMode is compared against in Main.
    ''' </summary>
    Public Const vbSModeStandalone = 0
    Public Const vbSModeAutomation = 1
    Public App As sApp
    Public Const CR As String = vbCr
    Public Const LF As String = vbLf
    Public Const main_machine_name As String = "AF930"

    '*ANSIキャラクタ専用Api関数
    Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' The A aliases marshal strings as ANSI. The API writes up to nSize characters into
    ''' lpReturnedString, so nSize must not exceed the StringBuilder's capacity.
    ''' </summary>
    Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Blocks the calling thread; on the UI thread no window messages are processed until it
    ''' returns.
    ''' </summary>
    Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    '*End*

    Declare Function GetSystemMenu Lib "user32" _
   (ByVal hwnd As Integer, ByVal bRevert As Integer) As Integer

    ''' <summary>
    ''' With MF_BYCOMMAND, nPosition is taken as a command ID such as the SC_ values below, not as a
    ''' menu index.
    ''' </summary>
    Declare Function RemoveMenu Lib "user32" _
        (ByVal hMenu As Integer, ByVal nPosition As Integer, _
        ByVal wFlags As Integer) As Integer


    ''' <summary>
    ''' These are the Win32 system-command IDs written as signed 16-bit values. Example: SC_CLOSE is
    ''' &amp;HF060 = 61536, and 61536 - 65536 = -4000.
    ''' </summary>
    Public Const SC_CLOSE As Short = -4000
    Public Const SC_MAXIMIZE As Short = -4048
    Public Const SC_MINIMIZE As Short = -4064
    Public Const SC_RESTORE As Short = -3808

    Public Const MF_BYCOMMAND = &H0

    '*************************************************
    '*   メインフォーム等のメンバー定義            ***
    '*************************************************
    'フォルダー格納数
    Public Const Folder_Count As Short = 2048
    ''' <summary>
    ''' The 2048 counts match the arrays pcfile, rtfile and mfolder, whose upper bound of 2047 gives
    ''' 2048 slots.
    ''' </summary>
    Public Const RootFile_Count As Short = 2048

    Public Const File_InFolder_Count As Short = 2048
    '*************************************************

    Public Const REG_HKLM As String = "HKEY_LOCAL_MACHINE\Software\RALMEDEX INSIGHT\airConnect"
    Public Const REG_HKLM_BASIC As String = "HKEY_LOCAL_MACHINE\Software\RALMEDEX INSIGHT\airConnect\Basic"

    PUBLIC E_ParaChr As _E_ParaChr      'パラメーター共用用
    PUBLIC E_Para1K As _E_ParaChr       'パラメーター共用用
    PUBLIC E_ParaAll As _E_ParaAll      'パラメーター共用用
    PUBLIC E_Para66 As _E_ParaAll       'パラメーター共用用

    PUBLIC M_ParaAll As _S_ParaAll      'Minpara 共通用
    PUBLIC M_Para66 As _S_ParaAll       'Minpara 共通用
    PUBLIC M_ParaChr As _S_ParaChr      'Minpara 共通用
    PUBLIC P_Moji1K As _S_ParaChr       'Minpara 共通用
    PUBLIC Temp_Para As _S_ParaChr       'Minpara 共通用
    public ParaFileBuf as _S_Para1K

    PUBLIC M_ParaAll_2 As _S_ParaAll_2      'Minpara 共通用
    PUBLIC M_Para66_2 As _S_ParaAll_2       'Minpara 共通用
    PUBLIC M_ParaChr_2 As _S_ParaChr_2      'Minpara 共通用
    PUBLIC P_Moji1K_2 As _S_ParaChr_2       'Minpara 共通用
    PUBLIC Temp_Para_2 As _S_ParaChr_2       'Minpara 共通用

    PUBLIC File_MODE As String          'TCP選択用 Class?
    ''' <summary>
    ''' An upper bound of 31 gives 32 slots, indexed 0 to 31.
    ''' </summary>
    PUBLIC Send_Para(31) As String        'データ送信用カンマ区切り Class?
    PUBLIC Send_Para2(31) As String       'データ送信用カンマ区切り Class?
    PUBLIC File_ACT As String           'UNIV_CMD時のPET->C変換用 Class?
    PUBLIC iEDIT As Short            '家計簿 起動時初期化用 Class?
    PUBLIC iEDIT_P As Short          '文書 起動時初期化用 Class?
    PUBLIC Key As Short               'Remote制御用 Class?
    PUBLIC edit_ad As String          'Remote制御用 Class?
    PUBLIC file_in As Short           'Cut,Copyの制御 Class?
    PUBLIC file_list As Short         'Cut,Copyの制御 Class?
    PUBLIC addr_set As Short          '家計簿 Class?
    PUBLIC sstab_p3 As Short          '家計簿 Class?
    PUBLIC blnWlanPasswordSuccess As Boolean    'WLANパスワード設定確認用
    PUBLIC plus_button As Short       '転送の制御 Class?
    PUBLIC minus_button As Short      '転送の制御 Class?
    PUBLIC command_mode As Short      'AF930のCOM制御 Enum化後、起動時初期化要 Class?
    PUBLIC command_err As String      'AF930のCOM制御用 Class?
    PUBLIC command_str As String      'AF930のCOM制御用 Class?
    PUBLIC command_str2 As String      'AF930のCOM制御用 Class?
    PUBLIC Send_Str As String          'TI_Func送信用
    PUBLIC command_sum As Integer     'AF930のCOM制御用 Class?
    PUBLIC time_out As Boolean        'AF930のCOM制御用 Class?
    PUBLIC over_min As Short          'AF930のCOM制御用 Class?
    PUBLIC command_disp As Boolean    'COMモードではFormの表示が無効 Class?
    PUBLIC func41_file As String        'Function毎のファイル保存用 Class?
    PUBLIC func42_file As String        'Function毎のファイル保存用 Class?
    PUBLIC func43_file As String        'Function毎のファイル保存用 Class?
    PUBLIC func44_file As String        'Function毎のファイル保存用 Class?
    PUBLIC func45_file As String        'Function毎のファイル保存用 Class?
    PUBLIC func61_file As String        'Function毎のファイル保存用 未使用以下関数未定 Class?
    PUBLIC func62_file As String        'Function毎のファイル保存用 Class?
    PUBLIC func4B_file As String        'Function毎のファイル保存用 Class?
    PUBLIC prm_load_file As String      'Function毎のファイル保存用 Class?
    PUBLIC funcB7_folder As String      'Function毎のファイル保存用 Class?
    PUBLIC funcB8_folder As String      'Function毎のファイル保存用 Class?
    PUBLIC funcCA4_file As String       'Function毎のファイル保存用 Class?
    PUBLIC licence_text As String       'ライセンス取得情報 Class?
    PUBLIC licence_file As String       'ライセンス取得情報 Class?
    PUBLIC firmupdate_file As String    'ファームアップデータ転送情報 Class?
    '
    'add AF930 Only Developer
    PUBLIC batchdownload_folder As String       '一括ダウンロード情報 Class?
    PUBLIC hardversion_file As String           'バージョン情報 Class?
    '
    PUBLIC socket_no As Short         'TCP通信状態管理 Class
    PUBLIC TIME_OUT_SEC As Short      'TCPデータタイムアウト値保持
    PUBLIC COM_MODE As Short          'COM1/COM2 Enum化後、起動時初期化要
    ''' <summary>
    ''' These match the MODE values tested in Receive and Send: 1 selects Remote.WinSock1 and 3
    ''' selects airUSB.
    ''' </summary>
    Public Const ETHERNET As Short = 1    'COM_MODE: LAN/WLAN (WinSock)
    Public Const USB As Short = 3         'COM_MODE: USB
    PUBLIC time_out2 As Boolean       'データ送受信のタイムアウト値保持 Class?
    PUBLIC time_out3 As Boolean       'データ送受信のタイムアウト値保持 Class?
    PUBLIC winsock_complete As Boolean  'TCPデータ転送完了確認 Class
    PUBLIC SI_exec_flg As Boolean       'SIチェックモードフラグ Class
    Public exchange_flg As Boolean        '待機中は交信を行わない制御フラグ
    PUBLIC iInit_Port As Short        '初期化 Class
    PUBLIC all_ok As Short            '初期化 Class
    PUBLIC tout_err_msg As String     'タイムアウトデータ Class
    PUBLIC Time_Out_Set_Dev As Integer    'タイムアウト時間設定（秒） Class
    PUBLIC Time_Out_Set_Fun As Integer    'Function使用のタイムアウト時間設定（秒） Class
    PUBLIC Sleep_Time As Integer        'Function使用のスリープ時間設定（秒） Class

    '*************************************************
    '*   DLLに渡されるコンポーネント対応定義       ***
    '*************************************************
    '' SetComponentData
    PUBLIC GrLst(,) As String             '設定するコンポーネントデータリスト
    '*************************************************


    PUBLIC com_if_exec As Boolean         'interface
    PUBLIC Purge_flag As Short
    PUBLIC Etr2ToutFlag As Boolean        'Etr2通信設定／転送 滞留タイマーTimeoutフラグ
    PUBLIC Etr2IPAddress As String    'Etr2通信設定／転送 指定ポートサービス　IPOアドレス
    PUBLIC Etr2Port As String         'Etr2通信設定／転送 指定ポートサービス　ポート番号
    PUBLIC Etr2StartFlag As Boolean       'Etr2通信設定／転送 開始フラグ
    ''' <summary>
    ''' FixedLengthString always holds exactly the given number of characters (6 here, 5 for the
    ''' next two).
    ''' </summary>
    PUBLIC Etr2e_type As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(6)            'Etr2転送 種別　6byte
    PUBLIC Etr2e_soft As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(5)            'Etr2転送 ソフトバージョン ”00.00” 5byte
    PUBLIC Etr2e_hard As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(5)            'Etr2転送 ハードバージョン ”00.00” 5byte
    PUBLIC Winsock2_Flg As Boolean        'Etr転送(winsock2) End/Error フラグ
    PUBLIC YSV_flag As Boolean        'Purge
    PUBLIC Com_flag As Boolean        'Purge
    PUBLIC Select_flag As Boolean     'Purge
    PUBLIC Treeview_clk_flag As Boolean   'Purge Treeview click enable
    PUBLIC current_purge_flag As Boolean  'Purge
    PUBLIC ether_msg As String        'Purge
    PUBLIC winsock2_num As Integer    'Purge
    '
    PUBLIC pcfile(2047) As String         'TreeView file
    PUBLIC rtfile(2047) As String         'TreeView file
    PUBLIC mfolder(2047) As String            'TreeView maker
    PUBLIC Para_Rcv_Flag As Boolean       'TCP Function flag
    PUBLIC Para_Get_Flag As Short
    PUBLIC Display_Flag As Boolean        'COM Function flag
    PUBLIC serch_file() As String     'COM Function file
    '
    PUBLIC FuncB0Mode As Short
    PUBLIC FuncB0Stat As String       ' B0 Function
    PUBLIC FuncB0Temp As String       ' B0 Function
    PUBLIC FuncB0Err As String        ' B0 Function
    PUBLIC LnOnFlag As Boolean
    PUBLIC LnCurFold As String        ' B4 Function
    PUBLIC com_check_flag As Boolean      'Function用
    PUBLIC Find_Data(9) As String      'Find Module
    PUBLIC FileFolder_Full As String  'File_list()
    PUBLIC SI_reset_flag As String    'File_list()
    PUBLIC FileFolder_List_Flag As Boolean    'File_list()
    PUBLIC Dummy_Cmd_Flag As Boolean      'Dummy Cmd Flg
    PUBLIC Device_Type As Short       ' 00 c3=AF930 c6=AF910
    PUBLIC IRQ_Data As String         'IRQ Data
    PUBLIC EVENT_STATUS As Short      'EVENT Status
    PUBLIC CreateTime As Integer
    PUBLIC IRQ_Flag As Boolean
    PUBLIC Command_Send3_End_Data As String
    PUBLIC UNIV_opt1 As String        'Universal Command (Read) Request
    PUBLIC UNIV_opt2 As String        'Universal Command (Write) Request
    PUBLIC cmdsend2rcvdata As String  'Enter command Recive Data
    '********************************************************
    '変変変更点(ここから) 2.3COMポート対応　　　　　　8/29追加
    '*遠隔操作メイン
    '********************************************************
    PUBLIC SerialNo As String
    PUBLIC SystemTime As Boolean
    PUBLIC HardSerialNo As String
    PUBLIC YIM_dragdrop_flg As Boolean
    PUBLIC YIM_dragdrop_str As String
    PUBLIC YIM_dragdrop_pass As Boolean       'move & Delete flg
    '********************************************************
    '変変変更点(ここまで) 2.3COMポート対応　　　　　　8/29追加
    '********************************************************
    '***************************************
    'COMポートの重複制御
    PUBLIC COM_form_shown As Boolean
    '***************************************

    PUBLIC AF200File As formAF200File
    PUBLIC Check_Sum As formCheck_Sum
    PUBLIC D_File As formD_File
    PUBLIC DEV_FUNC As formDEV_FUNC
    PUBLIC File As formFile
    PUBLIC Remote As formRemote
    PUBLIC frmFind As formFind
    PUBLIC passwd As formpasswd
    PUBLIC frmLogSetting As formLogSetting
    PUBLIC frmPurgeLogFile As formPurgeLogFile
    PUBLIC frmTime As formTime
    PUBLIC frmTreeView As formTreeView
    PUBLIC FUNC123 As formFUNC123
    PUBLIC KEY10 As formKEY10
    PUBLIC Licence_list As formLicence_list
    PUBLIC Time_Out_Frm As formTime_Out_Frm
    PUBLIC univ_cmd As formuniv_cmd
    PUBLIC WAIT_DISP As formWAIT_DISP
    PUBLIC frmMemConfig As frmMemoryConfiguration
    PUBLIC frmWLAN As frmWLANsettings
    PUBLIC frmSerial As frmSerialSet

    ''' <summary>
    ''' Main creates this only in the standalone branch, and the MODE 3 paths of Receive and Send
    ''' call it.
    ''' </summary>
    PUBLIC airUSB As USBComm

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on its UI thread for OLE features such as
    ''' drag and drop and the clipboard.
    ''' </summary>
    <STAThread()> _
    Sub Main()
        ' airConnectの多重起動チェック用ミューテックスオブジェクト生成
        ' 第1引数をTrueにすると、このオブジェクトの所有権を呼び出し元のスレッドに与える
        COM_form_shown = False
        ' App.StartMode is passed back in so the mode already held in App survives the structure
        ' being rebuilt.
        App = New sApp(App.StartMode)
        ' With initiallyOwned True, the calling thread owns the named mutex if it is created here;
        ' otherwise another process already holds it.
        Dim mt As New System.Threading.Mutex( _
         True, "AZ990_airConnect")

        ' WaitOne(0) succeeds at once when this thread already owns the mutex. It returns False
        ' when another running instance holds it, and in that case Main shows a message and exits.
        If Not mt.WaitOne(0, False) Then
            System.Windows.Forms.MessageBox.Show("Prohibition of multiplex starting.", "AZ990", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The parameter objects are allocated before the branch so both start modes have them.
        E_ParaChr = New _E_ParaChr
        E_Para1K = E_ParaChr
        E_ParaAll = New _E_ParaAll
        E_Para66 = E_ParaAll
        M_ParaAll = New _S_ParaAll
        M_Para66 = M_ParaAll
        M_ParaChr = New _S_ParaChr
        P_Moji1K = M_ParaChr
        Temp_Para = New _S_ParaChr
        ParaFileBuf = New _S_Para1K

        M_ParaAll_2 = New _S_ParaAll_2
        M_Para66_2 = M_ParaAll_2
        M_ParaChr_2 = New _S_ParaChr_2
        P_Moji1K_2 = M_ParaChr_2
        Temp_Para_2 = New _S_ParaChr_2

        FuncB0Mode = 0
        blnWlanPasswordSuccess = False
        Display_Flag = False

        ' Automation mode starts the COM thread with no forms; standalone mode builds the whole
        ' UI.
        If App.StartMode = vbSModeAutomation Then

            Com_flag = True
            ' command_mode stays -1 while COM_Thread_Start runs and is set to 0 only after it
            ' returns.
            command_mode = (-1)
            command_disp = False
            Call COM_Thread.COM_Thread_Start()

            command_mode = (0)

            Para_Rcv_Flag = False
            Para_Get_Flag = (0)

        Else
            command_mode = (0)
            Com_flag = False

            ' airUSB is created before the forms, so it already exists when any form uses the USB
            ' path.
            airUSB = New USBComm

            frmMemConfig = New frmMemoryConfiguration
            AF200File = New formAF200File
            Check_Sum = New formCheck_Sum
            D_File = New formD_File
            DEV_FUNC = New formDEV_FUNC
            File = New formFile
            Remote = New formRemote
            frmFind = New formFind()
            passwd = New formpasswd
            frmLogSetting = New formLogSetting
            frmPurgeLogFile = New formPurgeLogFile
            frmTime = New formTime
            frmTreeView = New formTreeView
            FUNC123 = New formFUNC123
            KEY10 = New formKEY10
            Licence_list = New formLicence_list
            Time_Out_Frm = New formTime_Out_Frm
            univ_cmd = New formuniv_cmd
            WAIT_DISP = New formWAIT_DISP
            frmWLAN = New frmWLANsettings

            Remote.Comm_Err = 1
            ' WAIT_DISP is shown and DoEvents lets it paint before the rest of the setup and the
            ' Run loop start.
            WAIT_DISP.Show()

            '------------------
            System.Windows.Forms.Application.DoEvents()
            '------------------
            command_disp = True
            com_if_exec = False
            Para_Rcv_Flag = True
            Para_Get_Flag = (0)
            '
            Remote.SSTab1.SelectedIndex = 0
            Remote.tab_stop()

            ' Application.Run blocks until Remote closes. Remote is then disposed and cleared, and
            ' execution continues to the mutex release.
            System.Windows.Forms.Application.Run(Remote)
            Remote.Dispose()
            Remote = Nothing
        End If
        '起動したすべてのフォームが閉じられイベントキューが無くなった時に、
        'ガベージコレクタがミューテックスオブジェクトを回収することを防ぐ
        System.GC.KeepAlive(mt)
        mt.ReleaseMutex() 'オブジェクトを破棄する
    End Sub
    ''' <summary>
    ''' Waits for data on the link chosen by MODE (1 is WinSock, 3 is USB) and returns True on
    ''' success. Timer2 runs for the whole wait, and time_out2 decides whether the wait timed out.
    ''' </summary>
    Function Receive(ByRef MODE As Short, ByRef size As Short, ByRef strdata As String) As Boolean

        On Error GoTo Prog_Err
        Dim data_size As Integer
        Dim ReadLen As Integer
        Dim strBuf As String
        Dim RetVal As Boolean
        Dim iRetry As Integer
        Dim iRes As UInteger
        iRetry = 0

        Do
            ' These are reset on each pass of the outer loop, so a repeated pass starts with an
            ' empty strdata and the full byte count.
            data_size = size
            strdata = ""
            time_out2 = False

            Remote.Timer2.Enabled = True

            Do

                System.Windows.Forms.Application.DoEvents()

                If MODE = 1 Then

                    ' Waits until at least size bytes are buffered, then GetData takes everything
                    ' buffered, which can be more than size. With size 0 the test passes at once
                    ' and the buffer is drained.
                    If Remote.WinSock1(socket_no).BytesReceived >= size Then
                        Remote.WinSock1(socket_no).GetData(strdata, 0, -1)
                        Exit Do
                    End If

                ElseIf MODE = 3 Then

                    strBuf = ""

                    ' Each USB read appends to strdata and lowers data_size by ReadLen. Example:
                    ' size 10 with reads of 6 and 4 bytes leaves data_size at 0 and ends the wait.
                    iRes = airUSB.USB_ReceiveData(strBuf, 0, ReadLen)
                    If (iRes = 0) Then
                        strdata = strdata & strBuf
                        data_size = data_size - ReadLen

                        If data_size <= 0 Then Exit Do
                    Else
                        ' Any nonzero USB result ends Receive at once. It returns True only for
                        ' this one code when size is 0, and False otherwise.
                        If iRes = &H20001020UI And size = 0 Then
                            RetVal = True
                        Else
                            RetVal = False
                        End If
                        Remote.Timer2.Enabled = False
                        Receive = RetVal
                        Exit Function
                    End If

                End If

                ' Receive never sets time_out2 to True itself, so the wait ends only on data or
                ' when code running during DoEvents sets the flag.
                If time_out2 = True Then Exit Do
            Loop

            Remote.Timer2.Enabled = False
            ' The outer loop repeats only after a timeout while iRetry is nonzero. iRetry starts
            ' at 0 here, so a single pass is made.
            If time_out2 = True And iRetry <> 0 Then
                iRetry = iRetry - 1
            Else
                Exit Do
            End If

        Loop

        If time_out2 = True Then
            Receive = False
        Else
            Receive = True
        End If
        Exit Function

' Any runtime error stops Timer2 and reports failure, so the timer is never left running.
Prog_Err:
        Remote.Timer2.Enabled = False
        Receive = False
        Exit Function
    End Function
    ''' <summary>
    ''' For MODE 1 this takes and discards any bytes waiting on the current socket, so the next
    ''' Receive starts from fresh data.
    ''' </summary>
    Function BufferClear(ByRef MODE As Short) As Boolean

        On Error GoTo Prog_Err
        Dim strdata As String = ""


        If MODE = 1 Then

            If Remote.WinSock1(socket_no).BytesReceived > 0 Then Remote.WinSock1(socket_no).GetData(strdata, 0, -1)

        End If
        Exit Function

Prog_Err:
    End Function
    ''' <summary>
    ''' Sends data over the link chosen by MODE under Timer3. It returns False on a USB error, a
    ''' runtime error, or when time_out3 was set.
    ''' </summary>
    Function Send(ByRef MODE As Short, ByRef data As String) As Boolean

        On Error GoTo Prog_Err
        Dim i As Integer
        Dim iSent As Integer
        Dim iRes As UInteger

        time_out3 = False
        Remote.Timer3.Enabled = True

        If MODE = 1 Then

            ' winsock_complete is cleared before SendData, and the loop below waits until it turns
            ' True or time_out3 does.
            winsock_complete = False
            Remote.WinSock1(socket_no).SendData(data)

            Do

                If winsock_complete = True Or time_out3 = True Then Exit Do
                System.Windows.Forms.Application.DoEvents()

            Loop

        End If

        If MODE = 3 Then

            i = Len(data)
            ' The USB send is a single call. Any nonzero result stops Timer3 and returns False
            ' right away.
            iRes = airUSB.USB_SendData(data, i, iSent)

            If iRes <> 0 Then
                Remote.Timer3.Enabled = False
                Send = False
                Exit Function
            End If

        End If

        Remote.Timer3.Enabled = False

        ' The result depends only on time_out3, so a WinSock send that ended by timeout returns
        ' False.
        If time_out3 = True Then
            Send = False
        Else
            Send = True
        End If

Exit Function

Prog_Err:
        Remote.Timer3.Enabled = False
        Send = False
    End Function
    ''' <summary>
    ''' Returns False as soon as any character's Asc code falls outside 32 to 127, and True
    ''' otherwise, including for an empty string. Example: "AB1" gives True, and a string with a tab
    ''' (code 9) gives False.
    ''' </summary>
    Function isKanji(ByRef data As String) As Boolean

        On Error GoTo Prog_Err
        Dim data_len As Integer
        Dim i As Integer
        Dim hankaku As String
        Dim flg As Boolean
        Dim ic As Integer
        data_len = Len(data)
        flg = True

        For i = 1 To data_len
            hankaku = Mid(data, i, 1)
            ic = Asc(hankaku)

            If 32 <= ic And ic <= 127 Then
            Else
                isKanji = False
                Exit Function
            End If

        Next
        isKanji = flg

Exit Function

Prog_Err:
        isKanji = False
    End Function
    ''' <summary>
    ''' Returns True only when none of % \ / , ; : * ? &lt; &gt; | or a double quote appear. An
    ''' empty name also passes.
    ''' </summary>
    Function check_filename(ByRef filename As String) As Boolean

        If InStr(filename, "%") = 0 And InStr(filename, "\") = 0 And InStr(filename, "/") = 0 And InStr(filename, ",") = 0 And InStr(filename, ";") = 0 And InStr(filename, ":") = 0 And InStr(filename, "*") = 0 _
        And InStr(filename, "?") = 0 And InStr(filename, "<") = 0 And InStr(filename, ">") = 0 And InStr(filename, "|") = 0 And InStr(filename, """") = 0 Then
            check_filename = True
        Else
            check_filename = False
        End If

    End Function
    ''' <summary>
    ''' Accepts only paths that begin with a drive letter followed by ":\" and whose remainder has
    ''' none of the listed characters.
    ''' </summary>
    Function check_pathname(ByRef strPath As String) As Boolean

        Dim str_temp As String
        Dim dp As String
        Dim i As Integer

        On Error GoTo Prog_Err

        ' Takes characters 2 and 3. Example: "C:\log" gives ":\", while a relative path such as
        ' "log\a" gives "og" and is rejected.
        dp = Mid(strPath, 2, 2)

        If (dp <> ":\") Then

        Else

            ' Everything after the first three characters is tested. Backslash is missing from the
            ' list here, so subfolders such as "C:\a\b" pass.
            str_temp = Right(strPath, Len(strPath) - 3)

            If InStr(str_temp, "%") = 0 And InStr(str_temp, "/") = 0 And InStr(str_temp, ",") = 0 And InStr(str_temp, ";") = 0 And InStr(str_temp, ":") = 0 And InStr(str_temp, "*") = 0 _
            And InStr(str_temp, "?") = 0 And InStr(str_temp, "<") = 0 And InStr(str_temp, ">") = 0 And InStr(str_temp, "|") = 0 And InStr(str_temp, """") = 0 Then
                check_pathname = True
                Exit Function
            End If

        End If

' A path without a drive prefix, and any path with a listed character, falls through to this label
' and so returns False.
Prog_Err:
        check_pathname = False

    End Function
    ''' <summary>
    ''' Reads the device's response until "[C]" or "%" arrives, sends "@", then drains what is left.
    ''' It returns True with empty recv_data when no "%" was seen. Otherwise it returns False with
    ''' the last response text in recv_data. over_min and Timer1.Interval are saved, changed and
    ''' then restored on both the normal and the timeout path.
    ''' </summary>
    Function Dummy_Recv(ByRef recv_data As String) As Boolean

        Dim ret As Boolean
        Dim i As Short
        Dim wk As String
        Dim buf As String

        Dim over_min_wk As Short

        Dim time_out_interval_wk As Integer

        On Error GoTo Prog_Err

        ret = False
        buf = ""
        recv_data = ""
        over_min_wk = over_min
        time_out_interval_wk = Remote.Timer1.Interval
        ' Timer1 is switched to a 60000 ms (one minute) interval, and over_min is set from
        ' Time_Out_Set_Dev, for the duration of this wait only.
        over_min = Time_Out_Set_Dev - 1
        Remote.Timer1.Interval = 1000 * 60

        time_out = False
        Remote.Timer1.Enabled = True
        Do
            ' InStr returns a position, and Or on two positions is nonzero when either string is
            ' present, so this tests for either marker.
            If InStr(buf, "[C]") Or InStr(buf, "%") Then
                Remote.Timer1.Enabled = False
                ' ret from this Send is replaced by the "%" check further down, so it does not
                ' reach the caller.
                ret = Send(COM_MODE, "@")
                Exit Do
            End If
            If time_out = True Then
                Remote.Timer1.Enabled = False
                GoTo Prog_Err
            End If
            wk = ""
            ' Reads one byte per call, so the markers are checked after every byte received.
            If Receive(COM_MODE, 1, wk) = True Then
                buf = buf + wk
            End If
        Loop

        wk = ""
        ' A size of 0 makes Receive take whatever is already buffered without waiting.
        If Receive(COM_MODE, 0, wk) = True Then
            buf = buf + wk
        End If
        Dummy_Cmd_Flag = False

        If (InStr(buf, "%") >= 1) Then
            ret = False


            ' Drops trailing characters until the text ends in "%". This always stops, because a
            ' "%" was found just before.
            Do
                If Right(buf, 1) = "%" Then
                    Exit Do
                Else
                    buf = Left(buf, Len(buf) - 1)
                End If
            Loop

            ' Scans back from the character before the final "%" for an earlier "%" or "]" and
            ' keeps only the text after it.
            For i = Len(buf) - 1 To 1 Step -1

                If ((Mid(buf, i, 1) = "%") Or (Mid(buf, i, 1) = "]")) Then
                    buf = Right(buf, Len(buf) - i)
                    Exit For
                End If

            Next i
            ' Example: buf "[C]abc,01%xy" is cut to "[C]abc,01%". The scan finds "]" at position
            ' 3, which leaves "abc,01%", so recv_data becomes "(Previous Command)abc,01%".
            recv_data = "(Previous Command)" & buf
        Else
            ret = True
            recv_data = ""
        End If
        Remote.Reset_ESC()
        over_min = over_min_wk
        Remote.Timer1.Interval = time_out_interval_wk

        Dummy_Recv = ret
        Exit Function

' Reached on timeout or on a runtime error: returns False with a fixed timeout message ending in
' "01%" and restores the saved timer settings.
Prog_Err:
        recv_data = "111:AF930 Time Out " & "01%"
        Dummy_Cmd_Flag = False
        ret = False
        Remote.Timer1.Enabled = False
        over_min = over_min_wk
        Remote.Timer1.Interval = time_out_interval_wk

        Dummy_Recv = ret

        Exit Function

    End Function

    ''' <summary>
    ''' Returns the text after the last backslash or slash. Returns "" when the path is shorter than four
    ''' characters, has neither, or ends with one. Example: "C:\dir\log.txt" gives "log.txt".
    ''' </summary>
    Function get_file_name(ByRef strPath As String) As String

        Dim i As Short
        Dim str_temp As String

        On Error GoTo Prog_Err

        str_temp = ""

        ' Replace turns slashes into backslashes for this test only, so a path that uses either
        ' separator passes.
        If Len(strPath) >= 4 AndAlso 0 <> InStr(Replace(strPath, "/", "\"), "\") Then

            For i = Len(strPath) To 1 Step -1

                If Mid(strPath, i, 1) = "\" Or Mid(strPath, i, 1) = "/" Then

                    get_file_name = Right(strPath, Len(strPath) - (i))
                    Exit Function

                End If

            Next i

            get_file_name = str_temp
            Exit Function

        End If

' When the length or separator test fails, control falls through to this label, which gives the ""
' result.
Prog_Err:
        get_file_name = ""
    End Function
    ''' <summary>
    ''' Drops the first two characters, for a prefix such as "0x", and parses the rest as base 16.
    ''' Parse errors are rethrown to the caller. Example: "0x1F" gives 31, and "0xFFFFFFFF" gives -1
    ''' because Convert.ToInt32 reads eight hex digits as two's complement.
    ''' </summary>
    Function CInt32(ByVal hex As String) As Integer

        Dim str_len As Integer

        Dim intValue As Integer
        Dim base16Str As String

        str_len = hex.Length

        base16Str = Mid(hex, 3, str_len - 2)
        Try

            intValue = Convert.ToInt32(base16Str, 16)

        Catch ex As Exception
            Throw ex
        End Try
        CInt32 = intValue

    End Function

    ''' <summary>
    ''' Returns the path of fname inside the per-user application folder. On first use it copies the
    ''' file there from App.DirectoryPath, and it returns "" if the folder cannot be made or the
    ''' copy fails.
    ''' </summary>
    Function GetIniFilePath(ByVal fname As String) As String

        Dim dirname As String
        Dim fpath As String

        fpath = ""
        dirname = GetAppFolderPath(App.AssemblyName)
        If dirname <> "" Then
            fpath = dirname & "\" & fname
            If System.IO.File.Exists(fpath) = False Then
                Try
                    Dim fsource As String = App.DirectoryPath & "\" & fname
                    ' This runs only when the target is missing. It fails, and fpath becomes "",
                    ' when App.DirectoryPath is "" or has no such file.
                    System.IO.File.Copy(fsource, fpath)
                Catch ex As Exception
                    fpath = ""
                End Try
            End If
        End If
        GetIniFilePath = fpath
    End Function

    ''' <summary>
    ''' Returns the Temp subfolder of the per-user application folder and creates it if needed. It
    ''' returns "" when either folder cannot be used.
    ''' </summary>
    Function GetTempPath() As String

        Dim dirname As String
        Dim tPath As String

        tPath = ""
        dirname = GetAppFolderPath(App.AssemblyName)
        If dirname <> "" Then
            tPath = dirname & "\" & "Temp"
            If System.IO.Directory.Exists(tPath) = False Then
                Try
                    System.IO.Directory.CreateDirectory(tPath)
                Catch ex As Exception
                    tPath = ""
                End Try
            End If
        End If
        GetTempPath = tPath

    End Function

    ''' <summary>
    ''' Builds a folder under LocalApplicationData named after name and creates it when missing. It
    ''' returns "" if creation fails, and callers test for "" before using the path.
    ''' </summary>
    Function GetAppFolderPath(ByVal name As String) As String

        Dim commonDocumentsFolder As String
        Dim commonAppFolder As String

        'LocalApplicationDataフォルダの取得
        commonDocumentsFolder = _
            System.Environment.GetFolderPath( _
                System.Environment.SpecialFolder.LocalApplicationData)
        'アプリケーション専用のフォルダパスを作成
        commonAppFolder = commonDocumentsFolder & "\" & name
        'フォルダが存在しないときは作成する
        If Not System.IO.Directory.Exists(commonAppFolder) Then
            Try
                System.IO.Directory.CreateDirectory(commonAppFolder)
            Catch ex As Exception
                commonAppFolder = ""
            End Try
        End If
        GetAppFolderPath = commonAppFolder

    End Function

    Public Sub Dump(ByRef data As Byte())
        Dim i As Integer
        Dim icnt As Integer
        Dim dlen As Integer
        Dim dbuf As String

        icnt = 0
        dlen = data.Length
        dbuf = ""
        For i = 0 To dlen - 1
            dbuf = dbuf & Microsoft.VisualBasic.Right("00" & Hex(data(i)), 2)
            If icnt = 15 Then
                icnt = 0
                dbuf = ""
            Else
                dbuf = dbuf & " "
                icnt = icnt + 1
            End If
        Next

        If icnt > 0 Then
        End If
    End Sub
    ''' <summary>
    ''' Windowsレジストリから無線LAN設定ダイアログのパスワードを取得し、
    ''' 復号処理を行って返します。
    ''' レジストリ未設定の場合は"AF200"を返します。
    ''' </summary>
    ''' <returns>設定されているパスワード</returns>
    ''' <remarks></remarks>
    Public Function GetWlanWindowPassword() As String
        Dim registryKey As Microsoft.Win32.RegistryKey
        Dim pwd() As Byte
        Dim datas() As Byte
        Dim encryptpassword As String
        ' CreateSubKey opens the key or creates it under HKEY_CURRENT_USER, so registryKey is set
        ' even on first run.
        registryKey = _
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey( _
                "Software\VB and VBA Program Settings\airConnect\WLAN")
        Dim registryvalue As Object
        ' This array is only the default handed to GetValue below.
        ReDim datas(9)
        datas(0) = &H4
        datas(1) = &H1
        datas(2) = &H4
        datas(3) = &H6
        datas(4) = &H3
        datas(5) = &H2
        datas(6) = &H3
        datas(7) = &H0
        datas(8) = &H3
        datas(9) = &H0
        pwd = datas

        ' When PASS is absent, GetValue returns the default array, and that array goes through the
        ' same decoding as a stored value.
        registryvalue = registryKey.GetValue("PASS", pwd)
        registryKey.Close()
        If TypeOf (registryvalue) Is Byte() Then
            datas = registryvalue
        Else
            Return "AF200"
        End If
        ' Each character takes two bytes, so an odd count cannot be decoded and the fixed fallback
        ' string is returned.
        If datas.Length Mod 2 <> 0 Then
            Return "AF200"
        End If
        ' 文字列から取得した場合は、ここで 1Byte ずつ繰り返し処理を行います。
        encryptpassword = ""
        For i As Integer = 0 To datas.Length - 1 Step 2
            ' The low nibble of the first byte becomes the high nibble of the character, and the
            ' low nibble of the second becomes its low nibble. Example: bytes &H74, &H31 give
            ' &H41, which is "A".
            Dim strBuf As Char = Chr(CByte(((datas(i) And &HF) << 4) + (datas(i + 1) And &HF)))
            encryptpassword = encryptpassword & strBuf
        Next i
        Return encryptpassword
    End Function
    ''' <summary>
    ''' 無線LAN設定ダイアログのパスワードをWindowsレジストリに設定します。
    ''' 標準以外のパスワードを設定した場合は必ずこの処理を終了しなければなりません。
    ''' パスワードが設定されていない（""もしくはNothing）を渡すと何もせずにfalseを返します。
    ''' </summary>
    ''' <param name="strPassword"></param>
    ''' <returns>成功した場合True 失敗した場合False</returns>
    ''' <remarks></remarks>
    Public Function SetWlanWindowPassword(ByVal strPassword As String) As Boolean

        Dim registryKey As Microsoft.Win32.RegistryKey
        Dim pwd() As Byte
        Dim chrCode As Integer
        Dim chrCount As Integer
        ' Supplies random high nibbles, so saving the same password twice stores different bytes
        ' that still decode the same way.
        Dim randomer As New System.Random
        registryKey = _
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey( _
                "Software\VB and VBA Program Settings\airConnect\WLAN")
        ' In VB string comparison Nothing equals "", so both an empty string and Nothing close the
        ' key and return False without writing.
        If strPassword <> "" Then
            Try
                ' Two bytes are stored per character. Example: a 5-character password gives
                ' indexes 0 to 9.
                ReDim pwd(strPassword.Length * 2 - 1)
                For chrCount = 0 To strPassword.Length - 1
                    chrCode = Asc(strPassword.Substring(chrCount, 1))
                    ' Example: for "A" (&H41) the first byte is r1*16+4 and the second is r2*16+1,
                    ' where r1 and r2 are random values from 0 to 15. Only the low eight bits of
                    ' each Asc code are stored.
                    pwd((chrCount * 2)) = CByte((randomer.Next(16) << 4) + ((chrCode And &HF0) >> 4))
                    pwd((chrCount * 2) + 1) = CByte((randomer.Next(16) << 4) + (chrCode And &HF))
                Next
                ' Stored as REG_BINARY, which is the Byte() form that GetWlanWindowPassword
                ' accepts.
                registryKey.SetValue("PASS", pwd, Microsoft.Win32.RegistryValueKind.Binary)
            Catch ex As Exception
                SetWlanWindowPassword = False
                Exit Function
            Finally
                ' Finally closes the key on the success path and on the exception path.
                registryKey.Close()
            End Try
        Else
            registryKey.Close()
            Return False
        End If
        Return True

    End Function
    ''' <summary>
    ''' Windowsレジストリからメモ設定を取得し返します。
    ''' レジストリ未設定の場合は要素数0のString()を返します。
    ''' </summary>
    ''' <returns>設定されている情報</returns>
    ''' <remarks></remarks>
    Public Function GetMemo() As String()
        Dim RegistryKey As Microsoft.Win32.RegistryKey
        Dim registryvalue As Object
        Dim defaultStrings() As String
        ' Opens or creates the MEMO key under HKEY_CURRENT_USER.
        RegistryKey = _
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey( _
                "Software\VB and VBA Program Settings\airConnect\MEMO")
        Dim datas() As String
        ' ReDim to -1 gives a zero-length array, which is returned whenever no usable value is
        ' stored.
        ReDim defaultStrings(-1)

        registryvalue = RegistryKey.GetValue("MEMO", defaultStrings)
        RegistryKey.Close()
        If TypeOf (registryvalue) Is String() Then
            datas = registryvalue
        Else
            Return defaultStrings
        End If
        ' A stored array with an odd number of entries is treated as if nothing were stored.
        If datas.Length Mod 2 <> 0 Then
            Return defaultStrings
        End If
        Return datas
    End Function
    ''' <summary>
    ''' レジストリにMemo設定を行います。
    ''' </summary>
    ''' <param name="strMemo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetMemo(ByVal strMemo As String()) As Boolean
        Dim RegistryKey As Microsoft.Win32.RegistryKey
        RegistryKey = _
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey( _
                "Software\VB and VBA Program Settings\airConnect\MEMO")
        Try
            ' Written as REG_MULTI_SZ, the String() form that GetMemo reads back. A write error
            ' returns False, and Finally still closes the key.
            RegistryKey.SetValue("MEMO", strMemo, Microsoft.Win32.RegistryValueKind.MultiString)
        Catch ex As Exception
            SetMemo = False
            Exit Function
        Finally
            RegistryKey.Close()
        End Try
        Return True
    End Function
    ''' <summary>
    ''' CAN通信速度算出関数(b/s換算) 
    ''' </summary>
    ''' <param name="strParam"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function calcCAN_Baudrate(strParam As String) As Integer
        Dim ps1, ps2, delta_sync As Integer
        Dim brp As Integer
        Dim baudrate As Integer

        If strParam.Length = 8 AndAlso Module1.checkHexString(strParam) Then
            ' ps1 is the whole hex digit at index 5, ps2 is the digit at index 4 masked to 0 to 7,
            ' and brp is the last two digits masked to 0 to 63.
            ps1 = CInt("&H" & strParam.Substring(5, 1))
            ps2 = (CInt("&H" & strParam.Substring(4, 1)) And &H7)
            brp = (CInt("&H" & strParam.Substring(6, 2)) And &H3F)
            ' The Double quotient is rounded to the nearest Integer, with ties going to the even
            ' number. Example: "00002303" gives ps2 2, ps1 3 and brp 3, so 10000/((3+2+3)*4) =
            ' 312.5, which becomes 312.
            baudrate = 10000 / ((ps1 + ps2 + 3) * (brp + 1))
        Else
            Return -1
        End If
        Return baudrate
    End Function

    ''' <summary>
    ''' CAN拡張ID設定値 4Byte Hex文字列に変換 
    ''' ID設定値を送る前に変換してください
    ''' </summary>
    ''' <param name="strID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function makeCAN_ExtIDStrToParam(strID As String) As String
        Dim numID, numHigh, numLow As UInt32
        Dim strRes As String

        ' Input must be non-empty hex. Otherwise the result is "FFFFFFFF".
        If strID.Length > 0 AndAlso Module1.checkHexString(strID) Then
            numID = CUInt("&H" & strID)
            numHigh = (numID And &H3FFFF) << 11
            numLow = (numID >> 18) And &H7FF
            strRes = Hex(numHigh Or numLow Or &H80000000UI)
            strRes = Hex(numID Or &H80000000UI)
        Else
            Return "FFFFFFFF"
        End If
        ' The value is padded to eight hex digits. Example: "1ABC" becomes &H1ABC with the top bit
        ' set, giving "80001ABC".
        Return Microsoft.VisualBasic.Right("00000000" & strRes, 8)
    End Function

    ''' <summary>
    ''' CAN拡張ID設定値 4Byte Hex文字列に変換 
    ''' ID設定値を受けたら変換してください
    ''' </summary>
    ''' <param name="strParam"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function makeCAN_ExtIDParamToStr(strParam As String) As String
        Dim numID, numHigh, numLow As UInt32
        Dim strRes As String

        If Module1.checkHexString(strParam) Then
            ' Masking with &H7FFFFFFF clears the top bit set by makeCAN_ExtIDStrToParam. Example:
            ' "80001ABC" gives &H1ABC, returned as "00001ABC".
            numID = CLng("&H" & strParam) And &H7FFFFFFF
            numHigh = (numID >> 11) And &H3FFFF
            numLow = (numID And &H7FF) << 18
            strRes = Hex(numHigh Or numLow)
            strRes = Hex(numID)
        Else
            Return "FFFFFFFF"
        End If
        Return Microsoft.VisualBasic.Right("00000000" & strRes, 8)
    End Function

    ''' <summary>
    ''' 入力を受けた文字列が16進数かどうか検査 
    ''' </summary>
    ''' <param name="strcheck"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function checkHexString(strcheck As String) As Boolean
        Dim numcheck As Integer
        Dim count As Integer
        Dim NumOk, AlphaOk As Boolean
        ' Uppercasing first lets "a" to "f" pass the "A" to "F" range test.
        strcheck = strcheck.ToUpper()
        ' An empty string skips the loop and returns True, so callers that need a length check it
        ' separately, as calcCAN_Baudrate does.
        For count = 0 To strcheck.Length - 1
            numcheck = Asc(strcheck.Substring(count, 1))
            NumOk = 48 <= numcheck And numcheck <= 57
            AlphaOk = (65 <= numcheck And numcheck <= 70)
            If NumOk = False And AlphaOk = False Then
                Return False
            End If
        Next count
        Return True
    End Function

    ''' <summary>
    ''' 入力を受けた文字列が10進数かどうか検査 
    ''' </summary> 
    Public Function checkDecimalString(strcheck As String) As Boolean
        Dim numcheck As Integer
        Dim count As Integer
        Dim NumOk As Boolean
        strcheck = strcheck.ToUpper()
        ' Only the codes for "0" to "9" pass. An empty string returns True.
        For count = 0 To strcheck.Length - 1
            numcheck = Asc(strcheck.Substring(count, 1))
            NumOk = 48 <= numcheck And numcheck <= 57
            If NumOk = False Then Return False
        Next count
        Return True
    End Function

    ''' <summary>
    ''' 入力を受けた文字列が全角かどうか検査
    ''' </summary> 
    Public Function check_String_Zenkaku(strCheck As String) As Boolean
        '文字列の長さを調べ
        Dim byteLength As Integer =
            System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strCheck)

        ' In Shift_JIS each full-width character takes two bytes, so any such character makes the
        ' byte count exceed the length. Example: "aあ" has 2 characters and 3 bytes, giving True.
        ' Half-width katakana takes one byte and does not count.
        If (strCheck.Length <> byteLength) Then Return True
        Return False

    End Function

    ''' <summary>
    ''' 10進数１文字もしくはBackSpaceのみ入力を受け付けます
    ''' </summary> 
    Public Function checkDecimalCharOrBackSpace(chr As Char) As Char
        ' Anything other than a digit or backspace (ChrW(8)) comes back as vbNullChar.
        If (chr < "0"c OrElse "9"c < chr) AndAlso chr <> ChrW(&H8) Then
            Return vbNullChar ' 許されないキーが入力された
        End If
        Return chr
    End Function

    ''' <summary>
    ''' 16進数1文字もしくはBackSpaceのみ入力を受付 
    ''' </summary> 
    Public Function checkHexCharOrBackSpace(chr As Char) As Char
        ' The character is uppercased first, so the return value is the uppercase form. Example:
        ' "a"c gives "A"c.
        chr = Convert.ToChar(chr.ToString.ToUpper)
        If (chr < "0"c OrElse "9"c < chr) AndAlso (chr < "A"c OrElse "F"c < chr) AndAlso chr <> ChrW(&H8) Then
            Return vbNullChar
        End If

        Return chr
    End Function

    ''' <summary>
    ''' IPアドレスの検査
    ''' </summary> 
    Public Function checkIPaddr(strIPaddr As String) As Boolean
        Dim num As Integer
        Dim Is10Ok As Integer
        Dim count As Integer
        Dim numcheck As String
        Try
            Dim strAry() As String = strIPaddr.Split(".")
            If strAry.Length <> 4 Then Return False
            For count = 0 To 3
                numcheck = strAry(count)
                If 1 <= numcheck.Length AndAlso numcheck.Length <= 3 Then
                    Is10Ok = checkDecimalString(numcheck)
                    If Is10Ok = True Then
                        num = numcheck
                        If Not (0 <= num AndAlso num <= 255) Then
                            Return False
                        End If
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Next count
        Catch ex As Exception
            ' This also covers a Nothing argument, where Split throws, so the result is False.
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Ascii列を文字列に変換
    ''' </summary>
    ''' <param name="strAscii"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AsciiToString(ByVal strAscii As String) As String ' WinCEからの移植部分あり
        Dim asciicode, count As Integer
        Dim strRes As String = ""
        ' Converts each pair of hex digits to one character with Chr. An odd length, or any pair
        ' that is not hex, gives "".
        If strAscii.Length Mod 2 = 0 Then
            Try
                For count = 0 To strAscii.Length - 1 Step 2
                    asciicode = Integer.Parse(strAscii.Substring(count, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                    ' Zero bytes are skipped, not added. Example: "414200" gives "AB".
                    If asciicode <> 0 Then
                        strRes = strRes & Chr(asciicode)
                    End If
                Next count
            Catch ex As Exception
                strRes = ""
            End Try
        Else
            strRes = ""
        End If
        Return strRes
    End Function


End Module
