' Exposes a COM-creatable class that builds a separate application domain, creates an object
' inside it and forwards its public calls to that object. The constructor reads an install
' directory from the registry, creates an AppDomain rooted there with that directory's
' configuration file, and stores a cross-domain proxy in az_cls. Each public method passes its
' arguments to the member of the same name on the proxy and returns that member's result. The one
' exception is GetInfo(12), which is answered locally. Dispose stops the remote object's thread,
' drops the proxy and unloads the domain, after which no forwarding call has an object to reach.
Option Strict Off
Option Explicit On
Imports System.Security.Permissions
Imports Microsoft.Win32

''' <summary>
''' ComClass together with the three constants gives COM clients a fixed class, interface and events
''' identity. IDisposable lets a client release the secondary domain without waiting for the
''' runtime.
''' </summary>
<ComClass(remote_class12.ClassId, remote_class12.InterfaceId, remote_class12.EventsID)> Public Class remote_class12
	Implements IDisposable
	
#Region "COM GUIDs"
	' These  GUIDs provide the COM identity for this class 
	' and its COM interfaces. If you change them, existing 
	' clients will no longer be able to access the class.
	Public Const ClassId As String = "F8B503F2-4FE9-4F43-8160-5504AD4746A0"
	Public Const InterfaceId As String = "ECF62F47-5444-4E74-8A0C-BF479E3DA442"
	Public Const EventsID As String = "A532BCC4-DF9E-444D-80FE-1DA50E8B32E3"
#End Region

    ' A creatable COM class must have a Public Sub New() 
    ' with no parameters, otherwise, the class will not be 
    ' registered in the COM registry and cannot be created 
    ' via CreateObject.
	
	Protected disposed As Boolean = False
	
    ''' <summary>
    ''' Settings used to create the domain. They are held until Dispose clears them.
    ''' </summary>
    Private setup As AppDomainSetup
    ''' <summary>
    ''' Secondary domain that hosts the remote object. Unloading it in Dispose releases what was
    ''' loaded into it.
    ''' </summary>
    Private domain As AppDomain
    ''' <summary>
    ''' Proxy to the object created inside domain. It is Nothing if creation failed or after
    ''' Dispose, and every forwarding method below dereferences it without a check.
    ''' </summary>
    Private az_cls As airConnect.remote_class11

    ' サブアプリケーション作成
    Private Sub Class_Init() ' 追加

        Dim path As String
        Try
            ' If the key is missing, GetValue returns Nothing and ToString throws, so the catch
            ' falls back to an empty path. A missing value under an existing key yields the empty
            ' default directly.
            path = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\SYVAREL\airConnect\Basic", "ExePath", "").ToString()
        Catch ex As Exception
            path = ""
        End Try

        'ドメインに設定を追加
        Try
            setup = New AppDomainSetup()
            ' Assembly probing in the new domain starts from this directory, so the remote
            ' assembly must be resolvable there.
            setup.ApplicationBase = path
            setup.ApplicationName = "airConnect"
            ' For example, a path of C:\Tools gives C:\Tools\airConnect.exe.config, while an empty
            ' path gives just \airConnect.exe.config.
            setup.ConfigurationFile = path & "\airConnect.exe.config"
            ' Creates the domain named "exec", passing Nothing for evidence.
            domain = AppDomain.CreateDomain("exec", Nothing, setup)
        Catch ex As Exception
            ' Errors are shown in a message box and not rethrown, so the constructor still
            ' completes and the COM client receives an object.
            MsgBox("domain : " & ex.Message)
        End Try

        '別のアプリケーションドメインにオブジェクト作成
        Try
            ' Loads the named strong-named assembly into the new domain and returns a proxy to the
            ' created instance. If domain is Nothing because creation failed, this call throws;
            ' the failure is reported below and az_cls stays Nothing.
            az_cls = CType( _
            domain.CreateInstanceAndUnwrap( _
            "airConnect, Version=6.0.0.0, Culture=neutral, PublicKeyToken=51aea55c4b13a883", _
            "airConnect.remote_class11"), _
            airConnect.remote_class11)
        Catch ex As Exception
            MsgBox("object : " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' A parameterless constructor is needed for COM creation. All setup is delegated to
    ''' Class_Init, so failures surface only as message boxes.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Init() ' 追加
    End Sub
	
	Private Sub Class_Term() ' 追加
		az_cls = Nothing
	End Sub
	
    ' COM objects should implement the Idisposable interface to 
    ' allow users of the object to explicitly release the resources 
    ' held by the object. When a COM object's reference count goes 
    ' to zero, or when an exception occurs during activation, the 
    ' runtime will attempt to call one of the following Dispose 
    ' methods automatically.

    ' If the user calls the pubic Dispose method, then use that as 
    ' the point to inform the garbage collector not to fire the finalizer.
    Public _
    Overloads Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
	
    ' If the runtime calls the protected Dispose method with 
    ' disposing set to true, then clean up all of the resources 
    ' held by the object.
    Protected Overridable _
    Overloads Sub Dispose(ByVal disposing As Boolean)

        ' The flag makes repeated Dispose calls do nothing, so thread_abort and Unload run at most
        ' once.
        If Not Me.disposed Then
            ' With disposing False only the flag is set below; the remote object and domain are
            ' left untouched.
            If disposing Then
				
				' Asks the remote object to stop its thread while the proxy is still usable,
				' before the reference is dropped and its domain unloaded.
				If az_cls IsNot Nothing Then az_cls.thread_abort()
				
                ' Dispose all managed resources.
                az_cls = Nothing
				
				'ドメインのアンロード
				Try
					setup = Nothing
					' Unloads the domain and everything loaded into it. If domain is Nothing,
					' Unload throws and the message box below reports it instead of propagating
					' the error.
					AppDomain.Unload(domain)
					domain = Nothing
				Catch ex As Exception
					MsgBox("unload : " & ex.Message)
				End Try
				
            End If
        End If
        ' Set whether or not disposing was True, so a call with False also prevents any later
        ' cleanup.
        Me.disposed = True
    End Sub

	''' <summary>
	''' This is the forwarding pattern the rest of the class repeats: call the same-named proxy
	''' member and return its value. Exceptions raised on the remote side pass through unhandled to
	''' the COM caller.
	''' </summary>
	Public Function GetAppText() As String
		GetAppText = az_cls.GetAppText
	End Function
	
	Public Sub SetAppText(ByVal str As String)
		Call az_cls.SetAppText(str)
	End Sub
	
	''' <summary>
	''' Number 12 is answered in this domain and describes this COM assembly, not the remote one.
	''' Every other number is forwarded.
	''' </summary>
	Public Function GetInfo(ByVal No As Integer) As String
		If No = 12 Then
			Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
			Dim aname As System.Reflection.AssemblyName = asm.GetName()
			Dim buf As String = ""
			' Each line is label, tab, "= ", value, a trailing space and CRLF. Short labels such
			' as Name and Version get two tabs to line up their values.
			buf = buf & "Location" & vbTab & "= " & asm.Location & " " & vbCrLf
			buf = buf & "Name" & vbTab & vbTab & "= " & aname.Name & " " & vbCrLf
			buf = buf & "FullName" & vbTab & "= " & aname.FullName & " " & vbCrLf
			buf = buf & "Version" & vbTab & vbTab & "= " & aname.Version.Major.ToString() & "." & _
				aname.Version.Minor.ToString() & "." & _
				aname.Version.Build.ToString() & "." & _
				aname.Version.Revision.ToString() & " " & vbCrLf
			' Reports the process's current directory, which need not match the registry path used
			' for the domain.
			buf = buf & "CurrentDir" & vbTab & "= " & System.IO.Directory.GetCurrentDirectory() & vbCrLf
			
			Dim path As String
			Try
				' Uses the same lookup and empty fallback as Class_Init, but reads the registry
				' afresh. The report therefore shows the current value, not the one the domain was
				' built with.
				path = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\SYVAREL\airConnect\Basic", "ExePath", "").ToString()
			Catch ex As Exception
				path = ""
			End Try
			' The final ExePath line has no trailing CRLF, unlike the lines above.
			buf = buf & "ExePath" & vbTab & vbTab & "= " & path
			GetInfo = buf
		Else
			' Any number other than 12 is forwarded unchanged, with no range check here.
			GetInfo = az_cls.GetInfo((No))
		End If
	End Function
	
	Public Function check_ysm() As Boolean
		check_ysm = az_cls.check_ysm
	End Function
	
	''' <summary>
	''' ByRef arguments cross the domain boundary through remoting, which copies the value back
	''' after the call. The caller therefore sees whatever the remote method assigned to sum.
	''' </summary>
	Public Function request_sum(ByRef sum As Integer) As Boolean
		request_sum = az_cls.request_sum(sum)
	End Function
	
	Public Function buffer_clear() As Boolean
		buffer_clear = az_cls.buffer_clear
	End Function
	
	''' <summary>
	''' START_ members are separate remote members from their plain counterparts. This class neither
	''' orders nor tracks calls between the two forms.
	''' </summary>
	Public Function START_buffer_clear() As Boolean
		START_buffer_clear = az_cls.START_buffer_clear
	End Function
	
	''' <summary>
	''' The data string is passed as is; no path or format check happens on this side.
	''' </summary>
	Public Function file_load(ByVal data As String) As Boolean
		file_load = az_cls.file_load(data)
	End Function
	
	Public Function file_purge(ByVal data As String) As Boolean
		file_purge = az_cls.file_purge(data)
	End Function
	
	Public Function START_file_purge(ByVal data As String) As Boolean
		START_file_purge = az_cls.START_file_purge(data)
	End Function
	
	Public Function file_select(ByVal data As String) As Boolean
		file_select = az_cls.file_select(data)
	End Function
	
	Public Function file_all_purge() As Boolean
		file_all_purge = az_cls.file_all_purge
	End Function
	
	Public Function file_download(ByVal data As String) As Boolean
		file_download = az_cls.file_download(data)
	End Function
	
	Public Function START_file_download(ByVal data As String) As Boolean
		START_file_download = az_cls.START_file_download(data)
	End Function
	
	Public Function file_upload(ByVal data As String) As Boolean
		file_upload = az_cls.file_upload(data)
	End Function
	
	Public Function dosfile_download(ByVal data As String) As Boolean
		dosfile_download = az_cls.dosfile_download(data)
	End Function
	
	Public Function START_dosfile_download(ByVal data As String) As Boolean
		START_dosfile_download = az_cls.START_dosfile_download(data)
	End Function
	
	Public Function dosfile_upload(ByVal data As String) As Boolean
		dosfile_upload = az_cls.dosfile_upload(data)
	End Function
	
	Public Function control_module_download(ByVal data As String) As Boolean
		control_module_download = az_cls.control_module_download(data)
	End Function
	
	Public Function parameter_download(ByVal data As String) As Boolean
		parameter_download = az_cls.parameter_download(data)
	End Function
	
	Public Function parameter_upload(ByVal data As String) As Boolean
		parameter_upload = az_cls.parameter_upload(data)
	End Function
	
	Public Function device_erase() As Boolean
		device_erase = az_cls.device_erase
	End Function
	
	Public Function START_device_erase() As Boolean
		START_device_erase = az_cls.START_device_erase
	End Function
	
	''' <summary>
	''' Like request_sum, read and epr, sum is copied back from the remote call into the caller's
	''' variable.
	''' </summary>
	Public Function program(ByRef sum As Integer) As Boolean
		program = az_cls.program(sum)
	End Function
	
	Public Function START_program() As Boolean
		START_program = az_cls.START_program
	End Function
	
	Public Function read(ByRef sum As Integer) As Boolean
		read = az_cls.read(sum)
	End Function
	
	Public Function START_read() As Boolean
		START_read = az_cls.START_read
	End Function
	
	Public Function epr(ByRef sum As Integer) As Boolean
		epr = az_cls.epr(sum)
	End Function
	
	Public Function START_epr() As Boolean
		START_epr = az_cls.START_epr
	End Function
	
	Public Function copy() As Boolean
		copy = az_cls.copy
	End Function
	
	Public Function START_copy() As Boolean
		START_copy = az_cls.START_copy
	End Function
	
	Public Function blank() As Boolean
		blank = az_cls.blank
	End Function
	
	Public Function START_blank() As Boolean
		START_blank = az_cls.START_blank
	End Function
	
	''' <summary>
	''' Connection parameters are forwarded unchecked. com_port travels as an Integer, whereas
	''' set_rs232c_parameter passes all its settings as strings.
	''' </summary>
	Public Function com_check(ByVal com_type As String, ByVal com_port As Integer, ByVal com_address As String) As Boolean
		com_check = az_cls.com_check(com_type, com_port, com_address)
	End Function
	
	Public Function set_rs232c_parameter(ByVal Baud As String, ByVal Bit As String, ByVal StopB As String, ByVal Parity As String) As Boolean
		set_rs232c_parameter = az_cls.set_rs232c_parameter(Baud, Bit, StopB, Parity)
	End Function
	
	Public Function display_type(ByVal data As String) As Boolean
		display_type = az_cls.display_type(data)
	End Function
	
	''' <summary>
	''' data is ByRef, so the text assigned remotely is marshaled back to the caller.
	''' </summary>
	Public Function status(ByRef data As String) As Boolean
		status = az_cls.status(data)
	End Function
	
	Public Function univ_cmd(ByVal cmd_file As String, ByVal res_file As String) As Boolean
		univ_cmd = az_cls.univ_cmd(cmd_file, res_file)
	End Function
	
	Public Function START_univ_cmd(ByVal cmd_file As String, ByVal res_file As String) As Boolean
		START_univ_cmd = az_cls.START_univ_cmd(cmd_file, res_file)
	End Function
	
	Public Function select_module(ByVal data As String) As Boolean
		select_module = az_cls.select_module(data)
	End Function
	
	Public Function START_select_module(ByVal data As String) As Boolean
		START_select_module = az_cls.START_select_module(data)
	End Function
	
	Public Function create_module(ByVal data As String) As Boolean
		create_module = az_cls.create_module(data)
	End Function
	
	Public Function delete_module(ByVal data As String) As Boolean
		delete_module = az_cls.delete_module(data)
	End Function
	
	Public Function copy_module(ByVal data As String) As Boolean
		copy_module = az_cls.copy_module(data)
	End Function
	
	Public Function ctrl_dosfile_download(ByVal data As String) As Boolean
		ctrl_dosfile_download = az_cls.ctrl_dosfile_download(data)
	End Function
	
	Public Function START_ctrl_dosfile_download(ByVal data As String) As Boolean
		START_ctrl_dosfile_download = az_cls.START_ctrl_dosfile_download(data)
	End Function
	
	Public Function ctrl_dosfile_upload(ByVal data As String) As Boolean
		ctrl_dosfile_upload = az_cls.ctrl_dosfile_upload(data)
	End Function
	
	Public Function ctrl_file_purge(ByVal data As String) As Boolean
		ctrl_file_purge = az_cls.ctrl_file_purge(data)
	End Function
	
	Public Function ctrl_file_all_purge() As Boolean
		ctrl_file_all_purge = az_cls.ctrl_file_all_purge
	End Function
	
	Public Function control_module_format() As Boolean
		control_module_format = az_cls.control_module_format
	End Function
	
	''' <summary>
	''' All three version values are ByRef outputs copied back after the remote call returns.
	''' </summary>
	Public Function get_ver(ByRef impress_ver As Integer, ByRef module_ver As Integer, ByRef soft_ver As Integer) As Boolean
		get_ver = az_cls.get_ver(impress_ver, module_ver, soft_ver)
	End Function
	
	''' <summary>
	''' The address string is forwarded unchanged to the remote member.
	''' </summary>
	Public Function comm_break(ByVal ip_address As String) As Boolean
		comm_break = az_cls.comm_break(ip_address)
	End Function
	
	Public Function folder_select(ByVal full_path As String) As Boolean
		folder_select = az_cls.folder_select(full_path)
	End Function
	
	Public Function folder_create(ByVal full_path As String) As Boolean
		folder_create = az_cls.folder_create(full_path)
	End Function
	
	Public Function folder_delete(ByVal full_path As String) As Boolean
		folder_delete = az_cls.folder_delete(full_path)
	End Function
	
	Public Function folder_copy(ByVal full_path1 As String, ByVal full_path2 As String) As Boolean
		folder_copy = az_cls.folder_copy(full_path1, full_path2)
	End Function
	
	Public Function file_fullpath_download(ByVal pc_path As String, ByVal file_path As String) As Boolean
		file_fullpath_download = az_cls.file_fullpath_download(pc_path, file_path)
	End Function
	
	Public Function file_fullpath_upload(ByVal pc_path As String, ByVal file_path As String) As Boolean
		file_fullpath_upload = az_cls.file_fullpath_upload(pc_path, file_path)
	End Function
	
	Public Function file_fullpath_purge(ByVal full_path As String) As Boolean
		file_fullpath_purge = az_cls.file_fullpath_purge(full_path)
	End Function
	
	Public Function file_fullpath_all_purge(ByVal full_path As String) As Boolean
		file_fullpath_all_purge = az_cls.file_fullpath_all_purge(full_path)
	End Function
	
	''' <summary>
	''' Both path and index travel as strings; nothing here converts or validates ysv_index.
	''' </summary>
	Public Function ysv_exec(ByVal full_path As String, ByVal ysv_index As String) As Boolean
		ysv_exec = az_cls.ysv_exec(full_path, ysv_index)
	End Function
	
	Public Function ysv_check(ByVal full_path As String, ByVal ysv_index As String) As Boolean
		ysv_check = az_cls.ysv_check(full_path, ysv_index)
	End Function
	
	Public Function ysv_break() As Boolean
		ysv_break = az_cls.ysv_break
	End Function
	
	''' <summary>
	''' The parameter named status shadows this class's status method inside this body. It only
	''' carries the remote result back.
	''' </summary>
	Public Function ysv_status(ByRef status As String) As Boolean
		ysv_status = az_cls.ysv_status(status)
	End Function
	
	Public Function led_disp1(ByVal data As String) As Boolean
		led_disp1 = az_cls.led_disp1(data)
	End Function
	
	Public Function led_disp2(ByVal data As String) As Boolean
		led_disp2 = az_cls.led_disp2(data)
	End Function
	
	Public Function program_count(ByRef count As String) As Boolean
		program_count = az_cls.program_count(count)
	End Function
	
	Public Function ether_close() As Boolean
		ether_close = az_cls.ether_close
	End Function
	
	Public Function com_check2() As Boolean
		com_check2 = az_cls.com_check2
	End Function
	
	''' <summary>
	''' f_list receives the listing assigned remotely; folder_name is passed through unchanged.
	''' </summary>
	Public Function folder_info(ByVal folder_name As String, ByRef f_list As String) As Boolean
		folder_info = az_cls.folder_info(folder_name, f_list)
	End Function
	
	Public Function power_check() As Boolean
		power_check = az_cls.power_check
	End Function
	
	Public Function ysv_start_chk() As Boolean
		ysv_start_chk = az_cls.ysv_start_chk
	End Function
	
	Public Function ysv_end_chk() As Boolean
		ysv_end_chk = az_cls.ysv_end_chk
	End Function
	
	''' <summary>
	''' Works like folder_info, with an extra search name; f_list is copied back after the call.
	''' </summary>
	Public Function folder_file_get(ByVal search_place As String, ByVal search_name As String, ByRef f_list As String) As Boolean
		folder_file_get = az_cls.folder_file_get(search_place, search_name, f_list)
	End Function
	
	Public Function select_module2(ByVal module_name As String) As Boolean
		select_module2 = az_cls.select_module2(module_name)
	End Function
	
	Public Function select_status(ByRef data As String) As Boolean
		select_status = az_cls.select_status(data)
	End Function
	
	Public Function dos_area_get(ByRef size As String) As Boolean
		dos_area_get = az_cls.dos_area_get(size)
	End Function
	
	''' <summary>
	''' Format_Mode is passed as an Integer with no range check here.
	''' </summary>
	Public Function control_module_format2(ByVal Format_Mode As Integer) As Boolean
		control_module_format2 = az_cls.control_module_format2(Format_Mode)
	End Function
	
	''' <summary>
	''' arg1 and arg2 are ByRef, so their values go in and the remote side's values come back.
	''' </summary>
	Public Function univ_cmd2(ByVal cmd_file As String, ByVal res_file As String, ByRef arg1 As String, ByRef arg2 As String) As Boolean
		univ_cmd2 = az_cls.univ_cmd2(cmd_file, res_file, arg1, arg2)
	End Function
	
	Public Function END_status(ByRef data As String) As Boolean
		END_status = az_cls.END_status(data)
	End Function
	
	''' <summary>
	''' All three arguments are ByRef outputs filled by the remote side.
	''' </summary>
	Public Function univ_cmd2_status(ByRef data As String, ByRef arg1 As String, ByRef arg2 As String) As Boolean
		univ_cmd2_status = az_cls.univ_cmd2_status(data, arg1, arg2)
	End Function
	
	Public Function new_univ_cmd(ByVal cmd_file As String, ByVal res_file As String) As Boolean
		new_univ_cmd = az_cls.new_univ_cmd(cmd_file, res_file)
	End Function
	
	Public Function YIM_folder_load(ByVal folderpath As String) As Boolean
		YIM_folder_load = az_cls.YIM_folder_load(folderpath)
	End Function
	
	Public Function YIM_folder_save(ByVal foldername As String, ByVal savepath As String) As Boolean
		YIM_folder_save = az_cls.YIM_folder_save(foldername, savepath)
	End Function
	
	Public Function add_licence(ByVal filepath As String) As Boolean
		add_licence = az_cls.add_licence(filepath)
	End Function
	
	Public Function read_licence(ByRef licence As String) As Boolean
		read_licence = az_cls.read_licence(licence)
	End Function
	
	''' <summary>
	''' Five ByRef strings are each copied back from the remote call into the caller's variables.
	''' </summary>
	Public Function get_currentyim_info(ByRef cm_name As String, ByRef cm_ver As String, ByRef mp_name As String, ByRef prm_ver As String, ByRef current_file As String) As Boolean
		get_currentyim_info = az_cls.get_currentyim_info(cm_name, cm_ver, mp_name, prm_ver, current_file)
	End Function
	
	Public Function get_cf_serial(ByRef serial_no As String) As Boolean
		get_cf_serial = az_cls.get_cf_serial(serial_no)
	End Function
	
	Public Function set_programmer_time(ByVal programmer_time As String) As Boolean
		set_programmer_time = az_cls.set_programmer_time(programmer_time)
	End Function
	
	''' <summary>
	''' The Integer is forwarded as is; its meaning is defined by the remote member.
	''' </summary>
	Public Function set_log_parameter(ByVal lngdata As Integer) As Boolean
		set_log_parameter = az_cls.set_log_parameter(lngdata)
	End Function
	
	Public Function logfile_upload(ByVal filepath As String) As Boolean
		logfile_upload = az_cls.logfile_upload(filepath)
	End Function
	
	Public Function logfile_allupload(ByVal filepath As String) As Boolean
		logfile_allupload = az_cls.logfile_allupload(filepath)
	End Function
	
	Public Function logfile_purge(ByVal logfile As String) As Boolean
		logfile_purge = az_cls.logfile_purge(logfile)
	End Function
	
	Public Function logfile_allpurge() As Boolean
		logfile_allpurge = az_cls.logfile_allpurge
	End Function
	
	Public Function get_hard_serial(ByRef serial_no As String) As Boolean
		get_hard_serial = az_cls.get_hard_serial(serial_no)
	End Function
	
	Public Function set_wlan_setting(ByVal strfile As String) As Boolean
		set_wlan_setting = az_cls.set_wlan_setting(strfile)
	End Function
	
	''' <summary>
	''' The last forwarding member. As with the others, it reaches the remote object only if the
	''' constructor succeeded and Dispose has not run.
	''' </summary>
	Public Function batch_download(ByVal strfolder As String) As Boolean
		batch_download = az_cls.batch_download(strfolder)
	End Function
	
End Class
