''' <summary>
''' Asks the device for a sum after Remote.Reset_ESC succeeds, sending "U93" and then "U" through
''' Remote.Command_Send3. It shows the reply as two halves in Label3 and Label4. When command_mode
''' is positive, it instead stores the parsed value in command_sum and closes itself. Every failure,
''' including runtime errors, goes to Com_Err. That path reports tout_err_msg in a message box, or
''' copies it to command_err in command mode.
''' </summary>
Friend Class formCheck_Sum
    Inherits System.Windows.Forms.Form

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Remote.Reset_ESC()
        Me.Close()
    End Sub
    '
    ' SUM DISPLAY LOAD PROCEDURE test()
    '
    Public Sub Check_Sum_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim val As Integer
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        On Error GoTo Com_Err
        ' Re-enabled only on the success path, so the OK button stays off after any error.
        Command1.Enabled = False
        If Remote.Reset_ESC() = 1 Then
            Dim data As String
            data = "U93" & vbCr & "U" & vbCr
            Dim res As String = Remote.Command_Send3(data)
            If res = "" Then GoTo Com_Err
            ' A reply containing neither "[C]" nor "[D]" closes the form with no error report.
            If InStr(res, "[C]") = 0 And InStr(res, "[D]") = 0 Then
                Cursor = System.Windows.Forms.Cursors.Default
                Me.Close()
                Exit Sub
            End If
            ' Replies shorter than 7 characters fall through to Com_Err.
            If Len(res) >= 7 Then
                If command_mode > 0 Then
                    ' "1A2B3C4D[C]" (11 characters) gives &H1A2B3C4D, while "1234[C]" gives
                    ' &H1234.
                    If Len(res) > 10 Then
                        command_sum = CInt32("&H" & Microsoft.VisualBasic.Left(res, 8))
                        '2013.9.26
                        If command_disp Then
                            Label3.Text = Microsoft.VisualBasic.Left(res, 4)
                            Label4.Text = Mid(res, 5, 4)
                        End If
                    Else
                        command_sum = CInt("&H" & Microsoft.VisualBasic.Left(res, 4))
                        '2013.9.26
                        If command_disp Then
                            Label3.Text = Microsoft.VisualBasic.Left(res, 2)
                            Label4.Text = Mid(res, 3, 2)
                        End If
                    End If
                Else
                    If Len(res) > 10 Then
                        Label3.Text = Microsoft.VisualBasic.Left(res, 4)
                        Label4.Text = Mid(res, 5, 4)
                    Else
                        Label3.Text = Microsoft.VisualBasic.Left(res, 2)
                        Label4.Text = Mid(res, 3, 2)
                    End If
                End If
                Me.Command1.Enabled = True
                Cursor = System.Windows.Forms.Cursors.Default
                ' In command mode the form resets and closes itself; otherwise it waits for
                ' Command1.
                If command_mode > 0 Then Remote.Reset_ESC()
                If command_mode > 0 Then Me.Close()
                Exit Sub
            End If
        End If
Com_Err:
        ' The default text applies only when no earlier message was set.
        If tout_err_msg = "" Then tout_err_msg = "111:AF930 Time Out 01"
        If command_mode > 0 Then
            command_err = tout_err_msg
        Else
            val = MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR")
        End If
        Cursor = System.Windows.Forms.Cursors.Default
        Me.Close()
    End Sub

End Class
