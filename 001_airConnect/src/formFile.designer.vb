<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formFile
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _optLoadArea_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optLoadArea_0 As System.Windows.Forms.RadioButton
	Public WithEvents frmLoadArea As System.Windows.Forms.GroupBox
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents CANCEL As System.Windows.Forms.Button
	Public WithEvents File_RW As System.Windows.Forms.Button
	Public WithEvents File1 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
	Public WithEvents Drive1 As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Dir1 As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents optLoadArea As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formFile))
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.frmLoadArea = New System.Windows.Forms.GroupBox
    Me._optLoadArea_1 = New System.Windows.Forms.RadioButton
    Me._optLoadArea_0 = New System.Windows.Forms.RadioButton
    Me.Text2 = New System.Windows.Forms.TextBox
    Me.CANCEL = New System.Windows.Forms.Button
    Me.File_RW = New System.Windows.Forms.Button
    Me.File1 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Me.Drive1 = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
    Me.Text1 = New System.Windows.Forms.TextBox
    Me.Dir1 = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.Label1 = New System.Windows.Forms.Label
    Me.optLoadArea = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
    Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
    Me.frmLoadArea.SuspendLayout()
    CType(Me.optLoadArea, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'frmLoadArea
    '
    Me.frmLoadArea.BackColor = System.Drawing.SystemColors.Control
    Me.frmLoadArea.Controls.Add(Me._optLoadArea_1)
    Me.frmLoadArea.Controls.Add(Me._optLoadArea_0)
    Me.frmLoadArea.ForeColor = System.Drawing.SystemColors.ControlText
    Me.frmLoadArea.Location = New System.Drawing.Point(24, 240)
    Me.frmLoadArea.Name = "frmLoadArea"
    Me.frmLoadArea.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.frmLoadArea.Size = New System.Drawing.Size(361, 41)
    Me.frmLoadArea.TabIndex = 10
    Me.frmLoadArea.TabStop = False
    Me.frmLoadArea.Text = "Load Area"
    Me.frmLoadArea.Visible = False
    '
    '_optLoadArea_1
    '
    Me._optLoadArea_1.BackColor = System.Drawing.SystemColors.Control
    Me._optLoadArea_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._optLoadArea_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optLoadArea.SetIndex(Me._optLoadArea_1, CType(1, Short))
    Me._optLoadArea_1.Location = New System.Drawing.Point(192, 16)
    Me._optLoadArea_1.Name = "_optLoadArea_1"
    Me._optLoadArea_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._optLoadArea_1.Size = New System.Drawing.Size(105, 17)
    Me._optLoadArea_1.TabIndex = 12
    Me._optLoadArea_1.TabStop = True
    Me._optLoadArea_1.Text = "Control Area"
    Me._optLoadArea_1.UseVisualStyleBackColor = False
    '
    '_optLoadArea_0
    '
    Me._optLoadArea_0.BackColor = System.Drawing.SystemColors.Control
    Me._optLoadArea_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._optLoadArea_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optLoadArea.SetIndex(Me._optLoadArea_0, CType(0, Short))
    Me._optLoadArea_0.Location = New System.Drawing.Point(8, 16)
    Me._optLoadArea_0.Name = "_optLoadArea_0"
    Me._optLoadArea_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._optLoadArea_0.Size = New System.Drawing.Size(110, 17)
    Me._optLoadArea_0.TabIndex = 11
    Me._optLoadArea_0.TabStop = True
    Me._optLoadArea_0.Text = "Current Module"
    Me._optLoadArea_0.UseVisualStyleBackColor = False
    '
    'Text2
    '
    Me.Text2.AcceptsReturn = True
    Me.Text2.BackColor = System.Drawing.SystemColors.Window
    Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.Text2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
    Me.Text2.Location = New System.Drawing.Point(117, 210)
    Me.Text2.MaxLength = 0
    Me.Text2.Name = "Text2"
    Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Text2.Size = New System.Drawing.Size(88, 25)
    Me.Text2.TabIndex = 1
    Me.Text2.Text = "*.*"
    Me.Text2.Visible = False
    '
    'CANCEL
    '
    Me.CANCEL.BackColor = System.Drawing.SystemColors.Control
    Me.CANCEL.Cursor = System.Windows.Forms.Cursors.Default
    Me.CANCEL.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CANCEL.ForeColor = System.Drawing.SystemColors.ControlText
    Me.CANCEL.Location = New System.Drawing.Point(328, 210)
    Me.CANCEL.Name = "CANCEL"
    Me.CANCEL.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.CANCEL.Size = New System.Drawing.Size(89, 33)
    Me.CANCEL.TabIndex = 3
    Me.CANCEL.Text = "Cancel"
    Me.CANCEL.UseVisualStyleBackColor = False
    '
    'File_RW
    '
    Me.File_RW.BackColor = System.Drawing.SystemColors.Control
    Me.File_RW.Cursor = System.Windows.Forms.Cursors.Default
    Me.File_RW.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.File_RW.ForeColor = System.Drawing.SystemColors.ControlText
    Me.File_RW.Location = New System.Drawing.Point(224, 210)
    Me.File_RW.Name = "File_RW"
    Me.File_RW.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.File_RW.Size = New System.Drawing.Size(89, 33)
    Me.File_RW.TabIndex = 2
    Me.File_RW.Text = "OK"
    Me.File_RW.UseVisualStyleBackColor = False
    '
    'File1
    '
    Me.File1.BackColor = System.Drawing.SystemColors.Window
    Me.File1.Cursor = System.Windows.Forms.Cursors.Default
    Me.File1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.File1.FormattingEnabled = True
    Me.File1.Location = New System.Drawing.Point(210, 36)
    Me.File1.Name = "File1"
    Me.File1.Pattern = "*.prm;*.hex;*.s"
    Me.File1.Size = New System.Drawing.Size(193, 109)
    Me.File1.TabIndex = 7
    Me.File1.TabStop = False
    '
    'Drive1
    '
    Me.Drive1.BackColor = System.Drawing.SystemColors.Window
    Me.Drive1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Drive1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.Drive1.FormattingEnabled = True
    Me.Drive1.Location = New System.Drawing.Point(136, 8)
    Me.Drive1.Name = "Drive1"
    Me.Drive1.Size = New System.Drawing.Size(161, 22)
    Me.Drive1.TabIndex = 6
    Me.Drive1.TabStop = False
    '
    'Text1
    '
    Me.Text1.AcceptsReturn = True
    Me.Text1.BackColor = System.Drawing.SystemColors.Window
    Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.Text1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.Text1.Location = New System.Drawing.Point(117, 176)
    Me.Text1.MaxLength = 0
    Me.Text1.Name = "Text1"
    Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Text1.Size = New System.Drawing.Size(280, 25)
    Me.Text1.TabIndex = 0
    '
    'Dir1
    '
    Me.Dir1.BackColor = System.Drawing.SystemColors.Window
    Me.Dir1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Dir1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Dir1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.Dir1.FormattingEnabled = True
    Me.Dir1.IntegralHeight = False
    Me.Dir1.Location = New System.Drawing.Point(18, 36)
    Me.Dir1.Name = "Dir1"
    Me.Dir1.Size = New System.Drawing.Size(185, 104)
    Me.Dir1.TabIndex = 5
    Me.Dir1.TabStop = False
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.BackColor = System.Drawing.SystemColors.Control
    Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label2.Location = New System.Drawing.Point(25, 211)
    Me.Label2.Name = "Label2"
    Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label2.Size = New System.Drawing.Size(57, 15)
    Me.Label2.TabIndex = 9
    Me.Label2.Text = "File Filter"
    Me.Label2.Visible = False
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.SystemColors.Control
    Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label1.Location = New System.Drawing.Point(25, 179)
    Me.Label1.Name = "Label1"
    Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label1.Size = New System.Drawing.Size(64, 15)
    Me.Label1.TabIndex = 4
    Me.Label1.Text = "File Name"
    '
    'ProgressBar1
    '
    Me.ProgressBar1.Location = New System.Drawing.Point(16, 152)
    Me.ProgressBar1.Name = "ProgressBar1"
    Me.ProgressBar1.Size = New System.Drawing.Size(385, 14)
    Me.ProgressBar1.TabIndex = 8
    '
    'formFile
    '
    Me.AcceptButton = Me.File_RW
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.ClientSize = New System.Drawing.Size(421, 294)
    Me.Controls.Add(Me.ProgressBar1)
    Me.Controls.Add(Me.frmLoadArea)
    Me.Controls.Add(Me.Text2)
    Me.Controls.Add(Me.CANCEL)
    Me.Controls.Add(Me.File_RW)
    Me.Controls.Add(Me.File1)
    Me.Controls.Add(Me.Drive1)
    Me.Controls.Add(Me.Text1)
    Me.Controls.Add(Me.Dir1)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Location = New System.Drawing.Point(337, 242)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "formFile"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "File name"
    Me.frmLoadArea.ResumeLayout(False)
    CType(Me.optLoadArea, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
#End Region 
End Class
