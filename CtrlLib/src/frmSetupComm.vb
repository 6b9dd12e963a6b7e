' Edits the connection settings held in one SetupCommData for a PLC link: the constructor builds
' the control lists and the protocol name table, then ViewControls copies every stored field into
' the controls. Changing the vendor text, whether on load or through the PLC selection dialog,
' runs ChangeProtocolList, which fills the protocol choices and calls SetControlEnabled to choose
' the Ethernet or serial panel and the detail groups from the protocol code. A later change of the
' protocol text runs SetControlEnabled again, and that method may itself reset the protocol text
' to a vendor default. OK or Return validates with CheckSettingValue before ApplyParameter writes
' the controls back into _SetData and the dialog result becomes OK.
Option Strict On
Option Explicit On
Option Infer Off

Public Class frmSetupComm
#Region "定数"
    ''' <summary>
    ''' Display names for the protocols; each is both a key of _PrtclDic and an entry of the
    ''' protocol list, and is matched by exact text against lblProtocol.Text, so editing one string
    ''' changes which code is looked up and saved.
    ''' </summary>
    Private Const PRTCL_MC1E As String = "MCプロトコル(1E)"
    Private Const PRTCL_MC3E As String = "MCプロトコル(3E)"
    Private Const PRTCL_MC4E As String = "MCプロトコル(4E)"
    Private Const PRTCL_FINS As String = "FINS(Ether)"
    Private Const PRTCL_HIGH As String = "上位リンク"
    Private Const PRTCL_PC As String = "PCリンク(Ether)"
    Private Const PRTCL_MC1C As String = "MCプロトコル(1C)"
    Private Const PRTCL_MC2C As String = "MCプロトコル(2C)"
    Private Const PRTCL_MC3C As String = "MCプロトコル(3C)"
    Private Const PRTCL_MC4C As String = "MCプロトコル(4C)"
    Private Const PRTCL_FINS_S As String = "FINS(Serial)"
    Private Const PRTCL_KV As String = "KVモード(上位リンク)"
    Private Const PRTCL_MODE1 As String = "プロトコルモード1"
    Private Const PRTCL_MODE4 As String = "プロトコルモード4"
    Private Const PRTCL_PC_S As String = "PCリンク(Serial)"
#End Region

#Region "フィールド"
    ''' <summary>
    ''' Settings being edited; read by ViewControls on load and overwritten field by field in
    ''' ApplyParameter.
    ''' </summary>
    Private _SetData As SetupCommData
    ''' <summary>
    ''' Connection index, kept in the range 0 to 7 by the constructor.
    ''' </summary>
    Private _SetupCnn As Integer
    ''' <summary>
    ''' Vendor as the integer value of PLC.VenderName; set on load, by the dialog, by
    ''' ChangeProtocolList and by CheckSettingValue, and passed to SetControlEnabled and saved by
    ''' ApplyParameter.
    ''' </summary>
    Private _Vender As Integer
    ''' <summary>
    ''' Maps each protocol display name to its numeric code 0 to 14; SetControlEnabled branches on
    ''' these codes and ApplyParameter stores them.
    ''' </summary>
    Private _PrtclDic As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Index i of this array corresponds to AccessStnType value i, so ViewControls can check the
    ''' saved CPU type directly by index.
    ''' </summary>
    Private _rdoMCCPU(2) As UnselectRadioButton
    ''' <summary>
    ''' Labels whose values CheckSettingValue range-checks against their own Minimum and Maximum
    ''' before anything is saved.
    ''' </summary>
    Private _lblData As List(Of DataLabel)
#End Region

#Region "コンストラクタ"
    Public Sub New(ByVal dat As SetupCommData, ByVal cn As Integer)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If cn < 0 Then
            ' Clamps the index: for example -3 becomes 0 and 9 becomes 7.
            cn = 0
        End If
        If cn >= 8 Then
            cn = 7
        End If

        _SetData = dat
        _SetupCnn = cn

        ' The control array and the protocol table must exist before ViewControls, which indexes
        ' _rdoMCCPU and searches _PrtclDic.
        InitializeControlArray()

        InitializeProtocolName()

        ViewControls()

    End Sub

    '''----------------------------------------------------------------------
    ''' <summary>
    ''' コントロール配列を初期化します。
    ''' </summary>
    ''' <remarks></remarks>
    '''----------------------------------------------------------------------
    Private Sub InitializeControlArray()

        _rdoMCCPU(0) = rdoMCCPU0
        _rdoMCCPU(1) = rdoMCCPU1
        _rdoMCCPU(2) = rdoMCCPU2

        ' Order in this list has no effect; the list is only walked for validation.
        _lblData = New List(Of DataLabel)
        _lblData.Add(lblMCFormat)
        _lblData.Add(lblTimeout)

        _lblData.Add(lblMCNet)
        _lblData.Add(lblMCPC)
        _lblData.Add(lblMCIO)
        _lblData.Add(lblMCStn)
        _lblData.Add(lblMCCPU)

        _lblData.Add(lblFINSDNA)
        _lblData.Add(lblFINSDA1)
        _lblData.Add(lblFINSDA2)
        _lblData.Add(lblFINSUnit)
        _lblData.Add(lblFINSResWait)

        _lblData.Add(lblPCCPU)
        _lblData.Add(lblPCStation)
        _lblData.Add(lblPCWait)

    End Sub

    '''----------------------------------------------------------------------
    ''' <summary>
    ''' プロトコル名を初期化します。
    ''' </summary>
    ''' <remarks></remarks>
    '''----------------------------------------------------------------------
    Private Sub InitializeProtocolName()

        ' Codes 6 to 14 are the ones SetControlEnabled treats as serial; every key must be unique
        ' or Add throws.
        _PrtclDic = New Dictionary(Of String, Integer)
        _PrtclDic.Add(PRTCL_MC1E, 0)
        _PrtclDic.Add(PRTCL_MC3E, 1)
        _PrtclDic.Add(PRTCL_MC4E, 2)
        _PrtclDic.Add(PRTCL_FINS, 3)
        _PrtclDic.Add(PRTCL_HIGH, 4)
        _PrtclDic.Add(PRTCL_PC, 5)
        _PrtclDic.Add(PRTCL_MC1C, 6)
        _PrtclDic.Add(PRTCL_MC2C, 7)
        _PrtclDic.Add(PRTCL_MC3C, 8)
        _PrtclDic.Add(PRTCL_MC4C, 9)
        _PrtclDic.Add(PRTCL_FINS_S, 10)
        _PrtclDic.Add(PRTCL_KV, 11)
        _PrtclDic.Add(PRTCL_MODE1, 12)
        _PrtclDic.Add(PRTCL_MODE4, 13)
        _PrtclDic.Add(PRTCL_PC_S, 14)

    End Sub

#End Region

#Region "メソッド"

    ''' <summary>
    ''' Copies the stored settings into the controls; setting the vendor and protocol texts may fire
    ''' their TextChanged handlers, so the panels are reconfigured part way through this method.
    ''' </summary>
    Private Sub ViewControls()

        Dim setdat As SetupCommData = _SetData

        ' 名称
        txtName.Text = setdat.Name

        ' メーカーの表示
        _Vender = setdat.Vender
        ' The enum name produced here is the same text ChangeProtocolList and CheckSettingValue
        ' compare against; if it changes the label text, lblVender_TextChanged rebuilds the
        ' protocol list at this point, while the protocol text is still unset, so
        ' SetControlEnabled first applies the vendor's default protocol.
        lblVender.Text = CType(setdat.Vender, PLC.VenderName).ToString

        ' Protocolの表示
        Dim prtcl As Integer = setdat.Protocol

        ' Reverse lookup from code to name; values in the table are unique, so at most one key
        ' matches, and an unknown code leaves lblProtocol.Text as it was.
        Dim dKv As KeyValuePair(Of String, Integer)
        For Each dKv In _PrtclDic
            If dKv.Value = prtcl Then
                ' Setting the saved protocol name here fires lblProtocol_TextChanged, which reruns
                ' SetControlEnabled for the real protocol; the serial values assigned further down
                ' then replace any defaults that call forced, such as those for KV mode.
                lblProtocol.Text = dKv.Key
                Exit For
            End If
        Next

        ' For MC 4C, a value of 5 means binary, but the radio button set just below from IsAscii
        ' is what ends up checked.
        lblMCFormat._Data.Value = setdat.MCFormat

        ' MCプロトコルのデータフォーマット
        If setdat.IsAscii Then
            rdoFormat1.Checked = True
        Else
            rdoFormat0.Checked = True
        End If

        ' 通信timeout[ms]
        lblTimeout._Data.Value = setdat.Timeout

        ' ソケット選択
        If setdat.IsUDP Then
            ucEther._IsUDP = True
        Else
            ucEther._IsUDP = False
        End If

        ' IPアドレス
        ucEther._Ctrl._Data = setdat.IPAddress

        ' 相手ポート番号
        ucEther._Port = setdat.Port

        ' バインドポート番号
        ucEther._Bind = setdat.BindPort

        ' バインドアダプタ
        ucEther._Adapter = setdat.BindAdapter

        ' シリアルポートの表示
        ucSerial._COMPort = setdat.COMPort

        ' ボーレート
        ucSerial._Ctrl._BaudRate = setdat.BaudRate

        ' データ長
        ucSerial._Ctrl._DataLength = setdat.DataBit

        ' ストップビット
        ucSerial._Ctrl._StopBit = setdat.StopBit

        ' パリティビット
        ucSerial._Ctrl._ParityBit = setdat.Parity

        ' アクセス先CPU種別
        _rdoMCCPU(setdat.AccessStnType).Checked = True

        ' ネットワーク番号
        lblMCNet._Data.Value = setdat.NetworkNumber

        ' PC番号
        lblMCPC._Data.Value = setdat.PCNumber

        ' 要求先ユニットI/O番号
        lblMCIO._Data.Value = setdat.RequestIONo

        ' 要求先ユニット局番号
        lblMCStn._Data.Value = setdat.RequestStnNo

        ' CPU監視タイマー
        lblMCCPU._Data.Value = setdat.CpuWatchTimer

        ' C24局番号
        lblMCC24._Data.Value = setdat.StnNoC24

        ' サムチェック
        If setdat.NoSumCheckFlag Then
            ' NoSumCheckFlag True selects rdoMCSum1, the no-sum-check button; ApplyParameter reads
            ' it back the same way.
            rdoMCSum1.Checked = True
        Else
            rdoMCSum0.Checked = True
        End If

        ' 送信先ネットワークアドレス(DNA)
        lblFINSDNA._Data.Value = setdat.DNA

        ' 送信先ノードアドレス1(DA1)
        lblFINSDA1._Data.Value = setdat.DA1

        ' 送信先ノードアドレス2(DA2)
        lblFINSDA2._Data.Value = setdat.DA2

        ' 接続先ユニットNo.
        lblFINSUnit._Data.Value = setdat.UnitNumber

        ' レスポンスウェイト時間(10ms)
        lblFINSResWait._Data.Value = setdat.ResponseWaitTime

        ' パソコンリンクCPU番号
        lblPCCPU._Data.Value = setdat.CPUNumber

        ' Station番号
        lblPCStation._Data.Value = setdat.StationNo

        ' 応答時間
        lblPCWait._Data.Value = setdat.WaitTimer


    End Sub

#Region "PLC選択ダイヤログ関連"
    '''----------------------------------------------------------------------
    ''' <summary>
    ''' PLC選択ダイヤログを表示します。
    ''' </summary>
    ''' <remarks></remarks>
    '''----------------------------------------------------------------------
    Private Sub SelectVenderDialog()
        ' The current vendor name is handed to the selection dialog as its starting value.
        Dim frmSel As New frmSelectPLC(lblVender.Text)

        If frmSel.ShowDialog(Me) = DialogResult.OK Then

            ' Converts the chosen vendor code to its enum name so it can be compared with the
            ' label text.
            Dim vndr As String = CType(frmSel._Vender, PLC.VenderName).ToString
            ' _Vender is updated even when the vendor is unchanged.
            _Vender = frmSel._Vender
            ' The protocol list is rebuilt only when the vendor actually changes, so reopening the
            ' dialog and keeping the same vendor preserves the current protocol.
            If lblVender.Text <> vndr Then

                ' Changing the text fires lblVender_TextChanged, which already rebuilds the list;
                ' the call below repeats that work once the first call has finished.
                lblVender.Text = vndr

                ChangeProtocolList(vndr)

            End If
        End If

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frmSel.Dispose()
        frmSel = Nothing

    End Sub

    '''----------------------------------------------------------------------
    ''' <summary>
    ''' プロトコル名リストを変更します。
    ''' </summary>
    ''' <param name="vndr"></param>
    ''' <remarks></remarks>
    '''----------------------------------------------------------------------
    Private Sub ChangeProtocolList(ByVal vndr As String, Optional ByVal fWithCheck As Boolean = True)

        ' Static flag, kept per form instance, that stops this method running inside itself while
        ' the protocol label and control states are being changed.
        Static fReentrant As Boolean = False

        Dim strList As New List(Of String)

        ' 再入の場合は終わる
        If fReentrant Then Exit Sub

        ' 再入を設定
        fReentrant = True

        ' Branches on the label text, not on the vndr argument, and sets _Vender to match the
        ' branch taken.
        Select Case lblVender.Text

            Case PLC.VenderName.MITSUBISHI.ToString
                _Vender = PLC.VenderName.MITSUBISHI

                ' Dic(MCプロトコル) = 0,1,2,6,7,8,9
                strList.Add(PRTCL_MC1E)     '0
                ' Keyence below reuses the 3E and 4E names, so one display name can belong to two
                ' vendors' lists.
                strList.Add(PRTCL_MC3E)     '1
                strList.Add(PRTCL_MC4E)     '2
                strList.Add(PRTCL_MC1C)     '6
                strList.Add(PRTCL_MC2C)     '7
                strList.Add(PRTCL_MC3C)     '8
                strList.Add(PRTCL_MC4C)     '9

            Case PLC.VenderName.OMRON.ToString
                _Vender = PLC.VenderName.OMRON

                ' Dic(FINS) = 3,10
                strList.Add(PRTCL_FINS)     '3
                strList.Add(PRTCL_FINS_S)   '10

            Case PLC.VenderName.KEYENCE.ToString
                _Vender = PLC.VenderName.KEYENCE

                ' Dic(上位リンク) = 1,2,4,11,12,13
                strList.Add(PRTCL_HIGH)     '4
                strList.Add(PRTCL_MC3E)     '1
                strList.Add(PRTCL_MC4E)     '2
                strList.Add(PRTCL_KV)       '11
                strList.Add(PRTCL_MODE1)    '12
                strList.Add(PRTCL_MODE4)    '13

            Case PLC.VenderName.YOKOGAWA.ToString
                _Vender = PLC.VenderName.YOKOGAWA

                ' Dic(PCリンク) = 5,14
                strList.Add(PRTCL_PC)       '5
                strList.Add(PRTCL_PC_S)     '14

            ' An unknown or empty vendor is logged, the guard is cleared so later calls are not
            ' blocked, and the previous protocol list and control states stay as they were.
            Case Else
                DebugLog.WriteMessage("VenderName = " & lblVender.Text)
                fReentrant = False
                Exit Sub

        End Select

        ' プロトコル名のリストをセット
        lblProtocol._Item = strList.ToArray

        ' コントロールの有効/無効
        SetControlEnabled(_Vender)

        ' 再入を解除
        fReentrant = False

    End Sub

    '''----------------------------------------------------------------------
    ''' <summary>
    ''' コントロールの有効/無効を設定します。
    ''' </summary>
    ''' <param name="vndr"></param>
    ''' <remarks></remarks>
    '''----------------------------------------------------------------------
    Private Sub SetControlEnabled(ByVal vndr As Integer)

        ' Guards against the re-entry caused when this method assigns lblProtocol.Text, which
        ' fires lblProtocol_TextChanged and would call back in here.
        Static fReentrant As Boolean = False

        ' 再入の場合は終わる
        If fReentrant Then Exit Sub

        ' 再入を設定
        fReentrant = True

        Dim prtcl As Integer
        ' A protocol name that is not in the table, including an empty one, becomes -1; that
        ' selects the Ethernet panel and the vendor's Case Else branch, which writes that vendor's
        ' default protocol.
        If Not _PrtclDic.TryGetValue(lblProtocol.Text, prtcl) Then
            prtcl = -1
        End If

        ' 通信コントロールの設定
        Select Case prtcl

            ' Serial protocols show the serial panel and re-enable its data, stop and parity
            ' groups.
            Case 6, 7, 8, 9, 10, 11, 12, 13, 14
                ' シリアルコントロールの表示
                ucEther.Visible = False
                ucSerial.Visible = True
                ucSerial._Ctrl.grpData.Enabled = True
                ucSerial._Ctrl.grpStop.Enabled = True
                ucSerial._Ctrl.grpParity.Enabled = True

            ' Every Case Else default chosen below (MC 3E, FINS Ethernet, upper link, PC link
            ' Ethernet) is an Ethernet protocol, so the panel chosen here for -1 already matches
            ' the default written.
            Case Else
                ' Etherコントロールの表示
                ucEther.Visible = True
                ucSerial.Visible = False

        End Select

        ' フォーマットの設定
        If vndr <> PLC.VenderName.MITSUBISHI Then
            ' 三菱のみ(1,2,3,4)
            lblMCFormat._Data.Maximum = 5
            ' For vendors other than Mitsubishi the format label is locked with a maximum of 5, so
            ' its value still passes the range check.
            lblMCFormat.Enabled = False
        End If

        ' Venderごとの有効/無効
        Select Case vndr

            Case PLC.VenderName.MITSUBISHI
                ' 三菱の場合は、MCプロトコル

                Select Case prtcl
                    ' Ethernet MC frames let the user pick ASCII or binary, but the format number
                    ' is locked.
                    Case 0, 1, 2
                        ' MCプロトコル(1E, 3E, 4E)の場合
                        grpFormat.Enabled = True    ' グループボックス有効

                        lblMCFormat._Data.Maximum = 5
                        lblMCFormat.Enabled = False


                    ' For 1C to 3C the format is fixed to ASCII and the number is editable up to
                    ' 4; a stored 5 then fails CheckSettingValue until it is lowered.
                    Case 6, 7, 8
                        ' MCプロトコル(1C,2C,3C)の場合
                        grpFormat.Enabled = False   ' グループボックス無効
                        rdoFormat1.Checked = True   ' アスキー固定

                        lblMCFormat._Data.Maximum = 4
                        lblMCFormat.Enabled = True

                    ' For 4C the format number decides the encoding: a value of 5 selects binary
                    ' and anything else selects ASCII, the same rule lblMCFormat_TextChanged
                    ' applies while the user edits.
                    Case 9
                        ' MCプロトコル(4C)の場合
                        grpFormat.Enabled = False   ' グループボックス無効
                        If lblMCFormat._Data.Value = 5 Then
                            rdoFormat0.Checked = True   ' バイナリ
                        Else
                            rdoFormat1.Checked = True   ' アスキー
                        End If

                        lblMCFormat._Data.Maximum = 5
                        lblMCFormat.Enabled = True

                    ' Any protocol not valid for Mitsubishi falls back to MC 3E, configured
                    ' exactly as case 1 would configure it.
                    Case Else
                        grpFormat.Enabled = True    ' グループボックス有効
                        lblMCFormat._Data.Maximum = 5
                        lblMCFormat.Enabled = False
                        ' MCプロトコルで無ければ(3E)とする
                        lblProtocol.Text = PRTCL_MC3E

                End Select

                ' Only the Mitsubishi detail group is shown for this vendor.
                grpDetail0.Visible = True       ' 三菱のグループボックス
                grpDetail1.Visible = False      ' 三菱以外のグループボックス
                grpDetail2.Visible = False
                grpDetail3.Visible = False

                ' アクセス先CPU種別の有効
                grpAccCPU.Enabled = True

                ' C24局番号に変換
                Label20.Text = "*C24局番号"

                ' サムチェック　を有効
                Label21.Text = "*サムチェック"

            Case PLC.VenderName.OMRON
                ' オムロンの場合は、FINS, FINS(S)

                grpFormat.Enabled = False   ' グループボックス無効
                Select Case prtcl
                    ' FINS over Ethernet is fixed to binary, FINS over serial to ASCII.
                    Case 3
                        ' FINSの場合
                        rdoFormat0.Checked = True   ' バイナリ固定
                    Case 10
                        ' FINS(S)の場合
                        rdoFormat1.Checked = True   ' アスキー固定
                    ' Any other protocol falls back to FINS over Ethernet with binary format.
                    Case Else
                        rdoFormat0.Checked = True   ' バイナリ
                        lblProtocol.Text = PRTCL_FINS
                End Select
                grpDetail0.Visible = False      ' 三菱のグループボックス
                grpDetail1.Visible = True       ' 三菱以外のグループボックス
                grpDetail2.Visible = False
                grpDetail3.Visible = False


            ' All detail groups are hidden first, then the protocol branch below shows the one it
            ' needs.
            Case PLC.VenderName.KEYENCE
                ' キーエンスの場合

                grpDetail0.Visible = False      ' 三菱のグループボックス
                grpDetail1.Visible = False      ' 三菱以外のグループボックス
                grpDetail2.Visible = False
                grpDetail3.Visible = False

                Select Case prtcl
                    ' MC 3E/4E on this vendor reuses the Mitsubishi detail group but keeps the CPU
                    ' type choice disabled.
                    Case 1, 2
                        ' MCプロトコル(3E, 4E)

                        grpFormat.Enabled = True    ' グループボックス有効
                        grpDetail0.Visible = True       ' 三菱のグループボックス

                        ' アクセス先CPU種別の無効
                        grpAccCPU.Enabled = False

                    Case 4
                        ' 上位リンク

                        ' 上位リンクの場合は、グループボックス無効
                        grpFormat.Enabled = False

                        ' アスキー選択
                        rdoFormat1.Checked = True

                        grpDetail2.Visible = True   ' 上位リンク詳細設定グループボックス有効

                    Case 11, 12, 13
                        ' KVモード(上位リンク), プロトコルモード1, 4

                        ' アスキー選択
                        grpFormat.Enabled = False
                        rdoFormat1.Checked = True

                        ' Choosing KV mode forces the serial control's data length, stop bit and
                        ' parity to 8, 0 and 2, replacing whatever was set before.
                        If prtcl = 11 Then
                            ' KVの場合
                            grpDetail2.Visible = True       ' 上位リンク詳細設定グループボックス有効
                            ucSerial._Ctrl._DataLength = 8
                            ucSerial._Ctrl._StopBit = 0
                            ucSerial._Ctrl._ParityBit = 2

                        Else
                            ' プロトコル1, 4の場合
                            grpDetail0.Visible = True           ' 三菱の詳細設定を表示
                        End If


                    ' Any protocol not valid for Keyence falls back to upper link, set up as in
                    ' case 4.
                    Case Else
                        grpFormat.Enabled = False
                        ' アスキー選択
                        rdoFormat1.Checked = True

                        grpDetail2.Visible = True       ' 上位リンク詳細設定グループボックス有効

                        lblProtocol.Text = PRTCL_HIGH

                End Select


                ' アクセス先CPU種別の無効
                grpAccCPU.Enabled = False

                ' C24局番号に変換
                Label20.Text = "*KV局番"

                ' サムチェック　を無効
                Label21.Text = "*チェックサム"

            ' Both codes 5 and 14 keep the current text; anything else falls back to PC link over
            ' Ethernet.
            Case PLC.VenderName.YOKOGAWA
                ' 横河の場合は、パソコンリンク

                ' アスキー、バイナリとも有効
                grpFormat.Enabled = True


                Select Case prtcl
                    Case 5
                        ' パソコンリンク(Ether)
                    Case 14
                        ' パソコンリンク(Serial)
                    Case Else
                        lblProtocol.Text = PRTCL_PC
                End Select


                ' 4番目のグループボックスのみ有効とする
                grpDetail0.Visible = False      ' 三菱のグループボックス
                grpDetail1.Visible = False      ' 三菱以外のグループボックス
                grpDetail2.Visible = False
                grpDetail3.Visible = True

        End Select

        ' The guard is cleared only when the method reaches its end.
        fReentrant = False

    End Sub

    '''----------------------------------------------------------------------
    ''' <summary>
    ''' 設定値の正当性をチェックします。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '''----------------------------------------------------------------------
    Private Function CheckSettingValue() As Boolean

        ' PLCベンダー名のチェック
        Select Case lblVender.Text
            ' Re-derives _Vender from the label text; an empty or unknown vendor name fails
            ' validation at once.
            Case PLC.VenderName.MITSUBISHI.ToString
                _Vender = PLC.VenderName.MITSUBISHI

            Case PLC.VenderName.OMRON.ToString
                _Vender = PLC.VenderName.OMRON

            Case PLC.VenderName.KEYENCE.ToString
                _Vender = PLC.VenderName.KEYENCE

            Case PLC.VenderName.YOKOGAWA.ToString
                _Vender = PLC.VenderName.YOKOGAWA

            Case Else
                ' After this check the protocol list is rebuilt for the vendor, which can also
                ' correct an invalid protocol text to the vendor's default.
                Return False

        End Select

        ' 取得しているプロトコルリストの更新
        ChangeProtocolList(lblVender.Text, False)

        ' プロトコル表示の正当性チェック
        Dim flg As Boolean
        ' The protocol text must be one of the listed names, which also guarantees the
        ' _PrtclDic.Item lookup in ApplyParameter finds it.
        flg = False
        Dim dprtcl As String
        For Each dprtcl In lblProtocol._Item
            If dprtcl = lblProtocol.Text Then
                flg = True
                Exit For
            End If
        Next

        'ある...flg = True
        'ない...flg = false
        If Not flg Then
            Return False
        End If

        ' MCプロトコル形式の選択チェック
        If rdoFormat0.Checked = False AndAlso rdoFormat1.Checked = False Then
            ' どちらもチェックされていなければアウト
            Return False
        End If

        ' アクセス先CPU種別のチェック
        If rdoMCCPU0.Checked = False AndAlso _
            rdoMCCPU1.Checked = False AndAlso _
            rdoMCCPU2.Checked = False Then
            ' どれもチェックされていなければアウト
            Return False
        End If

        ' サムチェックのチェック
        If rdoMCSum0.Checked = False AndAlso _
            rdoMCSum1.Checked = False Then
            ' どちらもチェックされていなければアウト
            Return False
        End If

        ' すべてのDataLabelの範囲チェック
        For Each lbl As DataLabel In _lblData
            ' Each listed label needs non-empty text and a value within its own Minimum and
            ' Maximum; because SetControlEnabled changes Maximum per protocol, the same value can
            ' pass for 4C (max 5) and fail for 1C (max 4).
            With lbl
                If .Text Is Nothing OrElse .Text = "" Then
                    Return False
                End If
                If ._Data.Value < ._Data.Minimum Then
                    Return False
                End If
                If ._Data.Value > ._Data.Maximum Then
                    Return False
                End If
            End With
        Next

        ' Reached only when the vendor, protocol, all three radio groups and all listed labels
        ' pass.
        Return True

    End Function

    '''----------------------------------------------------------------------
    ''' <summary>
    ''' コントロールの値を取り込みます。
    ''' </summary>
    ''' <remarks></remarks>
    '''----------------------------------------------------------------------
    Private Sub ApplyParameter()

        ' 名称
        _SetData.Name = txtName.Text

        ' ベンダー
        _SetData.Vender = _Vender

        ' プロトコル
        _SetData.Protocol = _PrtclDic.Item(Me.lblProtocol.Text)

        ' MCプロトコル形式
        _SetData.IsAscii = Me.rdoFormat1.Checked

        ' データフォーマット
        _SetData.MCFormat = lblMCFormat._Data.Value

        ' 通信待ち時間
        _SetData.Timeout = lblTimeout._Data.Value

        ' Etherコントロール
        With ucEther

            ' ソケット
            _SetData.IsUDP = ._IsUDP

            ' IPアドレス
            _SetData.IPAddress = ._Ctrl._Data

            ' ポート
            _SetData.Port = ._Port

            ' バインドポート
            _SetData.BindPort = ._Bind

            ' バインドアダプタ
            Dim adptr As String
            ' Empty text and Nothing both compare equal to "" in Visual Basic, so either one
            ' stores Nothing as the adapter.
            adptr = ._Adapter
            If adptr <> "" Then
                _SetData.BindAdapter = adptr

            Else
                _SetData.BindAdapter = Nothing

            End If

        End With

        ' シリアルコントロール
        With ucSerial

            ' COMポート
            _SetData.COMPort = ._COMPort

            With ._Ctrl

                ' ボーレート
                _SetData.BaudRate = ._BaudRate

                ' データ長
                _SetData.DataBit = ._DataLength

                ' ストップビット
                _SetData.StopBit = ._StopBit

                ' パリティビット
                _SetData.Parity = ._ParityBit

            End With

        End With

        ' アクセス先CPU種別
        If rdoMCCPU0.Checked Then
            ' These separate checks keep the last checked button; with none checked AccessStnType
            ' keeps its old value, a case CheckSettingValue already rejects.
            _SetData.AccessStnType = 0
        End If

        If rdoMCCPU1.Checked Then
            _SetData.AccessStnType = 1
        End If

        If rdoMCCPU2.Checked Then
            _SetData.AccessStnType = 2
        End If

        ' ネットワーク番号
        _SetData.NetworkNumber = lblMCNet._Data.Value

        ' PC番号
        _SetData.PCNumber = lblMCPC._Data.Value

        ' 要求先ユニットI/O番号
        _SetData.RequestIONo = lblMCIO._Data.Value

        ' 要求先ユニット局番号
        _SetData.RequestStnNo = lblMCStn._Data.Value

        ' CPU監視タイマー
        _SetData.CpuWatchTimer = lblMCCPU._Data.Value

        ' C24局番号
        _SetData.StnNoC24 = lblMCC24._Data.Value

        ' サムチェック
        _SetData.NoSumCheckFlag = rdoMCSum1.Checked

        ' 送信先ネットワークアドレス(DNA)
        _SetData.DNA = lblFINSDNA._Data.Value

        ' 送信先ノードアドレス1(DA1)
        _SetData.DA1 = lblFINSDA1._Data.Value

        ' 送信先ノードアドレス2(DA2)
        _SetData.DA2 = lblFINSDA2._Data.Value

        ' 接続先ユニットNo.
        _SetData.UnitNumber = lblFINSUnit._Data.Value

        ' レスポンスウェイト時間(10ms)
        _SetData.ResponseWaitTime = lblFINSResWait._Data.Value

        ' パソコンリンクCPU番号
        _SetData.CPUNumber = lblPCCPU._Data.Value

        ' Station番号
        _SetData.StationNo = lblPCStation._Data.Value

        ' 応答時間
        _SetData.WaitTimer = lblPCWait._Data.Value


    End Sub

#End Region

#End Region

#Region "イベント関連"

#Region "PLC選択ダイヤログ関連"
    ''' <summary>
    ''' ItemLabel._IsSelectionDoubleClick chooses whether a single or a double click opens the
    ''' vendor dialog, so exactly one of these two handlers acts.
    ''' </summary>
    Private Sub lblVender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVender.Click

        If Not ItemLabel._IsSelectionDoubleClick Then
            SelectVenderDialog()
        End If

    End Sub

    Private Sub lblVender_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVender.DoubleClick

        If ItemLabel._IsSelectionDoubleClick Then
            SelectVenderDialog()
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Empty vendor text is ignored so clearing the label does not rebuild the protocol list.
    ''' </summary>
    Private Sub lblVender_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVender.TextChanged

        If Not lblVender.Text = "" Then
            ChangeProtocolList(lblVender.Text)
        End If

    End Sub

    ''' <summary>
    ''' Uses the stored _Vender rather than the label text, so _Vender must already match the vendor
    ''' for the protocol's branch to be chosen.
    ''' </summary>
    Private Sub lblProtocol_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProtocol.TextChanged

        If Not lblProtocol.Text = "" Then

            SetControlEnabled(_Vender)

        End If

    End Sub

    ''' <summary>
    ''' Keeps the encoding in step with the format number while the user edits it, only for
    ''' Mitsubishi 4C; the text is compared with "5" as a string.
    ''' </summary>
    Private Sub lblMCFormat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMCFormat.TextChanged

        If lblVender.Text = PLC.VenderName.MITSUBISHI.ToString Then
            If lblProtocol.Text = PRTCL_MC4C Then
                If lblMCFormat.Text = "5" Then
                    rdoFormat0.Checked = True   ' バイナリ
                Else
                    rdoFormat1.Checked = True   ' アスキー
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Invalid input leaves the form open with no message; setting DialogResult on a modal form
    ''' closes it.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If CheckSettingValue() Then
            ApplyParameter()

            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    ''' <summary>
    ''' Resets only the Mitsubishi detail fields and the CPU type and sum check choices; the
    ''' connection, vendor and protocol fields are left untouched.
    ''' </summary>
    Private Sub btnMCDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMCDefault.Click

        ' アクセス先CPU種別:0..Qor　L シリーズモジュール
        rdoMCCPU0.Checked = True

        ' ネットワーク番号:0
        lblMCNet._Data.Value = 0

        ' PC番号:0xFF
        lblMCPC._Data.Value = 255

        ' 要求先ユニットI/O番号:0x3FF
        lblMCIO._Data.Value = 1023

        ' 要求先ユニット局番号:0
        lblMCStn._Data.Value = 0

        ' CPU監視タイマー:20
        lblMCCPU._Data.Value = 20

        ' C24局番号:0
        lblMCC24._Data.Value = 0

        ' サムチェック:有
        rdoMCSum0.Checked = True

    End Sub

    ''' <summary>
    ''' Resets all five FINS detail values to 0; other fields are left untouched.
    ''' </summary>
    Private Sub btnFINSDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFINSDefault.Click

        ' 送信先ネットワークアドレス(DNA):0
        lblFINSDNA._Data.Value = 0

        ' 送信先ノードアドレス1(DA1):0
        lblFINSDA1._Data.Value = 0

        ' 送信先ノードアドレス2(DA2):0
        lblFINSDA2._Data.Value = 0

        ' 接続先ユニットNo.:0
        lblFINSUnit._Data.Value = 0

        ' レスポンスウェイト時間(10ms):0
        lblFINSResWait._Data.Value = 0

    End Sub

    ''' <summary>
    ''' Return behaves like the OK button and Escape closes with Cancel; both are marked handled so
    ''' the key goes no further.
    ''' </summary>
    Private Sub frmSetupComm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                If CheckSettingValue() Then
                    ApplyParameter()

                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If

                e.Handled = True

            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Return or Escape in the name box or the tab control takes focus away from that control.
    ''' </summary>
    Private Sub AnyControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyDown, tabSetup.KeyDown
        If e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Escape Then
            Me.ActiveControl = Nothing
        End If
    End Sub

#End Region

End Class
