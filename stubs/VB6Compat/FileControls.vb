' Stands in for the VB6 compatibility library's drive, folder and file list boxes
' (Microsoft.VisualBasic.Compatibility.VB6), written from the callers. They show the real file system.
' On Linux there is one drive, the root "/". Paths may come Windows-style: "\" is read as "/", a
' leading drive letter ("C:") is dropped, and a path given as a drive alone means the current folder.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Friend Module PathText
        Function Norm(ByVal p As String) As String
            If p Is Nothing Then p = ""
            p = p.Replace("\"c, "/"c)
            If p.Length >= 2 AndAlso p(1) = ":"c AndAlso Char.IsLetter(p(0)) Then p = p.Substring(2)
            If p = "" Then p = "."
            p = System.IO.Path.GetFullPath(p)
            If p.Length > 1 Then p = p.TrimEnd("/"c)
            Return p
        End Function

        Function Hidden(ByVal fullName As String) As Boolean
            Return System.IO.Path.GetFileName(fullName).StartsWith(".")
        End Function
    End Module

    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            Items.Add("/")
            SelectedIndex = 0
        End Sub

        ' Set with a drive or a full path: the drive part of any path here is "/".
        Public Property Drive() As String
            Get
                Return GetItemText(SelectedItem)
            End Get
            Set(ByVal value As String)
                SelectedIndex = 0
            End Set
        End Property
    End Class

    Public Class DirListBox
        Inherits ListBox
        Public Event Change As EventHandler

        Private dirPath As String
        Private ReadOnly dirs As New List(Of String)

        Public Sub New()
            Fill(Norm("."))
        End Sub

        ' A folder that does not exist throws. Change fires whenever the path changes, by code or by a
        ' double-click on a folder.
        Public Property Path() As String
            Get
                Return dirPath
            End Get
            Set(ByVal value As String)
                Dim p As String = Norm(value)
                If Not Directory.Exists(p) Then Throw New DirectoryNotFoundException(value)
                Dim changed As Boolean = (p <> dirPath)
                Fill(p)
                If changed Then RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        ' Lists the root and each folder down to p, then p's subfolders, indented by depth; p is selected.
        Private Sub Fill(ByVal p As String)
            Dim subs As New List(Of String)(Directory.GetDirectories(p))
            subs.RemoveAll(AddressOf Hidden)
            subs.Sort(StringComparer.OrdinalIgnoreCase)
            dirPath = p
            dirs.Clear()
            Do While p IsNot Nothing
                dirs.Insert(0, p)
                p = System.IO.Path.GetDirectoryName(p)
            Loop
            Dim depth As Integer = dirs.Count
            dirs.AddRange(subs)
            BeginUpdate()
            Items.Clear()
            For i As Integer = 0 To dirs.Count - 1
                Items.Add(New String(" "c, 2 * Math.Min(i, depth)) & If(i = 0, dirs(i), System.IO.Path.GetFileName(dirs(i))))
            Next
            EndUpdate()
            SelectedIndex = depth - 1
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedIndex < 0 Then Return
            Try
                Path = dirs(SelectedIndex)
            Catch ex As UnauthorizedAccessException
                ' A folder that cannot be read stays closed.
            End Try
        End Sub
    End Class

    Public Class FileListBox
        Inherits ListBox

        Private filePath As String = Norm(".")
        Private filePattern As String = "*.*"

        Public Sub New()
            Fill(filePath)
        End Sub

        ' A folder that does not exist throws.
        Public Property Path() As String
            Get
                Return filePath
            End Get
            Set(ByVal value As String)
                Dim p As String = Norm(value)
                If Not Directory.Exists(p) Then Throw New DirectoryNotFoundException(value)
                Fill(p)
            End Set
        End Property

        ' One or more wildcards separated by ";" (e.g. "*.APD;*.LGF"), matched regardless of case.
        Public Property Pattern() As String
            Get
                Return filePattern
            End Get
            Set(ByVal value As String)
                filePattern = value
                Fill(filePath)
            End Set
        End Property

        ' The selected file's name, or "" when none is selected.
        Public ReadOnly Property FileName() As String
            Get
                If SelectedIndex < 0 Then Return ""
                Return GetItemText(Items(SelectedIndex))
            End Get
        End Property

        Private Sub Fill(ByVal p As String)
            Dim masks As New List(Of Regex)
            For Each m As String In (filePattern & "").Split(";"c)
                m = m.Trim()
                If m = "*.*" Then m = "*"
                masks.Add(New Regex("^" & Regex.Escape(m).Replace("\*", ".*").Replace("\?", ".") & "$", RegexOptions.IgnoreCase))
            Next
            Dim names As New List(Of String)
            Dim files As String() = Directory.GetFiles(p)
            filePath = p
            For Each f As String In files
                Dim n As String = System.IO.Path.GetFileName(f)
                If Not Hidden(n) AndAlso masks.Exists(Function(r) r.IsMatch(n)) Then names.Add(n)
            Next
            names.Sort(StringComparer.OrdinalIgnoreCase)
            BeginUpdate()
            Items.Clear()
            Items.AddRange(names.ToArray())
            EndUpdate()
        End Sub
    End Class

End Namespace
