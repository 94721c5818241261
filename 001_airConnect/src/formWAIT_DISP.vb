''' <summary>
''' Modeless "please wait" window: Main and formRemote_Shown show it, Remote_Load closes it.
''' </summary>
Friend Class formWAIT_DISP
    Inherits System.Windows.Forms.Form
End Class
