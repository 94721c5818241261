' Finds folder and file names that match a wildcard mask, fills the tree view from the list boxes
' on the Remote form, sorts string arrays, and sends a format command. fold_file_get reads the
' folder and file arrays in TI_Func and returns the matches as one string. Each Find_FileFolder
' routine first calls frmTreeView.RootAdd for the "SD Card" node, then adds the matching items,
' and ends with ReDraw and a reset of the cursor. CM_Format_Cmd turns keys off and sends its
' command, and its exit label always turns keys back on and resets command_mode and the cursor.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Module fold_file
    ''' <summary>
    ''' Returns "folders//files", where each side joins the matching names with "/". An empty mask
    ''' becomes "*", so every entry matches.
    ''' </summary>
    Function fold_file_get(ByRef musk_data As String) As String
        Dim current_folder As String 'カレントフォルダ
        Dim current_file As String 'カレントファイル
        Dim temp1 As String
        Dim k As Short
        Dim wdata As String
        If musk_data = "" Then
            wdata = "*"
        Else
            wdata = ""

            ' Like treats "[" and "#" as special, so each is wrapped in brackets to match it
            ' literally, while "?" and "*" stay wildcards. For example, "a#b" becomes "a[#]b".
            For k = 1 To Len(musk_data)
                temp1 = Mid(musk_data, k, 1)
                If temp1 = "[" Then
                    wdata = wdata & "[[]"
                ElseIf temp1 = "#" Then
                    wdata = wdata & "[#]"
                Else
                    wdata = wdata & Mid(musk_data, k, 1)
                End If
            Next

        End If
        current_folder = ""
        ' Scans at most 2048 entries and stops at the first empty one, so entries after a gap are
        ' never read. Both sides go through UCase, which makes the match case-insensitive.
        For k = 0 To 2047
            If TI_Func.func_c00_fold(k) = "" Then Exit For
            If UCase(TI_Func.func_c00_fold(k)) Like UCase(wdata) Then
                If current_folder <> "" Then
                    current_folder = current_folder & "/"
                End If
                current_folder = current_folder & TI_Func.func_c00_fold(k)
            End If
        Next

        current_file = ""
        For k = 0 To 2047
            If TI_Func.func_c00_file(k) = "" Then Exit For
            If UCase(TI_Func.func_c00_file(k)) Like UCase(wdata) Then
                If current_file <> "" Then
                    current_file = current_file & "/"
                End If
                current_file = current_file & TI_Func.func_c00_file(k)
            End If
        Next

        ' For example, folders A and B and file x give "A/B//x". With no matches the result is
        ' just "//".
        fold_file_get = current_folder & "//" & current_file

    End Function
    ''' <summary>
    ''' MODE 0 filters the folders in M_list by FindData but always keeps the one equal to
    ''' C_module.Text, and adds every R_list file under the root. Any other MODE adds every folder
    ''' and filters the files instead. With On Error Resume Next, a failing call is skipped and the
    ''' routine goes on.
    ''' </summary>
    Sub Find_FileFolder_SI(ByRef MODE As Short, ByRef FindData As String)
        On Error Resume Next
        Dim CntK As Short
        Dim CntL As Short
        Dim N_NOD As TreeNode

        frmTreeView.Cursor = Cursors.WaitCursor

        Dim P_NOD As TreeNode
        P_NOD = frmTreeView.RootAdd("SD Card")
        If MODE = 0 Then
            For CntK = 0 To Remote.M_list.Items.Count - 1
                If VB6.GetItemString(Remote.M_list, CntK) Like FindData Or VB6.GetItemString(Remote.M_list, CntK) = Remote.C_module.Text Then
                    frmTreeView.FolderAdd(VB6.GetItemString(Remote.M_list, CntK))
                End If
            Next CntK

            For CntK = 0 To Remote.R_list.Items.Count - 1
                frmTreeView.FileAdd(P_NOD, VB6.GetItemString(Remote.R_list, CntK))
            Next CntK
        Else
            For CntK = 0 To Remote.M_list.Items.Count - 1
                frmTreeView.FolderAdd(VB6.GetItemString(Remote.M_list, CntK))
            Next CntK

            For CntK = 0 To Remote.R_list.Items.Count - 1
                If VB6.GetItemString(Remote.R_list, CntK) Like FindData Then
                    frmTreeView.FileAdd(P_NOD, VB6.GetItemString(Remote.R_list, CntK))
                End If
            Next CntK
        End If

        ' When a current module is set, its node is selected and the click handler is called
        ' directly as a left click, and then the PC_file entries are added under that node.
        ' Otherwise each child of the root is scrolled into view.
        If Remote.C_module.Text <> "" Then
            N_NOD = frmTreeView.GetFolderNode(Remote.C_module.Text)
            If Not IsNothing(N_NOD) Then
                frmTreeView.SelectedNode = N_NOD
                frmTreeView.TreeView1_NodeMouseClick(Nothing, New System.Windows.Forms.TreeNodeMouseClickEventArgs(N_NOD, Windows.Forms.MouseButtons.Left, 1, 0, 0))
                For CntL = 0 To Remote.PC_file.Items.Count - 1
                    frmTreeView.FileAdd(N_NOD, VB6.GetItemString(Remote.PC_file, CntL))
                Next CntL
                N_NOD.EnsureVisible()
            End If
        Else
            For CntK = 0 To P_NOD.Nodes.Count - 1
                N_NOD = P_NOD.Nodes(CntK)
                N_NOD.EnsureVisible()
            Next CntK
        End If

        frmTreeView.ReDraw()
        frmTreeView.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Filters PC_file by FindData and passes each match to SearchAdd, where Find_FileFolder_N adds
    ''' the same matches as files under the root.
    ''' </summary>
    Sub Find_FileFolder_P(ByRef FindData As String)
        On Error Resume Next
        Dim CntK As Short
        Dim P_NOD As TreeNode

        frmTreeView.Cursor = Cursors.WaitCursor

        P_NOD = frmTreeView.RootAdd("SD Card")
        For CntK = 0 To Remote.PC_file.Items.Count - 1
            If VB6.GetItemString(Remote.PC_file, CntK) Like FindData Then
                frmTreeView.SearchAdd(VB6.GetItemString(Remote.PC_file, CntK))
            End If
        Next CntK

        frmTreeView.ReDraw()
        frmTreeView.Cursor = Cursors.Default
    End Sub
    Sub Find_FileFolder_N(ByRef FindData As String)
        On Error Resume Next
        Dim CntK As Short
        Dim P_NOD As TreeNode

        frmTreeView.Cursor = Cursors.WaitCursor

        P_NOD = frmTreeView.RootAdd("SD Card")
        For CntK = 0 To Remote.PC_file.Items.Count - 1
            If VB6.GetItemString(Remote.PC_file, CntK) Like FindData Then
                frmTreeView.FileAdd(P_NOD, VB6.GetItemString(Remote.PC_file, CntK))
            End If
        Next CntK

        frmTreeView.ReDraw()
        frmTreeView.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Sorts strArray(lngStart..lngEnd) in place without recursion, keeping pending ranges in the
    ''' lngLeft and lngRight stacks, which hold array_size+1 slots. lngCompare is passed to StrComp,
    ''' where 0 compares binary and 1 compares text. Any runtime error, such as a stack index out of
    ''' range, makes the function return False.
    ''' </summary>
    Public Function StrSort_Quick(ByRef strArray() As String, ByVal lngStart As Short, ByVal lngEnd As Short, ByRef array_size As Short, Optional ByVal lngCompare As Integer = 0) As Boolean
        Dim lngCnt1 As Integer
        Dim lngCnt2 As Integer
        Dim lngTop As Integer
        Dim lngLeft() As Short
        Dim lngRight() As Short
        Dim lngRef As Integer
        Dim strRef As String
        Dim strSwap As String
        Dim lngStctStart As Short
        Dim lngStctEnd As Short
        Dim lngStctTop As Short

        '-- エラー時は False を返す
        On Error GoTo ERR_SortQuick

        ReDim lngLeft(array_size)
        ReDim lngRight(array_size)

        lngLeft(0) = lngStart
        lngRight(0) = lngEnd

        lngStctTop = 1

        Do While lngStctTop > 0

            ' Pops one range per pass; a range with fewer than two elements is dropped.
            lngStctTop = lngStctTop - 1
            lngStart = lngLeft(lngStctTop)
            lngEnd = lngRight(lngStctTop)


            If lngStart < lngEnd Then

                '-- テンポラリ変数の初期化 ------
                lngRef = (lngStart + lngEnd) \ 2
                ' The middle element is the pivot, and its slot takes the start element so that
                ' lngStart becomes free. For range 0..4 the pivot is index 2.
                strRef = strArray(lngRef)
                strArray(lngRef) = strArray(lngStart)
                lngTop = lngStart

                ' Moves only elements strictly less than the pivot to the left block ending at
                ' lngTop; equal elements stay on the right.
                For lngCnt1 = lngStart + 1 To lngEnd
                    If StrComp(strArray(lngCnt1), strRef, lngCompare) = -1 Then
                        lngTop = lngTop + 1
                        strSwap = strArray(lngTop)
                        strArray(lngTop) = strArray(lngCnt1)
                        strArray(lngCnt1) = strSwap
                    End If
                Next lngCnt1

                ' Puts the pivot at lngTop, then pushes the left part and then the right part, so
                ' the right part is popped first.
                strArray(lngStart) = strArray(lngTop)
                strArray(lngTop) = strRef

                lngLeft(lngStctTop) = lngStart
                lngRight(lngStctTop) = lngTop - 1
                lngStctTop = lngStctTop + 1

                lngLeft(lngStctTop) = lngTop + 1
                lngRight(lngStctTop) = lngEnd
                lngStctTop = lngStctTop + 1
            End If
        Loop

        '-- 戻り値の設定 --
        StrSort_Quick = True
        Exit Function

