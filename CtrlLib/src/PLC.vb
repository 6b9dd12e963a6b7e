''' <summary>
''' Wraps the native PLCLib.dll in one static facade in which every property and method is Shared.
''' Each per-connection setting is a property indexed by a connection number cn, and it passes
''' straight through to a native get/set pair, which keeps the state. Integer flags become Booleans
''' on the way. The read/write functions take device addresses as strings and parse them through
''' PLCDev into a device code, device number, bit number and connection. They refuse connections
''' that are not open, then hand the native routine the first element of a caller array. Only native
''' read/write failures are copied into one shared ErrorEventArgs and raised through ErrorOccurred,
''' while every path also returns its status code, so a connection must be configured and opened
''' with Open or Open2 before reads and writes reach the native layer.
''' </summary>
Public Class PLC

#Region "定数定義"
    'エラーコード
    Public Const MAX_CONNECTION As Integer = 8 '最大コネクション数

    ''' <summary>
    ''' Status values returned both by the native calls and by the wrappers below. RET_COMPLETED (0)
    ''' is the single value the wrappers test for success, so any other value, negative or positive,
    ''' takes the error path and raises ErrorOccurred.
    ''' </summary>
    Public Const RET_ALREADY_PROCESSING As Integer = -1 '既に処理中                            -1	        接続時既に接続処理を行っている場合
    Public Const RET_COMPLETED As Integer = 0 '正常終了                                         0	        処理が正常に終了した場合

    '以下4bit目がエラー種類(10秒単位) 5~8bit目が詳細コード
    Public Const RET_PARAMETER_ERROR As Integer = &H1000000 'パラメータエラー          &H00000002	        構造体指定項目が正しくない場合
    ''' <summary>
    ''' Each code in this block sets only the top byte of the Integer; RET_SEND_FAILURED, for
    ''' example, is &amp;H4000000 = 67,108,864. That keeps them clear of 0 and of
    ''' RET_ALREADY_PROCESSING (-1).
    ''' </summary>
    Public Const RET_SOCKET_ERROR As Integer = &H2000000 'ソケット作成エラー          &H00000002	    Windowsソケットの作成に失敗した場合
    ''' <summary>
    ''' Of this block, code in this class produces only RET_INVALID_ARGUMENT and RET_NOT_OPENED
    ''' itself. The others reach callers only as native return values passed through unchanged.
    ''' </summary>
    Public Const RET_CONNECTION_TIMEOUT As Integer = &H3000000 '接続タイムアウト             &H00000003	    TCPの場合、パラメータチェック時に接続指定がエラーであった場合
    Public Const RET_SEND_FAILURED As Integer = &H4000000 '送信エラー                        &H00000004	    送信処理が失敗した場合
    Public Const RET_COMMUNICATION_TIMEOUT As Integer = &H5000000 '応答受信タイムアウト      &H00000005	    応答処理のタイムアウトが発生した場合
    ''' <summary>
    ''' The read/write wrappers return RET_NOT_OPENED without calling the native routine when IsOpen
    ''' reports the connection closed, and no ErrorOccurred event fires for it.
    ''' </summary>
    Public Const RET_NOT_OPENED As Integer = &H6000000 '未オープン                           &H00000006	    未オープン状態で通信処理を要求した場合
    ''' <summary>
    ''' The wrappers return this when an address string fails to parse, a list count does not match
    ''' iSize, list entries resolve to different connections, or a bit operation names a device that
    ''' PLCDev.IsBitDev rejects.
    ''' </summary>
    Public Const RET_INVALID_ARGUMENT As Integer = &H7000000 'パラメータエラー               &H00000007	    構造体指定項目が正しくない場合
    Public Const RET_HEADER_INFO_ERROR As Integer = &H8000000 'ヘッダー情報エラー             &H00000008	    ヘッダー内にエラー情報がある場合
    Public Const RET_RECV_LENGTH_ERROR As Integer = &H9000000 '受信データ長エラー             &H00000009	    受信データの解析に失敗した場合
    Public Const RET_DEVICE_CODE_ERROR As Integer = &HA000000 'デバイスコードエラー             &H0000000A	デバイスコードの解析に失敗した場合
    Public Const RET_NOT_AVAILABLE_COMMAND As Integer = &HB000000 'コマンド使用不可エラー      &H0000000B	コマンドが使用不可 
    Public Const RET_NOT_ACCESSIBLE As Integer = &HC000000 'Access不可エラー                    &H0000000C	アクセスが不可能な場合（Gr,ヘッダ等）
    Public Const RET_UNIT_CODE_ERROR As Integer = &HD000000 '機器番号エラー                   &H0000000D	機器番号に使用不可の値が使用された場合
    Public Const RET_FINS_FLAME_ERROR As Integer = &HE000000 'FINSフレームエラー              &H0000000E	FINSフレーム中のService Idが使用不可/FINSヘッダの長さエラー

    '以下4bit目がエラー種類(10秒単位) 5~6bit目がサブ機器の種類 7~8bit目が詳細コード
    Public Const RET_COM_OPEN_ERROR As Integer = &H10000000 'シリアルポートオープンエラー(実行時エラー) &H10000000  シリアルポートのオープンに失敗した場合
    ''' <summary>
    ''' These codes start at &amp;H10000000, above every code in the previous block, and bit 31
    ''' stays clear, so all of them remain positive Integers.
    ''' </summary>
    Public Const RET_COM_SETTING_ERROR As Integer = &H11000000 'シリアルポート設定エラー      &H11000000  シリアルポートの設定処理に失敗した場合
    ''' <summary>
    ''' COM_SEND_ERROR and PLC_COM_RECV_ERROR lack the RET_ prefix, so a search for RET_ constants
    ''' will not find them.
    ''' </summary>
    Public Const COM_SEND_ERROR As Integer = &H12000000 '送信エラー(実行時エラー)            &H12000000	シリアルポートへの送信が失敗した場合(実行時エラー)
    Public Const PLC_COM_RECV_ERROR As Integer = &H13000000 '受信エラー                       &H13000000	PLCからの応答受信でタイムアウトや不正シーケンスが発生した場合
    Public Const RET_CHECK_SUM_ERROR As Integer = &H14000000 'チェックサムエラー              &H00900000	応答データに対するチェックサムを計算し、異常であった場合
#End Region

