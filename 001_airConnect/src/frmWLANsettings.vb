' A Windows Forms dialog that reads a connected device's wireless settings and IP parameters,
' shows them for editing, checks the edits and writes them back, or exports them to an INI file.
' On load, GetWlanSetting and GetIPAddressSetting fetch text through Remote, and
' SetWlanWindowControlValue and SetIPAddressWindowControlValue parse that text into the controls.
' On Set, createWlanSettingString and createIPAddressSettingBytes rebuild the payloads from the
' controls. SetWlanSetting and SetIPAddressSetting then send them, and the IP write runs only
' after the WLAN write succeeds. Every device exchange starts with Remote.Reset_ESC, and any reply
' containing '%' counts as failure. Error texts go to command_err when command_mode is positive
' and to a message box otherwise.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text

Public Class frmWLANsettings
    ''' <summary>
    ''' The two BSS constants without _VIEW are the tokens written to and read from the device,
    ''' while the _VIEW pair are the texts shown in the combo box. createWlanSettingString and
    ''' SetWlanWindowControlValue translate between the two. Each encryption constant serves as both
    ''' display text and device token.
    ''' </summary>
    Public Const CMB_BSSTYPE_BSS_STA As String = "BSS-STA"
    Public Const CMB_BSSTYPE_IBSS_STA As String = "IBSS-STA"
    Public Const CMB_BSSTYPE_BSS_STA_VIEW As String = "BSS-STA(infrastructure mode)"
    Public Const CMB_BSSTYPE_IBSS_STA_VIEW As String = "IBSS-STA(ad hoc mode)"
    ''' <summary>
    ''' The channel bounds are strings converted with CInt, which accepts the leading space in MAX.
    ''' The same range of 1 to 13 therefore applies when filling the combo and when checking a
    ''' device reply.
    ''' </summary>
    Public Const CMB_CHANNEL_INDEX_MIN As String = "1"
    Public Const CMB_CHANNEL_INDEX_MAX As String = " 13"
    Public Const CMB_ENCRYPTION_NONE As String = "NONE"
    Public Const CMB_ENCRYPTION_WEP64 As String = "WEP-64"
    Public Const CMB_ENCRYPTION_WEP128 As String = "WEP-128"
    Public Const CMB_ENCRYPTION_WPA_TKIP As String = "WPA-TKIP"
    Public Const CMB_ENCRYPTION_WPA2_AES As String = "WPA2-AES"
    ''' <summary>
    ''' Cleared in Load and tested in Activated, which closes the form whenever it is True.
    ''' </summary>
    Private Unload_Flag As Boolean

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' Each list is cleared before filling, so every combo holds only the items added below, in
        ' this order, and index 0 is its default.
        cmbWLAN_BssType.Items.Clear()
        cmbWLAN_Channel.Items.Clear()
        cmbWLAN_Encryption.Items.Clear()

        '有効なBssTypeの選択肢を追加
        cmbWLAN_BssType.Items.Add(CMB_BSSTYPE_BSS_STA_VIEW)

        cmbWLAN_BssType.Items.Add(CMB_BSSTYPE_IBSS_STA_VIEW)
        cmbWLAN_BssType.SelectedIndex = 0 '初期Set

        '有効なChannelの選択肢を追加
        Dim intIndex As Integer
        For intIndex = CInt(CMB_CHANNEL_INDEX_MIN) To CInt(CMB_CHANNEL_INDEX_MAX)
            ' Taking the right two characters of "0" plus the number pads to two digits. 1 becomes
            ' "01", and 13 becomes "013" and then "13". SetWlanWindowControlValue matches these
            ' exact texts, and createWlanSettingString sends them.
            cmbWLAN_Channel.Items.Add(Strings.Right("0" + CStr(intIndex), 2))
        Next
        cmbWLAN_Channel.SelectedIndex = 0 '初期Set

        '有効なEncryption Modeの選択肢を追加
        cmbWLAN_Encryption.Items.Add(CMB_ENCRYPTION_NONE)
        cmbWLAN_Encryption.Items.Add(CMB_ENCRYPTION_WEP64)
        cmbWLAN_Encryption.Items.Add(CMB_ENCRYPTION_WEP128)
        cmbWLAN_Encryption.Items.Add(CMB_ENCRYPTION_WPA_TKIP)
        cmbWLAN_Encryption.Items.Add(CMB_ENCRYPTION_WPA2_AES)
        ' Selecting NONE raises SelectedIndexChanged, which disables and greys both key boxes
        ' until another mode is chosen.
        cmbWLAN_Encryption.SelectedIndex = 0 '初期Set

        'Wlan関連の入力文字列Box初期化
        txtWLAN_PassPhrase.Text = ""
        txtWLAN_SSID.Text = ""
        txtWLAN_WEPKey.Text = ""

    End Sub

    ''' <summary>
    ''' WLAN settings are read first, and IP settings only if that whole step succeeded. Failures
    ''' inside the Get methods report themselves. A reply that passes the Get check but then fails
    ''' to load into the controls is reported here as 151.
    ''' </summary>
    Private Sub frmWLANsettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim blnOK As Boolean
        Dim strSetting As String = ""
        Unload_Flag = False

        '--Wlan情報取得
        blnOK = GetWlanSetting(strSetting)
        If blnOK Then
            '--画面項目にSet
            blnOK = SetWlanWindowControlValue(strSetting)
            If blnOK = False Then
                If command_mode > 0 Then
                    command_err = "151:WLAN get Error"
                Else
                    MsgBox("151:WLAN get Error", MsgBoxStyle.Critical, "WLAN Setting")
                End If
            End If
        End If

        If blnOK Then
            'IpAddress関連情報取得
            blnOK = GetIPAddressSetting(strSetting)
            If blnOK Then
                '--画面項目にSet
                blnOK = SetIPAddressWindowControlValue(strSetting)
                If blnOK = False Then
                    If command_mode > 0 Then
                        command_err = "151:WLAN get Error"
                    Else
                        MsgBox("151:WLAN get Error", MsgBoxStyle.Critical, "WLAN Setting")
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub frmWLANsettings_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Unload_Flag = True Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Both payloads are built from the controls before anything is sent, so any input error is
    ''' shown and the device is left untouched. The WLAN text is written first and the IP bytes only
    ''' if that write returned True. On success the form closes; otherwise the controls are
    ''' re-enabled so the user can retry.
    ''' </summary>
    Private Sub cmdWLAN_SetWlanSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdWLAN_SetWlanSettings.Click
        Dim blnOK As Boolean
        '画面上Ctrlの状態を保持
        Dim blnWEPenable As Boolean
        Dim blnPSKenable As Boolean

        Dim bytIPSetting() As Byte = Nothing
        blnOK = False

        Dim strErr As String = ""
        Me.Cursor = Cursors.WaitCursor
        ' These two states are saved because SetWlanWindowControlEnable(True) enables every
        ' control, which would override the per-mode enabling done by the encryption combo
        ' handler. The last two lines of this method restore them.
        blnWEPenable = txtWLAN_WEPKey.Enabled
        blnPSKenable = txtWLAN_PassPhrase.Enabled

        '画面上Ctrlの状態を保持して、Disable状態
        SetWlanWindowControlEnable(False)

        'a) 画面入力値から関連データをBuild
        Dim strSetting As String = ""
        strErr = createWlanSettingString(strSetting)
        If strErr = "" Then
            strErr = createIPAddressSettingBytes(bytIPSetting)
        End If

        '１）今のWLAN情報を書く。
        If strErr = "" Then
            blnOK = SetWlanSetting(strSetting)
        End If

        '２）IPアドレス情報の設定を行う。
        If strErr = "" Then
            If blnOK Then
                blnOK = SetIPAddressSetting(bytIPSetting)
            End If
        End If

        ' When a write returns False and there is no input error, no box is shown here; any
        ' message comes from inside the Set method.
        If strErr <> "" Then
            MsgBox(strErr, MsgBoxStyle.Critical, "WLAN Setting")
        ElseIf blnOK Then
            MsgBox("WLAN Setting Finished.", MsgBoxStyle.Information, "WLAN Setting")
            Close()
            ' Exit Sub skips restoring the cursor and controls because the form has just been
            ' closed.
            Exit Sub
        End If
        Me.Cursor = Cursors.Default
        SetWlanWindowControlEnable(True)
        txtWLAN_WEPKey.Enabled = blnWEPenable
        txtWLAN_PassPhrase.Enabled = blnPSKenable
    End Sub

    Private Sub cmdWLAN_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdWLAN_Cancel.Click
        Me.Close()
    End Sub

    Private Sub cmdWLAN_ChangePassword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdWLAN_ChangePassword.Click
        'パスワード変更ダイアログを表示
        Dim dialog As New frmChangeWlanWindowPassword
        ' The dialog is shown modally and disposed right after, because a form shown with
        ' ShowDialog is not disposed when it closes.
        dialog.ShowDialog()
        dialog.Dispose()
    End Sub

#Region "<<Wlan関連>>"
    ''' <summary>
    ''' Write sequence: Reset_ESC must return 1, and the UCE0 command must return 0 from
    ''' Command_Send2A. The setting text is then sent with Command_Send4, and its reply must be
    ''' non-empty and contain no '%'. The first three failures report tout_err_msg, and a '%' reply
    ''' returns False without a message. Any runtime error jumps to the label and reports 150.
    ''' </summary>
    Function SetWlanSetting(ByVal strSetting As String) As Boolean
        Dim retWord As Short
        Dim strResponse As String
        On Error GoTo SessionTimeoutError
        Dim command As String

        If Remote.Reset_ESC() <> 1 Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "WLAN Setting")
            End If
            Return False
        End If

        ' The command is a code ending in a carriage return, followed by "U" and another carriage
        ' return. The read counterpart in GetWlanSetting uses UCE1.
        command = "UCE0" & ControlChars.Cr & "U" & ControlChars.Cr

        retWord = Remote.Command_Send2A(command)
        If retWord <> 0 Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "WLAN Setting")
            End If
            Return False
        End If

        strResponse = Remote.Command_Send4(strSetting)
        If strResponse = "" Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "WLAN Setting")
            End If
            Return False
        End If

        If InStr(strResponse, "%") <> 0 Then Return False

        Return True
' This label is reached only through On Error, so runtime errors during a write are reported as
' code 150, distinct from the read code 151.
SessionTimeoutError:
        If command_mode > 0 Then
            command_err = "150:WLAN set Error"
        Else
            MsgBox("150:WLAN set Error", MsgBoxStyle.Critical, "WLAN Setting")
        End If

        Return False
    End Function

    ''' <summary>
    ''' The read sequence mirrors SetWlanSetting but uses UCE1 and Command_SendA, whose returned
    ''' reply is the settings text. strSetting is assigned only on success, so callers keep their
    ''' previous value whenever False is returned.
    ''' </summary>
    Public Function GetWlanSetting(ByRef strSetting As String) As Boolean
        Dim strResponse As String
        On Error GoTo SessionTimeoutError
        Dim command As String

        If Remote.Reset_ESC() <> 1 Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "WLAN Setting")
            End If
            Return False
        End If

        command = "UCE1" & ControlChars.Cr & "U" & ControlChars.Cr

        strResponse = Remote.Command_SendA(command)
        If strResponse = "" Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "WLAN Setting")
            End If
            Return False
        End If

        If InStr(strResponse, "%") <> 0 Then Return False

        ' The last three characters of the reply are dropped before validation. A reply shorter
        ' than three characters makes Left raise an error, which jumps to the 151 label.
        strResponse = Microsoft.VisualBasic.Left(strResponse, Len(strResponse) - 3)

        ' A reply that fails the format check is reported through the same 151 path as a runtime
        ' error.
        If checkWlanSettingString(strResponse) = False Then GoTo SessionTimeoutError

        strSetting = strResponse
        Return True