ERR_SortQuick:
        StrSort_Quick = False
    End Function
    Sub Sort_Tvw()
        Dim MODE As Short
        Dim FindData As String

        ' Rebuilds the tree with every folder, since "*" matches all, and the current module is
        ' expanded.
        MODE = 0 'standby_mode
        FindData = "*"
        Find_FileFolder_SI(MODE, FindData)


    End Sub
    ''' <summary>
    ''' Mode_Flag 1 adds a folder by name and ignores Parent_Node; any other value adds a file under
    ''' Parent_Node. Errors are ignored.
    ''' </summary>
    Sub Add_TvwNode(ByRef Parent_Node As TreeNode, ByRef Mode_Flag As Short, ByRef filename As String)
        On Error GoTo Err_handle

        If Mode_Flag = 1 Then
            frmTreeView.FolderAdd(filename)

        Else
            frmTreeView.FileAdd(Parent_Node, filename)
        End If

        Exit Sub

Err_handle:
    End Sub
    ''' <summary>
    ''' Returns True only when a reply arrives and it contains no "%".
    ''' </summary>
    Function CM_Format_Cmd(ByRef MODE As Integer, ByRef mode2 As Short) As Boolean
        ' 返値  False→未実行 True→実行
        ' mode2 0:マニュアル   nonzero:自動
        On Error GoTo Exit_CM_Format

        Dim time_flg As Short
        Dim button_value As Short
        Dim result As String
        Dim CNITEM As TreeNode
        Dim RoopCnt As Integer
        Dim Ret_CM_format_Cmd As Boolean

        Ret_CM_format_Cmd = False
        Remote.Cursor = Cursors.WaitCursor
        Remote.Key_onoff(0)
        time_flg = 0
        ' A Reset_ESC result of 0 counts as a timeout, and no command is sent.
        If Remote.Reset_ESC() = 0 Then
            time_flg = 1

        Else
            ' MODE is reduced to 0 or 1. Str puts a space before non-negative numbers, so the text
            ' sent is "UFC 1" or "UFC 0".
            If MODE <> 0 Then MODE = 1
            If mode2 = 0 Then
                result = Remote.Command_Send3("UFC" & Str(MODE) & vbCr & "U" & vbCr & vbCr)
            Else
                result = Remote.Command_Send3("UFA" & vbCr & "U" & vbCr & vbCr)
            End If
            ' An empty reply counts as a timeout. A reply that contains "%" returns False and
            ' shows no message.
            If result = "" Then
                time_flg = 1
            ElseIf InStr(result, "%") = 0 Then

                command_mode = 0
                ' exchange_flg stays True for the whole Comm_Test_Click call, which runs after a
                ' 500 ms wait.
                exchange_flg = True

                Sleep(500)
                Remote.Comm_Test_Click(Nothing, New System.EventArgs())

                exchange_flg = False

                ' Switches to tab index 4 and clicks the new root node so the tree shows the card
                ' contents again.
                Remote.SSTab1.SelectedIndex = 4
                CNITEM = frmTreeView.RootAdd("SD Card")
                frmTreeView.SelectedNode = CNITEM
                frmTreeView.TreeView1_NodeMouseClick(Nothing, New System.Windows.Forms.TreeNodeMouseClickEventArgs(CNITEM, Windows.Forms.MouseButtons.Left, 1, 0, 0))


                Ret_CM_format_Cmd = True
            End If
        End If


        '一番最後の約束を満たしていないところで起きたエラー

        'Command_Send3が戻さない
Exit_CM_Format:
        ' Runtime errors jump here as well, so this cleanup runs on every path. On a timeout the
        ' message goes to command_err when command_mode is above 0, and to a message box
        ' otherwise.
        If time_flg = 1 Then
            If tout_err_msg = "" Then tout_err_msg = "111:AF930 Time Out 01"
            If command_mode > 0 Then
                command_err = tout_err_msg
            Else
                button_value = CShort(MsgBox(tout_err_msg, MsgBoxStyle.Exclamation, "AF930 ERROR"))
            End If
        End If

        Remote.Key_onoff(1)

        ' Resetting command_mode to 0 means later timeouts show a message box unless the caller
        ' sets it again.
        command_mode = 0
        Remote.Cursor = Cursors.Default
        CM_Format_Cmd = Ret_CM_format_Cmd

    End Function
End Module
