<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formTreeView
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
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
	Public WithEvents cmdFind As System.Windows.Forms.Button
	Public WithEvents cmdAllView As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formTreeView))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdFind = New System.Windows.Forms.Button
		Me.cmdAllView = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.TreeView1 = New System.Windows.Forms.TreeView
		Me.mnuFolder = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mnuFolder_Select = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuFolder_Create = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuFolder_Delete = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuFolder_Copy = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuFolder_FileLoad = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuFolder_LoadYIM = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuFolder_SaveYIM = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuFile = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mnuFile_Purge = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuFile_FileSave = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuRoot = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mnuRoot_Create = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuRoot_Copy = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuRoot_FileLoad = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuRoot_LoadYIM = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuRoot_SaveYIM = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuRoot_NI = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mnuRoot_NI_FileLoad = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuFolder.SuspendLayout()
		Me.mnuFile.SuspendLayout()
		Me.mnuRoot.SuspendLayout()
		Me.mnuRoot_NI.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdFind
		'
		Me.cmdFind.BackColor = System.Drawing.SystemColors.Control
		Me.cmdFind.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFind.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdFind.Location = New System.Drawing.Point(176, 16)
		Me.cmdFind.Name = "cmdFind"
		Me.cmdFind.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFind.Size = New System.Drawing.Size(81, 25)
		Me.cmdFind.TabIndex = 2
		Me.cmdFind.Text = "Find"
		Me.cmdFind.UseVisualStyleBackColor = False
		'
		'cmdAllView
		'
		Me.cmdAllView.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAllView.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAllView.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAllView.Location = New System.Drawing.Point(288, 16)
		Me.cmdAllView.Name = "cmdAllView"
		Me.cmdAllView.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAllView.Size = New System.Drawing.Size(81, 25)
		Me.cmdAllView.TabIndex = 1
		Me.cmdAllView.Text = "All View"
		Me.cmdAllView.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label1.Location = New System.Drawing.Point(16, 40)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(337, 33)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "View : All Files and Folders"
		'
		'TreeView1
		'
		Me.TreeView1.AllowDrop = True
		Me.TreeView1.Location = New System.Drawing.Point(16, 64)
		Me.TreeView1.Name = "TreeView1"
		Me.TreeView1.Size = New System.Drawing.Size(350, 505)
		Me.TreeView1.TabIndex = 0
		'
		'mnuFolder
		'
		Me.mnuFolder.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFolder_Select, Me.mnuFolder_Create, Me.mnuFolder_Delete, Me.mnuFolder_Copy, Me.mnuFolder_FileLoad, Me.mnuFolder_LoadYIM, Me.mnuFolder_SaveYIM})
		Me.mnuFolder.Name = "mnuFolder"
		Me.mnuFolder.Size = New System.Drawing.Size(201, 158)
		'
		'mnuFolder_Select
		'
		Me.mnuFolder_Select.Name = "mnuFolder_Select"
		Me.mnuFolder_Select.Size = New System.Drawing.Size(200, 22)
		Me.mnuFolder_Select.Text = "Select YIM folder"
		'
		'mnuFolder_Create
		'
		Me.mnuFolder_Create.Name = "mnuFolder_Create"
		Me.mnuFolder_Create.Size = New System.Drawing.Size(200, 22)
		Me.mnuFolder_Create.Text = "Create YIM folder"
		'
		'mnuFolder_Delete
		'
		Me.mnuFolder_Delete.Name = "mnuFolder_Delete"
		Me.mnuFolder_Delete.Size = New System.Drawing.Size(200, 22)
		Me.mnuFolder_Delete.Text = "Delete YIM folder"
		'
		'mnuFolder_Copy
		'
		Me.mnuFolder_Copy.Name = "mnuFolder_Copy"
		Me.mnuFolder_Copy.Size = New System.Drawing.Size(200, 22)
		Me.mnuFolder_Copy.Text = "Copy YIM folder"
		'
		'mnuFolder_FileLoad
		'
		Me.mnuFolder_FileLoad.Name = "mnuFolder_FileLoad"
		Me.mnuFolder_FileLoad.Size = New System.Drawing.Size(200, 22)
		Me.mnuFolder_FileLoad.Text = "Bundle File Download"
		'
		'mnuFolder_LoadYIM
		'
		Me.mnuFolder_LoadYIM.Name = "mnuFolder_LoadYIM"
		Me.mnuFolder_LoadYIM.Size = New System.Drawing.Size(200, 22)
		Me.mnuFolder_LoadYIM.Text = "Download YIM folder"
		'
		'mnuFolder_SaveYIM
		'
		Me.mnuFolder_SaveYIM.Name = "mnuFolder_SaveYIM"
		Me.mnuFolder_SaveYIM.Size = New System.Drawing.Size(200, 22)
		Me.mnuFolder_SaveYIM.Text = "Upload YIM folder"
		'
		'mnuFile
		'
		Me.mnuFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_Purge, Me.mnuFile_FileSave})
		Me.mnuFile.Name = "mnuFile"
		Me.mnuFile.Size = New System.Drawing.Size(184, 48)
		'
		'mnuFile_Purge
		'
		Me.mnuFile_Purge.Name = "mnuFile_Purge"
		Me.mnuFile_Purge.Size = New System.Drawing.Size(183, 22)
		Me.mnuFile_Purge.Text = "Purge File"
		'
		'mnuFile_FileSave
		'
		Me.mnuFile_FileSave.Name = "mnuFile_FileSave"
		Me.mnuFile_FileSave.Size = New System.Drawing.Size(183, 22)
		Me.mnuFile_FileSave.Text = "Bundle File Upload"
		'
		'mnuRoot
		'
		Me.mnuRoot.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRoot_Create, Me.mnuRoot_Copy, Me.mnuRoot_FileLoad, Me.mnuRoot_LoadYIM, Me.mnuRoot_SaveYIM})
		Me.mnuRoot.Name = "mnuRoot"
		Me.mnuRoot.Size = New System.Drawing.Size(201, 114)
		'
		'mnuRoot_Create
		'
		Me.mnuRoot_Create.Name = "mnuRoot_Create"
		Me.mnuRoot_Create.Size = New System.Drawing.Size(200, 22)
		Me.mnuRoot_Create.Text = "Create YIM folder"
		'
		'mnuRoot_Copy
		'
		Me.mnuRoot_Copy.Name = "mnuRoot_Copy"
		Me.mnuRoot_Copy.Size = New System.Drawing.Size(200, 22)
		Me.mnuRoot_Copy.Text = "Copy YIM folder"
		'
		'mnuRoot_FileLoad
		'
		Me.mnuRoot_FileLoad.Name = "mnuRoot_FileLoad"
		Me.mnuRoot_FileLoad.Size = New System.Drawing.Size(200, 22)
		Me.mnuRoot_FileLoad.Text = "Bundle File Download"
		'
		'mnuRoot_LoadYIM
		'
		Me.mnuRoot_LoadYIM.Name = "mnuRoot_LoadYIM"
		Me.mnuRoot_LoadYIM.Size = New System.Drawing.Size(200, 22)
		Me.mnuRoot_LoadYIM.Text = "Download YIM folder"
		'
		'mnuRoot_SaveYIM
		'
		Me.mnuRoot_SaveYIM.Name = "mnuRoot_SaveYIM"
		Me.mnuRoot_SaveYIM.Size = New System.Drawing.Size(200, 22)
		Me.mnuRoot_SaveYIM.Text = "Upload YIM folder"
		'
		'mnuRoot_NI
		'
		Me.mnuRoot_NI.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRoot_NI_FileLoad})
		Me.mnuRoot_NI.Name = "mnuRoot_NI"
		Me.mnuRoot_NI.Size = New System.Drawing.Size(201, 26)
		'
		'mnuRoot_NI_FileLoad
		'
		Me.mnuRoot_NI_FileLoad.Name = "mnuRoot_NI_FileLoad"
		Me.mnuRoot_NI_FileLoad.Size = New System.Drawing.Size(200, 22)
		Me.mnuRoot_NI_FileLoad.Text = "Bundle File Download"
		'
		'formTreeView
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(387, 589)
		Me.Controls.Add(Me.TreeView1)
		Me.Controls.Add(Me.cmdFind)
		Me.Controls.Add(Me.cmdAllView)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(148, 177)
		Me.Name = "formTreeView"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Folder / File List"
		Me.mnuFolder.ResumeLayout(False)
		Me.mnuFile.ResumeLayout(False)
		Me.mnuRoot.ResumeLayout(False)
		Me.mnuRoot_NI.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
	Friend WithEvents mnuFolder As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents mnuFolder_Select As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuFolder_Create As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuFolder_Delete As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuFile As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents mnuRoot As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents mnuRoot_NI As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents mnuFolder_Copy As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuFolder_FileLoad As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuFolder_LoadYIM As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuFolder_SaveYIM As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuFile_Purge As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuFile_FileSave As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuRoot_Create As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuRoot_Copy As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuRoot_FileLoad As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuRoot_LoadYIM As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuRoot_SaveYIM As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuRoot_NI_FileLoad As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
