' Declares a Windows Forms window: a group box, a picture box, four buttons and a two-column list
' view, plus public mode, error and socket fields and private settings fields, with no logic of
' its own.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class formRemote
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for designer-created components, so they can be disposed along with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these controls' events.
    ''' </summary>
    Friend WithEvents GroupBox3_hihyouzi As System.Windows.Forms.GroupBox
    Friend WithEvents pctNetimpressAirLogo As System.Windows.Forms.PictureBox
    Friend WithEvents cmdSetSDSerial As System.Windows.Forms.Button
    Friend WithEvents cmdSetHardSerial As System.Windows.Forms.Button
    Friend WithEvents cmdSetHardVersion As System.Windows.Forms.Button
    Friend WithEvents cmdGetHardVersion As System.Windows.Forms.Button
    Friend WithEvents lstLicence As System.Windows.Forms.ListView
    ''' <summary>
    ''' Column headers for lstLicence.
    ''' </summary>
    Friend WithEvents lstLicenseLicense As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstLicenseSerial As System.Windows.Forms.ColumnHeader

    Public Dev_mode As Short
    Public Comm_Err As Short
    Public WinSock2 As WinSock

    Dim INIFILE As String
    Dim UNIV_Univ_mode As Short
    Dim Comment12 As String
    Dim Univcmdfile_Cnt As Short
    Dim Univcmd_Log As String
End Class
