<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class formAF200File
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナーで必要です。
		InitializeComponent()
	End Sub

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _optSaveArea_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optSaveArea_0 As System.Windows.Forms.RadioButton
	Public WithEvents fraSaveArea As System.Windows.Forms.GroupBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents CANCEL As System.Windows.Forms.Button
	Public WithEvents File_RW As System.Windows.Forms.Button
	Public WithEvents Dir1 As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents Drive1 As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents optSaveArea As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使って変更できます。  
	'コード エディターを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formAF200File))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.fraSaveArea = New System.Windows.Forms.GroupBox
		Me._optSaveArea_1 = New System.Windows.Forms.RadioButton
		Me._optSaveArea_0 = New System.Windows.Forms.RadioButton
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.CANCEL = New System.Windows.Forms.Button
		Me.File_RW = New System.Windows.Forms.Button
		Me.Dir1 = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
		Me.List1 = New System.Windows.Forms.ListBox
		Me.Drive1 = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.optSaveArea = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.fraSaveArea.SuspendLayout()
		CType(Me.optSaveArea, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'fraSaveArea
		'
		Me.fraSaveArea.BackColor = System.Drawing.SystemColors.Control
		Me.fraSaveArea.Controls.Add(Me._optSaveArea_1)
		Me.fraSaveArea.Controls.Add(Me._optSaveArea_0)
		Me.fraSaveArea.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraSaveArea.Location = New System.Drawing.Point(40, 240)
		Me.fraSaveArea.Name = "fraSaveArea"
		Me.fraSaveArea.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraSaveArea.Size = New System.Drawing.Size(361, 41)
		Me.fraSaveArea.TabIndex = 8
		Me.fraSaveArea.TabStop = False
		Me.fraSaveArea.Text = "File Area"
		Me.fraSaveArea.Visible = False
		'
		'_optSaveArea_1
		'
		Me._optSaveArea_1.BackColor = System.Drawing.SystemColors.Control
		Me._optSaveArea_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optSaveArea_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optSaveArea.SetIndex(Me._optSaveArea_1, CType(1, Short))
		Me._optSaveArea_1.Location = New System.Drawing.Point(192, 16)
		Me._optSaveArea_1.Name = "_optSaveArea_1"
		Me._optSaveArea_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optSaveArea_1.Size = New System.Drawing.Size(129, 17)
		Me._optSaveArea_1.TabIndex = 10
		Me._optSaveArea_1.TabStop = True
		Me._optSaveArea_1.Text = "Control Area"
		Me._optSaveArea_1.UseVisualStyleBackColor = False
		'
		'_optSaveArea_0
		'
		Me._optSaveArea_0.BackColor = System.Drawing.SystemColors.Control
		Me._optSaveArea_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optSaveArea_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optSaveArea.SetIndex(Me._optSaveArea_0, CType(0, Short))
		Me._optSaveArea_0.Location = New System.Drawing.Point(8, 16)
		Me._optSaveArea_0.Name = "_optSaveArea_0"
		Me._optSaveArea_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optSaveArea_0.Size = New System.Drawing.Size(129, 17)
		Me._optSaveArea_0.TabIndex = 9
		Me._optSaveArea_0.TabStop = True
		Me._optSaveArea_0.Text = "Current Module"
		Me._optSaveArea_0.UseVisualStyleBackColor = False
		'
		'Text1
		'
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(136, 176)
		Me.Text1.MaxLength = 0
		Me.Text1.Name = "Text1"
		Me.Text1.ReadOnly = True
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(153, 21)
		Me.Text1.TabIndex = 5
		Me.Text1.TabStop = False
		'
		'CANCEL
		'
		Me.CANCEL.BackColor = System.Drawing.SystemColors.Control
		Me.CANCEL.Cursor = System.Windows.Forms.Cursors.Default
		Me.CANCEL.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CANCEL.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CANCEL.Location = New System.Drawing.Point(320, 208)
		Me.CANCEL.Name = "CANCEL"
		Me.CANCEL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CANCEL.Size = New System.Drawing.Size(89, 33)
		Me.CANCEL.TabIndex = 4
		Me.CANCEL.Text = "Cancel"
		Me.CANCEL.UseVisualStyleBackColor = False
		'
		'File_RW
		'
		Me.File_RW.BackColor = System.Drawing.SystemColors.Control
		Me.File_RW.Cursor = System.Windows.Forms.Cursors.Default
		Me.File_RW.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.File_RW.ForeColor = System.Drawing.SystemColors.ControlText
		Me.File_RW.Location = New System.Drawing.Point(222, 208)
		Me.File_RW.Name = "File_RW"
		Me.File_RW.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.File_RW.Size = New System.Drawing.Size(89, 33)
		Me.File_RW.TabIndex = 3
		Me.File_RW.Text = "OK"
		Me.File_RW.UseVisualStyleBackColor = False
		'
		'Dir1
		'
		Me.Dir1.BackColor = System.Drawing.SystemColors.Window
		Me.Dir1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Dir1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Dir1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Dir1.FormattingEnabled = True
		Me.Dir1.IntegralHeight = False
		Me.Dir1.Location = New System.Drawing.Point(200, 72)
		Me.Dir1.Name = "Dir1"
		Me.Dir1.Size = New System.Drawing.Size(209, 90)
		Me.Dir1.TabIndex = 2
		'
		'List1
		'
		Me.List1.BackColor = System.Drawing.SystemColors.Window
		Me.List1.Cursor = System.Windows.Forms.Cursors.Default
		Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List1.ItemHeight = 15
		Me.List1.Location = New System.Drawing.Point(16, 39)
		Me.List1.Name = "List1"
		Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List1.Size = New System.Drawing.Size(177, 124)
		Me.List1.Sorted = True
		Me.List1.TabIndex = 1
		'
		'Drive1
		'
		Me.Drive1.BackColor = System.Drawing.SystemColors.Window
		Me.Drive1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Drive1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Drive1.FormattingEnabled = True
		Me.Drive1.Location = New System.Drawing.Point(232, 40)
		Me.Drive1.Name = "Drive1"
		Me.Drive1.Size = New System.Drawing.Size(145, 22)
		Me.Drive1.TabIndex = 0
		Me.Drive1.TabStop = False
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(40, 16)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(345, 17)
		Me.Label2.TabIndex = 7
		Me.Label2.Text = "SD Card                       >>   >>   >>          Parsonal Computer"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(40, 179)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(64, 15)
		Me.Label1.TabIndex = 6
		Me.Label1.Text = "File Name"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'formAF200File
		'
		Me.AcceptButton = Me.File_RW
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(432, 289)
		Me.Controls.Add(Me.fraSaveArea)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.CANCEL)
		Me.Controls.Add(Me.File_RW)
		Me.Controls.Add(Me.Dir1)
		Me.Controls.Add(Me.List1)
		Me.Controls.Add(Me.Drive1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "formAF200File"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "File name"
		Me.fraSaveArea.ResumeLayout(False)
		CType(Me.optSaveArea, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
End Class
