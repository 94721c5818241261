''' <summary>
''' Created by Main and COM_Thread; no caller uses a member of it.
''' </summary>
Friend Class formLicence_list
    Inherits System.Windows.Forms.Form
End Class
