' A Label that shows the state of several devices and hides itself according to a display
' condition. Its colors and text come from a MultiStatus object. Setting _StateCondition or
' calling _UpdateStateCondition pulls them through GetStateInfomation, and that object's
' ConditionChanged event pushes them in through its event arguments. Visibility follows a
' ValueCompare object in the same way, through Compare on its ConditionChanged event or an
' explicit _UpdateViewCondition call. The other ICommonMember members merge device names, sizes
' and tooltip text from both objects. The ShouldSerialize/Reset pairs and the nested designer
' control what the forms designer writes and shows.
Imports System
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
''' <summary>
''' CON_MULTILABEL:ステータス表示用ラベルコントロール
''' </summary>
''' <remarks></remarks>
<DefaultProperty("_StateCondition"), _
 ToolboxBitmap(GetType(System.Windows.Forms.Label)), _
 Description("複数デバイスのステータス表示用ラベルコントロールです。(Labelの継承クラス)")> _
<Designer(GetType(MultiLabel.MultiLabelDesigner))> _
Public Class MultiLabel
    Inherits Label
    Implements ICommonMember

    ''' <summary>
    ''' Read and written only through _ControlIndex; nothing else in this class uses it.
    ''' </summary>
    Private _CtrlIndex As Integer  ' コントロール固有番号

    ''' <summary>
    ''' Declared WithEvents, so any assignment to this field, including the property setter and
    ''' Reset_StateCondition, moves the State_ConditionChanged hookup onto the new object.
    ''' </summary>
    Private WithEvents _Sts As MultiStatus = New MultiStatus()
    ''' <summary>
    ''' Declared WithEvents, so replacing this object through the setter or Reset_ViewCondition
    ''' rewires View_ConditionChanged to the new instance.
    ''' </summary>
    Private WithEvents _View As ValueCompare = New ValueCompare()

    Private _UserData As UserData = New UserData()

    ''' <summary>
    ''' 初期化
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.new()
        ' AutoSize stays off so the label keeps its designed size whatever status text is shown.
        ' BorderStyle and TextAlign set here are hidden from the property grid by
        ' MultiLabelDesigner, so the grid cannot change them.
        Me.AutoSize = False
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
    ''' ステータスによるコントロール状態設定プロパティ
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <CategoryAttribute("カスタム"), Description("コントロールの表示状態設定を示します。")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
        TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter)), _
        EditorAttribute(GetType(MultiStatusEditor), GetType(UITypeEditor))> _
    Public Property _StateCondition() As MultiStatus
        Get
            Return _Sts
        End Get
        Set(ByVal value As MultiStatus)
            ' Applies the new object's colors and text at once instead of waiting for its next
            ' ConditionChanged event.
            _Sts = value
            _UpdateStateCondition()
        End Set
    End Property

    ''' <summary>
    ''' ステータスによるコントロール状態更新
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub _UpdateStateCondition()
        Dim backclr As Color
        Dim foreclr As Color
        Dim str As String = ""

        ' GetStateInfomation fills the three locals by reference, and the label's back color, fore
        ' color and text are then replaced together from them.
        _Sts.GetStateInfomation(backclr, foreclr, str)

        Me.BackColor = backclr
        Me.ForeColor = foreclr
        Me.Text = str
    End Sub

    Private Sub State_ConditionChanged(ByVal sender As Object, ByVal e As MultiStatus.StateInfoEventArgs) _
        Handles _Sts.ConditionChanged
        ' Takes the values carried by the event instead of asking _Sts again, so the label shows
        ' exactly the state that raised the change.
        Me.BackColor = e.BackColor
        Me.ForeColor = e.ForeColor
        Me.Text = e.StatusText
    End Sub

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
            ' Unlike the _StateCondition setter, this does not refresh Visible; the new condition
            ' takes effect on its next ConditionChanged event or on an explicit
            ' _UpdateViewCondition call.
            _View = value
        End Set
    End Property

    ''' <summary>
    ''' コントロールの属性に従ってコントロールの表示状態を更新する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub _UpdateViewCondition() Implements ICommonMember._UpdateViewCondition
        ' The result of Compare is used directly: True shows the label and False hides it.
        Me.Visible = _View.Compare()
    End Sub

    Private Sub View_ConditionChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles _View.ConditionChanged
        _UpdateViewCondition()
    End Sub

    <CategoryAttribute("カスタム"), _
     Description("オブジェクトに関連付けられた、ユーザ定義の値です。")> _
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
        Dim sb As New Text.StringBuilder(256)

        ' 動作条件ステータス
        Dim cnt As Integer = 0
        ' Lists at most four device names. For example, six entries give "ステータス: A, B, C, D...
        ' (6)", while exactly four entries give all four names and no count.
        For Each St As CompareInformation In _Sts.JudgeInfo

            If cnt = 0 Then
                sb.Append("ステータス: " & St.Device)
            Else
                ' The fifth entry is never printed; the total count takes its place and ends the
                ' loop.
                If cnt = 4 Then
                    sb.Append("... (" & _Sts.JudgeInfo.Count.ToString & ")")
                    Exit For
                End If

                sb.Append(", " & St.Device)
            End If

            cnt += 1
        Next

        ' The newline closes the status line only when at least one entry was written, so an empty
        ' JudgeInfo adds no blank line.
        If cnt > 0 Then
            sb.AppendLine("")
        End If

        ' 表示条件
        With _View
            ' The display condition line appears only while the condition is in use.
            If .Use Then
                sb.AppendLine("表示条件: " & .Device)
            End If
        End With

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' 使用されているDevice名を取得
    ''' </summary>
    ''' <param name="fOnlyUse"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function _GetDeviceName(ByVal fOnlyUse As Boolean) As String Implements ICommonMember._GetDeviceName
        Dim sb As New Text.StringBuilder(512)
        ' Status devices come first, then display devices. A line feed separates them only when
        ' both parts are non-empty: "X" and "Y" give "X" & vbLf & "Y", while "" and "Y" give "Y".
        sb.Append(_Sts.GetDeviceName(fOnlyUse)) ' 詳細条件

        Dim Mes As String = _View.GetDeviceName(fOnlyUse)
        If Mes <> "" Then
            If sb.Length > 0 Then
                sb.Append(vbLf)
            End If
            sb.Append(Mes)
        End If

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' デバイスサイズ取得
    ''' </summary>
    ''' <param name="fOnlyUse">Use(表示条件)時のみデータを見るか否か</param>
    ''' <returns>デバイスサイズ</returns>
    ''' <remarks></remarks>
    Public Function _GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer Implements ICommonMember._GetDeviceSize
        ' The total is the plain sum of both parts, each limited to in-use data when fOnlyUse is
        ' True.
        Dim sz As Integer = _Sts.GetDeviceSize(fOnlyUse)
        sz += _View.GetDeviceSize(fOnlyUse)

        Return sz
    End Function

