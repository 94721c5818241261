' Password-change dialog: both text boxes must match and be non-empty before SetWlanWindowPassword
' is called; the form closes only on success, otherwise it stays open for retry.
Imports System.Windows.Forms

Friend Class frmChangeWlanWindowPassword
	Inherits System.Windows.Forms.Form
	
	Private Sub cmdChgPass_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdChgPass_Cancel.Click
		Me.Close()
	End Sub
	
	Private Sub cmdChgPass_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChgPass_OK.Click
		Dim S1, S2 As String
		Dim bRet As Boolean
		
		S1 = txtChgPass_Password1.Text
		S2 = txtChgPass_Password2.Text
		
		' Two empty boxes match, so the length check is what rejects a blank password.
		If S1 = S2 AndAlso S1.Length > 0 Then
			bRet = SetWlanWindowPassword(S1)
			If bRet Then
				MsgBox("Password Changed.", MsgBoxStyle.Information, "Change Password")
				Me.Close()
			Else
				MsgBox("Password Change Failed.", MsgBoxStyle.Critical, "Change Password")
			End If
		Else
			MsgBox("Password Input Error.", MsgBoxStyle.Critical, "Change Password")
		End If
	End Sub

End Class
