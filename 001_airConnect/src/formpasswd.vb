' A password prompt that compares the typed text with a stored password. It sets LoginSucceeded,
' which the caller reads after the form closes.
Option Strict Off
Option Explicit On
Friend Class formpasswd
	Inherits System.Windows.Forms.Form
	Public LoginSucceeded As Boolean
	Private strPassword As String
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		LoginSucceeded = False
		Me.Close()
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		If txtPassword.Text = strPassword Then
			LoginSucceeded = True
			Me.Close()
		Else
			MsgBox("Invalid Password, try again!", MsgBoxStyle.Exclamation, "Login")
			txtPassword.Focus()
			' After a wrong entry, the text is selected so it can be retyped.
			SendKeys.Send("{Home}+{End}")
		End If
	End Sub
	
	''' <summary>
	''' Uses the caller's password instead of the built-in one.
	''' </summary>
	Public Sub New(ByVal pass As String)
		MyBase.New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		strPassword = pass
	End Sub
	
	Public Sub New()
		MyBase.New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		strPassword = "AF200"
	End Sub
End Class
