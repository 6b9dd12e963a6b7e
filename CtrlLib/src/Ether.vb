' Edits Ethernet connection settings inside a user control: the remote IP through the embedded
' ucIP control, the remote and bind ports, TCP or UDP, and an optional network adapter. Each
' property reads and writes its child control directly, so the controls themselves hold all state.
' _IsUDP and _Socket are two views of the same radio-button pair. The adapter checkbox decides
' whether _Adapter reports the label text and, through its CheckedChanged handler, whether the
' label is enabled.
Imports System.ComponentModel

Public Class Ether

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitializeAdapterInfo()
    End Sub

    ''' <summary>
    ''' Called only after InitializeComponent, because it touches controls the designer creates.
    ''' </summary>
    Private Sub InitializeAdapterInfo()
        chkAdapter.Checked = False
        lblAdapter._Item = PLC.NetworkAdapterInfo
        ' Set directly, because assigning False to a box that is already unchecked raises no
        ' CheckedChanged to disable the label.
        lblAdapter.Enabled = False
    End Sub

    <Description("IPAddressクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As IPAddress
        Get
            Return Me.ucIP
        End Get
    End Property

    <Description("接続先のPort番号を示します。"), DefaultValue(0)> _
    Public Property _Port() As Integer
        Get
            Return lblPort._Data.Value
        End Get
        Set(ByVal value As Integer)
            ' Keeps only the low 16 bits, so 70000 becomes 4464 and -1 becomes 65535.
            lblPort._Data.Value = (value And 65535)
        End Set
    End Property

    <Description("PC側のBindPortを示します。*通常は0を設定します。"), DefaultValue(0)> _
    Public Property _Bind() As Integer
        Get
            Return lblBind._Data.Value
        End Get
        Set(ByVal value As Integer)
            lblBind._Data.Value = (value And 65535)
        End Set
    End Property

    <Description("Socket種別(True: UDP, False: TCP)を示します。"), DefaultValue(False)> _
    Public Property _IsUDP() As Boolean
        Get
            Return rdoUDP.Checked
        End Get
        Set(ByVal value As Boolean)
            If value Then
                rdoUDP.Checked = True
            Else
                rdoTCP.Checked = True
            End If
        End Set
    End Property

    <Description("Socket種別(0以外: UDP, 0: TCP)を示します。"), DefaultValue(False)> _
    Public Property _Socket() As Integer
        Get
            Return If(rdoUDP.Checked, 1, 0)
        End Get
        Set(ByVal value As Integer)
            If value <> 0 Then
                rdoUDP.Checked = True
            Else
                rdoTCP.Checked = True
            End If
        End Set
    End Property

    <Description("使用するネットワークアダプタを示します。*通常は自動選択です。"), DefaultValue("")> _
    Public Property _Adapter() As String
        Get
            ' An unchecked box yields "" (automatic selection) even if the label still holds text.
            If chkAdapter.Checked Then
                Return lblAdapter.Text
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing and "" both clear the label and uncheck the box.
            If value Is Nothing OrElse value = "" Then
                chkAdapter.Checked = False
                lblAdapter.Text = ""
            Else
                chkAdapter.Checked = True
                lblAdapter.Text = value
            End If
        End Set
    End Property

    Private Sub chkAdapter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAdapter.CheckedChanged
        lblAdapter.Enabled = chkAdapter.Checked
    End Sub

End Class
