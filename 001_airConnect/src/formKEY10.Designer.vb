<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formKEY10
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso Not components Is Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formKEY10))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrRecv = New System.Windows.Forms.Timer(Me.components)
        Me.Command1 = New System.Windows.Forms.Button
        Me._Key_23 = New System.Windows.Forms.Button
        Me._Key_22 = New System.Windows.Forms.Button
        Me._Key_21 = New System.Windows.Forms.Button
        Me._Key_20 = New System.Windows.Forms.Button
        Me._Key_19 = New System.Windows.Forms.Button
        Me._Key_18 = New System.Windows.Forms.Button
        Me._Key_17 = New System.Windows.Forms.Button
        Me._Key_16 = New System.Windows.Forms.Button
        Me._Key_15 = New System.Windows.Forms.Button
        Me._Key_14 = New System.Windows.Forms.Button
        Me._Key_13 = New System.Windows.Forms.Button
        Me._Key_12 = New System.Windows.Forms.Button
        Me._Key_11 = New System.Windows.Forms.Button
        Me._Key_10 = New System.Windows.Forms.Button
        Me._Key_9 = New System.Windows.Forms.Button
        Me._Key_8 = New System.Windows.Forms.Button
        Me._Key_7 = New System.Windows.Forms.Button
        Me._Key_6 = New System.Windows.Forms.Button
        Me._Key_5 = New System.Windows.Forms.Button
        Me._Key_4 = New System.Windows.Forms.Button
        Me._Key_3 = New System.Windows.Forms.Button
        Me._Key_2 = New System.Windows.Forms.Button
        Me._Key_1 = New System.Windows.Forms.Button
        Me._Key_0 = New System.Windows.Forms.Button
        Me.Display = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Key = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        CType(Me.Key, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrRecv
        '
        Me.tmrRecv.Interval = 1000
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(8, 159)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(49, 25)
        Me.Command1.TabIndex = 25
        Me.Command1.Text = "OFF"
        Me.Command1.UseVisualStyleBackColor = False
        '
        '_Key_23
        '
        Me._Key_23.BackColor = System.Drawing.SystemColors.Control
        Me._Key_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_23, CType(23, Short))
        Me._Key_23.Location = New System.Drawing.Point(296, 192)
        Me._Key_23.Name = "_Key_23"
        Me._Key_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_23.Size = New System.Drawing.Size(57, 41)
        Me._Key_23.TabIndex = 24
        Me._Key_23.Text = "RESET"
        Me._Key_23.UseVisualStyleBackColor = False
        '
        '_Key_22
        '
        Me._Key_22.BackColor = System.Drawing.SystemColors.Control
        Me._Key_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_22.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_22, CType(22, Short))
        Me._Key_22.Location = New System.Drawing.Point(232, 192)
        Me._Key_22.Name = "_Key_22"
        Me._Key_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_22.Size = New System.Drawing.Size(57, 41)
        Me._Key_22.TabIndex = 23
        Me._Key_22.UseVisualStyleBackColor = False
        '
        '_Key_21
        '
        Me._Key_21.BackColor = System.Drawing.SystemColors.Control
        Me._Key_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_21, CType(21, Short))
        Me._Key_21.Location = New System.Drawing.Point(176, 192)
        Me._Key_21.Name = "_Key_21"
        Me._Key_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_21.Size = New System.Drawing.Size(49, 41)
        Me._Key_21.TabIndex = 22
        Me._Key_21.Text = "F"
        Me._Key_21.UseVisualStyleBackColor = False
        '
        '_Key_20
        '
        Me._Key_20.BackColor = System.Drawing.SystemColors.Control
        Me._Key_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_20, CType(20, Short))
        Me._Key_20.Location = New System.Drawing.Point(120, 192)
        Me._Key_20.Name = "_Key_20"
        Me._Key_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_20.Size = New System.Drawing.Size(49, 41)
        Me._Key_20.TabIndex = 21
        Me._Key_20.Text = "E"
        Me._Key_20.UseVisualStyleBackColor = False
        '
        '_Key_19
        '
        Me._Key_19.BackColor = System.Drawing.SystemColors.Control
        Me._Key_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_19, CType(19, Short))
        Me._Key_19.Location = New System.Drawing.Point(64, 192)
        Me._Key_19.Name = "_Key_19"
        Me._Key_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_19.Size = New System.Drawing.Size(49, 41)
        Me._Key_19.TabIndex = 20
        Me._Key_19.Text = "D"
        Me._Key_19.UseVisualStyleBackColor = False
        '
        '_Key_18
        '
        Me._Key_18.BackColor = System.Drawing.SystemColors.Control
        Me._Key_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_18, CType(18, Short))
        Me._Key_18.Location = New System.Drawing.Point(8, 192)
        Me._Key_18.Name = "_Key_18"
        Me._Key_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_18.Size = New System.Drawing.Size(49, 41)
        Me._Key_18.TabIndex = 19
        Me._Key_18.Text = "C"
        Me._Key_18.UseVisualStyleBackColor = False
        '
        '_Key_17
        '
        Me._Key_17.BackColor = System.Drawing.SystemColors.Control
        Me._Key_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_17, CType(17, Short))
        Me._Key_17.Location = New System.Drawing.Point(296, 240)
        Me._Key_17.Name = "_Key_17"
        Me._Key_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_17.Size = New System.Drawing.Size(57, 41)
        Me._Key_17.TabIndex = 18
        Me._Key_17.Text = "DEV"
        Me._Key_17.UseVisualStyleBackColor = False
        '
        '_Key_16
        '
        Me._Key_16.BackColor = System.Drawing.SystemColors.Control
        Me._Key_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_16, CType(16, Short))
        Me._Key_16.Location = New System.Drawing.Point(232, 240)
        Me._Key_16.Name = "_Key_16"
        Me._Key_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_16.Size = New System.Drawing.Size(57, 41)
        Me._Key_16.TabIndex = 17
        Me._Key_16.Text = "FUNC"
        Me._Key_16.UseVisualStyleBackColor = False
        '
        '_Key_15
        '
        Me._Key_15.BackColor = System.Drawing.SystemColors.Control
        Me._Key_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_15, CType(15, Short))
        Me._Key_15.Location = New System.Drawing.Point(176, 240)
        Me._Key_15.Name = "_Key_15"
        Me._Key_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_15.Size = New System.Drawing.Size(49, 41)
        Me._Key_15.TabIndex = 16
        Me._Key_15.Text = "B"
        Me._Key_15.UseVisualStyleBackColor = False
        '
        '_Key_14
        '
        Me._Key_14.BackColor = System.Drawing.SystemColors.Control
        Me._Key_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_14, CType(14, Short))
        Me._Key_14.Location = New System.Drawing.Point(120, 240)
        Me._Key_14.Name = "_Key_14"
        Me._Key_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_14.Size = New System.Drawing.Size(49, 41)
        Me._Key_14.TabIndex = 15
        Me._Key_14.Text = "A"
        Me._Key_14.UseVisualStyleBackColor = False
        '
        '_Key_13
        '
        Me._Key_13.BackColor = System.Drawing.SystemColors.Control
        Me._Key_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_13, CType(13, Short))
        Me._Key_13.Location = New System.Drawing.Point(64, 240)
        Me._Key_13.Name = "_Key_13"
        Me._Key_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_13.Size = New System.Drawing.Size(49, 41)
        Me._Key_13.TabIndex = 14
        Me._Key_13.Text = "9"
        Me._Key_13.UseVisualStyleBackColor = False
        '
        '_Key_12
        '
        Me._Key_12.BackColor = System.Drawing.SystemColors.Control
        Me._Key_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_12, CType(12, Short))
        Me._Key_12.Location = New System.Drawing.Point(8, 240)
        Me._Key_12.Name = "_Key_12"
        Me._Key_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_12.Size = New System.Drawing.Size(49, 41)
        Me._Key_12.TabIndex = 13
        Me._Key_12.Text = "8"
        Me._Key_12.UseVisualStyleBackColor = False
        '
        '_Key_11
        '
        Me._Key_11.BackColor = System.Drawing.SystemColors.Control
        Me._Key_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_11, CType(11, Short))
        Me._Key_11.Location = New System.Drawing.Point(296, 288)
        Me._Key_11.Name = "_Key_11"
        Me._Key_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_11.Size = New System.Drawing.Size(57, 41)
        Me._Key_11.TabIndex = 12
        Me._Key_11.Text = "DOWN"
        Me._Key_11.UseVisualStyleBackColor = False
        '
        '_Key_10
        '
        Me._Key_10.BackColor = System.Drawing.SystemColors.Control
        Me._Key_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_10, CType(10, Short))
        Me._Key_10.Location = New System.Drawing.Point(232, 288)
        Me._Key_10.Name = "_Key_10"
        Me._Key_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_10.Size = New System.Drawing.Size(57, 41)
        Me._Key_10.TabIndex = 11
        Me._Key_10.Text = "UP"
        Me._Key_10.UseVisualStyleBackColor = False
        '
        '_Key_9
        '
        Me._Key_9.BackColor = System.Drawing.SystemColors.Control
        Me._Key_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_9, CType(9, Short))
        Me._Key_9.Location = New System.Drawing.Point(176, 288)
        Me._Key_9.Name = "_Key_9"
        Me._Key_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_9.Size = New System.Drawing.Size(49, 41)
        Me._Key_9.TabIndex = 10
        Me._Key_9.Text = "7"
        Me._Key_9.UseVisualStyleBackColor = False
        '
        '_Key_8
        '
        Me._Key_8.BackColor = System.Drawing.SystemColors.Control
        Me._Key_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_8, CType(8, Short))
        Me._Key_8.Location = New System.Drawing.Point(120, 288)
        Me._Key_8.Name = "_Key_8"
        Me._Key_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_8.Size = New System.Drawing.Size(49, 41)
        Me._Key_8.TabIndex = 9
        Me._Key_8.Text = "6"
        Me._Key_8.UseVisualStyleBackColor = False
        '
        '_Key_7
        '
        Me._Key_7.BackColor = System.Drawing.SystemColors.Control
        Me._Key_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_7, CType(7, Short))
        Me._Key_7.Location = New System.Drawing.Point(64, 288)
        Me._Key_7.Name = "_Key_7"
        Me._Key_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_7.Size = New System.Drawing.Size(49, 41)
        Me._Key_7.TabIndex = 8
        Me._Key_7.Text = "5"
        Me._Key_7.UseVisualStyleBackColor = False
        '
        '_Key_6
        '
        Me._Key_6.BackColor = System.Drawing.SystemColors.Control
        Me._Key_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_6, CType(6, Short))
        Me._Key_6.Location = New System.Drawing.Point(8, 288)
        Me._Key_6.Name = "_Key_6"
        Me._Key_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_6.Size = New System.Drawing.Size(49, 41)
        Me._Key_6.TabIndex = 7
        Me._Key_6.Text = "4"
        Me._Key_6.UseVisualStyleBackColor = False
        '
        '_Key_5
        '
        Me._Key_5.BackColor = System.Drawing.SystemColors.Control
        Me._Key_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_5, CType(5, Short))
        Me._Key_5.Location = New System.Drawing.Point(296, 336)
        Me._Key_5.Name = "_Key_5"
        Me._Key_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_5.Size = New System.Drawing.Size(57, 41)
        Me._Key_5.TabIndex = 6
        Me._Key_5.Text = "SET"
        Me._Key_5.UseVisualStyleBackColor = False
        '
        '_Key_4
        '
        Me._Key_4.BackColor = System.Drawing.SystemColors.Control
        Me._Key_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_4.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_4, CType(4, Short))
        Me._Key_4.Location = New System.Drawing.Point(232, 336)
        Me._Key_4.Name = "_Key_4"
        Me._Key_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_4.Size = New System.Drawing.Size(57, 41)
        Me._Key_4.TabIndex = 5
        Me._Key_4.UseVisualStyleBackColor = False
        '
        '_Key_3
        '
        Me._Key_3.BackColor = System.Drawing.SystemColors.Control
        Me._Key_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_3, CType(3, Short))
        Me._Key_3.Location = New System.Drawing.Point(176, 336)
        Me._Key_3.Name = "_Key_3"
        Me._Key_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_3.Size = New System.Drawing.Size(49, 41)
        Me._Key_3.TabIndex = 4
        Me._Key_3.Text = "3"
        Me._Key_3.UseVisualStyleBackColor = False
        '
        '_Key_2
        '
        Me._Key_2.BackColor = System.Drawing.SystemColors.Control
        Me._Key_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_2, CType(2, Short))
        Me._Key_2.Location = New System.Drawing.Point(120, 336)
        Me._Key_2.Name = "_Key_2"
        Me._Key_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_2.Size = New System.Drawing.Size(49, 41)
        Me._Key_2.TabIndex = 3
        Me._Key_2.Text = "2"
        Me._Key_2.UseVisualStyleBackColor = False
        '
        '_Key_1
        '
        Me._Key_1.BackColor = System.Drawing.SystemColors.Control
        Me._Key_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_1, CType(1, Short))
        Me._Key_1.Location = New System.Drawing.Point(64, 336)
        Me._Key_1.Name = "_Key_1"
        Me._Key_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_1.Size = New System.Drawing.Size(49, 41)
        Me._Key_1.TabIndex = 2
        Me._Key_1.Text = "1"
        Me._Key_1.UseVisualStyleBackColor = False
        '
        '_Key_0
        '
        Me._Key_0.BackColor = System.Drawing.SystemColors.Control
        Me._Key_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Key_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Key_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Key.SetIndex(Me._Key_0, CType(0, Short))
        Me._Key_0.Location = New System.Drawing.Point(8, 336)
        Me._Key_0.Name = "_Key_0"
        Me._Key_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Key_0.Size = New System.Drawing.Size(49, 41)
        Me._Key_0.TabIndex = 1
        Me._Key_0.Text = "0"
        Me._Key_0.UseVisualStyleBackColor = False
        '
        'Display
        '
        Me.Display.AcceptsReturn = True
        Me.Display.BackColor = System.Drawing.SystemColors.Window
        Me.Display.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Display.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Display.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Display.Location = New System.Drawing.Point(16, 40)
        Me.Display.MaxLength = 0
        Me.Display.Multiline = True
        Me.Display.Name = "Display"
        Me.Display.ReadOnly = True
        Me.Display.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Display.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Display.Size = New System.Drawing.Size(345, 105)
        Me.Display.TabIndex = 0
        Me.Display.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(273, 25)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Use only in [FUNCTION 8X]."
        '
        'formKEY10
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(378, 395)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me._Key_23)
        Me.Controls.Add(Me._Key_22)
        Me.Controls.Add(Me._Key_21)
        Me.Controls.Add(Me._Key_20)
        Me.Controls.Add(Me._Key_19)
        Me.Controls.Add(Me._Key_18)
        Me.Controls.Add(Me._Key_17)
        Me.Controls.Add(Me._Key_16)
        Me.Controls.Add(Me._Key_15)
        Me.Controls.Add(Me._Key_14)
        Me.Controls.Add(Me._Key_13)
        Me.Controls.Add(Me._Key_12)
        Me.Controls.Add(Me._Key_11)
        Me.Controls.Add(Me._Key_10)
        Me.Controls.Add(Me._Key_9)
        Me.Controls.Add(Me._Key_8)
        Me.Controls.Add(Me._Key_7)
        Me.Controls.Add(Me._Key_6)
        Me.Controls.Add(Me._Key_5)
        Me.Controls.Add(Me._Key_4)
        Me.Controls.Add(Me._Key_3)
        Me.Controls.Add(Me._Key_2)
        Me.Controls.Add(Me._Key_1)
        Me.Controls.Add(Me._Key_0)
        Me.Controls.Add(Me.Display)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "formKEY10"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Keycontrol"
        CType(Me.Key, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents tmrRecv As System.Windows.Forms.Timer
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents _Key_23 As System.Windows.Forms.Button
    Public WithEvents _Key_22 As System.Windows.Forms.Button
    Public WithEvents _Key_21 As System.Windows.Forms.Button
    Public WithEvents _Key_20 As System.Windows.Forms.Button
    Public WithEvents _Key_19 As System.Windows.Forms.Button
    Public WithEvents _Key_18 As System.Windows.Forms.Button
    Public WithEvents _Key_17 As System.Windows.Forms.Button
    Public WithEvents _Key_16 As System.Windows.Forms.Button
    Public WithEvents _Key_15 As System.Windows.Forms.Button
    Public WithEvents _Key_14 As System.Windows.Forms.Button
    Public WithEvents _Key_13 As System.Windows.Forms.Button
    Public WithEvents _Key_12 As System.Windows.Forms.Button
    Public WithEvents _Key_11 As System.Windows.Forms.Button
    Public WithEvents _Key_10 As System.Windows.Forms.Button
    Public WithEvents _Key_9 As System.Windows.Forms.Button
    Public WithEvents _Key_8 As System.Windows.Forms.Button
    Public WithEvents _Key_7 As System.Windows.Forms.Button
    Public WithEvents _Key_6 As System.Windows.Forms.Button
    Public WithEvents _Key_5 As System.Windows.Forms.Button
    Public WithEvents _Key_4 As System.Windows.Forms.Button
    Public WithEvents _Key_3 As System.Windows.Forms.Button
    Public WithEvents _Key_2 As System.Windows.Forms.Button
    Public WithEvents _Key_1 As System.Windows.Forms.Button
    Public WithEvents _Key_0 As System.Windows.Forms.Button
    Public WithEvents Display As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Key As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
#End Region
End Class
