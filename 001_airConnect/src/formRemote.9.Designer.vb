Partial Class formRemote
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart7()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formRemote))
		cmdBatch_Download.Size = New System.Drawing.Size(110, 36)
		cmdBatch_Download.TabIndex = 425
		cmdBatch_Download.Text = "Batch Download"
		cmdBatch_Download.UseVisualStyleBackColor = False
		pctBatch.Image = CType(resources.GetObject("pctBatch.Image"), System.Drawing.Image)
		pctBatch.Location = New System.Drawing.Point(6, 20)
		pctBatch.Name = "pctBatch"
		pctBatch.Size = New System.Drawing.Size(64, 100)
		pctBatch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		pctBatch.TabIndex = 422
		pctBatch.TabStop = False
		frameFileDownload.BackColor = System.Drawing.SystemColors.Control
		frameFileDownload.Controls.Add(FUNC_2)
		frameFileDownload.Controls.Add(pctDownload)
		frameFileDownload.Controls.Add(chkAutoClearBuffer)
		frameFileDownload.Controls.Add(Command6)
		frameFileDownload.Controls.Add(Command4)
		frameFileDownload.Controls.Add(FUNC_61)
		frameFileDownload.Controls.Add(FUNC_41)
		frameFileDownload.ForeColor = System.Drawing.Color.Black
		frameFileDownload.Location = New System.Drawing.Point(216, 8)
		frameFileDownload.Name = "frameFileDownload"
		frameFileDownload.RightToLeft = System.Windows.Forms.RightToLeft.No
		frameFileDownload.Size = New System.Drawing.Size(313, 160)
		frameFileDownload.TabIndex = 414
		frameFileDownload.TabStop = False
		frameFileDownload.Text = "File Download"
		FUNC_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		FUNC_2.Cursor = System.Windows.Forms.Cursors.Default
		FUNC_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		FUNC_2.ForeColor = System.Drawing.SystemColors.ControlText
		FUNC_2.Location = New System.Drawing.Point(227, 132)
		FUNC_2.Name = "FUNC_2"
		FUNC_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		FUNC_2.Size = New System.Drawing.Size(75, 22)
		FUNC_2.TabIndex = 413
		FUNC_2.Text = "Clear Buffer"
		FUNC_2.UseVisualStyleBackColor = False
		pctDownload.Image = CType(resources.GetObject("pctDownload.Image"), System.Drawing.Image)
		pctDownload.Location = New System.Drawing.Point(6, 20)
		pctDownload.Name = "pctDownload"
		pctDownload.Size = New System.Drawing.Size(64, 100)
		pctDownload.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		pctDownload.TabIndex = 422
		pctDownload.TabStop = False
		chkAutoClearBuffer.AutoSize = True
		chkAutoClearBuffer.Location = New System.Drawing.Point(76, 104)
		chkAutoClearBuffer.Name = "chkAutoClearBuffer"
		chkAutoClearBuffer.Size = New System.Drawing.Size(91, 19)
		chkAutoClearBuffer.TabIndex = 412
		chkAutoClearBuffer.Text = "Clear Buffer"
		chkAutoClearBuffer.UseVisualStyleBackColor = True
		Command6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Command6.Cursor = System.Windows.Forms.Cursors.Default
		Command6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Command6.ForeColor = System.Drawing.SystemColors.ControlText
		Command6.Location = New System.Drawing.Point(76, 20)
		Command6.Name = "Command6"
		Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Command6.Size = New System.Drawing.Size(110, 36)
		Command6.TabIndex = 408
		Command6.Text = "Definition Program" & vbCrLf & "Download"
		Command6.UseVisualStyleBackColor = False
		Command4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Command4.Cursor = System.Windows.Forms.Cursors.Default
		Command4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Command4.Location = New System.Drawing.Point(192, 62)
		Command4.Name = "Command4"
		Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Command4.Size = New System.Drawing.Size(110, 36)
		Command4.TabIndex = 411
		Command4.Text = "Bundle File" & vbCrLf & "Download"
		Command4.UseVisualStyleBackColor = False
		FUNC_61.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		FUNC_61.Cursor = System.Windows.Forms.Cursors.Default
		FUNC_61.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		FUNC_61.ForeColor = System.Drawing.SystemColors.ControlText
		FUNC_61.Location = New System.Drawing.Point(192, 20)
		FUNC_61.Name = "FUNC_61"
		FUNC_61.RightToLeft = System.Windows.Forms.RightToLeft.No
		FUNC_61.Size = New System.Drawing.Size(110, 36)
		FUNC_61.TabIndex = 409
		FUNC_61.Text = "Parameter" & vbCrLf & "Download"
		FUNC_61.UseVisualStyleBackColor = False
		FUNC_41.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		FUNC_41.Cursor = System.Windows.Forms.Cursors.Default
		FUNC_41.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		FUNC_41.ForeColor = System.Drawing.SystemColors.ControlText
		FUNC_41.Location = New System.Drawing.Point(76, 62)
		FUNC_41.Name = "FUNC_41"
		FUNC_41.RightToLeft = System.Windows.Forms.RightToLeft.No
		FUNC_41.Size = New System.Drawing.Size(110, 36)
		FUNC_41.TabIndex = 410
		FUNC_41.Text = "Object Data" & vbCrLf & "Download"
		FUNC_41.UseVisualStyleBackColor = False
		frameFilePurge.BackColor = System.Drawing.SystemColors.Control
		frameFilePurge.Controls.Add(_Command13_1)
		frameFilePurge.Controls.Add(pctPurge)
		frameFilePurge.Controls.Add(_Command13_0)
		frameFilePurge.ForeColor = System.Drawing.Color.Black
		frameFilePurge.Location = New System.Drawing.Point(216, 330)
		frameFilePurge.Name = "frameFilePurge"
		frameFilePurge.RightToLeft = System.Windows.Forms.RightToLeft.No
		frameFilePurge.Size = New System.Drawing.Size(313, 150)
		frameFilePurge.TabIndex = 424
		frameFilePurge.TabStop = False
		frameFilePurge.Text = "File Purge"
		_Command13_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		_Command13_1.Cursor = System.Windows.Forms.Cursors.Default
		_Command13_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_Command13_1.ForeColor = System.Drawing.SystemColors.ControlText
		Command13.SetIndex(_Command13_1, CType(1, Short))
		_Command13_1.Location = New System.Drawing.Point(76, 62)
		_Command13_1.Name = "_Command13_1"
		_Command13_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		_Command13_1.Size = New System.Drawing.Size(110, 36)
		_Command13_1.TabIndex = 423
		_Command13_1.Text = "Purge All File"
		_Command13_1.UseVisualStyleBackColor = False
		pctPurge.Image = CType(resources.GetObject("pctPurge.Image"), System.Drawing.Image)
		pctPurge.Location = New System.Drawing.Point(6, 20)
		pctPurge.Name = "pctPurge"
		pctPurge.Size = New System.Drawing.Size(64, 100)
		pctPurge.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		pctPurge.TabIndex = 421
		pctPurge.TabStop = False
		_Command13_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		_Command13_0.Cursor = System.Windows.Forms.Cursors.Default
		_Command13_0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_Command13_0.ForeColor = System.Drawing.SystemColors.ControlText
		Command13.SetIndex(_Command13_0, CType(0, Short))
		_Command13_0.Location = New System.Drawing.Point(76, 20)
		_Command13_0.Name = "_Command13_0"
		_Command13_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		_Command13_0.Size = New System.Drawing.Size(110, 36)
		_Command13_0.TabIndex = 422
		_Command13_0.Text = "Purge File"
		_Command13_0.UseVisualStyleBackColor = False
		frmLog.BackColor = System.Drawing.SystemColors.Control
		frmLog.Controls.Add(pctActionLog)
		frmLog.Controls.Add(cmdPurgeAllLog)
		frmLog.Controls.Add(cmdPurgeLog)
		frmLog.Controls.Add(cmdSaveAllLog)
		frmLog.Controls.Add(cmdSaveLog)
		frmLog.ForeColor = System.Drawing.Color.Black
		frmLog.Location = New System.Drawing.Point(545, 330)
		frmLog.Name = "frmLog"
		frmLog.RightToLeft = System.Windows.Forms.RightToLeft.No
		frmLog.Size = New System.Drawing.Size(313, 150)
		frmLog.TabIndex = 438
		frmLog.TabStop = False
		frmLog.Text = "Action Log"
		pctActionLog.Image = CType(resources.GetObject("pctActionLog.Image"), System.Drawing.Image)
		pctActionLog.Location = New System.Drawing.Point(6, 20)
		pctActionLog.Name = "pctActionLog"
		pctActionLog.Size = New System.Drawing.Size(64, 100)
		pctActionLog.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		pctActionLog.TabIndex = 422
		pctActionLog.TabStop = False
		cmdPurgeAllLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		cmdPurgeAllLog.Cursor = System.Windows.Forms.Cursors.Default
		cmdPurgeAllLog.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdPurgeAllLog.ForeColor = System.Drawing.SystemColors.ControlText
		cmdPurgeAllLog.Location = New System.Drawing.Point(191, 62)
		cmdPurgeAllLog.Name = "cmdPurgeAllLog"
		cmdPurgeAllLog.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdPurgeAllLog.Size = New System.Drawing.Size(110, 36)
		cmdPurgeAllLog.TabIndex = 437
		cmdPurgeAllLog.Text = "Purge All" & vbCrLf & "Action Log Files"
		cmdPurgeAllLog.UseVisualStyleBackColor = False
		cmdPurgeLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		cmdPurgeLog.Cursor = System.Windows.Forms.Cursors.Default
		cmdPurgeLog.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdPurgeLog.ForeColor = System.Drawing.SystemColors.ControlText
		cmdPurgeLog.Location = New System.Drawing.Point(76, 62)
		cmdPurgeLog.Name = "cmdPurgeLog"
		cmdPurgeLog.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdPurgeLog.Size = New System.Drawing.Size(110, 36)
		cmdPurgeLog.TabIndex = 436
		cmdPurgeLog.Text = "Purge" & vbCrLf & "Action Log File"
		cmdPurgeLog.UseVisualStyleBackColor = False
		cmdSaveAllLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		cmdSaveAllLog.Cursor = System.Windows.Forms.Cursors.Default
		cmdSaveAllLog.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdSaveAllLog.ForeColor = System.Drawing.SystemColors.ControlText
		cmdSaveAllLog.Location = New System.Drawing.Point(192, 20)
		cmdSaveAllLog.Name = "cmdSaveAllLog"
		cmdSaveAllLog.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdSaveAllLog.Size = New System.Drawing.Size(110, 36)
		cmdSaveAllLog.TabIndex = 435
		cmdSaveAllLog.Text = "Save All" & vbCrLf & "Action Log Files"
		cmdSaveAllLog.UseVisualStyleBackColor = False
		cmdSaveLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		cmdSaveLog.Cursor = System.Windows.Forms.Cursors.Default
		cmdSaveLog.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdSaveLog.ForeColor = System.Drawing.SystemColors.ControlText
		cmdSaveLog.Location = New System.Drawing.Point(76, 20)
		cmdSaveLog.Name = "cmdSaveLog"
		cmdSaveLog.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdSaveLog.Size = New System.Drawing.Size(110, 36)
		cmdSaveLog.TabIndex = 434
		cmdSaveLog.Text = "Save" & vbCrLf & "Action Log File"
		cmdSaveLog.UseVisualStyleBackColor = False
		Timer4.Interval = 3000
		comm_break.BackColor = System.Drawing.SystemColors.Control
		comm_break.Cursor = System.Windows.Forms.Cursors.Default
		comm_break.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		comm_break.ForeColor = System.Drawing.SystemColors.ControlText
		comm_break.Location = New System.Drawing.Point(723, 35)
		comm_break.Name = "comm_break"
		comm_break.RightToLeft = System.Windows.Forms.RightToLeft.No
		comm_break.Size = New System.Drawing.Size(73, 23)
		comm_break.TabIndex = 502
		comm_break.TabStop = False
		comm_break.Text = "Comm Break"
		comm_break.UseVisualStyleBackColor = False
		comm_break.Visible = False
		Label4.AutoSize = True
		Label4.BackColor = System.Drawing.SystemColors.Control
		Label4.Cursor = System.Windows.Forms.Cursors.Default
		Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Label4.Location = New System.Drawing.Point(6, 0)
		Label4.Name = "Label4"
		Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label4.Size = New System.Drawing.Size(111, 14)
		Label4.TabIndex = 505
		Label4.Text = "Current YIM Folder"
		C_module.BackColor = System.Drawing.SystemColors.Control
		C_module.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		C_module.Cursor = System.Windows.Forms.Cursors.Default
		C_module.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		C_module.ForeColor = System.Drawing.SystemColors.ControlText
		C_module.Location = New System.Drawing.Point(6, 15)
		C_module.Name = "C_module"
		C_module.RightToLeft = System.Windows.Forms.RightToLeft.No
		C_module.Size = New System.Drawing.Size(412, 23)
		C_module.TabIndex = 506
		C_module.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Label65.AutoSize = True
		Label65.BackColor = System.Drawing.SystemColors.Control
		Label65.Cursor = System.Windows.Forms.Cursors.Default
		Label65.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label65.ForeColor = System.Drawing.SystemColors.ControlText
		Label65.Location = New System.Drawing.Point(209, 39)
		Label65.Name = "Label65"
		Label65.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label65.Size = New System.Drawing.Size(98, 14)
		Label65.TabIndex = 509
		Label65.Text = "MICOM PACK No."
		MP_NM.BackColor = System.Drawing.Color.Cyan
		MP_NM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		MP_NM.Cursor = System.Windows.Forms.Cursors.Default
		MP_NM.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		MP_NM.ForeColor = System.Drawing.SystemColors.ControlText
		MP_NM.Location = New System.Drawing.Point(209, 53)
		MP_NM.Name = "MP_NM"
		MP_NM.RightToLeft = System.Windows.Forms.RightToLeft.No
		MP_NM.Size = New System.Drawing.Size(209, 23)
		MP_NM.TabIndex = 510
		MP_NM.TextAlign = System.Drawing.ContentAlignment.TopCenter
		P_NO_D.BackColor = System.Drawing.Color.Cyan
		P_NO_D.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		P_NO_D.Cursor = System.Windows.Forms.Cursors.Default
		P_NO_D.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		P_NO_D.ForeColor = System.Drawing.SystemColors.ControlText
		P_NO_D.Location = New System.Drawing.Point(802, 46)
		P_NO_D.Name = "P_NO_D"
		P_NO_D.RightToLeft = System.Windows.Forms.RightToLeft.No
		P_NO_D.Size = New System.Drawing.Size(84, 23)
		P_NO_D.TabIndex = 512
		P_NO_D.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Label45.AutoSize = True
		Label45.BackColor = System.Drawing.SystemColors.Control
		Label45.Cursor = System.Windows.Forms.Cursors.Default
		Label45.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label45.ForeColor = System.Drawing.SystemColors.ControlText
		Label45.Location = New System.Drawing.Point(802, 32)
		Label45.Name = "Label45"
		Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label45.Size = New System.Drawing.Size(84, 14)
		Label45.TabIndex = 511
		Label45.Text = "Host Interface"
		CNT_CD.BackColor = System.Drawing.Color.Cyan
		CNT_CD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		CNT_CD.Cursor = System.Windows.Forms.Cursors.Default
		CNT_CD.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CNT_CD.ForeColor = System.Drawing.SystemColors.ControlText
		CNT_CD.Location = New System.Drawing.Point(9, 53)
		CNT_CD.Name = "CNT_CD"
		CNT_CD.RightToLeft = System.Windows.Forms.RightToLeft.No
		CNT_CD.Size = New System.Drawing.Size(194, 23)
		CNT_CD.TabIndex = 508
		CNT_CD.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Label17.AutoSize = True
		Label17.BackColor = System.Drawing.SystemColors.Control
		Label17.Cursor = System.Windows.Forms.Cursors.Default
		Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Label17.Location = New System.Drawing.Point(6, 39)
		Label17.Name = "Label17"
		Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label17.Size = New System.Drawing.Size(77, 14)
		Label17.TabIndex = 507
		Label17.Text = "MODEL CODE"
		ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		ImageList1.ImageSize = New System.Drawing.Size(16, 16)
		ImageList1.TransparentColor = System.Drawing.Color.Transparent
		Timer5.Interval = 50
		pctNetimpressAirLogo.Image = CType(resources.GetObject("pctNetimpressAirLogo.Image"), System.Drawing.Image)
		pctNetimpressAirLogo.Location = New System.Drawing.Point(670, 3)
		pctNetimpressAirLogo.Name = "pctNetimpressAirLogo"
		pctNetimpressAirLogo.Size = New System.Drawing.Size(216, 26)
		pctNetimpressAirLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
		pctNetimpressAirLogo.TabIndex = 423
		pctNetimpressAirLogo.TabStop = False
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(898, 710)
		Me.Controls.Add(pctNetimpressAirLogo)
		Me.Controls.Add(MP_NM)
		Me.Controls.Add(Command11)
		Me.Controls.Add(cmdSystemTime)
		Me.Controls.Add(Command8)
		Me.Controls.Add(Command1)
		Me.Controls.Add(SSTab1)
		Me.Controls.Add(comm_break)
		Me.Controls.Add(C_module)
		Me.Controls.Add(P_NO_D)
		Me.Controls.Add(Label45)
		Me.Controls.Add(CNT_CD)
		Me.Controls.Add(Label17)
		Me.Controls.Add(Label4)
		Me.Controls.Add(Label65)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(371, 137)
		Me.MaximizeBox = False
		Me.Name = "formRemote"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Remote Control Mode"
		SSTab1.ResumeLayout(False)
		_SSTab1_TabPage0.ResumeLayout(False)
		frameFunctionTimeout.ResumeLayout(False)
		frameInterfaceSelect.ResumeLayout(False)
		frameInterfaceSelect.PerformLayout()
		Frame16.ResumeLayout(False)
		Frame16.PerformLayout()
		_SSTab1_TabPage1.ResumeLayout(False)
		GroupBox3_hihyouzi.ResumeLayout(False)
		GroupBox3_hihyouzi.PerformLayout()
		Frame11.ResumeLayout(False)
		Frame11.PerformLayout()
		Frame12.ResumeLayout(False)
		frameCAN_Interface.ResumeLayout(False)
		frameCAN_Interface.PerformLayout()
		frameCAN_airIDFormat.ResumeLayout(False)
		frameCAN_airIDFormat.PerformLayout()
		frameCAN_TargetIDFormat.ResumeLayout(False)
		frameCAN_TargetIDFormat.PerformLayout()
		frameKLine_Interface.ResumeLayout(False)
		frameKLine_Interface.PerformLayout()
		frameVBAT_Threshold.ResumeLayout(False)
		frameVBAT_Threshold.PerformLayout()
		frameMemoryConfiguration.ResumeLayout(False)
		frameSUMDisplay.ResumeLayout(False)
		frameTargetActionCurrentFile.ResumeLayout(False)
		Frame5.ResumeLayout(False)
		Frame5.PerformLayout()
		Frame6.ResumeLayout(False)
		Frame6.PerformLayout()
		_SSTab1_TabPage2.ResumeLayout(False)
		Frame14.ResumeLayout(False)
		Frame14.PerformLayout()
		_SSTab1_TabPage3.ResumeLayout(False)
		frameInfo_SerialNumber.ResumeLayout(False)
		frameInfo_HardSerialNo.ResumeLayout(False)
		Frame18.ResumeLayout(False)
		Frame25.ResumeLayout(False)
		Frame25.PerformLayout()
		Frame27.ResumeLayout(False)
		Frame29.ResumeLayout(False)
		Frame28.ResumeLayout(False)
		Frame19.ResumeLayout(False)
		Frame19.PerformLayout()
		Frame17.ResumeLayout(False)
		_SSTab1_TabPage4.ResumeLayout(False)
		Frame4.ResumeLayout(False)
		Frame30.ResumeLayout(False)
		Frame30.PerformLayout()
		CType(pctYIM, System.ComponentModel.ISupportInitialize).EndInit()
		Frame23.ResumeLayout(False)
		Frame3.ResumeLayout(False)
		frameFileUpload.ResumeLayout(False)
		frameFileUpload.PerformLayout()
		CType(pctUpload, System.ComponentModel.ISupportInitialize).EndInit()
		frameBatch.ResumeLayout(False)
		frameBatch.PerformLayout()
		CType(pctBatch, System.ComponentModel.ISupportInitialize).EndInit()
		frameFileDownload.ResumeLayout(False)
		frameFileDownload.PerformLayout()
		CType(pctDownload, System.ComponentModel.ISupportInitialize).EndInit()
		frameFilePurge.ResumeLayout(False)
		frameFilePurge.PerformLayout()
		CType(pctPurge, System.ComponentModel.ISupportInitialize).EndInit()
		frmLog.ResumeLayout(False)
		frmLog.PerformLayout()
		CType(pctActionLog, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Command13, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Command14, System.ComponentModel.ISupportInitialize).EndInit()
		CType(FUNC8_1_CHR, System.ComponentModel.ISupportInitialize).EndInit()
		CType(FUNC_D1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(FUNC8_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(pctNetimpressAirLogo, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