#Region "デバイスコードと名称の対応"
    'MCプロトコルのデバイスコード&デバイス名対応定数定義
    Public Const MC_DEV_SM As Integer = 0 '&HAOH SM
    ''' <summary>
    ''' The MC_DEV_ values are consecutive indices 0 to 27, not the hex values written in their
    ''' trailing comments. No code in this class converts one into the other.
    ''' </summary>
    Public Const MC_DEV_SD As Integer = 1 '&HA9H SD
    Public Const MC_DEV_X As Integer = 2 '&H9CH X
    Public Const MC_DEV_Y As Integer = 3 '&H9DH Y
    Public Const MC_DEV_M As Integer = 4 '&H90H M
    Public Const MC_DEV_L As Integer = 5 '&H92H L
    Public Const MC_DEV_F As Integer = 6 '&H93H F
    Public Const MC_DEV_V As Integer = 7 '&H94H V
    Public Const MC_DEV_B As Integer = 8 '&HA0H B
    Public Const MC_DEV_D As Integer = 9 '&HA8H D
    Public Const MC_DEV_W As Integer = 10 '&HB4H W
    Public Const MC_DEV_TS As Integer = 11 '&HC1H TS
    Public Const MC_DEV_TC As Integer = 12 '&HC0H TC
    Public Const MC_DEV_TN As Integer = 13 '&HC2H TN
    Public Const MC_DEV_SS As Integer = 14 '&HC7H SS
    Public Const MC_DEV_SC As Integer = 15 '&HC6H SC
    Public Const MC_DEV_SN As Integer = 16 '&HC8H SN
    Public Const MC_DEV_CS As Integer = 17 '&HC4H CS
    Public Const MC_DEV_CC As Integer = 18 '&HC3H CC
    Public Const MC_DEV_CN As Integer = 19 '&HC5H CN
    Public Const MC_DEV_SB As Integer = 20 '&HA1H SB
    Public Const MC_DEV_SW As Integer = 21 '&HB5H SW
    Public Const MC_DEV_S As Integer = 22 '&H98H S
    Public Const MC_DEV_DX As Integer = 23 '&HA2H DX
    Public Const MC_DEV_DY As Integer = 24 '&HA3H DY
    Public Const MC_DEV_Z As Integer = 25 '&HCCH Z
    Public Const MC_DEV_R As Integer = 26 '&HAFH R
    Public Const MC_DEV_ZR As Integer = 27 '&HB0H ZR

    '三菱機器番号定数一覧
    Public Const MC_UNIT_ANY As Integer = -1
    ''' <summary>
    ''' MC_UNIT_ANY sits at -1, below the 0 to 89 range of the unit indices that follow, so it can
    ''' never equal a concrete unit index.
    ''' </summary>
    Public Const MC_UNIT_QD35 As Integer = 0 '&H00H QD35
    Public Const MC_UNIT_Q62AD As Integer = 1 ' &H01H Q62AD
    Public Const MC_UNIT_Q62DA As Integer = 2 '&H02H Q62DA
    Public Const MC_UNIT_Q64ADDA As Integer = 3 '&H03H Q64AD-DA
    Public Const MC_UNIT_Q62HLC As Integer = 4 '&H04H Q62HLC
    Public Const MC_UNIT_Q64TCTT As Integer = 5 '&H05H Q64TC/TT
    Public Const MC_UNIT_Q61LD As Integer = 6 '&H06H Q61LD
    Public Const MC_UNIT_Q64TCTTBW As Integer = 7 '&H07H Q64TC/TT-BW
    Public Const MC_UNIT_Q64TD_VERB As Integer = 8 '&H08H Q64TD(Ver.B以前)
    Public Const MC_UNIT_Q64TD_VERC As Integer = 9 '&H09H Q64TD(Ver.C以降)
    Public Const MC_UNIT_Q68TD As Integer = 10 '&H0AH Q68TD
    Public Const MC_UNIT_Q68RD As Integer = 11 '&H0BH Q68RD
    Public Const MC_UNIT_QD51 As Integer = 12 '&H0CH QD51
    Public Const MC_UNIT_QD60 As Integer = 13 '&H0DH QD60
    Public Const MC_UNIT_QD62 As Integer = 14 '&H0EH QD62
    Public Const MC_UNIT_QD63 As Integer = 15 '&H0FH QD63
    Public Const MC_UNIT_QD64 As Integer = 16 '&H10H QD64
    Public Const MC_UNIT_QD70P As Integer = 17 '&H11H QD70PD
    Public Const MC_UNIT_QD70D As Integer = 18 '&H12H QD70PD
    Public Const MC_UNIT_QD72 As Integer = 19 '&H13H QD72
    Public Const MC_UNIT_QD75 As Integer = 20 '&H14H QD75
    Public Const MC_UNIT_QD81 As Integer = 21 '&H15H QD81
    Public Const MC_UNIT_QJ61BT11 As Integer = 22 '&H16H QJ61BT11
    Public Const MC_UNIT_QJ61CL12 As Integer = 23 '&H17H QJ61CL12
    Public Const MC_UNIT_QJ71C24 As Integer = 24 '&H18H QJ71C24
    Public Const MC_UNIT_QJ71AS92 As Integer = 25 '&H19H QJ71AS92
    Public Const MC_UNIT_QJ71CMO As Integer = 26 '&H1AH QJ71CMO
    Public Const MC_UNIT_QJ71E71 As Integer = 27 '&H1BH QJ71E71
    Public Const MC_UNIT_QJ71FL71 As Integer = 28 '&H1CH QJ71FL71
    Public Const MC_UNIT_QJ71MES As Integer = 29 '&H1DH QJ71MES
    Public Const MC_UNIT_QJ71WS As Integer = 30 '&H1EH QJ71WS
    ''' <summary>
    ''' The index sequence continues unbroken at 31 while the trailing codes jump, so no fixed
    ''' offset turns an index into its code.
    ''' </summary>
    Public Const MC_UNIT_AD61 As Integer = 31 '&H40H AD61
    Public Const MC_UNIT_A616AD As Integer = 32 '&H41H A616AD
    Public Const MC_UNIT_A616DA As Integer = 33 '&H42H A616DA
    Public Const MC_UNIT_A616TD As Integer = 34 '&H44H A616TD
    Public Const MC_UNIT_A62DA As Integer = 35 '&H46H A62DA
    Public Const MC_UNIT_A68AD As Integer = 36 '&H47H A68AD
    Public Const MC_UNIT_A68ADN As Integer = 37 '&H48H A68ADN
    Public Const MC_UNIT_A68DAV As Integer = 38 '&H4AH A68DAV
    Public Const MC_UNIT_A68RD As Integer = 39 '&H49H A68RD
    Public Const MC_UNIT_A84AD As Integer = 40 '&H4EH A84AD
    Public Const MC_UNIT_A81 As Integer = 41 '&H4CH A81
    Public Const MC_UNIT_A61 As Integer = 42 '&H4BH A61
    Public Const MC_UNIT_A62 As Integer = 43 '&H4DH A62
    Public Const MC_UNIT_AJ71PT11 As Integer = 44 '&H80H AJ71PT11/AJ71T11
    Public Const MC_UNIT_AJ61BT11 As Integer = 45 '&H81H AJ61BT11/AJ61T11
    Public Const MC_UNIT_AJ71C22 As Integer = 46 '&H82H AJ71C22
    Public Const MC_UNIT_AJ71C24 As Integer = 47 '&H83H AJ71C24
    Public Const MC_UNIT_AJ71UC24 As Integer = 48 '&H84H AJ71UC24
    Public Const MC_UNIT_AD51 As Integer = 49 '&H85H AD51
    Public Const MC_UNIT_AD51H As Integer = 50 '&H86H AD51H
    Public Const MC_UNIT_AJ71C21 As Integer = 51 '&H87H AJ71C21
    Public Const MC_UNIT_AJ71B62 As Integer = 52 '&H88H AJ71B62
    Public Const MC_UNIT_AJ71P41 As Integer = 53 '&H89H AJ71P21/R21
    Public Const MC_UNIT_AJ71E71 As Integer = 54 '&H8AH AJ71E71
    Public Const MC_UNIT_AD51FD As Integer = 55 '&H8BH AD51FD
    Public Const MC_UNIT_AD57G As Integer = 56 '&H8EH AD57(G)
    Public Const MC_UNIT_AS25VS As Integer = 57 '&H8FH(A) AS25VS S1/S2
    Public Const MC_UNIT_AS50VS As Integer = 58 '&H8FH(B) AS50VS(-S1/-S2/-S3)
    Public Const MC_UNIT_AS50VS_GN As Integer = 59 '&H8FH(C) AS50VS(-S1G/-S2G/-S3G/-GN)
    Public Const MC_UNIT_AD59 As Integer = 60 '&H90H AD59
    Public Const MC_UNIT_AD70 As Integer = 61 '&H92H AD70
    Public Const MC_UNIT_AD71 As Integer = 62 '&H93H AD71
    Public Const MC_UNIT_AD72 As Integer = 63 '&H94H AD72
    Public Const MC_UNIT_AD75 As Integer = 64 '&H95H AD75
    Public Const MC_UNIT_AJ61QBT11 As Integer = 65 '&HA0H AJ61QBT11
    Public Const MC_UNIT_AJ71QC24 As Integer = 66 '&HA1H AJ71QC24(N/N-R2/N-R4)
    Public Const MC_UNIT_AJ71QE71 As Integer = 67 '&HA5H AJ71QE71(-B2/-B5)
    Public Const MC_UNIT_A1SD61 As Integer = 68 '&HA2H A1SD61
    Public Const MC_UNIT_A1S62DA As Integer = 69 '&HA3H A1S62DA
    Public Const MC_UNIT_A1S62RD As Integer = 70 '&HA4H A1S62RD
    Public Const MC_UNIT_A1S64AD As Integer = 71 '&HA5H A1S64AD
    Public Const MC_UNIT_A1SJ71_C24R2 As Integer = 72 '&HA8H A1SJ71(E-)C24-R2
    Public Const MC_UNIT_A1SJ71_C24PRF As Integer = 73 '&HA9H A1SJ71(E-)C24-(PR/F)
    Public Const MC_UNIT_A1SJ71_C24R4 As Integer = 74 '&HC0H A1SJ71(E-)C24-R4
    Public Const MC_UNIT_A1SJ71E71 As Integer = 75 '&HA9H A1SJ71E71-B5
    Public Const MC_UNIT_A1SD70 As Integer = 76 '&HB0H A1SD70
    Public Const MC_UNIT_A1SD71 As Integer = 77 '&HB1H QD72
    Public Const MC_UNIT_A1SD75 As Integer = 78 '&HB2H QD75
    Public Const MC_UNIT_A1S63ADA As Integer = 79 '&HB3H A1S63ADA
    Public Const MC_UNIT_A1S64TCTT As Integer = 80 '&HB4H A1S64TCTT
    Public Const MC_UNIT_A1S64TCRT As Integer = 81 '&HB5H A1S64TCRT
    Public Const MC_UNIT_A1S64TCTRT As Integer = 82 '&HB6H A1S64TCTRT
    Public Const MC_UNIT_A1S62TCTT As Integer = 83 '&HB7H A1S62TCTT
    Public Const MC_UNIT_A1S62TCRT As Integer = 84 '&HB8H A1S62TCRT
    Public Const MC_UNIT_A1SJ71PT32 As Integer = 85 '&HE0H A1SJ71PT32(-S3)
    Public Const MC_UNIT_A1SJ61BT11 As Integer = 86 '&HE1H A1SJ61BT11
    Public Const MC_UNIT_A1SJ71QC24 As Integer = 87 '&HE2H A1SJ71QC24(-R4)
    Public Const MC_UNIT_A1SJ71QE71 As Integer = 88 '&HE3H A1SJ71QE71
    Public Const MC_UNIT_A1SJ61QBT11 As Integer = 89 '&HE4H A1SJ61QBT11

    '**************************************************************************************************
    'FINSコマンドのデバイスコード&デバイスエリア定数一覧
    Public Const FINS_DEVB_IO As Integer = 0 'IO   ビットエリア CIO内部入出力リレー
    Public Const FINS_DEVB_W As Integer = 1 'W    ビットエリア 内部補助リレー
    Public Const FINS_DEVB_H As Integer = 2 'H    ビットエリア ホールディングリレー
    Public Const FINS_DEVB_A As Integer = 3 'A    ビットエリア 特殊補助リレー
    Public Const FINS_DEVB_T As Integer = 4 'T    ビットエリア タイマの状態
    Public Const FINS_DEVB_C As Integer = 5 'C    ビットエリア カウンタの状態
    Public Const FINS_DEVB_D As Integer = 6 'D    ビットエリア DMエリア(4I/4N命令)
    Public Const FINS_DEVB_E As Integer = 7 'E    ビットエリア 拡張データメモリ
    Public Const FINS_DEVB_E0 As Integer = 8 'E0   ビットエリア EM現バンク      (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E1 As Integer = 9 'E1   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E2 As Integer = 10 'E2   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E3 As Integer = 11 'E3   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E4 As Integer = 12 'E4   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E5 As Integer = 13 'E5   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E6 As Integer = 14 'E6   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E7 As Integer = 15 'E7   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E8 As Integer = 16 'E8   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E9 As Integer = 17 'E9   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_EA As Integer = 18 'EA   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_EB As Integer = 19 'EB   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_EC As Integer = 20 'EC   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_ED As Integer = 21 'ED   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_EE As Integer = 22 'EE   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_EF As Integer = 23 'EF   ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E10 As Integer = 24 'E10  ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E11 As Integer = 25 'E11  ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E12 As Integer = 26 'E12  ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E13 As Integer = 27 'E13  ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E14 As Integer = 28 'E14  ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E15 As Integer = 29 'E15  ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E16 As Integer = 30 'E16  ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E17 As Integer = 31 'E17  ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVB_E18 As Integer = 32 'E18  ビットエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    ''' <summary>
    ''' These two bound the bit-area range 0 to 32 by naming its first and last entries. A new area
    ''' added after E18 falls outside the range until FINS_MAX_DEVB is moved to it.
    ''' </summary>
    Private Const FINS_MIN_DEVB As Integer = FINS_DEVB_IO
    Private Const FINS_MAX_DEVB As Integer = FINS_DEVB_E18

    ''' <summary>
    ''' Word areas follow the bit areas in the same order, offset by exactly 100: FINS_DEVB_D is 6
    ''' and FINS_DEVW_D is 106. The gap keeps bit and word indices from overlapping, and each range
    ''' holds 33 entries.
    ''' </summary>
    Public Const FINS_DEVW_IO As Integer = 100 'IO   ワードエリア CIO内部入出力リレー
    Public Const FINS_DEVW_W As Integer = 101 'W    ワードエリア 内部補助リレー
    Public Const FINS_DEVW_H As Integer = 102 'H    ワードエリア ホールディングリレー
    Public Const FINS_DEVW_A As Integer = 103 'A    ワードエリア 特殊補助リレー
    Public Const FINS_DEVW_T As Integer = 104 'T    ワードエリア タイマの現在値(PV)
    Public Const FINS_DEVW_C As Integer = 105 'C    ワードエリア カウンタの現在値(PV)
    Public Const FINS_DEVW_D As Integer = 106 'D    ワードエリア DMエリア
    Public Const FINS_DEVW_E As Integer = 107 'E    ワードエリア 拡張データメモリ
    Public Const FINS_DEVW_E0 As Integer = 108 'E0   ワードエリア EM現バンク      (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E1 As Integer = 109 'E1   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E2 As Integer = 110 'E2   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E3 As Integer = 111 'E3   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E4 As Integer = 112 'E4   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E5 As Integer = 113 'E5   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E6 As Integer = 114 'E6   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E7 As Integer = 115 'E7   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E8 As Integer = 116 'E8   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E9 As Integer = 117 'E9   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_EA As Integer = 118 'EA   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_EB As Integer = 119 'EB   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_EC As Integer = 120 'EC   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_ED As Integer = 121 'ED   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_EE As Integer = 122 'EE   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_EF As Integer = 123 'EF   ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E10 As Integer = 124 'E10  ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E11 As Integer = 125 'E11  ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E12 As Integer = 126 'E12  ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E13 As Integer = 127 'E13  ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E14 As Integer = 128 'E14  ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E15 As Integer = 129 'E15  ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E16 As Integer = 130 'E16  ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E17 As Integer = 131 'E17  ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    Public Const FINS_DEVW_E18 As Integer = 132 'E18  ワードエリア EM Bank指定可能 (EMの1プログラムあたり15bankまで使用可能)
    ''' <summary>
    ''' The word-area bounds are 100 and 132, so a value from 33 to 99 lies in neither FINS range.
    ''' </summary>
    Private Const FINS_MIN_DEVW As Integer = FINS_DEVW_IO
    Private Const FINS_MAX_DEVW As Integer = FINS_DEVW_E18

    'PCLコードのデバイスコード&デバイス名対応定数定義
    Public Const PCL_DEV_X As Integer = 0
    ''' <summary>
    ''' Unlike the FINS tables, the PCL_ values share one consecutive numbering. Bit devices take 0
    ''' to 7 and word devices 8 to 20.
    ''' </summary>
    Public Const PCL_DEV_Y As Integer = 1
    Public Const PCL_DEV_I As Integer = 2
    Public Const PCL_DEV_E As Integer = 3
    Public Const PCL_DEV_M As Integer = 4
    Public Const PCL_DEV_TU As Integer = 5
    Public Const PCL_DEV_CU As Integer = 6
    Public Const PCL_DEV_L As Integer = 7
    ''' <summary>
    ''' PCL_MIN_DEVB and PCL_MAX_DEVB cover 0 to 7 through the first and last bit-device names.
    ''' </summary>
    Private Const PCL_MIN_DEVB As Integer = PCL_DEV_X
    Private Const PCL_MAX_DEVB As Integer = PCL_DEV_L

    ''' <summary>
    ''' Word devices start at 8, directly after PCL_DEV_L at 7, so the bit and word ranges touch
    ''' with no spare index between them.
    ''' </summary>
    Public Const PCL_DEV_D As Integer = 8
    Public Const PCL_DEV_B As Integer = 9
    Public Const PCL_DEV_F As Integer = 10
    Public Const PCL_DEV_R As Integer = 11
    Public Const PCL_DEV_V As Integer = 12
    Public Const PCL_DEV_Z As Integer = 13
    Public Const PCL_DEV_W As Integer = 14
    Public Const PCL_DEV_TS As Integer = 15
    Public Const PCL_DEV_TP As Integer = 16
    Public Const PCL_DEV_TI As Integer = 17
    Public Const PCL_DEV_CS As Integer = 18
    Public Const PCL_DEV_CP As Integer = 19
    Public Const PCL_DEV_CI As Integer = 20
    ''' <summary>
    ''' These bound the word range 8 to 20 by naming PCL_DEV_D and PCL_DEV_CI.
    ''' </summary>
    Private Const PCL_MIN_DEVW As Integer = PCL_DEV_D
    Private Const PCL_MAX_DEVW As Integer = PCL_DEV_CI
#End Region

#Region "エラーイベント"
    ''' <summary>
    ''' The event is Shared, so one handler attached at class level receives errors from every
    ''' connection. OnErrorOccurred raises it with a Nothing sender, so handlers must read
    ''' ErrorEventArgs.Connection to tell connections apart.
    ''' </summary>
    Public Shared Event ErrorOccurred(ByVal sender As Object, ByVal e As ErrorEventArgs)
