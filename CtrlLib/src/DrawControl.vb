' Paints a list of shapes held in a DrawInformation object, drawing each item whose own view
' condition is met, plus an optional dash-dot outline. Assigning _Data first runs
' _CheckDrawingData, which scans item statuses to pick a redraw index, and then draws everything.
' _ReDrawData later reuses that index to repaint only part of the list. All drawing goes through
' CreateGraphics, whether called from OnPaint or directly, and the panel's own visibility follows
' a ValueCompare.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D

<DescriptionAttribute("図形やロボットを描画するコントロールです。(Panelの継承クラス)"), _
 ToolboxBitmap(GetType(Panel)), _
 DefaultProperty("_Data")> _
Public Class DrawControl
    Inherits Panel
    Implements ICommonMember    ' 必ず実装すべきMember

    ' [必須]コントロールのIDを設定する(プロパティ)
    Private _CtrlIndex As Integer
    <DefaultValue(0), Category("カスタム"), _
     Description("コントロールの各種設定時に必要に応じてIndex値を指定します。")> _
    Public Property _ControlIndex() As Integer Implements ICommonMember._ControlIndex
        Get
            Return _CtrlIndex
        End Get
        Set(ByVal Value As Integer)
            _CtrlIndex = Value
        End Set
    End Property

    ' 描画情報保持
    Private _Drw As New DrawInformation
    ' 描画データ設定項目
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
     Category("カスタム"), Description("描画データの設定を示します。"), _
     TypeConverter(GetType(ExpandableObjectConverter)), _
     Editor(GetType(DrawInformationEditor), GetType(UITypeEditor))> _
    Public Property _Data() As DrawInformation
        Get
            Return _Drw
        End Get
        Set(ByVal Value As DrawInformation)
            ' The check runs before the full draw so that _DrawIndex is ready for later
            ' _ReDrawData calls; both stop early when there are no items or the panel is hidden.
            _Drw = Value

            ' 描画フレームチェック
            Call _CheckDrawingData()

            ' データのすべてを描画
            Call _DrawAllData()
        End Set
    End Property

    ' [必須]コントロールの境界線を描画するか
    Private _fBorder As Boolean = False
    <DefaultValue(False), _
     Description("コントロールの境界線を描画するかどうかを示します。")> _
    Public Property _IsBorderLine() As Boolean
        Get
            Return _fBorder
        End Get
        Set(ByVal value As Boolean)
            ' Repaints only when the value actually changes.
            If _fBorder <> value Then
                _fBorder = value

                ' 再描画
                Me.Invalidate()
            End If
        End Set
    End Property
    ' [必須]コントロールの表示状態(プロパティ)
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
     Category("カスタム"), Description("コントロールの表示条件を示します。"), _
     TypeConverter(GetType(ExpandableObjectConverter)), _
     Editor(GetType(ValueCompareEditor), GetType(UITypeEditor))> _
    Public Property _ViewCondition() As ValueCompare Implements ICommonMember._ViewCondition
        Get
            Return _View
        End Get
        Set(ByVal Value As ValueCompare)
            ' The new condition is not evaluated until _UpdateViewCondition runs or the object
            ' raises ConditionChanged; WithEvents moves the handler to the new object.
            _View = Value
        End Set
    End Property
    ' [必須]コントロールの表示状態を更新する
    Public Sub _UpdateViewCondition() Implements ICommonMember._UpdateViewCondition
        ' コントロールの表示可能状態取得・設定
        Me.Visible = _View.Compare()
    End Sub
    ' [必須]コントロールの表示状態を変更する
    Private Sub View_ConditionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _View.ConditionChanged
        ' 条件の変更を検査して設定する
        Call _UpdateViewCondition()
    End Sub
    ' [必須]コントロールの表示状態
    Private WithEvents _View As New ValueCompare
    ' [必須]ユーザ定義データ(プロパティ)
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
     Category("カスタム"), Description("オブジェクトに関連付けられた、ユーザ定義の値です。"), _
     TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Property _User() As UserData Implements ICommonMember._User
        Get
            Return _UserData
        End Get
        Set(ByVal Value As UserData)
            _UserData = Value
        End Set
    End Property
    ' [必須]ユーザ定義データ
    Dim _UserData As New UserData

    ' コンストラクタ
    Public Sub New()
        ' [必須]起動時表示状態にする
        Me.BorderStyle = BorderStyle.None  ' 境界線無し
        ' No border by default; the dash-dot outline drawn in OnPaint is separate and is
        ' controlled by _IsBorderLine.
        Me.Cursor = Cursors.Default
    End Sub

    ' [必須]ユーザプロパティ設定部のツールチップ情報を取得する
    Public Function _GetToolTipInfo() As String Implements ICommonMember._GetToolTipInfo
        Dim sb As New System.Text.StringBuilder(256)

        ' [必須]表示可能条件
        With _View
            If .Use Then
                sb.AppendLine("表示条件: " & .Device)
            End If
        End With

        ' 図形一覧
        If _Data.Items.Count > 1 Then
            ' The shape count appears only with two or more shapes; _Data returns the same object
            ' as _Drw.
            sb.AppendLine("図形数: " & _Data.Items.Count.ToString)
        End If

        Return sb.ToString
    End Function

    ' [必須]デバイス情報を取得するメソッド
    Public Function _GetDeviceName(ByVal fOnlyUse As Boolean) As String Implements ICommonMember._GetDeviceName
        Dim sb As New System.Text.StringBuilder(512)

        ' 情報を追記
        sb.Append(_Drw.GetDeviceName(fOnlyUse))
        Dim devstr As String

        ' 表示条件追加
        devstr = _View.GetDeviceName(fOnlyUse)
        If devstr <> "" Then
            If sb.Length > 0 Then sb.Append(vbLf)
            sb.Append(devstr)
        End If

        Return sb.ToString()
    End Function
    ' [必須]デバイス使用数を取得するメソッド
    Public Function _GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer Implements ICommonMember._GetDeviceSize
        Dim int As Integer = 0

        ' 図形情報総和
        int += _Drw.GetDeviceSize(fOnlyUse)
        ' 表示条件総和
        int += _View.GetDeviceSize(fOnlyUse)

        Return int
    End Function

    ' データの編集・初期化メソッド
    Private Function ShouldSerialize_Data() As Boolean
        With _Drw
            ' Serialization is skipped only for an existing, empty item list; Items of Nothing
            ' counts as changed.
            If .Items IsNot Nothing AndAlso .Items.Count = 0 Then Return False
        End With
        Return True
    End Function
    Private Sub Reset_Data()
        _Drw = New DrawInformation
    End Sub
    ' 表示条件の編集・初期化メソッド
    Private Function ShouldSerialize_ViewCondition() As Boolean Implements ICommonMember.ShouldSerialize_ViewCondition
        ' 初期化検査
        With _View
            ' Default means an unused condition with every field at its initial value, the same
            ' test DataLabel uses.
            If Not .Use AndAlso .Device = "" AndAlso .JudgeValue = 0 AndAlso .JudgeType = ValueCompare.Matching.Equal AndAlso _
               .ValueType = ValueCompare.DataType.INT16 AndAlso .Value = 0 Then Return False
        End With
        Return True
    End Function
    Private Sub Reset_ViewCondition() Implements ICommonMember.Reset_ViewCondition
        _View = New ValueCompare
    End Sub
    ' [必須]ユーザ定義プロパティの編集・初期化メソッド
    Private Function ShouldSerialize_User() As Boolean _
     Implements ICommonMember.ShouldSerialize_User
        ' 初期化検査
        With _UserData
            If .Value0 = 0 AndAlso .Value1 = 0 AndAlso .Value2 = 0 AndAlso _
               .Value3 = 0 AndAlso .Tag Is Nothing Then Return False
        End With
        Return True
    End Function
    Public Sub Reset_User() Implements ICommonMember.Reset_User
        _UserData = New UserData
    End Sub

    ' コントロールを再描画
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Shapes are drawn through CreateGraphics in _DrawAllData, not e.Graphics, after the base
        ' panel has painted its background.
        MyBase.OnPaint(e)
        ' 図形の再描画
        Call _DrawAllData()

        ' コントロールの境界線プロパティがTrueならば境界線を描画する
        If Me.Visible AndAlso _IsBorderLine Then
            Dim pen As Pen
            Dim rect As Rectangle = Me.ClientRectangle
            pen = New Pen(Color.Black)
            ' Shrinking by one pixel keeps the right and bottom edges visible: for a 100x50 client
            ' area the outline spans x 0 to 99 and y 0 to 49.
            rect.Width -= 1 : rect.Height -= 1
            pen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
            e.Graphics.DrawRectangle(pen, rect)
            pen.Dispose()
            pen = Nothing
        End If
    End Sub
    ' 描画メソッド
    Private _DrawIndex As Integer

    ' 描画ステータスをチェックする (return: 描画状態)
    Public Function _CheckDrawingData() As Integer
        ' 描画データが無いならば抜ける
        If _Drw Is Nothing Then Return 0
        ' Returns 0 without touching _DrawIndex when there is nothing to draw or the panel is
        ' hidden.
        If _Drw.Items.Count < 1 Then Return 0

        ' 表示可能でなければ抜ける
        If Not Me.Visible Then Return 0

        Dim int, chk, fDraw As Integer
        ' _DrawIndex is written only here and read by _ReDrawData; it stays 0 until a check has
        ' got past the early returns.
        With _Drw
            ' 描画データ総数
            _DrawIndex = .Items.Count - 1

            ' チェック
            fDraw = 0
            For int = 0 To .Items.Count - 1
                ' The result is -1 if any item reports a negative status, else 1 if any reports a
                ' positive one, else 0. _DrawIndex ends at the highest index with a non-zero
                ' status, or Count-1 when there is none. For example, statuses 0, 2, 0, -1, 0 set
                ' fDraw to 1 at index 1 and -1 at index 3, leaving _DrawIndex at 3 and returning
                ' -1.
                chk = .Items(int).CheckStatus()
                If chk <> 0 Then
                    ' 描画インデックス設定
                    _DrawIndex = int
                    ' 再描画フラグ設定
                    If chk < 0 Then
                        ' Once fDraw is -1, a later positive status cannot change it, because the
                        ' next test requires fDraw to be 0.
                        fDraw = -1
                    End If
                    ' 再描画待機
                    If fDraw = 0 AndAlso chk > 0 Then
                        fDraw = 1
                    End If
                End If
            Next
        End With
        Return fDraw
    End Function
    ' 全データの描画をする
    Public Sub _DrawAllData()
        If _Drw IsNot Nothing Then
            ' 描画データが無いならば抜ける
            If _Drw.Items.Count < 1 Then Return
            ' 表示可能でなければ抜ける
            If Not Me.Visible Then Return

            ' グラフィック作成
            Dim g As Graphics = CreateGraphics()

            ' 描画
            Dim int As Integer
            With _Drw
                ' Draws from the last item to the first, so item 0 is painted last and sits on
                ' top. Items whose ViewCondition fails are skipped, but pixels already on screen
                ' are not cleared.
                For int = .Items.Count - 1 To 0 Step -1
                    ' 表示
                    If .Items(int).ViewCondition.Compare() Then .Items(int).Draw(g)
                Next
            End With
            ' The Graphics from CreateGraphics is disposed after each pass.
            g.Dispose()
        End If
    End Sub
    ' 一部図形を再描画する
    Public Sub _ReDrawData()
        If _Drw IsNot Nothing Then
            ' 描画データが無いならば抜ける
            If _Drw.Items.Count < 1 Then Return
            ' 表示可能でなければ抜ける
            If Not Me.Visible Then Return

            ' グラフィック作成
            Dim g As Graphics = CreateGraphics()

            ' 描画
            Dim int As Integer
            With _Drw
                ' Repaints only the items from _DrawIndex down to 0, meaning that item and
                ' everything painted above it, in the same back-to-front order as _DrawAllData.
                For int = _DrawIndex To 0 Step -1
                    ' 表示
                    If .Items(int).ViewCondition.Compare() Then .Items(int).Draw(g)
                Next
            End With
            g.Dispose()
        End If
    End Sub
End Class
