<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemoryConfiguration
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents Frame31 As System.Windows.Forms.GroupBox
	Public WithEvents Ram_disk_faddr As System.Windows.Forms.TextBox
	Public WithEvents Ram_disk_size As System.Windows.Forms.TextBox
	Public WithEvents _Label32_1 As System.Windows.Forms.Label
	Public WithEvents _Label32_0 As System.Windows.Forms.Label
	Public WithEvents Frame7 As System.Windows.Forms.GroupBox
	Public WithEvents F_F5_L As System.Windows.Forms.TextBox
	Public WithEvents F_F5_F As System.Windows.Forms.TextBox
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Frame9 As System.Windows.Forms.GroupBox
	Public WithEvents F_D6_S As System.Windows.Forms.TextBox
	Public WithEvents F_D6_F As System.Windows.Forms.TextBox
	Public WithEvents Label20 As System.Windows.Forms.Label
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents Frame10 As System.Windows.Forms.GroupBox
	Public WithEvents _G_BSZ_13 As System.Windows.Forms.TextBox
	Public WithEvents _G_BSZ_12 As System.Windows.Forms.TextBox
	Public WithEvents _G_BSZ_11 As System.Windows.Forms.TextBox
	Public WithEvents _G_BSZ_10 As System.Windows.Forms.TextBox
	Public WithEvents _G_BSZ_9 As System.Windows.Forms.TextBox
	Public WithEvents _G_BSZ_8 As System.Windows.Forms.TextBox
	Public WithEvents _G_BSZ_7 As System.Windows.Forms.TextBox
	Public WithEvents _G_BSZ_6 As System.Windows.Forms.TextBox
	Public WithEvents _G_BSZ_5 As System.Windows.Forms.TextBox
	Public WithEvents _G_BSZ_4 As System.Windows.Forms.TextBox
	Public WithEvents _G_BSZ_3 As System.Windows.Forms.TextBox
	Public WithEvents _G_BSZ_2 As System.Windows.Forms.TextBox
	Public WithEvents _G_BSZ_1 As System.Windows.Forms.TextBox
	Public WithEvents _G_STS_13 As System.Windows.Forms.TextBox
	Public WithEvents _G_STS_12 As System.Windows.Forms.TextBox
	Public WithEvents _G_STS_11 As System.Windows.Forms.TextBox
	Public WithEvents _G_STS_10 As System.Windows.Forms.TextBox
	Public WithEvents _G_STS_9 As System.Windows.Forms.TextBox
	Public WithEvents _G_STS_8 As System.Windows.Forms.TextBox
	Public WithEvents _G_STS_7 As System.Windows.Forms.TextBox
	Public WithEvents _G_STS_6 As System.Windows.Forms.TextBox
	Public WithEvents _G_STS_5 As System.Windows.Forms.TextBox
	Public WithEvents _G_STS_4 As System.Windows.Forms.TextBox
	Public WithEvents _G_STS_3 As System.Windows.Forms.TextBox
	Public WithEvents _G_STS_2 As System.Windows.Forms.TextBox
	Public WithEvents _G_STS_1 As System.Windows.Forms.TextBox
	Public WithEvents _G_BSZ_0 As System.Windows.Forms.TextBox
	Public WithEvents _G_STS_0 As System.Windows.Forms.TextBox
	Public WithEvents Label38 As System.Windows.Forms.Label
	Public WithEvents _Label23_13 As System.Windows.Forms.Label
	Public WithEvents _Label23_12 As System.Windows.Forms.Label
	Public WithEvents _Label23_11 As System.Windows.Forms.Label
	Public WithEvents _Label23_10 As System.Windows.Forms.Label
	Public WithEvents _Label23_9 As System.Windows.Forms.Label
	Public WithEvents _Label23_8 As System.Windows.Forms.Label
	Public WithEvents _Label23_7 As System.Windows.Forms.Label
	Public WithEvents _Label23_6 As System.Windows.Forms.Label
	Public WithEvents _Label23_5 As System.Windows.Forms.Label
	Public WithEvents _Label23_4 As System.Windows.Forms.Label
	Public WithEvents _Label23_3 As System.Windows.Forms.Label
	Public WithEvents _Label23_2 As System.Windows.Forms.Label
	Public WithEvents _Label23_1 As System.Windows.Forms.Label
	Public WithEvents _Label23_0 As System.Windows.Forms.Label
	Public WithEvents Label22 As System.Windows.Forms.Label
	Public WithEvents Label21 As System.Windows.Forms.Label
	Public WithEvents cmdMemoryConfigurationCancel As System.Windows.Forms.Button
	Public WithEvents cmdMemoryConfigurationSetParameter As System.Windows.Forms.Button
	Public WithEvents G_BSZ As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents G_STS As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMemoryConfiguration))
		Me.Frame31 = New System.Windows.Forms.GroupBox
		Me.Ram_disk_faddr = New System.Windows.Forms.TextBox
		Me.Ram_disk_size = New System.Windows.Forms.TextBox
		Me._Label32_1 = New System.Windows.Forms.Label
		Me._Label32_0 = New System.Windows.Forms.Label
		Me.Frame7 = New System.Windows.Forms.GroupBox
		Me.F_F5_L = New System.Windows.Forms.TextBox
		Me.F_F5_F = New System.Windows.Forms.TextBox
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Frame9 = New System.Windows.Forms.GroupBox
		Me.F_D6_S = New System.Windows.Forms.TextBox
		Me.Frame10 = New System.Windows.Forms.GroupBox
		Me._G_BSZ_13 = New System.Windows.Forms.TextBox
		Me._G_BSZ_12 = New System.Windows.Forms.TextBox
		Me._G_BSZ_11 = New System.Windows.Forms.TextBox
		Me._G_BSZ_10 = New System.Windows.Forms.TextBox
		Me._G_BSZ_9 = New System.Windows.Forms.TextBox
		Me._G_BSZ_8 = New System.Windows.Forms.TextBox
		Me._G_BSZ_7 = New System.Windows.Forms.TextBox
		Me._G_BSZ_6 = New System.Windows.Forms.TextBox
		Me._G_BSZ_5 = New System.Windows.Forms.TextBox
		Me._G_BSZ_4 = New System.Windows.Forms.TextBox
		Me._G_BSZ_3 = New System.Windows.Forms.TextBox
		Me._G_BSZ_2 = New System.Windows.Forms.TextBox
		Me._G_BSZ_1 = New System.Windows.Forms.TextBox
		Me._G_STS_13 = New System.Windows.Forms.TextBox
		Me._G_STS_12 = New System.Windows.Forms.TextBox
		Me._G_STS_11 = New System.Windows.Forms.TextBox
		Me._G_STS_10 = New System.Windows.Forms.TextBox
		Me._G_STS_9 = New System.Windows.Forms.TextBox
		Me._G_STS_8 = New System.Windows.Forms.TextBox
		Me._G_STS_7 = New System.Windows.Forms.TextBox
		Me._G_STS_6 = New System.Windows.Forms.TextBox
		Me._G_STS_5 = New System.Windows.Forms.TextBox
		Me._G_STS_4 = New System.Windows.Forms.TextBox
		Me._G_STS_3 = New System.Windows.Forms.TextBox
		Me._G_STS_2 = New System.Windows.Forms.TextBox
		Me._G_STS_1 = New System.Windows.Forms.TextBox
		Me._G_BSZ_0 = New System.Windows.Forms.TextBox
		Me._G_STS_0 = New System.Windows.Forms.TextBox
		Me.Label38 = New System.Windows.Forms.Label
		Me._Label23_13 = New System.Windows.Forms.Label
		Me._Label23_12 = New System.Windows.Forms.Label
		Me._Label23_11 = New System.Windows.Forms.Label
		Me._Label23_10 = New System.Windows.Forms.Label
		Me._Label23_9 = New System.Windows.Forms.Label
		Me._Label23_8 = New System.Windows.Forms.Label
		Me._Label23_7 = New System.Windows.Forms.Label
		Me._Label23_6 = New System.Windows.Forms.Label
		Me._Label23_5 = New System.Windows.Forms.Label
		Me._Label23_4 = New System.Windows.Forms.Label
		Me._Label23_3 = New System.Windows.Forms.Label
		Me._Label23_2 = New System.Windows.Forms.Label
		Me._Label23_1 = New System.Windows.Forms.Label
		Me._Label23_0 = New System.Windows.Forms.Label
		Me.Label22 = New System.Windows.Forms.Label
		Me.Label21 = New System.Windows.Forms.Label
		Me.F_D6_F = New System.Windows.Forms.TextBox
		Me.Label20 = New System.Windows.Forms.Label
		Me.Label19 = New System.Windows.Forms.Label
		Me.cmdMemoryConfigurationCancel = New System.Windows.Forms.Button
		Me.cmdMemoryConfigurationSetParameter = New System.Windows.Forms.Button
		Me.G_BSZ = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.G_STS = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.Frame31.SuspendLayout()
		Me.Frame7.SuspendLayout()
		Me.Frame9.SuspendLayout()
		Me.Frame10.SuspendLayout()
		CType(Me.G_BSZ, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.G_STS, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Frame31
		'
		Me.Frame31.BackColor = System.Drawing.SystemColors.Control
		Me.Frame31.Controls.Add(Me.Ram_disk_faddr)
		Me.Frame31.Controls.Add(Me.Ram_disk_size)
		Me.Frame31.Controls.Add(Me._Label32_1)
		Me.Frame31.Controls.Add(Me._Label32_0)
		Me.Frame31.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame31.ForeColor = System.Drawing.Color.Blue
		Me.Frame31.Location = New System.Drawing.Point(326, 92)
		Me.Frame31.Name = "Frame31"
		Me.Frame31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame31.Size = New System.Drawing.Size(165, 70)
		Me.Frame31.TabIndex = 60
		Me.Frame31.TabStop = False
		Me.Frame31.Text = "RAM DISK Area"
		'
		'Ram_disk_faddr
		'
		Me.Ram_disk_faddr.AcceptsReturn = True
		Me.Ram_disk_faddr.BackColor = System.Drawing.SystemColors.Window
		Me.Ram_disk_faddr.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Ram_disk_faddr.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Ram_disk_faddr.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Ram_disk_faddr.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Ram_disk_faddr.Location = New System.Drawing.Point(87, 18)
		Me.Ram_disk_faddr.MaxLength = 8
		Me.Ram_disk_faddr.Name = "Ram_disk_faddr"
		Me.Ram_disk_faddr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Ram_disk_faddr.Size = New System.Drawing.Size(67, 20)
		Me.Ram_disk_faddr.TabIndex = 56
		'
		'Ram_disk_size
		'
		Me.Ram_disk_size.AcceptsReturn = True
		Me.Ram_disk_size.BackColor = System.Drawing.SystemColors.Window
		Me.Ram_disk_size.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Ram_disk_size.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Ram_disk_size.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Ram_disk_size.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Ram_disk_size.Location = New System.Drawing.Point(87, 42)
		Me.Ram_disk_size.MaxLength = 8
		Me.Ram_disk_size.Name = "Ram_disk_size"
		Me.Ram_disk_size.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Ram_disk_size.Size = New System.Drawing.Size(67, 20)
		Me.Ram_disk_size.TabIndex = 57
		'
		'_Label32_1
		'
		Me._Label32_1.AutoSize = True
		Me._Label32_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label32_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label32_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label32_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label32_1.Location = New System.Drawing.Point(6, 45)
		Me._Label32_1.Name = "_Label32_1"
		Me._Label32_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label32_1.Size = New System.Drawing.Size(75, 14)
		Me._Label32_1.TabIndex = 59
		Me._Label32_1.Text = "Ram Disk Size"
		'
		'_Label32_0
		'
		Me._Label32_0.AutoSize = True
		Me._Label32_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label32_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label32_0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label32_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label32_0.Location = New System.Drawing.Point(6, 24)
		Me._Label32_0.Name = "_Label32_0"
		Me._Label32_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label32_0.Size = New System.Drawing.Size(75, 14)
		Me._Label32_0.TabIndex = 58
		Me._Label32_0.Text = "First  Address"
		'
		'Frame7
		'
		Me.Frame7.BackColor = System.Drawing.SystemColors.Control
		Me.Frame7.Controls.Add(Me.F_F5_L)
		Me.Frame7.Controls.Add(Me.F_F5_F)
		Me.Frame7.Controls.Add(Me.Label12)
		Me.Frame7.Controls.Add(Me.Label11)
		Me.Frame7.Font = New System.Drawing.Font("Arial", 9.0!)
		Me.Frame7.ForeColor = System.Drawing.Color.Blue
		Me.Frame7.Location = New System.Drawing.Point(326, 16)
		Me.Frame7.Name = "Frame7"
		Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame7.Size = New System.Drawing.Size(165, 70)
		Me.Frame7.TabIndex = 55
		Me.Frame7.TabStop = False
		Me.Frame7.Text = "Buffer Area"
		'
		'F_F5_L
		'
		Me.F_F5_L.AcceptsReturn = True
		Me.F_F5_L.BackColor = System.Drawing.SystemColors.Window
		Me.F_F5_L.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.F_F5_L.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.F_F5_L.ForeColor = System.Drawing.SystemColors.WindowText
		Me.F_F5_L.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.F_F5_L.Location = New System.Drawing.Point(87, 44)
		Me.F_F5_L.MaxLength = 8
		Me.F_F5_L.Name = "F_F5_L"
		Me.F_F5_L.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.F_F5_L.Size = New System.Drawing.Size(67, 20)
		Me.F_F5_L.TabIndex = 52
		'
		'F_F5_F
		'
		Me.F_F5_F.AcceptsReturn = True
		Me.F_F5_F.BackColor = System.Drawing.SystemColors.Window
		Me.F_F5_F.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.F_F5_F.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.F_F5_F.ForeColor = System.Drawing.SystemColors.WindowText
		Me.F_F5_F.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.F_F5_F.Location = New System.Drawing.Point(87, 18)
		Me.F_F5_F.MaxLength = 8
		Me.F_F5_F.Name = "F_F5_F"
		Me.F_F5_F.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.F_F5_F.Size = New System.Drawing.Size(67, 20)
		Me.F_F5_F.TabIndex = 51
		'
		'Label12
		'
		Me.Label12.AutoSize = True
		Me.Label12.BackColor = System.Drawing.SystemColors.Control
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(6, 47)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(75, 14)
		Me.Label12.TabIndex = 54
		Me.Label12.Text = "Last  Address"
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.BackColor = System.Drawing.SystemColors.Control
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(6, 21)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(75, 14)
		Me.Label11.TabIndex = 53
		Me.Label11.Text = "First  Address"
		'
		'Frame9
		'
		Me.Frame9.BackColor = System.Drawing.SystemColors.Control
		Me.Frame9.Controls.Add(Me.F_D6_S)
		Me.Frame9.Controls.Add(Me.Frame10)
		Me.Frame9.Controls.Add(Me.F_D6_F)
		Me.Frame9.Controls.Add(Me.Label20)
		Me.Frame9.Controls.Add(Me.Label19)
		Me.Frame9.Font = New System.Drawing.Font("Arial", 9.0!)
		Me.Frame9.ForeColor = System.Drawing.Color.Blue
		Me.Frame9.Location = New System.Drawing.Point(12, 16)
		Me.Frame9.Name = "Frame9"
		Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame9.Size = New System.Drawing.Size(295, 410)
		Me.Frame9.TabIndex = 50
		Me.Frame9.TabStop = False
		Me.Frame9.Text = "Flash ROM"
		'
		'F_D6_S
		'
		Me.F_D6_S.AcceptsReturn = True
		Me.F_D6_S.BackColor = System.Drawing.SystemColors.Window
		Me.F_D6_S.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.F_D6_S.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.F_D6_S.ForeColor = System.Drawing.SystemColors.WindowText
		Me.F_D6_S.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.F_D6_S.Location = New System.Drawing.Point(94, 37)
		Me.F_D6_S.MaxLength = 8
		Me.F_D6_S.Name = "F_D6_S"
		Me.F_D6_S.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.F_D6_S.Size = New System.Drawing.Size(65, 20)
		Me.F_D6_S.TabIndex = 1
		'
		'Frame10
		'
		Me.Frame10.BackColor = System.Drawing.SystemColors.Control
		Me.Frame10.Controls.Add(Me._G_BSZ_13)
		Me.Frame10.Controls.Add(Me._G_BSZ_12)
		Me.Frame10.Controls.Add(Me._G_BSZ_11)
		Me.Frame10.Controls.Add(Me._G_BSZ_10)
		Me.Frame10.Controls.Add(Me._G_BSZ_9)
		Me.Frame10.Controls.Add(Me._G_BSZ_8)
		Me.Frame10.Controls.Add(Me._G_BSZ_7)
		Me.Frame10.Controls.Add(Me._G_BSZ_6)
		Me.Frame10.Controls.Add(Me._G_BSZ_5)
		Me.Frame10.Controls.Add(Me._G_BSZ_4)
		Me.Frame10.Controls.Add(Me._G_BSZ_3)
		Me.Frame10.Controls.Add(Me._G_BSZ_2)
		Me.Frame10.Controls.Add(Me._G_BSZ_1)
		Me.Frame10.Controls.Add(Me._G_STS_13)
		Me.Frame10.Controls.Add(Me._G_STS_12)
		Me.Frame10.Controls.Add(Me._G_STS_11)
		Me.Frame10.Controls.Add(Me._G_STS_10)
		Me.Frame10.Controls.Add(Me._G_STS_9)
		Me.Frame10.Controls.Add(Me._G_STS_8)
		Me.Frame10.Controls.Add(Me._G_STS_7)
		Me.Frame10.Controls.Add(Me._G_STS_6)
		Me.Frame10.Controls.Add(Me._G_STS_5)
		Me.Frame10.Controls.Add(Me._G_STS_4)
		Me.Frame10.Controls.Add(Me._G_STS_3)
		Me.Frame10.Controls.Add(Me._G_STS_2)
		Me.Frame10.Controls.Add(Me._G_STS_1)
		Me.Frame10.Controls.Add(Me._G_BSZ_0)
		Me.Frame10.Controls.Add(Me._G_STS_0)
		Me.Frame10.Controls.Add(Me.Label38)
		Me.Frame10.Controls.Add(Me._Label23_13)
		Me.Frame10.Controls.Add(Me._Label23_12)
		Me.Frame10.Controls.Add(Me._Label23_11)
		Me.Frame10.Controls.Add(Me._Label23_10)
		Me.Frame10.Controls.Add(Me._Label23_9)
		Me.Frame10.Controls.Add(Me._Label23_8)
		Me.Frame10.Controls.Add(Me._Label23_7)
		Me.Frame10.Controls.Add(Me._Label23_6)
		Me.Frame10.Controls.Add(Me._Label23_5)
		Me.Frame10.Controls.Add(Me._Label23_4)
		Me.Frame10.Controls.Add(Me._Label23_3)
		Me.Frame10.Controls.Add(Me._Label23_2)
		Me.Frame10.Controls.Add(Me._Label23_1)
		Me.Frame10.Controls.Add(Me._Label23_0)
		Me.Frame10.Controls.Add(Me.Label22)
		Me.Frame10.Controls.Add(Me.Label21)
		Me.Frame10.Font = New System.Drawing.Font("Arial", 8.5!)
		Me.Frame10.ForeColor = System.Drawing.Color.Blue
		Me.Frame10.Location = New System.Drawing.Point(6, 63)
		Me.Frame10.Name = "Frame10"
		Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame10.Size = New System.Drawing.Size(278, 335)
		Me.Frame10.TabIndex = 49
		Me.Frame10.TabStop = False
		Me.Frame10.Text = "ROM Block Configuration"
		'
		'_G_BSZ_13
		'
		Me._G_BSZ_13.AcceptsReturn = True
		Me._G_BSZ_13.BackColor = System.Drawing.SystemColors.Window
		Me._G_BSZ_13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_BSZ_13.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_BSZ_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_BSZ_13.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_BSZ.SetIndex(Me._G_BSZ_13, CType(13, Short))
		Me._G_BSZ_13.Location = New System.Drawing.Point(184, 305)
		Me._G_BSZ_13.MaxLength = 8
		Me._G_BSZ_13.Name = "_G_BSZ_13"
		Me._G_BSZ_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_BSZ_13.Size = New System.Drawing.Size(65, 20)
		Me._G_BSZ_13.TabIndex = 31
		'
		'_G_BSZ_12
		'
		Me._G_BSZ_12.AcceptsReturn = True
		Me._G_BSZ_12.BackColor = System.Drawing.SystemColors.Window
		Me._G_BSZ_12.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_BSZ_12.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_BSZ_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_BSZ_12.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_BSZ.SetIndex(Me._G_BSZ_12, CType(12, Short))
		Me._G_BSZ_12.Location = New System.Drawing.Point(184, 284)
		Me._G_BSZ_12.MaxLength = 8
		Me._G_BSZ_12.Name = "_G_BSZ_12"
		Me._G_BSZ_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_BSZ_12.Size = New System.Drawing.Size(65, 20)
		Me._G_BSZ_12.TabIndex = 29
		'
		'_G_BSZ_11
		'
		Me._G_BSZ_11.AcceptsReturn = True
		Me._G_BSZ_11.BackColor = System.Drawing.SystemColors.Window
		Me._G_BSZ_11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_BSZ_11.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_BSZ_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_BSZ_11.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_BSZ.SetIndex(Me._G_BSZ_11, CType(11, Short))
		Me._G_BSZ_11.Location = New System.Drawing.Point(184, 263)
		Me._G_BSZ_11.MaxLength = 8
		Me._G_BSZ_11.Name = "_G_BSZ_11"
		Me._G_BSZ_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_BSZ_11.Size = New System.Drawing.Size(65, 20)
		Me._G_BSZ_11.TabIndex = 27
		'
		'_G_BSZ_10
		'
		Me._G_BSZ_10.AcceptsReturn = True
		Me._G_BSZ_10.BackColor = System.Drawing.SystemColors.Window
		Me._G_BSZ_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_BSZ_10.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_BSZ_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_BSZ_10.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_BSZ.SetIndex(Me._G_BSZ_10, CType(10, Short))
		Me._G_BSZ_10.Location = New System.Drawing.Point(184, 242)
		Me._G_BSZ_10.MaxLength = 8
		Me._G_BSZ_10.Name = "_G_BSZ_10"
		Me._G_BSZ_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_BSZ_10.Size = New System.Drawing.Size(65, 20)
		Me._G_BSZ_10.TabIndex = 25
		'
		'_G_BSZ_9
		'
		Me._G_BSZ_9.AcceptsReturn = True
		Me._G_BSZ_9.BackColor = System.Drawing.SystemColors.Window
		Me._G_BSZ_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_BSZ_9.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_BSZ_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_BSZ_9.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_BSZ.SetIndex(Me._G_BSZ_9, CType(9, Short))
		Me._G_BSZ_9.Location = New System.Drawing.Point(184, 221)
		Me._G_BSZ_9.MaxLength = 8
		Me._G_BSZ_9.Name = "_G_BSZ_9"
		Me._G_BSZ_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_BSZ_9.Size = New System.Drawing.Size(65, 20)
		Me._G_BSZ_9.TabIndex = 23
		'
		'_G_BSZ_8
		'
		Me._G_BSZ_8.AcceptsReturn = True
		Me._G_BSZ_8.BackColor = System.Drawing.SystemColors.Window
		Me._G_BSZ_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_BSZ_8.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_BSZ_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_BSZ_8.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_BSZ.SetIndex(Me._G_BSZ_8, CType(8, Short))
		Me._G_BSZ_8.Location = New System.Drawing.Point(184, 200)
		Me._G_BSZ_8.MaxLength = 8
		Me._G_BSZ_8.Name = "_G_BSZ_8"
		Me._G_BSZ_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_BSZ_8.Size = New System.Drawing.Size(65, 20)
		Me._G_BSZ_8.TabIndex = 21
		'
		'_G_BSZ_7
		'
		Me._G_BSZ_7.AcceptsReturn = True
		Me._G_BSZ_7.BackColor = System.Drawing.SystemColors.Window
		Me._G_BSZ_7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_BSZ_7.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_BSZ_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_BSZ_7.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_BSZ.SetIndex(Me._G_BSZ_7, CType(7, Short))
		Me._G_BSZ_7.Location = New System.Drawing.Point(184, 179)
		Me._G_BSZ_7.MaxLength = 8
		Me._G_BSZ_7.Name = "_G_BSZ_7"
		Me._G_BSZ_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_BSZ_7.Size = New System.Drawing.Size(65, 20)
		Me._G_BSZ_7.TabIndex = 19
		'
		'_G_BSZ_6
		'
		Me._G_BSZ_6.AcceptsReturn = True
		Me._G_BSZ_6.BackColor = System.Drawing.SystemColors.Window
		Me._G_BSZ_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_BSZ_6.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_BSZ_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_BSZ_6.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_BSZ.SetIndex(Me._G_BSZ_6, CType(6, Short))
		Me._G_BSZ_6.Location = New System.Drawing.Point(184, 158)
		Me._G_BSZ_6.MaxLength = 8
		Me._G_BSZ_6.Name = "_G_BSZ_6"
		Me._G_BSZ_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_BSZ_6.Size = New System.Drawing.Size(65, 20)
		Me._G_BSZ_6.TabIndex = 17
		'
		'_G_BSZ_5
		'
		Me._G_BSZ_5.AcceptsReturn = True
		Me._G_BSZ_5.BackColor = System.Drawing.SystemColors.Window
		Me._G_BSZ_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_BSZ_5.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_BSZ_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_BSZ_5.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_BSZ.SetIndex(Me._G_BSZ_5, CType(5, Short))
		Me._G_BSZ_5.Location = New System.Drawing.Point(184, 137)
		Me._G_BSZ_5.MaxLength = 8
		Me._G_BSZ_5.Name = "_G_BSZ_5"
		Me._G_BSZ_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_BSZ_5.Size = New System.Drawing.Size(65, 20)
		Me._G_BSZ_5.TabIndex = 15
		'
		'_G_BSZ_4
		'
		Me._G_BSZ_4.AcceptsReturn = True
		Me._G_BSZ_4.BackColor = System.Drawing.SystemColors.Window
		Me._G_BSZ_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_BSZ_4.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_BSZ_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_BSZ_4.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_BSZ.SetIndex(Me._G_BSZ_4, CType(4, Short))
		Me._G_BSZ_4.Location = New System.Drawing.Point(184, 116)
		Me._G_BSZ_4.MaxLength = 8
		Me._G_BSZ_4.Name = "_G_BSZ_4"
		Me._G_BSZ_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_BSZ_4.Size = New System.Drawing.Size(65, 20)
		Me._G_BSZ_4.TabIndex = 13
		'
		'_G_BSZ_3
		'
		Me._G_BSZ_3.AcceptsReturn = True
		Me._G_BSZ_3.BackColor = System.Drawing.SystemColors.Window
		Me._G_BSZ_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_BSZ_3.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_BSZ_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_BSZ_3.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_BSZ.SetIndex(Me._G_BSZ_3, CType(3, Short))
		Me._G_BSZ_3.Location = New System.Drawing.Point(184, 95)
		Me._G_BSZ_3.MaxLength = 8
		Me._G_BSZ_3.Name = "_G_BSZ_3"
		Me._G_BSZ_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_BSZ_3.Size = New System.Drawing.Size(65, 20)
		Me._G_BSZ_3.TabIndex = 11
		'
		'_G_BSZ_2
		'
		Me._G_BSZ_2.AcceptsReturn = True
		Me._G_BSZ_2.BackColor = System.Drawing.SystemColors.Window
		Me._G_BSZ_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_BSZ_2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_BSZ_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_BSZ_2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_BSZ.SetIndex(Me._G_BSZ_2, CType(2, Short))
		Me._G_BSZ_2.Location = New System.Drawing.Point(184, 74)
		Me._G_BSZ_2.MaxLength = 8
		Me._G_BSZ_2.Name = "_G_BSZ_2"
		Me._G_BSZ_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_BSZ_2.Size = New System.Drawing.Size(65, 20)
		Me._G_BSZ_2.TabIndex = 9
		'
		'_G_BSZ_1
		'
		Me._G_BSZ_1.AcceptsReturn = True
		Me._G_BSZ_1.BackColor = System.Drawing.SystemColors.Window
		Me._G_BSZ_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_BSZ_1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_BSZ_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_BSZ_1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_BSZ.SetIndex(Me._G_BSZ_1, CType(1, Short))
		Me._G_BSZ_1.Location = New System.Drawing.Point(184, 53)
		Me._G_BSZ_1.MaxLength = 8
		Me._G_BSZ_1.Name = "_G_BSZ_1"
		Me._G_BSZ_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_BSZ_1.Size = New System.Drawing.Size(65, 20)
		Me._G_BSZ_1.TabIndex = 7
		'
		'_G_STS_13
		'
		Me._G_STS_13.AcceptsReturn = True
		Me._G_STS_13.BackColor = System.Drawing.SystemColors.Window
		Me._G_STS_13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_STS_13.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_STS_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_STS_13.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_STS.SetIndex(Me._G_STS_13, CType(13, Short))
		Me._G_STS_13.Location = New System.Drawing.Point(96, 305)
		Me._G_STS_13.MaxLength = 8
		Me._G_STS_13.Name = "_G_STS_13"
		Me._G_STS_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_STS_13.Size = New System.Drawing.Size(65, 20)
		Me._G_STS_13.TabIndex = 30
		'
		'_G_STS_12
		'
		Me._G_STS_12.AcceptsReturn = True
		Me._G_STS_12.BackColor = System.Drawing.SystemColors.Window
		Me._G_STS_12.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_STS_12.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_STS_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_STS_12.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_STS.SetIndex(Me._G_STS_12, CType(12, Short))
		Me._G_STS_12.Location = New System.Drawing.Point(96, 284)
		Me._G_STS_12.MaxLength = 8
		Me._G_STS_12.Name = "_G_STS_12"
		Me._G_STS_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_STS_12.Size = New System.Drawing.Size(65, 20)
		Me._G_STS_12.TabIndex = 28
		'
		'_G_STS_11
		'
		Me._G_STS_11.AcceptsReturn = True
		Me._G_STS_11.BackColor = System.Drawing.SystemColors.Window
		Me._G_STS_11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_STS_11.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_STS_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_STS_11.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_STS.SetIndex(Me._G_STS_11, CType(11, Short))
		Me._G_STS_11.Location = New System.Drawing.Point(96, 263)
		Me._G_STS_11.MaxLength = 8
		Me._G_STS_11.Name = "_G_STS_11"
		Me._G_STS_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_STS_11.Size = New System.Drawing.Size(65, 20)
		Me._G_STS_11.TabIndex = 26
		'
		'_G_STS_10
		'
		Me._G_STS_10.AcceptsReturn = True
		Me._G_STS_10.BackColor = System.Drawing.SystemColors.Window
		Me._G_STS_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_STS_10.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_STS_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_STS_10.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_STS.SetIndex(Me._G_STS_10, CType(10, Short))
		Me._G_STS_10.Location = New System.Drawing.Point(96, 242)
		Me._G_STS_10.MaxLength = 8
		Me._G_STS_10.Name = "_G_STS_10"
		Me._G_STS_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_STS_10.Size = New System.Drawing.Size(65, 20)
		Me._G_STS_10.TabIndex = 24
		'
		'_G_STS_9
		'
		Me._G_STS_9.AcceptsReturn = True
		Me._G_STS_9.BackColor = System.Drawing.SystemColors.Window
		Me._G_STS_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_STS_9.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_STS_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_STS_9.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_STS.SetIndex(Me._G_STS_9, CType(9, Short))
		Me._G_STS_9.Location = New System.Drawing.Point(96, 221)
		Me._G_STS_9.MaxLength = 8
		Me._G_STS_9.Name = "_G_STS_9"
		Me._G_STS_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_STS_9.Size = New System.Drawing.Size(65, 20)
		Me._G_STS_9.TabIndex = 22
		'
		'_G_STS_8
		'
		Me._G_STS_8.AcceptsReturn = True
		Me._G_STS_8.BackColor = System.Drawing.SystemColors.Window
		Me._G_STS_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_STS_8.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_STS_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_STS_8.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_STS.SetIndex(Me._G_STS_8, CType(8, Short))
		Me._G_STS_8.Location = New System.Drawing.Point(96, 200)
		Me._G_STS_8.MaxLength = 8
		Me._G_STS_8.Name = "_G_STS_8"
		Me._G_STS_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_STS_8.Size = New System.Drawing.Size(65, 20)
		Me._G_STS_8.TabIndex = 20
		'
		'_G_STS_7
		'
		Me._G_STS_7.AcceptsReturn = True
		Me._G_STS_7.BackColor = System.Drawing.SystemColors.Window
		Me._G_STS_7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_STS_7.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_STS_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_STS_7.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_STS.SetIndex(Me._G_STS_7, CType(7, Short))
		Me._G_STS_7.Location = New System.Drawing.Point(96, 179)
		Me._G_STS_7.MaxLength = 8
		Me._G_STS_7.Name = "_G_STS_7"
		Me._G_STS_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_STS_7.Size = New System.Drawing.Size(65, 20)
		Me._G_STS_7.TabIndex = 18
		'
		'_G_STS_6
		'
		Me._G_STS_6.AcceptsReturn = True
		Me._G_STS_6.BackColor = System.Drawing.SystemColors.Window
		Me._G_STS_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_STS_6.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_STS_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_STS_6.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_STS.SetIndex(Me._G_STS_6, CType(6, Short))
		Me._G_STS_6.Location = New System.Drawing.Point(96, 158)
		Me._G_STS_6.MaxLength = 8
		Me._G_STS_6.Name = "_G_STS_6"
		Me._G_STS_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_STS_6.Size = New System.Drawing.Size(65, 20)
		Me._G_STS_6.TabIndex = 16
		'
		'_G_STS_5
		'
		Me._G_STS_5.AcceptsReturn = True
		Me._G_STS_5.BackColor = System.Drawing.SystemColors.Window
		Me._G_STS_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_STS_5.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_STS_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_STS_5.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_STS.SetIndex(Me._G_STS_5, CType(5, Short))
		Me._G_STS_5.Location = New System.Drawing.Point(96, 137)
		Me._G_STS_5.MaxLength = 8
		Me._G_STS_5.Name = "_G_STS_5"
		Me._G_STS_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_STS_5.Size = New System.Drawing.Size(65, 20)
		Me._G_STS_5.TabIndex = 14
		'
		'_G_STS_4
		'
		Me._G_STS_4.AcceptsReturn = True
		Me._G_STS_4.BackColor = System.Drawing.SystemColors.Window
		Me._G_STS_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_STS_4.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_STS_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_STS_4.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_STS.SetIndex(Me._G_STS_4, CType(4, Short))
		Me._G_STS_4.Location = New System.Drawing.Point(96, 116)
		Me._G_STS_4.MaxLength = 8
		Me._G_STS_4.Name = "_G_STS_4"
		Me._G_STS_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_STS_4.Size = New System.Drawing.Size(65, 20)
		Me._G_STS_4.TabIndex = 12
		'
		'_G_STS_3
		'
		Me._G_STS_3.AcceptsReturn = True
		Me._G_STS_3.BackColor = System.Drawing.SystemColors.Window
		Me._G_STS_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_STS_3.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_STS_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_STS_3.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_STS.SetIndex(Me._G_STS_3, CType(3, Short))
		Me._G_STS_3.Location = New System.Drawing.Point(96, 95)
		Me._G_STS_3.MaxLength = 8
		Me._G_STS_3.Name = "_G_STS_3"
		Me._G_STS_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_STS_3.Size = New System.Drawing.Size(65, 20)
		Me._G_STS_3.TabIndex = 10
		'
		'_G_STS_2
		'
		Me._G_STS_2.AcceptsReturn = True
		Me._G_STS_2.BackColor = System.Drawing.SystemColors.Window
		Me._G_STS_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_STS_2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_STS_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_STS_2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_STS.SetIndex(Me._G_STS_2, CType(2, Short))
		Me._G_STS_2.Location = New System.Drawing.Point(96, 74)
		Me._G_STS_2.MaxLength = 8
		Me._G_STS_2.Name = "_G_STS_2"
		Me._G_STS_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_STS_2.Size = New System.Drawing.Size(65, 20)
		Me._G_STS_2.TabIndex = 8
		'
		'_G_STS_1
		'
		Me._G_STS_1.AcceptsReturn = True
		Me._G_STS_1.BackColor = System.Drawing.SystemColors.Window
		Me._G_STS_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_STS_1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_STS_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_STS_1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_STS.SetIndex(Me._G_STS_1, CType(1, Short))
		Me._G_STS_1.Location = New System.Drawing.Point(96, 53)
		Me._G_STS_1.MaxLength = 8
		Me._G_STS_1.Name = "_G_STS_1"
		Me._G_STS_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_STS_1.Size = New System.Drawing.Size(65, 20)
		Me._G_STS_1.TabIndex = 6
		'
		'_G_BSZ_0
		'
		Me._G_BSZ_0.AcceptsReturn = True
		Me._G_BSZ_0.BackColor = System.Drawing.SystemColors.Window
		Me._G_BSZ_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_BSZ_0.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_BSZ_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_BSZ_0.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_BSZ.SetIndex(Me._G_BSZ_0, CType(0, Short))
		Me._G_BSZ_0.Location = New System.Drawing.Point(184, 32)
		Me._G_BSZ_0.MaxLength = 8
		Me._G_BSZ_0.Name = "_G_BSZ_0"
		Me._G_BSZ_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_BSZ_0.Size = New System.Drawing.Size(65, 20)
		Me._G_BSZ_0.TabIndex = 5
		'
		'_G_STS_0
		'
		Me._G_STS_0.AcceptsReturn = True
		Me._G_STS_0.BackColor = System.Drawing.SystemColors.Window
		Me._G_STS_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._G_STS_0.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._G_STS_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._G_STS_0.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.G_STS.SetIndex(Me._G_STS_0, CType(0, Short))
		Me._G_STS_0.Location = New System.Drawing.Point(96, 32)
		Me._G_STS_0.MaxLength = 8
		Me._G_STS_0.Name = "_G_STS_0"
		Me._G_STS_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._G_STS_0.Size = New System.Drawing.Size(65, 20)
		Me._G_STS_0.TabIndex = 4
		'
		'Label38
		'
		Me.Label38.AutoSize = True
		Me.Label38.BackColor = System.Drawing.SystemColors.Control
		Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label38.Location = New System.Drawing.Point(16, 16)
		Me.Label38.Name = "Label38"
		Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label38.Size = New System.Drawing.Size(63, 15)
		Me.Label38.TabIndex = 32
		Me.Label38.Text = "Group No."
		'
		'_Label23_13
		'
		Me._Label23_13.AutoSize = True
		Me._Label23_13.BackColor = System.Drawing.SystemColors.Control
		Me._Label23_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label23_13.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label23_13.Location = New System.Drawing.Point(17, 308)
		Me._Label23_13.Name = "_Label23_13"
		Me._Label23_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label23_13.Size = New System.Drawing.Size(58, 15)
		Me._Label23_13.TabIndex = 48
		Me._Label23_13.Text = "Group 14"
		'
		'_Label23_12
		'
		Me._Label23_12.AutoSize = True
		Me._Label23_12.BackColor = System.Drawing.SystemColors.Control
		Me._Label23_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label23_12.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label23_12.Location = New System.Drawing.Point(17, 287)
		Me._Label23_12.Name = "_Label23_12"
		Me._Label23_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label23_12.Size = New System.Drawing.Size(58, 15)
		Me._Label23_12.TabIndex = 47
		Me._Label23_12.Text = "Group 13"
		'
		'_Label23_11
		'
		Me._Label23_11.AutoSize = True
		Me._Label23_11.BackColor = System.Drawing.SystemColors.Control
		Me._Label23_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label23_11.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label23_11.Location = New System.Drawing.Point(17, 266)
		Me._Label23_11.Name = "_Label23_11"
		Me._Label23_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label23_11.Size = New System.Drawing.Size(58, 15)
		Me._Label23_11.TabIndex = 46
		Me._Label23_11.Text = "Group 12"
		'
		'_Label23_10
		'
		Me._Label23_10.AutoSize = True
		Me._Label23_10.BackColor = System.Drawing.SystemColors.Control
		Me._Label23_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label23_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label23_10.Location = New System.Drawing.Point(17, 245)
		Me._Label23_10.Name = "_Label23_10"
		Me._Label23_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label23_10.Size = New System.Drawing.Size(57, 15)
		Me._Label23_10.TabIndex = 45
		Me._Label23_10.Text = "Group 11"
		'
		'_Label23_9
		'
		Me._Label23_9.AutoSize = True
		Me._Label23_9.BackColor = System.Drawing.SystemColors.Control
		Me._Label23_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label23_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label23_9.Location = New System.Drawing.Point(17, 224)
		Me._Label23_9.Name = "_Label23_9"
		Me._Label23_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label23_9.Size = New System.Drawing.Size(58, 15)
		Me._Label23_9.TabIndex = 44
		Me._Label23_9.Text = "Group 10"
		'
		'_Label23_8
		'
		Me._Label23_8.AutoSize = True
		Me._Label23_8.BackColor = System.Drawing.SystemColors.Control
		Me._Label23_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label23_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label23_8.Location = New System.Drawing.Point(17, 203)
		Me._Label23_8.Name = "_Label23_8"
		Me._Label23_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label23_8.Size = New System.Drawing.Size(54, 15)
		Me._Label23_8.TabIndex = 43
		Me._Label23_8.Text = "Group  9"
		'
		'_Label23_7
		'
		Me._Label23_7.AutoSize = True
		Me._Label23_7.BackColor = System.Drawing.SystemColors.Control
		Me._Label23_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label23_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label23_7.Location = New System.Drawing.Point(17, 182)
		Me._Label23_7.Name = "_Label23_7"
		Me._Label23_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label23_7.Size = New System.Drawing.Size(54, 15)
		Me._Label23_7.TabIndex = 42
		Me._Label23_7.Text = "Group  8"
		'
		'_Label23_6
		'
		Me._Label23_6.AutoSize = True
		Me._Label23_6.BackColor = System.Drawing.SystemColors.Control
		Me._Label23_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label23_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label23_6.Location = New System.Drawing.Point(17, 161)
		Me._Label23_6.Name = "_Label23_6"
		Me._Label23_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label23_6.Size = New System.Drawing.Size(54, 15)
		Me._Label23_6.TabIndex = 41
		Me._Label23_6.Text = "Group  7"
		'
		'_Label23_5
		'
		Me._Label23_5.AutoSize = True
		Me._Label23_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label23_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label23_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label23_5.Location = New System.Drawing.Point(17, 140)
		Me._Label23_5.Name = "_Label23_5"
		Me._Label23_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label23_5.Size = New System.Drawing.Size(54, 15)
		Me._Label23_5.TabIndex = 40
		Me._Label23_5.Text = "Group  6"
		'
		'_Label23_4
		'
		Me._Label23_4.AutoSize = True
		Me._Label23_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label23_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label23_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label23_4.Location = New System.Drawing.Point(17, 119)
		Me._Label23_4.Name = "_Label23_4"
		Me._Label23_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label23_4.Size = New System.Drawing.Size(54, 15)
		Me._Label23_4.TabIndex = 39
		Me._Label23_4.Text = "Group  5"
		'
		'_Label23_3
		'
		Me._Label23_3.AutoSize = True
		Me._Label23_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label23_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label23_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label23_3.Location = New System.Drawing.Point(17, 98)
		Me._Label23_3.Name = "_Label23_3"
		Me._Label23_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label23_3.Size = New System.Drawing.Size(54, 15)
		Me._Label23_3.TabIndex = 38
		Me._Label23_3.Text = "Group  4"
		'
		'_Label23_2
		'
		Me._Label23_2.AutoSize = True
		Me._Label23_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label23_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label23_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label23_2.Location = New System.Drawing.Point(17, 77)
		Me._Label23_2.Name = "_Label23_2"
		Me._Label23_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label23_2.Size = New System.Drawing.Size(54, 15)
		Me._Label23_2.TabIndex = 37
		Me._Label23_2.Text = "Group  3"
		'
		'_Label23_1
		'
		Me._Label23_1.AutoSize = True
		Me._Label23_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label23_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label23_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label23_1.Location = New System.Drawing.Point(17, 56)
		Me._Label23_1.Name = "_Label23_1"
		Me._Label23_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label23_1.Size = New System.Drawing.Size(54, 15)
		Me._Label23_1.TabIndex = 36
		Me._Label23_1.Text = "Group  2"
		'
		'_Label23_0
		'
		Me._Label23_0.AutoSize = True
		Me._Label23_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label23_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label23_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label23_0.Location = New System.Drawing.Point(17, 35)
		Me._Label23_0.Name = "_Label23_0"
		Me._Label23_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label23_0.Size = New System.Drawing.Size(54, 15)
		Me._Label23_0.TabIndex = 35
		Me._Label23_0.Text = "Group  1"
		'
		'Label22
		'
		Me.Label22.AutoSize = True
		Me.Label22.BackColor = System.Drawing.SystemColors.Control
		Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label22.Location = New System.Drawing.Point(181, 16)
		Me.Label22.Name = "Label22"
		Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label22.Size = New System.Drawing.Size(89, 14)
		Me.Label22.TabIndex = 34
		Me.Label22.Text = "Block Size (byte)"
		'
		'Label21
		'
		Me.Label21.AutoSize = True
		Me.Label21.BackColor = System.Drawing.SystemColors.Control
		Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label21.Location = New System.Drawing.Point(93, 16)
		Me.Label21.Name = "Label21"
		Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label21.Size = New System.Drawing.Size(74, 14)
		Me.Label21.TabIndex = 33
		Me.Label21.Text = "Start Address"
		'
		'F_D6_F
		'
		Me.F_D6_F.AcceptsReturn = True
		Me.F_D6_F.BackColor = System.Drawing.SystemColors.Window
		Me.F_D6_F.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.F_D6_F.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.F_D6_F.ForeColor = System.Drawing.SystemColors.WindowText
		Me.F_D6_F.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.F_D6_F.Location = New System.Drawing.Point(94, 13)
		Me.F_D6_F.MaxLength = 8
		Me.F_D6_F.Name = "F_D6_F"
		Me.F_D6_F.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.F_D6_F.Size = New System.Drawing.Size(65, 20)
		Me.F_D6_F.TabIndex = 0
		'
		'Label20
		'
		Me.Label20.AutoSize = True
		Me.Label20.BackColor = System.Drawing.SystemColors.Control
		Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label20.Location = New System.Drawing.Point(6, 41)
		Me.Label20.Name = "Label20"
		Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label20.Size = New System.Drawing.Size(79, 15)
		Me.Label20.TabIndex = 3
		Me.Label20.Text = "Last Address"
		'
		'Label19
		'
		Me.Label19.AutoSize = True
		Me.Label19.BackColor = System.Drawing.SystemColors.Control
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label19.Location = New System.Drawing.Point(6, 17)
		Me.Label19.Name = "Label19"
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(79, 15)
		Me.Label19.TabIndex = 2
		Me.Label19.Text = "First Address"
		'
		'cmdMemoryConfigurationCancel
		'
		Me.cmdMemoryConfigurationCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdMemoryConfigurationCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdMemoryConfigurationCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdMemoryConfigurationCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdMemoryConfigurationCancel.Location = New System.Drawing.Point(384, 392)
		Me.cmdMemoryConfigurationCancel.Name = "cmdMemoryConfigurationCancel"
		Me.cmdMemoryConfigurationCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdMemoryConfigurationCancel.Size = New System.Drawing.Size(111, 34)
		Me.cmdMemoryConfigurationCancel.TabIndex = 62
		Me.cmdMemoryConfigurationCancel.Text = "Cancel"
		Me.cmdMemoryConfigurationCancel.UseVisualStyleBackColor = False
		'
		'cmdMemoryConfigurationSetParameter
		'
		Me.cmdMemoryConfigurationSetParameter.BackColor = System.Drawing.SystemColors.Control
		Me.cmdMemoryConfigurationSetParameter.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdMemoryConfigurationSetParameter.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdMemoryConfigurationSetParameter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdMemoryConfigurationSetParameter.Location = New System.Drawing.Point(384, 352)
		Me.cmdMemoryConfigurationSetParameter.Name = "cmdMemoryConfigurationSetParameter"
		Me.cmdMemoryConfigurationSetParameter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdMemoryConfigurationSetParameter.Size = New System.Drawing.Size(111, 34)
		Me.cmdMemoryConfigurationSetParameter.TabIndex = 61
		Me.cmdMemoryConfigurationSetParameter.Text = "Set Parameter"
		Me.cmdMemoryConfigurationSetParameter.UseVisualStyleBackColor = False
		'
		'frmMemoryConfiguration
		'
		Me.AcceptButton = Me.cmdMemoryConfigurationSetParameter
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(513, 442)
		Me.Controls.Add(Me.cmdMemoryConfigurationCancel)
		Me.Controls.Add(Me.Frame9)
		Me.Controls.Add(Me.Frame7)
		Me.Controls.Add(Me.cmdMemoryConfigurationSetParameter)
		Me.Controls.Add(Me.Frame31)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmMemoryConfiguration"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Memory Configuration"
		Me.Frame31.ResumeLayout(False)
		Me.Frame31.PerformLayout()
		Me.Frame7.ResumeLayout(False)
		Me.Frame7.PerformLayout()
		Me.Frame9.ResumeLayout(False)
		Me.Frame9.PerformLayout()
		Me.Frame10.ResumeLayout(False)
		Me.Frame10.PerformLayout()
		CType(Me.G_BSZ, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.G_STS, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
