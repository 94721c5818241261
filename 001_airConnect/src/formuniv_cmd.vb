Option Strict Off
Option Explicit On
Friend Class formuniv_cmd
    Inherits System.Windows.Forms.Form

    Private Sub exec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles exec.Click
        Dim iANS As Short
        ' univ_cmd_exec sets the mode back to 0 when both options are empty.
        Dim mode As Short = 1

        If command_mode <> 0 Then
            iANS = MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        Call EnableUnivCmdWindowControl(False)
        Me.Cursor = Cursors.WaitCursor
        ' Text3 and Text4 are passed ByRef, so they come back holding the returned options. On LAN
        ' the reply comes later and univ_cmd_exec_END re-enables and hides this form.
        If Remote.univ_cmd_exec(Text1.Text, Text2.Text, Text3.Text, Text4.Text, mode) And COM_MODE = 1 Then Exit Sub
        Call EnableUnivCmdWindowControl(True)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cancel.Click
        Me.Hide()
    End Sub

    Private Sub EnableUnivCmdWindowControl(ByVal blnmode As Boolean)
        Text1.Enabled = blnmode
        Text2.Enabled = blnmode
        Text3.Enabled = blnmode
        Text4.Enabled = blnmode
        exec.Enabled = blnmode
        cancel.Enabled = blnmode
    End Sub
End Class
