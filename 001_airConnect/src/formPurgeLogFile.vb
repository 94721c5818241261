' Lists log files read from the remote machine and purges the ones the user selects. On load,
' FCA3_Exec fills a fixed array of names. If that read fails, a flag tells the Activated handler
' to close the form. Purge sends one erase command per selected name through FCA5_Exec and then
' removes the purged names from the list. The shared command_mode value decides whether errors are
' stored in command_err or shown in a message box.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class formPurgeLogFile
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set during Load when the file list cannot be read, and checked by the Activated handler to
    ''' close the form.
    ''' </summary>
    Dim Unload_Flag As Boolean
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdPurge_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPurge.Click
        Dim exchg_ret As Boolean
        Dim i As Double
        Dim LogFileCount As Short
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        cmdPurge.Enabled = False
        ' Both buttons stay disabled while commands run and are enabled again on each path that
        ' leaves the form open.
        cmdCancel.Enabled = False

        LogFileCount = 0
        For i = 0 To lstLogFile.Items.Count - 1
            If lstLogFile.GetSelected(i) = True Then

                ' A value of -1 is not greater than zero, so FCA5_Exec shows its errors in message
                ' boxes during this call. The value is reset to 0 afterwards.
                command_mode = -1
                exchg_ret = FCA5_Exec(VB6.GetItemString(lstLogFile, i))
                command_mode = 0
                ' The first failed purge closes the form at once. Files purged earlier in this
                ' loop stay purged, and the list is not updated.
                If exchg_ret = False Then
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Me.Close()
                    Exit Sub
                End If
                LogFileCount = LogFileCount + 1

            End If
        Next

        If LogFileCount = 0 Then
            MsgBox("Select Log File!", MsgBoxStyle.Exclamation, "Purge Log File")
            cmdPurge.Enabled = True
            cmdCancel.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        Else
            MsgBox("Purge of log files was finished.", MsgBoxStyle.OkOnly, "Purge Log File")
        End If

        ' Walks backwards so each RemoveAt leaves the lower indices unchanged. With items 1 and 3
        ' selected, index 3 is removed first, and index 1 still points to the right item.
        For i = lstLogFile.Items.Count - 1 To 0 Step -1
            If lstLogFile.GetSelected(i) = True Then

                lstLogFile.Items.RemoveAt(i)

            End If
        Next i

        cmdPurge.Enabled = True
        cmdCancel.Enabled = True
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    Public Sub frmPurgeLogFile_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim exchg_ret As Boolean
        Dim i As Double
        Dim strAF200File(2047) As String

        Unload_Flag = False

        'If correct keycode has not been inputed, then can not view a menu.
        If command_mode > 0 And command_disp = False Then
            ' Leaves the list empty and Unload_Flag False, so the form stays open with nothing to
            ' select.
            Exit Sub
        End If

        ' FCA3_Exec writes the names into the 2048-slot array passed to it.
        exchg_ret = AF200File.FCA3_Exec(strAF200File)

        If exchg_ret = False Then
            Unload_Flag = True
            Exit Sub
        End If

        For i = 0 To 2047
            ' The first empty slot marks the end of the names. A full array adds all 2048 names.
            If (strAF200File(i) = "") Then
                Exit For
            End If
            lstLogFile.Items.Add(strAF200File(i))
        Next
    End Sub

    Private Sub frmPurgeLogFile_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        If Unload_Flag = True Then
            Me.Close()
        End If
    End Sub

    '+---------------------------------------------------------------------------
    ' [Function Name]
    '   FCA5_Exec()
    ' [Function]
    '   log file purge
    ' [Argument]
    '   strlogfile   [I]  log file name
    ' [Return Value]
    '   True         Success
    '   False        Error
    '+---------------------------------------------------------------------------
    Public Function FCA5_Exec(ByRef strlogfile As String) As Boolean
        Dim sendbuf As String
        Dim exchange_buf As String
        ' Any runtime error below jumps to FCA5_Err, which reports a log file access error.
        On Error GoTo FCA5_Err

        If Remote.Reset_ESC = False Then
            ' A command_mode greater than zero means errors are stored in command_err for the
            ' caller instead of being shown.
            If command_mode > 0 Then
                command_err = "110:Can not Connected to " & main_machine_name & ". 01"
            Else
                MsgBox("110:Can not Connected to " & main_machine_name & ". 01", MsgBoxStyle.Exclamation, "Purge Log File")
            End If
            FCA5_Exec = False
            Exit Function
        End If

        'ERASE command send(CA:5)
        sendbuf = "UCA5" & strlogfile & CR & "U" & CR & CR
        exchange_buf = Remote.Command_SendA(sendbuf)
        ' An empty reply is treated as a timeout and reported with tout_err_msg.
        If exchange_buf = "" Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "Purge Log File")
            End If
            FCA5_Exec = False
            Exit Function
        End If

        ' A "%" anywhere in the reply is treated as a failure. No message is shown for it.
        If InStr(exchange_buf, "%") <> 0 Then
            FCA5_Exec = False
            Exit Function
        End If

        FCA5_Exec = True
        Exit Function
FCA5_Err:
        If command_mode > 0 Then
            command_err = "126:Log file access error."
        Else
            MsgBox("126:Log file access error.", MsgBoxStyle.OkOnly, "Purge Log File")
        End If
        FCA5_Exec = False
        Exit Function

    End Function

End Class
