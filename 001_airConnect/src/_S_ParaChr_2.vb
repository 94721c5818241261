''' <summary>
''' Wraps a second parameter record over clsByte with the same pattern: named String properties call
''' the base GetValue and SetValue with a private items value that indexes the _siz and _pos tables
''' filled in Init. The six field sizes (520, 504, 128, 8, 8, 880) sum to &amp;H800, the size
''' Moto1K_2 receives after MyBase.Init. Clone and CopyTo copy the record through SetData.
''' </summary>
Public Class _S_ParaChr_2
    Inherits clsByte

    Public Sub New()
        Init()
        Clear()
    End Sub

    ''' <summary>
    ''' Moto1K_2 has size 0 while MyBase.Init runs, then &amp;H800, the total of the other six
    ''' fields.
    ''' </summary>
    Public Property Moto1K_2() As String
        Get
            Return GetValue(items.Moto1K_2)
        End Get
        Set(ByVal Value As String)
            SetValue(items.Moto1K_2, Value)
        End Set
    End Property

    Public Property s_current_file2() As String
        Get
            Return GetValue(items.s_current_file2)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_current_file2, Value)
        End Set
    End Property
    Public Property s_reserve() As String
        Get
            Return GetValue(items.s_reserve)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_reserve, Value)
        End Set
    End Property

    Public Property s_tgt_define3() As String
        Get
            Return GetValue(items.s_tgt_define3)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_define3, Value)
        End Set
    End Property
    Public Property s_ram_disk_first() As String
        Get
            Return GetValue(items.s_ram_disk_first)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_ram_disk_first, Value)
        End Set
    End Property
    Public Property s_ram_disk_size() As String
        Get
            Return GetValue(items.s_ram_disk_size)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_ram_disk_size, Value)
        End Set
    End Property
    Public Property s_reserve2() As String
        Get
            Return GetValue(items.s_reserve2)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_reserve2, Value)
        End Set
    End Property

    ''' <summary>
    ''' The new instance gets its layout from its own constructor; only the buffer comes over.
    ''' </summary>
    Public Function Clone() As _S_ParaChr_2
        Dim newP As New _S_ParaChr_2()
        Me.CopyTo(newP)
        Return newP
    End Function
    Public Shadows Sub Clear()
        MyBase.Clear()
    End Sub

    Public Sub CopyTo(ByRef obj As _S_ParaChr_2)
        obj.SetData(Me._buf)
    End Sub

    Private Sub Init()
        ReDim _siz(items.max), _pos(items.max)

        _siz(items.Moto1K_2) = 0
        _siz(items.s_current_file2) = 520
        _siz(items.s_reserve) = 504
        _siz(items.s_tgt_define3) = 128
        _siz(items.s_ram_disk_first) = 8
        _siz(items.s_ram_disk_size) = 8
        ' s_reserve2 at 880 makes the sizes add to exactly 2048, so resizing another field needs a
        ' matching change here.
        _siz(items.s_reserve2) = 880

        MyBase.Init(items.max)
        _siz(items.Moto1K_2) = &H800

    End Sub
    Private Enum items
        Moto1K_2
        s_current_file2
        s_reserve

        s_tgt_define3
        s_ram_disk_first
        s_ram_disk_size
        s_reserve2

        max
    End Enum

End Class