SessionTimeoutError:
        If command_mode > 0 Then
            command_err = "151:WLAN get Error"
        Else
            MsgBox("151:WLAN get Error", MsgBoxStyle.Critical, "WLAN Setting")
        End If

        Return False
    End Function

    'Wlan情報の簡単チェック
    Function checkWlanSettingString(ByVal strSetting As String) As Boolean
        ' Accepts text shaped as "[WLAN]", value lines, "[END]", then a final CRLF. Splitting on
        ' CRLF leaves an empty last element, so the last element must be empty and [END] must be
        ' second to last. Three elements is the minimum, so a block with no value lines passes.
        ' Each value line needs text between its first and last single quote. Recognised keys get
        ' range checks, and unknown keys are accepted.
        Dim i As Integer
        Dim strLine() As String
        Dim strLineNumber As Integer
        Dim strFirstPos As Integer
        Dim strSecondPos As Integer
        Dim strValue As String

        strLine = Split(strSetting, vbCrLf)
        strLineNumber = strLine.Length '行数をGet

        '最初／最後  構成部分のバラシ失敗チェック
        If strLineNumber < 3 Then
            Return False
        End If
        If strLine(0) <> "[WLAN]" Then
            Return False
        End If
        If strLine(strLineNumber - 2) <> "[END]" Then
            Return False
        End If
        If strLine(strLineNumber - 1) <> "" Then
            Return False
        End If

        '情報部分のバラシ失敗チェック
        For i = 1 To strLineNumber - 3
            strFirstPos = InStr(strLine(i), "'")
            strSecondPos = InStrRev(strLine(i), "'")
            ' A line with no quote, or only one, has no value to cut out. Two adjacent quotes give
            ' an empty value.
            If (strFirstPos = 0) Or (strFirstPos = strSecondPos) Then
                Return False
            End If

            ' InStr is one-based, so strFirstPos equals the zero-based index just after the first
            ' quote. For "WID_SSID 'abc'" the quotes are at 10 and 14, giving Substring(10, 3) =
            ' "abc".
            strValue = strLine(i).Substring(strFirstPos, strSecondPos - strFirstPos - 1)
            ' A match at position 1 means the key must start the line. Because the keys differ
            ' after their shared "WID_" prefix, each line enters at most one branch.
            If InStr(strLine(i), "WID_BSS_TYPE") = 1 Then
                If strValue <> CMB_BSSTYPE_BSS_STA And strValue <> CMB_BSSTYPE_IBSS_STA Then
                    Return False
                End If
            ElseIf InStr(strLine(i), "WID_CURRENT_CHANNEL") = 1 Then
                If IsNumeric(strValue) = False Then
                    Return False
                End If
                ' The channel must be numeric and between 1 and 13 inclusive; "06" and "6" both
                ' pass as 6.
                If CInt(strValue) < CInt(CMB_CHANNEL_INDEX_MIN) Or CInt(CMB_CHANNEL_INDEX_MAX) < CInt(strValue) Then
                    Return False
                End If
            ElseIf InStr(strLine(i), "WID_11I_MODE") = 1 Then
                If strValue <> CMB_ENCRYPTION_NONE And strValue <> CMB_ENCRYPTION_WEP64 And strValue <> CMB_ENCRYPTION_WEP128 And _
                        strValue <> CMB_ENCRYPTION_WPA_TKIP And strValue <> CMB_ENCRYPTION_WPA2_AES Then
                    Return False
                End If
            ElseIf InStr(strLine(i), "WID_SSID") = 1 Then
                ' An SSID of up to 32 characters is accepted, and an empty one passes here.
                If strValue.Length > 32 Then
                    Return False
                End If
            ElseIf InStr(strLine(i), "WID_WEP_KEY_VALUE") = 1 Then
                ' 26 is the longest key checkWEPKey accepts (hex WEP-128). Shorter values,
                ' including an empty one, pass.
                If strValue.Length > 26 Then
                    Return False
                End If
            ElseIf InStr(strLine(i), "WID_11I_PSK") = 1 Then
                ' An empty PSK passes. Any other length must be 8 to 64, so 7 and 65 both fail.
                If (0 < strValue.Length And strValue.Length < 8) Or 64 < strValue.Length Then
                    Return False
                End If
            End If
        Next

        Return True
    End Function

    '指定されたWEPキーが正常であることを確認する
    Private Function checkWEPKey() As Boolean
        ' A key passes if its length equals the ASCII length for the selected WEP mode. It also
        ' passes if it has the hex length and passes checkHexString; only the hex form is
        ' content-checked. For WEP-64, "abcde" passes on length alone, a 10-character key must be
        ' hex, and 7 characters fail. Non-WEP modes return False.
        Dim intASC As Integer
        Dim intHEX As Integer
        'WEPkey config check
        If cmbWLAN_Encryption.SelectedItem.ToString = CMB_ENCRYPTION_WEP64 Then
            intASC = 5
            intHEX = 10
        ElseIf cmbWLAN_Encryption.SelectedItem.ToString = CMB_ENCRYPTION_WEP128 Then
            intASC = 13
            intHEX = 26
        Else
            Return False
        End If

        If txtWLAN_WEPKey.TextLength <> intASC Then
            '16進数モード
            If txtWLAN_WEPKey.TextLength = intHEX Then
                If checkHexString(txtWLAN_WEPKey.Text) = False Then
                    Return False
                End If
            Else
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' TKIP and AES share the same passphrase rule.
    ''' </summary>
    Private Function checkWPAKey() As Boolean
        Return checkWPA2Key()
    End Function

    ''' <summary>
    ''' The passphrase needs at least 8 characters, and a 64-character value must also pass
    ''' checkHexString. Lengths from 8 to 63 are not content-checked here.
    ''' </summary>
    Private Function checkWPA2Key() As Boolean
        If txtWLAN_PassPhrase.TextLength < 8 Then
            Return False
        End If

        If txtWLAN_PassPhrase.TextLength = 64 Then
            If checkHexString(txtWLAN_PassPhrase.Text) = False Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Only an empty SSID is rejected here.
    ''' </summary>
    Private Function checkSSID() As Boolean
        If txtWLAN_SSID.Text = "" Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Every input and button is toggled together, including the IP fields and the INI button, so
    ''' nothing can be edited or clicked during a device exchange. Enabling turns on both key boxes
    ''' whatever the encryption mode, so callers restore those two afterwards.
    ''' </summary>
    Private Sub SetWlanWindowControlEnable(ByVal blnenable As Boolean)
        cmbWLAN_BssType.Enabled = blnenable
        cmbWLAN_Channel.Enabled = blnenable
        cmbWLAN_Encryption.Enabled = blnenable

        txtWLAN_PassPhrase.Enabled = blnenable
        txtWLAN_SSID.Enabled = blnenable
        txtWLAN_WEPKey.Enabled = blnenable

        cmdWLAN_SetWlanSettings.Enabled = blnenable
        cmdWLAN_Cancel.Enabled = blnenable
        cmdWLAN_ChangePassword.Enabled = blnenable

        txtWLAN_IPAddress.Enabled = blnenable
        txtWLAN_Port.Enabled = blnenable
        txtWLAN_Subnet.Enabled = blnenable
        txtWLAN_Gateway.Enabled = blnenable

        cmdWLAN_SaveToIniFile.Enabled = blnenable

    End Sub


    ''' <summary>
    ''' The text is first validated with checkWlanSettingString. The loop then walks the lines up to
    ''' [END], skips empty lines and the [WLAN] header, and copies each recognised value into its
    ''' control. Any exception while parsing returns False instead of propagating.
    ''' </summary>
    Private Function SetWlanWindowControlValue(ByVal strSetting As String) As Boolean
        Dim i As Integer
        Dim strLine() As String
        Dim strLineNumber As Integer
        Dim strFirstPos As Integer
        Dim strSecondPos As Integer
        Dim strValue As String

        If checkWlanSettingString(strSetting) Then
            Try
                strLine = Split(strSetting, vbCrLf)
                strLineNumber = strLine.Length '行数をGet

                For i = 0 To strLineNumber - 1
                    If InStr(strLine(i), "[END]") <> 0 Then
                        Exit For
                    End If

                    If strLine(i).Length <> 0 Then
                        If InStr(strLine(i), "[WLAN]") = 0 Then
                            strFirstPos = InStr(strLine(i), "'")
                            strSecondPos = InStrRev(strLine(i), "'")
                            ' This uses the same quote extraction as checkWlanSettingString, and
                            ' the earlier check ensures two distinct quotes on every value line.
                            strValue = strLine(i).Substring(strFirstPos, strSecondPos - strFirstPos - 1)
                            If InStr(strLine(i), "WID_BSS_TYPE") = 1 Then
                                ' Device tokens map back to display texts. Any value other than
                                ' BSS-STA selects ad hoc mode, and the check has already limited
                                ' that value to IBSS-STA.
                                If strValue = CMB_BSSTYPE_BSS_STA Then
                                    cmbWLAN_BssType.SelectedItem = CMB_BSSTYPE_BSS_STA_VIEW
                                Else
                                    cmbWLAN_BssType.SelectedItem = CMB_BSSTYPE_IBSS_STA_VIEW
                                End If
                            ElseIf InStr(strLine(i), "WID_CURRENT_CHANNEL") = 1 Then
                                ' The channel is selected by matching text against the two-digit
                                ' items built in New, such as "06".
                                cmbWLAN_Channel.SelectedItem = strValue
                            ElseIf InStr(strLine(i), "WID_11I_MODE") = 1 Then
                                ' Setting the encryption item raises SelectedIndexChanged, which
                                ' enables the matching key box.
                                cmbWLAN_Encryption.SelectedItem = strValue
                            ElseIf InStr(strLine(i), "WID_SSID") = 1 Then
                                txtWLAN_SSID.Text = strValue
                            ElseIf InStr(strLine(i), "WID_WEP_KEY_VALUE") = 1 Then
                                txtWLAN_WEPKey.Text = strValue
                            ElseIf InStr(strLine(i), "WID_11I_PSK") = 1 Then
                                txtWLAN_PassPhrase.Text = strValue
                            End If
                        End If
                    End If
                Next i
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Exactly one key box is left editable to match the mode: the WEP key for WEP-64/128, the
    ''' passphrase for WPA-TKIP/WPA2-AES, and neither for NONE. Disabled boxes get the ButtonFace
    ''' background. Their text is not cleared and is still sent by createWlanSettingString.
    ''' </summary>
    Private Sub cmbWLAN_Encryption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWLAN_Encryption.SelectedIndexChanged
        Dim WLANEncryptionKey As String
        WLANEncryptionKey = cmbWLAN_Encryption.SelectedItem.ToString
        If WLANEncryptionKey = CMB_ENCRYPTION_NONE Then
            '暗号化なしは、Wep、Pskともに入力不能
            txtWLAN_WEPKey.Enabled = False
            txtWLAN_WEPKey.BackColor = SystemColors.ButtonFace
            txtWLAN_PassPhrase.Enabled = False
            txtWLAN_PassPhrase.BackColor = SystemColors.ButtonFace
        ElseIf WLANEncryptionKey = CMB_ENCRYPTION_WEP64 Or WLANEncryptionKey = CMB_ENCRYPTION_WEP128 Then
            'WEP暗号化は、Wep入力可能、Pskは入力不能
            txtWLAN_WEPKey.Enabled = True
            txtWLAN_WEPKey.BackColor = SystemColors.Window
            txtWLAN_PassPhrase.Enabled = False
            txtWLAN_PassPhrase.BackColor = SystemColors.ButtonFace
        ElseIf WLANEncryptionKey = CMB_ENCRYPTION_WPA_TKIP Or WLANEncryptionKey = CMB_ENCRYPTION_WPA2_AES Then
            'WPA-PSK暗号化は、Pskは入力可能、Wepは入力不能
            txtWLAN_WEPKey.Enabled = False
            txtWLAN_WEPKey.BackColor = SystemColors.ButtonFace
            txtWLAN_PassPhrase.Enabled = True
            txtWLAN_PassPhrase.BackColor = SystemColors.Window
        Else
            '予想：無
            txtWLAN_WEPKey.Enabled = False
            txtWLAN_WEPKey.BackColor = SystemColors.ButtonFace
            txtWLAN_PassPhrase.Enabled = False
            txtWLAN_PassPhrase.BackColor = SystemColors.ButtonFace
        End If
    End Sub

    Private Sub txtWLAN_IPAddress_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWLAN_IPAddress.KeyPress
        'IPaddressキーの入力チェック
        checkIPaddressInput(e)
    End Sub

    ''' <summary>
    ''' Port characters are filtered as hex, matching the base-16 parsing in
    ''' createIPAddressSettingBytes. A Nothing result cancels the key by setting Handled; otherwise
    ''' the returned character replaces the typed one.
    ''' </summary>
    Private Sub txtWLAN_Port_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWLAN_Port.KeyPress
        Dim keyCheckResult As Char = checkHexCharOrBackSpace(e.KeyChar)
        If keyCheckResult = Nothing Then
            e.Handled = True
        Else
            e.KeyChar = keyCheckResult
        End If
    End Sub

    Private Sub txtWLAN_Subnet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWLAN_Subnet.KeyPress
        'IPaddressキーの入力チェック
        checkIPaddressInput(e)
    End Sub

    Private Sub txtWLAN_Gateway_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWLAN_Gateway.KeyPress
        'IPaddressキーの入力チェック
        checkIPaddressInput(e)
    End Sub

    ''' <summary>
    ''' Dots pass unchanged so dotted addresses can be typed. Every other key goes through
    ''' checkDecimalCharOrBackSpace, with the same cancel-or-replace handling as the port box.
    ''' </summary>
    Private Sub checkIPaddressInput(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = "."c Then Return

        Dim keyCheckResult As Char = checkDecimalCharOrBackSpace(e.KeyChar)
        If keyCheckResult = Nothing Then
            e.Handled = True
        Else
            e.KeyChar = keyCheckResult
        End If
    End Sub

#End Region

#Region "IPAddress関連"
    'IPaddress関連   IPaddress
    '         IPAddr
    '         Subnet
    '         Gateway
    '         InternalPort
    '
    'Format：
    'UEC CR U CR，接続機器からIPアドレス設定を取得する。
    'UEB CR U CR，設定したIPアドレスを接続機器に書込む

    '      入力： ①「IPAddr 20 + ”.AA.BB.CC.DD”」 
    '          AA（10 進法 0～255 の数値を指定でき HEX（16 進数）4byte 表記） 
    '          BB（10 進法 0～255 の数値を指定でき HEX（16 進数）4byte 表記） 
    '          CC （10 進法 0～255 の数値を指定でき HEX（16 進数）4byte 表記） 
    '          DD（10 進法 0～255 の数値を指定でき HEX（16 進数）4byte 表記） 
    '      出力：×××.×××.×××.×××  → Hex （0x412C173D→ 65.44.23.61）の 10 進法表記に 
    '      入力： ②「Submask ” + ”.AA.BB.CC.DD”」 
    '          AA（10 進法 0～255 の数値を指定でき HEX（16 進数）4byte 表記） 
    '          BB（10 進法 0～255 の数値を指定でき HEX（16 進数）4byte 表記） 
    '          CC （10 進法 0～255 の数値を指定でき HEX（16 進数）4byte 表記） 
    '          DD（10 進法 0～255 の数値を指定でき HEX（16 進数）4byte 表記） 
    '      出力：×××.×××.×××.×××  → Hex （0x412C173D→ 65.44.23.61）の 10 進法表記に 
    '      入力： ③「GateWay” + ”.AA.BB.CC.DD”」 
    '          AA（10 進法 0～255 の数値を指定でき HEX（16 進数）4byte 表記） 
    '          BB（10 進法 0～255 の数値を指定でき HEX（16 進数）4byte 表記） 
    '          CC （10 進法 0～255 の数値を指定でき HEX（16 進数）4byte 表記） 
    '          DD（10 進法 0～255 の数値を指定でき HEX（16 進数）4byte 表記） 
    '      出力：×××.×××.×××.×××  → Hex （0x412C173D→ 65.44.23.61）の 10 進法表記に 
    '      入力： ④「Internalport」 
    '      出力：UC は「0x」「HEX（16 進数）4（Byte）存在しない場合は「0x0000」 

    Public Function GetIPAddressSetting(ByRef strSetting As String) As Boolean
        ' The read sequence is the same as GetWlanSetting but uses UEC. After its last three
        ' characters are dropped, the reply must be exactly 28 hex characters. On any failure
        ' strSetting is left unchanged.
        Dim strResponse As String
        On Error GoTo SessionTimeoutError
        Dim command As String

        If Remote.Reset_ESC() <> 1 Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "WLAN Setting")
            End If
            Return False
        End If

        command = "UEC" & ControlChars.Cr & "U" & ControlChars.Cr

        strResponse = Remote.Command_SendA(command)
        If strResponse = "" Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "WLAN Setting")
            End If
            Return False
        End If

        If InStr(strResponse, "%") <> 0 Then Return False

        strResponse = Microsoft.VisualBasic.Left(strResponse, Len(strResponse) - 3)

        If checkIPAddressSettingString(strResponse) = False Then GoTo SessionTimeoutError

        strSetting = strResponse
        Return True

