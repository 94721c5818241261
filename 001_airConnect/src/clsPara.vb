' Defines fixed-width text records on top of clsByte, one class per record layout. Each class
' fills the width table _siz in Init, calls MyBase.Init, and then overwrites some widths. This
' lets a whole-record entry or an indexed element cover space that an array entry has already
' counted. Fields are read and written through GetValue and SetValue using the class's own enum as
' the index. Every constructor calls Init before Clear, and Clone builds a fresh instance and
' passes it this instance's _buf through CopyTo and SetData.
Option Explicit On
Option Strict On

''' <summary>
''' 変換データ
''' </summary>
Public Class _E_ParaAll : Inherits clsByte

    ''' <summary>
    ''' Values index _siz and _pos, and max sizes both arrays. A member added here also needs a
    ''' width in Init, and max must stay above every member.
    ''' </summary>
    Private Enum items
        ''' <summary>パラメータバッファ</summary>
        ParaAll = 0     ' 0
        ''' <summary>パラメータ</summary>
        Para66          ' 1
        Para66_array    ' 2
        ''' <summary>
        ''' ReDim _siz(items.max) gives max + 1 slots, so here indexes 0 through 3 all exist.
        ''' </summary>
        max = 3
    End Enum

    Public Sub New()

        ' Init must come first so the width and position tables are built before the base Clear
        ' runs.
        Init()

        Clear()

    End Sub
    ''' <summary>パラメータバッファ</summary>
    Public Property ParaAll() As String
        Get
            Return GetValue(items.ParaAll)
        End Get
        Set(ByVal value As String)
            SetValue(items.ParaAll, value)
        End Set
    End Property
    ''' <summary>パラメータ</summary>
    Public Property Para66(ByVal index As Integer) As String
        Get
            ' Reads one Para66 element by index. The element width is set to 68 after Init, and
            ' the array area is 1292 wide, so 1292 / 68 gives 19 elements.
            Return GetValue(items.Para66, index)
        End Get
        Set(ByVal value As String)
            SetValue(items.Para66, index, value)
        End Set
    End Property
    ''' <summary>パラメータ</summary>
    Public Property Para66() As String
        Get
            ' Reads the whole parameter array area as one string, using the Para66_array width of
            ' 1292.
            Return GetValue(items.Para66_array)
        End Get
        Set(ByVal value As String)
            SetValue(items.Para66_array, value)
        End Set
    End Property

    '---------------------------------------------------------------------------
    '	複製データを作る
    '---------------------------------------------------------------------------
    Public Function Clone() As _E_ParaAll
        ' Assigning to the function name sets the return value. The new instance has already run
        ' its own Init and Clear before data is copied in.
        Clone = New _E_ParaAll
        ' CopyTo passes this buffer to the new instance's SetData, so the clone receives the
        ' current contents.
        CopyTo(Clone)
    End Function

    Public Overloads Sub Clear()

        MyBase.Clear()

    End Sub

    Public Overloads Sub CopyTo(ByRef obj As _E_ParaAll)
        ' Hands _buf to the target's SetData. The target was built by the same constructor, so
        ' both sides share one width table.
        obj.SetData(_buf)
    End Sub

    Private Sub Init()

        ReDim _siz(items.max), _pos(items.max)
        ' ParaAll and Para66 have zero width while the base Init runs, so only Para66_array counts
        ' toward the 1292 characters.
        _siz(items.ParaAll) = 0
        _siz(items.Para66) = 0
        _siz(items.Para66_array) = 1292
        '----- <最終アイテム処理> -----
        MyBase.Init(items.max)
        ' Widths written after MyBase.Init affect only later GetValue and SetValue calls, not what
        ' Init computed. ParaAll becomes the full 1292-character view and Para66 the 68-character
        ' element.
        _siz(items.ParaAll) = 1292
        _siz(items.Para66) = 68

    End Sub

End Class
''' <summary>
''' 変換データ
''' </summary>
Public Class _E_ParaChr : Inherits clsByte

    ''' <summary>
    ''' The widths given in Init for e_dummy through e_c_module add up to 1600, which matches the
    ''' width later given to ParaAll.
    ''' </summary>
    Private Enum items
        ''' <summary>パラメータバッファ</summary>
        ParaAll = 0     ' 0
        ''' <summary>ダミー</summary>
        e_dummy         ' 1
        ''' <summary>パラメータ保存時ブザーON</summary>
        e_beep          ' 2
        ''' <summary>通信中LED消灯</summary>
        e_com           ' 3
        ''' <summary>バテリーST</summary>
        e_btry          ' 4
        ''' <summary>ダミー</summary>
        e_dummy2        ' 5
        ''' <summary>MACアドレス</summary>
        e_mac           ' 6
        ''' <summary>ポート番号</summary>
        e_port          ' 7
        ''' <summary>IPアドレス</summary>
        e_ip            ' 8
        ''' <summary>ゲートウェイ</summary>
        e_getway        ' 9
        ''' <summary>ダミー</summary>
        e_dummy3        ' 10

        ''' <summary>HardRev</summary>
        e_hard          ' 11
        ''' <summary>SoftRev</summary>
        e_soft          ' 12
        ''' <summary>BATT</summary>
        e_batt          ' 13
        ''' <summary>ダミー</summary>
        e_dummy4        ' 14
        ''' <summary>時刻補正値</summary>
        e_difference_time   ' 15
        ''' <summary>時刻</summary>
        e_system_time       ' 16
        ''' <summary>ダミー</summary>
        e_dummy5            ' 17
        ''' <summary>TYPE</summary>
        e_type              ' 18
        ''' <summary>
        ''' e_c_module is the last field, at 19, and takes 512 of the 1600 characters. max sits one
        ''' past it at 20.
        ''' </summary>
        e_c_module
        max = 20
    End Enum

    Public Sub New()

        ' Init before Clear, as in every class here, so _siz and _pos exist when the base Clear
        ' runs.
        Init()

        Clear()

    End Sub
    ''' <summary>パラメータバッファ</summary>
    Public Property ParaAll() As String
        Get
            Return GetValue(items.ParaAll)
        End Get
        Set(ByVal value As String)
            SetValue(items.ParaAll, value)
        End Set
    End Property

    ''' <summary>ダミー</summary>
    Public Property e_dummy() As String
        Get
            ' Filler fields get accessors like the rest, so every character of the 1600-wide
            ' record can be reached by name.
            Return GetValue(items.e_dummy)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_dummy, value)
        End Set
    End Property
    ''' <summary>パラメータ保存時ブザーON</summary>
    Public Property e_beep() As String
        Get
            Return GetValue(items.e_beep)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_beep, value)
        End Set
    End Property
    ''' <summary>通信中LED消灯</summary>
    Public Property e_com() As String
        Get
            Return GetValue(items.e_com)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_com, value)
        End Set
    End Property
    ''' <summary>バテリーST</summary>
    Public Property e_btry() As String
        Get
            Return GetValue(items.e_btry)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_btry, value)
        End Set
    End Property
    ''' <summary>ダミー</summary>
    Public Property e_dummy2() As String
        Get
            Return GetValue(items.e_dummy2)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_dummy2, value)
        End Set
    End Property

    ''' <summary>MACアドレス</summary>
    Public Property e_mac() As String
        Get
            Return GetValue(items.e_mac)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_mac, value)
        End Set
    End Property
    ''' <summary>ポート番号</summary>
    Public Property e_port() As String
        Get
            Return GetValue(items.e_port)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_port, value)
        End Set
    End Property
    ''' <summary>IPアドレス</summary>
    Public Property e_ip() As String
        Get
            Return GetValue(items.e_ip)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_ip, value)
        End Set
    End Property
    ''' <summary>ゲートウェイ</summary>
    Public Property e_getway() As String
        Get
            Return GetValue(items.e_getway)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_getway, value)
        End Set
    End Property
    ''' <summary>ダミー</summary>
    Public Property e_dummy3() As String
        Get
            Return GetValue(items.e_dummy3)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_dummy3, value)
        End Set
    End Property

    ''' <summary>HardRev</summary>
    Public Property e_hard() As String
        Get
            Return GetValue(items.e_hard)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_hard, value)
        End Set
    End Property

    ''' <summary>SoftRev</summary>
    Public Property e_soft() As String
        Get
            Return GetValue(items.e_soft)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_soft, value)
        End Set
    End Property
    ''' <summary>BATT</summary>
    Public Property e_batt() As String
        Get
            Return GetValue(items.e_batt)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_batt, value)
        End Set
    End Property

    ''' <summary>ダミー</summary>
    Public Property e_dummy4() As String
        Get
            Return GetValue(items.e_dummy4)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_dummy4, value)
        End Set
    End Property
    ''' <summary>時刻補正値</summary>
    Public Property e_difference_time() As String
        Get
            Return GetValue(items.e_difference_time)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_difference_time, value)
        End Set
    End Property
    ''' <summary>時刻</summary>
    Public Property e_system_time() As String
        Get
            Return GetValue(items.e_system_time)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_system_time, value)
        End Set
    End Property
    ''' <summary>ダミー</summary>
    Public Property e_dummy5() As String
        Get
            Return GetValue(items.e_dummy5)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_dummy5, value)
        End Set
    End Property

    ''' <summary>TYPE</summary>
    Public Property e_type() As String
        Get
            Return GetValue(items.e_type)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_type, value)
        End Set
    End Property
    Public Property e_c_module() As String
        Get
            Return GetValue(items.e_c_module)
        End Get
        Set(ByVal value As String)
            SetValue(items.e_c_module, value)
        End Set
    End Property

    '---------------------------------------------------------------------------
    '	複製データを作る
    '---------------------------------------------------------------------------
    Public Function Clone() As _E_ParaChr
        Clone = New _E_ParaChr
        ' Fills the new copy by handing it this _buf through SetData.
        CopyTo(Clone)
    End Function

    Public Overloads Sub Clear()

        MyBase.Clear()

    End Sub

    Public Overloads Sub CopyTo(ByRef obj As _E_ParaChr)
        obj.SetData(_buf)
    End Sub

    Private Sub Init()

        ReDim _siz(items.max), _pos(items.max)
        ' ParaAll is zero while the base Init runs, so it adds nothing alongside the field widths
        ' that follow. Its real width of 1600 is written after Init.
        _siz(items.ParaAll) = 0
        _siz(items.e_dummy) = 64
        _siz(items.e_beep) = 4
        _siz(items.e_com) = 4
        _siz(items.e_btry) = 4
        _siz(items.e_dummy2) = 52
        _siz(items.e_mac) = 12
        _siz(items.e_port) = 4
        _siz(items.e_ip) = 8
        _siz(items.e_getway) = 8
        ' e_dummy3 is the largest filler. The running total before it is 160, and 160 + 864 =
        ' 1024.
        _siz(items.e_dummy3) = 864
        _siz(items.e_hard) = 4
        _siz(items.e_soft) = 4
        _siz(items.e_batt) = 4
        _siz(items.e_dummy4) = 20
        _siz(items.e_difference_time) = 6
        _siz(items.e_system_time) = 12
        _siz(items.e_dummy5) = 12
        _siz(items.e_type) = 2
        ' The running total before e_c_module is 1088, and its 512 brings the record to 1600.
        _siz(items.e_c_module) = 512

        '----- <最終アイテム処理> -----
        MyBase.Init(items.max)
        ' Set after MyBase.Init so ParaAll reads the whole 1600-character record while each other
        ' field keeps the width given above.
        _siz(items.ParaAll) = 1600

    End Sub

