<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWLANsettings
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWLANsettings))
        Me.cmdWLAN_SetWlanSettings = New System.Windows.Forms.Button()
        Me.lblWLAN_BssType = New System.Windows.Forms.Label()
        Me.txtWLAN_PassPhrase = New System.Windows.Forms.TextBox()
        Me.txtWLAN_SSID = New System.Windows.Forms.TextBox()
        Me.cmbWLAN_BssType = New System.Windows.Forms.ComboBox()
        Me.lblWLAN_PassPhrase = New System.Windows.Forms.Label()
        Me.lblWLAN_SSID = New System.Windows.Forms.Label()
        Me.lblWLAN_Encryption = New System.Windows.Forms.Label()
        Me.lblWLAN_Channel = New System.Windows.Forms.Label()
        Me.cmbWLAN_Channel = New System.Windows.Forms.ComboBox()
        Me.cmbWLAN_Encryption = New System.Windows.Forms.ComboBox()
        Me.txtWLAN_WEPKey = New System.Windows.Forms.TextBox()
        Me.lblWLAN_WEPKey = New System.Windows.Forms.Label()
        Me.cmdWLAN_Cancel = New System.Windows.Forms.Button()
        Me.cmdWLAN_ChangePassword = New System.Windows.Forms.Button()
        Me.txtWLAN_IPAddress = New System.Windows.Forms.TextBox()
        Me.lblWLAN_IPAddress = New System.Windows.Forms.Label()
        Me.lblWLAN_Port = New System.Windows.Forms.Label()
        Me.txtWLAN_Port = New System.Windows.Forms.TextBox()
        Me.lblWLAN_Subnet = New System.Windows.Forms.Label()
        Me.txtWLAN_Subnet = New System.Windows.Forms.TextBox()
        Me.lblWLAN_Gateway = New System.Windows.Forms.Label()
        Me.txtWLAN_Gateway = New System.Windows.Forms.TextBox()
        Me.cmdWLAN_SaveToIniFile = New System.Windows.Forms.Button()
        Me.dlgFileSave = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'cmdWLAN_SetWlanSettings
        '
        Me.cmdWLAN_SetWlanSettings.BackColor = System.Drawing.SystemColors.Control
        Me.cmdWLAN_SetWlanSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdWLAN_SetWlanSettings.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWLAN_SetWlanSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdWLAN_SetWlanSettings.Location = New System.Drawing.Point(288, 297)
        Me.cmdWLAN_SetWlanSettings.Name = "cmdWLAN_SetWlanSettings"
        Me.cmdWLAN_SetWlanSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdWLAN_SetWlanSettings.Size = New System.Drawing.Size(140, 34)
        Me.cmdWLAN_SetWlanSettings.TabIndex = 10
        Me.cmdWLAN_SetWlanSettings.Text = "Set WLAN Settings"
        Me.cmdWLAN_SetWlanSettings.UseVisualStyleBackColor = False
        '
        'lblWLAN_BssType
        '
        Me.lblWLAN_BssType.AutoSize = True
        Me.lblWLAN_BssType.BackColor = System.Drawing.SystemColors.Control
        Me.lblWLAN_BssType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWLAN_BssType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWLAN_BssType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWLAN_BssType.Location = New System.Drawing.Point(20, 20)
        Me.lblWLAN_BssType.Name = "lblWLAN_BssType"
        Me.lblWLAN_BssType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWLAN_BssType.Size = New System.Drawing.Size(56, 12)
        Me.lblWLAN_BssType.TabIndex = 14
        Me.lblWLAN_BssType.Text = "BSS Type"
        '
        'txtWLAN_PassPhrase
        '
        Me.txtWLAN_PassPhrase.AcceptsReturn = True
        Me.txtWLAN_PassPhrase.BackColor = System.Drawing.SystemColors.Window
        Me.txtWLAN_PassPhrase.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWLAN_PassPhrase.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWLAN_PassPhrase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWLAN_PassPhrase.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtWLAN_PassPhrase.Location = New System.Drawing.Point(126, 149)
        Me.txtWLAN_PassPhrase.MaxLength = 64
        Me.txtWLAN_PassPhrase.Name = "txtWLAN_PassPhrase"
        Me.txtWLAN_PassPhrase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWLAN_PassPhrase.Size = New System.Drawing.Size(303, 21)
        Me.txtWLAN_PassPhrase.TabIndex = 5
        '
        'txtWLAN_SSID
        '
        Me.txtWLAN_SSID.AcceptsReturn = True
        Me.txtWLAN_SSID.BackColor = System.Drawing.SystemColors.Window
        Me.txtWLAN_SSID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWLAN_SSID.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWLAN_SSID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWLAN_SSID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtWLAN_SSID.Location = New System.Drawing.Point(126, 95)
        Me.txtWLAN_SSID.MaxLength = 32
        Me.txtWLAN_SSID.Name = "txtWLAN_SSID"
        Me.txtWLAN_SSID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWLAN_SSID.Size = New System.Drawing.Size(303, 21)
        Me.txtWLAN_SSID.TabIndex = 3
        '
        'cmbWLAN_BssType
        '
        Me.cmbWLAN_BssType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWLAN_BssType.FormattingEnabled = True
        Me.cmbWLAN_BssType.Location = New System.Drawing.Point(126, 17)
        Me.cmbWLAN_BssType.Name = "cmbWLAN_BssType"
        Me.cmbWLAN_BssType.Size = New System.Drawing.Size(303, 20)
        Me.cmbWLAN_BssType.TabIndex = 0
        '
        'lblWLAN_PassPhrase
        '
        Me.lblWLAN_PassPhrase.AutoSize = True
        Me.lblWLAN_PassPhrase.BackColor = System.Drawing.SystemColors.Control
        Me.lblWLAN_PassPhrase.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWLAN_PassPhrase.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWLAN_PassPhrase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWLAN_PassPhrase.Location = New System.Drawing.Point(20, 154)
        Me.lblWLAN_PassPhrase.Name = "lblWLAN_PassPhrase"
        Me.lblWLAN_PassPhrase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWLAN_PassPhrase.Size = New System.Drawing.Size(98, 12)
        Me.lblWLAN_PassPhrase.TabIndex = 19
        Me.lblWLAN_PassPhrase.Text = "WPA / WPA2 PSK"
        '
        'lblWLAN_SSID
        '
        Me.lblWLAN_SSID.AutoSize = True
        Me.lblWLAN_SSID.BackColor = System.Drawing.SystemColors.Control
        Me.lblWLAN_SSID.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWLAN_SSID.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWLAN_SSID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWLAN_SSID.Location = New System.Drawing.Point(20, 100)
        Me.lblWLAN_SSID.Name = "lblWLAN_SSID"
        Me.lblWLAN_SSID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWLAN_SSID.Size = New System.Drawing.Size(30, 12)
        Me.lblWLAN_SSID.TabIndex = 17
        Me.lblWLAN_SSID.Text = "SSID"
        '
        'lblWLAN_Encryption
        '
        Me.lblWLAN_Encryption.AutoSize = True
        Me.lblWLAN_Encryption.BackColor = System.Drawing.SystemColors.Control
        Me.lblWLAN_Encryption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWLAN_Encryption.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWLAN_Encryption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWLAN_Encryption.Location = New System.Drawing.Point(20, 72)
        Me.lblWLAN_Encryption.Name = "lblWLAN_Encryption"
        Me.lblWLAN_Encryption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWLAN_Encryption.Size = New System.Drawing.Size(90, 12)
        Me.lblWLAN_Encryption.TabIndex = 16
        Me.lblWLAN_Encryption.Text = "Encryption Mode"
        '
        'lblWLAN_Channel
        '
        Me.lblWLAN_Channel.AutoSize = True
        Me.lblWLAN_Channel.BackColor = System.Drawing.SystemColors.Control
        Me.lblWLAN_Channel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWLAN_Channel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWLAN_Channel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWLAN_Channel.Location = New System.Drawing.Point(20, 46)
        Me.lblWLAN_Channel.Name = "lblWLAN_Channel"
        Me.lblWLAN_Channel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWLAN_Channel.Size = New System.Drawing.Size(46, 12)
        Me.lblWLAN_Channel.TabIndex = 15
        Me.lblWLAN_Channel.Text = "Channel"
        '
        'cmbWLAN_Channel
        '
        Me.cmbWLAN_Channel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWLAN_Channel.FormattingEnabled = True
        Me.cmbWLAN_Channel.Location = New System.Drawing.Point(126, 43)
        Me.cmbWLAN_Channel.Name = "cmbWLAN_Channel"
        Me.cmbWLAN_Channel.Size = New System.Drawing.Size(303, 20)
        Me.cmbWLAN_Channel.TabIndex = 1
        '
        'cmbWLAN_Encryption
        '
        Me.cmbWLAN_Encryption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWLAN_Encryption.FormattingEnabled = True
        Me.cmbWLAN_Encryption.Location = New System.Drawing.Point(126, 69)
        Me.cmbWLAN_Encryption.Name = "cmbWLAN_Encryption"
        Me.cmbWLAN_Encryption.Size = New System.Drawing.Size(303, 20)
        Me.cmbWLAN_Encryption.TabIndex = 2
        '
        'txtWLAN_WEPKey
        '
        Me.txtWLAN_WEPKey.AcceptsReturn = True
        Me.txtWLAN_WEPKey.BackColor = System.Drawing.SystemColors.Window
        Me.txtWLAN_WEPKey.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWLAN_WEPKey.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWLAN_WEPKey.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWLAN_WEPKey.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtWLAN_WEPKey.Location = New System.Drawing.Point(126, 122)
        Me.txtWLAN_WEPKey.MaxLength = 26
        Me.txtWLAN_WEPKey.Name = "txtWLAN_WEPKey"
        Me.txtWLAN_WEPKey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWLAN_WEPKey.Size = New System.Drawing.Size(303, 21)
        Me.txtWLAN_WEPKey.TabIndex = 4
        '
        'lblWLAN_WEPKey
        '
        Me.lblWLAN_WEPKey.AutoSize = True
        Me.lblWLAN_WEPKey.BackColor = System.Drawing.SystemColors.Control
        Me.lblWLAN_WEPKey.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWLAN_WEPKey.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWLAN_WEPKey.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWLAN_WEPKey.Location = New System.Drawing.Point(20, 127)
        Me.lblWLAN_WEPKey.Name = "lblWLAN_WEPKey"
        Me.lblWLAN_WEPKey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWLAN_WEPKey.Size = New System.Drawing.Size(51, 12)
        Me.lblWLAN_WEPKey.TabIndex = 18
        Me.lblWLAN_WEPKey.Text = "WEP Key"
        '
        'cmdWLAN_Cancel
        '
        Me.cmdWLAN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdWLAN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdWLAN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdWLAN_Cancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWLAN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdWLAN_Cancel.Location = New System.Drawing.Point(289, 337)
        Me.cmdWLAN_Cancel.Name = "cmdWLAN_Cancel"
        Me.cmdWLAN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdWLAN_Cancel.Size = New System.Drawing.Size(140, 34)
        Me.cmdWLAN_Cancel.TabIndex = 11
        Me.cmdWLAN_Cancel.Text = "Cancel"
        Me.cmdWLAN_Cancel.UseVisualStyleBackColor = False
        '
        'cmdWLAN_ChangePassword
        '
        Me.cmdWLAN_ChangePassword.BackColor = System.Drawing.SystemColors.Control
        Me.cmdWLAN_ChangePassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdWLAN_ChangePassword.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWLAN_ChangePassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdWLAN_ChangePassword.Location = New System.Drawing.Point(21, 377)
        Me.cmdWLAN_ChangePassword.Name = "cmdWLAN_ChangePassword"
        Me.cmdWLAN_ChangePassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdWLAN_ChangePassword.Size = New System.Drawing.Size(140, 34)
        Me.cmdWLAN_ChangePassword.TabIndex = 13
        Me.cmdWLAN_ChangePassword.Text = "Change Password"
        Me.cmdWLAN_ChangePassword.UseVisualStyleBackColor = False
        '
        'txtWLAN_IPAddress
        '
        Me.txtWLAN_IPAddress.AcceptsReturn = True
        Me.txtWLAN_IPAddress.BackColor = System.Drawing.SystemColors.Window
        Me.txtWLAN_IPAddress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWLAN_IPAddress.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWLAN_IPAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWLAN_IPAddress.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtWLAN_IPAddress.Location = New System.Drawing.Point(125, 190)
        Me.txtWLAN_IPAddress.MaxLength = 64
        Me.txtWLAN_IPAddress.Name = "txtWLAN_IPAddress"
        Me.txtWLAN_IPAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWLAN_IPAddress.Size = New System.Drawing.Size(157, 21)
        Me.txtWLAN_IPAddress.TabIndex = 6
        '
        'lblWLAN_IPAddress
        '
        Me.lblWLAN_IPAddress.AutoSize = True
        Me.lblWLAN_IPAddress.BackColor = System.Drawing.SystemColors.Control
        Me.lblWLAN_IPAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWLAN_IPAddress.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWLAN_IPAddress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWLAN_IPAddress.Location = New System.Drawing.Point(19, 195)
        Me.lblWLAN_IPAddress.Name = "lblWLAN_IPAddress"
        Me.lblWLAN_IPAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWLAN_IPAddress.Size = New System.Drawing.Size(61, 12)
        Me.lblWLAN_IPAddress.TabIndex = 20
        Me.lblWLAN_IPAddress.Text = "IP Address"
        '
        'lblWLAN_Port
        '
        Me.lblWLAN_Port.AutoSize = True
        Me.lblWLAN_Port.BackColor = System.Drawing.SystemColors.Control
        Me.lblWLAN_Port.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWLAN_Port.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWLAN_Port.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWLAN_Port.Location = New System.Drawing.Point(19, 276)
        Me.lblWLAN_Port.Name = "lblWLAN_Port"
        Me.lblWLAN_Port.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWLAN_Port.Size = New System.Drawing.Size(26, 12)
        Me.lblWLAN_Port.TabIndex = 23
        Me.lblWLAN_Port.Text = "Port"
        '
        'txtWLAN_Port
        '
        Me.txtWLAN_Port.AcceptsReturn = True
        Me.txtWLAN_Port.BackColor = System.Drawing.SystemColors.Window
        Me.txtWLAN_Port.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWLAN_Port.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWLAN_Port.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWLAN_Port.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtWLAN_Port.Location = New System.Drawing.Point(125, 271)
        Me.txtWLAN_Port.MaxLength = 64
        Me.txtWLAN_Port.Name = "txtWLAN_Port"
        Me.txtWLAN_Port.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWLAN_Port.Size = New System.Drawing.Size(157, 21)
        Me.txtWLAN_Port.TabIndex = 9
        '
        'lblWLAN_Subnet
        '
        Me.lblWLAN_Subnet.AutoSize = True
        Me.lblWLAN_Subnet.BackColor = System.Drawing.SystemColors.Control
        Me.lblWLAN_Subnet.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWLAN_Subnet.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWLAN_Subnet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWLAN_Subnet.Location = New System.Drawing.Point(19, 222)
        Me.lblWLAN_Subnet.Name = "lblWLAN_Subnet"
        Me.lblWLAN_Subnet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWLAN_Subnet.Size = New System.Drawing.Size(71, 12)
        Me.lblWLAN_Subnet.TabIndex = 21
        Me.lblWLAN_Subnet.Text = "Subnet Mask"
        '
        'txtWLAN_Subnet
        '
        Me.txtWLAN_Subnet.AcceptsReturn = True
        Me.txtWLAN_Subnet.BackColor = System.Drawing.SystemColors.Window
        Me.txtWLAN_Subnet.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWLAN_Subnet.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWLAN_Subnet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWLAN_Subnet.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtWLAN_Subnet.Location = New System.Drawing.Point(125, 217)
        Me.txtWLAN_Subnet.MaxLength = 64
        Me.txtWLAN_Subnet.Name = "txtWLAN_Subnet"
        Me.txtWLAN_Subnet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWLAN_Subnet.Size = New System.Drawing.Size(157, 21)
        Me.txtWLAN_Subnet.TabIndex = 7
        '
        'lblWLAN_Gateway
        '
        Me.lblWLAN_Gateway.AutoSize = True
        Me.lblWLAN_Gateway.BackColor = System.Drawing.SystemColors.Control
        Me.lblWLAN_Gateway.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWLAN_Gateway.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWLAN_Gateway.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWLAN_Gateway.Location = New System.Drawing.Point(19, 249)
        Me.lblWLAN_Gateway.Name = "lblWLAN_Gateway"
        Me.lblWLAN_Gateway.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWLAN_Gateway.Size = New System.Drawing.Size(49, 12)
        Me.lblWLAN_Gateway.TabIndex = 22
        Me.lblWLAN_Gateway.Text = "Gateway"
        '
        'txtWLAN_Gateway
        '
        Me.txtWLAN_Gateway.AcceptsReturn = True
        Me.txtWLAN_Gateway.BackColor = System.Drawing.SystemColors.Window
        Me.txtWLAN_Gateway.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWLAN_Gateway.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWLAN_Gateway.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWLAN_Gateway.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtWLAN_Gateway.Location = New System.Drawing.Point(125, 244)
        Me.txtWLAN_Gateway.MaxLength = 64
        Me.txtWLAN_Gateway.Name = "txtWLAN_Gateway"
        Me.txtWLAN_Gateway.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWLAN_Gateway.Size = New System.Drawing.Size(157, 21)
        Me.txtWLAN_Gateway.TabIndex = 8
        '
        'cmdWLAN_SaveToIniFile
        '
        Me.cmdWLAN_SaveToIniFile.BackColor = System.Drawing.SystemColors.Control
        Me.cmdWLAN_SaveToIniFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdWLAN_SaveToIniFile.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWLAN_SaveToIniFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdWLAN_SaveToIniFile.Location = New System.Drawing.Point(321, 377)
        Me.cmdWLAN_SaveToIniFile.Name = "cmdWLAN_SaveToIniFile"
        Me.cmdWLAN_SaveToIniFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdWLAN_SaveToIniFile.Size = New System.Drawing.Size(108, 34)
        Me.cmdWLAN_SaveToIniFile.TabIndex = 12
        Me.cmdWLAN_SaveToIniFile.Text = "Save To ini File"
        Me.cmdWLAN_SaveToIniFile.UseVisualStyleBackColor = False
        '
        'frmWLANsettings
        '
        Me.AcceptButton = Me.cmdWLAN_SetWlanSettings
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdWLAN_Cancel
        Me.ClientSize = New System.Drawing.Size(446, 423)
        Me.Controls.Add(Me.txtWLAN_Gateway)
        Me.Controls.Add(Me.txtWLAN_Subnet)
        Me.Controls.Add(Me.txtWLAN_Port)
        Me.Controls.Add(Me.lblWLAN_Gateway)
        Me.Controls.Add(Me.txtWLAN_IPAddress)
        Me.Controls.Add(Me.lblWLAN_Subnet)
        Me.Controls.Add(Me.lblWLAN_Port)
        Me.Controls.Add(Me.lblWLAN_IPAddress)
        Me.Controls.Add(Me.txtWLAN_PassPhrase)
        Me.Controls.Add(Me.txtWLAN_WEPKey)
        Me.Controls.Add(Me.txtWLAN_SSID)
        Me.Controls.Add(Me.cmdWLAN_Cancel)
        Me.Controls.Add(Me.cmdWLAN_SaveToIniFile)
        Me.Controls.Add(Me.cmdWLAN_ChangePassword)
        Me.Controls.Add(Me.cmdWLAN_SetWlanSettings)
        Me.Controls.Add(Me.lblWLAN_BssType)
        Me.Controls.Add(Me.lblWLAN_Channel)
        Me.Controls.Add(Me.cmbWLAN_Encryption)
        Me.Controls.Add(Me.cmbWLAN_Channel)
        Me.Controls.Add(Me.cmbWLAN_BssType)
        Me.Controls.Add(Me.lblWLAN_Encryption)
        Me.Controls.Add(Me.lblWLAN_PassPhrase)
        Me.Controls.Add(Me.lblWLAN_WEPKey)
        Me.Controls.Add(Me.lblWLAN_SSID)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWLANsettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "WLAN Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdWLAN_SetWlanSettings As System.Windows.Forms.Button
    Public WithEvents lblWLAN_BssType As System.Windows.Forms.Label
    Public WithEvents txtWLAN_PassPhrase As System.Windows.Forms.TextBox
    Public WithEvents txtWLAN_SSID As System.Windows.Forms.TextBox
    Friend WithEvents cmbWLAN_BssType As System.Windows.Forms.ComboBox
    Public WithEvents lblWLAN_PassPhrase As System.Windows.Forms.Label
    Public WithEvents lblWLAN_SSID As System.Windows.Forms.Label
    Public WithEvents lblWLAN_Encryption As System.Windows.Forms.Label
    Public WithEvents lblWLAN_Channel As System.Windows.Forms.Label
    Friend WithEvents cmbWLAN_Channel As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWLAN_Encryption As System.Windows.Forms.ComboBox
    Public WithEvents txtWLAN_WEPKey As System.Windows.Forms.TextBox
    Public WithEvents lblWLAN_WEPKey As System.Windows.Forms.Label
    Public WithEvents cmdWLAN_Cancel As System.Windows.Forms.Button
    Public WithEvents cmdWLAN_ChangePassword As System.Windows.Forms.Button
    Public WithEvents txtWLAN_IPAddress As System.Windows.Forms.TextBox
    Public WithEvents lblWLAN_IPAddress As System.Windows.Forms.Label
    Public WithEvents lblWLAN_Port As System.Windows.Forms.Label
    Public WithEvents txtWLAN_Port As System.Windows.Forms.TextBox
    Public WithEvents lblWLAN_Subnet As System.Windows.Forms.Label
    Public WithEvents txtWLAN_Subnet As System.Windows.Forms.TextBox
    Public WithEvents lblWLAN_Gateway As System.Windows.Forms.Label
    Public WithEvents txtWLAN_Gateway As System.Windows.Forms.TextBox
    Public WithEvents cmdWLAN_SaveToIniFile As System.Windows.Forms.Button
    Friend WithEvents dlgFileSave As System.Windows.Forms.SaveFileDialog
End Class
