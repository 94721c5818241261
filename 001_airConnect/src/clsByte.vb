''' <summary>
''' Holds a fixed-layout byte record whose fields are Shift_JIS strings. _siz gives each field's
''' width, and Init turns those widths into start offsets in _pos and a zeroed buffer of the total
''' length. SetValue and GetValue address a field by its number and an optional Index, which picks a
''' repeated slot of the same width after the field's start. Writes truncate or zero-pad to the
''' field width. Data, Item and SetData expose the raw bytes.
''' </summary>
Public Class clsByte
    Protected _siz() As Integer
    Protected _pos() As Integer
    Protected _buf() As Byte
    Protected _max As Integer = 0

    Default Public ReadOnly Property Item(ByVal index As Integer) As Byte
        Get
            Return _buf(index)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _max
        End Get
    End Property

    ''' <summary>
    ''' MemberwiseClone leaves the copy sharing the _siz and _pos arrays, so only _buf is
    ''' duplicated.
    ''' </summary>
    Public Function Clone() As clsByte
        Dim obj As clsByte = CType(Me.MemberwiseClone(), clsByte)
        obj._buf = CType(_buf.Clone(), Byte())
        Return obj
    End Function

    Public Sub Clear()
        For i As Integer = 0 To _max - 1
            _buf(i) = 0
        Next i
    End Sub

    ''' <summary>
    ''' The target keeps its own length: this buffer is truncated or zero-padded to fit it.
    ''' </summary>
    Public Sub CopyTo(ByRef obj As clsByte)
        obj.SetData(_buf)
    End Sub

    Public ReadOnly Property Data() As Byte()
        Get
            Return _buf
        End Get
    End Property

    ''' <summary>
    ''' Copies bytes from the start and zero-fills the rest; with _max 14, a 20-byte array copies 14
    ''' bytes, and a 5-byte array copies 5 bytes and then 9 zeros.
    ''' </summary>
    Public Sub SetData(ByRef dat() As Byte)
        Dim sptr, i, dlen, len As Integer
        sptr = 0
        len = _max
        dlen = dat.Count
        If dlen > len Then
            dlen = len
        End If
        For i = 0 To dlen - 1
            _buf(sptr) = dat(i)
            sptr = sptr + 1
        Next i
        For i = dlen To len - 1
            _buf(sptr) = &H0
            sptr = sptr + 1
        Next i
    End Sub

    ''' <summary>
    ''' _siz and _pos must hold at least max entries. For example, _siz {4,2,8} gives _pos {0,4,6}
    ''' and a 14-byte buffer.
    ''' </summary>
    Protected Sub Init(ByVal max As Integer)
        Dim i As Integer
        Dim spos As Integer = 0
        For i = 0 To max - 1
            _pos(i) = spos
            spos = spos + _siz(i)
        Next i
        _max = spos
        ReDim _buf(_max - 1)
        Clear()
    End Sub

    Protected Function GetValue(ByVal No As Integer) As String
        Dim str As String
        str = GetValue(No, 0)
        Return str
    End Function

    Protected Function GetValue(ByVal No As Integer, ByVal Index As Integer) As String
        Dim spos, slen As Integer
        Dim str As String

        spos = _pos(No)
        slen = _siz(No)
        ' Field at offset 6 with width 8 and Index 2 starts at byte 22, which must still lie
        ' inside _buf.
        spos = spos + slen * Index
        ' Zero padding is decoded too, so the string has trailing NUL characters up to the full
        ' field width.
        str = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(_buf, spos, slen)
        Return str
    End Function

    Protected Sub SetValue(ByVal No As Integer, ByVal Value As String)
        Call SetValue(No, 0, Value)
    End Sub

    Protected Sub SetValue(ByVal No As Integer, ByVal Index As Integer, ByVal Value As String)
        Dim str() As Byte
        Dim sptr, i2, len, vlen As Integer
        str = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(Value)
        sptr = _pos(No)
        len = _siz(No)
        sptr = sptr + len * Index
        vlen = str.Count
        If vlen > len Then
            vlen = len
        End If
        For i2 = 0 To vlen - 1
            _buf(sptr) = str(i2)
            sptr = sptr + 1
        Next i2
        For i2 = vlen To len - 1
            _buf(sptr) = &H0
            sptr = sptr + 1
        Next i2
    End Sub
End Class
