' Reads and writes a device log-function setting (0 to 2) over a remote link, and lets the user
' pick it from a three-item list. On load, FCA0_Exec runs in read mode to fetch the current value
' and preselect the list. OK runs it in write mode with the selected index. Around each call
' command_mode is set to -1 and then back to 0, so errors show as message boxes; when command_mode
' is positive they go to command_err instead.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class formLogSetting
	Inherits System.Windows.Forms.Form
	'**********************************************************************
	' Sub-name : FCA0_Exec() As Boolean
	' Arguments: intmode  - integer       : operation mode
	'                       0:Read
	'                       1:Write
	'          : lngdata  - Long integer  : parameter
	'**********************************************************************
    Function FCA0_Exec(ByRef intmode As Short, ByRef lngdata As Integer) As Boolean
        On Error GoTo err_print
        Dim excmderr As Short
        Dim FCA0$ = ""

        If intmode = 1 Then
            ' Write values outside 0..2 are rejected before any device traffic; for example, 3
            ' fails here.
            If lngdata < 0 Or lngdata > 2 Then
                If command_mode > 0 Then
                    command_err = "128:Log Function Set Error"
                Else
                    MsgBox("128:Log Function Set Error", MsgBoxStyle.Critical, "Set Log Function")
                End If
                FCA0_Exec = False
                Exit Function
            End If
        End If

        If Remote.Reset_ESC() <> 1 Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "Set Log Function")
            End If
            FCA0_Exec = False
            Exit Function
        End If
        FCA0$ = "UCA0"
        excmderr = Remote.Command_Send2A(FCA0$)

        If excmderr <> 0 Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "Set Log Function")
            End If
            FCA0_Exec = False
            Exit Function
        End If

        ' A reply already left in cmdsend2rcvdata by Command_Send2A is used first; otherwise a
        ' single character is read through Receive.
        If Len(cmdsend2rcvdata) Then
            FCA0$ = Mid(cmdsend2rcvdata, 1, 1)
        Else
            If Receive(COM_MODE, 1, FCA0$) = False Then
                If command_mode > 0 Then
                    command_err = "111:AF930 Time Out 01"
                Else
                    MsgBox("111:AF930 Time Out 01", MsgBoxStyle.Critical, "Probe Select")
                End If
                FCA0_Exec = False
                Exit Function
            End If
            FCA0$ = Mid(FCA0$, 1, 1)
        End If

        ' In read mode the character code becomes the result: a reply of Chr(2) gives 2, which the
        ' caller uses as the list index.
        If intmode = 0 Then
            lngdata = Asc(FCA0$)
        End If

        ' Both modes send a value back, so a read also writes back the value it just read; for
        ' example, 1 sends Chr(1) & CR & "U" & CR.
        FCA0$ = Chr(lngdata) & Chr(13) & "U" & Chr(13)
        FCA0$ = Remote.Command_SendA(FCA0$)

        If FCA0$ = "" Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "Probe Select")
            End If
            FCA0_Exec = False
            Exit Function
        End If
        ' A "%" anywhere in the reply counts as failure and shows no message.
        If InStr(FCA0, "%") Then
            FCA0_Exec = False
            Exit Function
        End If
        FCA0_Exec = True
        Exit Function
' Any runtime error in the sequence ends here and is reported as the set error.
err_print:
        If command_mode > 0 Then
            command_err = "128:Log Function Set Error"
        Else
            MsgBox("128:Log Function Set Error", MsgBoxStyle.Critical, " Set Log Function")
        End If
        FCA0_Exec = False
    End Function

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim intmode As Short
        Dim lngdata As Integer
        Dim ret As Boolean
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        cmbLog.Enabled = False
        cmdOK.Enabled = False
        cmdCancel.Enabled = False
        ' -1 makes FCA0_Exec report failures with message boxes rather than through command_err.
        command_mode = -1

        intmode = 1 'write mode
        ' The list order matches the device values, so index 0..2 is sent as is.
        lngdata = Val(CStr(cmbLog.SelectedIndex))

        ret = FCA0_Exec(intmode, lngdata)

        command_mode = 0
        ' On failure the controls are enabled again so the user can retry or cancel.
        If ret Then
            Me.Close()
        Else
            Me.Cursor = System.Windows.Forms.Cursors.Default
            cmbLog.Enabled = True
            cmdOK.Enabled = True
            cmdCancel.Enabled = True
        End If
    End Sub

    Public Sub frmLogSetting_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Temp As Boolean
        Dim intmode As Short
        Dim lngdata As Integer

        ' With command_mode positive, the list is not filled and the device is not read.
        If command_mode > 0 Then
            Unload_Flag = False
            Exit Sub
        End If

        cmbLog.Items.Add("NONE")
        cmbLog.Items.Add("Target Action")
        cmbLog.Items.Add("Target Action & Function")

        ' Only a zero mode is switched to -1, so a caller's negative mode is kept and not reset
        ' afterwards.
        If command_mode = 0 Then command_mode = -1

        intmode = 0 'read mode
        Temp = FCA0_Exec(intmode, lngdata)

        If command_mode = -1 Then
            command_mode = 0
        End If

        If Temp = True Then
            Unload_Flag = False
            cmbLog.SelectedIndex = lngdata
        Else
            Unload_Flag = True
        End If
    End Sub

    Private Sub frmLogSetting_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' When the read in Load failed, the form closes on activation.
        If Unload_Flag Then
            Me.Close()
        End If
    End Sub

	''' <summary>
	''' Set by Load and read by Activated.
	''' </summary>
	Dim Unload_Flag As Boolean
End Class
