''' <summary>
''' Fills f_list with the result of fold_file_get after checking the path and running one whole
''' listing session: func_c00_start, then func_c00_dir, then func_c00_end. If any step fails the sub
''' leaves f_list unchanged, and the error stays in command_err.
''' </summary>
Module TI_treeview
    Public Const node_num As Short = 500
    Public Sub com_folder_info3(ByVal search_place As String, ByVal search_name As String, ByRef f_list As String)
        Dim Ret_Bolean As Boolean
        Dim f_str As String

        ' The path must be ":\" followed by at most one name with no space or further "\". So ":\"
        ' and ":\ABC" pass, while ":\A\B" and "X:\" fail. These checks write command_err whatever
        ' command_mode is.
        If Len(search_place) <= 1 Then
            command_err = "1066:Full Path Error!"
            Exit Sub
        End If

        If Microsoft.VisualBasic.Left(search_place, 2) <> ":\" Then
            command_err = "1066:Full Path Error!"
            Exit Sub
        End If

        If InStr(search_place, " ") Then
            command_err = "1066:Full Path Error!"
            Exit Sub
        End If

        f_str = Microsoft.VisualBasic.Right(search_place, Len(search_place) - 2)

        If InStr(f_str, "\") Then
            command_err = "1066:Full Path Error!"
            Exit Sub
        End If

        If search_name = "" Then
            command_err = "115:The search name is not defined."
            Exit Sub
        End If

        Ret_Bolean = func_c00_start()
        If Ret_Bolean = False Then
            Exit Sub
        End If

        Ret_Bolean = func_c00_dir(search_place)
        If Ret_Bolean = False Then
            Exit Sub
        End If

        Ret_Bolean = func_c00_end()
        If Ret_Bolean = False Then
            Exit Sub
        End If

        f_list = fold_file_get(search_name)


    End Sub

End Module
