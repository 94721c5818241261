Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class formD_File
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents D_Purge As System.Windows.Forms.Button
	Public WithEvents D_Cancel As System.Windows.Forms.Button
	Public WithEvents D_Save As System.Windows.Forms.Button
	Public WithEvents D_Load As System.Windows.Forms.Button
	Public WithEvents F_Label As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formD_File))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.D_Purge = New System.Windows.Forms.Button
        Me.D_Cancel = New System.Windows.Forms.Button
        Me.D_Save = New System.Windows.Forms.Button
        Me.D_Load = New System.Windows.Forms.Button
        Me.F_Label = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'D_Purge
        '
        Me.D_Purge.BackColor = System.Drawing.SystemColors.Control
        Me.D_Purge.Cursor = System.Windows.Forms.Cursors.Default
        Me.D_Purge.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_Purge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.D_Purge.Location = New System.Drawing.Point(152, 48)
        Me.D_Purge.Name = "D_Purge"
        Me.D_Purge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.D_Purge.Size = New System.Drawing.Size(73, 25)
        Me.D_Purge.TabIndex = 3
        Me.D_Purge.Text = "Purge"
        Me.D_Purge.UseVisualStyleBackColor = False
        '
        'D_Cancel
        '
        Me.D_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.D_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.D_Cancel.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.D_Cancel.Location = New System.Drawing.Point(8, 80)
        Me.D_Cancel.Name = "D_Cancel"
        Me.D_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.D_Cancel.Size = New System.Drawing.Size(217, 25)
        Me.D_Cancel.TabIndex = 4
        Me.D_Cancel.Text = "Cancel"
        Me.D_Cancel.UseVisualStyleBackColor = False
        '
        'D_Save
        '
        Me.D_Save.BackColor = System.Drawing.SystemColors.Control
        Me.D_Save.Cursor = System.Windows.Forms.Cursors.Default
        Me.D_Save.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_Save.ForeColor = System.Drawing.SystemColors.ControlText
        Me.D_Save.Location = New System.Drawing.Point(80, 48)
        Me.D_Save.Name = "D_Save"
        Me.D_Save.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.D_Save.Size = New System.Drawing.Size(65, 25)
        Me.D_Save.TabIndex = 2
        Me.D_Save.Text = "Save"
        Me.D_Save.UseVisualStyleBackColor = False
        '
        'D_Load
        '
        Me.D_Load.BackColor = System.Drawing.SystemColors.Control
        Me.D_Load.Cursor = System.Windows.Forms.Cursors.Default
        Me.D_Load.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_Load.ForeColor = System.Drawing.SystemColors.ControlText
        Me.D_Load.Location = New System.Drawing.Point(8, 48)
        Me.D_Load.Name = "D_Load"
        Me.D_Load.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.D_Load.Size = New System.Drawing.Size(65, 25)
        Me.D_Load.TabIndex = 1
        Me.D_Load.Text = "Load"
        Me.D_Load.UseVisualStyleBackColor = False
        '
        'F_Label
        '
        Me.F_Label.BackColor = System.Drawing.Color.White
        Me.F_Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.F_Label.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F_Label.Location = New System.Drawing.Point(9, 9)
        Me.F_Label.Name = "F_Label"
        Me.F_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F_Label.Size = New System.Drawing.Size(216, 25)
        Me.F_Label.TabIndex = 0
        '
        'formD_File
        '
        Me.AcceptButton = Me.D_Load
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(235, 116)
        Me.Controls.Add(Me.D_Purge)
        Me.Controls.Add(Me.D_Cancel)
        Me.Controls.Add(Me.D_Save)
        Me.Controls.Add(Me.D_Load)
        Me.Controls.Add(Me.F_Label)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(298, 244)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "formD_File"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "File Name"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
