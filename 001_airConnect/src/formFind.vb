' A dialog that takes a search term, runs a folder or file search with it, and records it in a
' most-recent-first history of up to ten entries. On load, the combo box is filled from the shared
' Find_Data array. Typed keys are filtered so that the box holds only uppercase letters, digits
' and a few symbols. On OK, Find_FileFolder passes the term and the selected option to
' Find_FileFolder_SI. The term is then moved to the front of Find_Data, and the search is shown in
' frmTreeView's label.
Option Strict Off
Option Explicit On
Friend Class formFind
	Inherits System.Windows.Forms.Form
	
	Private Sub cmbFind_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbFind.TextChanged
        ' OK stays disabled while the term is blank or whitespace.
        If Trim(cmbFind.Text) = "" Then
            cmdFindOK.Enabled = False
        Else
            cmdFindOK.Enabled = True
        End If
	End Sub
	Private Sub cmbFind_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbFind.SelectedIndexChanged
        If Trim(cmbFind.Text) = "" Then
            cmdFindOK.Enabled = False
        Else
            cmdFindOK.Enabled = True
        End If
	End Sub
	Private Sub cmbFind_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbFind.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		Select Case KeyAscii
			'If Lowercase change to upper
			Case 97 To 122
				KeyAscii = KeyAscii - 32
		End Select
        If KeyAscii >= 48 And KeyAscii <= 57 Or KeyAscii >= 65 And KeyAscii <= 90 Or KeyAscii = 8 Or KeyAscii = 45 Or KeyAscii = 95 Or KeyAscii = 46 Or KeyAscii = 63 Or KeyAscii = 42 Or KeyAscii = 91 Or KeyAscii = 93 Or KeyAscii = 33 Then
        Else
            ' A disallowed key becomes 0, and Handled then discards it.
            KeyAscii = 0
            Beep()
        End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub cmdFindCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFindCancel.Click
		Me.Close()
	End Sub
	Private Sub cmdFindOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFindOK.Click
		Dim J, k As Short
        Dim sFF As String
        On Error Resume Next
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Find_FileFolder()
        ' This finds the term's position in the history, or stops at 10 if the term is new.
        For k = 0 To 9
            If cmbFind.Text = Find_Data(k) Then Exit For
        Next k
        ' A new term reuses the last slot, so the oldest entry is dropped.
        If k = 10 Then k = 9
        ' Entries above k shift down one. For a match at k=3, slots 0..2 move to 1..3, and the
        ' term lands in slot 0.
        For J = k To 1 Step -1
            Find_Data(J) = Find_Data(J - 1)
        Next J
        Find_Data(0) = cmbFind.Text
        If optFolderFile(0).Checked = True Then sFF = "(Folder)" Else sFF = "(File)"
        frmTreeView.Label1.Text = "View : " & cmbFind.Text & " " & sFF
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Close()
	End Sub
	Private Sub frmFind_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Select Case KeyAscii
			Case 27
				Me.Close()
		End Select
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub frmFind_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim J As Short
		
        For J = 0 To 9
            ' The history ends at the first empty slot.
            If Find_Data(J) = "" Then Exit For
            cmbFind.Items.Add(CStr(Find_Data(J)))
        Next
		optFolderFile(0).Checked = True
		cmdFindOK.Enabled = False
	End Sub
	Private Function Find_FileFolder() As Boolean
		Dim X As String
		Dim J As Short
		On Error Resume Next
		
		If optFolderFile(0).Checked = True Then
			J = 0
		Else
			J = 1
		End If
		
		X = Trim(cmbFind.Text)
		' With the folder option, ".YIM" is appended unless the term already ends with it, so
		' "ABC" becomes "ABC.YIM".
		If J = 0 Then
			If Len(X) > 4 Then
				If Strings.Right(X, 4) <> ".YIM" Then
					X = X & ".YIM"
				End If
			Else
				X = X & ".YIM"
			End If
		End If
		Find_FileFolder_SI(J, X)
		' Errors are suppressed, so this always reports True.
		Find_FileFolder = True
	End Function
End Class
