''' <summary>
''' The licence list window that Main and COM_Thread create at start; the licence list itself is
''' shown in lstLicence on the main window.
''' </summary>
Friend Class formLicence_list
    Inherits System.Windows.Forms.Form
End Class