SessionTimeoutError:
        If command_mode > 0 Then
            command_err = "151:WLAN get Error"
        Else
            MsgBox("151:WLAN get Error", MsgBoxStyle.Critical, "WLAN Setting")
        End If

        Return False
    End Function

    ''' <summary>
    ''' The 28 hex characters are laid out as follows: 0-7 hold the IP address, 8-15 the subnet and
    ''' 16-23 the gateway, each as four two-digit octets in order. Characters 24-27 are the port
    ''' text, shown as is. For example, "C0A8010A" becomes 192.168.1.10.
    ''' </summary>
    Private Function SetIPAddressWindowControlValue(ByVal strSetting As String) As Boolean
        Dim intCnt As Integer
        Dim strIPAddrPart As String
        Dim strIPAddr As String
        Dim strHexVar As String

        If checkIPAddressSettingString(strSetting) Then
            Try
                '   txtWLAN_IPAddress.Text = ".AA.BB.CC.DD
                strIPAddr = ""
                For intCnt = 0 To 3
                    ' Octet n sits at offset 2*n, and the subnet and gateway loops add 8 and 16.
                    ' Convert.ToInt32 with base 16 turns each pair into a value from 0 to 255.
                    strHexVar = strSetting.Substring(2 * intCnt, 2)
                    strIPAddrPart = Convert.ToInt32(strHexVar, 16).ToString
                    strIPAddr = strIPAddr & strIPAddrPart
                    If intCnt < 3 Then
                        strIPAddr = strIPAddr & "."
                    End If
                Next
                txtWLAN_IPAddress.Text = strIPAddr

                '   txtWLAN_Subnet.Text = ".AA.BB.CC.DD
                strIPAddr = ""
                For intCnt = 0 To 3
                    strHexVar = strSetting.Substring(2 * intCnt + 8, 2)
                    strIPAddrPart = Convert.ToInt32(strHexVar, 16).ToString
                    strIPAddr = strIPAddr & strIPAddrPart
                    If intCnt < 3 Then
                        strIPAddr = strIPAddr & "."
                    End If
                Next
                txtWLAN_Subnet.Text = strIPAddr

                '   txtWLAN_Gateway.Text = ".AA.BB.CC.DD
                strIPAddr = ""
                For intCnt = 0 To 3
                    strHexVar = strSetting.Substring(2 * intCnt + 16, 2)
                    strIPAddrPart = Convert.ToInt32(strHexVar, 16).ToString
                    strIPAddr = strIPAddr & strIPAddrPart
                    If intCnt < 3 Then
                        strIPAddr = strIPAddr & "."
                    End If
                Next
                txtWLAN_Gateway.Text = strIPAddr

                '   txtWLAN_Port.Text"
                txtWLAN_Port.Text = strSetting.Substring(24, 4)

            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' The write sequence is the same as SetWlanSetting but uses UEB and sends raw bytes through
    ''' Command_Send4B instead of text. Runtime errors are reported as 150.
    ''' </summary>
    Public Function SetIPAddressSetting(ByVal bytSetting() As Byte) As Boolean
        Dim retWord As Short
        Dim strResponse As String

        On Error GoTo SessionTimeoutError
        Dim command As String

        If Remote.Reset_ESC() <> 1 Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "WLAN Setting")
            End If
            Return False
        End If

        command = "UEB" & ControlChars.Cr & "U" & ControlChars.Cr
        retWord = Remote.Command_Send2A(command)
        If retWord <> 0 Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "WLAN Setting")
            End If
            Return False
        End If

        strResponse = Remote.Command_Send4B(bytSetting)
        If strResponse = "" Then
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                MsgBox(tout_err_msg, MsgBoxStyle.Critical, "WLAN Setting")
            End If
            Return False
        End If

        If InStr(strResponse, "%") <> 0 Then Return False

        Return True
SessionTimeoutError:
        If command_mode > 0 Then
            command_err = "150:WLAN set Error"
        Else
            MsgBox("150:WLAN set Error", MsgBoxStyle.Critical, "WLAN Setting")
        End If

        Return False
    End Function


    'IPアドレス情報の簡単チェック
    Function checkIPAddressSettingString(ByVal strSetting As String) As Boolean

        ' 28 hex characters are 14 bytes: three four-byte addresses plus a two-byte port, the same
        ' size that createIPAddressSettingBytes produces.
        If strSetting.Length <> 28 Then
            Return False
        End If

        If checkHexString(strSetting) = False Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds the [WLAN] block in the format checkWlanSettingString accepts and returns an error
    ''' text, which is empty on success. strWlanSetting is assigned only when no error was found.
    ''' For WPA2-AES on channel 06 the block is "[WLAN]", "WID_BSS_TYPE 'BSS-STA'",
    ''' "WID_CURRENT_CHANNEL '06'", "WID_11I_MODE 'WPA2-AES'", the WEP and PSK lines, "WID_SSID
    ''' '...'" and "[END]", each ending in CRLF.
    ''' </summary>
    Private Function createWlanSettingString(ByRef strWlanSetting As String) As String
        Dim strError As String = ""
        Dim strSetting As String = "[WLAN]" & vbCrLf

        If cmbWLAN_BssType.SelectedItem.ToString = CMB_BSSTYPE_BSS_STA_VIEW Then
            strSetting = strSetting & "WID_BSS_TYPE '" & CMB_BSSTYPE_BSS_STA & "'" & vbCrLf
        Else
            strSetting = strSetting & "WID_BSS_TYPE '" & CMB_BSSTYPE_IBSS_STA & "'" & vbCrLf
        End If

        strSetting = strSetting & "WID_CURRENT_CHANNEL '" & CStr(cmbWLAN_Channel.SelectedItem) & "'" & vbCrLf

        If cmbWLAN_Encryption.SelectedItem.ToString = CMB_ENCRYPTION_NONE Then
            strSetting = strSetting & "WID_11I_MODE 'NONE'" & vbCrLf
            ' Both key lines are written in every mode, holding whatever the boxes contain, even
            ' when the mode does not use them.
            strSetting = strSetting & "WID_WEP_KEY_VALUE '" & txtWLAN_WEPKey.Text & "'" & vbCrLf
            strSetting = strSetting & "WID_11I_PSK '" & txtWLAN_PassPhrase.Text & "'" & vbCrLf
        ElseIf cmbWLAN_Encryption.SelectedItem.ToString = CMB_ENCRYPTION_WEP64 Then
            If checkWEPKey() = False Then
                strError = "WEP Key Input Error."
            Else
                strSetting = strSetting & "WID_11I_MODE 'WEP-64'" & vbCrLf
                strSetting = strSetting & "WID_WEP_KEY_VALUE '" & txtWLAN_WEPKey.Text & "'" & vbCrLf
                strSetting = strSetting & "WID_11I_PSK '" & txtWLAN_PassPhrase.Text & "'" & vbCrLf
            End If
        ElseIf cmbWLAN_Encryption.SelectedItem.ToString = CMB_ENCRYPTION_WEP128 Then
            If checkWEPKey() = False Then
                strError = "WEP Key Input Error."
            Else
                strSetting = strSetting & "WID_11I_MODE 'WEP-128'" & vbCrLf
                strSetting = strSetting & "WID_WEP_KEY_VALUE '" & txtWLAN_WEPKey.Text & "'" & vbCrLf
                strSetting = strSetting & "WID_11I_PSK '" & txtWLAN_PassPhrase.Text & "'" & vbCrLf
            End If
        ElseIf cmbWLAN_Encryption.SelectedItem.ToString = CMB_ENCRYPTION_WPA_TKIP Then
            If checkWPAKey() = False Then
                strError = "PSK Input Error."
            Else
                strSetting = strSetting & "WID_11I_MODE 'WPA-TKIP'" & vbCrLf
                strSetting = strSetting & "WID_WEP_KEY_VALUE '" & txtWLAN_WEPKey.Text & "'" & vbCrLf
                strSetting = strSetting & "WID_11I_PSK '" & txtWLAN_PassPhrase.Text & "'" & vbCrLf
            End If
        Else
            ' This final branch covers WPA2-AES, the only item left in the encryption list.
            If checkWPA2Key() = False Then
                strError = "PSK Input Error."
            Else
                strSetting = strSetting & "WID_11I_MODE 'WPA2-AES'" & vbCrLf
                strSetting = strSetting & "WID_WEP_KEY_VALUE '" & txtWLAN_WEPKey.Text & "'" & vbCrLf
                strSetting = strSetting & "WID_11I_PSK '" & txtWLAN_PassPhrase.Text & "'" & vbCrLf
            End If
        End If

        If strError.Length = 0 Then
            If checkSSID() = False Then
                strError = "SSID Input Error."
            Else
                strSetting = strSetting & "WID_SSID '" & txtWLAN_SSID.Text & "'" & vbCrLf
            End If
        End If

        '暗号及びPassPhraseチェック
        If strError.Length = 0 Then
            ' Ad hoc mode is rejected with either WPA mode, while NONE and WEP are allowed. This
            ' check runs after the key and SSID checks, so those errors are reported first.
            If cmbWLAN_BssType.SelectedItem.ToString = CMB_BSSTYPE_IBSS_STA_VIEW Then
                If (cmbWLAN_Encryption.SelectedItem.ToString = CMB_ENCRYPTION_WPA_TKIP) Or (cmbWLAN_Encryption.SelectedItem.ToString = CMB_ENCRYPTION_WPA2_AES) Then
                    strError = "Encryption Mode Select Error."
                End If
            End If
        End If

        If strError.Length = 0 Then
            ' The CRLF after [END] produces the empty last element that checkWlanSettingString
            ' requires.
            strSetting = strSetting & "[END]" & vbCrLf
            strWlanSetting = strSetting
        End If

        Return strError
    End Function

    Private Function createIPAddressSettingBytes(ByRef bytIPSetting() As Byte) As String
        Dim strError As String = ""
        Dim bolIPsubnet As Boolean
        Dim byteList As System.Collections.Generic.List(Of Byte)

        Try
            Dim intIPCnt As Integer
            Dim intPart As Integer
            Dim strPart As String
            Dim strItems() As String
            Dim str As String

            byteList = New System.Collections.Generic.List(Of Byte)
            byteList.Clear()

            'IPaddress Length check
            bolIPsubnet = checkIPaddr(txtWLAN_IPAddress.Text)
            If bolIPsubnet = False Then
                strError = "IP Address Input Error."
            Else
                ' Index 3 - n walks the four parts from last to first. A part that CInt or CByte
                ' cannot convert throws, which ends in the "Unexpected" error.
                strItems = txtWLAN_IPAddress.Text.Split("."c)
                For intIPCnt = 0 To 3
                    strPart = strItems(3 - intIPCnt)
                    intPart = CInt(strPart)
                    byteList.Add(CByte(intPart))
                Next
            End If

            If strError.Length = 0 Then
                'subnet Length check
                bolIPsubnet = checkIPaddr(txtWLAN_Subnet.Text)
                If bolIPsubnet = False Then
                    strError = "Subnet Mask Input Error."
                Else
                    strItems = txtWLAN_Subnet.Text.Split("."c)
                    For intIPCnt = 0 To 3
                        strPart = strItems(3 - intIPCnt)
                        intPart = CInt(strPart)
                        byteList.Add(CByte(intPart))
                    Next
                End If
            End If

            If strError.Length = 0 Then
                'Gateway Length check
                bolIPsubnet = checkIPaddr(txtWLAN_Gateway.Text)
                If bolIPsubnet = False Then
                    strError = "Gateway Input Error."
                Else
                    strItems = txtWLAN_Gateway.Text.Split("."c)
                    For intIPCnt = 0 To 3
                        strPart = strItems(3 - intIPCnt)
                        intPart = CInt(strPart)
                        byteList.Add(CByte(intPart))
                    Next
                End If
            End If

            If strError.Length = 0 Then
                If txtWLAN_Port.Text.Length = 0 Or txtWLAN_Port.Text.Length > 4 Then
                    strError = "Port Input Error."
                End If
            End If
            If strError.Length = 0 Then
                ' Port text is hex. Padding it to four digits lets the Substring calls take the
                ' high pair (0-1) and the low pair (2-3), and the low pair is added first; "50"
                ' becomes "0050", giving 0x50,0x00.
                str = txtWLAN_Port.Text.PadLeft(4, "0"c)
                byteList.Add(Convert.ToByte(str.Substring(2, 2), 16))
                byteList.Add(Convert.ToByte(str.Substring(0, 2), 16))

                bytIPSetting = byteList.ToArray
            End If
        Catch ex As Exception
            strError = "IP Address Unexpected Error."
        End Try

        Return strError
    End Function

    ' IP通信設定ファイルの作成
    Private Function createIPAddressSettingString(ByRef strIPSetting As String) As String
        ' Applies the same field checks as createIPAddressSettingBytes but produces readable INI
        ' text under [HPARAM]. Addresses are written dotted as typed, and the port is written as
        ' "0x" plus four padded hex digits, for example PORT = '0x0050'. strIPSetting is assigned
        ' only on success.
        Dim strError As String = ""
        Dim bolIPsubnet As Boolean

        Dim strPart As String
        Dim sbIPSetting As New StringBuilder("")
        Try
            sbIPSetting.AppendLine("[HPARAM]")

            'IPaddress Length check
            bolIPsubnet = checkIPaddr(txtWLAN_IPAddress.Text)
            If bolIPsubnet = False Then
                strError = "IP Address Input Error."
            Else
                sbIPSetting.Append("IP_ADDRESS  = '")
                sbIPSetting.Append(txtWLAN_IPAddress.Text).AppendLine("'")
            End If

            If strError.Length = 0 Then
                'subnet Length check
                bolIPsubnet = checkIPaddr(txtWLAN_Subnet.Text)
                If bolIPsubnet = False Then
                    strError = "Subnet Mask Input Error."
                Else
                    sbIPSetting.Append("SUBNET_MASK = '")
                    sbIPSetting.Append(txtWLAN_Subnet.Text).AppendLine("'")
                End If
            End If

            If strError.Length = 0 Then
                'Gateway Length check
                bolIPsubnet = checkIPaddr(txtWLAN_Gateway.Text)
                If bolIPsubnet = False Then
                    strError = "Gateway Input Error."
                Else
                    sbIPSetting.Append("GATEWAY     = '")
                    sbIPSetting.Append(txtWLAN_Gateway.Text).AppendLine("'")
                End If
            End If

            If strError.Length = 0 Then
                If txtWLAN_Port.Text.Length = 0 Or txtWLAN_Port.Text.Length > 4 Then
                    strError = "Port Input Error."
                End If
            End If
            If strError.Length = 0 Then
                strPart = txtWLAN_Port.Text.PadLeft(4, "0"c)
                sbIPSetting.Append("PORT        = '0x")
                sbIPSetting.Append(strPart).AppendLine("'")

                strIPSetting = sbIPSetting.ToString
            End If
        Catch ex As Exception
            strError = "IP Address Unexpected Error."
        End Try

        Return strError
    End Function

    ''' <summary>
    ''' The IP text and then the WLAN text are built before the dialog is shown, so input errors are
    ''' reported without a file prompt. The file holds a comment header with the creation time, a
    ''' blank line, the [HPARAM] section and the [WLAN] section. The chosen folder is remembered
    ''' through GetSetting and SaveSetting. Cancelling writes nothing and shows no message, and any
    ''' exception in the dialog or the write becomes "Ini File Save Error."
    ''' </summary>
    Private Sub cmdWLAN_SaveToIniFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdWLAN_SaveToIniFile.Click
        Dim rsltShowDlg As System.Windows.Forms.DialogResult
        Dim strDirPath As String
        Dim strError As String = ""
        Dim strBuffer As New StringBuilder("")
        Dim strIPSetting As String

        strIPSetting = ""
        Dim strWlanSetting As String = ""

        strError = createIPAddressSettingString(strIPSetting)
        If strError.Length = 0 Then
            strError = createWlanSettingString(strWlanSetting)
        End If

        If strError.Length = 0 Then
            Try
                strDirPath = GetSetting("airConnect", "Dir", "WLAN_SaveToIni_file", "")
                dlgFileSave.CheckPathExists = True
                dlgFileSave.OverwritePrompt = True
                dlgFileSave.Filter = "INI File (*.ini)|*.ini"
                dlgFileSave.InitialDirectory = strDirPath
                dlgFileSave.FileName = ""

                rsltShowDlg = dlgFileSave.ShowDialog()
                If (rsltShowDlg = System.Windows.Forms.DialogResult.OK) Then
                    strBuffer.AppendLine("// *******************************************************************")
                    strBuffer.Append("//     Ini File Create Date:").AppendLine(Now.ToString)
                    strBuffer.AppendLine("//")
                    strBuffer.AppendLine("// *******************************************************************")
                    strBuffer.AppendLine()
                    strBuffer.Append(strIPSetting)
                    strBuffer.Append(strWlanSetting)

                    IO.File.WriteAllText(dlgFileSave.FileName, strBuffer.ToString)
                    SaveSetting("airConnect", "Dir", "WLAN_SaveToIni_file", Path.GetDirectoryName(dlgFileSave.FileName))

                End If
            Catch ex As Exception
                strError = "Ini File Save Error."
            End Try
        End If

        If strError.Length <> 0 Then
            MsgBox(strError, MsgBoxStyle.Critical, "WLAN Setting")
        End If
    End Sub

#End Region

End Class
