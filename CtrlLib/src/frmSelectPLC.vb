' Lets the user pick one of four PLC brands from radio buttons, indexed 0 Mitsubishi, 1 Omron, 2
' Keyence and 3 Yokogawa as the string constructor maps them. A shared flag array, which
' _SetupAvailableVender can fill from config.ini, decides which buttons are enabled. The flags are
' copied onto the buttons only during construction, so that call must come before the form is
' created. Each constructor then selects a brand through _Vender, whose setter falls back to the
' first enabled button.
Imports System.IO

Public Class frmSelectPLC
    ''' <summary>
    ''' Shared by all instances; index 3 starts disabled until _SetupAvailableVender overwrites the
    ''' array.
    ''' </summary>
    Private Shared _fSelectable() As Boolean = {True, True, True, False}

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitializeControl()
        _Vender = PLC.PLCVender(PLC.DefaultConnection)
    End Sub

    Public Sub New(ByVal vndr As Integer)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitializeControl()
        _Vender = vndr
    End Sub

    Public Sub New(ByVal vndr As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitializeControl()
        ' ToUpper makes the English names case-insensitive; any unrecognised name selects index 0.
        Select Case vndr.ToUpper
            Case "MITSUBISHI", "三菱"
                _Vender = 0
            Case "OMRON", "オムロン"
                _Vender = 1
            Case "KEYENCE", "キーエンス"
                _Vender = 2
            Case "YOKOGAWA", "横河"
                _Vender = 3
            Case Else
                _Vender = 0
        End Select
    End Sub
    ''' <summary>
    ''' Holds the designer buttons by index so _Vender can loop over them; every constructor fills
    ''' it through InitializeControl before assigning _Vender.
    ''' </summary>
    Private _rdoPLC(3) As UnselectRadioButton
    Private Sub InitializeControl()
        _rdoPLC(0) = rdoPLC0
        _rdoPLC(1) = rdoPLC1
        _rdoPLC(2) = rdoPLC2
        _rdoPLC(3) = rdoPLC3

        _rdoPLC(0).Enabled = _fSelectable(0)
        _rdoPLC(1).Enabled = _fSelectable(1)
        _rdoPLC(2).Enabled = _fSelectable(2)
        _rdoPLC(3).Enabled = _fSelectable(3)
    End Sub
    Public Property _Vender() As Integer
        Get
            Dim i As Integer
            ' Returns the index of the first button that is both enabled and checked; with none
            ' such it returns 0, even if button 0 is disabled.
            For i = 0 To _rdoPLC.Length - 1
                If _rdoPLC(i).Enabled AndAlso _rdoPLC(i).Checked Then
                    Return i
                End If
            Next
            Return 0
        End Get
        Set(ByVal value As Integer)
            Dim i As Integer
            For i = 0 To _rdoPLC.Length - 1
                If i = value Then
                    If _rdoPLC(i).Enabled Then
                        _rdoPLC(i).Checked = True
                        Exit For
                    End If
                End If
            Next
            ' The loop leaves i equal to the array length only when value is out of range or its
            ' button is disabled; the first enabled brand is then checked.
            If i >= _rdoPLC.Length Then
                For i = 0 To _rdoPLC.Length - 1
                    If _rdoPLC(i).Enabled Then
                        _rdoPLC(i).Checked = True
                        Exit For
                    End If
                Next
            End If
        End Set
    End Property


    Public Shared Sub _SetupAvailableVender()
        Dim cfgfile As String = Path.Combine(SharedData.DefaultPath, "config.ini")
        ' Without the file the flags keep their current values.
        If Not File.Exists(cfgfile) Then Exit Sub

        Dim cfg As New IniFileAccess(cfgfile)
        Dim vndr As Integer = cfg.GetValueInt("Setup", "Vender", 3)  ' and these argument, for default vender visible/invisible setting. 3 means MITSUBISHI and OMRON
        cfg = Nothing

        Dim mask As Integer = 1
        ' Bit i of the value enables button i; for example 5 (binary 101) enables buttons 0 and 2
        ' and disables 1 and 3.
        For i As Integer = 0 To _fSelectable.Length - 1
            If (vndr And mask) Then
                _fSelectable(i) = True
            Else
                _fSelectable(i) = False
            End If
            mask <<= 1
        Next
    End Sub

    Private Sub frmSelectPLC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' In a form shown with ShowDialog, setting DialogResult closes it with that
                ' result.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                e.Handled = True                ' OK
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                e.Handled = True
        End Select
    End Sub
End Class
