<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmChangeWlanWindowPassword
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
	Public WithEvents cmdChgPass_OK As System.Windows.Forms.Button
	Public WithEvents cmdChgPass_Cancel As System.Windows.Forms.Button
	Public WithEvents txtChgPass_Password1 As System.Windows.Forms.TextBox
	Public WithEvents lblChgPass_Password1 As System.Windows.Forms.Label
	Public WithEvents txtChgPass_Password2 As System.Windows.Forms.TextBox
	Public WithEvents lblChgPass_Password2 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeWlanWindowPassword))
Me.cmdChgPass_OK = New System.Windows.Forms.Button()
Me.cmdChgPass_Cancel = New System.Windows.Forms.Button()
Me.txtChgPass_Password1 = New System.Windows.Forms.TextBox()
Me.lblChgPass_Password1 = New System.Windows.Forms.Label()
Me.txtChgPass_Password2 = New System.Windows.Forms.TextBox()
Me.lblChgPass_Password2 = New System.Windows.Forms.Label()
Me.SuspendLayout()
'
'cmdChgPass_OK
'
Me.cmdChgPass_OK.BackColor = System.Drawing.SystemColors.Control
Me.cmdChgPass_OK.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdChgPass_OK.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdChgPass_OK.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdChgPass_OK.Location = New System.Drawing.Point(60, 116)
Me.cmdChgPass_OK.Name = "cmdChgPass_OK"
Me.cmdChgPass_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdChgPass_OK.Size = New System.Drawing.Size(84, 34)
Me.cmdChgPass_OK.TabIndex = 2
Me.cmdChgPass_OK.Text = "OK"
Me.cmdChgPass_OK.UseVisualStyleBackColor = false
'
'cmdChgPass_Cancel
'
Me.cmdChgPass_Cancel.BackColor = System.Drawing.SystemColors.Control
Me.cmdChgPass_Cancel.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdChgPass_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
Me.cmdChgPass_Cancel.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdChgPass_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdChgPass_Cancel.Location = New System.Drawing.Point(176, 116)
Me.cmdChgPass_Cancel.Name = "cmdChgPass_Cancel"
Me.cmdChgPass_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdChgPass_Cancel.Size = New System.Drawing.Size(84, 34)
Me.cmdChgPass_Cancel.TabIndex = 3
Me.cmdChgPass_Cancel.Text = "Cancel"
Me.cmdChgPass_Cancel.UseVisualStyleBackColor = false
'
'txtChgPass_Password1
'
Me.txtChgPass_Password1.AcceptsReturn = true
Me.txtChgPass_Password1.BackColor = System.Drawing.SystemColors.Window
Me.txtChgPass_Password1.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtChgPass_Password1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txtChgPass_Password1.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtChgPass_Password1.ImeMode = System.Windows.Forms.ImeMode.Disable
Me.txtChgPass_Password1.Location = New System.Drawing.Point(164, 39)
Me.txtChgPass_Password1.MaxLength = 0
Me.txtChgPass_Password1.Name = "txtChgPass_Password1"
Me.txtChgPass_Password1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
Me.txtChgPass_Password1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtChgPass_Password1.Size = New System.Drawing.Size(155, 25)
Me.txtChgPass_Password1.TabIndex = 0
'
'lblChgPass_Password1
'
Me.lblChgPass_Password1.BackColor = System.Drawing.SystemColors.Control
Me.lblChgPass_Password1.Cursor = System.Windows.Forms.Cursors.Default
Me.lblChgPass_Password1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.lblChgPass_Password1.ForeColor = System.Drawing.SystemColors.ControlText
Me.lblChgPass_Password1.Location = New System.Drawing.Point(12, 43)
Me.lblChgPass_Password1.Name = "lblChgPass_Password1"
Me.lblChgPass_Password1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lblChgPass_Password1.Size = New System.Drawing.Size(146, 18)
Me.lblChgPass_Password1.TabIndex = 4
Me.lblChgPass_Password1.Text = "New Password:"
'
'txtChgPass_Password2
'
Me.txtChgPass_Password2.AcceptsReturn = true
Me.txtChgPass_Password2.BackColor = System.Drawing.SystemColors.Window
Me.txtChgPass_Password2.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtChgPass_Password2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txtChgPass_Password2.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtChgPass_Password2.ImeMode = System.Windows.Forms.ImeMode.Disable
Me.txtChgPass_Password2.Location = New System.Drawing.Point(164, 70)
Me.txtChgPass_Password2.MaxLength = 0
Me.txtChgPass_Password2.Name = "txtChgPass_Password2"
Me.txtChgPass_Password2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
Me.txtChgPass_Password2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtChgPass_Password2.Size = New System.Drawing.Size(155, 25)
Me.txtChgPass_Password2.TabIndex = 1
'
'lblChgPass_Password2
'
Me.lblChgPass_Password2.BackColor = System.Drawing.SystemColors.Control
Me.lblChgPass_Password2.Cursor = System.Windows.Forms.Cursors.Default
Me.lblChgPass_Password2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.lblChgPass_Password2.ForeColor = System.Drawing.SystemColors.ControlText
Me.lblChgPass_Password2.Location = New System.Drawing.Point(12, 74)
Me.lblChgPass_Password2.Name = "lblChgPass_Password2"
Me.lblChgPass_Password2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lblChgPass_Password2.Size = New System.Drawing.Size(146, 18)
Me.lblChgPass_Password2.TabIndex = 5
Me.lblChgPass_Password2.Text = "New Password(again):"
'
'frmChangeWlanWindowPassword
'
Me.AcceptButton = Me.cmdChgPass_OK
Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 12!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.CancelButton = Me.cmdChgPass_Cancel
Me.ClientSize = New System.Drawing.Size(332, 178)
Me.Controls.Add(Me.cmdChgPass_OK)
Me.Controls.Add(Me.cmdChgPass_Cancel)
Me.Controls.Add(Me.txtChgPass_Password2)
Me.Controls.Add(Me.txtChgPass_Password1)
Me.Controls.Add(Me.lblChgPass_Password2)
Me.Controls.Add(Me.lblChgPass_Password1)
Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
Me.Name = "frmChangeWlanWindowPassword"
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
Me.Text = "Change WLAN Window Password"
Me.ResumeLayout(false)
Me.PerformLayout

End Sub
#End Region 
End Class
