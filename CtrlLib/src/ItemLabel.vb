' A label that shows one string picked from a list. A click, or a double-click when the setting
' shared by every instance says so, opens frmSelectItem with the title, the current text and the
' items, and an OK result replaces Text. The selected index is never stored; it is recomputed by
' matching Text against the list. The nested designer hides the properties that the constructor
' fixes or the dialog drives.
Option Strict On

Imports System.ComponentModel
Imports System.Drawing.Design

<Description("アイテム選択可能なラベルコントロールです。(Labelの継承クラス)"), _
    ToolboxBitmap(GetType(Label))> _
<Designer(GetType(ItemLabel.ItemLabelDesigner))> _
Public Class ItemLabel
    Inherits Label

    Private _ItemList As List(Of String)
    Private _DialogTitle As String
    Friend _ColorFlag As Boolean = False  ' 色選択モード時のフラグ

    ''' <summary>
    ''' This is Shared, so setting _IsSelectionDoubleClick on one label switches click versus
    ''' double-click for every ItemLabel at once.
    ''' </summary>
    Private Shared _IsDoubleClick As Boolean = False
    <Description("選択ダイアログをダブルクリックで表示するかを示します。"), Category("カスタム"), _
        DefaultValue(False), Browsable(False)> _
    Public Shared Property _IsSelectionDoubleClick() As Boolean
        Get
            Return _IsDoubleClick
        End Get
        Set(ByVal value As Boolean)
            _IsDoubleClick = value
        End Set
    End Property

    Public Sub New()
        Me.AutoSize = False
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
        Me.Cursor = Cursors.Hand
        Me.TextAlign = Drawing.ContentAlignment.MiddleCenter
        _ItemList = New List(Of String)
        _ItemList.Clear()
    End Sub

    <Description("ダイアログでの選択項目を示します。"), Category("カスタム")> _
    Public Property _Item() As String()
        Get
            Return _ItemList.ToArray
        End Get
        Set(ByVal value As String())
            ' The setter replaces the list rather than appending to it. A Nothing array leaves the
            ' list empty, which makes clicks do nothing.
            _ItemList.Clear()
            If value IsNot Nothing Then
                For i As Integer = 0 To value.Length - 1
                    _ItemList.Add(value(i))
                Next
            End If
        End Set
    End Property

    <Description("選択項目のIndex値を示します。"), Category("カスタム"), _
        DefaultValue(-1), Browsable(False)> _
    Public Property _SelectedIndex() As Integer
        Get
            Return GetSelectedIndex()
        End Get
        Set(ByVal value As Integer)
            ' Any index outside 0..Count-1, such as -1 or Count, clears Text, and the getter then
            ' reports -1.
            If _ItemList.Count > value AndAlso value >= 0 Then
                Me.Text = _ItemList(value)
            Else
                Me.Text = ""
            End If
        End Set
    End Property
    Private Function GetSelectedIndex() As Integer
        ' Returns the first match. With items {"A","B","A"} and Text "A" the index is 0, and a
        ' Text not in the list gives -1.
        For i As Integer = 0 To _ItemList.Count - 1
            If Me.Text = _ItemList(i) Then
                Return i
            End If
        Next
        Return -1
    End Function

    <Description("選択ダイアログのタイトル文字列を示します。"), Category("カスタム"), _
        DefaultValue("")> _
    Public Property _Title() As String
        Get
            Return _DialogTitle
        End Get
        Set(ByVal value As String)
            _DialogTitle = value
        End Set
    End Property

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
        If Not _IsDoubleClick Then
            SelectListItem()
        End If
    End Sub

    Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)
        MyBase.OnDoubleClick(e)
        If _IsDoubleClick Then
            SelectListItem()
        End If
    End Sub

    Private Sub SelectListItem()
        ' アイテム項目がない場合はダイアログを表示しない。
        If _ItemList.Count < 1 Then Exit Sub

        ' The dialog receives a copy of the list from ToArray, so the items held here cannot be
        ' changed through it.
        Dim fsiFm As New frmSelectItem(_DialogTitle, Me.Text, _ItemList.ToArray, _ColorFlag)


        ' Text changes only on OK; cancelling or closing the dialog keeps the current value.
        If fsiFm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.Text = fsiFm.ResultText
        End If

        fsiFm.Close()
        fsiFm.Dispose()
        fsiFm = Nothing
    End Sub


    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)

        MyBase.OnEnabledChanged(e)
        ' While enabled, the background stays at the constructor's Window color; when disabled, it
        ' turns to Control.
        If Me.Enabled Then
            Me.BackColor = Drawing.SystemColors.Window
        Else
            Me.BackColor = Drawing.SystemColors.Control
        End If

    End Sub 'OnEnabledChanged

    ''' <summary>
    ''' The designer finds this method by name for _Item. An empty list is not written to the form's
    ''' code, but a non-empty one is.
    ''' </summary>
    Private Function ShouldSerialize_Item() As Boolean
        If _ItemList IsNot Nothing AndAlso _ItemList.Count = 0 Then
            Return False
        End If
        Return True
    End Function
    Private Sub Reset_Item()
        _ItemList = New List(Of String)
    End Sub

    Friend Class ItemLabelDesigner
        Inherits System.Windows.Forms.Design.ControlDesigner

        ''' <summary>
        ''' BorderStyle and Cursor are set by the constructor and Text comes from the dialog, so
        ''' these are removed from the designer's property list.
        ''' </summary>
        Protected Overrides Sub PostFilterProperties(ByVal properties As System.Collections.IDictionary)
            MyBase.PostFilterProperties(properties)
            properties.Remove("BorderStyle")
            properties.Remove("Cursor")
            properties.Remove("Text")
        End Sub
    End Class
End Class
