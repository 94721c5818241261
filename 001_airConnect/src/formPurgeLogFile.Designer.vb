<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class formPurgeLogFile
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
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdPurge As System.Windows.Forms.Button
    Public WithEvents lstLogFile As System.Windows.Forms.ListBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formPurgeLogFile))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdPurge = New System.Windows.Forms.Button
        Me.lstLogFile = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(99, 177)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(79, 28)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdPurge
        '
        Me.cmdPurge.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPurge.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPurge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPurge.Location = New System.Drawing.Point(12, 177)
        Me.cmdPurge.Name = "cmdPurge"
        Me.cmdPurge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPurge.Size = New System.Drawing.Size(79, 28)
        Me.cmdPurge.TabIndex = 1
        Me.cmdPurge.Text = "Purge"
        Me.cmdPurge.UseVisualStyleBackColor = False
        '
        'lstLogFile
        '
        Me.lstLogFile.BackColor = System.Drawing.SystemColors.Window
        Me.lstLogFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstLogFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstLogFile.ItemHeight = 15
        Me.lstLogFile.Location = New System.Drawing.Point(9, 12)
        Me.lstLogFile.Name = "lstLogFile"
        Me.lstLogFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstLogFile.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstLogFile.Size = New System.Drawing.Size(169, 154)
        Me.lstLogFile.Sorted = True
        Me.lstLogFile.TabIndex = 0
        '
        'formPurgeLogFile
        '
        Me.AcceptButton = Me.cmdPurge
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(191, 214)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdPurge)
        Me.Controls.Add(Me.lstLogFile)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "formPurgeLogFile"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Purge"
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