#End Region

#Region "関数宣言"
    ''' <summary>
    ''' Per-connection native getters and setters take the connection number cn first. The Private
    ''' ones are reached only through the Shared properties below, and no wrapper in this class
    ''' compares cn with MAX_CONNECTION.
    ''' </summary>
    Private Declare Function getTimeout Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
	Private Declare  Sub setTimeout Lib "PLCLib.dll" (ByVal cn As Integer,ByVal tm As Integer)
	Private Declare  Function getPLCVender Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setPLCVender Lib "PLCLib.dll" (ByVal cn As Integer,ByVal vndr As Integer)
	Private Declare  Function getProtocol Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
	Private Declare  Sub setProtocol Lib "PLCLib.dll" (ByVal cn As Integer,ByVal prtcl As Integer)
	Private Declare  Function getMCFormat Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
	Private Declare  Sub setMCFormat Lib "PLCLib.dll" (ByVal cn As Integer,ByVal fmt As Integer)
	Private Declare  Function getIsUDP Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
	Private Declare  Sub setIsUDP Lib "PLCLib.dll" (ByVal cn As Integer,ByVal flag As Integer)
	Private Declare  Function getIsAscii Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
	Private Declare  Sub setIsAscii Lib "PLCLib.dll" (ByVal cn As Integer,ByVal flag As Integer)
	Private Declare  Function getPortNumber Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
	Private Declare  Sub setPortNumber Lib "PLCLib.dll" (ByVal cn As Integer,ByVal port As Integer)
    ''' <summary>
    ''' getIPAddress writes into the caller's StringBuilder and gets no length argument, so the
    ''' capacity chosen by the IPAddress property is the only bound on what it writes.
    ''' </summary>
    Private Declare  Sub getIPAddress Lib "PLCLib.dll" (ByVal cn As Integer,ByVal ipaddr As System.Text.StringBuilder)
    ''' <summary>
    ''' The setter's string is marshalled through LPStr as a null-terminated ANSI string.
    ''' </summary>
    Private Declare  Sub setIPAddress Lib "PLCLib.dll" (ByVal cn As Integer,<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal ipaddr As String)
    Private Declare  Sub getBindAdapter Lib "PLCLib.dll" (ByVal cn As Integer,ByVal adapt As System.Text.StringBuilder)
    Private Declare  Sub setBindAdapter Lib "PLCLib.dll" (ByVal cn As Integer,<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal adapt As String)
	Private Declare  Function getBindPort Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
	Private Declare  Sub setBindPort Lib "PLCLib.dll" (ByVal cn As Integer,ByVal port As Integer)
	Private Declare  Function getCOMPort Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
	Private Declare  Sub setCOMPort Lib "PLCLib.dll" (ByVal cn As Integer,ByVal port As Integer)
	Private Declare  Function getBaudRate Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setBaudRate Lib "PLCLib.dll" (ByVal cn As Integer, ByVal baud As Integer)
    Private Declare  Function getParity Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setParity Lib "PLCLib.dll" (ByVal cn As Integer, ByVal prty As Integer)
    Private Declare  Function getDataBit Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setDataBit Lib "PLCLib.dll" (ByVal cn As Integer, ByVal databt As Integer)
    Private Declare  Function getStopBit Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setStopBit Lib "PLCLib.dll" (ByVal cn As Integer, ByVal stopbt As Integer)
    ''' <summary>
    ''' getAdapterNumber and getAdapterNameList are not per-connection. NetworkAdapterInfo uses the
    ''' count to size the buffer that receives the list.
    ''' </summary>
    Private Declare  Function getAdapterNumber Lib "PLCLib.dll" () As Integer
	Private Declare  Sub getAdapterNameList Lib "PLCLib.dll" (ByVal name As System.Text.StringBuilder)
	Private Declare  Function getIsAvailableCOM Lib "PLCLib.dll" (ByVal port As Integer) As Integer
	Private Declare  Function getIsLogging Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
	Private Declare  Sub setIsLogging Lib "PLCLib.dll" (ByVal cn As Integer,ByVal flag As Integer)
	''' <summary>
	''' GetLastProcesssingTime is the one Public native declaration, so callers use it directly with
	''' a connection number. It returns an unsigned UInteger.
	''' </summary>
	Public Declare Function GetLastProcesssingTime  Lib "PLCLib.dll" (ByVal cn As Integer) As UInteger

    Private Declare  Function getAccessStnType Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setAccessStnType Lib "PLCLib.dll" (ByVal cn As Integer, ByVal typ As Integer)
    Private Declare  Function getNetworkNumber Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setNetworkNumber Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getPCNumber Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setPCNumber Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getRequestIONo Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setRequestIONo Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getRequestStnNo Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setRequestStnNo Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getCpuWatchTimer Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setCpuWatchTimer Lib "PLCLib.dll" (ByVal cn As Integer, ByVal tm As Integer)
    Private Declare  Function getStnNoC24 Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setStnNoC24 Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getNoSumCheckFlag Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setNoSumCheckFlag Lib "PLCLib.dll" (ByVal cn As Integer, ByVal flag As Integer)
    Private Declare  Function getGCT Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setGCT Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getDNA Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setDNA Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getDA1 Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setDA1 Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getDA2 Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setDA2 Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getSNA Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setSNA Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getSA1 Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setSA1 Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getSA2 Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setSA2 Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getUnitNumber Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setUnitNumber Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getResponseWaitTime Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setResponseWaitTime Lib "PLCLib.dll" (ByVal cn As Integer, ByVal tm As Integer)
    Private Declare  Function getCPUNumber Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setCPUNumber Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getStationNo Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setStationNo Lib "PLCLib.dll" (ByVal cn As Integer, ByVal num As Integer)
    Private Declare  Function getWaitTimer Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Sub setWaitTimer Lib "PLCLib.dll" (ByVal cn As Integer, ByVal tm As Integer)

	''' <summary>
	''' PLC_IsOpen returns an Integer that IsOpen turns into a Boolean, with any nonzero value
	''' meaning open.
	''' </summary>
	Private Declare  Function PLC_IsOpen Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    Private Declare  Function PLC_Open Lib "PLCLib.dll" (ByVal cn As Integer) As Integer
    ''' <summary>
    ''' k2 is ByRef, so the native side may write back through it.
    ''' </summary>
    Private Declare  Function PLC_Open2 Lib "PLCLib.dll" (ByVal cn As Integer, ByVal k1 As Integer, ByRef k2 As Integer, ByVal k3 As Integer) As Integer
    Private Declare  Function PLC_Close Lib "PLCLib.dll" (ByVal cn As Integer) As Integer

    ''' <summary>
    ''' data and rdlen are ByRef. Passing sData(0) gives the native routine the array's storage from
    ''' that element onward, and rdlen receives a length that the wrappers never return to their
    ''' callers.
    ''' </summary>
    Private Declare  Function PLC_ReadDeviceBlock Lib "PLCLib.dll" (ByVal cn As Integer, ByVal devcode As Integer, ByVal devno As Integer, ByVal size As Integer, ByRef data As Short, ByRef rdlen As Integer) As Integer
    Private Declare  Function PLC_WriteDeviceBlock Lib "PLCLib.dll" (ByVal cn As Integer, ByVal devcode As Integer, ByVal devno As Integer, ByVal size As Integer, ByRef data As Short, ByRef wrlen As Integer) As Integer
    Private Declare  Function PLC_SetBitDevice Lib "PLCLib.dll" (ByVal cn As Integer, ByVal devcode As Integer, ByVal devno As Integer, ByVal bitno As Integer) As Integer
    Private Declare  Function PLC_ResetBitDevice Lib "PLCLib.dll" (ByVal cn As Integer, ByVal devcode As Integer, ByVal devno As Integer, ByVal bitno As Integer) As Integer
    Private Declare  Function PLC_ReverseBitDevice Lib "PLCLib.dll" (ByVal cn As Integer, ByVal devcode As Integer, ByVal devno As Integer, ByVal bitno As Integer) As Integer

    ''' <summary>
    ''' device is a ByRef Integer. The wrappers pass devices(0), which gives the native routine the
    ''' start of a flat array of code/number/bit triples, one triple per unit of size.
    ''' </summary>
    Private Declare  Function PLC_ReadDeviceRandom Lib "PLCLib.dll" (ByVal cn As Integer, ByRef device As Integer, ByVal size As Integer, ByRef data As Short, ByRef rdlen As Integer) As Integer
    Private Declare  Function PLC_WriteDeviceRandom Lib "PLCLib.dll" (ByVal cn As Integer, ByRef device As Integer, ByVal size As Integer, ByRef data As Short, ByRef wrlen As Integer) As Integer
    Private Declare  Function PLC_WriteBitDeviceRandom Lib "PLCLib.dll" (ByVal cn As Integer, ByRef device As Integer, ByVal size As Integer, ByRef data As Short, ByRef wrlen As Integer) As Integer

    Private Declare  Function PLC_ReadBuffer Lib "PLCLib.dll" (ByVal cn As Integer, ByVal utype As Integer, ByVal unit As Integer, ByVal addr As Integer, ByVal size As Integer, ByRef data As Short, ByRef rdlen As Integer) As Integer
    Private Declare  Function PLC_WriteBuffer Lib "PLCLib.dll" (ByVal cn As Integer, ByVal utype As Integer, ByVal unit As Integer, ByVal addr As Integer, ByVal size As Integer, ByRef data As Short, ByRef wrlen As Integer) As Integer

    Private Declare  Function PLC_GetCpuType Lib "PLCLib.dll" (ByVal cn As Integer, ByVal name As System.Text.StringBuilder, ByRef type As Short) As Integer

