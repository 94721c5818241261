Partial Class formRemote
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart6()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formRemote))
		cmdFIRM_Update.UseVisualStyleBackColor = False
		cmdLogSetting.BackColor = System.Drawing.SystemColors.Control
		cmdLogSetting.Cursor = System.Windows.Forms.Cursors.Default
		cmdLogSetting.ForeColor = System.Drawing.SystemColors.ControlText
		cmdLogSetting.Location = New System.Drawing.Point(308, 303)
		cmdLogSetting.Name = "cmdLogSetting"
		cmdLogSetting.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdLogSetting.Size = New System.Drawing.Size(169, 36)
		cmdLogSetting.TabIndex = 321
		cmdLogSetting.Text = "Action Log Setting"
		cmdLogSetting.UseVisualStyleBackColor = False
		cmdTime.BackColor = System.Drawing.SystemColors.Control
		cmdTime.Cursor = System.Windows.Forms.Cursors.Default
		cmdTime.ForeColor = System.Drawing.SystemColors.ControlText
		cmdTime.Location = New System.Drawing.Point(308, 261)
		cmdTime.Name = "cmdTime"
		cmdTime.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdTime.Size = New System.Drawing.Size(169, 36)
		cmdTime.TabIndex = 320
		cmdTime.Text = "air Time Setting"
		cmdTime.UseVisualStyleBackColor = False
		cmdSetHardSerial.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdSetHardSerial.Location = New System.Drawing.Point(748, 59)
		cmdSetHardSerial.Name = "cmdSetHardSerial"
		cmdSetHardSerial.Size = New System.Drawing.Size(111, 37)
		cmdSetHardSerial.TabIndex = 415
		cmdSetHardSerial.Text = "Set Hard Serial" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Func CF2)"
		cmdSetHardSerial.UseVisualStyleBackColor = False
		cmdSetHardSerial.Visible = False
		cmdWLAN_ShowWlanSettingWindow.BackColor = System.Drawing.SystemColors.Control
		cmdWLAN_ShowWlanSettingWindow.Cursor = System.Windows.Forms.Cursors.Default
		cmdWLAN_ShowWlanSettingWindow.ForeColor = System.Drawing.SystemColors.ControlText
		cmdWLAN_ShowWlanSettingWindow.Location = New System.Drawing.Point(308, 219)
		cmdWLAN_ShowWlanSettingWindow.Name = "cmdWLAN_ShowWlanSettingWindow"
		cmdWLAN_ShowWlanSettingWindow.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdWLAN_ShowWlanSettingWindow.Size = New System.Drawing.Size(169, 36)
		cmdWLAN_ShowWlanSettingWindow.TabIndex = 319
		cmdWLAN_ShowWlanSettingWindow.Text = "WLAN Settings"
		cmdWLAN_ShowWlanSettingWindow.UseVisualStyleBackColor = False
		frameInfo_SerialNumber.BackColor = System.Drawing.SystemColors.Control
		frameInfo_SerialNumber.Controls.Add(frameInfo_HardSerialNo)
		frameInfo_SerialNumber.Controls.Add(Frame18)
		frameInfo_SerialNumber.ForeColor = System.Drawing.Color.Blue
		frameInfo_SerialNumber.Location = New System.Drawing.Point(308, 29)
		frameInfo_SerialNumber.Name = "frameInfo_SerialNumber"
		frameInfo_SerialNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		frameInfo_SerialNumber.Size = New System.Drawing.Size(339, 82)
		frameInfo_SerialNumber.TabIndex = 305
		frameInfo_SerialNumber.TabStop = False
		frameInfo_SerialNumber.Text = "Serial No."
		frameInfo_HardSerialNo.BackColor = System.Drawing.SystemColors.Control
		frameInfo_HardSerialNo.Controls.Add(lblInfo_HardSerialNo)
		frameInfo_HardSerialNo.ForeColor = System.Drawing.Color.Blue
		frameInfo_HardSerialNo.Location = New System.Drawing.Point(6, 20)
		frameInfo_HardSerialNo.Name = "frameInfo_HardSerialNo"
		frameInfo_HardSerialNo.RightToLeft = System.Windows.Forms.RightToLeft.No
		frameInfo_HardSerialNo.Size = New System.Drawing.Size(158, 56)
		frameInfo_HardSerialNo.TabIndex = 306
		frameInfo_HardSerialNo.TabStop = False
		frameInfo_HardSerialNo.Text = "NETIMPRESS air"
		lblInfo_HardSerialNo.BackColor = System.Drawing.SystemColors.Control
		lblInfo_HardSerialNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		lblInfo_HardSerialNo.Cursor = System.Windows.Forms.Cursors.Default
		lblInfo_HardSerialNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		lblInfo_HardSerialNo.ForeColor = System.Drawing.Color.Red
		lblInfo_HardSerialNo.Location = New System.Drawing.Point(6, 17)
		lblInfo_HardSerialNo.Name = "lblInfo_HardSerialNo"
		lblInfo_HardSerialNo.RightToLeft = System.Windows.Forms.RightToLeft.No
		lblInfo_HardSerialNo.Size = New System.Drawing.Size(145, 25)
		lblInfo_HardSerialNo.TabIndex = 307
		lblInfo_HardSerialNo.Text = "Label27"
		Frame18.BackColor = System.Drawing.SystemColors.Control
		Frame18.Controls.Add(lblLicence)
		Frame18.ForeColor = System.Drawing.Color.Blue
		Frame18.Location = New System.Drawing.Point(170, 20)
		Frame18.Name = "Frame18"
		Frame18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame18.Size = New System.Drawing.Size(158, 56)
		Frame18.TabIndex = 308
		Frame18.TabStop = False
		Frame18.Text = "SD Card"
		lblLicence.BackColor = System.Drawing.SystemColors.Control
		lblLicence.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		lblLicence.Cursor = System.Windows.Forms.Cursors.Default
		lblLicence.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		lblLicence.ForeColor = System.Drawing.Color.Red
		lblLicence.Location = New System.Drawing.Point(6, 17)
		lblLicence.Name = "lblLicence"
		lblLicence.RightToLeft = System.Windows.Forms.RightToLeft.No
		lblLicence.Size = New System.Drawing.Size(145, 25)
		lblLicence.TabIndex = 309
		lblLicence.Text = "Label27"
		Frame25.BackColor = System.Drawing.SystemColors.Control
		Frame25.Controls.Add(Label29)
		Frame25.Controls.Add(Label27)
		Frame25.Controls.Add(Label57)
		Frame25.Controls.Add(Label58)
		Frame25.Controls.Add(Label59)
		Frame25.Controls.Add(Label54)
		Frame25.Controls.Add(Label55)
		Frame25.Controls.Add(Label56)
		Frame25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Frame25.Location = New System.Drawing.Point(308, 125)
		Frame25.Name = "Frame25"
		Frame25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame25.Size = New System.Drawing.Size(405, 65)
		Frame25.TabIndex = 310
		Frame25.TabStop = False
		Frame25.Text = "Version"
		Label29.BackColor = System.Drawing.SystemColors.Control
		Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Label29.Cursor = System.Windows.Forms.Cursors.Default
		Label29.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label29.ForeColor = System.Drawing.SystemColors.ControlText
		Label29.Location = New System.Drawing.Point(293, 32)
		Label29.Name = "Label29"
		Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label29.Size = New System.Drawing.Size(89, 22)
		Label29.TabIndex = 318
		Label29.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Label27.AutoSize = True
		Label27.BackColor = System.Drawing.SystemColors.Control
		Label27.Cursor = System.Windows.Forms.Cursors.Default
		Label27.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label27.ForeColor = System.Drawing.SystemColors.ControlText
		Label27.Location = New System.Drawing.Point(294, 17)
		Label27.Name = "Label27"
		Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label27.Size = New System.Drawing.Size(56, 14)
		Label27.TabIndex = 317
		Label27.Text = "Parameter"
		Label57.BackColor = System.Drawing.SystemColors.Control
		Label57.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Label57.Cursor = System.Windows.Forms.Cursors.Default
		Label57.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label57.ForeColor = System.Drawing.SystemColors.ControlText
		Label57.Location = New System.Drawing.Point(8, 32)
		Label57.Name = "Label57"
		Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label57.Size = New System.Drawing.Size(89, 22)
		Label57.TabIndex = 312
		Label57.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Label58.BackColor = System.Drawing.SystemColors.Control
		Label58.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Label58.Cursor = System.Windows.Forms.Cursors.Default
		Label58.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label58.ForeColor = System.Drawing.SystemColors.ControlText
		Label58.Location = New System.Drawing.Point(198, 32)
		Label58.Name = "Label58"
		Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label58.Size = New System.Drawing.Size(89, 22)
		Label58.TabIndex = 316
		Label58.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Label59.BackColor = System.Drawing.SystemColors.Control
		Label59.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Label59.Cursor = System.Windows.Forms.Cursors.Default
		Label59.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label59.ForeColor = System.Drawing.SystemColors.ControlText
		Label59.Location = New System.Drawing.Point(103, 32)
		Label59.Name = "Label59"
		Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label59.Size = New System.Drawing.Size(89, 22)
		Label59.TabIndex = 314
		Label59.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Label54.AutoSize = True
		Label54.BackColor = System.Drawing.SystemColors.Control
		Label54.Cursor = System.Windows.Forms.Cursors.Default
		Label54.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label54.ForeColor = System.Drawing.SystemColors.ControlText
		Label54.Location = New System.Drawing.Point(104, 16)
		Label54.Name = "Label54"
		Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label54.Size = New System.Drawing.Size(53, 14)
		Label54.TabIndex = 313
		Label54.Text = "Firmware"
		Label55.AutoSize = True
		Label55.BackColor = System.Drawing.SystemColors.Control
		Label55.Cursor = System.Windows.Forms.Cursors.Default
		Label55.Font = New System.Drawing.Font("Arial", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label55.ForeColor = System.Drawing.SystemColors.ControlText
		Label55.Location = New System.Drawing.Point(200, 18)
		Label55.Name = "Label55"
		Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label55.Size = New System.Drawing.Size(83, 12)
		Label55.TabIndex = 315
		Label55.Text = "Definition Program"
		Label56.AutoSize = True
		Label56.BackColor = System.Drawing.SystemColors.Control
		Label56.Cursor = System.Windows.Forms.Cursors.Default
		Label56.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label56.ForeColor = System.Drawing.SystemColors.ControlText
		Label56.Location = New System.Drawing.Point(9, 16)
		Label56.Name = "Label56"
		Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label56.Size = New System.Drawing.Size(62, 14)
		Label56.TabIndex = 311
		Label56.Text = "air Connect"
		Frame27.BackColor = System.Drawing.SystemColors.Control
		Frame27.Controls.Add(file_purge)
		Frame27.Controls.Add(Frame29)
		Frame27.Controls.Add(Frame28)
		Frame27.Controls.Add(R_all_del)
		Frame27.Controls.Add(R_purge)
		Frame27.Controls.Add(M_copy)
		Frame27.Controls.Add(M_delete)
		Frame27.Controls.Add(Frame19)
		Frame27.Controls.Add(M_create)
		Frame27.Controls.Add(M_exchange)
		Frame27.Controls.Add(Label3)
		Frame27.ForeColor = System.Drawing.Color.Blue
		Frame27.Location = New System.Drawing.Point(840, 303)
		Frame27.Name = "Frame27"
		Frame27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame27.Size = New System.Drawing.Size(338, 240)
		Frame27.TabIndex = 414
		Frame27.TabStop = False
		Frame27.Text = "Invisible Controls"
		Frame27.Visible = False
		file_purge.BackColor = System.Drawing.SystemColors.Control
		file_purge.Cursor = System.Windows.Forms.Cursors.Default
		file_purge.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		file_purge.ForeColor = System.Drawing.SystemColors.ControlText
		file_purge.Location = New System.Drawing.Point(6, 107)
		file_purge.Name = "file_purge"
		file_purge.RightToLeft = System.Windows.Forms.RightToLeft.No
		file_purge.Size = New System.Drawing.Size(56, 19)
		file_purge.TabIndex = 430
		file_purge.Text = "file purge"
		file_purge.UseVisualStyleBackColor = False
		Frame29.BackColor = System.Drawing.SystemColors.Control
		Frame29.Controls.Add(R_list)
		Frame29.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Frame29.Location = New System.Drawing.Point(80, 107)
		Frame29.Name = "Frame29"
		Frame29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame29.Size = New System.Drawing.Size(81, 43)
		Frame29.TabIndex = 427
		Frame29.TabStop = False
		Frame29.Text = "Control File List"
		R_list.BackColor = System.Drawing.SystemColors.Window
		R_list.Cursor = System.Windows.Forms.Cursors.Default
		R_list.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		R_list.ForeColor = System.Drawing.SystemColors.WindowText
		R_list.ItemHeight = 15
		R_list.Location = New System.Drawing.Point(9, 16)
		R_list.Name = "R_list"
		R_list.RightToLeft = System.Windows.Forms.RightToLeft.No
		R_list.Size = New System.Drawing.Size(56, 19)
		R_list.Sorted = True
		R_list.TabIndex = 428
		R_list.TabStop = False
		Frame28.BackColor = System.Drawing.SystemColors.Control
		Frame28.Controls.Add(M_list)
		Frame28.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Frame28.Location = New System.Drawing.Point(192, 57)
		Frame28.Name = "Frame28"
		Frame28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame28.Size = New System.Drawing.Size(82, 93)
		Frame28.TabIndex = 425
		Frame28.TabStop = False
		Frame28.Text = "Current Module File List"
		M_list.BackColor = System.Drawing.SystemColors.Window
		M_list.Cursor = System.Windows.Forms.Cursors.Default
		M_list.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		M_list.ForeColor = System.Drawing.SystemColors.WindowText
		M_list.ItemHeight = 15
		M_list.Location = New System.Drawing.Point(6, 50)
		M_list.Name = "M_list"
		M_list.RightToLeft = System.Windows.Forms.RightToLeft.No
		M_list.Size = New System.Drawing.Size(56, 19)
		M_list.Sorted = True
		M_list.TabIndex = 426
		M_list.TabStop = False
		R_all_del.BackColor = System.Drawing.SystemColors.Control
		R_all_del.Cursor = System.Windows.Forms.Cursors.Default
		R_all_del.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		R_all_del.ForeColor = System.Drawing.SystemColors.ControlText
		R_all_del.Location = New System.Drawing.Point(130, 44)
		R_all_del.Name = "R_all_del"
		R_all_del.RightToLeft = System.Windows.Forms.RightToLeft.No
		R_all_del.Size = New System.Drawing.Size(56, 19)
		R_all_del.TabIndex = 423
		R_all_del.Text = "All File Purge"
		R_all_del.UseVisualStyleBackColor = False
		R_purge.BackColor = System.Drawing.SystemColors.Control
		R_purge.Cursor = System.Windows.Forms.Cursors.Default
		R_purge.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		R_purge.ForeColor = System.Drawing.SystemColors.ControlText
		R_purge.Location = New System.Drawing.Point(58, 44)
		R_purge.Name = "R_purge"
		R_purge.RightToLeft = System.Windows.Forms.RightToLeft.No
		R_purge.Size = New System.Drawing.Size(56, 19)
		R_purge.TabIndex = 422
		R_purge.Text = "File Purge"
		R_purge.UseVisualStyleBackColor = False
		M_copy.BackColor = System.Drawing.SystemColors.Control
		M_copy.Cursor = System.Windows.Forms.Cursors.Default
		M_copy.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		M_copy.ForeColor = System.Drawing.SystemColors.ControlText
		M_copy.Location = New System.Drawing.Point(8, 56)
		M_copy.Name = "M_copy"
		M_copy.RightToLeft = System.Windows.Forms.RightToLeft.No
		M_copy.Size = New System.Drawing.Size(56, 45)
		M_copy.TabIndex = 420
		M_copy.Text = "Copy"
		M_copy.UseVisualStyleBackColor = False
		M_delete.BackColor = System.Drawing.SystemColors.Control
		M_delete.Cursor = System.Windows.Forms.Cursors.Default
		M_delete.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		M_delete.ForeColor = System.Drawing.SystemColors.ControlText
		M_delete.Location = New System.Drawing.Point(8, 56)
		M_delete.Name = "M_delete"
		M_delete.RightToLeft = System.Windows.Forms.RightToLeft.No
		M_delete.Size = New System.Drawing.Size(56, 19)
		M_delete.TabIndex = 419
		M_delete.Text = "Delete"
		M_delete.UseVisualStyleBackColor = False
		M_delete.Visible = False
		Frame19.BackColor = System.Drawing.SystemColors.Control
		Frame19.Controls.Add(txtLicence)
		Frame19.ForeColor = System.Drawing.Color.Blue
		Frame19.Location = New System.Drawing.Point(20, 157)
		Frame19.Name = "Frame19"
		Frame19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame19.Size = New System.Drawing.Size(289, 58)
		Frame19.TabIndex = 406
		Frame19.TabStop = False
		Frame19.Text = "Load Licence File and Add Licenc"
		txtLicence.AcceptsReturn = True
		txtLicence.BackColor = System.Drawing.SystemColors.Window
		txtLicence.Cursor = System.Windows.Forms.Cursors.IBeam
		txtLicence.ForeColor = System.Drawing.SystemColors.WindowText
		txtLicence.Location = New System.Drawing.Point(24, 20)
		txtLicence.MaxLength = 0
		txtLicence.Name = "txtLicence"
		txtLicence.RightToLeft = System.Windows.Forms.RightToLeft.No
		txtLicence.Size = New System.Drawing.Size(241, 21)
		txtLicence.TabIndex = 407
		M_create.BackColor = System.Drawing.SystemColors.Control
		M_create.Cursor = System.Windows.Forms.Cursors.Default
		M_create.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		M_create.ForeColor = System.Drawing.SystemColors.ControlText
		M_create.Location = New System.Drawing.Point(8, 56)
		M_create.Name = "M_create"
		M_create.RightToLeft = System.Windows.Forms.RightToLeft.No
		M_create.Size = New System.Drawing.Size(56, 19)
		M_create.TabIndex = 418
		M_create.Text = "Create"
		M_create.UseVisualStyleBackColor = False
		M_create.Visible = False
		M_exchange.BackColor = System.Drawing.SystemColors.Control
		M_exchange.Cursor = System.Windows.Forms.Cursors.Default
		M_exchange.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		M_exchange.ForeColor = System.Drawing.SystemColors.ControlText
		M_exchange.Location = New System.Drawing.Point(8, 56)
		M_exchange.Name = "M_exchange"
		M_exchange.RightToLeft = System.Windows.Forms.RightToLeft.No
		M_exchange.Size = New System.Drawing.Size(56, 19)
		M_exchange.TabIndex = 417
		M_exchange.Text = "Select"
		M_exchange.UseVisualStyleBackColor = False
		M_exchange.Visible = False
		Label3.BackColor = System.Drawing.SystemColors.Control
		Label3.Cursor = System.Windows.Forms.Cursors.Default
		Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Label3.Location = New System.Drawing.Point(8, 16)
		Label3.Name = "Label3"
		Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label3.Size = New System.Drawing.Size(153, 17)
		Label3.TabIndex = 429
		Label3.Text = "Control Module Format"
		Frame17.BackColor = System.Drawing.SystemColors.Control
		Frame17.Controls.Add(lstLicence)
		Frame17.Controls.Add(cmdAddLicence)
		Frame17.Controls.Add(cmdSaveLicence)
		Frame17.Controls.Add(cmdReadLicence)
		Frame17.ForeColor = System.Drawing.Color.Blue
		Frame17.Location = New System.Drawing.Point(12, 29)
		Frame17.Name = "Frame17"
		Frame17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame17.Size = New System.Drawing.Size(241, 321)
		Frame17.TabIndex = 304
		Frame17.TabStop = False
		Frame17.Text = "License"
		lstLicence.Columns.AddRange(New System.Windows.Forms.ColumnHeader(){lstLicenseLicense, lstLicenseSerial})
		lstLicence.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		lstLicence.FullRowSelect = True
		lstLicence.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
		lstLicence.Location = New System.Drawing.Point(8, 86)
		lstLicence.MultiSelect = False
		lstLicence.Name = "lstLicence"
		lstLicence.Size = New System.Drawing.Size(225, 190)
		lstLicence.TabIndex = 304
		lstLicence.UseCompatibleStateImageBehavior = False
		lstLicence.View = System.Windows.Forms.View.Details
		lstLicenseLicense.Text = "License"
		lstLicenseLicense.Width = 95
		lstLicenseSerial.Text = "Serial No."
		lstLicenseSerial.Width = 95
		cmdAddLicence.BackColor = System.Drawing.SystemColors.Control
		cmdAddLicence.Cursor = System.Windows.Forms.Cursors.Default
		cmdAddLicence.ForeColor = System.Drawing.SystemColors.ControlText
		cmdAddLicence.Location = New System.Drawing.Point(8, 24)
		cmdAddLicence.Name = "cmdAddLicence"
		cmdAddLicence.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdAddLicence.Size = New System.Drawing.Size(225, 25)
		cmdAddLicence.TabIndex = 300
		cmdAddLicence.Text = "Add License"
		cmdAddLicence.UseVisualStyleBackColor = False
		cmdSaveLicence.BackColor = System.Drawing.SystemColors.Control
		cmdSaveLicence.Cursor = System.Windows.Forms.Cursors.Default
		cmdSaveLicence.ForeColor = System.Drawing.SystemColors.ControlText
		cmdSaveLicence.Location = New System.Drawing.Point(8, 282)
		cmdSaveLicence.Name = "cmdSaveLicence"
		cmdSaveLicence.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdSaveLicence.Size = New System.Drawing.Size(225, 25)
		cmdSaveLicence.TabIndex = 303
		cmdSaveLicence.Text = "Save To Text File"
		cmdSaveLicence.UseVisualStyleBackColor = False
		cmdReadLicence.BackColor = System.Drawing.SystemColors.Control
		cmdReadLicence.Cursor = System.Windows.Forms.Cursors.Default
		cmdReadLicence.ForeColor = System.Drawing.SystemColors.ControlText
		cmdReadLicence.Location = New System.Drawing.Point(8, 55)
		cmdReadLicence.Name = "cmdReadLicence"
		cmdReadLicence.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdReadLicence.Size = New System.Drawing.Size(225, 25)
		cmdReadLicence.TabIndex = 301
		cmdReadLicence.Text = "Read License"
		cmdReadLicence.UseVisualStyleBackColor = False
		_SSTab1_TabPage4.Controls.Add(Frame4)
		_SSTab1_TabPage4.Controls.Add(Frame30)
		_SSTab1_TabPage4.Controls.Add(Frame23)
		_SSTab1_TabPage4.Controls.Add(cmdFileOperationCancelParameter)
		_SSTab1_TabPage4.Controls.Add(cmdFileOperationSetParameter)
		_SSTab1_TabPage4.Controls.Add(frameFileUpload)
		_SSTab1_TabPage4.Controls.Add(frameBatch)
		_SSTab1_TabPage4.Controls.Add(frameFileDownload)
		_SSTab1_TabPage4.Controls.Add(frameFilePurge)
		_SSTab1_TabPage4.Controls.Add(frmLog)
		_SSTab1_TabPage4.Location = New System.Drawing.Point(4, 40)
		_SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
		_SSTab1_TabPage4.Size = New System.Drawing.Size(875, 570)
		_SSTab1_TabPage4.TabIndex = 5
		_SSTab1_TabPage4.Text = "File Operation"
		Frame4.BackColor = System.Drawing.SystemColors.Control
		Frame4.Controls.Add(C_file)
		Frame4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Frame4.Location = New System.Drawing.Point(11, 11)
		Frame4.Name = "Frame4"
		Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame4.Size = New System.Drawing.Size(187, 53)
		Frame4.TabIndex = 400
		Frame4.TabStop = False
		Frame4.Text = "Current Object File"
		C_file.BackColor = System.Drawing.Color.Cyan
		C_file.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		C_file.Cursor = System.Windows.Forms.Cursors.Default
		C_file.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		C_file.ForeColor = System.Drawing.SystemColors.ControlText
		C_file.Location = New System.Drawing.Point(8, 20)
		C_file.Name = "C_file"
		C_file.RightToLeft = System.Windows.Forms.RightToLeft.No
		C_file.Size = New System.Drawing.Size(169, 25)
		C_file.TabIndex = 401
		Frame30.BackColor = System.Drawing.SystemColors.Control
		Frame30.Controls.Add(pctYIM)
		Frame30.Controls.Add(_Command14_0)
		Frame30.Controls.Add(_Command14_5)
		Frame30.Controls.Add(_Command14_4)
		Frame30.Controls.Add(_Command14_3)
		Frame30.Controls.Add(_Command14_2)
		Frame30.Controls.Add(_Command14_1)
		Frame30.ForeColor = System.Drawing.Color.Black
		Frame30.Location = New System.Drawing.Point(545, 174)
		Frame30.Name = "Frame30"
		Frame30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame30.Size = New System.Drawing.Size(313, 150)
		Frame30.TabIndex = 433
		Frame30.TabStop = False
		Frame30.Text = "YIM Folder"
		pctYIM.Image = CType(resources.GetObject("pctYIM.Image"), System.Drawing.Image)
		pctYIM.Location = New System.Drawing.Point(6, 20)
		pctYIM.Name = "pctYIM"
		pctYIM.Size = New System.Drawing.Size(64, 100)
		pctYIM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		pctYIM.TabIndex = 422
		pctYIM.TabStop = False
		_Command14_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		_Command14_0.Cursor = System.Windows.Forms.Cursors.Default
		_Command14_0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_Command14_0.ForeColor = System.Drawing.SystemColors.ControlText
		Command14.SetIndex(_Command14_0, CType(0, Short))
		_Command14_0.Location = New System.Drawing.Point(192, 20)
		_Command14_0.Name = "_Command14_0"
		_Command14_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		_Command14_0.Size = New System.Drawing.Size(110, 36)
		_Command14_0.TabIndex = 428
		_Command14_0.Text = "Select" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "YIM folder"
		_Command14_0.UseVisualStyleBackColor = False
		_Command14_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		_Command14_5.Cursor = System.Windows.Forms.Cursors.Default
		_Command14_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_Command14_5.ForeColor = System.Drawing.SystemColors.ControlText
		Command14.SetIndex(_Command14_5, CType(5, Short))
		_Command14_5.Location = New System.Drawing.Point(191, 104)
		_Command14_5.Name = "_Command14_5"
		_Command14_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		_Command14_5.Size = New System.Drawing.Size(110, 36)
		_Command14_5.TabIndex = 432
		_Command14_5.Text = "Upload" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "YIM folder"
		_Command14_5.UseVisualStyleBackColor = False
		_Command14_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		_Command14_4.Cursor = System.Windows.Forms.Cursors.Default
		_Command14_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_Command14_4.ForeColor = System.Drawing.SystemColors.ControlText
		Command14.SetIndex(_Command14_4, CType(4, Short))
		_Command14_4.Location = New System.Drawing.Point(76, 104)
		_Command14_4.Name = "_Command14_4"
		_Command14_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		_Command14_4.Size = New System.Drawing.Size(110, 36)
		_Command14_4.TabIndex = 431
		_Command14_4.Text = "Download" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "YIM folder"
		_Command14_4.UseVisualStyleBackColor = False
		_Command14_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		_Command14_3.Cursor = System.Windows.Forms.Cursors.Default
		_Command14_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_Command14_3.ForeColor = System.Drawing.SystemColors.ControlText
		Command14.SetIndex(_Command14_3, CType(3, Short))
		_Command14_3.Location = New System.Drawing.Point(76, 62)
		_Command14_3.Name = "_Command14_3"
		_Command14_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		_Command14_3.Size = New System.Drawing.Size(110, 36)
		_Command14_3.TabIndex = 429
		_Command14_3.Text = "Copy" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "YIM folder"
		_Command14_3.UseVisualStyleBackColor = False
		_Command14_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		_Command14_2.Cursor = System.Windows.Forms.Cursors.Default
		_Command14_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_Command14_2.ForeColor = System.Drawing.SystemColors.ControlText
		Command14.SetIndex(_Command14_2, CType(2, Short))
		_Command14_2.Location = New System.Drawing.Point(192, 62)
		_Command14_2.Name = "_Command14_2"
		_Command14_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		_Command14_2.Size = New System.Drawing.Size(110, 36)
		_Command14_2.TabIndex = 430
		_Command14_2.Text = "Delete" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "YIM folder"
		_Command14_2.UseVisualStyleBackColor = False
		_Command14_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		_Command14_1.Cursor = System.Windows.Forms.Cursors.Default
		_Command14_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_Command14_1.ForeColor = System.Drawing.SystemColors.ControlText
		Command14.SetIndex(_Command14_1, CType(1, Short))
		_Command14_1.Location = New System.Drawing.Point(76, 20)
		_Command14_1.Name = "_Command14_1"
		_Command14_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		_Command14_1.Size = New System.Drawing.Size(110, 36)
		_Command14_1.TabIndex = 427
		_Command14_1.Text = "Create" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "YIM folder"
		_Command14_1.UseVisualStyleBackColor = False
		Frame23.BackColor = System.Drawing.SystemColors.Control
		Frame23.Controls.Add(file_save)
		Frame23.Controls.Add(file_load)
		Frame23.Controls.Add(Frame3)
		Frame23.ForeColor = System.Drawing.Color.Blue
		Frame23.Location = New System.Drawing.Point(11, 70)
		Frame23.Name = "Frame23"
		Frame23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame23.Size = New System.Drawing.Size(187, 410)
		Frame23.TabIndex = 406
		Frame23.TabStop = False
		Frame23.Text = "In YIM Folder"
		file_save.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		file_save.Cursor = System.Windows.Forms.Cursors.Default
		file_save.ForeColor = System.Drawing.SystemColors.ControlText
		file_save.Location = New System.Drawing.Point(8, 50)
		file_save.Name = "file_save"
		file_save.RightToLeft = System.Windows.Forms.RightToLeft.No
		file_save.Size = New System.Drawing.Size(169, 25)
		file_save.TabIndex = 403
		file_save.Text = "Save File"
		file_save.UseVisualStyleBackColor = False
		file_load.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		file_load.Cursor = System.Windows.Forms.Cursors.Default
		file_load.ForeColor = System.Drawing.SystemColors.ControlText
		file_load.Location = New System.Drawing.Point(8, 26)
		file_load.Name = "file_load"
		file_load.RightToLeft = System.Windows.Forms.RightToLeft.No
		file_load.Size = New System.Drawing.Size(169, 25)
		file_load.TabIndex = 402
		file_load.Text = "Load File"
		file_load.UseVisualStyleBackColor = False
		Frame3.BackColor = System.Drawing.SystemColors.Control
		Frame3.Controls.Add(PC_file)
		Frame3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Frame3.Location = New System.Drawing.Point(8, 86)
		Frame3.Name = "Frame3"
		Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame3.Size = New System.Drawing.Size(169, 318)
		Frame3.TabIndex = 405
		Frame3.TabStop = False
		Frame3.Text = "File List"
		PC_file.BackColor = System.Drawing.SystemColors.Window
		PC_file.Cursor = System.Windows.Forms.Cursors.Default
		PC_file.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		PC_file.ForeColor = System.Drawing.SystemColors.WindowText
		PC_file.ItemHeight = 16
		PC_file.Items.AddRange(New Object(){"PC_file"})
		PC_file.Location = New System.Drawing.Point(8, 18)
		PC_file.Name = "PC_file"
		PC_file.RightToLeft = System.Windows.Forms.RightToLeft.No
		PC_file.Size = New System.Drawing.Size(155, 292)
		PC_file.Sorted = True
		PC_file.TabIndex = 404
		PC_file.TabStop = False
		cmdFileOperationCancelParameter.BackColor = System.Drawing.SystemColors.Control
		cmdFileOperationCancelParameter.Cursor = System.Windows.Forms.Cursors.Default
		cmdFileOperationCancelParameter.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdFileOperationCancelParameter.ForeColor = System.Drawing.SystemColors.ControlText
		cmdFileOperationCancelParameter.Location = New System.Drawing.Point(754, 526)
		cmdFileOperationCancelParameter.Name = "cmdFileOperationCancelParameter"
		cmdFileOperationCancelParameter.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdFileOperationCancelParameter.Size = New System.Drawing.Size(111, 34)
		cmdFileOperationCancelParameter.TabIndex = 440
		cmdFileOperationCancelParameter.Text = "Cancel"
		cmdFileOperationCancelParameter.UseVisualStyleBackColor = False
		cmdFileOperationSetParameter.BackColor = System.Drawing.SystemColors.Control
		cmdFileOperationSetParameter.Cursor = System.Windows.Forms.Cursors.Default
		cmdFileOperationSetParameter.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdFileOperationSetParameter.ForeColor = System.Drawing.SystemColors.ControlText
		cmdFileOperationSetParameter.Location = New System.Drawing.Point(754, 486)
		cmdFileOperationSetParameter.Name = "cmdFileOperationSetParameter"
		cmdFileOperationSetParameter.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdFileOperationSetParameter.Size = New System.Drawing.Size(111, 34)
		cmdFileOperationSetParameter.TabIndex = 439
		cmdFileOperationSetParameter.Text = "Set Parameter"
		cmdFileOperationSetParameter.UseVisualStyleBackColor = False
		frameFileUpload.BackColor = System.Drawing.SystemColors.Control
		frameFileUpload.Controls.Add(pctUpload)
		frameFileUpload.Controls.Add(Command5)
		frameFileUpload.Controls.Add(Command10)
		frameFileUpload.Controls.Add(FUNC_42)
		frameFileUpload.Controls.Add(FUNC_62)
		frameFileUpload.Controls.Add(oFormat)
		frameFileUpload.Controls.Add(Label2)
		frameFileUpload.ForeColor = System.Drawing.Color.Black
		frameFileUpload.Location = New System.Drawing.Point(216, 174)
		frameFileUpload.Name = "frameFileUpload"
		frameFileUpload.RightToLeft = System.Windows.Forms.RightToLeft.No
		frameFileUpload.Size = New System.Drawing.Size(313, 150)
		frameFileUpload.TabIndex = 421
		frameFileUpload.TabStop = False
		frameFileUpload.Text = "File Upload"
		pctUpload.Image = CType(resources.GetObject("pctUpload.Image"), System.Drawing.Image)
		pctUpload.Location = New System.Drawing.Point(6, 20)
		pctUpload.Name = "pctUpload"
		pctUpload.Size = New System.Drawing.Size(64, 100)
		pctUpload.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		pctUpload.TabIndex = 422
		pctUpload.TabStop = False
		Command5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Command5.Cursor = System.Windows.Forms.Cursors.Default
		Command5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Command5.ForeColor = System.Drawing.SystemColors.ControlText
		Command5.Location = New System.Drawing.Point(192, 62)
		Command5.Name = "Command5"
		Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Command5.Size = New System.Drawing.Size(110, 36)
		Command5.TabIndex = 418
		Command5.Text = "Bundle File" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Upload"
		Command5.UseVisualStyleBackColor = False
		Command10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Command10.Cursor = System.Windows.Forms.Cursors.Default
		Command10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Command10.ForeColor = System.Drawing.SystemColors.ControlText
		Command10.Location = New System.Drawing.Point(76, 20)
		Command10.Name = "Command10"
		Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Command10.Size = New System.Drawing.Size(110, 36)
		Command10.TabIndex = 415
		Command10.Text = "Definition Program" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Upload"
		Command10.UseVisualStyleBackColor = False
		FUNC_42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		FUNC_42.Cursor = System.Windows.Forms.Cursors.Default
		FUNC_42.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		FUNC_42.ForeColor = System.Drawing.SystemColors.ControlText
		FUNC_42.Location = New System.Drawing.Point(76, 62)
		FUNC_42.Name = "FUNC_42"
		FUNC_42.RightToLeft = System.Windows.Forms.RightToLeft.No
		FUNC_42.Size = New System.Drawing.Size(110, 36)
		FUNC_42.TabIndex = 417
		FUNC_42.Text = "Object Data" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Upload"
		FUNC_42.UseVisualStyleBackColor = False
		FUNC_62.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		FUNC_62.Cursor = System.Windows.Forms.Cursors.Default
		FUNC_62.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		FUNC_62.ForeColor = System.Drawing.SystemColors.ControlText
		FUNC_62.Location = New System.Drawing.Point(192, 20)
		FUNC_62.Name = "FUNC_62"
		FUNC_62.RightToLeft = System.Windows.Forms.RightToLeft.No
		FUNC_62.Size = New System.Drawing.Size(110, 36)
		FUNC_62.TabIndex = 416
		FUNC_62.Text = "Parameter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Upload"
		FUNC_62.UseVisualStyleBackColor = False
		oFormat.BackColor = System.Drawing.SystemColors.Window
		oFormat.Cursor = System.Windows.Forms.Cursors.Default
		oFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		oFormat.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		oFormat.ForeColor = System.Drawing.SystemColors.WindowText
		oFormat.Location = New System.Drawing.Point(122, 103)
		oFormat.Name = "oFormat"
		oFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
		oFormat.Size = New System.Drawing.Size(95, 22)
		oFormat.TabIndex = 419
		Label2.AutoSize = True
		Label2.BackColor = System.Drawing.SystemColors.Control
		Label2.Cursor = System.Windows.Forms.Cursors.Default
		Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Label2.Location = New System.Drawing.Point(76, 106)
		Label2.Name = "Label2"
		Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label2.Size = New System.Drawing.Size(40, 14)
		Label2.TabIndex = 420
		Label2.Text = "Format"
		frameBatch.BackColor = System.Drawing.SystemColors.Control
		frameBatch.Controls.Add(cmdBatch_Download)
		frameBatch.Controls.Add(pctBatch)
		frameBatch.ForeColor = System.Drawing.Color.Black
		frameBatch.Location = New System.Drawing.Point(545, 8)
		frameBatch.Name = "frameBatch"
		frameBatch.RightToLeft = System.Windows.Forms.RightToLeft.No
		frameBatch.Size = New System.Drawing.Size(313, 160)
		frameBatch.TabIndex = 426
		frameBatch.TabStop = False
		frameBatch.Text = "Batch"
		cmdBatch_Download.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		cmdBatch_Download.Cursor = System.Windows.Forms.Cursors.Default
		cmdBatch_Download.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdBatch_Download.ForeColor = System.Drawing.SystemColors.ControlText
		cmdBatch_Download.Location = New System.Drawing.Point(76, 20)
		cmdBatch_Download.Name = "cmdBatch_Download"
		cmdBatch_Download.RightToLeft = System.Windows.Forms.RightToLeft.No
	End Sub
#End Region 
End Class
