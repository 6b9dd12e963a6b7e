'//////////////////////////////////////////////////////////////////////////
'描画部品用インタフェース
'//////////////////////////////////////////////////////////////////////////
Public Interface IDrawItem
    '描画条件を示します。
    Property ViewCondition() As ValueCompare
    'コメント
    Property Comment() As String
    'X
    Property X() As Integer
    'Y
    Property Y() As Integer
    '現在の画面の状態に応じたイメージ番号を返します。(負の場合、何も描画しない)
    Function CheckStatus() As Integer
    '引数として渡された Graphics オブジェクトに描画します。
    Sub Draw(ByVal g As System.Drawing.Graphics)
    '使用デバイス(又はマクロ)の一覧取得処理
    Function GetDeviceName(ByVal fOnlyUse As Boolean) As String
    '使用デバイスサイズ取得処理
    Function GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer

    ''' <summary>
    ''' Named ShouldSerialize or Reset plus the property name, so the designer pairs them with
    ''' ViewCondition: the first reports a non-default value, and the second restores the default.
    ''' </summary>
    Function ShouldSerializeViewCondition() As Boolean
    Sub ResetViewCondition()
End Interface

''' <summary>
''' Declares the same members as IDrawItem, but neither interface inherits the other, so a type
''' implementing only one cannot be passed where the other is required.
''' </summary>
Public Interface IDrawItem2
    '描画条件を示します。
    Property ViewCondition() As ValueCompare
    'コメント
    Property Comment() As String
    'X
    Property X() As Integer
    'Y
    Property Y() As Integer
    '現在の画面の状態に応じたイメージ番号を返します。(負の場合、何も描画しない)
    Function CheckStatus() As Integer
    '引数として渡された Graphics オブジェクトに描画します。
    Sub Draw(ByVal g As System.Drawing.Graphics)
    '使用デバイス(又はマクロ)の一覧取得処理
    Function GetDeviceName(ByVal fOnlyUse As Boolean) As String
    '使用デバイスサイズ取得処理
    Function GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer

    ''' <summary>
    ''' Same designer pair as in IDrawItem, here bound to IDrawItem2's ViewCondition.
    ''' </summary>
    Function ShouldSerializeViewCondition() As Boolean
    Sub ResetViewCondition()
End Interface
