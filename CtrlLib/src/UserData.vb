' Holds four integer slots and one object tag that callers can attach to an owning object, plus
' copy helpers and designer serialization hooks. Value0 to Value3 each read and write one fixed
' element of a four-element array created by the constructor. Every property therefore depends on
' that array existing, which Clone relies on because it creates its copy through the same
' constructor.
Imports System
Imports System.ComponentModel

''' <summary>ユーザデータの制御クラスです。</summary>
<Serializable> _
<DefaultProperty("Value0")> _
Public Class UserData
    Implements ICloneable

    ''' <summary>プロパティを初期化し、インスタンスを生成します。</summary>
    Public Sub New()
        ' Upper bound 3 gives exactly four elements, indices 0 to 3, one for each ValueN property.
        _UserVal = New Integer(3) {}
        _UserObj = Nothing
    End Sub

    Private _UserVal() As Integer
    Private _UserObj As Object
    ''' <summary>オブジェクトに関連付けられた、ユーザ定義の値です。</summary>
    <DefaultValue(0), Description("オブジェクトに関連付けられた、ユーザ定義の値です。"), Category("ユーザデータ")> _
    Public Property Value0() As Integer
        Get
            Return _UserVal(0)
        End Get
        Set(ByVal value As Integer)
            _UserVal(0) = value
        End Set
    End Property
    ''' <summary>オブジェクトに関連付けられた、ユーザ定義の値です。</summary>
    <DefaultValue(0), Description("オブジェクトに関連付けられた、ユーザ定義の値です。"), Category("ユーザデータ")> _
    Public Property Value1() As Integer
        Get
            Return _UserVal(1)
        End Get
        Set(ByVal value As Integer)
            _UserVal(1) = value
        End Set
    End Property
    ''' <summary>オブジェクトに関連付けられた、ユーザ定義の値です。</summary>
    <DefaultValue(0), Description("オブジェクトに関連付けられた、ユーザ定義の値です。"), Category("ユーザデータ")> _
    Public Property Value2() As Integer
        Get
            Return _UserVal(2)
        End Get
        Set(ByVal value As Integer)
            _UserVal(2) = value
        End Set
    End Property
    ''' <summary>オブジェクトに関連付けられた、ユーザ定義の値です。</summary>
    <DefaultValue(0), Description("オブジェクトに関連付けられた、ユーザ定義の値です。"), Category("ユーザデータ")> _
    Public Property Value3() As Integer
        Get
            Return _UserVal(3)
        End Get
        Set(ByVal value As Integer)
            _UserVal(3) = value
        End Set
    End Property
    ''' <summary>オブジェクトに関連付けられた、ユーザ定義の値です。</summary>
    <Description("オブジェクトに関連付けられた、ユーザ定義の値です。"), Category("ユーザデータ"), TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Property Tag() As Object
        Get
            Return _UserObj
        End Get
        Set(ByVal value As Object)
            _UserObj = value
        End Set
    End Property

    ''' <summary>この UserData の複製を作成します。</summary>
    ''' <return>この UserData の複製。</return>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' The new instance has its own array, so the integers are copied element by element. The
        ' Tag object itself is not cloned, so both instances refer to it.
        Dim tmp As New UserData

        With tmp
            ._UserVal(0) = _UserVal(0)
            ._UserVal(1) = _UserVal(1)
            ._UserVal(2) = _UserVal(2)
            ._UserVal(3) = _UserVal(3)
            ._UserObj = _UserObj
        End With

        Return tmp
    End Function
    ''' <summary>この UserData のフィールドを指定した先にコピーします。</summary>
    ''' <param name="dest">複製先の UserData。</param>
    Public Sub CoptyTo(ByVal dest As UserData)
        ' Writes into the destination's existing array instead of replacing it, so the destination
        ' keeps its own array, with its four values overwritten.
        With dest
            ._UserVal(0) = _UserVal(0)
            ._UserVal(1) = _UserVal(1)
            ._UserVal(2) = _UserVal(2)
            ._UserVal(3) = _UserVal(3)

            ._UserObj = _UserObj
        End With
    End Sub

    ''' <summary>
    ''' The designer finds this hook by its name; Tag is left out of generated code while it is
    ''' Nothing.
    ''' </summary>
    Private Function ShouldSerializeTag() As Boolean
        If _UserObj Is Nothing Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Designer reset target; resetting Tag returns it to Nothing.
    ''' </summary>
    Private Sub ResetTag()
        _UserObj = Nothing
    End Sub
End Class
