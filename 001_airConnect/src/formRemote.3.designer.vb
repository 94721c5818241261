Partial Class formRemote
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Command11 = New System.Windows.Forms.Button
		Me.cmdSystemTime = New System.Windows.Forms.Button
		Me.Command8 = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me.Timer3 = New System.Windows.Forms.Timer(components)
		Me.Timer2 = New System.Windows.Forms.Timer(components)
		Me.Timer1 = New System.Windows.Forms.Timer(components)
		Me.SSTab1 = New System.Windows.Forms.TabControl
		Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
		Me.frameFunctionTimeout = New System.Windows.Forms.GroupBox
		Me.Command7 = New System.Windows.Forms.Button
		Me.frameInterfaceSelect = New System.Windows.Forms.GroupBox
		Me.CommIF2 = New System.Windows.Forms.RadioButton
		Me.CommIF3 = New System.Windows.Forms.RadioButton
		Me.Frame16 = New System.Windows.Forms.GroupBox
		Me.lblMemo = New System.Windows.Forms.Label
		Me.txtMemo_Text = New System.Windows.Forms.TextBox
		Me.cmbAddress = New System.Windows.Forms.ComboBox
		Me.Port = New System.Windows.Forms.TextBox
		Me.Label51 = New System.Windows.Forms.Label
		Me.Label52 = New System.Windows.Forms.Label
		Me.Comm_Test = New System.Windows.Forms.Button
		Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
		Me.GroupBox3_hihyouzi = New System.Windows.Forms.GroupBox
		Me.TVcc = New System.Windows.Forms.TextBox
		Me.Frame11 = New System.Windows.Forms.GroupBox
		Me.CSI_Baud = New System.Windows.Forms.ComboBox
		Me.UART_Baud = New System.Windows.Forms.ComboBox
		Me.Frame12 = New System.Windows.Forms.GroupBox
		Me._FUNC_D1_1 = New System.Windows.Forms.RadioButton
		Me._FUNC_D1_0 = New System.Windows.Forms.RadioButton
		Me._Label25_3 = New System.Windows.Forms.Label
		Me._Label25_2 = New System.Windows.Forms.Label
		Me.WDT = New System.Windows.Forms.TextBox
		Me._Label25_0 = New System.Windows.Forms.Label
		Me.MCU_Freq = New System.Windows.Forms.TextBox
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label26 = New System.Windows.Forms.Label
		Me.frameCAN_Interface = New System.Windows.Forms.GroupBox
		Me.txtCAN_air_CanId = New System.Windows.Forms.TextBox
		Me.txtCAN_Target_CanId = New System.Windows.Forms.TextBox
		Me.frameCAN_airIDFormat = New System.Windows.Forms.GroupBox
		Me.radCAN_air_CanIdFormat_EXT = New System.Windows.Forms.RadioButton
		Me.radCAN_air_CanIdFormat_Normal = New System.Windows.Forms.RadioButton
		Me.frameCAN_TargetIDFormat = New System.Windows.Forms.GroupBox
		Me.radCAN_Target_CanIdFormat_EXT = New System.Windows.Forms.RadioButton
		Me.radCAN_Target_CanIdFormat_Normal = New System.Windows.Forms.RadioButton
		Me.cmbCAN_Baudrate = New System.Windows.Forms.ComboBox
		Me.lblCAN_air_CanId = New System.Windows.Forms.Label
		Me.lblCAN_airIDFormat = New System.Windows.Forms.Label
		Me.lblCAN_Target_CanId = New System.Windows.Forms.Label
		Me.lblCAN_TargetIDFormat = New System.Windows.Forms.Label
		Me.lblCAN_Baudrate = New System.Windows.Forms.Label
		Me.frameKLine_Interface = New System.Windows.Forms.GroupBox
		Me.cmbKLine_Baudrate = New System.Windows.Forms.ComboBox
		Me.lblKLine_Baudrate = New System.Windows.Forms.Label
		Me.frameVBAT_Threshold = New System.Windows.Forms.GroupBox
		Me.lblVBAT_Threshold1 = New System.Windows.Forms.Label
		Me.lblVBAT_Threshold2 = New System.Windows.Forms.Label
		Me.txtVBAT_Threshold = New System.Windows.Forms.TextBox
		Me.frameMemoryConfiguration = New System.Windows.Forms.GroupBox
		Me.cmdShowMemoryConfigurationWindow = New System.Windows.Forms.Button
		Me.frameSUMDisplay = New System.Windows.Forms.GroupBox
		Me.FUNC_93 = New System.Windows.Forms.Button
		Me.frameTargetActionCurrentFile = New System.Windows.Forms.GroupBox
		Me.C_File_TargetAction = New System.Windows.Forms.Label
		Me.cmdTargetActionCancelParameter = New System.Windows.Forms.Button
		Me.cmdTargetActionSetParameter = New System.Windows.Forms.Button
		Me.Frame5 = New System.Windows.Forms.GroupBox
		Me.SUM_MODE = New System.Windows.Forms.ComboBox
		Me.copy = New System.Windows.Forms.Button
		Me.Label60 = New System.Windows.Forms.Label
		Me.epr = New System.Windows.Forms.Button
		Me.read = New System.Windows.Forms.Button
		Me.program = New System.Windows.Forms.Button
		Me.blank = New System.Windows.Forms.Button
		Me.erase_Renamed = New System.Windows.Forms.Button
		Me.Verify_MODE = New System.Windows.Forms.ComboBox
		Me.Frame6 = New System.Windows.Forms.GroupBox
		Me.F_F0_L = New System.Windows.Forms.TextBox
		Me.F_F0_F = New System.Windows.Forms.TextBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label66 = New System.Windows.Forms.Label
		Me.Line4 = New System.Windows.Forms.Label
		Me.Line2 = New System.Windows.Forms.Label
		Me.Line1 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage
		Me.cmdSpecificParameterCancelParameter = New System.Windows.Forms.Button
		Me.cmdSpecificParameterSetParameter = New System.Windows.Forms.Button
		Me.Label49 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Frame14 = New System.Windows.Forms.GroupBox
		Me._FUNC8_1_143 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_142 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_141 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_140 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_139 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_138 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_137 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_136 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_135 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_134 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_133 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_132 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_131 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_130 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_129 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_128 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_127 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_126 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_125 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_124 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_123 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_122 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_121 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_120 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_119 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_118 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_117 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_116 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_115 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_114 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_113 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_112 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_111 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_110 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_109 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_108 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_107 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_106 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_105 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_104 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_103 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_102 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_101 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_100 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_99 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_98 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_97 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_96 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_95 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_94 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_93 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_92 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_91 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_90 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_89 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_88 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_87 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_86 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_85 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_84 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_83 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_82 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_81 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_80 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_79 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_78 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_77 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_76 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_75 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_74 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_73 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_72 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_71 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_70 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_69 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_68 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_67 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_66 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_65 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_64 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_48 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_49 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_50 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_51 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_52 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_53 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_54 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_55 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_56 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_57 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_58 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_59 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_60 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_61 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_62 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_63 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_32 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_33 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_34 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_35 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_36 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_37 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_38 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_39 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_40 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_41 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_42 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_43 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_44 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_45 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_46 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_47 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_16 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_17 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_18 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_19 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_20 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_21 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_22 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_23 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_24 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_25 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_26 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_27 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_28 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_29 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_30 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_31 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_0 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_1 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_2 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_3 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_4 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_5 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_6 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_7 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_8 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_9 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_10 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_11 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_12 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_13 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_14 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_15 = New System.Windows.Forms.TextBox
		Me._FUNC8_1_CHR_8 = New System.Windows.Forms.Label
		Me._FUNC8_1_CHR_7 = New System.Windows.Forms.Label
		Me._FUNC8_1_CHR_6 = New System.Windows.Forms.Label
		Me._FUNC8_1_CHR_5 = New System.Windows.Forms.Label
		Me._Label43_4 = New System.Windows.Forms.Label
		Me._Label43_3 = New System.Windows.Forms.Label
		Me._Label43_2 = New System.Windows.Forms.Label
		Me._Label43_1 = New System.Windows.Forms.Label
		Me._FUNC8_1_CHR_4 = New System.Windows.Forms.Label
		Me._FUNC8_1_CHR_3 = New System.Windows.Forms.Label
		Me._FUNC8_1_CHR_2 = New System.Windows.Forms.Label
		Me._FUNC8_1_CHR_1 = New System.Windows.Forms.Label
		Me._FUNC8_1_CHR_0 = New System.Windows.Forms.Label
		Me._Label43_0 = New System.Windows.Forms.Label
		Me.Label42 = New System.Windows.Forms.Label
		Me.Label41 = New System.Windows.Forms.Label
		Me.Label40 = New System.Windows.Forms.Label
		Me.Label39 = New System.Windows.Forms.Label
		Me._Label28_14 = New System.Windows.Forms.Label
		Me._Label28_13 = New System.Windows.Forms.Label
		Me._Label28_12 = New System.Windows.Forms.Label
		Me._Label28_11 = New System.Windows.Forms.Label
		Me._Label28_10 = New System.Windows.Forms.Label
		Me._Label28_9 = New System.Windows.Forms.Label
		Me._Label28_8 = New System.Windows.Forms.Label
		Me._Label28_7 = New System.Windows.Forms.Label
		Me._Label28_6 = New System.Windows.Forms.Label
		Me._Label28_5 = New System.Windows.Forms.Label
		Me._Label28_4 = New System.Windows.Forms.Label
		Me._Label28_3 = New System.Windows.Forms.Label
		Me._Label28_2 = New System.Windows.Forms.Label
		Me._Label28_1 = New System.Windows.Forms.Label
		Me._Label28_0 = New System.Windows.Forms.Label
		Me._Label28_15 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage
		Me.cmdGetHardVersion = New System.Windows.Forms.Button
		Me.cmdSetHardVersion = New System.Windows.Forms.Button
		Me.cmdSetSDSerial = New System.Windows.Forms.Button
		Me.cm_format = New System.Windows.Forms.Button
		Me.cmdFIRM_Update = New System.Windows.Forms.Button
		Me.cmdLogSetting = New System.Windows.Forms.Button
		Me.cmdTime = New System.Windows.Forms.Button
		Me.cmdSetHardSerial = New System.Windows.Forms.Button
		Me.cmdWLAN_ShowWlanSettingWindow = New System.Windows.Forms.Button
		Me.frameInfo_SerialNumber = New System.Windows.Forms.GroupBox
		Me.frameInfo_HardSerialNo = New System.Windows.Forms.GroupBox
		Me.lblInfo_HardSerialNo = New System.Windows.Forms.Label
		Me.Frame18 = New System.Windows.Forms.GroupBox
		Me.lblLicence = New System.Windows.Forms.Label
		Me.Frame25 = New System.Windows.Forms.GroupBox
		Me.Label29 = New System.Windows.Forms.Label
		Me.Label27 = New System.Windows.Forms.Label
		Me.Label57 = New System.Windows.Forms.Label
		Me.Label58 = New System.Windows.Forms.Label
		Me.Label59 = New System.Windows.Forms.Label
		Me.Label54 = New System.Windows.Forms.Label
		Me.Label55 = New System.Windows.Forms.Label
		Me.Label56 = New System.Windows.Forms.Label
		Me.Frame27 = New System.Windows.Forms.GroupBox
		Me.file_purge = New System.Windows.Forms.Button
		Me.Frame29 = New System.Windows.Forms.GroupBox
		Me.R_list = New System.Windows.Forms.ListBox
		Me.Frame28 = New System.Windows.Forms.GroupBox
		Me.M_list = New System.Windows.Forms.ListBox
		Me.R_all_del = New System.Windows.Forms.Button
		Me.R_purge = New System.Windows.Forms.Button
		Me.M_copy = New System.Windows.Forms.Button
		Me.M_delete = New System.Windows.Forms.Button
		Me.Frame19 = New System.Windows.Forms.GroupBox
		Me.txtLicence = New System.Windows.Forms.TextBox
		Me.M_create = New System.Windows.Forms.Button
		Me.M_exchange = New System.Windows.Forms.Button
		Me.Label3 = New System.Windows.Forms.Label
		Me.Frame17 = New System.Windows.Forms.GroupBox
		Me.lstLicence = New System.Windows.Forms.ListView
		Me.lstLicenseLicense = New System.Windows.Forms.ColumnHeader
		Me.lstLicenseSerial = New System.Windows.Forms.ColumnHeader
		Me.cmdAddLicence = New System.Windows.Forms.Button
		Me.cmdSaveLicence = New System.Windows.Forms.Button
		Me.cmdReadLicence = New System.Windows.Forms.Button
		Me._SSTab1_TabPage4 = New System.Windows.Forms.TabPage
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.C_file = New System.Windows.Forms.Label
		Me.Frame30 = New System.Windows.Forms.GroupBox
		Me.pctYIM = New System.Windows.Forms.PictureBox
		Me._Command14_0 = New System.Windows.Forms.Button
		Me._Command14_5 = New System.Windows.Forms.Button
		Me._Command14_4 = New System.Windows.Forms.Button
		Me._Command14_3 = New System.Windows.Forms.Button
		Me._Command14_2 = New System.Windows.Forms.Button
		Me._Command14_1 = New System.Windows.Forms.Button
		Me.Frame23 = New System.Windows.Forms.GroupBox
		Me.file_save = New System.Windows.Forms.Button
		Me.file_load = New System.Windows.Forms.Button
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.PC_file = New System.Windows.Forms.ListBox
		Me.cmdFileOperationCancelParameter = New System.Windows.Forms.Button
		Me.cmdFileOperationSetParameter = New System.Windows.Forms.Button
		Me.frameFileUpload = New System.Windows.Forms.GroupBox
		Me.pctUpload = New System.Windows.Forms.PictureBox
		Me.Command5 = New System.Windows.Forms.Button
		Me.Command10 = New System.Windows.Forms.Button
		Me.FUNC_42 = New System.Windows.Forms.Button
		Me.FUNC_62 = New System.Windows.Forms.Button
		Me.oFormat = New System.Windows.Forms.ComboBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.frameBatch = New System.Windows.Forms.GroupBox
		Me.cmdBatch_Download = New System.Windows.Forms.Button
		Me.pctBatch = New System.Windows.Forms.PictureBox
		Me.frameFileDownload = New System.Windows.Forms.GroupBox
		Me.FUNC_2 = New System.Windows.Forms.Button
		Me.pctDownload = New System.Windows.Forms.PictureBox
		Me.chkAutoClearBuffer = New System.Windows.Forms.CheckBox
		Me.Command6 = New System.Windows.Forms.Button
		Me.Command4 = New System.Windows.Forms.Button
		Me.FUNC_61 = New System.Windows.Forms.Button
		Me.FUNC_41 = New System.Windows.Forms.Button
		Me.frameFilePurge = New System.Windows.Forms.GroupBox
		Me._Command13_1 = New System.Windows.Forms.Button
		Me.pctPurge = New System.Windows.Forms.PictureBox
		Me._Command13_0 = New System.Windows.Forms.Button
		Me.frmLog = New System.Windows.Forms.GroupBox
		Me.pctActionLog = New System.Windows.Forms.PictureBox
		Me.cmdPurgeAllLog = New System.Windows.Forms.Button
		Me.cmdPurgeLog = New System.Windows.Forms.Button
		Me.cmdSaveAllLog = New System.Windows.Forms.Button
		Me.cmdSaveLog = New System.Windows.Forms.Button
		Me.Timer4 = New System.Windows.Forms.Timer(components)
		Me.comm_break = New System.Windows.Forms.Button
		Me.Label4 = New System.Windows.Forms.Label
		Me.C_module = New System.Windows.Forms.Label
		Me.Label65 = New System.Windows.Forms.Label
		Me.MP_NM = New System.Windows.Forms.Label
		Me.P_NO_D = New System.Windows.Forms.Label
		Me.Label45 = New System.Windows.Forms.Label
		Me.CNT_CD = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.Command13 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(components)
		Me.Command14 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(components)
		Me.FUNC8_1_CHR = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.FUNC_D1 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
		Me.ImageList1 = New System.Windows.Forms.ImageList(components)
		Me.Timer5 = New System.Windows.Forms.Timer(components)
		Me.FUNC8_1 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
		Me.pctNetimpressAirLogo = New System.Windows.Forms.PictureBox
		Me.SSTab1.SuspendLayout()
		Me._SSTab1_TabPage0.SuspendLayout()
		Me.frameFunctionTimeout.SuspendLayout()
		Me.frameInterfaceSelect.SuspendLayout()
		Me.Frame16.SuspendLayout()
		Me._SSTab1_TabPage1.SuspendLayout()
		Me.GroupBox3_hihyouzi.SuspendLayout()
		Me.Frame11.SuspendLayout()
		Me.Frame12.SuspendLayout()
		Me.frameCAN_Interface.SuspendLayout()
		Me.frameCAN_airIDFormat.SuspendLayout()
		Me.frameCAN_TargetIDFormat.SuspendLayout()
		Me.frameKLine_Interface.SuspendLayout()
		Me.frameVBAT_Threshold.SuspendLayout()
		Me.frameMemoryConfiguration.SuspendLayout()
		Me.frameSUMDisplay.SuspendLayout()
		Me.frameTargetActionCurrentFile.SuspendLayout()
		Me.Frame5.SuspendLayout()
		Me.Frame6.SuspendLayout()
		Me._SSTab1_TabPage2.SuspendLayout()
		Me.Frame14.SuspendLayout()
		Me._SSTab1_TabPage3.SuspendLayout()
		Me.frameInfo_SerialNumber.SuspendLayout()
		Me.frameInfo_HardSerialNo.SuspendLayout()
		Me.Frame18.SuspendLayout()
		Me.Frame25.SuspendLayout()
		Me.Frame27.SuspendLayout()
		Me.Frame29.SuspendLayout()
		Me.Frame28.SuspendLayout()
		Me.Frame19.SuspendLayout()
		Me.Frame17.SuspendLayout()
		Me._SSTab1_TabPage4.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.Frame30.SuspendLayout()
		CType(Me.pctYIM, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame23.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.frameFileUpload.SuspendLayout()
		CType(Me.pctUpload, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.frameBatch.SuspendLayout()
		CType(Me.pctBatch, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.frameFileDownload.SuspendLayout()
		CType(Me.pctDownload, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.frameFilePurge.SuspendLayout()
		CType(Me.pctPurge, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.frmLog.SuspendLayout()
		CType(Me.pctActionLog, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Command13, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Command14, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.FUNC8_1_CHR, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.FUNC_D1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.FUNC8_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.pctNetimpressAirLogo, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Command11
		'
		Me.Command11.BackColor = System.Drawing.SystemColors.Control
		Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command11.Location = New System.Drawing.Point(644, 35)
		Me.Command11.Name = "Command11"
		Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command11.Size = New System.Drawing.Size(73, 23)
		Me.Command11.TabIndex = 501
		Me.Command11.TabStop = False
		Me.Command11.Text = "Univ_Cmd"
		Me.Command11.UseVisualStyleBackColor = False
		Me.Command11.Visible = False
		'
		'cmdSystemTime
		'
		Me.cmdSystemTime.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSystemTime.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSystemTime.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSystemTime.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSystemTime.Location = New System.Drawing.Point(644, 59)
		Me.cmdSystemTime.Name = "cmdSystemTime"
		Me.cmdSystemTime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSystemTime.Size = New System.Drawing.Size(73, 23)
		Me.cmdSystemTime.TabIndex = 503
		Me.cmdSystemTime.TabStop = False
		Me.cmdSystemTime.Text = "SystemTime"
		Me.cmdSystemTime.UseVisualStyleBackColor = False
		Me.cmdSystemTime.Visible = False
		'
		'Command8
		'
		Me.Command8.BackColor = System.Drawing.SystemColors.Control
		Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command8.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command8.Location = New System.Drawing.Point(439, 15)
		Me.Command8.Name = "Command8"
		Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command8.Size = New System.Drawing.Size(143, 62)
		Me.Command8.TabIndex = 500
		Me.Command8.Text = "Communication" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Check"
		Me.Command8.UseVisualStyleBackColor = False
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(723, 59)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(73, 23)
		Me.Command1.TabIndex = 504
		Me.Command1.Text = "10KEY"
		Me.Command1.UseVisualStyleBackColor = False
		Me.Command1.Visible = False
		'
		'Timer3
		'
		Me.Timer3.Interval = 10000
		'
		'Timer2
		'
		Me.Timer2.Interval = 5000
		'
		'Timer1
		'
		Me.Timer1.Interval = 1
		'
		'SSTab1
		'
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage4)
		Me.SSTab1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSTab1.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.SSTab1.ItemSize = New System.Drawing.Size(292, 18)
		Me.SSTab1.Location = New System.Drawing.Point(9, 85)
		Me.SSTab1.Multiline = True
		Me.SSTab1.Name = "SSTab1"
		Me.SSTab1.SelectedIndex = 4
		Me.SSTab1.Size = New System.Drawing.Size(883, 614)
		Me.SSTab1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
		Me.SSTab1.TabIndex = 0
		'
		'_SSTab1_TabPage0
		'
		Me._SSTab1_TabPage0.Controls.Add(Me.frameFunctionTimeout)
		Me._SSTab1_TabPage0.Controls.Add(Me.frameInterfaceSelect)
		Me._SSTab1_TabPage0.Controls.Add(Me.Frame16)
		Me._SSTab1_TabPage0.Controls.Add(Me.Comm_Test)
		Me._SSTab1_TabPage0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 40)
		Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
		Me._SSTab1_TabPage0.Size = New System.Drawing.Size(875, 570)
		Me._SSTab1_TabPage0.TabIndex = 0
		Me._SSTab1_TabPage0.Text = "Host Interface Configuration"
		'
		'frameFunctionTimeout
		'
		Me.frameFunctionTimeout.Controls.Add(Me.Command7)
		Me.frameFunctionTimeout.ForeColor = System.Drawing.Color.Blue
		Me.frameFunctionTimeout.Location = New System.Drawing.Point(22, 222)
		Me.frameFunctionTimeout.Name = "frameFunctionTimeout"
		Me.frameFunctionTimeout.Size = New System.Drawing.Size(175, 72)
		Me.frameFunctionTimeout.TabIndex = 12
		Me.frameFunctionTimeout.TabStop = False
		Me.frameFunctionTimeout.Text = "Function Time Out"
		'
		'Command7
		'
		Me.Command7.BackColor = System.Drawing.SystemColors.Control
		Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command7.Location = New System.Drawing.Point(18, 20)
		Me.Command7.Name = "Command7"
		Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command7.Size = New System.Drawing.Size(140, 38)
		Me.Command7.TabIndex = 11
		Me.Command7.Text = "Function Time Out"
		Me.Command7.UseVisualStyleBackColor = False
		'
		'frameInterfaceSelect
		'
		Me.frameInterfaceSelect.Controls.Add(Me.CommIF2)
		Me.frameInterfaceSelect.Controls.Add(Me.CommIF3)
		Me.frameInterfaceSelect.ForeColor = System.Drawing.Color.Blue
		Me.frameInterfaceSelect.Location = New System.Drawing.Point(22, 27)
		Me.frameInterfaceSelect.Name = "frameInterfaceSelect"
		Me.frameInterfaceSelect.Size = New System.Drawing.Size(175, 79)
		Me.frameInterfaceSelect.TabIndex = 2
		Me.frameInterfaceSelect.TabStop = False
		Me.frameInterfaceSelect.Text = "Interface Select"
		'
		'CommIF2
		'
		Me.CommIF2.AutoSize = True
		Me.CommIF2.BackColor = System.Drawing.SystemColors.Control
		Me.CommIF2.Checked = True
		Me.CommIF2.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommIF2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommIF2.Location = New System.Drawing.Point(6, 20)
		Me.CommIF2.Name = "CommIF2"
		Me.CommIF2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommIF2.Size = New System.Drawing.Size(59, 19)
		Me.CommIF2.TabIndex = 0
		Me.CommIF2.TabStop = True
		Me.CommIF2.Text = "WLAN"
		Me.CommIF2.UseVisualStyleBackColor = False
		'
		'CommIF3
		'
		Me.CommIF3.AutoSize = True
		Me.CommIF3.BackColor = System.Drawing.SystemColors.Control
		Me.CommIF3.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommIF3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommIF3.Location = New System.Drawing.Point(6, 47)
		Me.CommIF3.Name = "CommIF3"
		Me.CommIF3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommIF3.Size = New System.Drawing.Size(50, 19)
		Me.CommIF3.TabIndex = 1
		Me.CommIF3.Text = "USB"
		Me.CommIF3.UseVisualStyleBackColor = False
		'
		'Frame16
		'
		Me.Frame16.BackColor = System.Drawing.SystemColors.Control
		Me.Frame16.Controls.Add(Me.lblMemo)
		Me.Frame16.Controls.Add(Me.txtMemo_Text)
		Me.Frame16.Controls.Add(Me.cmbAddress)
		Me.Frame16.Controls.Add(Me.Port)
		Me.Frame16.Controls.Add(Me.Label51)
		Me.Frame16.Controls.Add(Me.Label52)
		Me.Frame16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame16.ForeColor = System.Drawing.Color.Blue
		Me.Frame16.Location = New System.Drawing.Point(22, 112)
		Me.Frame16.Name = "Frame16"
		Me.Frame16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame16.Size = New System.Drawing.Size(505, 104)
		Me.Frame16.TabIndex = 10
		Me.Frame16.TabStop = False
		Me.Frame16.Text = "WLAN"
		'
		'lblMemo
		'
		Me.lblMemo.AutoSize = True
		Me.lblMemo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMemo.Location = New System.Drawing.Point(253, 19)
		Me.lblMemo.Name = "lblMemo"
		Me.lblMemo.Size = New System.Drawing.Size(44, 16)
		Me.lblMemo.TabIndex = 9
		Me.lblMemo.Text = "Memo"
		'
		'txtMemo_Text
		'
		Me.txtMemo_Text.Location = New System.Drawing.Point(256, 41)
		Me.txtMemo_Text.Name = "txtMemo_Text"
		Me.txtMemo_Text.Size = New System.Drawing.Size(233, 22)
		Me.txtMemo_Text.TabIndex = 5
		'
		'cmbAddress
		'
		Me.cmbAddress.BackColor = System.Drawing.SystemColors.Window
		Me.cmbAddress.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbAddress.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbAddress.Location = New System.Drawing.Point(112, 41)
		Me.cmbAddress.Name = "cmbAddress"
		Me.cmbAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbAddress.Size = New System.Drawing.Size(138, 24)
		Me.cmbAddress.TabIndex = 4
		Me.cmbAddress.Text = "Combo1"
		'
		'Port
		'
		Me.Port.AcceptsReturn = True
		Me.Port.BackColor = System.Drawing.SystemColors.Window
		Me.Port.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Port.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Port.Location = New System.Drawing.Point(112, 73)
		Me.Port.MaxLength = 4
		Me.Port.Name = "Port"
		Me.Port.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Port.Size = New System.Drawing.Size(63, 22)
		Me.Port.TabIndex = 6
		Me.Port.Text = "Port"
		'
		'Label51
		'
		Me.Label51.AutoSize = True
		Me.Label51.BackColor = System.Drawing.SystemColors.Control
		Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label51.Location = New System.Drawing.Point(6, 44)
		Me.Label51.Name = "Label51"
		Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label51.Size = New System.Drawing.Size(90, 16)
		Me.Label51.TabIndex = 7
		Me.Label51.Text = "a.  IP Address"
		'
		'Label52
		'
		Me.Label52.AutoSize = True
		Me.Label52.BackColor = System.Drawing.SystemColors.Control
		Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label52.Location = New System.Drawing.Point(6, 76)
		Me.Label52.Name = "Label52"
		Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label52.Size = New System.Drawing.Size(100, 16)
		Me.Label52.TabIndex = 8
		Me.Label52.Text = "b.  Port Number"
		'
		'Comm_Test
		'
		Me.Comm_Test.BackColor = System.Drawing.SystemColors.Control
		Me.Comm_Test.Cursor = System.Windows.Forms.Cursors.Default
		Me.Comm_Test.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Comm_Test.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Comm_Test.Location = New System.Drawing.Point(203, 37)
		Me.Comm_Test.Name = "Comm_Test"
		Me.Comm_Test.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Comm_Test.Size = New System.Drawing.Size(150, 69)
		Me.Comm_Test.TabIndex = 3
		Me.Comm_Test.Text = "Communication" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Check"
		Me.Comm_Test.UseVisualStyleBackColor = False
		'
		'_SSTab1_TabPage1
		'
		Me._SSTab1_TabPage1.Controls.Add(Me.GroupBox3_hihyouzi)
		Me._SSTab1_TabPage1.Controls.Add(Me.frameCAN_Interface)
		Me._SSTab1_TabPage1.Controls.Add(Me.frameKLine_Interface)
		Me._SSTab1_TabPage1.Controls.Add(Me.frameVBAT_Threshold)
		Me._SSTab1_TabPage1.Controls.Add(Me.frameMemoryConfiguration)
		Me._SSTab1_TabPage1.Controls.Add(Me.frameSUMDisplay)
		Me._SSTab1_TabPage1.Controls.Add(Me.frameTargetActionCurrentFile)
		Me._SSTab1_TabPage1.Controls.Add(Me.cmdTargetActionCancelParameter)
		Me._SSTab1_TabPage1.Controls.Add(Me.cmdTargetActionSetParameter)
		Me._SSTab1_TabPage1.Controls.Add(Me.Frame5)
		Me._SSTab1_TabPage1.Controls.Add(Me.Line4)
		Me._SSTab1_TabPage1.Controls.Add(Me.Line2)
		Me._SSTab1_TabPage1.Controls.Add(Me.Line1)
		Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 40)
		Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
		Me._SSTab1_TabPage1.Size = New System.Drawing.Size(875, 570)
		Me._SSTab1_TabPage1.TabIndex = 1
		Me._SSTab1_TabPage1.Text = "Target Action"
		'
		'GroupBox3_hihyouzi
		'
		Me.GroupBox3_hihyouzi.Controls.Add(Me.TVcc)
		Me.GroupBox3_hihyouzi.Controls.Add(Me.Frame11)
		Me.GroupBox3_hihyouzi.Controls.Add(Me.WDT)
		Me.GroupBox3_hihyouzi.Controls.Add(Me._Label25_0)
		Me.GroupBox3_hihyouzi.Controls.Add(Me.MCU_Freq)
		Me.GroupBox3_hihyouzi.Controls.Add(Me.Label18)
		Me.GroupBox3_hihyouzi.Controls.Add(Me.Label26)
		Me.GroupBox3_hihyouzi.Location = New System.Drawing.Point(847, 84)
		Me.GroupBox3_hihyouzi.Name = "GroupBox3_hihyouzi"
		Me.GroupBox3_hihyouzi.Size = New System.Drawing.Size(296, 269)
		Me.GroupBox3_hihyouzi.TabIndex = 436
		Me.GroupBox3_hihyouzi.TabStop = False
		Me.GroupBox3_hihyouzi.Text = "Invisible"
		Me.GroupBox3_hihyouzi.Visible = False
		'
		'TVcc
		'
		Me.TVcc.AcceptsReturn = True
		Me.TVcc.BackColor = System.Drawing.SystemColors.Window
		Me.TVcc.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TVcc.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TVcc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TVcc.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TVcc.Location = New System.Drawing.Point(181, 27)
		Me.TVcc.MaxLength = 3
		Me.TVcc.Name = "TVcc"
		Me.TVcc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TVcc.Size = New System.Drawing.Size(41, 21)
		Me.TVcc.TabIndex = 429
		Me.TVcc.Visible = False
		'
		'Frame11
		'
		Me.Frame11.BackColor = System.Drawing.SystemColors.Control
		Me.Frame11.Controls.Add(Me.CSI_Baud)
		Me.Frame11.Controls.Add(Me.UART_Baud)
		Me.Frame11.Controls.Add(Me.Frame12)
		Me.Frame11.Controls.Add(Me._Label25_3)
		Me.Frame11.Controls.Add(Me._Label25_2)
		Me.Frame11.ForeColor = System.Drawing.Color.Blue
		Me.Frame11.Location = New System.Drawing.Point(35, 115)
		Me.Frame11.Name = "Frame11"
		Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame11.Size = New System.Drawing.Size(277, 135)
		Me.Frame11.TabIndex = 435
		Me.Frame11.TabStop = False
		Me.Frame11.Text = "Data Communication"
		Me.Frame11.Visible = False
		'
		'CSI_Baud
		'
		Me.CSI_Baud.BackColor = System.Drawing.SystemColors.Window
		Me.CSI_Baud.Cursor = System.Windows.Forms.Cursors.Default
		Me.CSI_Baud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CSI_Baud.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CSI_Baud.Location = New System.Drawing.Point(172, 100)
		Me.CSI_Baud.Name = "CSI_Baud"
		Me.CSI_Baud.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CSI_Baud.Size = New System.Drawing.Size(89, 23)
		Me.CSI_Baud.TabIndex = 3
		Me.CSI_Baud.Visible = False
		'
		'UART_Baud
		'
		Me.UART_Baud.BackColor = System.Drawing.SystemColors.Window
		Me.UART_Baud.Cursor = System.Windows.Forms.Cursors.Default
		Me.UART_Baud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.UART_Baud.ForeColor = System.Drawing.SystemColors.WindowText
		Me.UART_Baud.Location = New System.Drawing.Point(172, 68)
		Me.UART_Baud.Name = "UART_Baud"
		Me.UART_Baud.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.UART_Baud.Size = New System.Drawing.Size(89, 23)
		Me.UART_Baud.TabIndex = 2
		Me.UART_Baud.Visible = False
		'
		'Frame12
		'
		Me.Frame12.BackColor = System.Drawing.SystemColors.Control
		Me.Frame12.Controls.Add(Me._FUNC_D1_1)
		Me.Frame12.Controls.Add(Me._FUNC_D1_0)
		Me.Frame12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Frame12.Location = New System.Drawing.Point(9, 17)
		Me.Frame12.Name = "Frame12"
		Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame12.Size = New System.Drawing.Size(177, 41)
		Me.Frame12.TabIndex = 0
		Me.Frame12.TabStop = False
		Me.Frame12.Text = "Interface(FUNC D1)"
		Me.Frame12.Visible = False
		'
		'_FUNC_D1_1
		'
		Me._FUNC_D1_1.BackColor = System.Drawing.SystemColors.Control
		Me._FUNC_D1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._FUNC_D1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FUNC_D1_1.Location = New System.Drawing.Point(80, 16)
		Me._FUNC_D1_1.Name = "_FUNC_D1_1"
		Me._FUNC_D1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FUNC_D1_1.Size = New System.Drawing.Size(49, 17)
		Me._FUNC_D1_1.TabIndex = 1
		Me._FUNC_D1_1.TabStop = True
		Me._FUNC_D1_1.Text = "CSI"
		Me._FUNC_D1_1.UseVisualStyleBackColor = False
		Me._FUNC_D1_1.Visible = False
		'
		'_FUNC_D1_0
		'
		Me._FUNC_D1_0.BackColor = System.Drawing.SystemColors.Control
		Me._FUNC_D1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._FUNC_D1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FUNC_D1_0.Location = New System.Drawing.Point(16, 16)
		Me._FUNC_D1_0.Name = "_FUNC_D1_0"
		Me._FUNC_D1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FUNC_D1_0.Size = New System.Drawing.Size(57, 17)
		Me._FUNC_D1_0.TabIndex = 0
		Me._FUNC_D1_0.TabStop = True
		Me._FUNC_D1_0.Text = "UART"
		Me._FUNC_D1_0.UseVisualStyleBackColor = False
		Me._FUNC_D1_0.Visible = False
		'
		'_Label25_3
		'
		Me._Label25_3.AutoSize = True
		Me._Label25_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label25_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label25_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label25_3.Location = New System.Drawing.Point(6, 103)
		Me._Label25_3.Name = "_Label25_3"
		Me._Label25_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label25_3.Size = New System.Drawing.Size(164, 15)
		Me._Label25_3.TabIndex = 314
		Me._Label25_3.Text = "CSI Baud Rate     (FUNC D9)"
		Me._Label25_3.Visible = False
		'
		'_Label25_2
		'
		Me._Label25_2.AutoSize = True
		Me._Label25_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label25_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label25_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label25_2.Location = New System.Drawing.Point(6, 72)
		Me._Label25_2.Name = "_Label25_2"
		Me._Label25_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label25_2.Size = New System.Drawing.Size(164, 15)
		Me._Label25_2.TabIndex = 313
		Me._Label25_2.Text = "UART Baud Rate (FUNC D2)"
		Me._Label25_2.Visible = False
		'
		'WDT
		'
		Me.WDT.AcceptsReturn = True
		Me.WDT.BackColor = System.Drawing.SystemColors.Window
		Me.WDT.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.WDT.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.WDT.ForeColor = System.Drawing.SystemColors.WindowText
		Me.WDT.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.WDT.Location = New System.Drawing.Point(221, 88)
		Me.WDT.MaxLength = 3
		Me.WDT.Name = "WDT"
		Me.WDT.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.WDT.Size = New System.Drawing.Size(44, 21)
		Me.WDT.TabIndex = 433
		Me.WDT.Visible = False
		'
		'_Label25_0
		'
		Me._Label25_0.AutoSize = True
		Me._Label25_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label25_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label25_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label25_0.Location = New System.Drawing.Point(21, 93)
		Me._Label25_0.Name = "_Label25_0"
		Me._Label25_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label25_0.Size = New System.Drawing.Size(279, 15)
		Me._Label25_0.TabIndex = 434
		Me._Label25_0.Text = "WDT Clock Period          (FUNC D5)                   [ms]"
		Me._Label25_0.Visible = False
		'
		'MCU_Freq
		'
		Me.MCU_Freq.AcceptsReturn = True
		Me.MCU_Freq.BackColor = System.Drawing.SystemColors.Window
		Me.MCU_Freq.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.MCU_Freq.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MCU_Freq.ForeColor = System.Drawing.SystemColors.WindowText
		Me.MCU_Freq.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.MCU_Freq.Location = New System.Drawing.Point(219, 58)
		Me.MCU_Freq.MaxLength = 5
		Me.MCU_Freq.Name = "MCU_Freq"
		Me.MCU_Freq.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.MCU_Freq.Size = New System.Drawing.Size(44, 21)
		Me.MCU_Freq.TabIndex = 431
		Me.MCU_Freq.Visible = False
		'
		'Label18
		'
		Me.Label18.AutoSize = True
		Me.Label18.BackColor = System.Drawing.SystemColors.Control
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(21, 29)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(229, 15)
		Me.Label18.TabIndex = 430
		Me.Label18.Text = "TVcc Threshold (FUNC D3)                    [V]"
		Me.Label18.Visible = False
		'
		'Label26
		'
		Me.Label26.AutoSize = True
		Me.Label26.BackColor = System.Drawing.SystemColors.Control
		Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label26.Location = New System.Drawing.Point(19, 61)
		Me.Label26.Name = "Label26"
		Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label26.Size = New System.Drawing.Size(284, 15)
		Me.Label26.TabIndex = 432
		Me.Label26.Text = "MCU Clock Frequency   (FUNC DF)                   [MHz]"
		Me.Label26.Visible = False
		'
		'frameCAN_Interface
		'
		Me.frameCAN_Interface.Controls.Add(Me.txtCAN_air_CanId)
		Me.frameCAN_Interface.Controls.Add(Me.txtCAN_Target_CanId)
		Me.frameCAN_Interface.Controls.Add(Me.frameCAN_airIDFormat)
		Me.frameCAN_Interface.Controls.Add(Me.frameCAN_TargetIDFormat)
		Me.frameCAN_Interface.Controls.Add(Me.cmbCAN_Baudrate)
		Me.frameCAN_Interface.Controls.Add(Me.lblCAN_air_CanId)
		Me.frameCAN_Interface.Controls.Add(Me.lblCAN_airIDFormat)
		Me.frameCAN_Interface.Controls.Add(Me.lblCAN_Target_CanId)
		Me.frameCAN_Interface.Controls.Add(Me.lblCAN_TargetIDFormat)
		Me.frameCAN_Interface.Controls.Add(Me.lblCAN_Baudrate)
		Me.frameCAN_Interface.ForeColor = System.Drawing.Color.Blue
		Me.frameCAN_Interface.Location = New System.Drawing.Point(393, 84)
		Me.frameCAN_Interface.Name = "frameCAN_Interface"
		Me.frameCAN_Interface.Size = New System.Drawing.Size(337, 208)
		Me.frameCAN_Interface.TabIndex = 49
		Me.frameCAN_Interface.TabStop = False
		Me.frameCAN_Interface.Text = "CAN Interface"
		'
		'txtCAN_air_CanId
		'
		Me.txtCAN_air_CanId.AcceptsReturn = True
		Me.txtCAN_air_CanId.BackColor = System.Drawing.SystemColors.Window
		Me.txtCAN_air_CanId.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCAN_air_CanId.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCAN_air_CanId.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCAN_air_CanId.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtCAN_air_CanId.Location = New System.Drawing.Point(188, 170)
		Me.txtCAN_air_CanId.MaxLength = 8
		Me.txtCAN_air_CanId.Name = "txtCAN_air_CanId"
		Me.txtCAN_air_CanId.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCAN_air_CanId.Size = New System.Drawing.Size(135, 21)
		Me.txtCAN_air_CanId.TabIndex = 41
		'
		'txtCAN_Target_CanId
		'
		Me.txtCAN_Target_CanId.AcceptsReturn = True
		Me.txtCAN_Target_CanId.BackColor = System.Drawing.SystemColors.Window
		Me.txtCAN_Target_CanId.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCAN_Target_CanId.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCAN_Target_CanId.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCAN_Target_CanId.ImeMode = System.Windows.Forms.ImeMode.Disable
		InitializeComponentPart2()
		InitializeComponentPart3()
		InitializeComponentPart4()
		InitializeComponentPart5()
		InitializeComponentPart6()
		InitializeComponentPart7()
	End Sub
#End Region
End Class
