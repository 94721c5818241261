Partial Class formRemote
    Inherits System.Windows.Forms.Form

    Public WinSock1(1) As WinSock
    Dim sFormat(5) As String
    Dim cFormat(5) As String
    Dim sUART_Baud(20) As String
    Dim sCSI_Baud(20) As String
    Dim sKLine_Baud(20) As String
    Dim sCAN_Baud(20) As String
    Dim cUART_Baud(20) As String
    Dim cCSI_Baud(20) As String
    Dim cKLine_Baud(20) As String
    Dim cCAN_Baud(20) As String
    Dim univcmd_file(15) As String

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents Command11 As System.Windows.Forms.Button
    Public WithEvents cmdSystemTime As System.Windows.Forms.Button
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Timer3 As System.Windows.Forms.Timer
    Public WithEvents Timer2 As System.Windows.Forms.Timer
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents cmbAddress As System.Windows.Forms.ComboBox
    Public WithEvents Port As System.Windows.Forms.TextBox
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents Frame16 As System.Windows.Forms.GroupBox
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents Comm_Test As System.Windows.Forms.Button
    Public WithEvents CommIF2 As System.Windows.Forms.RadioButton
    Public WithEvents CommIF3 As System.Windows.Forms.RadioButton
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents FUNC_93 As System.Windows.Forms.Button
    Public WithEvents copy As System.Windows.Forms.Button
    Public WithEvents epr As System.Windows.Forms.Button
    Public WithEvents read As System.Windows.Forms.Button
    Public WithEvents program As System.Windows.Forms.Button
    Public WithEvents blank As System.Windows.Forms.Button
    Public WithEvents erase_Renamed As System.Windows.Forms.Button
    Public WithEvents Verify_MODE As System.Windows.Forms.ComboBox
    Public WithEvents F_F0_L As System.Windows.Forms.TextBox
    Public WithEvents F_F0_F As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents Label66 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Line4 As System.Windows.Forms.Label
    Public WithEvents Line2 As System.Windows.Forms.Label
    Public WithEvents Line1 As System.Windows.Forms.Label
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents _FUNC8_1_CHR_8 As System.Windows.Forms.Label
    Public WithEvents _FUNC8_1_CHR_7 As System.Windows.Forms.Label
    Public WithEvents _FUNC8_1_CHR_6 As System.Windows.Forms.Label
    Public WithEvents _FUNC8_1_CHR_5 As System.Windows.Forms.Label
    Public WithEvents _Label43_4 As System.Windows.Forms.Label
    Public WithEvents _Label43_3 As System.Windows.Forms.Label
    Public WithEvents _Label43_2 As System.Windows.Forms.Label
    Public WithEvents _Label43_1 As System.Windows.Forms.Label
    Public WithEvents _FUNC8_1_CHR_4 As System.Windows.Forms.Label
    Public WithEvents _FUNC8_1_CHR_3 As System.Windows.Forms.Label
    Public WithEvents _FUNC8_1_CHR_2 As System.Windows.Forms.Label
    Public WithEvents _FUNC8_1_CHR_1 As System.Windows.Forms.Label
    Public WithEvents _FUNC8_1_CHR_0 As System.Windows.Forms.Label
    Public WithEvents _Label43_0 As System.Windows.Forms.Label
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents _Label28_0 As System.Windows.Forms.Label
    Public WithEvents _Label28_1 As System.Windows.Forms.Label
    Public WithEvents _Label28_2 As System.Windows.Forms.Label
    Public WithEvents _Label28_3 As System.Windows.Forms.Label
    Public WithEvents _Label28_4 As System.Windows.Forms.Label
    Public WithEvents _Label28_5 As System.Windows.Forms.Label
    Public WithEvents _Label28_6 As System.Windows.Forms.Label
    Public WithEvents _Label28_7 As System.Windows.Forms.Label
    Public WithEvents _Label28_8 As System.Windows.Forms.Label
    Public WithEvents _Label28_9 As System.Windows.Forms.Label
    Public WithEvents _Label28_10 As System.Windows.Forms.Label
    Public WithEvents _Label28_11 As System.Windows.Forms.Label
    Public WithEvents _Label28_12 As System.Windows.Forms.Label
    Public WithEvents _Label28_13 As System.Windows.Forms.Label
    Public WithEvents _Label28_14 As System.Windows.Forms.Label
    Public WithEvents _Label28_15 As System.Windows.Forms.Label
    Public WithEvents Frame14 As System.Windows.Forms.GroupBox
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents cm_format As System.Windows.Forms.Button
    Public WithEvents R_list As System.Windows.Forms.ListBox
    Public WithEvents Frame29 As System.Windows.Forms.GroupBox
    Public WithEvents M_list As System.Windows.Forms.ListBox
    Public WithEvents Frame28 As System.Windows.Forms.GroupBox
    Public WithEvents R_all_del As System.Windows.Forms.Button
End Class
