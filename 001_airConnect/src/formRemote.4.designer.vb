Partial Class formRemote
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Me.txtCAN_Target_CanId.Location = New System.Drawing.Point(188, 92)
        Me.txtCAN_Target_CanId.MaxLength = 8
        Me.txtCAN_Target_CanId.Name = "txtCAN_Target_CanId"
        Me.txtCAN_Target_CanId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCAN_Target_CanId.Size = New System.Drawing.Size(135, 21)
        Me.txtCAN_Target_CanId.TabIndex = 38
        Me.frameCAN_airIDFormat.Controls.Add(radCAN_air_CanIdFormat_EXT)
        Me.frameCAN_airIDFormat.Controls.Add(radCAN_air_CanIdFormat_Normal)
        Me.frameCAN_airIDFormat.ForeColor = System.Drawing.Color.Blue
        Me.frameCAN_airIDFormat.Location = New System.Drawing.Point(188, 119)
        Me.frameCAN_airIDFormat.Name = "frameCAN_airIDFormat"
        Me.frameCAN_airIDFormat.Size = New System.Drawing.Size(135, 45)
        Me.frameCAN_airIDFormat.TabIndex = 48
        Me.frameCAN_airIDFormat.TabStop = False
        Me.radCAN_air_CanIdFormat_EXT.AutoSize = True
        Me.radCAN_air_CanIdFormat_EXT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radCAN_air_CanIdFormat_EXT.Location = New System.Drawing.Point(78, 17)
        Me.radCAN_air_CanIdFormat_EXT.Name = "radCAN_air_CanIdFormat_EXT"
        Me.radCAN_air_CanIdFormat_EXT.Size = New System.Drawing.Size(47, 19)
        Me.radCAN_air_CanIdFormat_EXT.TabIndex = 40
        Me.radCAN_air_CanIdFormat_EXT.TabStop = True
        Me.radCAN_air_CanIdFormat_EXT.Text = "EXT"
        Me.radCAN_air_CanIdFormat_EXT.UseVisualStyleBackColor = True
        Me.radCAN_air_CanIdFormat_Normal.AutoSize = True
        Me.radCAN_air_CanIdFormat_Normal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radCAN_air_CanIdFormat_Normal.Location = New System.Drawing.Point(6, 17)
        Me.radCAN_air_CanIdFormat_Normal.Name = "radCAN_air_CanIdFormat_Normal"
        Me.radCAN_air_CanIdFormat_Normal.Size = New System.Drawing.Size(66, 19)
        Me.radCAN_air_CanIdFormat_Normal.TabIndex = 39
        Me.radCAN_air_CanIdFormat_Normal.TabStop = True
        Me.radCAN_air_CanIdFormat_Normal.Text = "Normal"
        Me.radCAN_air_CanIdFormat_Normal.UseVisualStyleBackColor = True
        Me.frameCAN_TargetIDFormat.Controls.Add(radCAN_Target_CanIdFormat_EXT)
        Me.frameCAN_TargetIDFormat.Controls.Add(radCAN_Target_CanIdFormat_Normal)
        Me.frameCAN_TargetIDFormat.ForeColor = System.Drawing.Color.Blue
        Me.frameCAN_TargetIDFormat.Location = New System.Drawing.Point(188, 45)
        Me.frameCAN_TargetIDFormat.Name = "frameCAN_TargetIDFormat"
        Me.frameCAN_TargetIDFormat.Size = New System.Drawing.Size(135, 45)
        Me.frameCAN_TargetIDFormat.TabIndex = 47
        Me.frameCAN_TargetIDFormat.TabStop = False
        Me.radCAN_Target_CanIdFormat_EXT.AutoSize = True
        Me.radCAN_Target_CanIdFormat_EXT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radCAN_Target_CanIdFormat_EXT.Location = New System.Drawing.Point(78, 17)
        Me.radCAN_Target_CanIdFormat_EXT.Name = "radCAN_Target_CanIdFormat_EXT"
        Me.radCAN_Target_CanIdFormat_EXT.Size = New System.Drawing.Size(47, 19)
        Me.radCAN_Target_CanIdFormat_EXT.TabIndex = 34
        Me.radCAN_Target_CanIdFormat_EXT.TabStop = True
        Me.radCAN_Target_CanIdFormat_EXT.Text = "EXT"
        Me.radCAN_Target_CanIdFormat_EXT.UseVisualStyleBackColor = True
        Me.radCAN_Target_CanIdFormat_Normal.AutoSize = True
        Me.radCAN_Target_CanIdFormat_Normal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radCAN_Target_CanIdFormat_Normal.Location = New System.Drawing.Point(6, 17)
        Me.radCAN_Target_CanIdFormat_Normal.Name = "radCAN_Target_CanIdFormat_Normal"
        Me.radCAN_Target_CanIdFormat_Normal.Size = New System.Drawing.Size(66, 19)
        Me.radCAN_Target_CanIdFormat_Normal.TabIndex = 36
        Me.radCAN_Target_CanIdFormat_Normal.TabStop = True
        Me.radCAN_Target_CanIdFormat_Normal.Text = "Normal"
        Me.radCAN_Target_CanIdFormat_Normal.UseVisualStyleBackColor = True
        Me.cmbCAN_Baudrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCAN_Baudrate.FormattingEnabled = True
        Me.cmbCAN_Baudrate.Location = New System.Drawing.Point(188, 16)
        Me.cmbCAN_Baudrate.Name = "cmbCAN_Baudrate"
        Me.cmbCAN_Baudrate.Size = New System.Drawing.Size(135, 23)
        Me.cmbCAN_Baudrate.TabIndex = 35
        Me.lblCAN_air_CanId.AutoSize = True
        Me.lblCAN_air_CanId.BackColor = System.Drawing.SystemColors.Control
        Me.lblCAN_air_CanId.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCAN_air_CanId.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCAN_air_CanId.Location = New System.Drawing.Point(6, 173)
        Me.lblCAN_air_CanId.Name = "lblCAN_air_CanId"
        Me.lblCAN_air_CanId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCAN_air_CanId.Size = New System.Drawing.Size(115, 15)
        Me.lblCAN_air_CanId.TabIndex = 46
        Me.lblCAN_air_CanId.Text = "air -> Target CAN ID"
        Me.lblCAN_airIDFormat.AutoSize = True
        Me.lblCAN_airIDFormat.BackColor = System.Drawing.SystemColors.Control
        Me.lblCAN_airIDFormat.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCAN_airIDFormat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCAN_airIDFormat.Location = New System.Drawing.Point(6, 138)
        Me.lblCAN_airIDFormat.Name = "lblCAN_airIDFormat"
        Me.lblCAN_airIDFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCAN_airIDFormat.Size = New System.Drawing.Size(157, 15)
        Me.lblCAN_airIDFormat.TabIndex = 45
        Me.lblCAN_airIDFormat.Text = "air -> Target CAN ID Format"
        Me.lblCAN_Target_CanId.AutoSize = True
        Me.lblCAN_Target_CanId.BackColor = System.Drawing.SystemColors.Control
        Me.lblCAN_Target_CanId.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCAN_Target_CanId.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCAN_Target_CanId.Location = New System.Drawing.Point(6, 95)
        Me.lblCAN_Target_CanId.Name = "lblCAN_Target_CanId"
        Me.lblCAN_Target_CanId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCAN_Target_CanId.Size = New System.Drawing.Size(115, 15)
        Me.lblCAN_Target_CanId.TabIndex = 44
        Me.lblCAN_Target_CanId.Text = "Target -> air CAN ID"
        Me.lblCAN_TargetIDFormat.AutoSize = True
        Me.lblCAN_TargetIDFormat.BackColor = System.Drawing.SystemColors.Control
        Me.lblCAN_TargetIDFormat.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCAN_TargetIDFormat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCAN_TargetIDFormat.Location = New System.Drawing.Point(6, 64)
        Me.lblCAN_TargetIDFormat.Name = "lblCAN_TargetIDFormat"
        Me.lblCAN_TargetIDFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCAN_TargetIDFormat.Size = New System.Drawing.Size(157, 15)
        Me.lblCAN_TargetIDFormat.TabIndex = 43
        Me.lblCAN_TargetIDFormat.Text = "Target -> air CAN ID Format"
        Me.lblCAN_Baudrate.AutoSize = True
        Me.lblCAN_Baudrate.BackColor = System.Drawing.SystemColors.Control
        Me.lblCAN_Baudrate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCAN_Baudrate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCAN_Baudrate.Location = New System.Drawing.Point(6, 19)
        Me.lblCAN_Baudrate.Name = "lblCAN_Baudrate"
        Me.lblCAN_Baudrate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCAN_Baudrate.Size = New System.Drawing.Size(85, 15)
        Me.lblCAN_Baudrate.TabIndex = 42
        Me.lblCAN_Baudrate.Text = "CAN Baudrate"
        Me.frameKLine_Interface.Controls.Add(cmbKLine_Baudrate)
        Me.frameKLine_Interface.Controls.Add(lblKLine_Baudrate)
        Me.frameKLine_Interface.ForeColor = System.Drawing.Color.Blue
        Me.frameKLine_Interface.Location = New System.Drawing.Point(393, 298)
        Me.frameKLine_Interface.Name = "frameKLine_Interface"
        Me.frameKLine_Interface.Size = New System.Drawing.Size(337, 45)
        Me.frameKLine_Interface.TabIndex = 52
        Me.frameKLine_Interface.TabStop = False
        Me.frameKLine_Interface.Text = "K-Line Interface"
        Me.cmbKLine_Baudrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKLine_Baudrate.FormattingEnabled = True
        Me.cmbKLine_Baudrate.Location = New System.Drawing.Point(188, 16)
        Me.cmbKLine_Baudrate.Name = "cmbKLine_Baudrate"
        Me.cmbKLine_Baudrate.Size = New System.Drawing.Size(135, 23)
        Me.cmbKLine_Baudrate.TabIndex = 50
        Me.lblKLine_Baudrate.AutoSize = True
        Me.lblKLine_Baudrate.BackColor = System.Drawing.SystemColors.Control
        Me.lblKLine_Baudrate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKLine_Baudrate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKLine_Baudrate.Location = New System.Drawing.Point(6, 19)
        Me.lblKLine_Baudrate.Name = "lblKLine_Baudrate"
        Me.lblKLine_Baudrate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKLine_Baudrate.Size = New System.Drawing.Size(96, 15)
        Me.lblKLine_Baudrate.TabIndex = 51
        Me.lblKLine_Baudrate.Text = "K-Line Baudrate"
        Me.frameVBAT_Threshold.Controls.Add(lblVBAT_Threshold1)
        Me.frameVBAT_Threshold.Controls.Add(lblVBAT_Threshold2)
        Me.frameVBAT_Threshold.Controls.Add(txtVBAT_Threshold)
        Me.frameVBAT_Threshold.ForeColor = System.Drawing.Color.Blue
        Me.frameVBAT_Threshold.Location = New System.Drawing.Point(393, 349)
        Me.frameVBAT_Threshold.Name = "frameVBAT_Threshold"
        Me.frameVBAT_Threshold.Size = New System.Drawing.Size(337, 45)
        Me.frameVBAT_Threshold.TabIndex = 56
        Me.frameVBAT_Threshold.TabStop = False
        Me.frameVBAT_Threshold.Text = "VBAT Threshold"
        Me.lblVBAT_Threshold1.AutoSize = True
        Me.lblVBAT_Threshold1.BackColor = System.Drawing.SystemColors.Control
        Me.lblVBAT_Threshold1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVBAT_Threshold1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVBAT_Threshold1.Location = New System.Drawing.Point(6, 19)
        Me.lblVBAT_Threshold1.Name = "lblVBAT_Threshold1"
        Me.lblVBAT_Threshold1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVBAT_Threshold1.Size = New System.Drawing.Size(94, 15)
        Me.lblVBAT_Threshold1.TabIndex = 54
        Me.lblVBAT_Threshold1.Text = "VBAT Threshold"
        Me.lblVBAT_Threshold2.AutoSize = True
        Me.lblVBAT_Threshold2.BackColor = System.Drawing.SystemColors.Control
        Me.lblVBAT_Threshold2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVBAT_Threshold2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVBAT_Threshold2.Location = New System.Drawing.Point(303, 19)
        Me.lblVBAT_Threshold2.Name = "lblVBAT_Threshold2"
        Me.lblVBAT_Threshold2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVBAT_Threshold2.Size = New System.Drawing.Size(20, 15)
        Me.lblVBAT_Threshold2.TabIndex = 55
        Me.lblVBAT_Threshold2.Text = "[V]"
        Me.txtVBAT_Threshold.AcceptsReturn = True
        Me.txtVBAT_Threshold.BackColor = System.Drawing.SystemColors.Window
        Me.txtVBAT_Threshold.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVBAT_Threshold.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVBAT_Threshold.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtVBAT_Threshold.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtVBAT_Threshold.Location = New System.Drawing.Point(188, 16)
        Me.txtVBAT_Threshold.MaxLength = 4
        Me.txtVBAT_Threshold.Name = "txtVBAT_Threshold"
        Me.txtVBAT_Threshold.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtVBAT_Threshold.Size = New System.Drawing.Size(109, 21)
        Me.txtVBAT_Threshold.TabIndex = 53
        Me.frameMemoryConfiguration.Controls.Add(cmdShowMemoryConfigurationWindow)
        Me.frameMemoryConfiguration.ForeColor = System.Drawing.Color.Blue
        Me.frameMemoryConfiguration.Location = New System.Drawing.Point(12, 458)
        Me.frameMemoryConfiguration.Name = "frameMemoryConfiguration"
        Me.frameMemoryConfiguration.Size = New System.Drawing.Size(356, 67)
        Me.frameMemoryConfiguration.TabIndex = 34
        Me.frameMemoryConfiguration.TabStop = False
        Me.frameMemoryConfiguration.Text = "Memory Configuration"
        Me.cmdShowMemoryConfigurationWindow.BackColor = System.Drawing.SystemColors.Control
        Me.cmdShowMemoryConfigurationWindow.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowMemoryConfigurationWindow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowMemoryConfigurationWindow.Location = New System.Drawing.Point(6, 20)
        Me.cmdShowMemoryConfigurationWindow.Name = "cmdShowMemoryConfigurationWindow"
        Me.cmdShowMemoryConfigurationWindow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowMemoryConfigurationWindow.Size = New System.Drawing.Size(169, 36)
        Me.cmdShowMemoryConfigurationWindow.TabIndex = 33
        Me.cmdShowMemoryConfigurationWindow.Text = "Modify"
        Me.cmdShowMemoryConfigurationWindow.UseVisualStyleBackColor = False
        Me.frameSUMDisplay.Controls.Add(FUNC_93)
        Me.frameSUMDisplay.ForeColor = System.Drawing.Color.Blue
        Me.frameSUMDisplay.Location = New System.Drawing.Point(12, 385)
        Me.frameSUMDisplay.Name = "frameSUMDisplay"
        Me.frameSUMDisplay.Size = New System.Drawing.Size(356, 67)
        Me.frameSUMDisplay.TabIndex = 32
        Me.frameSUMDisplay.TabStop = False
        Me.frameSUMDisplay.Text = "Buffer Memory SUM"
        Me.FUNC_93.BackColor = System.Drawing.SystemColors.Control
        Me.FUNC_93.Cursor = System.Windows.Forms.Cursors.Default
        Me.FUNC_93.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FUNC_93.Location = New System.Drawing.Point(6, 20)
        Me.FUNC_93.Name = "FUNC_93"
        Me.FUNC_93.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FUNC_93.Size = New System.Drawing.Size(169, 36)
        Me.FUNC_93.TabIndex = 31
        Me.FUNC_93.Text = "SUM Display"
        Me.FUNC_93.UseVisualStyleBackColor = False
        Me.frameTargetActionCurrentFile.BackColor = System.Drawing.SystemColors.Control
        Me.frameTargetActionCurrentFile.Controls.Add(C_File_TargetAction)
        Me.frameTargetActionCurrentFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameTargetActionCurrentFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.frameTargetActionCurrentFile.Location = New System.Drawing.Point(12, 25)
        Me.frameTargetActionCurrentFile.Name = "frameTargetActionCurrentFile"
        Me.frameTargetActionCurrentFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTargetActionCurrentFile.Size = New System.Drawing.Size(356, 53)
        Me.frameTargetActionCurrentFile.TabIndex = 14
        Me.frameTargetActionCurrentFile.TabStop = False
        Me.frameTargetActionCurrentFile.Text = "Current Object File"
        Me.C_File_TargetAction.BackColor = System.Drawing.Color.Cyan
        Me.C_File_TargetAction.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.C_File_TargetAction.Cursor = System.Windows.Forms.Cursors.Default
        Me.C_File_TargetAction.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_File_TargetAction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.C_File_TargetAction.Location = New System.Drawing.Point(9, 20)
        Me.C_File_TargetAction.Name = "C_File_TargetAction"
        Me.C_File_TargetAction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.C_File_TargetAction.Size = New System.Drawing.Size(336, 25)
        Me.C_File_TargetAction.TabIndex = 13
        Me.cmdTargetActionCancelParameter.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTargetActionCancelParameter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTargetActionCancelParameter.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTargetActionCancelParameter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTargetActionCancelParameter.Location = New System.Drawing.Point(754, 526)
        Me.cmdTargetActionCancelParameter.Name = "cmdTargetActionCancelParameter"
        Me.cmdTargetActionCancelParameter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTargetActionCancelParameter.Size = New System.Drawing.Size(111, 34)
        Me.cmdTargetActionCancelParameter.TabIndex = 58
        Me.cmdTargetActionCancelParameter.Text = "Cancel"
        Me.cmdTargetActionCancelParameter.UseVisualStyleBackColor = False
        Me.cmdTargetActionSetParameter.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTargetActionSetParameter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTargetActionSetParameter.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTargetActionSetParameter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTargetActionSetParameter.Location = New System.Drawing.Point(754, 486)
        Me.cmdTargetActionSetParameter.Name = "cmdTargetActionSetParameter"
        Me.cmdTargetActionSetParameter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTargetActionSetParameter.Size = New System.Drawing.Size(111, 34)
        Me.cmdTargetActionSetParameter.TabIndex = 57
        Me.cmdTargetActionSetParameter.Text = "Set Parameter"
        Me.cmdTargetActionSetParameter.UseVisualStyleBackColor = False
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(SUM_MODE)
        Me.Frame5.Controls.Add(copy)
        Me.Frame5.Controls.Add(Label60)
        Me.Frame5.Controls.Add(epr)
        Me.Frame5.Controls.Add(read)
        Me.Frame5.Controls.Add(program)
        Me.Frame5.Controls.Add(blank)
        Me.Frame5.Controls.Add(erase_Renamed)
        Me.Frame5.Controls.Add(Verify_MODE)
        Me.Frame5.Controls.Add(Frame6)
        Me.Frame5.Controls.Add(Label66)
        Me.Frame5.ForeColor = System.Drawing.Color.Blue
        Me.Frame5.Location = New System.Drawing.Point(12, 84)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(356, 295)
        Me.Frame5.TabIndex = 30
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Target Action"
        Me.SUM_MODE.BackColor = System.Drawing.SystemColors.Window
        Me.SUM_MODE.Cursor = System.Windows.Forms.Cursors.Default
        Me.SUM_MODE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SUM_MODE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SUM_MODE.Location = New System.Drawing.Point(184, 164)
        Me.SUM_MODE.Name = "SUM_MODE"
        Me.SUM_MODE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SUM_MODE.Size = New System.Drawing.Size(153, 23)
        Me.SUM_MODE.TabIndex = 24
        Me.copy.BackColor = System.Drawing.SystemColors.Control
        Me.copy.Cursor = System.Windows.Forms.Cursors.Default
        Me.copy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.copy.Location = New System.Drawing.Point(6, 230)
        Me.copy.Name = "copy"
        Me.copy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.copy.Size = New System.Drawing.Size(169, 36)
        Me.copy.TabIndex = 20
        Me.copy.Text = "COPY"
        Me.copy.UseVisualStyleBackColor = False
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.SystemColors.Control
        Me.Label60.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label60.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label60.Location = New System.Drawing.Point(182, 146)
        Me.Label60.Name = "Label60"
        Me.Label60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label60.Size = New System.Drawing.Size(123, 15)
        Me.Label60.TabIndex = 29
        Me.Label60.Text = "SUM Calc/Disp Mode" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.epr.BackColor = System.Drawing.SystemColors.Control
        Me.epr.Cursor = System.Windows.Forms.Cursors.Default
        Me.epr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.epr.Location = New System.Drawing.Point(6, 20)
        Me.epr.Name = "epr"
        Me.epr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.epr.Size = New System.Drawing.Size(169, 36)
        Me.epr.TabIndex = 15
        Me.epr.Text = "E.P.R"
        Me.epr.UseVisualStyleBackColor = False
        Me.read.BackColor = System.Drawing.SystemColors.Control
        Me.read.Cursor = System.Windows.Forms.Cursors.Default
        Me.read.ForeColor = System.Drawing.SystemColors.ControlText
        Me.read.Location = New System.Drawing.Point(6, 188)
        Me.read.Name = "read"
        Me.read.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.read.Size = New System.Drawing.Size(169, 36)
        Me.read.TabIndex = 19
        Me.read.Text = "READ"
        Me.read.UseVisualStyleBackColor = False
        Me.program.BackColor = System.Drawing.SystemColors.Control
        Me.program.Cursor = System.Windows.Forms.Cursors.Default
        Me.program.ForeColor = System.Drawing.SystemColors.ControlText
        Me.program.Location = New System.Drawing.Point(6, 146)
        Me.program.Name = "program"
        Me.program.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.program.Size = New System.Drawing.Size(169, 36)
        Me.program.TabIndex = 18
        Me.program.Text = "PROGRAM"
        Me.program.UseVisualStyleBackColor = False
        Me.blank.BackColor = System.Drawing.SystemColors.Control
        Me.blank.Cursor = System.Windows.Forms.Cursors.Default
        Me.blank.ForeColor = System.Drawing.SystemColors.ControlText
        Me.blank.Location = New System.Drawing.Point(6, 104)
        Me.blank.Name = "blank"
        Me.blank.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.blank.Size = New System.Drawing.Size(169, 36)
        Me.blank.TabIndex = 17
        Me.blank.Text = "BLANK"
        Me.blank.UseVisualStyleBackColor = False
        Me.erase_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.erase_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.erase_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.erase_Renamed.Location = New System.Drawing.Point(6, 62)
        Me.erase_Renamed.Name = "erase_Renamed"
        Me.erase_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.erase_Renamed.Size = New System.Drawing.Size(169, 36)
        Me.erase_Renamed.TabIndex = 16
        Me.erase_Renamed.Text = "ERASE"
        Me.erase_Renamed.UseVisualStyleBackColor = False
        Me.Verify_MODE.BackColor = System.Drawing.SystemColors.Window
        Me.Verify_MODE.Cursor = System.Windows.Forms.Cursors.Default
        Me.Verify_MODE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Verify_MODE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Verify_MODE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Verify_MODE.Location = New System.Drawing.Point(184, 118)
        Me.Verify_MODE.Name = "Verify_MODE"
        Me.Verify_MODE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Verify_MODE.Size = New System.Drawing.Size(153, 22)
        Me.Verify_MODE.TabIndex = 23
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(F_F0_L)
        Me.Frame6.Controls.Add(F_F0_F)
        Me.Frame6.Controls.Add(Label9)
        Me.Frame6.Controls.Add(Label8)
        Me.Frame6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame6.Location = New System.Drawing.Point(184, 19)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(161, 79)
        Me.Frame6.TabIndex = 27
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "Address"
        Me.F_F0_L.AcceptsReturn = True
        Me.F_F0_L.BackColor = System.Drawing.SystemColors.Window
        Me.F_F0_L.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.F_F0_L.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F_F0_L.ForeColor = System.Drawing.SystemColors.WindowText
        Me.F_F0_L.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.F_F0_L.Location = New System.Drawing.Point(88, 48)
        Me.F_F0_L.MaxLength = 8
        Me.F_F0_L.Name = "F_F0_L"
        Me.F_F0_L.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F_F0_L.Size = New System.Drawing.Size(65, 20)
        Me.F_F0_L.TabIndex = 22
        Me.F_F0_F.AcceptsReturn = True
        Me.F_F0_F.BackColor = System.Drawing.SystemColors.Window
        Me.F_F0_F.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.F_F0_F.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F_F0_F.ForeColor = System.Drawing.SystemColors.WindowText
        Me.F_F0_F.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.F_F0_F.Location = New System.Drawing.Point(88, 24)
        Me.F_F0_F.MaxLength = 8
        Me.F_F0_F.Name = "F_F0_F"
        Me.F_F0_F.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F_F0_F.Size = New System.Drawing.Size(65, 20)
        Me.F_F0_F.TabIndex = 21
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(8, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(75, 14)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Last  Address"
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(75, 14)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "First  Address"
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.SystemColors.Control
        Me.Label66.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label66.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label66.Location = New System.Drawing.Point(181, 101)
        Me.Label66.Name = "Label66"
        Me.Label66.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label66.Size = New System.Drawing.Size(65, 14)
        Me.Label66.TabIndex = 28
        Me.Label66.Text = "Verify Mode"
        Me.Line4.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line4.Location = New System.Drawing.Point(-4798, 232)
        Me.Line4.Name = "Line4"
        Me.Line4.Size = New System.Drawing.Size(384, 1)
        Me.Line4.TabIndex = 344
        Me.Line2.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line2.Location = New System.Drawing.Point(-4798, 184)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(384, 1)
        Me.Line2.TabIndex = 345
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(-4798, 56)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(1, 392)
        Me.Line1.TabIndex = 346
        Me._SSTab1_TabPage2.Controls.Add(cmdSpecificParameterCancelParameter)
        Me._SSTab1_TabPage2.Controls.Add(cmdSpecificParameterSetParameter)
        Me._SSTab1_TabPage2.Controls.Add(Label49)
        Me._SSTab1_TabPage2.Controls.Add(Label10)
        Me._SSTab1_TabPage2.Controls.Add(Frame14)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 40)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(875, 570)
        Me._SSTab1_TabPage2.TabIndex = 3
        Me._SSTab1_TabPage2.Text = "Specific Parameter"
        Me.cmdSpecificParameterCancelParameter.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSpecificParameterCancelParameter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSpecificParameterCancelParameter.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSpecificParameterCancelParameter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSpecificParameterCancelParameter.Location = New System.Drawing.Point(754, 526)
        Me.cmdSpecificParameterCancelParameter.Name = "cmdSpecificParameterCancelParameter"
        Me.cmdSpecificParameterCancelParameter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSpecificParameterCancelParameter.Size = New System.Drawing.Size(111, 34)
        Me.cmdSpecificParameterCancelParameter.TabIndex = 282
        Me.cmdSpecificParameterCancelParameter.Text = "Cancel"
        Me.cmdSpecificParameterCancelParameter.UseVisualStyleBackColor = False
        Me.cmdSpecificParameterSetParameter.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSpecificParameterSetParameter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSpecificParameterSetParameter.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSpecificParameterSetParameter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSpecificParameterSetParameter.Location = New System.Drawing.Point(754, 486)
        Me.cmdSpecificParameterSetParameter.Name = "cmdSpecificParameterSetParameter"
        Me.cmdSpecificParameterSetParameter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSpecificParameterSetParameter.Size = New System.Drawing.Size(111, 34)
        Me.cmdSpecificParameterSetParameter.TabIndex = 281
        Me.cmdSpecificParameterSetParameter.Text = "Set Parameter"
        Me.cmdSpecificParameterSetParameter.UseVisualStyleBackColor = False
        Me.Label49.BackColor = System.Drawing.SystemColors.Control
        Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label49.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Red
        Me.Label49.Location = New System.Drawing.Point(340, 390)
        Me.Label49.Name = "Label49"
        Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label49.Size = New System.Drawing.Size(177, 33)
        Me.Label49.TabIndex = 279
        Me.Label49.Text = "- WARNING -"
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(251, 423)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(383, 49)
        Me.Label10.TabIndex = 280
        Me.Label10.Text = "These parameter should not be changed. Contact to SYVAREL in details."
        Me.Frame14.BackColor = System.Drawing.SystemColors.Control
        Me.Frame14.Controls.Add(_FUNC8_1_143)
        Me.Frame14.Controls.Add(_FUNC8_1_142)
        Me.Frame14.Controls.Add(_FUNC8_1_141)
        Me.Frame14.Controls.Add(_FUNC8_1_140)
        Me.Frame14.Controls.Add(_FUNC8_1_139)
        Me.Frame14.Controls.Add(_FUNC8_1_138)
        Me.Frame14.Controls.Add(_FUNC8_1_137)
        Me.Frame14.Controls.Add(_FUNC8_1_136)
        Me.Frame14.Controls.Add(_FUNC8_1_135)
        Me.Frame14.Controls.Add(_FUNC8_1_134)
        Me.Frame14.Controls.Add(_FUNC8_1_133)
        Me.Frame14.Controls.Add(_FUNC8_1_132)
        Me.Frame14.Controls.Add(_FUNC8_1_131)
        Me.Frame14.Controls.Add(_FUNC8_1_130)
        Me.Frame14.Controls.Add(_FUNC8_1_129)
        Me.Frame14.Controls.Add(_FUNC8_1_128)
        Me.Frame14.Controls.Add(_FUNC8_1_127)
        Me.Frame14.Controls.Add(_FUNC8_1_126)
        Me.Frame14.Controls.Add(_FUNC8_1_125)
        Me.Frame14.Controls.Add(_FUNC8_1_124)
        Me.Frame14.Controls.Add(_FUNC8_1_123)
        Me.Frame14.Controls.Add(_FUNC8_1_122)
        Me.Frame14.Controls.Add(_FUNC8_1_121)
        Me.Frame14.Controls.Add(_FUNC8_1_120)
        Me.Frame14.Controls.Add(_FUNC8_1_119)
        Me.Frame14.Controls.Add(_FUNC8_1_118)
        Me.Frame14.Controls.Add(_FUNC8_1_117)
        Me.Frame14.Controls.Add(_FUNC8_1_116)
        Me.Frame14.Controls.Add(_FUNC8_1_115)
        Me.Frame14.Controls.Add(_FUNC8_1_114)
        Me.Frame14.Controls.Add(_FUNC8_1_113)
        Me.Frame14.Controls.Add(_FUNC8_1_112)
        Me.Frame14.Controls.Add(_FUNC8_1_111)
        Me.Frame14.Controls.Add(_FUNC8_1_110)
        Me.Frame14.Controls.Add(_FUNC8_1_109)
        Me.Frame14.Controls.Add(_FUNC8_1_108)
        Me.Frame14.Controls.Add(_FUNC8_1_107)
        Me.Frame14.Controls.Add(_FUNC8_1_106)
        Me.Frame14.Controls.Add(_FUNC8_1_105)
        Me.Frame14.Controls.Add(_FUNC8_1_104)
        Me.Frame14.Controls.Add(_FUNC8_1_103)
        Me.Frame14.Controls.Add(_FUNC8_1_102)
        Me.Frame14.Controls.Add(_FUNC8_1_101)
        Me.Frame14.Controls.Add(_FUNC8_1_100)
        Me.Frame14.Controls.Add(_FUNC8_1_99)
        Me.Frame14.Controls.Add(_FUNC8_1_98)
        Me.Frame14.Controls.Add(_FUNC8_1_97)
        Me.Frame14.Controls.Add(_FUNC8_1_96)
        Me.Frame14.Controls.Add(_FUNC8_1_95)
        Me.Frame14.Controls.Add(_FUNC8_1_94)
        Me.Frame14.Controls.Add(_FUNC8_1_93)
        Me.Frame14.Controls.Add(_FUNC8_1_92)
        Me.Frame14.Controls.Add(_FUNC8_1_91)
        Me.Frame14.Controls.Add(_FUNC8_1_90)
        Me.Frame14.Controls.Add(_FUNC8_1_89)
        Me.Frame14.Controls.Add(_FUNC8_1_88)
        Me.Frame14.Controls.Add(_FUNC8_1_87)
        Me.Frame14.Controls.Add(_FUNC8_1_86)
        Me.Frame14.Controls.Add(_FUNC8_1_85)
        Me.Frame14.Controls.Add(_FUNC8_1_84)
        Me.Frame14.Controls.Add(_FUNC8_1_83)
        Me.Frame14.Controls.Add(_FUNC8_1_82)
        Me.Frame14.Controls.Add(_FUNC8_1_81)
        Me.Frame14.Controls.Add(_FUNC8_1_80)
        Me.Frame14.Controls.Add(_FUNC8_1_79)
        Me.Frame14.Controls.Add(_FUNC8_1_78)
        Me.Frame14.Controls.Add(_FUNC8_1_77)
        Me.Frame14.Controls.Add(_FUNC8_1_76)
        Me.Frame14.Controls.Add(_FUNC8_1_75)
        Me.Frame14.Controls.Add(_FUNC8_1_74)
        Me.Frame14.Controls.Add(_FUNC8_1_73)
        Me.Frame14.Controls.Add(_FUNC8_1_72)
        Me.Frame14.Controls.Add(_FUNC8_1_71)
        Me.Frame14.Controls.Add(_FUNC8_1_70)
        Me.Frame14.Controls.Add(_FUNC8_1_69)
        Me.Frame14.Controls.Add(_FUNC8_1_68)
        Me.Frame14.Controls.Add(_FUNC8_1_67)
        Me.Frame14.Controls.Add(_FUNC8_1_66)
        Me.Frame14.Controls.Add(_FUNC8_1_65)
        Me.Frame14.Controls.Add(_FUNC8_1_64)
        Me.Frame14.Controls.Add(_FUNC8_1_48)
        Me.Frame14.Controls.Add(_FUNC8_1_49)
        Me.Frame14.Controls.Add(_FUNC8_1_50)
        Me.Frame14.Controls.Add(_FUNC8_1_51)
        Me.Frame14.Controls.Add(_FUNC8_1_52)
        Me.Frame14.Controls.Add(_FUNC8_1_53)
        Me.Frame14.Controls.Add(_FUNC8_1_54)
        Me.Frame14.Controls.Add(_FUNC8_1_55)
        Me.Frame14.Controls.Add(_FUNC8_1_56)
        Me.Frame14.Controls.Add(_FUNC8_1_57)
        Me.Frame14.Controls.Add(_FUNC8_1_58)
        Me.Frame14.Controls.Add(_FUNC8_1_59)
        Me.Frame14.Controls.Add(_FUNC8_1_60)
        Me.Frame14.Controls.Add(_FUNC8_1_61)
        Me.Frame14.Controls.Add(_FUNC8_1_62)
        Me.Frame14.Controls.Add(_FUNC8_1_63)
        Me.Frame14.Controls.Add(_FUNC8_1_32)
        Me.Frame14.Controls.Add(_FUNC8_1_33)
        Me.Frame14.Controls.Add(_FUNC8_1_34)
        Me.Frame14.Controls.Add(_FUNC8_1_35)
        Me.Frame14.Controls.Add(_FUNC8_1_36)
        Me.Frame14.Controls.Add(_FUNC8_1_37)
        Me.Frame14.Controls.Add(_FUNC8_1_38)
        Me.Frame14.Controls.Add(_FUNC8_1_39)
        Me.Frame14.Controls.Add(_FUNC8_1_40)
        Me.Frame14.Controls.Add(_FUNC8_1_41)
        Me.Frame14.Controls.Add(_FUNC8_1_42)
        Me.Frame14.Controls.Add(_FUNC8_1_43)
        Me.Frame14.Controls.Add(_FUNC8_1_44)
        Me.Frame14.Controls.Add(_FUNC8_1_45)
        Me.Frame14.Controls.Add(_FUNC8_1_46)
        Me.Frame14.Controls.Add(_FUNC8_1_47)
        Me.Frame14.Controls.Add(_FUNC8_1_16)
        Me.Frame14.Controls.Add(_FUNC8_1_17)
        Me.Frame14.Controls.Add(_FUNC8_1_18)
        Me.Frame14.Controls.Add(_FUNC8_1_19)
        Me.Frame14.Controls.Add(_FUNC8_1_20)
        Me.Frame14.Controls.Add(_FUNC8_1_21)
        Me.Frame14.Controls.Add(_FUNC8_1_22)
        Me.Frame14.Controls.Add(_FUNC8_1_23)
        Me.Frame14.Controls.Add(_FUNC8_1_24)
        Me.Frame14.Controls.Add(_FUNC8_1_25)
        Me.Frame14.Controls.Add(_FUNC8_1_26)
        Me.Frame14.Controls.Add(_FUNC8_1_27)
        Me.Frame14.Controls.Add(_FUNC8_1_28)
        Me.Frame14.Controls.Add(_FUNC8_1_29)
        Me.Frame14.Controls.Add(_FUNC8_1_30)
        Me.Frame14.Controls.Add(_FUNC8_1_31)
        Me.Frame14.Controls.Add(_FUNC8_1_0)
        Me.Frame14.Controls.Add(_FUNC8_1_1)
        Me.Frame14.Controls.Add(_FUNC8_1_2)
        Me.Frame14.Controls.Add(_FUNC8_1_3)
        Me.Frame14.Controls.Add(_FUNC8_1_4)
        Me.Frame14.Controls.Add(_FUNC8_1_5)
        Me.Frame14.Controls.Add(_FUNC8_1_6)
        Me.Frame14.Controls.Add(_FUNC8_1_7)
        Me.Frame14.Controls.Add(_FUNC8_1_8)
        Me.Frame14.Controls.Add(_FUNC8_1_9)
        Me.Frame14.Controls.Add(_FUNC8_1_10)
        Me.Frame14.Controls.Add(_FUNC8_1_11)
        Me.Frame14.Controls.Add(_FUNC8_1_12)
        Me.Frame14.Controls.Add(_FUNC8_1_13)
        Me.Frame14.Controls.Add(_FUNC8_1_14)
        Me.Frame14.Controls.Add(_FUNC8_1_15)
        Me.Frame14.Controls.Add(_FUNC8_1_CHR_8)
        Me.Frame14.Controls.Add(_FUNC8_1_CHR_7)
        Me.Frame14.Controls.Add(_FUNC8_1_CHR_6)
        Me.Frame14.Controls.Add(_FUNC8_1_CHR_5)
        Me.Frame14.Controls.Add(_Label43_4)
        Me.Frame14.Controls.Add(_Label43_3)
        Me.Frame14.Controls.Add(_Label43_2)
        Me.Frame14.Controls.Add(_Label43_1)
        Me.Frame14.Controls.Add(_FUNC8_1_CHR_4)
        Me.Frame14.Controls.Add(_FUNC8_1_CHR_3)
        Me.Frame14.Controls.Add(_FUNC8_1_CHR_2)
        Me.Frame14.Controls.Add(_FUNC8_1_CHR_1)
        Me.Frame14.Controls.Add(_FUNC8_1_CHR_0)
        Me.Frame14.Controls.Add(_Label43_0)
        Me.Frame14.Controls.Add(Label42)
        Me.Frame14.Controls.Add(Label41)
        Me.Frame14.Controls.Add(Label40)
        Me.Frame14.Controls.Add(Label39)
        Me.Frame14.Controls.Add(_Label28_14)
        Me.Frame14.Controls.Add(_Label28_13)
        Me.Frame14.Controls.Add(_Label28_12)
        Me.Frame14.Controls.Add(_Label28_11)
        Me.Frame14.Controls.Add(_Label28_10)
        Me.Frame14.Controls.Add(_Label28_9)
        Me.Frame14.Controls.Add(_Label28_8)
        Me.Frame14.Controls.Add(_Label28_7)
        Me.Frame14.Controls.Add(_Label28_6)
        Me.Frame14.Controls.Add(_Label28_5)
        Me.Frame14.Controls.Add(_Label28_4)
        Me.Frame14.Controls.Add(_Label28_3)
        Me.Frame14.Controls.Add(_Label28_2)
        Me.Frame14.Controls.Add(_Label28_1)
        Me.Frame14.Controls.Add(_Label28_0)
        Me.Frame14.Controls.Add(_Label28_15)
        Me.Frame14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame14.ForeColor = System.Drawing.Color.Blue
        Me.Frame14.Location = New System.Drawing.Point(19, 18)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(791, 358)
        Me.Frame14.TabIndex = 278
        Me.Frame14.TabStop = False
        Me.Frame14.Text = "Specific Parameter"
        Me._FUNC8_1_143.AcceptsReturn = True
        Me._FUNC8_1_143.BackColor = System.Drawing.SystemColors.Window
        Me._FUNC8_1_143.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._FUNC8_1_143.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._FUNC8_1_143.ForeColor = System.Drawing.SystemColors.WindowText
        Me._FUNC8_1_143.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.FUNC8_1.SetIndex(Me._FUNC8_1_143, CType(143, Short))
        Me._FUNC8_1_143.Location = New System.Drawing.Point(528, 308)
        Me._FUNC8_1_143.MaxLength = 2
        Me._FUNC8_1_143.Name = "_FUNC8_1_143"
        Me._FUNC8_1_143.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FUNC8_1_143.Size = New System.Drawing.Size(29, 29)
        Me._FUNC8_1_143.TabIndex = 243
        Me._FUNC8_1_142.AcceptsReturn = True
        Me._FUNC8_1_142.BackColor = System.Drawing.SystemColors.Window
        Me._FUNC8_1_142.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._FUNC8_1_142.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._FUNC8_1_142.ForeColor = System.Drawing.SystemColors.WindowText
        Me._FUNC8_1_142.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.FUNC8_1.SetIndex(Me._FUNC8_1_142, CType(142, Short))
        Me._FUNC8_1_142.Location = New System.Drawing.Point(498, 308)
        Me._FUNC8_1_142.MaxLength = 2
        Me._FUNC8_1_142.Name = "_FUNC8_1_142"
        Me._FUNC8_1_142.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FUNC8_1_142.Size = New System.Drawing.Size(29, 29)
        Me._FUNC8_1_142.TabIndex = 242
        Me._FUNC8_1_141.AcceptsReturn = True
        Me._FUNC8_1_141.BackColor = System.Drawing.SystemColors.Window
        Me._FUNC8_1_141.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._FUNC8_1_141.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._FUNC8_1_141.ForeColor = System.Drawing.SystemColors.WindowText
        Me._FUNC8_1_141.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.FUNC8_1.SetIndex(Me._FUNC8_1_141, CType(141, Short))
        Me._FUNC8_1_141.Location = New System.Drawing.Point(468, 308)
        Me._FUNC8_1_141.MaxLength = 2
        Me._FUNC8_1_141.Name = "_FUNC8_1_141"
        Me._FUNC8_1_141.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FUNC8_1_141.Size = New System.Drawing.Size(29, 29)
        Me._FUNC8_1_141.TabIndex = 241
        Me._FUNC8_1_140.AcceptsReturn = True
        Me._FUNC8_1_140.BackColor = System.Drawing.SystemColors.Window
    End Sub
#End Region
End Class
