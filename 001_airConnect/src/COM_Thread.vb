' Starts a background STA thread that builds the application's shared USB object and forms, then
' runs a message loop on Remote. The thread that calls COM_Thread_Start waits until COM_form_shown
' reads true before it returns. Every form created in COM_ThreadMethod therefore belongs to the
' new thread and must be used from it.
Imports System.Threading

Module COM_Thread
    Public threadA As Thread

    Sub COM_Thread_Start()
        threadA = New Thread(New ThreadStart(AddressOf COM_ThreadMethod))
        threadA.SetApartmentState(ApartmentState.STA)   ' To support OLEDrop
        threadA.IsBackground = True
        threadA.Name = "AZ991_COM_Thread"
        threadA.Start()                                 ' Thread start
        ' Polls the shared flag with no sleep or timeout, so the caller stays blocked until that
        ' flag is set.
        Do While True
            If COM_form_shown Then Exit Do
        Loop
    End Sub

    Private Sub COM_ThreadMethod()
        airUSB = New USBComm
        frmMemConfig = New frmMemoryConfiguration
        AF200File = New formAF200File
        Check_Sum = New formCheck_Sum
        D_File = New formD_File
        DEV_FUNC = New formDEV_FUNC
        File = New formFile
        Remote = New formRemote
        frmFind = New formFind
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
        frmTreeView.RootAdd("SD Card")      'modeless で初期表示せず。add:1.02.0033
        ' Remote and the tree view both start minimized, so Application.Run opens Remote
        ' minimized.
        Remote.WindowState = FormWindowState.Minimized
        frmTreeView.WindowState = FormWindowState.Minimized
        ' Blocks this thread in Remote's message loop until Remote closes, and only then
        ' continues.
        Application.Run(Remote)             ' 子ウィンドウの更新を有効にする(スレッドで運用されるため)
        GC.KeepAlive(threadA)
    End Sub
End Module
