Option Strict Off
Option Explicit On
''' <summary>
''' Dialog that edits the two timeout settings held in the shared Time_Out_Set_Dev and
''' Time_Out_Set_Fun.
''' </summary>
Friend Class formTime_Out_Frm
    Inherits System.Windows.Forms.Form

    Private Sub Time_Out_Frm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Remote_Load fills the lists so that an item's index is its value minus 1.
        Combo1.SelectedIndex = Time_Out_Set_Dev - 1
        Combo2.SelectedIndex = Time_Out_Set_Fun - 1
    End Sub

    ''' <summary>
    ''' The 1-based values are written to the shared variables and also saved under
    ''' airConnect/TIMEOUT, so they hold for later runs; a list with nothing selected would store 0.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Time_Out_Set_Dev = Combo1.SelectedIndex + 1
        Time_Out_Set_Fun = Combo2.SelectedIndex + 1
        SaveSetting("airConnect", "TIMEOUT", "DEV", CStr(Time_Out_Set_Dev))
        SaveSetting("airConnect", "TIMEOUT", "FUNC", CStr(Time_Out_Set_Fun))
        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing is written on cancel, so both settings keep their earlier values.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