#Region "Serialize/Reset : _StateCondition"
    ''' <summary>
    ''' コントロールの各種設定をコード化する際に必要か返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShouldSerialize_StateCondition() As Boolean
        ' The forms designer finds this method by name for _StateCondition. It returns False, so
        ' no code is written, only when there are no judge entries and the colors and text all
        ' equal the defaults tested here.
        With _Sts
            If (.JudgeInfo.Count = 0) _
                AndAlso (.BackColor.Equals(SystemColors.Control)) _
                AndAlso (.ForeColor.Equals(SystemColors.ControlText)) _
                AndAlso (.Text = "") Then

                Return False
            End If
        End With

        Return True
    End Function

    ''' <summary>
    ''' 初期化処理を実行
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Reset_StateCondition()
        ' A new MultiStatus brings back its constructor's settings. The label's own colors and
        ' text change only when _UpdateStateCondition runs or the new object raises
        ' ConditionChanged.
        _Sts = New MultiStatus()
    End Sub
#End Region

#Region "Serialize/Reset : ViewCondition"
    ''' <summary>
    ''' ValueCompare設定が必要かを返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShouldSerialize_ViewCondition() As Boolean _
        Implements ICommonMember.ShouldSerialize_ViewCondition
        ' No code is written only when all six fields hold the values tested here; if any one
        ' differs, the whole condition is serialized.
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

    ''' <summary>
    ''' ValueCompare初期化処理を実行
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Reset_ViewCondition() _
        Implements ICommonMember.Reset_ViewCondition
        ' A fresh ValueCompare restores the default condition, and because the field is
        ' WithEvents, View_ConditionChanged is attached to the new object.
        _View = New ValueCompare()
    End Sub
#End Region

#Region "Serialize/Reset : _User"
    ''' <summary>
    ''' UserをCode化する際に必要かを返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShouldSerialize_User() As Boolean _
        Implements ICommonMember.ShouldSerialize_User
        ' User data is written only if one of the four values is nonzero or Tag is set.
        With _UserData
            If (.Value0 = 0) AndAlso _
                (.Value1 = 0) AndAlso _
                (.Value2 = 0) AndAlso _
                (.Value3 = 0) AndAlso _
                (.Tag Is Nothing) _
            Then
                Return False
            End If
        End With

        Return True
    End Function

    ''' <summary>
    ''' コード化しない場合に変数を初期化して最適化
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Reset_User() Implements ICommonMember.Reset_User
        ' Replaces the whole UserData, so all four values and Tag go back to whatever a new
        ' UserData holds.
        _UserData = New UserData()
    End Sub
#End Region

    ''' <summary>
    ''' デザイン時処理(デザイン時のプロパティを制限)
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class MultiLabelDesigner
        Inherits System.Windows.Forms.Design.ControlDesigner

        ''' <summary>
        ''' Removes these entries after the base filtering so the property grid cannot set them: the
        ''' colors come from the status, while the border and alignment stay as the constructor set
        ''' them.
        ''' </summary>
        Protected Overrides Sub PostFilterProperties(ByVal properties As System.Collections.IDictionary)
            MyBase.PostFilterProperties(properties)

            properties.Remove("BackColor")
            properties.Remove("BorderStyle")
            properties.Remove("ForeColor")
            properties.Remove("TextAlign")
        End Sub

    End Class

End Class
