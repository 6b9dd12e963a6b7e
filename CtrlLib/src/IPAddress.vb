Imports System.ComponentModel

''' <summary>
''' Holds four DataLabel controls, one per octet, and exposes their values through an indexed
''' property, four per-octet properties and a dotted-string property that all read and write the
''' same controls.
''' </summary>
Public Class IPAddress

    ''' <summary>
    ''' InitializeControlArray runs after InitializeComponent so that IP0 to IP3 are set before they
    ''' are copied into the array.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitializeControlArray()
    End Sub
    ''' <summary>
    ''' Four elements, index 0 to 3, in dotted-string order.
    ''' </summary>
    Private _IP(3) As DataLabel
    ''' <summary>
    ''' Maps array position to control so the properties below can index or loop by octet number,
    ''' e.g. _Data(2) reaches IP2.
    ''' </summary>
    Private Sub InitializeControlArray()
        _IP(0) = IP0
        _IP(1) = IP1
        _IP(2) = IP2
        _IP(3) = IP3
    End Sub

    <Description("Index(0～3)指定でIPAddressを示します。")> _
    Public Property _Data(ByVal Index As Integer) As Integer
        Get
            ' An index outside 0 to 3 reads or writes the first octet instead of throwing.
            If Index < 0 OrElse _IP.Length <= Index Then
                Return _IP(0)._Data.Value
            Else
                Return _IP(Index)._Data.Value
            End If
        End Get
        Set(ByVal value As Integer)
            If Index < 0 OrElse _IP.Length <= Index Then
                ' And 255 wraps rather than clamps: 256 becomes 0 and 300 becomes 44.
                _IP(0)._Data.Value = (value And 255)
            Else
                _IP(Index)._Data.Value = (value And 255)
            End If
        End Set
    End Property

    ''' <summary>
    ''' DefaultValue only tells the designer which value needs no serializing; it does not assign
    ''' 192 to the control.
    ''' </summary>
    <Description("IPAddress[1/4]を示します。"), DefaultValue(192)> _
    Public Property _Data0() As Integer
        Get
            Return _IP(0)._Data.Value
        End Get
        Set(ByVal value As Integer)
            ' Each per-octet setter masks with And 255 like the indexed setter, so -1 becomes 255.
            _IP(0)._Data.Value = (value And 255)
        End Set
    End Property

    <Description("IPAddress[2/4]を示します。"), DefaultValue(168)> _
    Public Property _Data1() As Integer
        Get
            Return _IP(1)._Data.Value
        End Get
        Set(ByVal value As Integer)
            _IP(1)._Data.Value = (value And 255)
        End Set
    End Property

    <Description("IPAddress[3/4]を示します。"), DefaultValue(1)> _
    Public Property _Data2() As Integer
        Get
            Return _IP(2)._Data.Value
        End Get
        Set(ByVal value As Integer)
            _IP(2)._Data.Value = (value And 255)
        End Set
    End Property

    <Description("IPAddress[4/4]を示します。"), DefaultValue(1)> _
    Public Property _Data3() As Integer
        Get
            Return _IP(3)._Data.Value
        End Get
        Set(ByVal value As Integer)
            _IP(3)._Data.Value = (value And 255)
        End Set
    End Property

    <Description("IPAddress[xxx.xxx.xxx.xxx形式]を示します。"), DefaultValue("192.168.1.1")> _
    Public Property _Data() As String
        Get
            Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder(64)
            Dim cnt As Integer
            For cnt = 0 To _IP.Length - 1
                If 0 < cnt Then
                    sb.Append(".")
                End If
                sb.Append(_IP(cnt)._Data.Value.ToString())
            Next
            Return sb.ToString()
        End Get
        Set(ByVal value As String)
            Try
                Dim arr As String() = value.Split(".".ToCharArray())
                Dim cnt As Integer
                Dim iPart As Integer
                Dim parts(_IP.Length - 1) As Integer
                For cnt = 0 To _IP.Length - 1
                    ' A missing or non-numeric part throws before any octet is changed.
                    parts(cnt) = Integer.Parse(arr(cnt))
                Next
                For cnt = 0 To _IP.Length - 1
                    iPart = parts(cnt)
                    If (0 <= iPart) AndAlso (iPart <= 255) Then
                        _IP(cnt)._Data.Value = iPart
                    End If
                Next
            Catch ex As Exception
                ' Errors, including a Nothing value, are only written to the console.
                System.Console.WriteLine(ex.ToString())
            End Try
        End Set
    End Property

End Class
