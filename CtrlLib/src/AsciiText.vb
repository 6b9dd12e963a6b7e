' Displays an ASCII string held by an AscData object in a TextBox that starts read-only and
' unfocusable, and lets the user start a write by clicking it. AscData's ValueChanged event sets
' the shown text and its SettableChanged event switches the cursor. Two ValueCompare objects drive
' the control: a change to the action condition recalculates Enabled, and a change to the view
' condition recalculates Visible. A click or a double-click, chosen by a shared flag, calls
' InputValueAndWriteToPLC only when input is not globally disabled and the action condition
' compares true. The rest produces tooltip text, device names and sizes, and tells the designer
' what to serialize.
Imports System
Imports System.Text
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.Drawing
Imports System.Drawing.Design

<Description("Ascii文字列表示・書込用のテキストボックスコントロールです。(TextBoxの継承クラス)"), ToolboxBitmap(GetType(System.Windows.Forms.TextBox)), DefaultProperty("_Data")> _
<Designer(GetType(AsciiText.AsciiTextDesigner))> _
Public Class AsciiText
    Inherits TextBox
    Implements ICommonAction

#Region " コンストラクタ "

    ''' <summary>
    ''' Turning off the Selectable style keeps the control from taking focus, and ReadOnly blocks
    ''' typing, so the text changes only through AscData. The empty ContextMenu replaces the
    ''' TextBox's built-in edit menu.
    ''' </summary>
    Public Sub New()
        '選択不可を設定
        MyBase.SetStyle(System.Windows.Forms.ControlStyles.Selectable, False)

        '書込不可を設定
        MyBase.ReadOnly = True

        'ContextMenu(コンテキストメニュー)
        MyBase.ContextMenu = New ContextMenu

        ' These objects are assigned through WithEvents fields, so the Handles methods below hook
        ' onto them here and re-hook whenever a setter or Reset method assigns a new object.
        _Dat = New AscData
        _Act = New ValueCompare
        _View = New ValueCompare
        _UserData = New UserData

    End Sub

#End Region

#Region " フィールド定義 "

    Private _CtrlIndex As Integer
    ''' <summary>
    ''' WithEvents lets Data_ValueChanged and Data_SettableChanged follow whichever AscData is
    ''' currently assigned, including one set through _Data or Reset_Data.
    ''' </summary>
    Private WithEvents _Dat As AscData
    Private WithEvents _Act As ValueCompare
    Private _ActEna As Boolean
    Private WithEvents _View As ValueCompare
    Private _UserData As UserData
    ''' <summary>
    ''' These two flags are Shared, so they apply to every AsciiText instance in the process at
    ''' once.
    ''' </summary>
    Private Shared _IsDoubleClick As Boolean = False
    Private Shared _IsInvalid As Boolean = False

#End Region

#Region " プロパティ（親クラスの省略） "


    ''' <summary>
    ''' Browsable(False) hides this switch from the property grid; it is meant to be set from code
    ''' for the whole application.
    ''' </summary>
    <Browsable(False), DefaultValue(False), Category("カスタム"), Description("書込可能時の入力ダイアログをダブルクリックで表示するかを示します。")> Public Shared Property _IsInputDoubleClick() As Boolean
        Get
            Return _IsDoubleClick
        End Get
        Set(ByVal value As Boolean)
            _IsDoubleClick = value
        End Set
    End Property

    <Browsable(False), DefaultValue(False), Category("カスタム"), Description("書込可能時の入力処理を無効化するかを示します。")> Public Shared Property _IsInputInvalid() As Boolean
        Get
            Return _IsInvalid
        End Get
        Set(ByVal value As Boolean)
            _IsInvalid = value
        End Set
    End Property

    ''' <summary>
    ''' This property reads and writes ControlStyles.Selectable directly, and its default of False
    ''' matches what the constructor sets.
    ''' </summary>
    <DefaultValue(False), Category("カスタム"), Description("コントロールのフォーカス取得の可・不可を指定します。")> Public Property _IsSelectable() As Boolean
        Get
            Return MyBase.GetStyle(System.Windows.Forms.ControlStyles.Selectable)
        End Get
        Set(ByVal value As Boolean)
            MyBase.SetStyle(System.Windows.Forms.ControlStyles.Selectable, value)

        End Set
    End Property


    <DefaultValue(0), Description("コントロールの各種設定時に必要に応じてIndex値を指定します。"), Category("カスタム")> Public Property _ControlIndex() As Integer Implements ICommonMember._ControlIndex
        Get
            Return _CtrlIndex
        End Get
        Set(ByVal value As Integer)
            _CtrlIndex = value
        End Set
    End Property

#End Region

#Region " データに関連するプロパティ・メソッド "

    ''' <summary>
    ''' Content serialization writes AscData's members inline in the form code, and the designer
    ''' finds ShouldSerialize_Data and Reset_Data by name to pair with this property.
    ''' </summary>
    <RefreshProperties(System.ComponentModel.RefreshProperties.Repaint), Description("Ascii文字列データの設定を示します。"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Editor(GetType(AsciiEditor), GetType(UITypeEditor)), TypeConverter(GetType(ExpandableObjectConverter)), Category("カスタム")> Public Property _Data() As AscData
        Get
            Return _Dat
        End Get
        Set(ByVal value As AscData)
            _Dat = value
        End Set
    End Property

    ''' <summary>
    ''' Re-reads the string from AscData on demand, for cases where no ValueChanged event has
    ''' updated the text.
    ''' </summary>
    Public Sub _UpdateData()
        MyBase.Text = _Dat.GetAsciiString()
    End Sub

    ''' <summary>
    ''' The text is taken from the event arguments rather than by querying _Dat again.
    ''' </summary>
    Private Sub Data_ValueChanged(ByVal sender As Object, ByVal e As AscData.ValueEventArgs) Handles _Dat.ValueChanged
        MyBase.Text = e.AscText
    End Sub

    ''' <summary>
    ''' A Hand cursor shows that clicking will start a write; otherwise the normal cursor is
    ''' restored.
    ''' </summary>
    Private Sub Data_SettableChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Dat.SettableChanged
        If _Dat.IsSettable = True Then
            MyBase.Cursor = Cursors.Hand
        Else
            MyBase.Cursor = Cursors.Default
        End If
    End Sub

