<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class formLicence_list
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Name = "formLicence_list"
        Me.Text = "Licence List"
    End Sub
End Class
