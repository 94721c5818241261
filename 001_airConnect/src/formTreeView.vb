' Shows the controller's module folders and files as a one-root tree and turns tree clicks, keys,
' context menus and folder drops into commands run through the shared Remote, FUNC123, File,
' D_File and AF200File forms. Every command handler follows one pattern: it refuses to run while
' command_mode is non-zero or iEDIT is non-zero, sets command_mode to -1 (and often SI_exec_flg)
' while it works, and restores both afterwards. Node kinds are not stored; GetNodeType and
' GetFileType work them out from each node's Name and ImageKey. RootAdd, FolderAdd, SearchAdd and
' FileAdd build those names, and GetMaxNumber picks the next number.
Option Strict Off
Option Explicit On
Friend Class formTreeView
	
    ''' <summary>
    ''' Re-entry guard shared by KeyUp and DoubleClick, so a key or double-click that arrives while
    ''' one of their commands is still running is ignored.
    ''' </summary>
    Public TV_Key_Flg As Boolean
	''' <summary>
	''' Codes returned by GetNodeType and GetFileType; tvNODE_ERROR means there was no node to
	''' classify.
	''' </summary>
	Public Const tvNODE_ERROR As Integer = -1
	Public Const tvNODE_ROOT As Integer = 0
	Public Const tvNODE_FOLDER As Integer = 1
	Public Const tvNODE_FILE As Integer = 2
	Public Const tvNODE_ROOTFILE As Integer = 3
	Public Const tvNODE_SEARCH As Integer = 4
	
	''' <summary>
	''' Passed to NodeClear to remove every child, whatever its kind.
	''' </summary>
	Public Const tvNode_ALL As Integer = 9
	
	''' <summary>
	''' Image keys decide file versus folder: GetNodeType treats any node whose ImageKey is "text"
	''' as a file.
	''' </summary>
	Private Const _C_ROOT_OPEN As String = "impress"
	Private Const _C_ROOT_CLOSE As String = "impress"
	Private Const _C_FOLDER_OPEN As String = "open"
	Private Const _C_FOLDER_CLOSE As String = "close"
	Private Const _C_FILE_OPEN As String = "text"
	Private Const _C_FILE_CLOSE As String = "text"
	''' <summary>
	''' Name prefixes decide where a file sits: GetFileType reads only the first character, so "D"
	''' marks a file inside a folder, while "F" and "R" mark a file under the root.
	''' </summary>
	Private Const _C_ROOT_NAME As String = "R"
	Private Const _C_FOLDER_NAME As String = "D_R1-"
	Private Const _C_FILE_NAME As String = "F_R1-"
	Private Const _C_SEARCH_NAME As String = "R-"
	
    Private Sub cmdAllView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAllView.Click
        Dim lvl As Short
        Dim wstr As String

        ' Level 0 with the pattern "*" asks Find_FileFolder_SI for the whole listing, not a
        ' filtered one.
        lvl = 0 : wstr = "*" : Find_FileFolder_SI(lvl, wstr)
        Label1.Text = "View : All Files and Folders"
    End Sub

    Private Sub cmdFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFind.Click
        ' A fresh formFind is built for each search and kept in frmFind, so other code can reach
        ' the open dialog.
        frmFind = New formFind
        frmFind.ShowDialog()
    End Sub
    Sub frmTreeView_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Ret As Integer
        TV_Key_Flg = False

        ' Both buttons start disabled; other code has to enable them once a tree is loaded.
        cmdFind.Enabled = False
        cmdAllView.Enabled = False


        ' Ret first holds the handle of the window's system menu; RemoveMenu then takes one entry,
        ' -4000, out of it. Its result overwrites Ret and is not checked.
        Ret = GetSystemMenu(Me.Handle.ToInt32, 0)
        Ret = RemoveMenu(Ret, -4000, 0)
        ' Installs the text sorter before any node is added, so every later Add lands in sorted
        ' order.
        Init()
    End Sub
	Private Sub frmTreeView_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		' Only a close started by the user is cancelled. Closes for other reasons, such as the
		' application or Windows shutting down, still go through, so the form is shown and hidden
		' through disp_type instead.
		If UnloadMode = CloseReason.UserClosing Then
			Cancel = True
		End If
		eventArgs.Cancel = Cancel
	End Sub

    Private Sub TreeView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyUp
        On Error Resume Next
        ' TV_Key_Flg is set before the command and cleared after it, so a second KeyUp during the
        ' command exits here.
        If TV_Key_Flg Then Exit Sub
        TV_Key_Flg = True
        ' Select Case
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                ' "R" and "text" are the same values as _C_ROOT_NAME and _C_FILE_OPEN, so Enter
                ' selects only folders: the root and files are skipped.
                If TreeView1.SelectedNode.Name <> "R" Then
                    If TreeView1.SelectedNode.ImageKey <> "text" Then
                        TreeView1.Enabled = False
                        mnuFolder_Select_Click(mnuFolder_Select, New System.EventArgs())
                    End If
                End If
            ' Delete picks its action by node kind: a folder goes to mnuFolder_Delete_Click and a
            ' file to mnuFile_Purge_Click. The root is never deleted.
            Case System.Windows.Forms.Keys.Delete
                If TreeView1.SelectedNode.Name <> "R" Then
                    TreeView1.Enabled = False
                    If TreeView1.SelectedNode.ImageKey <> "text" Then
                        mnuFolder_Delete_Click(mnuFolder_Delete, New System.EventArgs())
                    Else
                        mnuFile_Purge_Click(mnuFile_Purge, New System.EventArgs())
                    End If
                End If
        End Select
        TV_Key_Flg = False
        ' Runs for every key, not only Enter and Delete, so the tree is always re-enabled after a
        ' command that disabled it.
        TreeView1.Enabled = True

    End Sub
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        On Error Resume Next
        If TV_Key_Flg Then Exit Sub
        TV_Key_Flg = True
        ' Only a folder reacts to a double-click; it runs the same Select command as Enter. The
        ' tree is not disabled here.
        Select Case GetNodeType()
            Case tvNODE_FOLDER
                mnuFolder_Select_Click(mnuFolder_Select, New System.EventArgs())

        End Select
        TV_Key_Flg = False

    End Sub

    Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        On Error Resume Next

        Dim node As System.Windows.Forms.TreeNode = e.Node
        ' WinForms does not select a node on right-click, so the clicked node is made current
        ' first. That way GetNodeType and the context menu both see the node under the mouse.
        SelectedNode = node

        Dim nodeType As Integer
        nodeType = GetNodeType()
        ' Swaps the tree's context menu to match the node kind. For tvNODE_ERROR the previous menu
        ' stays attached.
        Select Case nodeType
            Case tvNODE_ROOT
                PopupMenu = mnuRoot
            Case tvNODE_FOLDER
                PopupMenu = mnuFolder
            Case tvNODE_FILE
                PopupMenu = mnuFile
        End Select

        ' While a command runs, only the popup menu is updated; the Remote panels keep their
        ' current state.
        If command_mode <> 0 Then Exit Sub
        If Not Treeview_clk_flag Then
            Treeview_clk_flag = True
            command_mode = -1
            Treeview_clk_flag = False
            command_mode = 0
        End If

        Select Case nodeType
            Case tvNODE_ROOT
                ' Clicking the root enables the bundle panel alone and disables FUNC_2.
                Remote.folder_disp(0, 1, 0, 1, 1, 0)
                Remote.obj_disp(0)
                Remote.bdl_disp(1)
                Remote.prm_disp(0)
                Remote.def_disp(0)
                Remote.FUNC_2.Enabled = False

            Case tvNODE_FOLDER
                Remote.folder_disp(1, 0, 1, 1, 1, 1)

                ' The full set of panels opens only for the folder already shown in
                ' Remote.C_module. If that module's s_mcu text reads "CM UNDEFINED", only def_disp
                ' stays on, and Command10 and FUNC_2 are disabled. Any other folder gets all
                ' panels off.
                If Remote.C_module.Text <> "" And Remote.C_module.Text = node.Text Then
                    If Remote.ByteToMoji(M_ParaChr.s_mcu) = "CM UNDEFINED" Then
                        Remote.obj_disp(0)
                        Remote.bdl_disp(0)
                        Remote.prm_disp(0)

                        Remote.def_disp(1)
                        Remote.Command10.Enabled = False
                        Remote.FUNC_2.Enabled = False
                    Else
                        Remote.obj_disp(1)
                        Remote.bdl_disp(1)
                        Remote.prm_disp(1)
                        Remote.def_disp(1)
                        Remote.FUNC_2.Enabled = True
                    End If
                Else
                    Remote.obj_disp(0)
                    Remote.bdl_disp(0)
                    Remote.prm_disp(0)
                    Remote.def_disp(0)
                    Remote.FUNC_2.Enabled = False
                End If
                ' The clicked folder's text is copied into Remote.M_list whether or not it is the
                ' current module.
                Remote.M_list.Text = node.Text
            ' Files, and the error case, disable every panel but enable the first Command13
            ' button.
            Case Else
                Remote.folder_disp(0, 0, 0, 1, 0, 0)
                Remote.bdl_disp(0)
                Remote.obj_disp(0)
                Remote.prm_disp(0)
                Remote.def_disp(0)
                Remote.Command13(0).Enabled = True
                Remote.FUNC_2.Enabled = False
        End Select
        ' The tooltip shows the node's full path, with the root's text as its first segment.
        ToolTip1.SetToolTip(TreeView1, node.FullPath)
    End Sub

    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        ' A drop is offered as Copy only when no command is running and the data is a list of
        ' dropped paths. Anything else is refused, so DragDrop does not fire for it.
        If command_mode = 0 Then
            If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Dim fileArry() As String
        Dim fileNames As String

        Dim YIM_str As String
        Dim i As Integer
        Dim rc As Boolean

        ' command_mode stays -1 for the whole check pass, and each early exit puts it back to 0.
        If command_mode <> 0 Then Exit Sub
        command_mode = -1

        ' GetData returns Object; Option Strict Off lets it be assigned straight to a String
        ' array.
        fileArry = e.Data.GetData(DataFormats.FileDrop, False)

        '　ドラッグアンドドロップされたものすべてに対して
        For i = 0 To fileArry.Length - 1
            If System.IO.Directory.Exists(fileArry(i).ToString) = False Then '　ファイルがなくなっている場合
                MsgBox("181:File Drop Error.", MsgBoxStyle.Critical, "YIM Drop")
                command_mode = 0
                Exit Sub
            End If
            fileNames = fileArry(i).ToUpper
            YIM_str = get_file_name(fileNames)   ' フォルダー名取り出し

            If Microsoft.VisualBasic.Right(YIM_str, 4) <> ".YIM" Then
                MsgBox("182:Folder Name Error.", MsgBoxStyle.Critical, "YIM Drop")
                command_mode = 0
                Exit Sub
            End If
            rc = check_String_Zenkaku(YIM_str)       'フォルダー名　全角文字チェック
            If rc = True Then
                MsgBox("182:Folder Name Error.", MsgBoxStyle.Critical, "YIM Drop")
                command_mode = 0
                Exit Sub
            End If
        Next

        For i = 0 To fileArry.Length - 1
            ' The original path, not the upper-cased one, is handed to Load_YIM_Button through
            ' YIM_dragdrop_str, with YIM_dragdrop_flg raised for that call only.
            YIM_dragdrop_str = fileArry(i)
            YIM_dragdrop_flg = True
            YIM_dragdrop_pass = False
            ' command_mode is reset to 0 before each load, so Load_YIM_Button runs with the idle
            ' value.
            command_mode = 0
            Remote.Load_YIM_Button()
            YIM_dragdrop_flg = False
            ' Stops at the first folder whose load leaves YIM_dragdrop_pass False; the folders
            ' after it are not loaded.
            If YIM_dragdrop_pass = False Then Exit For
        Next

    End Sub


    ''' <summary>
    ''' One handler serves all four context menus. Mnu_Enable first turns every item back on, then
    ''' items are turned off by node kind, so no item stays disabled from a previous opening.
    ''' </summary>
    Private Sub mnuMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuRoot.Opening, mnuRoot_NI.Opening, mnuFolder.Opening, mnuFile.Opening
        Mnu_Enable()

        Select Case GetNodeType()
            Case tvNODE_ROOT
                ' e_hard is read as a hexadecimal number; anything below &H1270 disables the YIM
                ' items. For example, "1260" gives &H1260 = 4704, which is under 4720, so load and
                ' save are greyed out.
                If Val("&H" & E_ParaChr.e_hard) < &H1270S Then
                    mnuRoot_LoadYIM.Enabled = False
                    mnuRoot_SaveYIM.Enabled = False
                End If
            Case tvNODE_FOLDER
                ' Copy and file-load stay available only on the folder that Remote.C_module
                ' currently names.
                If SelectedNode.Text <> Remote.C_module.Text Then
                    mnuFolder_Copy.Enabled = False
                    mnuFolder_FileLoad.Enabled = False
                End If
                If Val("&H" & E_ParaChr.e_hard) < &H1270S Then
                    mnuFolder_LoadYIM.Enabled = False
                    mnuFolder_SaveYIM.Enabled = False
                End If
        End Select
    End Sub

    Sub mnuFolder_Select_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFolder_Select.Click
        On Error Resume Next
        Dim ans As Microsoft.VisualBasic.MsgBoxResult

        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        ' iEDIT non-zero means edited parameters are still pending, so every command asks the user
        ' to confirm or cancel them first.
        If iEDIT = 0 Then
            Me.Cursor = Cursors.WaitCursor
            Remote.Cursor = Cursors.WaitCursor
            Remote.Key_onoff(0)
            command_mode = -1
            ' command_mode is already -1 while the confirmation box is up, so other handlers
            ' refuse to start during the prompt.
            ans = MsgBox(SelectedNode.Text & vbCrLf & "Select OK?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Select")
            If ans = MsgBoxResult.Ok Then
                SI_exec_flg = True
                ' Drives the existing FUNC123 form without showing it: it fills filename and MODE,
                ' then calls its OK handler directly. So FUNC123 must already exist when this
                ' runs.
                FUNC123.filename.Text = SelectedNode.Text
                FUNC123.MODE.Text = "Select"
                FUNC123.FL_OK_Click(Nothing, New System.EventArgs())
                SI_exec_flg = False
            End If
            ' Busy state, cursors and keys are restored whether the user chose OK or Cancel.
            command_mode = 0
            Me.Cursor = Cursors.Default
            Remote.Cursor = Cursors.Default
            Remote.Key_onoff(1)
            SetFocus()
            Exit Sub
        Else
            MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
            Exit Sub
        End If
    End Sub

    Private Sub mnuFolder_Create_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFolder_Create.Click
        On Error Resume Next
        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then
            command_mode = -1
            SI_exec_flg = True
            ' Create opens a new module-name dialog modally; File_MODE tells it which action to
            ' perform. The busy flags cover the whole time the dialog is open.
            FUNC123 = New formFUNC123
            FUNC123.Text = "Module Name"
            File_MODE = "Create"
            FUNC123.ShowDialog()
            SI_exec_flg = False
            command_mode = 0
            Exit Sub
        Else
            MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
            Exit Sub
        End If
    End Sub

    Sub mnuFolder_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFolder_Delete.Click
        On Error Resume Next
        ' Delete asks for no confirmation here. It reuses the current FUNC123 instance with MODE
        ' "Delete" and the selected folder's text.
        If IsNothing(SelectedNode) Then Exit Sub

        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then
            Me.Cursor = Cursors.WaitCursor
            Remote.Cursor = Cursors.WaitCursor
            Remote.Key_onoff(0)
            command_mode = -1
            SI_exec_flg = True
            FUNC123.filename.Text = SelectedNode.Text
            FUNC123.MODE.Text = "Delete"
            FUNC123.FL_OK_Click(Nothing, New System.EventArgs())
            SI_exec_flg = False
            command_mode = 0
            Me.Cursor = Cursors.Default
            Remote.Cursor = Cursors.Default
            Remote.Key_onoff(1)
            SetFocus()
            Exit Sub
        Else
            MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
            Exit Sub
        End If
    End Sub

    Public Sub mnuFolder_Copy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFolder_Copy.Click
        On Error Resume Next
        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then
            command_mode = -1
            SI_exec_flg = True
            FUNC123 = New formFUNC123
            FUNC123.Text = "Module Name"
            File_MODE = "Copy"
            FUNC123.ShowDialog()
            SI_exec_flg = False
            command_mode = 0
            Exit Sub
        Else
            MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
            Exit Sub
        End If
    End Sub

    Private Sub mnuFolder_FileLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFolder_FileLoad.Click
        On Error Resume Next
        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then

            command_mode = -1
            ' From the folder menu the selected node is a folder, so SI_exec_flg stays False
            ' unless the root is the current node.
            If GetNodeType() = tvNODE_ROOT Then
                SI_exec_flg = True
            End If
            File = New formFile
            File_ACT = "FUNC 43"
            ' The load area on Remote is shown only while the modal file dialog is open.
            Remote.LoadArea_Show()
            File.ShowDialog()
            Remote.LoadArea_Hide()
            SI_exec_flg = False
            command_mode = 0
        Else
            MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
        End If


    End Sub

    Private Sub mnuFolder_LoadYIM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFolder_LoadYIM.Click
        Remote.Load_YIM_Button()
    End Sub

    Private Sub mnuFolder_SaveYIM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFolder_SaveYIM.Click
        Remote.Save_YIM_Button()
    End Sub

    Sub mnuFile_Purge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile_Purge.Click
        On Error Resume Next

        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then
            Me.Cursor = Cursors.WaitCursor
            Remote.Cursor = Cursors.WaitCursor
            Remote.Key_onoff(0)
            ' A file directly under the root (named "F..." or "R...") is purged through a fresh
            ' FUNC123. Every other case, including files inside folders, goes through a fresh
            ' formD_File.
            Select Case GetFileType()
                Case tvNODE_ROOTFILE
                    SI_exec_flg = True
                    FUNC123 = New formFUNC123
                    FUNC123.filename.Text = SelectedNode.Text
                    FUNC123.MODE.Text = "Purge"
                    FUNC123.FL_OK_Click(Nothing, New System.EventArgs())
                    SI_exec_flg = False
                Case Else
                    D_File = New formD_File
                    D_File.F_Label.Text = SelectedNode.Text
                    D_File.D_Purge_Click(Nothing, New System.EventArgs())
            End Select
            ' Replays a left click on the current node so the Remote panels and popup menu are
            ' rebuilt for whatever is selected after the purge. This works only because
            ' command_mode is not raised during the purge.
            TreeView1_NodeMouseClick(TreeView1, New System.Windows.Forms.TreeNodeMouseClickEventArgs(SelectedNode, System.Windows.Forms.MouseButtons.Left, 1, 0, 0))
            Me.Cursor = Cursors.Default
            Remote.Cursor = Cursors.Default
            Remote.Key_onoff(1)
            Exit Sub
        Else
            MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
            Exit Sub
        End If
    End Sub

    Private Sub mnuFile_FileSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile_FileSave.Click
        On Error Resume Next
        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then
            command_mode = -1
            ' The file's parent decides SI mode: only files directly under the root set
            ' SI_exec_flg.
            If GetNodeType(ParentNode) = tvNODE_ROOT Then
                SI_exec_flg = True
            End If

            File_ACT = "FUNC 44"
            AF200File = New formAF200File

            Remote.SaveArea_Show()
            AF200File.ShowDialog()
            Remote.SaveArea_Hide()
            SI_exec_flg = False
            command_mode = 0
            Exit Sub
        Else
            MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Same steps as the folder-menu Create, reached from the root's menu.
    ''' </summary>
    Public Sub mnuRoot_Create_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRoot_Create.Click
        On Error Resume Next
        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then
            command_mode = -1
            SI_exec_flg = True
            FUNC123 = New formFUNC123
            FUNC123.Text = "Module Name"
            File_MODE = "Create"
            FUNC123.ShowDialog()
            SI_exec_flg = False
            command_mode = 0
            Exit Sub
        Else
            MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
            Exit Sub
        End If
    End Sub

    Public Sub mnuRoot_Copy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRoot_Copy.Click
        On Error Resume Next
        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then
            command_mode = -1
            SI_exec_flg = True
            FUNC123 = New formFUNC123
            FUNC123.Text = "Module Name"
            File_MODE = "Copy"
            FUNC123.ShowDialog()
            SI_exec_flg = False
            command_mode = 0
            Exit Sub
        Else
            MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the folder-menu File Load; from the root menu the current node is the root, so
    ''' SI_exec_flg is raised.
    ''' </summary>
    Public Sub mnuRoot_FileLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRoot_FileLoad.Click
        On Error Resume Next

        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then
            command_mode = -1
            If GetNodeType() = tvNODE_ROOT Then
                SI_exec_flg = True
            End If
            File_ACT = "FUNC 43"
            File = New formFile

            Remote.LoadArea_Show()
            File.ShowDialog()
            Remote.LoadArea_Hide()
            SI_exec_flg = False
            command_mode = 0
            Exit Sub
        Else
            MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
            Exit Sub
        End If
    End Sub

    Public Sub mnuRoot_LoadYIM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRoot_LoadYIM.Click
        Remote.Load_YIM_Button()
    End Sub

    Public Sub mnuRoot_SaveYIM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRoot_SaveYIM.Click
        Remote.Save_YIM_Button()
    End Sub

    ''' <summary>
    ''' Same steps as mnuRoot_FileLoad_Click, wired to the mnuRoot_NI menu.
    ''' </summary>
    Public Sub mnuRoot_NI_FileLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRoot_NI_FileLoad.Click
        On Error Resume Next

        If command_mode <> 0 Then
            MsgBox("Other command executing." & vbCrLf & "AF930 is busy.", MsgBoxStyle.Critical, "AF930 ERROR")
            Exit Sub
        End If

        If iEDIT = 0 Then
            command_mode = -1
            If GetNodeType() = tvNODE_ROOT Then
                SI_exec_flg = True
            End If
            File_ACT = "FUNC 43"
            File = New formFile
            Remote.LoadArea_Show()
            File.ShowDialog()
            Remote.LoadArea_Hide()
            SI_exec_flg = False
            command_mode = 0
            Exit Sub
        Else
            MsgBox("Parameters are not set into AF930." & vbCrLf & "Push the ""OK""Button or ""Cancel""Button.", MsgBoxStyle.Question, "Parameter set")
            Exit Sub
        End If
    End Sub


    ' メニューの表示状態設定
    Private Sub Mnu_Enable()
        ' Baseline state: everything is enabled, and mnuMenu_Opening then turns items off for the
        ' current node.
        mnuFolder_Select.Enabled = True
        mnuFolder_Create.Enabled = True
        mnuFolder_Delete.Enabled = True
        mnuFolder_Copy.Enabled = True
        mnuFolder_FileLoad.Enabled = True
        mnuFolder_LoadYIM.Enabled = True
        mnuFolder_SaveYIM.Enabled = True
        mnuFile_Purge.Enabled = True
        mnuFile_FileSave.Enabled = True
        mnuRoot_Create.Enabled = True
        mnuRoot_Copy.Enabled = True
        mnuRoot_FileLoad.Enabled = True
        mnuRoot_LoadYIM.Enabled = True
        mnuRoot_SaveYIM.Enabled = True
        mnuRoot_NI_FileLoad.Enabled = True


    End Sub


    ''' <summary>
    ''' Reads and writes the tree's own selection, so setting it moves the highlight and changes
    ''' what GetNodeType classifies by default.
    ''' </summary>
    Public Property SelectedNode() As System.Windows.Forms.TreeNode
        Get
            Return TreeView1.SelectedNode
        End Get
        Set(ByVal Value As System.Windows.Forms.TreeNode)
            TreeView1.SelectedNode = Value
        End Set
    End Property

    Public ReadOnly Property RootNode() As System.Windows.Forms.TreeNode
        Get
            ' The first top-level node is the root, because RootAdd clears the tree before adding
            ' it. Reading this on an empty tree throws.
            Return TreeView1.Nodes.Item(0)
        End Get
    End Property

    Public ReadOnly Property ParentNode() As System.Windows.Forms.TreeNode
        Get
            ' Nothing when the selected node is the top-level root.
            Return TreeView1.SelectedNode.Parent
        End Get
    End Property

    Public Property PopupMenu() As System.Windows.Forms.ContextMenuStrip
        Get
            Return TreeView1.ContextMenuStrip
        End Get
        Set(ByVal value As System.Windows.Forms.ContextMenuStrip)
            TreeView1.ContextMenuStrip = value
        End Set
    End Property

    Public Property NodeEnabled() As Boolean
        Get
            Return TreeView1.Enabled
        End Get
        Set(ByVal Value As Boolean)
            TreeView1.Enabled = Value
        End Set
    End Property


    Public Sub Init()
        ' Setting a sorter alone does not reorder the nodes; Sorted must also be True so that
        ' later adds are inserted in text order.
        TreeView1.TreeViewNodeSorter = New NodeSorter
        TreeView1.Sorted = True
    End Sub

    Public Sub Clear()
        TreeView1.Nodes.Clear()
    End Sub

    Public Sub NodeClear(ByRef parent As System.Windows.Forms.TreeNode, Optional ByVal type As Integer = tvNode_ALL)
        Dim i As Integer
        Dim node As System.Windows.Forms.TreeNode
        Dim col As System.Windows.Forms.TreeNodeCollection

        ' With tvNode_ALL the whole child list is dropped. Otherwise only direct children of the
        ' given kind are removed, and grandchildren go with their parent.
        If type = tvNode_ALL Then
            parent.Nodes.Clear()
        Else
            col = parent.Nodes
            ' Walks backwards so that removing a node does not shift the indexes of nodes not yet
            ' visited.
            For i = col.Count - 1 To 0 Step -1
                node = col.Item(i)
                If GetNodeType(node) = type Then col.Remove(node)
            Next
        End If
    End Sub

    Public Sub ReDraw()
        ' Sort reapplies NodeSorter to all levels, for nodes whose Text changed after they were
        ' inserted.
        TreeView1.Sort()

        TreeView1.Refresh()
    End Sub

    Public Sub SetFocus()
        TreeView1.Focus()
    End Sub

    ''' <summary>
    ''' The node is taken ByRef, so when the caller passes an unset variable it comes back holding
    ''' SelectedNode. The checks run in order: Name "R" means root, ImageKey "text" means file
    ''' (search nodes included), and everything else is a folder. Only a missing node gives
    ''' tvNODE_ERROR.
    ''' </summary>
    Public Function GetNodeType(Optional ByRef node As System.Windows.Forms.TreeNode = Nothing) As Integer
        Dim rc As Integer

        rc = tvNODE_ERROR
        If IsNothing(node) Then
            node = SelectedNode
        End If
        If IsNothing(node) Then Return rc

        If node.Name = _C_ROOT_NAME Then
            rc = tvNODE_ROOT
        ElseIf node.ImageKey = _C_FILE_OPEN Then
            rc = tvNODE_FILE
        Else
            rc = tvNODE_FOLDER
        End If
        GetNodeType = rc
    End Function

    ''' <summary>
    ''' Splits files by the first letter of Name. For example, "D_R1-2-0" (a file made under folder
    ''' "D_R1-2") gives tvNODE_FILE, while "F_R1-3" and "R-4" give tvNODE_ROOTFILE. Non-files, or a
    ''' file name starting with any other letter, give tvNODE_ERROR.
    ''' </summary>
    Public Function GetFileType(Optional ByRef node As System.Windows.Forms.TreeNode = Nothing) As Integer
        Dim rc As Integer
        Dim name As String

        rc = tvNODE_ERROR

        If IsNothing(node) Then
            node = SelectedNode
        End If

        If GetNodeType(node) = tvNODE_FILE Then
            name = Microsoft.VisualBasic.Left(node.Name, 1)
            If name = Microsoft.VisualBasic.Left(_C_FOLDER_NAME, 1) Then
                rc = tvNODE_FILE
            ElseIf name = Microsoft.VisualBasic.Left(_C_FILE_NAME, 1) Then
                rc = tvNODE_ROOTFILE
            ElseIf name = Microsoft.VisualBasic.Left(_C_SEARCH_NAME, 1) Then
                rc = tvNODE_ROOTFILE
            End If
        End If
        GetFileType = rc
    End Function


    Public Function RootAdd(ByVal text As String) As System.Windows.Forms.TreeNode
        Dim root As System.Windows.Forms.TreeNode = Nothing

        ' Clears the whole tree first, so there is only ever one root and its Name is always "R".
        Clear()
        root = TreeView1.Nodes.Add(_C_ROOT_NAME, text, _C_ROOT_OPEN, _C_ROOT_CLOSE)

        RootAdd = root
    End Function

    Public Function SearchAdd(ByVal text As String) As System.Windows.Forms.TreeNode
        Dim node As System.Windows.Forms.TreeNode = Nothing
        Dim collection As System.Windows.Forms.TreeNodeCollection
        Dim num As Integer

        ' Search results live under the root and share one numbering with root files, because
        ' GetMaxNumber counts every file node there. For example, siblings "F_R1-0" and "R-1" make
        ' the next search node "R-2".
        collection = RootNode.Nodes
        num = GetMaxNumber(collection, tvNODE_FILE)
        node = collection.Add(_C_SEARCH_NAME & Trim(Str(num + 1)), text, _C_FILE_OPEN, _C_FILE_OPEN)

        SearchAdd = node
    End Function

    Public Function FolderAdd(ByVal text As String) As System.Windows.Forms.TreeNode
        Dim node As System.Windows.Forms.TreeNode = Nothing
        Dim collection As System.Windows.Forms.TreeNodeCollection
        Dim num As Integer

        collection = RootNode.Nodes
        ' On an empty root GetMaxNumber returns -1, so the first folder is "D_R1-0". Str puts a
        ' leading space before positive numbers, and Trim removes it.
        num = GetMaxNumber(collection, tvNODE_FOLDER)
        ' A folder is drawn with "close" normally and "open" while selected.
        node = collection.Add(_C_FOLDER_NAME & Trim(Str(num + 1)), text, _C_FOLDER_CLOSE, _C_FOLDER_OPEN)

        FolderAdd = node
    End Function

    Public Function FolderDel(ByVal text As String) As Boolean
        Dim rc As Boolean = False
        Dim child As System.Windows.Forms.TreeNode

        ' Matching is case-insensitive, and only the first matching folder under the root is
        ' removed.
        child = GetFolderNode(text)
        If IsNothing(child) = False Then
            'Remove
            RootNode.Nodes.Remove(child)
            rc = True
        Else
            rc = False
        End If
        FolderDel = rc
    End Function



    Public Function GetFolderNode(ByVal text As String) As System.Windows.Forms.TreeNode
        Dim children As System.Windows.Forms.TreeNodeCollection
        Dim child As System.Windows.Forms.TreeNode = Nothing

        ' Looks only at direct children of the root; files with the same text are skipped.
        If IsNothing(RootNode) Then
            Return (Nothing)
        End If

        children = RootNode.Nodes

        For Each child In children
            If GetNodeType(child) = tvNODE_FOLDER Then
                If UCase(child.Text) = UCase(text) Then
                    GetFolderNode = child
                    Exit Function
                End If
            End If
        Next

        GetFolderNode = Nothing
    End Function


    Public Function FileAdd(ByVal parent As System.Windows.Forms.TreeNode, ByVal text As String) As System.Windows.Forms.TreeNode
        Dim node As System.Windows.Forms.TreeNode = Nothing
        Dim collection As System.Windows.Forms.TreeNodeCollection
        Dim num As Integer
        Dim id As String

        collection = parent.Nodes
        num = GetMaxNumber(collection, tvNODE_FILE)
        ' Root files get the fixed prefix "F_R1-", while folder files extend the folder's Name.
        ' For example, under folder "D_R1-2" with child "D_R1-2-1", the next file is "D_R1-2-2".
        If GetNodeType(parent) = tvNODE_ROOT Then
            id = _C_FILE_NAME
        Else
            id = parent.Name & "-"
        End If
        node = collection.Add(id & Trim(Str(num + 1)), text, _C_FILE_OPEN, _C_FILE_OPEN)

        FileAdd = node
    End Function


    Public Function FileDel(ByVal parent As System.Windows.Forms.TreeNode, ByVal text As String) As Boolean
        Dim rc As Boolean = False
        Dim child As System.Windows.Forms.TreeNode

        child = GetFileNode(parent, text)
        If IsNothing(child) = False Then
            ' Removes the node from its own parent's collection; for a match found by GetFileNode
            ' this is the parent that was passed in.
            child.Parent.Nodes.Remove(child)
            rc = True
        Else
            rc = False
        End If

        Return (rc)
    End Function


    Public Function GetFileNode(ByVal parent As System.Windows.Forms.TreeNode, ByVal text As String) As System.Windows.Forms.TreeNode
        Dim children As System.Windows.Forms.TreeNodeCollection
        Dim child As System.Windows.Forms.TreeNode = Nothing

        If IsNothing(parent) Then
            Return (Nothing)
        End If

        children = parent.Nodes

        ' Searches only the direct children of parent, case-insensitively, and returns the first
        ' match.
        For Each child In children
            If GetNodeType(child) = tvNODE_FILE Then
                If UCase(child.Text) = UCase(text) Then
                    GetFileNode = child
                    Exit Function
                End If
            End If
        Next

        GetFileNode = Nothing
    End Function


    ''' <summary>
    ''' Returns -1 when no node of the kind exists, so callers start numbering at 0. Only the digits
    ''' after the last "-" count, so "D_R1-2-7" yields 7 and "R" is skipped.
    ''' </summary>
    Private Function GetMaxNumber(ByVal nodes As System.Windows.Forms.TreeNodeCollection, ByVal type As Integer) As Integer
        Dim num As Integer
        Dim maxnum As Integer = -1
        Dim name As String
        Dim pos As Integer
        Dim node As System.Windows.Forms.TreeNode

        If IsNothing(nodes) Then
            Return (maxnum)
        End If
        For Each node In nodes
            If GetNodeType(node) = type Then
                name = node.Name
                pos = InStrRev(name, "-")
                If pos > 0 Then
                    num = CInt(Trim(Mid(name, pos + 1)))
                    If num > maxnum Then maxnum = num
                End If
            End If
        Next
        Return (maxnum)
    End Function

    ''' <summary>
    ''' display_type (remote_class11): shows the window in its normal size (flg True) or hides it,
    ''' as an automation start leaves it.
    ''' </summary>
    Public Sub disp_type(ByVal flg As Boolean)
        ' Normal size is restored only when showing; hiding leaves WindowState as it is.
        If flg Then Me.WindowState = FormWindowState.Normal
        Me.Visible = flg
    End Sub

End Class

''' <summary>
''' Revision is a file node: formFUNC123 then deletes the file under the node's parent.
''' </summary>
Friend Enum NodeType
    ''' <summary>
    ''' Has the same value as tvNODE_FILE, so it compares equal to what GetNodeType returns for file
    ''' nodes.
    ''' </summary>
    Revision = formTreeView.tvNODE_FILE
End Enum

''' <summary>
''' Orders tree nodes by their text, as the sorted lists of formRemote do.
''' </summary>
Friend Class NodeSorter
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' String.Compare here is culture-sensitive and case-sensitive, and folders and files are
        ' ordered together by text alone, not grouped by kind.
        Return String.Compare(CType(x, TreeNode).Text, CType(y, TreeNode).Text)
    End Function
End Class