#End Region

#Region " 動作可能条件に関連するプロパティ・メソッド "

    <TypeConverter(GetType(ExpandableObjectConverter)), Category("カスタム"), Description("コントロールの動作可能条件を示します。"), Editor(GetType(ValueCompareEditor), GetType(UITypeEditor)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> Public Property _ActCondition() As ValueCompare Implements ICommonAction._ActCondition
        Get
            Return _Act
        End Get
        Set(ByVal value As ValueCompare)
            _Act = value
        End Set
    End Property

    <DefaultValue(False), Description("コントロールの動作可能条件とEnabledプロパティを連動します。"), Category("カスタム")> Public Property _ActWithEnabled() As Boolean Implements ICommonAction._ActWithEnabled
        Get
            Return _ActEna
        End Get
        Set(ByVal value As Boolean)
            _ActEna = value
        End Set
    End Property

    ''' <summary>
    ''' When linking is off, the control is always enabled, whatever the condition. Enabled changes
    ''' only when this method runs or ConditionChanged fires, so setting _ActWithEnabled alone does
    ''' not refresh it.
    ''' </summary>
    Public Sub _UpdateActCondition() Implements ICommonAction._UpdateActCondition
        If Me._ActEna = True Then
            MyBase.Enabled = _Act.Compare()
        Else
            MyBase.Enabled = True
        End If
    End Sub

    Private Sub Act_ConditionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Act.ConditionChanged
        _UpdateActCondition()
    End Sub

#End Region

#Region " 表示条件に関連するプロパティ・メソッド "

    <Description("コントロールの表示条件を示します。"), Editor(GetType(ValueCompareEditor), GetType(UITypeEditor)), TypeConverter(GetType(ExpandableObjectConverter)), Category("カスタム"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> Public Property _ViewCondition() As ValueCompare Implements ICommonMember._ViewCondition
        Get
            Return _View
        End Get
        Set(ByVal value As ValueCompare)
            _View = value
        End Set
    End Property

    ''' <summary>
    ''' Visibility follows _View.Compare() directly, without checking the condition's Use flag here.
    ''' </summary>
    Public Sub _UpdateViewCondition() Implements ICommonMember._UpdateViewCondition
        MyBase.Visible = _View.Compare()
    End Sub

    Private Sub View_ConditionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _View.ConditionChanged
        _UpdateViewCondition()
    End Sub

#End Region

#Region " ユーザ定義データプロパティ・メソッド "

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Description("オブジェクトに関連付けられた、ユーザ定義の値です。"), TypeConverter(GetType(ExpandableObjectConverter)), Category("カスタム")> Public Property _User() As UserData Implements ICommonMember._User
        Get
            Return _UserData
        End Get
        Set(ByVal value As UserData)
            _UserData = value
        End Set
    End Property

#End Region

#Region " チップヘルプ表示情報 "

    ''' <summary>
    ''' Builds a multi-line tip. The action-condition line appears only when the data is settable
    ''' and _Act.Use is True, while the view-condition line depends only on _View.Use.
    ''' </summary>
    Public Function _GetToolTipInfo() As String Implements ICommonMember._GetToolTipInfo
        Dim btSB As New StringBuilder(256)


        'アスキー文字列
        btSB.AppendLine("アスキー文字列: " & _Dat.Device)
        If _Dat.LoToHi = True Then
            btSB.AppendLine("変換方向: 下位→上位")
        Else
            btSB.AppendLine("変換方向: 上位→下位")
        End If
        btSB.AppendLine("文字数: " & _Dat.MaxLength.ToString())

        With _Dat
            If .IsSettable = True Then
                btSB.AppendLine("書込有効")

                With _Act
                    If .Use = True Then
                        btSB.AppendLine("動作条件: " & .Device)
                    End If
                End With
            End If
        End With

        With _View
            If .Use = True Then
                btSB.AppendLine("表示条件: " & .Device)
            End If
        End With

        Return btSB.ToString()

    End Function
#End Region

#Region " 指定データから一覧用のデバイス名の取得 "

    ''' <summary>
    ''' Joins the non-empty device names of the data, action condition and view condition with line
    ''' feeds. For example, names "A", "" and "B" give "A" &amp; vbLf &amp; "B".
    ''' </summary>
    Public Function _GetDeviceName(ByVal fOnlyUse As Boolean) As String Implements ICommonMember._GetDeviceName
        Dim sbDev As New StringBuilder(512)
        Dim szVal As String

        sbDev.Append(_Dat.GetDeviceName())

        szVal = _Act.GetDeviceName(fOnlyUse)
        If szVal <> "" Then
            ' A separator is added only after existing text, so an empty data name never produces
            ' a leading line feed.
            If sbDev.Length > 0 Then
                sbDev.Append(vbLf)
            End If
            sbDev.Append(szVal)
        End If

        szVal = _View.GetDeviceName(fOnlyUse)
        If szVal <> "" Then
            If sbDev.Length > 0 Then
                sbDev.Append(vbLf)
            End If
            sbDev.Append(szVal)
        End If

        Return sbDev.ToString()

    End Function

#End Region

#Region " 指定データからのデバイスサイズの取得 "

    ''' <summary>
    ''' Sums the sizes reported by the three parts, starting from the Integer default of zero.
    ''' </summary>
    Public Function _GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer Implements ICommonMember._GetDeviceSize
        Dim size As Integer
        size += _Dat.GetDeviceSize()
        size += _Act.GetDeviceSize(fOnlyUse)
        size += _View.GetDeviceSize(fOnlyUse)
        Return size

    End Function

#End Region

#Region " フォームデザイナ用制御 "

    ''' <summary>
    ''' Returns False only when every field still equals the listed defaults (MaxLength 32,
    ''' everything else empty or False), so an untouched control adds nothing to the designer code.
    ''' </summary>
    Private Function ShouldSerialize_Data() As Boolean

        With _Dat
            If .Device = "" AndAlso
                .MaxLength = 32 AndAlso
                .LoToHi = False AndAlso
                .IsHexCode = False AndAlso
                .IsSettable = False AndAlso
                .Title = "" Then

                Return False
            End If
        End With

        Return True

    End Function

    Private Sub Reset_Data()

        ' Assigning to the WithEvents field hooks the data handlers onto the new object.
        _Dat = New AscData

    End Sub

    Private Function ShouldSerialize_ActCondition() As Boolean Implements ICommonAction.ShouldSerialize_ActCondition

        With _Act

            ' The same default test is used for _ViewCondition below; a difference in any one
            ' field causes the whole object to be serialized.
            If .Use = False AndAlso
                .Device = "" AndAlso
                .JudgeValue = 0 AndAlso
                .JudgeType = ValueCompare.Matching.Equal AndAlso
                .ValueType = ValueCompare.DataType.INT16 AndAlso
                .Value = 0 Then

                Return False
            End If
        End With

        Return True

    End Function

    Private Sub Reset_ActCondition() Implements ICommonAction.Reset_ActCondition

        _Act = New ValueCompare

    End Sub

    Private Function ShouldSerialize_ViewCondition() As Boolean Implements ICommonMember.ShouldSerialize_ViewCondition

        With _View

            If .Use = False AndAlso
                .Device = "" AndAlso
                .JudgeValue = 0 AndAlso
                .JudgeType = ValueCompare.Matching.Equal AndAlso
                .ValueType = ValueCompare.DataType.INT16 AndAlso
                .Value = 0 Then

                Return False
            End If
        End With

        Return True

    End Function

    Private Sub Reset_ViewCondition() Implements ICommonMember.Reset_ViewCondition

        _View = New ValueCompare

    End Sub

    Private Function ShouldSerialize_User() As Boolean Implements ICommonMember.ShouldSerialize_User

        With _UserData

            ' UserData counts as default only when all four values are zero and Tag is Nothing.
            If .Value0 = 0 AndAlso
                .Value1 = 0 AndAlso
                .Value2 = 0 AndAlso
                .Value3 = 0 AndAlso
                .Tag Is Nothing Then

                Return False
            End If
        End With

        Return True

    End Function

    ''' <summary>
    ''' Unlike the other Reset methods, this one is Public.
    ''' </summary>
    Public Sub Reset_User() Implements ICommonMember.Reset_User

        _UserData = New UserData

    End Sub

