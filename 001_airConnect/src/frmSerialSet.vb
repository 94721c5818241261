' Sends a ten-character serial number to the connected machine. The command prefix comes from the
' function name passed to the constructor. The OK handler checks the length and calls
' SetSerialNumber_CFx, which runs three stages in order: reset, command, then serial. Each stage
' must succeed before the next one runs. On success the handler runs Remote's communication test
' with exchange_flg raised, then closes the form.
Option Strict Off
Option Explicit On
Public Class frmSerialSet
    ''' <summary>
    ''' Set only in the constructor. Any argument other than "CF2" selects UCF3.
    ''' </summary>
    Dim strCommand As String

    Public Sub New(ByVal strFunction As String)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If strFunction = "CF2" Then
            strCommand = "UCF2"
            Me.Text = "Hard Serial(Func CF2)"
            frameTitle.Text = Me.Text
        Else
            strCommand = "UCF3"
            Me.Text = "SD Serial(Func CF3)"
            frameTitle.Text = Me.Text
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim rt As Boolean

        Call EnableSerialSetWindowControl(False)

        ' TextLength counts characters, so "1234567890" passes and 9 or 11 characters are
        ' rejected.
        If (txtSerialNo.TextLength = 10) Then

            rt = SetSerialNumber_CFx(txtSerialNo.Text)

            If rt = True Then
                MsgBox("Serial Number Setting Finished.", MsgBoxStyle.Information, "SetSerialNumber")
                command_mode = 0
                exchange_flg = True
                ' Calls Remote's Comm_Test_Click handler directly. exchange_flg stays True only
                ' for the length of this call.
                Call Remote.Comm_Test_Click(Nothing, New System.EventArgs)
                exchange_flg = False
                Me.Close()
                Exit Sub
            End If

        Else
            MsgBox("Serial Number Length Error.", MsgBoxStyle.Critical, "Irregal Serial Number")

        End If

        ' Reached after a length error or a failed set, so the user can edit the number and try
        ' again.
        Call EnableSerialSetWindowControl(True)

    End Sub

    '+---------------------------------------------------------------------------
    ' [Function Name]
    '   SetSerialNumber_CFx()
    ' [Function]
    '   Set serial number to the machine for new machine.
    ' [Argument]
    '   strSerial  [I]  serial number
    ' [Return Value]
    '   True       Success
    '   False      Error
    '+---------------------------------------------------------------------------
    Public Function SetSerialNumber_CFx(ByVal strSerial As String) As Boolean
        Dim sendbuf As String
        Dim exBuf As String
        Dim Ret_State As Short

        On Error GoTo SetSerial_Err

        ' Here Reset_ESC must return exactly 1 for the sequence to go on.
        If Remote.Reset_ESC() <> 1 Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "SetSerialNumber")
            End If

            SetSerialNumber_CFx = False
            Exit Function
        End If

        sendbuf = strCommand & CR & "U" & CR
        ' Command_Send2A must return 0 before the serial number is sent.
        Ret_State = Remote.Command_Send2A(sendbuf)
        If Ret_State <> 0 Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "SetSerialNumber")
            End If
            SetSerialNumber_CFx = False
            Exit Function
        End If

        exBuf = ""
        ' The serial number goes out as a separate send, only after the command is accepted. An
        ' empty reply counts as a timeout.
        exBuf = Remote.Command_Send4(strSerial)

        If exBuf = "" Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "SetSerialNumber")
            End If

            SetSerialNumber_CFx = False
            Exit Function
        End If

        ' A "%" in the reply means failure, with no message shown.
        If InStr(exBuf, "%") <> 0 Then
            SetSerialNumber_CFx = False
            Exit Function
        End If

        SetSerialNumber_CFx = True
        Exit Function

' Any runtime error in the sequence ends here and is reported as error 170, by message box or
' through command_err depending on command_mode.
SetSerial_Err:
        If command_mode > 0 Then
            command_err = "170:Serial Number set Error"
        Else
            MsgBox("170:Serial Number set Error", MsgBoxStyle.Critical, "SetSerialNumber")
        End If

        SetSerialNumber_CFx = False

    End Function
    ''' <summary>
    ''' Locks or unlocks the frame and both buttons together so the user cannot start a second send
    ''' while one is running.
    ''' </summary>
    Private Sub EnableSerialSetWindowControl(ByVal blnmode As Boolean)
        frameTitle.Enabled = blnmode
        cmdOK.Enabled = blnmode
        cmdCancel.Enabled = blnmode
    End Sub
End Class
