' Stands in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6), which is not
' available here: control arrays, FixedLengthString and the Support functions, written from the callers.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        ' An index outside the list (such as SelectedIndex -1) gives "".
        Public Function GetItemString(ByVal Ctl As ListBox, ByVal Index As Integer) As String
            If Index < 0 OrElse Index >= Ctl.Items.Count Then Return ""
            Return Ctl.GetItemText(Ctl.Items(Index))
        End Function

        Public Function GetItemString(ByVal Ctl As ComboBox, ByVal Index As Integer) As String
            If Index < 0 OrElse Index >= Ctl.Items.Count Then Return ""
            Return Ctl.GetItemText(Ctl.Items(Index))
        End Function

        Public Sub SetItemString(ByVal Ctl As ComboBox, ByVal Index As Integer, ByVal Item As String)
            Ctl.Items(Index) = Item
        End Sub

        ' The forms are laid out at 96 dpi: 15 twips to a pixel.
        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            ' The library divides by the display's actual twips per pixel, but this stub always
            ' uses 15 whatever the dpi: at 120 dpi, 1800 twips give 120 pixels here instead of
            ' 150.
            Return Y / 15
        End Function

        Public Function ToPixelsUserY(ByVal Y As Double, ByVal ScaleTop As Double, ByVal ScaleHeight As Double, ByVal OriginalHeightInPixels As Integer) As Double
            Return (Y - ScaleTop) * OriginalHeightInPixels / ScaleHeight
        End Function

        ' Dates: yyyy, dd, hh (24-hour), nn or mm after hh = minutes, other mm = month, ss, \x = literal x.
        ' Numbers: 0 and . as usual; a "*" is dropped.
        Public Function Format(ByVal Expression As Object, ByVal Style As String) As String
            If TypeOf Expression Is Date Then
                Dim sb As New StringBuilder
                Dim afterHour As Boolean = False
                Dim i As Integer = 0
                Do While i < Style.Length
                    Dim c As Char = Style(i)
                    Dim j As Integer = i + 1
                    If c = "\"c Then
                        j = Math.Min(i + 2, Style.Length)
                        sb.Append(Style, i, j - i)
                    Else
                        Do While j < Style.Length AndAlso Char.ToLower(Style(j)) = Char.ToLower(c)
                            j += 1
                        Loop
                        Select Case Char.ToLower(c)
                            Case "h"c : sb.Append("H"c, j - i) : afterHour = True
                            Case "n"c : sb.Append("m"c, j - i) : afterHour = False
                            Case "m"c : sb.Append(If(afterHour, "m"c, "M"c), j - i) : afterHour = False
                            Case "y"c, "d"c, "s"c : sb.Append(c, j - i) : afterHour = False
                            Case Else : sb.Append(Style, i, j - i)
                        End Select
                    End If
                    i = j
                Loop
                Return CDate(Expression).ToString(sb.ToString(), CultureInfo.InvariantCulture)
            ElseIf IsNumeric(Expression) Then
                Return CDbl(Expression).ToString(Style.Replace("*", ""), CultureInfo.InvariantCulture)
            End If
            ' A value that is neither a date nor numeric comes back from CStr with Style ignored,
            ' whereas VB6-style Format applies string placeholders such as @ and >.
            Return CStr(Expression)
        End Function

    End Module

    Public Class FixedLengthString
        Private ReadOnly size As Integer
        Private text As String

        Public Sub New(ByVal MaxChars As Integer)
            size = MaxChars
            text = New String(" "c, size)
        End Sub

        ' Pads with spaces or cuts to the fixed length.
        Public Property Value() As String
            Get
                Return text
            End Get
            Set(ByVal v As String)
                If v Is Nothing Then v = ""
                text = If(v.Length >= size, v.Substring(0, size), v.PadRight(size))
            End Set
        End Property
    End Class

    ' Control arrays: the designer names each control's index with SetIndex; the array raises the
    ' controls' events with sender = the control, and GetIndex gives the index back.
    Public MustInherit Class ControlArray(Of T As Control)
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly controls As New Dictionary(Of Short, T)

        Protected Sub New(ByVal Container As IContainer)
            If Container IsNot Nothing Then Container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            controls(Index) = o
            Hook(o)
        End Sub

        Public Function GetIndex(ByVal o As T) As Short
            For Each kv As KeyValuePair(Of Short, T) In controls
                If kv.Value Is o Then Return kv.Key
            Next
            Return -1
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return controls(Index)
            End Get
        End Property

        Protected Overridable Sub Hook(ByVal o As T)
        End Sub
    End Class

    Public Class ButtonArray
        Inherits ControlArray(Of Button)
        Public Event Click As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub Hook(ByVal o As Button)
            AddHandler o.Click, Sub(s, e) RaiseEvent Click(s, e)
        End Sub
    End Class

    Public Class RadioButtonArray
        Inherits ControlArray(Of RadioButton)
        Public Event CheckedChanged As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub Hook(ByVal o As RadioButton)
            AddHandler o.CheckedChanged, Sub(s, e) RaiseEvent CheckedChanged(s, e)
        End Sub
    End Class

    ''' <summary>
    ''' No events are passed on here, unlike the library's LabelArray, which raises its labels'
    ''' events such as Click.
    ''' </summary>
    Public Class LabelArray
        Inherits ControlArray(Of Label)

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class TextBoxArray
        Inherits ControlArray(Of TextBox)
        Public Event TextChanged As EventHandler
        Public Event KeyPress As KeyPressEventHandler
        Public Event Leave As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub Hook(ByVal o As TextBox)
            AddHandler o.TextChanged, Sub(s, e) RaiseEvent TextChanged(s, e)
            AddHandler o.KeyPress, Sub(s, e) RaiseEvent KeyPress(s, e)
            AddHandler o.Leave, Sub(s, e) RaiseEvent Leave(s, e)
        End Sub
    End Class

End Namespace
