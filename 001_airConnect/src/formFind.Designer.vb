<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class formFind
#Region "Windows Form Designer generated code "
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
    Public WithEvents cmdFindCancel As System.Windows.Forms.Button
    Public WithEvents cmdFindOK As System.Windows.Forms.Button
    Public WithEvents _optFolderFile_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optFolderFile_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmbFind As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents optFolderFile As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formFind))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdFindCancel = New System.Windows.Forms.Button
        Me.cmdFindOK = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me._optFolderFile_1 = New System.Windows.Forms.RadioButton
        Me._optFolderFile_0 = New System.Windows.Forms.RadioButton
        Me.cmbFind = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.optFolderFile = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Frame1.SuspendLayout()
        CType(Me.optFolderFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdFindCancel
        '
        Me.cmdFindCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFindCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFindCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFindCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFindCancel.Location = New System.Drawing.Point(160, 64)
        Me.cmdFindCancel.Name = "cmdFindCancel"
        Me.cmdFindCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFindCancel.Size = New System.Drawing.Size(97, 25)
        Me.cmdFindCancel.TabIndex = 6
        Me.cmdFindCancel.Text = "Cancel"
        Me.cmdFindCancel.UseVisualStyleBackColor = False
        '
        'cmdFindOK
        '
        Me.cmdFindOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFindOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFindOK.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFindOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFindOK.Location = New System.Drawing.Point(160, 104)
        Me.cmdFindOK.Name = "cmdFindOK"
        Me.cmdFindOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFindOK.Size = New System.Drawing.Size(97, 25)
        Me.cmdFindOK.TabIndex = 5
        Me.cmdFindOK.Text = "Find"
        Me.cmdFindOK.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._optFolderFile_1)
        Me.Frame1.Controls.Add(Me._optFolderFile_0)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 48)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(121, 81)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Select"
        '
        '_optFolderFile_1
        '
        Me._optFolderFile_1.BackColor = System.Drawing.SystemColors.Control
        Me._optFolderFile_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optFolderFile_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optFolderFile_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFolderFile.SetIndex(Me._optFolderFile_1, CType(1, Short))
        Me._optFolderFile_1.Location = New System.Drawing.Point(16, 48)
        Me._optFolderFile_1.Name = "_optFolderFile_1"
        Me._optFolderFile_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optFolderFile_1.Size = New System.Drawing.Size(81, 17)
        Me._optFolderFile_1.TabIndex = 4
        Me._optFolderFile_1.TabStop = True
        Me._optFolderFile_1.Text = "File"
        Me._optFolderFile_1.UseVisualStyleBackColor = False
        '
        '_optFolderFile_0
        '
        Me._optFolderFile_0.BackColor = System.Drawing.SystemColors.Control
        Me._optFolderFile_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optFolderFile_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optFolderFile_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFolderFile.SetIndex(Me._optFolderFile_0, CType(0, Short))
        Me._optFolderFile_0.Location = New System.Drawing.Point(16, 24)
        Me._optFolderFile_0.Name = "_optFolderFile_0"
        Me._optFolderFile_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optFolderFile_0.Size = New System.Drawing.Size(89, 17)
        Me._optFolderFile_0.TabIndex = 3
        Me._optFolderFile_0.TabStop = True
        Me._optFolderFile_0.Text = "Folder"
        Me._optFolderFile_0.UseVisualStyleBackColor = False
        '
        'cmbFind
        '
        Me.cmbFind.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFind.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbFind.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFind.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbFind.Location = New System.Drawing.Point(88, 14)
        Me.cmbFind.Name = "cmbFind"
        Me.cmbFind.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbFind.Size = New System.Drawing.Size(177, 24)
        Me.cmbFind.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Find What:"
        '
        'formFind
        '
        Me.AcceptButton = Me.cmdFindOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(279, 143)
        Me.Controls.Add(Me.cmdFindCancel)
        Me.Controls.Add(Me.cmdFindOK)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmbFind)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(479, 404)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "formFind"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Find"
        Me.Frame1.ResumeLayout(False)
        CType(Me.optFolderFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
