Imports System.ComponentModel

Public Class Serial

    <Description("SerialSetupクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As SerialSetup
        Get
            ' Returns the embedded control itself, so callers edit its settings directly.
            Return Me.ucSerialSetup
        End Get
    End Property

    <Description("接続先のCOMポート番号を示します。"), DefaultValue(1)> _
    Public Property _COMPort() As Integer
        Get
            ' The port number has no field of its own; it is stored in and read from lblCOM's
            ' value.
            Return lblCOM._Data.Value
        End Get
        Set(ByVal value As Integer)
            lblCOM._Data.Value = value
        End Set
    End Property

End Class
