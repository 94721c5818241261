<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class formuniv_cmd
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public WithEvents exec As System.Windows.Forms.Button
    Public WithEvents cancel As System.Windows.Forms.Button
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.exec = New System.Windows.Forms.Button()
        Me.cancel = New System.Windows.Forms.Button()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1 .. Label4, Text1 .. Text4
        '
        Me.Label1.Location = New System.Drawing.Point(16, 20)
        Me.Label1.Size = New System.Drawing.Size(110, 17)
        Me.Label1.Text = "Command File"
        Me.Label2.Location = New System.Drawing.Point(16, 52)
        Me.Label2.Size = New System.Drawing.Size(110, 17)
        Me.Label2.Text = "Result File"
        Me.Label3.Location = New System.Drawing.Point(16, 84)
        Me.Label3.Size = New System.Drawing.Size(110, 17)
        Me.Label3.Text = "Option 1"
        Me.Label4.Location = New System.Drawing.Point(16, 116)
        Me.Label4.Size = New System.Drawing.Size(110, 17)
        Me.Label4.Text = "Option 2"
        Me.Text1.Location = New System.Drawing.Point(130, 17)
        Me.Text1.MaxLength = 12
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(150, 22)
        Me.Text1.TabIndex = 0
        Me.Text2.Location = New System.Drawing.Point(130, 49)
        Me.Text2.MaxLength = 12
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(150, 22)
        Me.Text2.TabIndex = 1
        Me.Text3.Location = New System.Drawing.Point(130, 81)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(150, 22)
        Me.Text3.TabIndex = 2
        Me.Text4.Location = New System.Drawing.Point(130, 113)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(150, 22)
        Me.Text4.TabIndex = 3
        '
        'exec
        '
        Me.exec.Location = New System.Drawing.Point(60, 152)
        Me.exec.Name = "exec"
        Me.exec.Size = New System.Drawing.Size(82, 31)
        Me.exec.TabIndex = 4
        Me.exec.Text = "Execute"
        '
        'cancel
        '
        Me.cancel.Location = New System.Drawing.Point(162, 152)
        Me.cancel.Name = "cancel"
        Me.cancel.Size = New System.Drawing.Size(82, 31)
        Me.cancel.TabIndex = 5
        Me.cancel.Text = "Cancel"
        '
        'formuniv_cmd
        '
        Me.AcceptButton = Me.exec
        Me.CancelButton = Me.cancel
        Me.ClientSize = New System.Drawing.Size(300, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.exec)
        Me.Controls.Add(Me.cancel)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "formuniv_cmd"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Universal Command"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