#End Region

    ''' <summary>
    ''' VenderName members are numbered 0 to 3 in declaration order, and the Description attribute
    ''' carries a readable label for each.
    ''' </summary>
    Enum VenderName
        <ComponentModel.Description("三菱PLC")> MITSUBISHI
        <ComponentModel.Description("OMRON PLC")> OMRON
        <ComponentModel.Description("KEYENCE PLC")> KEYENCE
        <ComponentModel.Description("横河PLC")> YOKOGAWA
    End Enum

    ''' <summary>
    ''' ComProtocol values run 0 to 14 in declaration order. IsEther accepts the first six (MC1E to
    ''' PCLink, 0 to 5) and IsSerial the remaining nine (MC1C to PCLink_S, 6 to 14), so reordering
    ''' members changes both checks and the numbers stored natively.
    ''' </summary>
    Enum ComProtocol
        <ComponentModel.Description("三菱Ethernet用MCプロトコル(Aシリーズ互換)")> MC1E
        <ComponentModel.Description("三菱Ethernet用MCプロトコル(QnAシリーズ互換)")> MC3E
        <ComponentModel.Description("三菱Ethernet用MCプロトコル(QnAシリーズ互換)")> MC4E
        <ComponentModel.Description("OMRON Ethernet用FINSコマンド")> FINS
        <ComponentModel.Description("KEYENCE Ethernet用上位リンク")> HiLink
        <ComponentModel.Description("横河Ethernet用PCリンク")> PCLink
        <ComponentModel.Description("三菱Serial用MCプロトコル(Aシリーズ互換)")> MC1C
        <ComponentModel.Description("三菱Serial用MCプロトコル(QnAシリーズ互換)")> MC2C
        <ComponentModel.Description("三菱Serial用MCプロトコル(QnAシリーズ互換)")> MC3C
        <ComponentModel.Description("三菱Serial用MCプロトコル(QnAシリーズ互換)")> MC4C
        <ComponentModel.Description("OMRON Serial用FINSコマンド")> FINS_S
        <ComponentModel.Description("KEYENCE Serial用KVモード(上位リンク)")> KVMode
        <ComponentModel.Description("KEYENCE Serial用プロトコルモード1")> Mode1
        <ComponentModel.Description("KEYENCE Serial用プロトコルモード4")> Mode4
        <ComponentModel.Description("横河Serial用PCリンク")> PCLink_S
    End Enum

    ''' <summary>
    ''' ParityType runs 0 to 4 and StopBitType 0 to 2. The Parity and StopBit properties take plain
    ''' Integers, so an enum value reaches them by conversion to its number.
    ''' </summary>
    Enum ParityType
        <ComponentModel.Description("パリティ無")> None
        <ComponentModel.Description("奇数パリティ")> Odd
        <ComponentModel.Description("偶数パリティ")> Even
        <ComponentModel.Description("マークパリティ")> Mark
        <ComponentModel.Description("スペースパリティ")> Space
    End Enum

    Enum StopBitType
        <ComponentModel.Description("1ビット")> One
        <ComponentModel.Description("1.5ビット")> One5
        <ComponentModel.Description("2ビット")> Two
    End Enum

    ''' <summary>
    ''' Event payload with public, writable fields. The class reuses one instance of it (_ArgInfo)
    ''' for every error it raises.
    ''' </summary>
    Public Class ErrorEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' ErrCode holds the non-zero status that the failing native call returned.
        ''' </summary>
        Public ErrCode As Integer
        ''' <summary>
        ''' Connection is the cn that the failing call used. Because the sender is Nothing, it is
        ''' the only way a handler can tell which connection failed.
        ''' </summary>
        Public Connection As Integer
    End Class

    ''' <summary>
    ''' Class-wide connection number. The read/write methods here do not consult it, because they
    ''' take the connection from the address string.
    ''' </summary>
    Public Shared Property DefaultConnection() As Integer
        Get
            Return _DefaultConnection
        End Get
        Set(ByVal value As Integer)
            ' Out-of-range values are replaced, not rejected. With MAX_CONNECTION = 8, assigning 7
            ' stores 7, while 8 or -1 both store 0, so a bad value quietly selects connection 0.
            Select Case value
                Case 0 To (MAX_CONNECTION - 1)
                    _DefaultConnection = value
                Case Else
                    _DefaultConnection = 0
            End Select
        End Set
    End Property
    ''' <summary>
    ''' As a Shared Integer, the backing field is 0 until first set.
    ''' </summary>
    Private Shared _DefaultConnection As Integer

#Region "コントロールのコネクション制御プロパティ"

    ''' <summary>
    ''' Nothing is cached or validated here, so each Get and Set is one native call for connection
    ''' cn.
    ''' </summary>
    Public Shared Property Timeout(ByVal cn As Integer) As Integer
        Get
            Return getTimeout(cn)
        End Get
        Set(ByVal Value As Integer)
            setTimeout(cn, Value)
        End Set
    End Property

    ''' <summary>
    ''' PLCVenderName and PLCVender are two views of the same native value. The enum getter relies
    ''' on implicit Integer-to-enum conversion, so a native value outside 0 to 3 comes back as an
    ''' unnamed VenderName value.
    ''' </summary>
    Public Shared Property PLCVenderName(ByVal cn As Integer) As VenderName
        Get
            Return getPLCVender(cn)
        End Get
        Set(ByVal Value As VenderName)
            setPLCVender(cn, Value)
        End Set
    End Property

    Public Shared Property PLCVender(ByVal cn As Integer) As Integer
        Get
            Return getPLCVender(cn)
        End Get
        Set(ByVal Value As Integer)
            setPLCVender(cn, Value)
        End Set
    End Property

    ''' <summary>
    ''' ProtocolName and Protocol share getProtocol/setProtocol. This one converts the native
    ''' Integer to ComProtocol implicitly, with no check that it names a member.
    ''' </summary>
    Public Shared Property ProtocolName(ByVal cn As Integer) As ComProtocol
        Get
            Return getProtocol(cn)
        End Get
        Set(ByVal Value As ComProtocol)
            setProtocol(cn, Value)
        End Set
    End Property

    ''' <summary>
    ''' This is the Integer view. A value outside 0 to 14 is passed to the native side unchecked,
    ''' after which IsEther and IsSerial both read False.
    ''' </summary>
    Public Shared Property Protocol(ByVal cn As Integer) As Integer
        Get
            Return getProtocol(cn)
        End Get
        Set(ByVal Value As Integer)
            setProtocol(cn, Value)
        End Set
    End Property

    ''' <summary>
    ''' Calls getProtocol on every read. A protocol number outside 0 to 14 makes both IsEther and
    ''' IsSerial False.
    ''' </summary>
    Public Shared ReadOnly Property IsEther(ByVal cn As Integer) As Boolean
        Get
            Select Case getProtocol(cn)
                Case ComProtocol.MC1E, ComProtocol.MC3E, ComProtocol.MC4E, ComProtocol.FINS, ComProtocol.HiLink, ComProtocol.PCLink
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Within 0 to 14 this set is exactly the complement of IsEther: MC3C (8) counts as serial,
    ''' FINS (3) does not.
    ''' </summary>
    Public Shared ReadOnly Property IsSerial(ByVal cn As Integer) As Boolean
        Get
            Select Case getProtocol(cn)
                Case ComProtocol.MC1C, ComProtocol.MC2C, ComProtocol.MC3C, ComProtocol.MC4C, ComProtocol.FINS_S, ComProtocol.KVMode, ComProtocol.Mode1, ComProtocol.Mode4, ComProtocol.PCLink_S
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The native flag is an Integer. Any nonzero value reads as True, and the setter writes only 1
    ''' or 0.
    ''' </summary>
    Public Shared Property IsAscii(ByVal cn As Integer) As Boolean
        Get
            If getIsAscii(cn) Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                setIsAscii(cn, 1)
            Else
                setIsAscii(cn, 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsLogging uses the same 1/0 mapping as IsAscii, applied to the native logging flag.
    ''' </summary>
    Public Shared Property IsLogging(ByVal cn As Integer) As Boolean
        Get
            If getIsLogging(cn) Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                setIsLogging(cn, 1)
            Else
                setIsLogging(cn, 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The port is passed through unchanged; nothing here checks its range.
    ''' </summary>
    Public Shared Property PortNumber(ByVal cn As Integer) As Integer
        Get
            Return getPortNumber(cn)
        End Get
        Set(ByVal Value As Integer)
            setPortNumber(cn, Value)
        End Set
    End Property

    ''' <summary>
    ''' IsUDP uses the same 1/0 mapping: nonzero reads as True, and the setter writes 1 or 0.
    ''' </summary>
    Public Shared Property IsUDP(ByVal cn As Integer) As Boolean
        Get
            If getIsUDP(cn) Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                setIsUDP(cn, 1)
            Else
                setIsUDP(cn, 0)
            End If
        End Set
    End Property

    Public Shared Property IPAddress(ByVal cn As Integer) As String
        Get
            ' The native call receives no length, so these 32 characters are the only room it has.
            ' ToString returns whatever it wrote.
            Dim ip As New System.Text.StringBuilder(32)
            getIPAddress(cn, ip)
            Return ip.ToString
        End Get
        Set(ByVal Value As String)
            ' The value goes to the native side as an LPStr, and nothing here checks its format.
            setIPAddress(cn, Value)
        End Set
    End Property

    Public Shared Property BindAdapter(ByVal cn As Integer) As String
        Get
            ' Allots 132 characters, the same per-name size that NetworkAdapterInfo reserves for
            ' each entry of its list.
            Dim adapt As New System.Text.StringBuilder(132)
            getBindAdapter(cn, adapt)
            Return adapt.ToString
        End Get
        Set(ByVal Value As String)
            setBindAdapter(cn, Value)
        End Set
    End Property

    ''' <summary>
    ''' The bind port passes straight to the native store with no range check.
    ''' </summary>
    Public Shared Property BindPortNumber(ByVal cn As Integer) As Integer
        Get
            Return getBindPort(cn)
        End Get
        Set(ByVal Value As Integer)
            setBindPort(cn, Value)
        End Set
    End Property
#End Region

#Region "デバイス設定はコントロールを通して行う"
    Public Shared ReadOnly Property NetworkAdapterInfo() As String()
        Get
            Dim number As Integer = getAdapterNumber()
            ' Returns Nothing, not an empty array, when the native count is below 1, so callers
            ' must test for Nothing before indexing.
            If number < 1 Then Return Nothing
            ' Capacity is 132 characters per adapter, so 3 adapters give 396. That matches the
            ' buffer BindAdapter uses for one name.
            Dim names As New System.Text.StringBuilder(number * 132)
            getAdapterNameList(names)
            ' Names arrive as one LF-separated string. RemoveEmptyEntries drops the empty piece
            ' after a trailing LF, so two names each followed by LF yield exactly two entries.
            Dim res() As String = names.ToString.Split(vbLf.ToCharArray(), System.StringSplitOptions.RemoveEmptyEntries)
            Return res
        End Get
    End Property

    ''' <summary>
    ''' From here down, settings are plain pass-throughs to the native per-connection store and none
    ''' validates its value. NoSumCheckFlag is the only one mapped to and from Boolean.
    ''' </summary>
    Public Shared Property MCFormat(ByVal cn As Integer) As Integer
        Get
            Return getMCFormat(cn)
        End Get
        Set(ByVal Value As Integer)
            setMCFormat(cn, Value)
        End Set
    End Property

    ''' <summary>
    ''' Stores a COM number for cn. IsAvailableCOM probes a port number without involving any
    ''' connection.
    ''' </summary>
    Public Shared Property COMPort(ByVal cn As Integer) As Integer
        Get
            Return getCOMPort(cn)
        End Get
        Set(ByVal Value As Integer)
            setCOMPort(cn, Value)
        End Set
    End Property

    Public Shared Property BaudRate(ByVal cn As Integer) As Integer
        Get
            Return getBaudRate(cn)
        End Get
        Set(ByVal Value As Integer)
            setBaudRate(cn, Value)
        End Set
    End Property

    ''' <summary>
    ''' Typed as Integer, so a ParityType value is stored as its 0 to 4 number.
    ''' </summary>
    Public Shared Property Parity(ByVal cn As Integer) As Integer
        Get
            Return getParity(cn)
        End Get
        Set(ByVal Value As Integer)
            setParity(cn, Value)
        End Set
    End Property

    Public Shared Property DataBit(ByVal cn As Integer) As Integer
        Get
            Return getDataBit(cn)
        End Get
        Set(ByVal Value As Integer)
            setDataBit(cn, Value)
        End Set
    End Property

    ''' <summary>
    ''' Typed as Integer, so a StopBitType value is stored as its 0 to 2 number.
    ''' </summary>
    Public Shared Property StopBit(ByVal cn As Integer) As Integer
        Get
            Return getStopBit(cn)
        End Get
        Set(ByVal Value As Integer)
            setStopBit(cn, Value)
        End Set
    End Property

    Public Shared Property AccessStnType(ByVal cn As Integer) As Integer
        Get
            Return getAccessStnType(cn)
        End Get
        Set(ByVal Value As Integer)
            setAccessStnType(cn, Value)
        End Set
    End Property

    Public Shared Property NetworkNumber(ByVal cn As Integer) As Integer
        Get
            Return getNetworkNumber(cn)
        End Get
        Set(ByVal Value As Integer)
            setNetworkNumber(cn, Value)
        End Set
    End Property

    Public Shared Property PCNumber(ByVal cn As Integer) As Integer
        Get
            Return getPCNumber(cn)
        End Get
        Set(ByVal Value As Integer)
            setPCNumber(cn, Value)
        End Set
    End Property

    Public Shared Property RequestIONo(ByVal cn As Integer) As Integer
        Get
            Return getRequestIONo(cn)
        End Get
        Set(ByVal Value As Integer)
            setRequestIONo(cn, Value)
        End Set
    End Property

    Public Shared Property RequestStnNo(ByVal cn As Integer) As Integer
        Get
            Return getRequestStnNo(cn)
        End Get
        Set(ByVal Value As Integer)
            setRequestStnNo(cn, Value)
        End Set
    End Property

    Public Shared Property CpuWatchTimer(ByVal cn As Integer) As Integer
        Get
            Return getCpuWatchTimer(cn)
        End Get
        Set(ByVal Value As Integer)
            setCpuWatchTimer(cn, Value)
        End Set
    End Property

    Public Shared Property StnNoC24(ByVal cn As Integer) As Integer
        Get
            Return getStnNoC24(cn)
        End Get
        Set(ByVal Value As Integer)
            setStnNoC24(cn, Value)
        End Set
    End Property

    ''' <summary>
    ''' A nonzero native value reads as True, and the setter writes only 1 or 0.
    ''' </summary>
    Public Shared Property NoSumCheckFlag(ByVal cn As Integer) As Boolean
        Get
            If getNoSumCheckFlag(cn) Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                setNoSumCheckFlag(cn, 1)
            Else
                setNoSumCheckFlag(cn, 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' GCT through SA2 are separate per-connection Integers, each passed to and from its own native
    ''' getter and setter unchanged.
    ''' </summary>
    Public Shared Property GCT(ByVal cn As Integer) As Integer
        Get
            Return getGCT(cn)
        End Get
        Set(ByVal Value As Integer)
            setGCT(cn, Value)
        End Set
    End Property

    Public Shared Property DNA(ByVal cn As Integer) As Integer
        Get
            Return getDNA(cn)
        End Get
        Set(ByVal Value As Integer)
            setDNA(cn, Value)
        End Set
    End Property

    Public Shared Property DA1(ByVal cn As Integer) As Integer
        Get
            Return getDA1(cn)
        End Get
        Set(ByVal Value As Integer)
            setDA1(cn, Value)
        End Set
    End Property

    Public Shared Property DA2(ByVal cn As Integer) As Integer
        Get
            Return getDA2(cn)
        End Get
        Set(ByVal Value As Integer)
            setDA2(cn, Value)
        End Set
    End Property

    Public Shared Property SNA(ByVal cn As Integer) As Integer
        Get
            Return getSNA(cn)
        End Get
        Set(ByVal Value As Integer)
            setSNA(cn, Value)
        End Set
    End Property

    Public Shared Property SA1(ByVal cn As Integer) As Integer
        Get
            Return getSA1(cn)
        End Get
        Set(ByVal Value As Integer)
            setSA1(cn, Value)
        End Set
    End Property

    Public Shared Property SA2(ByVal cn As Integer) As Integer
        Get
            Return getSA2(cn)
        End Get
        Set(ByVal Value As Integer)
            setSA2(cn, Value)
        End Set
    End Property

    Public Shared Property UnitNumber(ByVal cn As Integer) As Integer
        Get
            Return getUnitNumber(cn)
        End Get
        Set(ByVal Value As Integer)
            setUnitNumber(cn, Value)
        End Set
    End Property

    ''' <summary>
    ''' ResponseWaitTime, WaitTimer, CpuWatchTimer and Timeout each go through their own native
    ''' pair, so setting one here does not touch the others.
    ''' </summary>
    Public Shared Property ResponseWaitTime(ByVal cn As Integer) As Integer
        Get
            Return getResponseWaitTime(cn)
        End Get
        Set(ByVal Value As Integer)
            setResponseWaitTime(cn, Value)
        End Set
    End Property

    Public Shared Property CPUNumber(ByVal cn As Integer) As Integer
        Get
            Return getCPUNumber(cn)
        End Get
        Set(ByVal Value As Integer)
            setCPUNumber(cn, Value)
        End Set
    End Property

    Public Shared Property StationNo(ByVal cn As Integer) As Integer
        Get
            Return getStationNo(cn)
        End Get
        Set(ByVal Value As Integer)
            setStationNo(cn, Value)
        End Set
    End Property

    Public Shared Property WaitTimer(ByVal cn As Integer) As Integer
        Get
            Return getWaitTimer(cn)
        End Get
        Set(ByVal Value As Integer)
            setWaitTimer(cn, Value)
        End Set
    End Property
#End Region

#Region "読み書き関数 デバイス名称で指定する関数もある"
    ''' <summary>
    ''' Probes by port number, not by connection. A nonzero native result maps to True.
    ''' </summary>
    Public Shared Function IsAvailableCOM(ByVal port As Integer) As Boolean
        If getIsAvailableCOM(port) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Queried natively on each access and never cached, so every read/write guard sees the state
    ''' at the time of the call.
    ''' </summary>
    Public Shared ReadOnly Property IsOpen(ByVal cn As Integer) As Boolean
        Get
            If PLC_IsOpen(cn) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the native result unchanged. Unlike the read/write functions, it raises no
    ''' ErrorOccurred event on failure, so a caller polling Open must inspect the returned code,
    ''' such as RET_ALREADY_PROCESSING (-1), itself.
    ''' </summary>
    Public Shared Function Open(ByVal cn As Integer) As Integer
        Dim ret As Integer
        ret = PLC_Open(cn)
        If ret <> RET_COMPLETED Then
            '接続要求がエラーを返すのは、既に接続処理中と解釈する場合だけ
            '他の場合でもエラーにすると上位処理でポーリング出来なくて困る
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Same contract as Open, with three extra values for PLC_Open2. k2 is ByVal here, so anything
    ''' the native call writes back through its ByRef k2 is discarded when Open2 returns.
    ''' </summary>
    Public Shared Function Open2(ByVal cn As Integer, ByVal k1 As Integer, ByVal k2 As Integer, ByVal k3 As Integer) As Integer
        Dim ret As Integer
        ret = PLC_Open2(cn, k1, k2, k3)
        If ret <> RET_COMPLETED Then
            '接続要求がエラーを返すのは、既に接続処理中と解釈する場合だけ
            '他の場合でもエラーにすると上位処理でポーリング出来なくて困る
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Returns the native result as is and raises no event, so any failure to close shows only in
    ''' the returned code.
    ''' </summary>
    Public Shared Function Close(ByVal cn As Integer) As Integer
        Dim ret As Integer
        ret = PLC_Close(cn)
        If ret <> RET_COMPLETED Then
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Asks the native layer for iSize values from the address in szDevice. The connection comes
    ''' from the address string through PLCDev.DivideAddressCom, not from DefaultConnection.
    ''' </summary>
    Public Shared Function ReadDeviceBlock(ByVal szDevice As String, ByVal iSize As Integer, ByRef sData() As Short) As Integer
        Dim devno As Integer
        Dim bitno As Integer
        Dim devcode As Integer
        Dim cn As Integer

        ' A False parse returns RET_INVALID_ARGUMENT before any native call. The parsed bitno is
        ' not passed to the block read.
        If Not PLCDev.DivideAddressCom(szDevice, devcode, devno, bitno, cn) Then
            Return RET_INVALID_ARGUMENT
        End If

        ' A closed connection returns RET_NOT_OPENED without raising ErrorOccurred; only a native
        ' failure below fires the event.
        If Not IsOpen(cn) Then
            Return RET_NOT_OPENED
        End If

        Dim ret As Integer
        Dim rd_len As Integer = 0
        ' An empty or Nothing sData throws on sData(0) here, and nothing compares iSize with
        ' sData.Length. rd_len is discarded after the call.
        ret = PLC_ReadDeviceBlock(cn, devcode, devno, iSize, sData(0), rd_len)
        If ret <> RET_COMPLETED Then
            ' The shared _ArgInfo is overwritten in place and handed to handlers. A handler that
            ' keeps the object sees its fields change on the next error, so it should copy ErrCode
            ' and Connection if it needs them later.
            _ArgInfo.ErrCode = ret
            _ArgInfo.Connection = cn
            OnErrorOccurred(_ArgInfo)
        End If
        ' The same code is returned whether or not the event fired, so callers can ignore the
        ' event and test the result alone.
        Return ret
    End Function

    ''' <summary>
    ''' One ErrorEventArgs is shared by all connections and all calls. Shared field initialization
    ''' creates it before any method here can run, even though it is declared after ReadDeviceBlock.
    ''' </summary>
    Private Shared _ArgInfo As New PLC.ErrorEventArgs

    ''' <summary>
    ''' Mirrors ReadDeviceBlock: the same parse and open checks, then the native block write
    ''' receives iSize and sData from element 0. wr_len is received and dropped.
    ''' </summary>
    Public Shared Function WriteDeviceBlock(ByVal szDevice As String, ByVal iSize As Integer, ByRef sData() As Short) As Integer
        Dim devno As Integer
        Dim bitno As Integer
        Dim devcode As Integer
        Dim cn As Integer

        If Not PLCDev.DivideAddressCom(szDevice, devcode, devno, bitno, cn) Then
            Return RET_INVALID_ARGUMENT
        End If

        If Not IsOpen(cn) Then
            Return RET_NOT_OPENED
        End If

        Dim ret As Integer
        Dim wr_len As Integer = 0
        ret = PLC_WriteDeviceBlock(cn, devcode, devno, iSize, sData(0), wr_len)
        If ret <> RET_COMPLETED Then
            _ArgInfo.ErrCode = ret
            _ArgInfo.Connection = cn
            OnErrorOccurred(_ArgInfo)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' The checks run in a fixed order: address parse, then IsOpen, then PLCDev.IsBitDev for this
    ''' connection's device code. An earlier failure skips the later checks, and none of the three
    ''' raises an event.
    ''' </summary>
    Public Shared Function SetBitDevice(ByVal szDevice As String) As Integer
        Dim devno As Integer
        Dim bitno As Integer
        Dim devcode As Integer
        Dim cn As Integer

        If Not PLCDev.DivideAddressCom(szDevice, devcode, devno, bitno, cn) Then
            Return RET_INVALID_ARGUMENT
        End If

        If Not IsOpen(cn) Then
            Return RET_NOT_OPENED
        End If

        If Not PLCDev.IsBitDev(cn, devcode) Then
            Return RET_INVALID_ARGUMENT
        End If

        Dim ret As Integer
        ' The bitno produced by the parse goes to the native call unchanged, together with the
        ' code and number.
        ret = PLC_SetBitDevice(cn, devcode, devno, bitno)
        If ret <> RET_COMPLETED Then
            _ArgInfo.ErrCode = ret
            _ArgInfo.Connection = cn
            OnErrorOccurred(_ArgInfo)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Same three guards as SetBitDevice in the same order; only the native routine called differs.
    ''' </summary>
    Public Shared Function ResetBitDevice(ByVal szDevice As String) As Integer
        Dim devno As Integer
        Dim bitno As Integer
        Dim devcode As Integer
        Dim cn As Integer

        If Not PLCDev.DivideAddressCom(szDevice, devcode, devno, bitno, cn) Then
            Return RET_INVALID_ARGUMENT
        End If

        If Not IsOpen(cn) Then
            Return RET_NOT_OPENED
        End If

        If Not PLCDev.IsBitDev(cn, devcode) Then
            Return RET_INVALID_ARGUMENT
        End If

        Dim ret As Integer
        ret = PLC_ResetBitDevice(cn, devcode, devno, bitno)
        If ret <> RET_COMPLETED Then
            _ArgInfo.ErrCode = ret
            _ArgInfo.Connection = cn
            OnErrorOccurred(_ArgInfo)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Same guard sequence again. PLC_ReverseBitDevice receives the same four values that the set
    ''' and reset calls get.
    ''' </summary>
    Public Shared Function ReverseBitDevice(ByVal szDevice As String) As Integer
        Dim devno As Integer
        Dim bitno As Integer
        Dim devcode As Integer
        Dim cn As Integer

        If Not PLCDev.DivideAddressCom(szDevice, devcode, devno, bitno, cn) Then
            Return RET_INVALID_ARGUMENT
        End If

        If Not IsOpen(cn) Then
            Return RET_NOT_OPENED
        End If

        If Not PLCDev.IsBitDev(cn, devcode) Then
            Return RET_INVALID_ARGUMENT
        End If

        Dim ret As Integer
        ret = PLC_ReverseBitDevice(cn, devcode, devno, bitno)
        If ret <> RET_COMPLETED Then
            _ArgInfo.ErrCode = ret
            _ArgInfo.Connection = cn
            OnErrorOccurred(_ArgInfo)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Handles several addresses in one native call. szDeviceList holds iSize addresses separated
    ''' by LF, all on one connection, and their triples are packed in list order.
    ''' </summary>
    Public Shared Function ReadDeviceRandom(ByVal szDeviceList As String, ByVal iSize As Integer, ByRef sData() As Short) As Integer
        Dim devno As Integer
        Dim bitno As Integer
        Dim devcode As Integer
        Dim cn As Integer

        ' A zero or negative iSize is rejected first, so the devices array below is never sized
        ' from a non-positive count.
        If iSize < 1 Then Return RET_INVALID_ARGUMENT
        ' Splits on LF with RemoveEmptyEntries, so two addresses with a blank line between them
        ' and a trailing LF still count as 2. A CR before an LF stays part of the entry, and a
        ' Nothing list throws here.
        Dim szDevice() As String = szDeviceList.Split(vbLf.ToCharArray(), System.StringSplitOptions.RemoveEmptyEntries)
        ' The count must match exactly. Three addresses with iSize 2 return RET_INVALID_ARGUMENT
        ' instead of using the first two.
        If szDevice.Length <> iSize Then Return RET_INVALID_ARGUMENT
        ' The connection comes from the first entry before any entry is parsed, so the open check
        ' uses that number even if the first entry then fails to parse.
        cn = PLCDev.GetConnectionNumber(szDevice(0))
        If Not IsOpen(cn) Then
            Return RET_NOT_OPENED
        End If
        ' Holds three Integers per address. For iSize 2 that is indices 0 to 5: code, number and
        ' bit of the first address, then the same for the second.
        Dim devices(iSize * 3 - 1) As Integer
        Dim idx As Integer = 0
        Dim ret As Integer
        Dim i As Integer
        Dim cn2 As Integer
        For i = 0 To iSize - 1
            ' An entry that fails to parse, or that resolves to a different connection than the
            ' first, aborts the whole request with RET_INVALID_ARGUMENT and no native call.
            If Not PLCDev.DivideAddressCom(szDevice(i), devcode, devno, bitno, cn2) Then
                Return RET_INVALID_ARGUMENT
            End If
            If cn2 <> cn Then
                Return RET_INVALID_ARGUMENT
            End If
            ' idx advances by exactly 3 per entry, so after the loop it equals iSize * 3 and every
            ' slot of devices is filled.
            devices(idx) = devcode : idx += 1
            devices(idx) = devno : idx += 1
            devices(idx) = bitno : idx += 1
        Next i


        Dim rd_len As Integer = 0
        ' devices(0) passes the start of the packed array, and iSize tells the native side how
        ' many triples it holds. rd_len is not returned.
        ret = PLC_ReadDeviceRandom(cn, devices(0), iSize, sData(0), rd_len)
        If ret <> RET_COMPLETED Then
            _ArgInfo.ErrCode = ret
            _ArgInfo.Connection = cn
            OnErrorOccurred(_ArgInfo)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Same list handling as ReadDeviceRandom, with sData passed from element 0 as the source for
    ''' the native write.
    ''' </summary>
    Public Shared Function WriteDeviceRandom(ByVal szDeviceList As String, ByVal iSize As Integer, ByRef sData() As Short) As Integer
        Dim devno As Integer
        Dim bitno As Integer
        Dim devcode As Integer
        Dim cn As Integer

        If iSize < 1 Then Return RET_INVALID_ARGUMENT
        Dim szDevice() As String = szDeviceList.Split(vbLf.ToCharArray(), System.StringSplitOptions.RemoveEmptyEntries)
        If szDevice.Length <> iSize Then Return RET_INVALID_ARGUMENT
        cn = PLCDev.GetConnectionNumber(szDevice(0))
        If Not IsOpen(cn) Then
            Return RET_NOT_OPENED
        End If
        Dim devices(iSize * 3 - 1) As Integer
        Dim idx As Integer = 0
        Dim ret As Integer
        Dim i As Integer
        Dim cn2 As Integer
        For i = 0 To iSize - 1
            If Not PLCDev.DivideAddressCom(szDevice(i), devcode, devno, bitno, cn2) Then
                Return RET_INVALID_ARGUMENT
            End If
            If cn2 <> cn Then
                Return RET_INVALID_ARGUMENT
            End If
            devices(idx) = devcode : idx += 1
            devices(idx) = devno : idx += 1
            devices(idx) = bitno : idx += 1
        Next i


        Dim wr_len As Integer = 0
        ' wr_len is received and dropped. Only a non-zero status reaches the event and the caller.
        ret = PLC_WriteDeviceRandom(cn, devices(0), iSize, sData(0), wr_len)
        If ret <> RET_COMPLETED Then
            _ArgInfo.ErrCode = ret
            _ArgInfo.Connection = cn
            OnErrorOccurred(_ArgInfo)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Bit-only variant of WriteDeviceRandom: every address must also pass PLCDev.IsBitDev before
    ''' anything is sent.
    ''' </summary>
    Public Shared Function WriteBitDeviceRandom(ByVal szDeviceList As String, ByVal iSize As Integer, ByRef sData() As Short) As Integer
        Dim devno As Integer
        Dim bitno As Integer
        Dim devcode As Integer
        Dim cn As Integer

        If iSize < 1 Then Return RET_INVALID_ARGUMENT
        Dim szDevice() As String = szDeviceList.Split(vbLf.ToCharArray(), System.StringSplitOptions.RemoveEmptyEntries)
        If szDevice.Length <> iSize Then Return RET_INVALID_ARGUMENT
        cn = PLCDev.GetConnectionNumber(szDevice(0))
        If Not IsOpen(cn) Then
            Return RET_NOT_OPENED
        End If
        Dim devices(iSize * 3 - 1) As Integer
        Dim idx As Integer = 0
        Dim ret As Integer
        Dim i As Integer
        Dim cn2 As Integer
        For i = 0 To iSize - 1
            If Not PLCDev.DivideAddressCom(szDevice(i), devcode, devno, bitno, cn2) Then
                Return RET_INVALID_ARGUMENT
            End If
            ' IsBitDev is checked against cn, the first entry's connection, before cn2 is
            ' compared. Both checks return the same RET_INVALID_ARGUMENT, so their order does not
            ' change the result.
            If Not PLCDev.IsBitDev(cn, devcode) Then
                Return RET_INVALID_ARGUMENT
            End If

            If cn2 <> cn Then
                Return RET_INVALID_ARGUMENT
            End If
            devices(idx) = devcode : idx += 1
            devices(idx) = devno : idx += 1
            devices(idx) = bitno : idx += 1
        Next i


        Dim wr_len As Integer = 0
        ' The packed triples and sData go to the native routine in one call. wr_len is discarded.
        ret = PLC_WriteBitDeviceRandom(cn, devices(0), iSize, sData(0), wr_len)
        If ret <> RET_COMPLETED Then
            _ArgInfo.ErrCode = ret
            _ArgInfo.Connection = cn
            OnErrorOccurred(_ArgInfo)
        End If
        Return ret
    End Function
#End Region

#Region "イベントハンドラ"
    ''' <summary>
    ''' Raises the Shared event with a Nothing sender. With no handler attached RaiseEvent does
    ''' nothing, and errors show only in the return codes.
    ''' </summary>
    Protected Shared Sub OnErrorOccurred(ByVal e As PLC.ErrorEventArgs)
        RaiseEvent ErrorOccurred(Nothing, e)
    End Sub
#End Region
End Class
