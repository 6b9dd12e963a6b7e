' A plain Label that keeps its designed size and shows or hides itself according to a ValueCompare
' display condition. The condition object raises ConditionChanged, the handler calls
' _UpdateViewCondition, and that sets Visible from Compare. The ICommonMember members report a
' control index, user data, device names, device sizes and tooltip text, taken from the display
' condition or from simple fields. The ShouldSerialize/Reset pairs let the forms designer skip
' conditions and user data that still hold default values, and the nested designer adds no
' filtering of its own.
Imports System
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
''' <summary>
''' NORMAL_LABEL:文字列表示ラベルコントロール
''' </summary>
''' <remarks></remarks>
<DefaultProperty("_ViewCondition"), _
 ToolboxBitmap(GetType(System.Windows.Forms.Label)), _
 Description("文字列を表示するラベルコントロールです。(Labelの継承クラス)")> _
<Designer(GetType(NormalLabel.NormalLabelDesigner))> _
Public Class NormalLabel
    Inherits Label
    Implements ICommonMember

    Private _CtrlIndex As Integer  ' コントロール固有番号

    ''' <summary>
    ''' Declared WithEvents, so replacing the condition object keeps View_ConditionChanged attached
    ''' to whichever instance the field currently holds.
    ''' </summary>
    Private WithEvents _View As ValueCompare = New ValueCompare()
    Private _UserData As UserData = New UserData()

    ''' <summary>
    ''' 初期化
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.new()
        ' AutoSize stays off so text of any length does not resize the label.
        Me.AutoSize = False

    End Sub

    ''' <summary>
    ''' コントロール固有番号
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <CategoryAttribute("カスタム"), DefaultValue(0), _
    Description("コントロールの各種設定時に必要に応じてIndex値を指定します。")> _
    Public Property _ControlIndex() As Integer _
        Implements ICommonMember._ControlIndex
        Get
            Return _CtrlIndex
        End Get
        Set(ByVal value As Integer)
            _CtrlIndex = value
        End Set
    End Property

    ''' <summary>
    ''' コントロール表示設定プロパティ
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <CategoryAttribute("カスタム"), Description("コントロールの表示条件を示します。")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter)), _
    EditorAttribute(GetType(ValueCompareEditor), GetType(UITypeEditor))> _
    Public Property _ViewCondition() As ValueCompare _
        Implements ICommonMember._ViewCondition
        Get
            Return _View
        End Get
        Set(ByVal value As ValueCompare)
            ' The setter leaves Visible alone; the new condition applies on its next
            ' ConditionChanged or an explicit _UpdateViewCondition.
            _View = value
        End Set
    End Property

    ''' <summary>
    ''' コントロールの属性に従ってコントロールの表示状態を更新する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub _UpdateViewCondition() Implements ICommonMember._UpdateViewCondition
        ' Compare returning True shows the label; False hides it.
        Me.Visible = _View.Compare()
    End Sub

    Private Sub View_ConditionChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles _View.ConditionChanged
        _UpdateViewCondition()
    End Sub

    <CategoryAttribute("カスタム"), Description("オブジェクトに関連付けられた、ユーザ定義の値です。")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
        TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Property _User() As UserData _
        Implements ICommonMember._User
        Get
            Return _UserData
        End Get
        Set(ByVal value As UserData)
            _UserData = value
        End Set
    End Property

    ''' <summary>
    ''' ToolTipTextを取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _GetToolTipInfo() As String Implements ICommonMember._GetToolTipInfo
        ' Produces a single newline-terminated line naming the display device, or an empty string
        ' when the condition is unused.
        With _View
            If .Use Then
                Dim sb As New Text.StringBuilder(256)
                sb.AppendLine("表示条件: " & .Device)

                Return sb.ToString()
            End If
        End With

        Return ""
    End Function

    Public Function _GetDeviceName(ByVal fOnlyUse As Boolean) As String _
        Implements ICommonMember._GetDeviceName

        ' Device names come solely from the display condition, filtered to in-use data when
        ' fOnlyUse is True.
        Return _View.GetDeviceName(fOnlyUse)
    End Function

    Public Function _GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer _
        Implements ICommonMember._GetDeviceSize

        ' The size likewise comes solely from the display condition.
        Return _View.GetDeviceSize(fOnlyUse)
    End Function

#Region "Serialize/Reset : ViewCondition"
    ''' <summary>
    ''' Matched by name for _ViewCondition. It returns False only when every tested field is at its
    ''' default, so a condition that was never set produces no designer code.
    ''' </summary>
    Private Function ShouldSerialize_ViewCondition() As Boolean _
        Implements ICommonMember.ShouldSerialize_ViewCondition
        With _View
            If (.Use = False) AndAlso _
                (.Device = "") AndAlso _
                (.JudgeValue = 0) AndAlso _
                (.JudgeType = ValueCompare.Matching.Equal) AndAlso _
                (.ValueType = ValueCompare.DataType.INT16) AndAlso _
                (.Value = 0) _
            Then
                Return False
            End If
        End With

        Return True
    End Function

    Private Sub Reset_ViewCondition() _
        Implements ICommonMember.Reset_ViewCondition
        ' Resets by replacement; the WithEvents field then reattaches View_ConditionChanged to the
        ' new object.
        _View = New ValueCompare()
    End Sub
#End Region

#Region "Serialize/Reset : _User"
    Private Function ShouldSerialize_User() As Boolean _
        Implements ICommonMember.ShouldSerialize_User
        With _UserData
            If (.Value0 = 0) AndAlso _
                (.Value1 = 0) AndAlso _
                (.Value2 = 0) AndAlso _
                (.Value3 = 0) AndAlso _
                (.Tag Is Nothing) _
            Then
                ' ユーザー自由データはコード行数増に影響するため必要なし
                Return False
            End If
        End With

        ' Any nonzero value or a Tag that is set makes the user data worth writing.
        Return True
    End Function

    Public Sub Reset_User() _
        Implements ICommonMember.Reset_User
        ' A new UserData returns Tag and all four values to their initial state at once.
        _UserData = New UserData()
    End Sub
#End Region

    Friend Class NormalLabelDesigner
        Inherits System.Windows.Forms.Design.ControlDesigner

        ''' <summary>
        ''' Only the base filtering runs, so, unlike MultiLabel, every Label property stays visible
        ''' in the property grid.
        ''' </summary>
        Protected Overrides Sub PostFilterProperties(ByVal properties As System.Collections.IDictionary)
            MyBase.PostFilterProperties(properties)

        End Sub

    End Class

End Class