End Class
''' <summary>
''' 変換データ
''' </summary>
Public Class _S_Para1K : Inherits clsByte

    ''' <summary>
    ''' A single-field layout: ParaBuf is 68 wide, the same width as one Para66 element in the other
    ''' classes.
    ''' </summary>
    Private Enum items
        ''' <summary>パラメータバッファ</summary>
        ParaBuf = 0     ' 0
        max = 1
    End Enum

    Public Sub New()

        Init()

        Clear()

    End Sub
    ''' <summary>パラメータバッファ</summary>
    Public Property ParaBuf() As String
        Get
            Return GetValue(items.ParaBuf)
        End Get
        Set(ByVal value As String)
            SetValue(items.ParaBuf, value)
        End Set
    End Property

    '---------------------------------------------------------------------------
    '	複製データを作る
    '---------------------------------------------------------------------------
    Public Function Clone() As _S_Para1K
        ' Same pattern as the other Clone methods: a new instance, then this buffer copied in
        ' through CopyTo.
        Clone = New _S_Para1K
        CopyTo(Clone)
    End Function

    Public Overloads Sub Clear()

        MyBase.Clear()

    End Sub

    Public Overloads Sub CopyTo(ByRef obj As _S_Para1K)
        obj.SetData(_buf)
    End Sub

    Private Sub Init()

        ReDim _siz(items.max), _pos(items.max)
        ' ParaBuf keeps its width through Init and is not changed afterwards, unlike the ParaAll
        ' entries in the other classes.
        _siz(items.ParaBuf) = 68

        '----- <最終アイテム処理> -----
        MyBase.Init(items.max)
    End Sub

End Class
''' <summary>
''' 変換データ
''' </summary>
Public Class _S_ParaAll : Inherits clsByte

    ''' <summary>
    ''' Para66_array is 2176 wide (32 elements of 68) and file11_array is 1664 wide (128 elements of
    ''' 13). Together with the 256-wide dummy they add to 4096, the ParaAll width.
    ''' </summary>
    Private Enum items
        ''' <summary>パラメータバッファ</summary>
        ParaAll = 0     ' 0
        ''' <summary>パラメータ</summary>
        Para66          ' 1
        Para66_array    ' 2
        ''' <summary>ファイル</summary>
        file11          ' 3
        file11_array    ' 4

        dummy           ' 5
        max = 6
    End Enum

    Public Sub New()

        Init()

        Clear()

    End Sub
    ''' <summary>パラメータバッファ</summary>
    Public Property ParaAll() As String
        Get
            Return GetValue(items.ParaAll)
        End Get
        Set(ByVal value As String)
            SetValue(items.ParaAll, value)
        End Set
    End Property
    ''' <summary>パラメータ</summary>
    Public Property Para66(ByVal index As Integer) As String
        Get
            ' Reads one Para66 element, 68 wide after Init. The 2176-wide array area holds 32 of
            ' them.
            Return GetValue(items.Para66, index)
        End Get
        Set(ByVal value As String)
            SetValue(items.Para66, index, value)
        End Set
    End Property
    ''' <summary>パラメータ</summary>
    Public Property Para66() As String
        Get
            Return GetValue(items.Para66_array)
        End Get
        Set(ByVal value As String)
            SetValue(items.Para66_array, value)
        End Set
    End Property

    ''' <summary>ファイル</summary>
    Public Property file11(ByVal index As Integer) As String
        Get
            ' Reads one file11 element. Its width is 13 after Init, so the 1664-wide area holds
            ' 128 of them.
            Return GetValue(items.file11, index)
        End Get
        Set(ByVal value As String)
            SetValue(items.file11, index, value)
        End Set
    End Property
    ''' <summary>ファイル</summary>
    Public Property file11() As String
        Get
            ' Returns the whole file11 area as one 1664-character string.
            Return GetValue(items.file11_array)
        End Get
        Set(ByVal value As String)
            SetValue(items.file11_array, value)
        End Set
    End Property
    '---------------------------------------------------------------------------
    '	複製データを作る
    '---------------------------------------------------------------------------
    Public Function Clone() As _S_ParaAll
        Clone = New _S_ParaAll
        CopyTo(Clone)
    End Function

    Public Overloads Sub Clear()

        MyBase.Clear()

    End Sub

    Public Overloads Sub CopyTo(ByRef obj As _S_ParaAll)
        ' Passes _buf to the target's SetData, and the target shares this class's layout.
        obj.SetData(_buf)
    End Sub

    Private Sub Init()

        ReDim _siz(items.max), _pos(items.max)
        _siz(items.ParaAll) = 0
        _siz(items.Para66) = 0
        ' During the base Init only the two _array entries and dummy carry width: 2176 + 1664 +
        ' 256 = 4096.
        _siz(items.Para66_array) = 2176
        _siz(items.file11) = 0
        _siz(items.file11_array) = 1664
        _siz(items.dummy) = 256


        '----- <最終アイテム処理> -----
        MyBase.Init(items.max)
        ' After Init, ParaAll widens to the full 4096, and the two indexed entries take their
        ' element widths of 68 and 13.
        _siz(items.ParaAll) = 4096
        _siz(items.Para66) = 68
        _siz(items.file11) = 13
    End Sub

End Class
''' <summary>
''' 変換データ
''' </summary>
Public Class _S_ParaAll_2 : Inherits clsByte

    ''' <summary>
    ''' Para66_2_array is 2176 wide (32 elements of 68) and dummy is 896. The record totals 3072,
    ''' the width later given to ParaAll_2.
    ''' </summary>
    Private Enum items
        ''' <summary>パラメータバッファ</summary>
        ParaAll_2 = 0     ' 0
        ''' <summary>パラメータ</summary>
        Para66_2          ' 1
        Para66_2_array    ' 2
        dummy             ' 3
        max = 4
    End Enum

    Public Sub New()

        Init()

        Clear()

    End Sub
    ''' <summary>パラメータバッファ</summary>
    Public Property ParaAll_2() As String
        Get
            Return GetValue(items.ParaAll_2)
        End Get
        Set(ByVal value As String)
            SetValue(items.ParaAll_2, value)
        End Set
    End Property
    ''' <summary>パラメータ</summary>
    Public Property Para66_2(ByVal index As Integer) As String
        Get
            ' Reads one Para66_2 element. It is 68 wide after Init, giving 32 elements across the
            ' 2176-wide area.
            Return GetValue(items.Para66_2, index)
        End Get
        Set(ByVal value As String)
            SetValue(items.Para66_2, index, value)
        End Set
    End Property
    ''' <summary>パラメータ</summary>
    Public Property Para66_2() As String
        Get
            ' Returns the whole Para66_2 area as one 2176-character string.
            Return GetValue(items.Para66_2_array)
        End Get
        Set(ByVal value As String)
            SetValue(items.Para66_2_array, value)
        End Set
    End Property
    '---------------------------------------------------------------------------
    '	複製データを作る
    '---------------------------------------------------------------------------
    Public Function Clone() As _S_ParaAll_2
        Clone = New _S_ParaAll_2
        ' The clone receives this buffer through CopyTo and SetData after its own constructor has
        ' built the layout.
        CopyTo(Clone)
    End Function

    Public Overloads Sub Clear()

        MyBase.Clear()

    End Sub

    Public Overloads Sub CopyTo(ByRef obj As _S_ParaAll_2)
        obj.SetData(_buf)
    End Sub

    Private Sub Init()

        ReDim _siz(items.max), _pos(items.max)
        _siz(items.ParaAll_2) = 0
        _siz(items.Para66_2) = 0
        ' During Init only Para66_2_array and dummy have width: 2176 + 896 = 3072.
        _siz(items.Para66_2_array) = 2176
        _siz(items.dummy) = 896
        '----- <最終アイテム処理> -----
        MyBase.Init(items.max)
        ' Written after MyBase.Init so ParaAll_2 spans all 3072 characters and Para66_2 reads 68
        ' characters per index.
        _siz(items.ParaAll_2) = 3072
        _siz(items.Para66_2) = 68
    End Sub

End Class