#End Region

#Region " クリック(ダブルクリック)時の書込み処理 "

    ''' <summary>
    ''' Runs the base method first, so Click subscribers see the event before the input dialog
    ''' opens. A write starts only in single-click mode, when input is not globally disabled and the
    ''' action condition holds.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)

        MyBase.OnClick(e)

        If _IsInvalid = False AndAlso
           _IsDoubleClick = False AndAlso
           _Act.Compare() = True Then

            _Dat.InputValueAndWriteToPLC(Me)
        End If
    End Sub

    ''' <summary>
    ''' The double-click counterpart, which writes only when _IsDoubleClick is True, so exactly one
    ''' of the two handlers can trigger a write.
    ''' </summary>
    Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)

        MyBase.OnDoubleClick(e)

        If _IsInvalid = False AndAlso
           _IsDoubleClick = True AndAlso
           _Act.Compare() = True Then

            _Dat.InputValueAndWriteToPLC(Me)
        End If

    End Sub

#End Region

#Region " デザイナで使用不可なプロパティの非表示 "

    ''' <summary>
    ''' Hides properties the class manages itself: Cursor is set by Data_SettableChanged and
    ''' ReadOnly is forced in the constructor, and the two colors are hidden as well.
    ''' </summary>
    Friend Class AsciiTextDesigner
        Inherits ControlDesigner

        Protected Overrides Sub PostFilterProperties(ByVal properties As System.Collections.IDictionary)

            MyBase.PostFilterProperties(properties)

            properties.Remove("BackColor")
            properties.Remove("Cursor")
            properties.Remove("ForeColor")
            properties.Remove("ReadOnly")
        End Sub
    End Class

#End Region

End Class
