' Translates PLC device address text such as "D100.3|2" into a numeric device type, device number,
' bit number and connection number, and formats such parts back into text, for Mitsubishi, OMRON,
' KEYENCE and Yokogawa PLCs. The public DivideAddress family strips the optional "|n" connection
' suffix, asks PLC for that connection's vendor and hands the rest to a private per-vendor parser.
' Each parser's DevType codes equal the numeric values of the enums below. The Rebuild functions
' run the other way through per-vendor formatters that can also shift an address by an offset. The
' shared UseKEYENCE_MC switch, read through IsLimitKEYENCE, chooses between two KEYENCE enum sets,
' parsers and formatters.
Option Strict On

Public Class PLCDev

#Region "列挙型定義"

    ''' <summary>
    ''' Mitsubishi types that can be handled as single bits; IsBitDev tests a DevType against this
    ''' enum and the Description texts feed GetDeviceDescription. The explicit values skip 13, 16,
    ''' 19, 21 and 25. That keeps every member at the same number it has in TypeMitsubishi, which is
    ''' also the DevType code DivideAddress_M produces. SD, D, W, R and ZR are listed as well;
    ''' DivideAddress_M lets exactly those (plus SW) carry a ".bit" suffix.
    ''' </summary>
    Public Enum BitTypeMitsubishi
        <System.ComponentModel.Description("SM 特殊リレー")> SM
        <System.ComponentModel.Description("SD 特殊レジスタ")> SD
        <System.ComponentModel.Description("X 入力リレー")> X
        <System.ComponentModel.Description("Y 出力リレー")> Y
        <System.ComponentModel.Description("M 内部リレー")> M
        <System.ComponentModel.Description("L ラッチリレー")> L
        <System.ComponentModel.Description("F アナンシェータ")> F
        <System.ComponentModel.Description("V エッジリレー")> V
        <System.ComponentModel.Description("B リンクリレー")> B
        <System.ComponentModel.Description("D データレジスタ")> D
        <System.ComponentModel.Description("W リンクレジスタ")> W
        <System.ComponentModel.Description("TS タイマ接点")> TS
        <System.ComponentModel.Description("TC タイマコイル")> TC
        ''' <summary>
        ''' Jumping to 14 leaves 13 free for TN, which only the word and combined enums contain.
        ''' </summary>
        <System.ComponentModel.Description("SS 積算タイマ接点")> SS = 14
        <System.ComponentModel.Description("SC 積算タイマコイル")> SC
        <System.ComponentModel.Description("CS カウンタ接点")> CS = 17
        <System.ComponentModel.Description("CC カウンタコイル")> CC
        <System.ComponentModel.Description("SB リンク特殊リレー")> SB = 20
        ''' <summary>
        ''' 22 follows SW (21) in TypeMitsubishi, so S, DX and DY keep the codes 22, 23 and 24 that
        ''' DivideAddress_M assigns.
        ''' </summary>
        <System.ComponentModel.Description("S ステップリレー")> S = 22
        <System.ComponentModel.Description("DX ダイレクト入力")> DX
        <System.ComponentModel.Description("DY ダイレクト出力")> DY
        <System.ComponentModel.Description("R ファイルレジスタ")> R = 26
        <System.ComponentModel.Description("ZR ファイルレジスタ")> ZR
    End Enum

    ''' <summary>
    ''' Word-readable Mitsubishi types. The members run 0 to 27 in the same order as TypeMitsubishi,
    ''' so every type DivideAddress_M accepts is also a word type and IsWordDev is True for any
    ''' parsed Mitsubishi address. GetDeviceDescription uses this enum when DataType is 2.
    ''' </summary>
    Public Enum WordTypeMitsubishi
        <System.ComponentModel.Description("SM 特殊リレー")> SM
        <System.ComponentModel.Description("SD 特殊レジスタ")> SD
        <System.ComponentModel.Description("X 入力リレー")> X
        <System.ComponentModel.Description("Y 出力リレー")> Y
        <System.ComponentModel.Description("M 内部リレー")> M
        <System.ComponentModel.Description("L ラッチリレー")> L
        <System.ComponentModel.Description("F アナンシェータ")> F
        <System.ComponentModel.Description("V エッジリレー")> V
        <System.ComponentModel.Description("B リンクリレー")> B
        <System.ComponentModel.Description("D データレジスタ")> D
        <System.ComponentModel.Description("W リンクレジスタ")> W
        <System.ComponentModel.Description("TS タイマ接点")> TS
        <System.ComponentModel.Description("TC タイマコイル")> TC
        <System.ComponentModel.Description("TN タイマ現在値")> TN
        <System.ComponentModel.Description("SS 積算タイマ接点")> SS
        <System.ComponentModel.Description("SC 積算タイマコイル")> SC
        <System.ComponentModel.Description("SN 積算タイマ現在値")> SN
        <System.ComponentModel.Description("CS カウンタ接点")> CS
        <System.ComponentModel.Description("CC カウンタコイル")> CC
        <System.ComponentModel.Description("CN カウンタ現在値")> CN
        <System.ComponentModel.Description("SB リンク特殊リレー")> SB
        <System.ComponentModel.Description("SW リンク特殊レジスタ")> SW
        <System.ComponentModel.Description("S ステップリレー")> S
        <System.ComponentModel.Description("DX ダイレクト入力")> DX
        <System.ComponentModel.Description("DY ダイレクト出力")> DY
        <System.ComponentModel.Description("Z インデックスレジスタ")> Z
        <System.ComponentModel.Description("R ファイルレジスタ")> R
        <System.ComponentModel.Description("ZR ファイルレジスタ")> ZR
    End Enum

    ''' <summary>
    ''' Full Mitsubishi list with values 0 to 27. DivideAddress_M rejects any DevType not defined
    ''' here, and IsWordAvailable checks against it. GetDeviceTypes and GetDeviceNames return these
    ''' names for any DataType other than 1.
    ''' </summary>
    Public Enum TypeMitsubishi
        <System.ComponentModel.Description("SM 特殊リレー")> SM
        <System.ComponentModel.Description("SD 特殊レジスタ")> SD
        <System.ComponentModel.Description("X 入力リレー")> X
        <System.ComponentModel.Description("Y 出力リレー")> Y
        <System.ComponentModel.Description("M 内部リレー")> M
        <System.ComponentModel.Description("L ラッチリレー")> L
        <System.ComponentModel.Description("F アナンシェータ")> F
        <System.ComponentModel.Description("V エッジリレー")> V
        <System.ComponentModel.Description("B リンクリレー")> B
        <System.ComponentModel.Description("D データレジスタ")> D
        <System.ComponentModel.Description("W リンクレジスタ")> W
        <System.ComponentModel.Description("TS タイマ接点")> TS
        <System.ComponentModel.Description("TC タイマコイル")> TC
        <System.ComponentModel.Description("TN タイマ現在値")> TN
        <System.ComponentModel.Description("SS 積算タイマ接点")> SS
        <System.ComponentModel.Description("SC 積算タイマコイル")> SC
        <System.ComponentModel.Description("SN 積算タイマ現在値")> SN
        <System.ComponentModel.Description("CS カウンタ接点")> CS
        <System.ComponentModel.Description("CC カウンタコイル")> CC
        <System.ComponentModel.Description("CN カウンタ現在値")> CN
        <System.ComponentModel.Description("SB リンク特殊リレー")> SB
        <System.ComponentModel.Description("SW リンク特殊レジスタ")> SW
        <System.ComponentModel.Description("S ステップリレー")> S
        <System.ComponentModel.Description("DX ダイレクト入力")> DX
        <System.ComponentModel.Description("DY ダイレクト出力")> DY
        <System.ComponentModel.Description("Z インデックスレジスタ")> Z
        <System.ComponentModel.Description("R ファイルレジスタ")> R
        <System.ComponentModel.Description("ZR ファイルレジスタ")> ZR
    End Enum

    ''' <summary>
    ''' OMRON bit forms, numbered 0 to 32 in declaration order. DivideAddress_O returns these codes
    ''' for addresses with a bit part in the IO, W, H, A, D and E areas, and for the timer and
    ''' counter flags TS and CS (4 and 5). FINS_RebuildDevice treats any DevType below 100 as one of
    ''' these. E0 to E18 run from 8 to 32 and their suffixes are hexadecimal, so E10 is 8 + 16 = 24.
    ''' </summary>
    Enum BitTypeOMRON
        <System.ComponentModel.Description("IO リレー")> IO
        <System.ComponentModel.Description("W 内部リレー")> W
        <System.ComponentModel.Description("H 保持リレー")> H
        <System.ComponentModel.Description("A 特殊リレー")> A
        <System.ComponentModel.Description("TS タイマアップフラグ")> TS
        <System.ComponentModel.Description("CS カウンタアップフラグ")> CS
        <System.ComponentModel.Description("D データメモリ")> D
        <System.ComponentModel.Description("E 拡張データメモリ(カレント")> E
        <System.ComponentModel.Description("E0 拡張データメモリ")> E0
        <System.ComponentModel.Description("E1 拡張データメモリ")> E1
        <System.ComponentModel.Description("E2 拡張データメモリ")> E2
        <System.ComponentModel.Description("E3 拡張データメモリ")> E3
        <System.ComponentModel.Description("E4 拡張データメモリ")> E4
        <System.ComponentModel.Description("E5 拡張データメモリ")> E5
        <System.ComponentModel.Description("E6 拡張データメモリ")> E6
        <System.ComponentModel.Description("E7 拡張データメモリ")> E7
        <System.ComponentModel.Description("E8 拡張データメモリ")> E8
        <System.ComponentModel.Description("E9 拡張データメモリ")> E9
        <System.ComponentModel.Description("EA 拡張データメモリ")> EA
        <System.ComponentModel.Description("EB 拡張データメモリ")> EB
        <System.ComponentModel.Description("EC 拡張データメモリ")> EC
        <System.ComponentModel.Description("ED 拡張データメモリ")> ED
        <System.ComponentModel.Description("EE 拡張データメモリ")> EE
        <System.ComponentModel.Description("EF 拡張データメモリ")> EF
        <System.ComponentModel.Description("E10 拡張データメモリ")> E10
        <System.ComponentModel.Description("E11 拡張データメモリ")> E11
        <System.ComponentModel.Description("E12 拡張データメモリ")> E12
        <System.ComponentModel.Description("E13 拡張データメモリ")> E13
        <System.ComponentModel.Description("E14 拡張データメモリ")> E14
        <System.ComponentModel.Description("E15 拡張データメモリ")> E15
        <System.ComponentModel.Description("E16 拡張データメモリ")> E16
        <System.ComponentModel.Description("E17 拡張データメモリ")> E17
        <System.ComponentModel.Description("E18 拡張データメモリ")> E18
    End Enum

    ''' <summary>
    ''' Word form of the same OMRON areas. Each value is exactly 100 above its BitTypeOMRON
    ''' counterpart (W 1 -&gt; 101, E1 9 -&gt; 109), with TN and CN taking the slots of TS and CS.
    ''' RebuildBitDevice relies on that gap when it adds 100 to turn a bit address into the word
    ''' that holds it. DivideAddress_O builds E-bank word codes as 108 plus the hex bank number.
    ''' </summary>
    Enum WordTypeOMRON
        ''' <summary>
        ''' Starting at 100 keeps word codes apart from BitTypeOMRON, so FINS_RebuildDevice and
        ''' IsBitDev can tell the two forms apart by value alone.
        ''' </summary>
        <System.ComponentModel.Description("IO リレー")> IO = 100
        <System.ComponentModel.Description("W 内部リレー")> W
        <System.ComponentModel.Description("H 保持リレー")> H
        <System.ComponentModel.Description("A 特殊リレー")> A
        <System.ComponentModel.Description("TN タイマ現在値")> TN
        <System.ComponentModel.Description("CN カウンタ現在値")> CN
        <System.ComponentModel.Description("D データメモリ")> D
        <System.ComponentModel.Description("E 拡張データメモリ(カレント")> E
        <System.ComponentModel.Description("E0 拡張データメモリ")> E0
        <System.ComponentModel.Description("E1 拡張データメモリ")> E1
        <System.ComponentModel.Description("E2 拡張データメモリ")> E2
        <System.ComponentModel.Description("E3 拡張データメモリ")> E3
        <System.ComponentModel.Description("E4 拡張データメモリ")> E4
        <System.ComponentModel.Description("E5 拡張データメモリ")> E5
        <System.ComponentModel.Description("E6 拡張データメモリ")> E6
        <System.ComponentModel.Description("E7 拡張データメモリ")> E7
        <System.ComponentModel.Description("E8 拡張データメモリ")> E8
        <System.ComponentModel.Description("E9 拡張データメモリ")> E9
        <System.ComponentModel.Description("EA 拡張データメモリ")> EA
        <System.ComponentModel.Description("EB 拡張データメモリ")> EB
        <System.ComponentModel.Description("EC 拡張データメモリ")> EC
        <System.ComponentModel.Description("ED 拡張データメモリ")> ED
        <System.ComponentModel.Description("EE 拡張データメモリ")> EE
        <System.ComponentModel.Description("EF 拡張データメモリ")> EF
        <System.ComponentModel.Description("E10 拡張データメモリ")> E10
        <System.ComponentModel.Description("E11 拡張データメモリ")> E11
        <System.ComponentModel.Description("E12 拡張データメモリ")> E12
        <System.ComponentModel.Description("E13 拡張データメモリ")> E13
        <System.ComponentModel.Description("E14 拡張データメモリ")> E14
        <System.ComponentModel.Description("E15 拡張データメモリ")> E15
        <System.ComponentModel.Description("E16 拡張データメモリ")> E16
        <System.ComponentModel.Description("E17 拡張データメモリ")> E17
        <System.ComponentModel.Description("E18 拡張データメモリ")> E18
    End Enum

    ''' <summary>
    ''' Combined OMRON list with the same values 0 to 32 as BitTypeOMRON; timers and counters appear
    ''' once each, as T and C. GetDeviceTypes and GetDeviceNames return it when DataType is neither
    ''' 1 nor 2, and GetDeviceDescription returns it when DataType is not 1.
    ''' </summary>
    Enum TypeOMRON
        <System.ComponentModel.Description("IO リレー")> IO
        <System.ComponentModel.Description("W 内部リレー")> W
        <System.ComponentModel.Description("H 保持リレー")> H
        <System.ComponentModel.Description("A 特殊リレー")> A
        <System.ComponentModel.Description("T タイマアップフラグ・現在値")> T
        <System.ComponentModel.Description("C カウンタアップフラグ・現在値")> C
        <System.ComponentModel.Description("D データメモリ")> D
        <System.ComponentModel.Description("E 拡張データメモリ(カレント)")> E
        <System.ComponentModel.Description("E0 拡張データメモリ")> E0
        <System.ComponentModel.Description("E1 拡張データメモリ")> E1
        <System.ComponentModel.Description("E2 拡張データメモリ")> E2
        <System.ComponentModel.Description("E3 拡張データメモリ")> E3
        <System.ComponentModel.Description("E4 拡張データメモリ")> E4
        <System.ComponentModel.Description("E5 拡張データメモリ")> E5
        <System.ComponentModel.Description("E6 拡張データメモリ")> E6
        <System.ComponentModel.Description("E7 拡張データメモリ")> E7
        <System.ComponentModel.Description("E8 拡張データメモリ")> E8
        <System.ComponentModel.Description("E9 拡張データメモリ")> E9
        <System.ComponentModel.Description("EA 拡張データメモリ")> EA
        <System.ComponentModel.Description("EB 拡張データメモリ")> EB
        <System.ComponentModel.Description("EC 拡張データメモリ")> EC
        <System.ComponentModel.Description("ED 拡張データメモリ")> ED
        <System.ComponentModel.Description("EE 拡張データメモリ")> EE
        <System.ComponentModel.Description("EF 拡張データメモリ")> EF
        <System.ComponentModel.Description("E10 拡張データメモリ")> E10
        <System.ComponentModel.Description("E11 拡張データメモリ")> E11
        <System.ComponentModel.Description("E12 拡張データメモリ")> E12
        <System.ComponentModel.Description("E13 拡張データメモリ")> E13
        <System.ComponentModel.Description("E14 拡張データメモリ")> E14
        <System.ComponentModel.Description("E15 拡張データメモリ")> E15
        <System.ComponentModel.Description("E16 拡張データメモリ")> E16
        <System.ComponentModel.Description("E17 拡張データメモリ")> E17
        <System.ComponentModel.Description("E18 拡張データメモリ")> E18
    End Enum

    ''' <summary>
    ''' KEYENCE bit types for the full address set, used when IsLimitKEYENCE is False. The explicit
    ''' values 13, 16, 19, 22 and 26 skip the word-only codes, so each member matches its value in
    ''' TypeKEYENCE and the DevType from DivideAddress_K. DM through TM are included;
    ''' DivideAddress_K lets them, CM and VM take a decimal ".bit" suffix.
    ''' </summary>
    Enum BitTypeKEYENCE
        <System.ComponentModel.Description("R リレー")> R
        <System.ComponentModel.Description("B リンクリレー")> B
        <System.ComponentModel.Description("MR 内部補助リレー")> MR
        <System.ComponentModel.Description("LR ラッチリレー")> LR
        <System.ComponentModel.Description("CR コントロールリレー")> CR
        <System.ComponentModel.Description("VB ワークリレー")> VB
        <System.ComponentModel.Description("DM データメモリ")> DM
        <System.ComponentModel.Description("EM 拡張データメモリ")> EM
        <System.ComponentModel.Description("FM ファイルレジスタ(カレント")> FM
        <System.ComponentModel.Description("ZF ファイルレジスタ")> ZF
        <System.ComponentModel.Description("W リンクレジスタ")> W
        <System.ComponentModel.Description("TM テンポラリデータメモリ")> TM
        ''' <summary>
        ''' 13 leaves 12 for the index register Z, which is word-only.
        ''' </summary>
        <System.ComponentModel.Description("T タイマ接点")> T = 13
        <System.ComponentModel.Description("C カウンタ接点")> C = 16
        <System.ComponentModel.Description("CTH 高速カウンタ接点")> CTH = 19
        <System.ComponentModel.Description("CTC 高速カウンタ・コンパレータ接点")> CTC = 22
        <System.ComponentModel.Description("CM コントロールメモリ")> CM = 26
        <System.ComponentModel.Description("VM ワークメモリ")> VM
    End Enum

    ''' <summary>
    ''' Word-readable KEYENCE types. Codes 19 (CTH) and 22 (CTC) are left out, so those two contacts
    ''' are bit-only, while every other TypeKEYENCE code is also a word type.
    ''' </summary>
    Enum WordTypeKEYENCE
        <System.ComponentModel.Description("R リレー")> R
        <System.ComponentModel.Description("B リンクリレー")> B
        <System.ComponentModel.Description("MR 内部補助リレー")> MR
        <System.ComponentModel.Description("LR ラッチリレー")> LR
        <System.ComponentModel.Description("CR コントロールリレー")> CR
        <System.ComponentModel.Description("VB ワークリレー")> VB
        <System.ComponentModel.Description("DM データメモリ")> DM
        <System.ComponentModel.Description("EM 拡張データメモリ")> EM
        <System.ComponentModel.Description("FM ファイルレジスタ(カレント")> FM
        <System.ComponentModel.Description("ZF ファイルレジスタ")> ZF
        <System.ComponentModel.Description("W リンクレジスタ")> W
        <System.ComponentModel.Description("TM テンポラリデータメモリ")> TM
        <System.ComponentModel.Description("Z インデックスレジスタ")> Z
        <System.ComponentModel.Description("T タイマ接点")> T
        <System.ComponentModel.Description("TC タイマ現在値")> TC
        <System.ComponentModel.Description("TS タイマ設定値")> TS
        <System.ComponentModel.Description("C カウンタ接点")> C
        <System.ComponentModel.Description("CC カウンタ現在値")> CC
        <System.ComponentModel.Description("CS カウンタ設定値")> CS
        ''' <summary>
        ''' Jumps over 19 so that CTHC and CTHS keep 20 and 21, the codes DivideAddress_K assigns
        ''' them.
        ''' </summary>
        <System.ComponentModel.Description("CTHC 高速カウンタ現在値")> CTHC = 20
        <System.ComponentModel.Description("CTHS 高速カウンタ設定値")> CTHS
        <System.ComponentModel.Description("CTCC 高速カウンタ・コンパレータ現在値")> CTCC = 23
        <System.ComponentModel.Description("CTCS 高速カウンタ・コンパレータ設定値")> CTCS
        <System.ComponentModel.Description("AT デジタルトリマ")> AT
        <System.ComponentModel.Description("CM コントロールメモリ")> CM
        <System.ComponentModel.Description("VM ワークメモリ")> VM
    End Enum

    ''' <summary>
    ''' All KEYENCE codes 0 to 27 that DivideAddress_K and HIL_RebuildDevice handle; DivideAddress_K
    ''' fails any DevType not defined here.
    ''' </summary>
    Enum TypeKEYENCE
        <System.ComponentModel.Description("R リレー")> R
        <System.ComponentModel.Description("B リンクリレー")> B
        <System.ComponentModel.Description("MR 内部補助リレー")> MR
        <System.ComponentModel.Description("LR ラッチリレー")> LR
        <System.ComponentModel.Description("CR コントロールリレー")> CR
        <System.ComponentModel.Description("VB ワークリレー")> VB
        <System.ComponentModel.Description("DM データメモリ")> DM
        <System.ComponentModel.Description("EM 拡張データメモリ")> EM
        <System.ComponentModel.Description("FM ファイルレジスタ(カレント")> FM
        <System.ComponentModel.Description("ZF ファイルレジスタ")> ZF
        <System.ComponentModel.Description("W リンクレジスタ")> W
        <System.ComponentModel.Description("TM テンポラリデータメモリ")> TM
        <System.ComponentModel.Description("Z インデックスレジスタ")> Z
        <System.ComponentModel.Description("T タイマ接点")> T
        <System.ComponentModel.Description("TC タイマ現在値")> TC
        <System.ComponentModel.Description("TS タイマ設定値")> TS
        <System.ComponentModel.Description("C カウンタ接点")> C
        <System.ComponentModel.Description("CC カウンタ現在値")> CC
        <System.ComponentModel.Description("CS カウンタ設定値")> CS
        <System.ComponentModel.Description("CTH 高速カウンタ接点")> CTH
        <System.ComponentModel.Description("CTHC 高速カウンタ現在値")> CTHC
        <System.ComponentModel.Description("CTHS 高速カウンタ設定値")> CTHS
        <System.ComponentModel.Description("CTC 高速カウンタ・コンパレータ接点")> CTC
        <System.ComponentModel.Description("CTCC 高速カウンタ・コンパレータ現在値")> CTCC
        <System.ComponentModel.Description("CTCS 高速カウンタ・コンパレータ設定値")> CTCS
        <System.ComponentModel.Description("AT デジタルトリマ")> AT
        <System.ComponentModel.Description("CM コントロールメモリ")> CM
        <System.ComponentModel.Description("VM ワークメモリ")> VM
    End Enum

    ''' <summary>
    ''' Reduced KEYENCE bit set, used whenever IsLimitKEYENCE is True. Values are pinned (DM = 6, T
    ''' = 13, C = 16, CM = 26) so they equal the same members of the full set, and DivideAddress_K2
    ''' and HIL_RebuildDevice2 share those codes. VB, TM, VM and the high-speed counters have no
    ''' member here.
    ''' </summary>
    Enum BitTypeKEYENCE2
        <System.ComponentModel.Description("R リレー")> R
        <System.ComponentModel.Description("B リンクリレー")> B
        <System.ComponentModel.Description("MR 内部補助リレー")> MR
        <System.ComponentModel.Description("LR ラッチリレー")> LR
        <System.ComponentModel.Description("CR コントロールリレー")> CR
        <System.ComponentModel.Description("DM データメモリ")> DM = 6
        <System.ComponentModel.Description("EM 拡張データメモリ")> EM
        <System.ComponentModel.Description("FM ファイルレジスタ(カレント")> FM
        <System.ComponentModel.Description("ZF ファイルレジスタ")> ZF
        <System.ComponentModel.Description("W リンクレジスタ")> W
        <System.ComponentModel.Description("T タイマ接点")> T = 13
        <System.ComponentModel.Description("C カウンタ接点")> C = 16
        <System.ComponentModel.Description("CM コントロールメモリ")> CM = 26
    End Enum

    ''' <summary>
    ''' Adds the current values TN (14) and CN (17) to the reduced set. They reuse the codes TC and
    ''' CC hold in TypeKEYENCE, and DivideAddress_K2 maps both the "TC"/"TN" prefixes and the
    ''' "CC"/"CN" prefixes onto them.
    ''' </summary>
    Enum WordTypeKEYENCE2
        <System.ComponentModel.Description("R リレー")> R
        <System.ComponentModel.Description("B リンクリレー")> B
        <System.ComponentModel.Description("MR 内部補助リレー")> MR
        <System.ComponentModel.Description("LR ラッチリレー")> LR
        <System.ComponentModel.Description("CR コントロールリレー")> CR
        <System.ComponentModel.Description("DM データメモリ")> DM = 6
        <System.ComponentModel.Description("EM 拡張データメモリ")> EM
        <System.ComponentModel.Description("FM ファイルレジスタ(カレント")> FM
        <System.ComponentModel.Description("ZF ファイルレジスタ")> ZF
        <System.ComponentModel.Description("W リンクレジスタ")> W
        <System.ComponentModel.Description("T タイマ接点")> T = 13
        <System.ComponentModel.Description("TN タイマ現在値")> TN
        <System.ComponentModel.Description("C カウンタ接点")> C = 16
        <System.ComponentModel.Description("CN カウンタ現在値")> CN
        <System.ComponentModel.Description("CM コントロールメモリ")> CM = 26
    End Enum

    ''' <summary>
    ''' Same members and values as WordTypeKEYENCE2; DivideAddress_K2 rejects any code outside it.
    ''' </summary>
    Enum TypeKEYENCE2
        <System.ComponentModel.Description("R リレー")> R
        <System.ComponentModel.Description("B リンクリレー")> B
        <System.ComponentModel.Description("MR 内部補助リレー")> MR
        <System.ComponentModel.Description("LR ラッチリレー")> LR
        <System.ComponentModel.Description("CR コントロールリレー")> CR
        <System.ComponentModel.Description("DM データメモリ")> DM = 6
        <System.ComponentModel.Description("EM 拡張データメモリ")> EM
        <System.ComponentModel.Description("FM ファイルレジスタ(カレント")> FM
        <System.ComponentModel.Description("ZF ファイルレジスタ")> ZF
        <System.ComponentModel.Description("W リンクレジスタ")> W
        <System.ComponentModel.Description("T タイマ接点")> T = 13
        <System.ComponentModel.Description("TN タイマ現在値")> TN
        <System.ComponentModel.Description("C カウンタ接点")> C = 16
        <System.ComponentModel.Description("CN カウンタ現在値")> CN
        <System.ComponentModel.Description("CM コントロールメモリ")> CM = 26
    End Enum

    ''' <summary>
    ''' Yokogawa bit types. W is pinned to 14, matching TypeYokogawa after V (12) and Z (13), which
    ''' are left out here. DivideAddress_Y accepts a ".bit" suffix only for codes 8 and above, so D,
    ''' B, F, R and W are bit-addressable through that suffix.
    ''' </summary>
    Enum BitTypeYokogawa
        <System.ComponentModel.Description("X 入力リレー")> X
        <System.ComponentModel.Description("Y 出力リレー")> Y
        <System.ComponentModel.Description("I 内部リレー")> I
        <System.ComponentModel.Description("E 共有リレー")> E
        <System.ComponentModel.Description("M 特殊リレー")> M
        <System.ComponentModel.Description("TU タイマリレー")> TU
        <System.ComponentModel.Description("CU カウンタリレー")> CU
        <System.ComponentModel.Description("L リンクリレー")> L
        <System.ComponentModel.Description("D データレジスタ")> D
        <System.ComponentModel.Description("B ファイルレジスタ")> B
        <System.ComponentModel.Description("F キャッシュレジスタ")> F
        <System.ComponentModel.Description("R 共有レジスタ")> R
        <System.ComponentModel.Description("W リンクレジスタ")> W = 14
    End Enum

    ''' <summary>
    ''' Yokogawa word types, numbered 0 to 20 in declaration order: the same codes DivideAddress_Y
    ''' assigns. The relay areas are included, so every parsed Yokogawa type also counts as a word
    ''' type.
    ''' </summary>
    Enum WordTypeYokogawa
        <System.ComponentModel.Description("X 入力リレー")> X
        <System.ComponentModel.Description("Y 出力リレー")> Y
        <System.ComponentModel.Description("I 内部リレー")> I
        <System.ComponentModel.Description("E 共有リレー")> E
        <System.ComponentModel.Description("M 特殊リレー")> M
        <System.ComponentModel.Description("TU タイマリレー")> TU
        <System.ComponentModel.Description("CU カウンタリレー")> CU
        <System.ComponentModel.Description("L リンクリレー")> L
        <System.ComponentModel.Description("D データレジスタ")> D
        <System.ComponentModel.Description("B ファイルレジスタ")> B
        <System.ComponentModel.Description("F キャッシュレジスタ")> F
        <System.ComponentModel.Description("R 共有レジスタ")> R
        <System.ComponentModel.Description("V インデックスレジスタ")> V
        <System.ComponentModel.Description("Z 特殊レジスタ")> Z
        <System.ComponentModel.Description("W リンクレジスタ")> W
        <System.ComponentModel.Description("TS タイマ設定値")> TS
        <System.ComponentModel.Description("TP タイマ現在値")> TP
        <System.ComponentModel.Description("TI タイマ現在値(カウントアップ型)")> TI
        <System.ComponentModel.Description("CS カウンタ設定値")> CS
        <System.ComponentModel.Description("CP カウンタ現在値")> CP
        <System.ComponentModel.Description("CI カウンタ現在値(カウントアップ型)")> CI
    End Enum

    ''' <summary>
    ''' Same members and values as WordTypeYokogawa. DivideAddress_Y rejects any code outside it,
    ''' and GetDeviceTypes returns it for any DataType other than 1.
    ''' </summary>
    Enum TypeYokogawa
        <System.ComponentModel.Description("X 入力リレー")> X
        <System.ComponentModel.Description("Y 出力リレー")> Y
        <System.ComponentModel.Description("I 内部リレー")> I
        <System.ComponentModel.Description("E 共有リレー")> E
        <System.ComponentModel.Description("M 特殊リレー")> M
        <System.ComponentModel.Description("TU タイマリレー")> TU
        <System.ComponentModel.Description("CU カウンタリレー")> CU
        <System.ComponentModel.Description("L リンクリレー")> L
        <System.ComponentModel.Description("D データレジスタ")> D
        <System.ComponentModel.Description("B ファイルレジスタ")> B
        <System.ComponentModel.Description("F キャッシュレジスタ")> F
        <System.ComponentModel.Description("R 共有レジスタ")> R
        <System.ComponentModel.Description("V インデックスレジスタ")> V
        <System.ComponentModel.Description("Z 特殊レジスタ")> Z
        <System.ComponentModel.Description("W リンクレジスタ")> W
        <System.ComponentModel.Description("TS タイマ設定値")> TS
        <System.ComponentModel.Description("TP タイマ現在値")> TP
        <System.ComponentModel.Description("TI タイマ現在値(カウントアップ型)")> TI
        <System.ComponentModel.Description("CS カウンタ設定値")> CS
        <System.ComponentModel.Description("CP カウンタ現在値")> CP
        <System.ComponentModel.Description("CI カウンタ現在値(カウントアップ型)")> CI
    End Enum

#End Region

    ''' <summary>
    ''' Separates the device text from its connection number, as in "D100|2". The parsers find it
    ''' with IndexOf, so only the first occurrence counts.
    ''' </summary>
    Private Const _SepCn As Char = "|"c
    ''' <summary>
    ''' String form of the same separator, appended by the Rebuild functions when they write a
    ''' connection number back.
    ''' </summary>
    Public Const CONN_SEPARATOR As String = "|"
    ''' <summary>
    ''' OMRON addresses use "_" for the E bank (as in "E1_100") and "." for the bit; DivideAddress_O
    ''' splits on either one.
    ''' </summary>
    Private Shared _Separator() As Char = {"_"c, "."c}
    ''' <summary>
    ''' Starts as True, which makes IsLimitKEYENCE true for every connection. KEYENCE addresses
    ''' therefore go through the reduced enums, DivideAddress_K2 and HIL_RebuildDevice2 until this
    ''' is set to False.
    ''' </summary>
    Private Shared _UseKEYENCE_MC As Boolean = True
    ''' <summary>
    ''' Changing this changes how every later KEYENCE parse and rebuild behaves. A string valid
    ''' under one setting can fail under the other: "VB0010" parses in the full set, but in the
    ''' reduced set it falls to the relay branch, where "B0010" does not parse.
    ''' </summary>
    Public Shared Property UseKEYENCE_MC() As Boolean
        Get
            Return _UseKEYENCE_MC
        End Get
        Set(ByVal value As Boolean)
            _UseKEYENCE_MC = value
        End Set
    End Property

    ''' <summary>
    ''' True whenever UseKEYENCE_MC is set, whatever cn is. Otherwise it is true only for a KEYENCE
    ''' connection whose protocol is MC3E, MC4E, Mode1 or Mode4. Most KEYENCE branches in this class
    ''' call it to choose between the reduced ("2") and the full enums, parsers and formatters.
    ''' </summary>
    Public Shared Function IsLimitKEYENCE(ByVal cn As Integer) As Boolean
        Return _UseKEYENCE_MC OrElse
               (PLC.PLCVenderName(cn) = PLC.VenderName.KEYENCE AndAlso
                (PLC.ProtocolName(cn) = PLC.ComProtocol.MC3E OrElse
                 PLC.ProtocolName(cn) = PLC.ComProtocol.MC4E OrElse
                 PLC.ProtocolName(cn) = PLC.ComProtocol.Mode1 OrElse
                 PLC.ProtocolName(cn) = PLC.ComProtocol.Mode4))
    End Function

    ''' <summary>
    ''' Returns the type names to offer for a connection's vendor. DataType 1 gives the bit enum and
    ''' any other value gives the combined enum; OMRON also maps 2 to its word enum. An unknown
    ''' vendor gives Nothing. Unlike GetDeviceNames, the OMRON names are rewritten into the prefixes
    ''' an address actually starts with.
    ''' </summary>
    Public Shared Function GetDeviceTypes(ByVal DataType As Integer, ByVal cn As Integer) As String()
        Select Case PLC.PLCVenderName(cn)
            Case PLC.VenderName.MITSUBISHI
                If DataType = 1 Then
                    Return System.Enum.GetNames(GetType(BitTypeMitsubishi))
                Else
                    Return System.Enum.GetNames(GetType(TypeMitsubishi))
                End If
            Case PLC.VenderName.OMRON
                Dim strs() As String
                If DataType = 1 Then
                    strs = System.Enum.GetNames(GetType(BitTypeOMRON))
                ElseIf DataType = 2 Then
                    strs = System.Enum.GetNames(GetType(WordTypeOMRON))
                Else
                    strs = System.Enum.GetNames(GetType(TypeOMRON))
                End If
                ' IO becomes an empty string because IO addresses have no letter ("0100.05"). Bank
                ' names of two or more characters gain "_" ("E1" -> "E1_"), matching the
                ' "E1_00100" form DivideAddress_O parses. The lone "E" is left unchanged.
                For i As Integer = 0 To strs.Length - 1
                    If strs(i) = "IO" Then
                        strs(i) = ""
                    ElseIf strs(i).Substring(0, 1) = "E" AndAlso strs(i).Length > 1 Then
                        strs(i) = strs(i) & "_"
                    End If
                Next
                Return strs
            Case PLC.VenderName.KEYENCE
                If IsLimitKEYENCE(cn) Then
                    If DataType = 1 Then
                        Return System.Enum.GetNames(GetType(BitTypeKEYENCE2))
                    Else
                        Return System.Enum.GetNames(GetType(TypeKEYENCE2))
                    End If
                Else
                    If DataType = 1 Then
                        Return System.Enum.GetNames(GetType(BitTypeKEYENCE))
                    Else
                        Return System.Enum.GetNames(GetType(TypeKEYENCE))
                    End If
                End If
            Case PLC.VenderName.YOKOGAWA
                If DataType = 1 Then
                    Return System.Enum.GetNames(GetType(BitTypeYokogawa))
                Else
                    Return System.Enum.GetNames(GetType(TypeYokogawa))
                End If
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Uses the same vendor and DataType selection as GetDeviceTypes but returns the raw enum
    ''' names, so OMRON entries read "IO" and "E1" rather than "" and "E1_".
    ''' </summary>
    Public Shared Function GetDeviceNames(ByVal DataType As Integer, ByVal cn As Integer) As String()
        Select Case PLC.PLCVenderName(cn)
            Case PLC.VenderName.MITSUBISHI
                If DataType = 1 Then
                    Return System.Enum.GetNames(GetType(BitTypeMitsubishi))
                Else
                    Return System.Enum.GetNames(GetType(TypeMitsubishi))
                End If
            Case PLC.VenderName.OMRON
                If DataType = 1 Then
                    Return System.Enum.GetNames(GetType(BitTypeOMRON))
                ElseIf DataType = 2 Then
                    Return System.Enum.GetNames(GetType(WordTypeOMRON))
                Else
                    Return System.Enum.GetNames(GetType(TypeOMRON))
                End If
            Case PLC.VenderName.KEYENCE
                If IsLimitKEYENCE(cn) Then
                    If DataType = 1 Then
                        Return System.Enum.GetNames(GetType(BitTypeKEYENCE2))
                    Else
                        Return System.Enum.GetNames(GetType(TypeKEYENCE2))
                    End If
                Else
                    If DataType = 1 Then
                        Return System.Enum.GetNames(GetType(BitTypeKEYENCE))
                    Else
                        Return System.Enum.GetNames(GetType(TypeKEYENCE))
                    End If
                End If
            Case PLC.VenderName.YOKOGAWA
                If DataType = 1 Then
                    Return System.Enum.GetNames(GetType(BitTypeYokogawa))
                Else
                    Return System.Enum.GetNames(GetType(TypeYokogawa))
                End If
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Returns the DescriptionAttribute texts of the enum chosen for the connection's vendor and
    ''' DataType. The choice differs from GetDeviceTypes: Mitsubishi maps DataType 2 to
    ''' WordTypeMitsubishi, while OMRON uses only its bit or combined enum. Nothing is returned for
    ''' an unknown vendor or when no field carried a description.
    ''' </summary>
    Public Shared Function GetDeviceDescription(ByVal DataType As Integer, ByVal cn As Integer) As String()
        Dim tp As Type
        Select Case PLC.PLCVenderName(cn)
            Case PLC.VenderName.MITSUBISHI
                If DataType = 1 Then
                    tp = GetType(BitTypeMitsubishi)
                ElseIf DataType = 2 Then
                    tp = GetType(WordTypeMitsubishi)
                Else
                    tp = GetType(TypeMitsubishi)
                End If
            Case PLC.VenderName.OMRON
                If DataType = 1 Then
                    tp = GetType(BitTypeOMRON)
                Else
                    tp = GetType(TypeOMRON)
                End If
            Case PLC.VenderName.KEYENCE
                If IsLimitKEYENCE(cn) Then
                    If DataType = 1 Then
                        tp = GetType(BitTypeKEYENCE2)
                    Else
                        tp = GetType(TypeKEYENCE2)
                    End If
                Else
                    If DataType = 1 Then
                        tp = GetType(BitTypeKEYENCE)
                    Else
                        tp = GetType(TypeKEYENCE)
                    End If
                End If
            Case PLC.VenderName.YOKOGAWA
                If DataType = 1 Then
                    tp = GetType(BitTypeYokogawa)
                Else
                    tp = GetType(TypeYokogawa)
                End If
            Case Else
                Return Nothing
        End Select

        Dim lst As New List(Of String)
        ' GetFields on an enum also yields the instance field value__, which has no
        ' DescriptionAttribute; the at.Length = 1 test skips it and keeps only the named members.
        For Each fld As System.Reflection.FieldInfo In tp.GetFields()
            Dim at As Object() = fld.GetCustomAttributes(GetType(System.ComponentModel.DescriptionAttribute), False)
            If at.Length = 1 Then lst.Add(CType(at(0), System.ComponentModel.DescriptionAttribute).Description)
        Next
        If lst.Count > 0 Then Return lst.ToArray()
        Return Nothing
    End Function

#Region "デバイス・アドレス値操作、解析、作成"

    ''' <summary>
    ''' Splits an address into its parts and reports whether that succeeded. Once the suffix is
    ''' accepted, ConNum is set before the vendor parser runs, so it holds a value even when the
    ''' result is False. Example on a Mitsubishi connection: "W1F.3|1" gives ConNum 1, DevType 10,
    ''' DevNum 31 (hex 1F) and BitNum 3.
    ''' </summary>
    Public Shared Function DivideAddress(ByVal szDevice As String,
                                         ByRef DevType As Integer,
                                         ByRef DevNum As Integer,
                                         ByRef BitNum As Integer,
                                         ByRef ConNum As Integer) As Boolean
        ' Only the first "|" counts, and the text after it must be a whole integer from 0 to 7. So
        ' "D100|1|2" fails and "D100|8" fails; with no "|", PLC.DefaultConnection is used.
        Dim pos As Integer = szDevice.IndexOf(_SepCn)
        Dim cnNo As Integer
        '通信番号 (0-7)
        If pos >= 0 Then
            Dim strs As String = szDevice.Substring(pos + 1)
            If Integer.TryParse(strs, cnNo) = False Then Return False
            If cnNo < 0 OrElse cnNo >= 8 Then Return False
            szDevice = szDevice.Substring(0, pos)
        Else
            cnNo = PLC.DefaultConnection
        End If
        ConNum = cnNo

        ' The vendor parsers index and parse the text directly, so a short or non-numeric address
        ' such as "T" or "DMx" throws; this Try turns every such exception into False.
        Try
            Select Case PLC.PLCVenderName(cnNo)
                Case PLC.VenderName.MITSUBISHI
                    Return DivideAddress_M(szDevice, DevType, DevNum, BitNum)
                Case PLC.VenderName.OMRON
                    Return DivideAddress_O(szDevice, DevType, DevNum, BitNum)
                Case PLC.VenderName.KEYENCE
                    ' With the default UseKEYENCE_MC, this chooses the reduced parser for every
                    ' KEYENCE connection.
                    If IsLimitKEYENCE(cnNo) Then
                        Return DivideAddress_K2(szDevice, DevType, DevNum, BitNum)
                    Else
                        Return DivideAddress_K(szDevice, DevType, DevNum, BitNum)
                    End If
                Case PLC.VenderName.YOKOGAWA
                    Return DivideAddress_Y(szDevice, DevType, DevNum, BitNum)
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>デバイスアドレス解析(頭文字のTypeも調べる)</summary>
    Public Shared Function DivideAddress2(ByVal szDevice As String, _
                                          ByRef DevType As Integer, _
                                          ByRef DevNum As Integer, _
                                          ByRef BitNum As Integer, _
                                          ByRef ConNum As Integer, _
                                          ByRef IsBit As Boolean) As Boolean
        ' Besides the parts DivideAddress returns, sets IsBit. It is true for types that are bit
        ' devices by nature, and for any other type when a bit suffix was parsed (BitNum 0 to 15).
        ' On Mitsubishi, "M5" gives True, "D100" gives False and "D100.A" gives True. The
        ' connection suffix is handled exactly as in DivideAddress.
        Dim pos As Integer = szDevice.IndexOf(_SepCn)
        Dim cnNo As Integer
        If pos >= 0 Then
            Dim ss As String = szDevice.Substring(pos + 1)
            If Integer.TryParse(ss, cnNo) = False Then Return False
            If cnNo < 0 OrElse cnNo >= 8 Then Return False
            szDevice = szDevice.Substring(0, pos)
        Else
            cnNo = PLC.DefaultConnection
        End If
        ConNum = cnNo

        Try
            Select Case PLC.PLCVenderName(cnNo)
                Case PLC.VenderName.MITSUBISHI
                    If DivideAddress_M(szDevice, DevType, DevNum, BitNum) Then
                        Select Case DevType
                            ' These are the BitTypeMitsubishi codes without SD (1), D (9), W (10),
                            ' R (26) and ZR (27); those five count as bits only when a suffix was
                            ' given.
                            Case 0, 2, 3, 4, 5, 6, 7, 8, 11, 12, 14, 15, 17, 18, 20, 22, 23, 24
                                IsBit = True
                            Case Else
                                If (0 <= BitNum AndAlso BitNum <= 15) Then
                                    IsBit = True
                                Else
                                    IsBit = False
                                End If
                        End Select
                        Return True
                    End If
                Case PLC.VenderName.OMRON
                    If PLCDev.DivideAddress_O(szDevice, DevType, DevNum, BitNum) Then
                        ' OMRON needs no BitNum test: DivideAddress_O already returns a code below
                        ' 100 for a bit address and 100 or more otherwise, so membership in
                        ' BitTypeOMRON decides. The TS and CS flags count as bits; TN and CN do
                        ' not.
                        IsBit = [Enum].IsDefined(GetType(BitTypeOMRON), DevType)
                        Return True
                    End If
                Case PLC.VenderName.KEYENCE
                    If IsLimitKEYENCE(cnNo) Then
                        If DivideAddress_K2(szDevice, DevType, DevNum, BitNum) Then
                            Select Case DevType
                                ' Relays R, B, MR, LR and CR plus the T and C contacts;
                                ' reduced-set registers count as bits only with a suffix.
                                Case 0, 1, 2, 3, 4, 13, 16
                                    IsBit = True
                                Case Else
                                    If (0 <= BitNum AndAlso BitNum <= 15) Then
                                        IsBit = True
                                    Else
                                        IsBit = False
                                    End If
                            End Select
                            Return True
                        End If
                    ElseIf DivideAddress_K(szDevice, DevType, DevNum, BitNum) Then
                        Select Case DevType
                            ' Full-set bit types: the relays R through VB plus the T, C, CTH and
                            ' CTC contacts.
                            Case 0, 1, 2, 3, 4, 5, 13, 16, 19, 22
                                IsBit = True
                            Case Else
                                If (0 <= BitNum AndAlso BitNum <= 15) Then
                                    IsBit = True
                                Else
                                    IsBit = False
                                End If
                        End Select
                        Return True
                    End If
                Case PLC.VenderName.YOKOGAWA
                    If DivideAddress_Y(szDevice, DevType, DevNum, BitNum) Then
                        Select Case DevType
                            ' Yokogawa codes 0 to 7 are the relay areas X through L;
                            ' DivideAddress_Y allows a bit suffix only from 8 upward.
                            Case 0, 1, 2, 3, 4, 5, 6, 7
                                IsBit = True
                            Case Else
                                If (0 <= BitNum AndAlso BitNum <= 15) Then
                                    IsBit = True
                                Else
                                    IsBit = False
                                End If
                        End Select
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Return False
        End Try
        ' Reached when the vendor parser returned False, because those branches have no Return of
        ' their own.
        Return False
    End Function

    ''' <summary>
    ''' Same as DivideAddress except on a reduced-set KEYENCE connection, where relay numbers are
    ''' converted to a continuous bit index. The other vendors and the full KEYENCE parser behave
    ''' exactly as in DivideAddress.
    ''' </summary>
    Public Shared Function DivideAddressCom(ByVal szDevice As String,
                                         ByRef DevType As Integer,
                                         ByRef DevNum As Integer,
                                         ByRef BitNum As Integer,
                                         ByRef ConNum As Integer) As Boolean
        Dim pos As Integer = szDevice.IndexOf(_SepCn)
        Dim cnNo As Integer
        '通信番号 (0-7)
        If pos >= 0 Then
            Dim strs As String = szDevice.Substring(pos + 1)
            If Integer.TryParse(strs, cnNo) = False Then Return False
            If cnNo < 0 OrElse cnNo >= 8 Then Return False
            szDevice = szDevice.Substring(0, pos)
        Else
            cnNo = PLC.DefaultConnection
        End If
        ConNum = cnNo

        Try
            Select Case PLC.PLCVenderName(cnNo)
                Case PLC.VenderName.MITSUBISHI
                    Return DivideAddress_M(szDevice, DevType, DevNum, BitNum)
                Case PLC.VenderName.OMRON
                    Return DivideAddress_O(szDevice, DevType, DevNum, BitNum)
                Case PLC.VenderName.KEYENCE
                    If IsLimitKEYENCE(cnNo) Then
                        ' fCom = True makes DivideAddress_K2 rewrite R, MR, LR and CR numbers from
                        ' the 100-per-channel form to channel * 16 + bit, so "MR1015" becomes 175.
                        Return DivideAddress_K2(szDevice, DevType, DevNum, BitNum, True)
                    Else
                        Return DivideAddress_K(szDevice, DevType, DevNum, BitNum)
                    End If
                Case PLC.VenderName.YOKOGAWA
                    Return DivideAddress_Y(szDevice, DevType, DevNum, BitNum)
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Parses a Mitsubishi address: type letters, then a number, then an optional ".bit". The first
    ''' one or two letters select the DevType. Numbers for X, Y, B, W, SB, SW, DX and DY are
    ''' hexadecimal; all others are decimal. Only SD, D, W, SW, R and ZR accept the suffix, which is
    ''' hexadecimal; any other type with a suffix fails. Exceptions from Substring or Parse go up to
    ''' the public caller.
    ''' </summary>
    Private Shared Function DivideAddress_M(ByVal szDevice As String, _
                                            ByRef DevType As Integer, _
                                            ByRef DevNum As Integer, _
                                            ByRef BitNum As Integer) As Boolean
        ' RemoveEmptyEntries makes "D100." a single part, accepted as D100, while an address with
        ' two dots fails the length check.
        Dim strs() As String = szDevice.Split(".".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
        If strs.Length < 1 OrElse strs.Length > 2 Then Return False

        '前半種別・番号
        Dim s As String = strs(0).Substring(0, 1).ToUpper()
        If s = "X" Then
            '入力
            DevType = 2
            DevNum = Integer.Parse(strs(0).Substring(1), System.Globalization.NumberStyles.HexNumber)
        ElseIf s = "Y" Then
            '出力
            DevType = 3
            DevNum = Integer.Parse(strs(0).Substring(1), System.Globalization.NumberStyles.HexNumber)
        ElseIf s = "M" Then
            '内部
            DevType = 4
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "L" Then
            'ラッチ
            DevType = 5
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "F" Then
            'アナンシェータ
            DevType = 6
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "V" Then
            'エッジリレー
            DevType = 7
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "B" Then
            'リンクリレー
            DevType = 8
            DevNum = Integer.Parse(strs(0).Substring(1), System.Globalization.NumberStyles.HexNumber)
        ElseIf s = "W" Then
            'リンクレジスタ
            DevType = 10
            DevNum = Integer.Parse(strs(0).Substring(1), System.Globalization.NumberStyles.HexNumber)
        ElseIf s = "R" Then
            'ファイルレジスタ
            DevType = 26
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "D" Then
            'データレジスタ
            Dim associatedDeviceType As String = strs(0).Substring(1, 1).ToUpper()
            If associatedDeviceType = "X" Then
                ' ダイレクト入力(DX)
                DevType = 23
                DevNum = Integer.Parse(strs(0).Substring(2), System.Globalization.NumberStyles.HexNumber)
            ElseIf associatedDeviceType = "Y" Then
                ' ダイレクト出力(DY)
                DevType = 24
                DevNum = Integer.Parse(strs(0).Substring(2), System.Globalization.NumberStyles.HexNumber)
            Else
                ' 通常のデータレジスタ(D)
                DevType = 9
                DevNum = Integer.Parse(strs(0).Substring(1))
            End If
        ElseIf s = "T" Then
            Dim typ As String = strs(0).Substring(1, 1).ToUpper()
            If typ = "S" Then
                'タイマ接点
                DevType = 11
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf typ = "C" Then
                'タイマコイル
                DevType = 12
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf typ = "N" Then
                'タイマ現在値
                DevType = 13
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "S" Then
            ' The second letter chooses among SM, SD, SS, SC, SN, SB and SW. Anything else,
            ' typically a digit as in "S10", is the step relay S, with the number read from the
            ' second character on.
            Dim typ As String = strs(0).Substring(1, 1).ToUpper()
            If typ = "M" Then
                '特殊リレー
                DevType = 0
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf typ = "D" Then
                '特殊レジスタ
                DevType = 1
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf typ = "S" Then
                '積算タイマ接点
                DevType = 14
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf typ = "C" Then
                '積算タイマコイル
                DevType = 15
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf typ = "N" Then
                '積算タイマ現在値
                DevType = 16
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf typ = "B" Then
                'リンク特殊リレー
                DevType = 20
                DevNum = Integer.Parse(strs(0).Substring(2), System.Globalization.NumberStyles.HexNumber)
            ElseIf typ = "W" Then
                'リンク特殊レジスタ
                DevType = 21
                DevNum = Integer.Parse(strs(0).Substring(2), System.Globalization.NumberStyles.HexNumber)
            Else
                'ステップリレー
                DevType = 22
                DevNum = Integer.Parse(strs(0).Substring(1))
            End If
        ElseIf s = "C" Then
            Dim typ As String = strs(0).Substring(1, 1).ToUpper()
            If typ = "S" Then
                'カウンタ接点
                DevType = 17
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf typ = "C" Then
                'カウンタコイル
                DevType = 18
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf typ = "N" Then
                'カウンタ現在値
                DevType = 19
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "Z" Then
            ' ZR gives code 27 with a decimal number; Z followed by digits is the index register,
            ' so "Z5" gives 25 and 5.
            If strs(0).Substring(1, 1).ToUpper() = "R" Then
                'ファイルレジスタ
                DevType = 27
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                'インデックスレジスタ
                DevType = 25
                DevNum = Integer.Parse(strs(0).Substring(1))
            End If
        Else
            Return False
        End If
        ' Rejects a negative number, e.g. "M-5", which decimal Integer.Parse accepts.
        If DevNum < 0 Then Return False
        If [Enum].IsDefined(GetType(TypeMitsubishi), DevType) = False Then Return False

        ' Codes 1, 9, 10, 21, 26 and 27 (SD, D, W, SW, R, ZR) are the words that may carry a bit.
        ' The suffix is hex, so "D100.F" gives bit 15. Without a suffix BitNum is -1, which the
        ' formatters read as a whole-word address.
        Select Case DevType
            Case 1, 9, 10, 21, 26, 27
                If strs.Length = 2 Then
                    '後半ビット(16進数)
                    BitNum = Integer.Parse(strs(1), System.Globalization.NumberStyles.HexNumber)
                    If BitNum < 0 OrElse BitNum > 15 Then Return False
                Else
                    BitNum = -1
                End If
            Case Else
                If strs.Length = 2 Then Return False
                BitNum = -1
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Parses an OMRON address. The letters W, H, A, D and E select an area; text starting with a
    ''' digit is the IO area. One part gives the word code with BitNum 0 ("W10" -&gt; 101, 10, 0).
    ''' Two parts give the bit code and a decimal bit ("W10.05" -&gt; 1, 10, 5). Word forms carry
    ''' BitNum 0 rather than -1, so callers tell word from bit by the DevType range.
    ''' </summary>
    Private Shared Function DivideAddress_O(ByVal szDevice As String, _
                                            ByRef DevType As Integer, _
                                            ByRef DevNum As Integer, _
                                            ByRef BitNum As Integer) As Boolean
        Dim strs As String() = szDevice.Split(_Separator, StringSplitOptions.RemoveEmptyEntries)
        ' Three parts are accepted here only because E-bank bit addresses such as "E1_100.03" need
        ' them; every other area rejects three parts below.
        If strs.Length < 1 OrElse strs.Length > 3 Then Return False

        '前半種別・番号
        Dim s As String = strs(0).Substring(0, 1).ToUpper()
        If s = "W" Then
            '内部リレー
            If strs.Length = 1 Then
                DevType = 101
                DevNum = Integer.Parse(strs(0).Substring(1))
                BitNum = 0
            ElseIf strs.Length = 2 Then
                DevType = 1
                DevNum = Integer.Parse(strs(0).Substring(1))
                BitNum = Integer.Parse(strs(1))
            Else
                Return False
            End If
        ElseIf s = "H" Then
            '保持リレー
            If strs.Length = 1 Then
                DevType = 102
                DevNum = Integer.Parse(strs(0).Substring(1))
                BitNum = 0
            ElseIf strs.Length = 2 Then
                DevType = 2
                DevNum = Integer.Parse(strs(0).Substring(1))
                BitNum = Integer.Parse(strs(1))
            Else
                Return False
            End If
        ElseIf s = "A" Then
            '特殊リレー
            If strs.Length = 1 Then
                DevType = 103
                DevNum = Integer.Parse(strs(0).Substring(1))
                BitNum = 0
            ElseIf strs.Length = 2 Then
                DevType = 3
                DevNum = Integer.Parse(strs(0).Substring(1))
                BitNum = Integer.Parse(strs(1))
            Else
                Return False
            End If
        ElseIf s = "T" Then
            '0番地始まりのデバイス(タイマ)
            If strs.Length = 1 Then
                ' "TN" selects the timer current value (word code 104). "TS0005" and plain "T0005"
                ' both give the flag code 4. Timers take no bit part.
                If strs(0).Substring(1, 1).ToUpper() = "N" Then
                    DevType = 104
                    DevNum = Integer.Parse(strs(0).Substring(2))
                    BitNum = 0
                Else
                    DevType = 4
                    If strs(0).Substring(1, 1).ToUpper() = "S" Then
                        DevNum = Integer.Parse(strs(0).Substring(2))
                    Else
                        DevNum = Integer.Parse(strs(0).Substring(1))
                    End If
                    BitNum = 0
                End If
            Else
                Return False
            End If
        ElseIf s = "C" Then
            If strs.Length = 1 Then
                If strs(0).Substring(1, 1).ToUpper() = "N" Then
                    DevType = 105
                    DevNum = Integer.Parse(strs(0).Substring(2))
                    BitNum = 0
                Else
                    DevType = 5
                    If strs(0).Substring(1, 1).ToUpper() = "S" Then
                        DevNum = Integer.Parse(strs(0).Substring(2))
                    Else
                        DevNum = Integer.Parse(strs(0).Substring(1))
                    End If
                    BitNum = 0
                End If
            Else
                Return False
            End If
        ElseIf s = "D" Then
            'データレジスタ
            If strs.Length = 1 Then
                DevType = 106
                DevNum = Integer.Parse(strs(0).Substring(1))
                BitNum = 0
            ElseIf strs.Length = 2 Then
                DevType = 6
                DevNum = Integer.Parse(strs(0).Substring(1))
                BitNum = Integer.Parse(strs(1))
            Else
                Return False
            End If
        ElseIf s = "E" Then
            '拡張データレジスタ
            If strs.Length = 1 Then
                DevType = 107
                DevNum = Integer.Parse(strs(0).Substring(1))
                BitNum = 0
            ElseIf strs.Length = 2 Then
                ' With two parts, "_" or "." decides the meaning. "E1_100" has no dot: bank 1,
                ' word 100, type 108 + 1 = 109. "E100.03" is the current bank E, word 100, bit 3.
                ' The bank is read as hex, so "EA_5" gives 118 and "E10_5" gives 124.
                If szDevice.IndexOf("."c) = -1 Then
                    DevType = 108 + Integer.Parse(strs(0).Substring(1), System.Globalization.NumberStyles.HexNumber)
                    ' A bank beyond hex 18, as in "E19_5", gives a code outside WordTypeOMRON and
                    ' fails here.
                    If [Enum].IsDefined(GetType(WordTypeOMRON), DevType) Then
                        DevNum = Integer.Parse(strs(1))
                        BitNum = 0
                    Else
                        Return False
                    End If
                Else
                    DevType = 7
                    DevNum = Integer.Parse(strs(0).Substring(1))
                    BitNum = Integer.Parse(strs(1))
                End If
            ElseIf strs.Length = 3 Then
                ' Three parts are bank, word and bit: "E1_100.03" gives 8 + 1 = 9, DevNum 100 and
                ' BitNum 3.
                DevType = 8 + Integer.Parse(strs(0).Substring(1), System.Globalization.NumberStyles.HexNumber)
                If [Enum].IsDefined(GetType(BitTypeOMRON), DevType) Then
                    DevNum = Integer.Parse(strs(1))
                    BitNum = Integer.Parse(strs(2))
                Else
                    Return False
                End If
            End If
        Else
            ' No area letter matched, so the whole first part must be a number. "0100" is IO word
            ' 100 (code 100) and "0100.05" is IO bit 5 (code 0); any other leading letter makes
            ' Parse throw.
            If strs.Length = 1 Then
                DevType = 100
                DevNum = Integer.Parse(strs(0).Substring(0))
                BitNum = 0
            ElseIf strs.Length = 2 Then
                '内部リレー, 番号始まり方式のビット値デバイス扱い
                DevType = 0
                DevNum = Integer.Parse(strs(0).Substring(0))
                BitNum = Integer.Parse(strs(1))
            Else
                Return False
            End If
        End If
        If DevNum < 0 Then Return False
        ' This also bounds the word forms, whose BitNum was set to 0 above.
        If BitNum < 0 OrElse BitNum > 15 Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Parses the full KEYENCE set. R, MR, LR and CR numbers are decimal, and their last two digits
    ''' are the bit within a channel (00 to 15). B, VB and W numbers are hex; all others are
    ''' decimal. Only DM, EM, FM, ZF, W, TM, CM and VM accept a decimal ".bit" suffix. A leading
    ''' letter not handled below is read as an R relay, with the number after that letter.
    ''' </summary>
    Private Shared Function DivideAddress_K(ByVal szDevice As String, _
                                            ByRef DevType As Integer, _
                                            ByRef DevNum As Integer, _
                                            ByRef BitNum As Integer) As Boolean
        Dim strs() As String = szDevice.Split(".".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
        If strs.Length < 1 OrElse strs.Length > 2 Then Return False

        '前半種別・番号
        Dim s As String = strs(0).Substring(0, 1).ToUpper()
        If s = "R" Then
            'リレー
            DevType = 0
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "B" Then
            'リンクリレー
            DevType = 1
            DevNum = Integer.Parse(strs(0).Substring(1), System.Globalization.NumberStyles.HexNumber)
        ElseIf s = "M" Then
            '内部リレー
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "R" Then
                DevType = 2
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "L" Then
            'ラッチ
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "R" Then
                DevType = 3
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "C" Then
            ' The second character selects CR, CM, CC, CS, or, with T, the CTC and CTH families.
            ' Anything else, usually a digit as in "C0010", is a counter contact.
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            Dim ss2 As String = strs(0).ToUpper()
            If ss = "R" Then
                'コントロールリレー
                DevType = 4
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf ss = "M" Then
                'コントロールメモリ
                DevType = 26
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf ss = "C" Then
                'カウンタ現在値
                DevType = 17
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf ss = "S" Then
                'カウンタ設定値
                DevType = 18
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf ss = "T" Then
                ' The fourth character separates current value (C), set value (S) and the plain
                ' contact, e.g. "CTHC1" -> 20, 1 and "CTH1" -> 19, 1. A bare "CTH" throws on
                ' Substring(3, 1).
                If ss2.StartsWith("CTC") Then
                    Dim st As String = ss2.Substring(3, 1)
                    If st = "C" Then
                        '高速カウンタ・コンパレータ現在値
                        DevType = 23
                        DevNum = Integer.Parse(strs(0).Substring(4))
                    ElseIf st = "S" Then
                        '高速カウンタ・コンパレータ設定値
                        DevType = 24
                        DevNum = Integer.Parse(strs(0).Substring(4))
                    Else
                        '高速カウンタ・コンパレータ接点
                        DevType = 22
                        DevNum = Integer.Parse(strs(0).Substring(3))
                    End If
                ElseIf ss2.StartsWith("CTH") Then
                    Dim st As String = ss2.Substring(3, 1)
                    If st = "C" Then
                        '高速カウンタ現在値
                        DevType = 20
                        DevNum = Integer.Parse(strs(0).Substring(4))
                    ElseIf st = "S" Then
                        '高速カウンタ設定値
                        DevType = 21
                        DevNum = Integer.Parse(strs(0).Substring(4))
                    Else
                        '高速カウンタ接点
                        DevType = 19
                        DevNum = Integer.Parse(strs(0).Substring(3))
                    End If
                Else
                    Return False
                End If
            Else
                'カウンタ接点
                DevType = 16
                DevNum = Integer.Parse(strs(0).Substring(1))
            End If
        ElseIf s = "V" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "B" Then
                'ワークリレー
                DevType = 5
                DevNum = Integer.Parse(strs(0).Substring(2), System.Globalization.NumberStyles.HexNumber)
            ElseIf ss = "M" Then
                'ワークメモリ
                DevType = 27
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "D" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "M" Then
                'データメモリ
                DevType = 6
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "E" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "M" Then
                '拡張データメモリ
                DevType = 7
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "F" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "M" Then
                'ファイルレジスタ
                DevType = 8
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "Z" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            ' ZF is the file register. Z followed by digits is an index register, which the check
            ' at the end requires to be at least 1.
            If ss = "F" Then
                'ファイルレジスタ(% or F)
                DevType = 9
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                'インデックスレジスタ
                DevType = 12
                DevNum = Integer.Parse(strs(0).Substring(1))
            End If
        ElseIf s = "W" Then
            'リンクレジスタ
            DevType = 10
            DevNum = Integer.Parse(strs(0).Substring(1), System.Globalization.NumberStyles.HexNumber)
        ElseIf s = "T" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            ' TM, TC or TS; any other second character, usually a digit, is a timer contact
            ' numbered from the character after the T.
            If ss = "M" Then
                'テンポラリデータメモリ
                DevType = 11
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf ss = "C" Then
                'タイマ現在値
                DevType = 14
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf ss = "S" Then
                'タイマ設定値
                DevType = 15
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                'タイマ接点
                DevType = 13
                DevNum = Integer.Parse(strs(0).Substring(1))
            End If
        ElseIf s = "A" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "T" Then
                'デジタルトリマ
                DevType = 25
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        Else
            ' No letter matched, so the text is treated as relay type 0 with the number after the
            ' first character.
            DevType = 0
            DevNum = Integer.Parse(strs(0).Substring(1))
        End If
        If [Enum].IsDefined(GetType(TypeKEYENCE), DevType) = False Then Return False

        Select Case DevType
            ' The bit suffix here is decimal, unlike Mitsubishi's hex: "DM100.12" gives bit 12.
            Case 6, 7, 8, 9, 10, 11, 26, 27
                If strs.Length = 2 Then
                    '後半ビット(10進数)
                    BitNum = Integer.Parse(strs(1))
                    If BitNum < 0 OrElse BitNum > 15 Then Return False
                Else
                    BitNum = -1
                End If
            Case Else
                If strs.Length = 2 Then Return False
                BitNum = -1
        End Select

        ' Channel-bit relays: "MR1015" passes (bit 15) but "MR1016" fails, because the low two
        ' decimal digits must be 00 to 15.
        Select Case DevType
            Case 0, 2, 3, 4
                Dim b As Integer = DevNum Mod 100
                If b < 0 OrElse b > 15 Then Return False
        End Select
        ' Index registers count from 1; every other type counts from 0.
        If DevType = 12 Then
            If DevNum < 1 Then Return False
        Else
            If DevNum < 0 Then Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reduced-set counterpart of DivideAddress_K, used when IsLimitKEYENCE holds. It recognises R,
    ''' B, MR, LR, CR, CM, DM, EM, FM, ZF, W and the timer and counter forms. VB, VM, TM, AT, Z and
    ''' the high-speed counters end in False, through a parse exception or an explicit return. fCom
    ''' is set only by DivideAddressCom.
    ''' </summary>
    Private Shared Function DivideAddress_K2(ByVal szDevice As String, _
                                             ByRef DevType As Integer, _
                                             ByRef DevNum As Integer, _
                                             ByRef BitNum As Integer,
                                             Optional ByVal fCom As Boolean = False) As Boolean
        Dim strs() As String = szDevice.Split(".".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
        If strs.Length < 1 OrElse strs.Length > 2 Then Return False

        '前半種別・番号
        Dim s As String = strs(0).Substring(0, 1).ToUpper()
        If s = "R" Then
            'リレー
            DevType = 0
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "B" Then
            'リンクリレー
            DevType = 1
            DevNum = Integer.Parse(strs(0).Substring(1), System.Globalization.NumberStyles.HexNumber)
        ElseIf s = "M" Then
            '内部リレー
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "R" Then
                DevType = 2
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "L" Then
            'ラッチ
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "R" Then
                DevType = 3
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "C" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "R" Then
                'コントロールリレー
                DevType = 4
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf ss = "M" Then
                'コントロールメモリ
                DevType = 26
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf ss = "N" OrElse ss = "C" Then
                'カウンタ現在値, 接点
                DevType = 17
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                'カウンタ接点
                DevType = 16
                DevNum = Integer.Parse(strs(0).Substring(1))
            End If
        ElseIf s = "D" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "M" Then
                'データメモリ
                DevType = 6
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "E" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "M" Then
                '拡張データメモリ
                DevType = 7
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "F" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "M" Then
                'ファイルレジスタ
                DevType = 8
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "Z" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "F" Then
                'ファイルレジスタ(% or F)
                DevType = 9
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "W" Then
            'リンクレジスタ
            DevType = 10
            DevNum = Integer.Parse(strs(0).Substring(1), System.Globalization.NumberStyles.HexNumber)
        ElseIf s = "T" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            ' "TC" and "TN" both give 14, which HIL_RebuildDevice2 writes as "TN". "T0005" is the
            ' contact, code 13.
            If ss = "N" OrElse ss = "C" Then
                'タイマ現在値, 接点
                DevType = 14
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                DevType = 13
                DevNum = Integer.Parse(strs(0).Substring(1))
            End If
        Else
            DevType = 0
            DevNum = Integer.Parse(strs(0).Substring(1))
        End If
        If [Enum].IsDefined(GetType(TypeKEYENCE2), DevType) = False Then Return False

        Select Case DevType
            ' DM, EM, FM, ZF, W and CM take a decimal bit: "DM100.3" gives 6, 100 and 3.
            Case 6, 7, 8, 9, 10, 26
                If strs.Length = 2 Then
                    '後半ビット(10進数)
                    BitNum = Integer.Parse(strs(1))
                    If BitNum < 0 OrElse BitNum > 15 Then Return False
                Else
                    BitNum = -1
                End If
            Case Else
                If strs.Length = 2 Then Return False
                BitNum = -1
        End Select

        Select Case DevType
            Case 0, 2, 3, 4
                Dim b As Integer = DevNum Mod 100
                If b < 0 OrElse b > 15 Then Return False
                ' Example: "MR1015" with fCom gives (10 << 4) Or 15 = 175. Because b is at most 15
                ' here, Or gives the same result as addition.
                If fCom Then
                    DevNum = ((DevNum \ 100) << 4) Or b
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Parses a Yokogawa address. The single letters X, Y, I, E, M, L, D, B, F, R, V, Z and W map
    ''' directly; TU, TS, TP and TI and CU, CS, CP and CI cover timers and counters. All numbers are
    ''' decimal and start at 1.
    ''' </summary>
    Private Shared Function DivideAddress_Y(ByVal szDevice As String, _
                                            ByRef DevType As Integer, _
                                            ByRef DevNum As Integer, _
                                            ByRef BitNum As Integer) As Boolean
        Dim strs() As String = szDevice.Split(".".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
        If strs.Length < 1 OrElse strs.Length > 2 Then Return False

        '前半種別・番号
        Dim s As String = strs(0).Substring(0, 1).ToUpper()
        If s = "X" Then
            '入力リレー
            DevType = 0
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "Y" Then
            '出力リレー
            DevType = 1
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "I" Then
            '内部リレー
            DevType = 2
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "E" Then
            '共有リレー
            DevType = 3
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "M" Then
            '特殊リレー
            DevType = 4
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "L" Then
            'リンクリレー
            DevType = 7
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "D" Then
            'データレジスタ
            DevType = 8
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "B" Then
            'ファイルレジスタ
            DevType = 9
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "F" Then
            'キャッシュレジスタ
            DevType = 10
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "R" Then
            '共有レジスタ
            DevType = 11
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "V" Then
            'インデックスレジスタ
            DevType = 12
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "Z" Then
            '特殊レジスタ
            DevType = 13
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "W" Then
            'リンクレジスタ
            DevType = 14
            DevNum = Integer.Parse(strs(0).Substring(1))
        ElseIf s = "T" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "U" Then
                'タイマリレー
                DevType = 5
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf ss = "S" Then
                'タイマ設定値
                DevType = 15
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf ss = "P" Then
                'タイマ現在値
                DevType = 16
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf ss = "I" Then
                'タイマ現在値(カウントアップ型)
                DevType = 17
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        ElseIf s = "C" Then
            Dim ss As String = strs(0).Substring(1, 1).ToUpper()
            If ss = "U" Then
                'カウンタリレー
                DevType = 6
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf ss = "S" Then
                'カウンタ設定値
                DevType = 18
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf ss = "P" Then
                'カウンタ現在値
                DevType = 19
                DevNum = Integer.Parse(strs(0).Substring(2))
            ElseIf ss = "I" Then
                'カウンタ現在値(カウントアップ型)
                DevType = 20
                DevNum = Integer.Parse(strs(0).Substring(2))
            Else
                Return False
            End If
        Else
            Return False
        End If
        If [Enum].IsDefined(GetType(TypeYokogawa), DevType) = False Then Return False

        ' Codes 8 and above may carry a decimal bit: "D00010.15" gives 8, 10 and 15, while
        ' "I00010.1" fails.
        If DevType >= 8 Then
            If strs.Length = 2 Then
                'ビット(10進数)
                BitNum = Integer.Parse(strs(1))
                If BitNum < 0 OrElse BitNum > 15 Then Return False
            Else
                BitNum = -1
            End If
        Else
            If strs.Length = 2 Then Return False
            BitNum = -1
        End If
        ' Numbering starts at 1, so 0 is rejected for every type.
        If DevNum < 1 Then Return False
        ' X and Y numbers must be at least 201 and their low two digits must be 1 to 64. "X00264"
        ' passes; "X00265" and "X00200" fail.
        If DevType = 0 OrElse DevType = 1 Then
            If DevNum < 201 Then Return False
            Dim b As Integer = DevNum Mod 100
            If b < 1 OrElse b > 64 Then Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reads only the "|n" suffix; no suffix or a non-numeric one gives PLC.DefaultConnection.
    ''' Unlike DivideAddress it does not enforce 0 to 7, so "D0|9" returns 9.
    ''' </summary>
    Public Shared Function GetConnectionNumber(ByVal szDevice As String) As Integer
        Dim pos As Integer = szDevice.IndexOf(_SepCn)
        If pos >= 0 Then
            Dim UnitNo As Integer
            If Integer.TryParse(szDevice.Substring(pos + 1), UnitNo) = False Then Return PLC.DefaultConnection
            Return UnitNo
        Else
            Return PLC.DefaultConnection
        End If
    End Function

    ''' <summary>
    ''' Tests a DevType code against the vendor's bit enum, picking the KEYENCE set through
    ''' IsLimitKEYENCE. OMRON word codes start at 100, so "W10" (101) is not a bit device while
    ''' "W10.05" (1) is.
    ''' </summary>
    Public Shared Function IsBitDev(ByVal ConNum As Integer, ByVal DevType As Integer) As Boolean
        Select Case PLC.PLCVenderName(ConNum)
            Case PLC.VenderName.MITSUBISHI
                Return [Enum].IsDefined(GetType(BitTypeMitsubishi), DevType)
            Case PLC.VenderName.OMRON
                Return [Enum].IsDefined(GetType(BitTypeOMRON), DevType)
            Case PLC.VenderName.KEYENCE
                If IsLimitKEYENCE(ConNum) Then
                    Return [Enum].IsDefined(GetType(BitTypeKEYENCE2), DevType)
                Else
                    Return [Enum].IsDefined(GetType(BitTypeKEYENCE), DevType)
                End If
            Case PLC.VenderName.YOKOGAWA
                Return [Enum].IsDefined(GetType(BitTypeYokogawa), DevType)
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' For Mitsubishi and Yokogawa the word enums contain every type those parsers return, so this
    ''' is true for any such code. For OMRON only codes 100 and above qualify, so an OMRON bit
    ''' address is never a word device.
    ''' </summary>
    Public Shared Function IsWordDev(ByVal ConNum As Integer, ByVal DevType As Integer) As Boolean
        Select Case PLC.PLCVenderName(ConNum)
            Case PLC.VenderName.MITSUBISHI
                Return [Enum].IsDefined(GetType(WordTypeMitsubishi), DevType)
            Case PLC.VenderName.OMRON
                Return [Enum].IsDefined(GetType(WordTypeOMRON), DevType)
            Case PLC.VenderName.KEYENCE
                If IsLimitKEYENCE(ConNum) Then
                    Return [Enum].IsDefined(GetType(WordTypeKEYENCE2), DevType)
                Else
                    Return [Enum].IsDefined(GetType(WordTypeKEYENCE), DevType)
                End If
            Case PLC.VenderName.YOKOGAWA
                Return [Enum].IsDefined(GetType(WordTypeYokogawa), DevType)
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Checks the combined enums for Mitsubishi, KEYENCE and Yokogawa, so any code their parsers
    ''' return passes. OMRON is checked against WordTypeOMRON, so OMRON bit-form codes fail. The
    ''' CType casts leave the numeric value unchanged.
    ''' </summary>
    Public Shared Function IsWordAvailable(ByVal ConNum As Integer, ByVal DevType As Integer) As Boolean
        Select Case PLC.PLCVenderName(ConNum)
            Case PLC.VenderName.MITSUBISHI
                Return _
                    [Enum].IsDefined(GetType(TypeMitsubishi), CType(DevType, TypeMitsubishi))
            Case PLC.VenderName.OMRON
                Return _
                    [Enum].IsDefined(GetType(WordTypeOMRON), CType(DevType, WordTypeOMRON))
            Case PLC.VenderName.KEYENCE
                If IsLimitKEYENCE(ConNum) Then
                    Return _
                        [Enum].IsDefined(GetType(TypeKEYENCE2), CType(DevType, TypeKEYENCE2))
                Else
                    Return _
                        [Enum].IsDefined(GetType(TypeKEYENCE), CType(DevType, TypeKEYENCE))
                End If
            Case PLC.VenderName.YOKOGAWA
                Return _
                    [Enum].IsDefined(GetType(TypeYokogawa), CType(DevType, TypeYokogawa))
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' True when DivideAddress accepts the text, connection suffix included; the parsed parts are
    ''' discarded.
    ''' </summary>
    Public Shared Function IsDevice(ByVal Device As String) As Boolean
        Dim DevType As Integer, DevNum As Integer
        Dim BitNum As Integer, ConNum As Integer
        Return DivideAddress(Device, DevType, DevNum, BitNum, ConNum)
    End Function

    Public Shared Function IsBitDev(ByVal Device As String) As Boolean
        Dim DevType As Integer, DevNum As Integer
        Dim BitNum As Integer, ConNum As Integer
        ' Text that does not parse is simply not a bit device; DivideAddress has already caught
        ' any exception.
        If DivideAddress(Device, DevType, DevNum, BitNum, ConNum) = False Then Return False
        Return IsBitDev(ConNum, DevType)
    End Function

    Public Shared Function IsWordDev(ByVal Device As String) As Boolean
        Dim DevType As Integer, DevNum As Integer
        Dim BitNum As Integer, ConNum As Integer
        ' On a reduced-set KEYENCE connection "CC0001" and "CN0001" both parse to 17, so both
        ' count as word devices.
        If PLCDev.DivideAddress(Device, DevType, DevNum, BitNum, ConNum) = False Then Return False
        Return PLCDev.IsWordDev(ConNum, DevType)
    End Function

    Public Shared Function IsWordAvailable(ByVal Device As String) As Boolean
        Dim DevType As Integer, DevNum As Integer
        Dim BitNum As Integer, ConNum As Integer
        If PLCDev.DivideAddress(Device, DevType, DevNum, BitNum, ConNum) = False Then Return False
        Return PLCDev.IsWordAvailable(ConNum, DevType)
    End Function

    ''' <summary>
    ''' Parses Device and writes it back in the vendor's padded format, moved by Offset. Whole
    ''' devices add Offset to the number; bit addresses add it to the bit and carry into the word.
    ''' On Mitsubishi, "D100.F" with Offset 1 gives "D00101.0" and "M5" with Offset 3 gives
    ''' "M00008". Returns "" if parsing fails or the result is out of range.
    ''' </summary>
    Public Shared Function RebuildDevice(ByVal Device As String, Optional ByVal Offset As Integer = 0) As String
        Dim DevType As Integer
        Dim DevNum As Integer
        Dim BitNum As Integer, ConNum As Integer
        If PLCDev.DivideAddress(Device, DevType, DevNum, BitNum, ConNum) = False Then Return ""
        Dim res As String
        ' Dispatch uses the numeric code from PLC.PLCVender, not the VenderName that DivideAddress
        ' used. Codes 0 to 3 select the MC, FINS, HIL and PCL formatters.
        Select Case PLC.PLCVender(ConNum)
            Case 0
                res = MC_RebuildDevice(DevType, DevNum, BitNum, Offset)
            Case 1
                res = FINS_RebuildDevice(DevType, DevNum, BitNum, Offset)
            Case 2
                If IsLimitKEYENCE(ConNum) Then
                    res = HIL_RebuildDevice2(DevType, DevNum, BitNum, Offset)
                Else
                    res = HIL_RebuildDevice(DevType, DevNum, BitNum, Offset)
                End If
            Case 3
                res = PCL_RebuildDevice(DevType, DevNum, BitNum, Offset)
            Case Else
                Return ""
        End Select
        ' Re-attaches the connection number only if the input had one, as the parsed integer, so
        ' "D100|02" comes back ending in "|2".
        If res <> "" AndAlso Device.IndexOf(_SepCn) >= 0 Then res += CONN_SEPARATOR & ConNum.ToString()
        Return res
    End Function

    ''' <summary>
    ''' Offset counts whole 16-bit words. For device types numbered bit by bit it is multiplied by
    ''' 16 before formatting, so one word step passes 16 bit addresses. On Mitsubishi, "M100" with
    ''' Offset 2 becomes 32 and gives "M00132", while "D100" with Offset 2 gives "D00102".
    ''' </summary>
    Public Shared Function RebuildDeviceComWord(ByVal Device As String, ByVal Offset As Integer) As String 'Word列デバイスのオフセットをビット列のオフセットにしてデバイス文字列を返す
        Dim DevType As Integer
        Dim DevNum As Integer
        Dim BitNum As Integer, ConNum As Integer
        If PLCDev.DivideAddress(Device, DevType, DevNum, BitNum, ConNum) = False Then Return ""
        Dim res As String
        Select Case PLC.PLCVender(ConNum)
            Case 0
                Select Case DevType
                    ' SM, X, Y, M, L, F, V, B, SB, S, DX and DY; the timer and counter contacts
                    ' and coils keep the offset unscaled.
                    Case 0, 2, 3, 4, 5, 6, 7, 8, 20, 22, 23, 24
                        Offset <<= 4
                End Select
                res = MC_RebuildDevice(DevType, DevNum, BitNum, Offset)
            Case 1
                ' Every OMRON code below 100 is a bit form whose offset FINS_RebuildDevice adds to
                ' the bit, so scaling by 16 moves whole words: "W10.05" with Offset 1 gives
                ' "W011.05". TS and CS (4 and 5) are also below 100 and get the scaled offset
                ' added to their number.
                If DevType < 100 Then Offset <<= 4
                res = FINS_RebuildDevice(DevType, DevNum, BitNum, Offset)
            Case 2
                If IsLimitKEYENCE(ConNum) Then
                    Select Case DevType
                        ' For channel relays HIL_RebuildDevice2 carries 16 bits into the next
                        ' hundred, so "MR1000" with Offset 1 becomes 16 and gives "MR01100".
                        Case 0, 1, 2, 3, 4
                            Offset <<= 4
                    End Select
                    res = HIL_RebuildDevice2(DevType, DevNum, BitNum, Offset)
                Else
                    Select Case DevType
                        ' The full set also scales VB (5), whose hex number steps one bit per
                        ' unit.
                        Case 0, 1, 2, 3, 4, 5
                            Offset <<= 4
                    End Select
                    res = HIL_RebuildDevice(DevType, DevNum, BitNum, Offset)
                End If
            Case 3
                Select Case DevType
                    ' Yokogawa relay codes 0 to 7. For X and Y, PCL_RebuildDevice wraps every 64
                    ' points, so "X00201" with Offset 1 becomes 16 and gives "X00217".
                    Case 0 To 7
                        Offset <<= 4
                End Select
                res = PCL_RebuildDevice(DevType, DevNum, BitNum, Offset)
            Case Else
                Return ""
        End Select
        If res <> "" AndAlso Device.IndexOf(_SepCn) >= 0 Then res += CONN_SEPARATOR & ConNum.ToString()
        Return res
    End Function

    ''' <summary>
    ''' Formats already-parsed parts with no offset. The "|n" suffix is written only when Cnn
    ''' differs from PLC.DefaultConnection; the string overloads instead follow whether the input
    ''' had one.
    ''' </summary>
    Public Shared Function RebuildDevice(ByVal DevType As Integer, ByVal DevNum As Integer, ByVal BitNum As Integer, ByVal Cnn As Integer) As String
        Dim res As String
        Select Case PLC.PLCVender(Cnn)
            Case 0
                res = MC_RebuildDevice(DevType, DevNum, BitNum, 0)
            Case 1
                res = FINS_RebuildDevice(DevType, DevNum, BitNum, 0)
            Case 2
                If IsLimitKEYENCE(Cnn) Then
                    res = HIL_RebuildDevice2(DevType, DevNum, BitNum, 0)
                Else
                    res = HIL_RebuildDevice(DevType, DevNum, BitNum, 0)
                End If

            Case 3
                res = PCL_RebuildDevice(DevType, DevNum, BitNum, 0)
            Case Else
                Return ""
        End Select
        If res <> "" AndAlso Cnn <> PLC.DefaultConnection Then
            res += CONN_SEPARATOR & Cnn.ToString()
        End If
        Return res
    End Function


    ''' <summary>ビット列デバイスの下位1ビット分のデバイス文字列を返す</summary>
    Public Shared Function RebuildBitDevice(ByVal Device As String, ByRef Diff As Integer) As String
        ' Diff receives the position of the addressed bit inside the returned block-aligned
        ' device. It is left unchanged when there is none. On Mitsubishi, "M105" gives "M00096"
        ' with Diff 9, "D100.3" gives "D00100" with Diff 3, and "TN10" gives "TN0010" with Diff
        ' untouched.
        Dim DevType As Integer
        Dim DevNum As Integer
        Dim BitNum As Integer, ConNum As Integer
        If PLCDev.DivideAddress(Device, DevType, DevNum, BitNum, ConNum) = False Then Return ""
        Dim res As String
        Select Case PLC.PLCVender(ConNum)
            Case 0
                If BitNum < 0 Then
                    If PLCDev.IsBitDev(ConNum, DevType) Then
                        ' Not 15 clears the low four bits, rounding down to a multiple of 16: 105
                        ' becomes 96 and Diff is 9. This covers every code in BitTypeMitsubishi,
                        ' registers included, so "D100" gives "D00096" with Diff 4.
                        Dim Num As Integer = DevNum And (Not 15)
                        Diff = DevNum - Num
                        res = MC_RebuildDevice(DevType, Num, -1, 0)
                    Else
                        res = MC_RebuildDevice(DevType, DevNum, -1, 0)
                    End If
                Else
                    Diff = BitNum
                    res = MC_RebuildDevice(DevType, DevNum, -1, 0)
                End If
            Case 1
                ' The TS and CS flags have no bit part, so Diff is 0 and the flag itself is
                ' returned. Other bit forms return their word (code + 100) with Diff set to the
                ' bit: "W10.05" gives "W010" and Diff 5. Word codes are rebuilt unchanged and Diff
                ' is untouched.
                If PLCDev.IsBitDev(ConNum, DevType) Then
                    If DevType = CInt(BitTypeOMRON.TS) OrElse DevType = CInt(BitTypeOMRON.CS) Then
                        Diff = 0
                        res = FINS_RebuildDevice(DevType, DevNum, 0, 0)
                    Else
                        Diff = BitNum
                        res = FINS_RebuildDevice(DevType + 100, DevNum, 0, 0)
                    End If
                Else
                    res = FINS_RebuildDevice(DevType, DevNum, BitNum, 0)
                End If
            Case 2
                If BitNum < 0 Then
                    If PLCDev.IsBitDev(ConNum, DevType) Then
                        Dim Num As Integer
                        Select Case DevType
                            ' Channel relays round down to the hundred: "MR1012" gives "MR01000"
                            ' with Diff 12. Other bit types round down to a multiple of 16: "B1F"
                            ' (31) gives "B0010" with Diff 15.
                            Case 0, 2, 3, 4
                                Num = (DevNum \ 100) * 100
                            Case Else
                                Num = DevNum And (Not 15)
                        End Select
                        Diff = DevNum - Num
                        If IsLimitKEYENCE(ConNum) Then
                            res = HIL_RebuildDevice2(DevType, Num, -1, 0)
                        Else
                            res = HIL_RebuildDevice(DevType, Num, -1, 0)
                        End If
                    Else
                        If IsLimitKEYENCE(ConNum) Then
                            res = HIL_RebuildDevice2(DevType, DevNum, -1, 0)
                        Else
                            res = HIL_RebuildDevice(DevType, DevNum, -1, 0)
                        End If
                    End If
                Else
                    Diff = BitNum
                    If IsLimitKEYENCE(ConNum) Then
                        res = HIL_RebuildDevice2(DevType, DevNum, -1, 0)
                    Else
                        res = HIL_RebuildDevice(DevType, DevNum, -1, 0)
                    End If
                End If
            Case 3
                If BitNum < 0 Then
                    If PLCDev.IsBitDev(ConNum, DevType) Then
                        Dim Num As Integer
                        Dim b As Integer
                        ' X and Y points count from 1 within each hundred. "X00220" gives Num 200
                        ' and b = ((20 - 1) And Not 15) + 1 = 17, so the result is "X00217" with
                        ' Diff 3.
                        If (DevType = CInt(BitTypeYokogawa.X) OrElse DevType = CInt(BitTypeYokogawa.Y)) Then
                            Num = (DevNum \ 100) * 100
                            '10進数で1～64
                            b = ((DevNum Mod 100) - 1 And (Not 15)) + 1
                            Diff = DevNum - (Num + b)
                            res = PCL_RebuildDevice(DevType, Num + b, -1, 0)
                        Else
                            ' Other Yokogawa bit types also count from 1: "I00020" gives b = (19
                            ' And Not 15) + 1 = 17, so the result is "I00017" with Diff 3.
                            b = ((DevNum - 1) And (Not 15)) + 1
                            Diff = DevNum - b
                            res = PCL_RebuildDevice(DevType, b, -1, 0)
                        End If
                    Else
                        res = PCL_RebuildDevice(DevType, DevNum, -1, 0)
                    End If
                Else
                    Diff = BitNum
                    res = PCL_RebuildDevice(DevType, DevNum, -1, 0)
                End If
            Case Else
                Return ""
        End Select
        '通信番号
        If res <> "" AndAlso Device.IndexOf(_SepCn) >= 0 Then res += CONN_SEPARATOR & ConNum.ToString()
        Return res
    End Function

    ''' <summary>
    ''' Formats Mitsubishi parts. With BitNum &lt; 0, Offset is added to the number, which is padded
    ''' per type and written in hex for X, Y, B, W, SB, SW, DX and DY. With a bit, Offset is added
    ''' to the bit and carried in units of 16; only SD, D, W, SW, R and ZR have a bit form, and the
    ''' bit digit is hex. A negative result or unlisted type gives "".
    ''' </summary>
    Private Shared Function MC_RebuildDevice(ByVal DevType As Integer, ByVal DevNum As Integer, ByVal BitNum As Integer, ByVal Offset As Integer) As String
        If BitNum < 0 Then
            Dim num As Integer = DevNum + Offset
            If num < 0 Then Return ""
            Select Case DevType
                Case 0
                    Return "SM" + num.ToString("D4")
                Case 1
                    Return "SD" + num.ToString("D4")
                Case 2
                    Return "X" + num.ToString("X4")
                Case 3
                    Return "Y" + num.ToString("X4")
                Case 4
                    Return "M" + num.ToString("D5")
                Case 5
                    Return "L" + num.ToString("D4")
                Case 6
                    Return "F" + num.ToString("D4")
                Case 7
                    Return "V" + num.ToString("D4")
                Case 8
                    Return "B" + num.ToString("X4")
                Case 9
                    Return "D" + num.ToString("D5")
                Case 10
                    Return "W" + num.ToString("X4")
                Case 11
                    Return "TS" + num.ToString("D4")
                Case 12
                    Return "TC" + num.ToString("D4")
                Case 13
                    Return "TN" + num.ToString("D4")
                Case 14
                    Return "SS" + num.ToString("D4")
                Case 15
                    Return "SC" + num.ToString("D4")
                Case 16
                    Return "SN" + num.ToString("D4")
                Case 17
                    Return "CS" + num.ToString("D4")
                Case 18
                    Return "CC" + num.ToString("D4")
                Case 19
                    Return "CN" + num.ToString("D4")
                Case 20
                    Return "SB" + num.ToString("X4")
                Case 21
                    Return "SW" + num.ToString("X4")
                Case 22
                    Return "S" + num.ToString("D4")
                Case 23
                    Return "DX" + num.ToString("X4")
                Case 24
                    Return "DY" + num.ToString("X4")
                Case 25
                    Return "Z" + num.ToString("D4")
                Case 26
                    Return "R" + num.ToString("D5")
                Case 27
                    Return "ZR" + num.ToString("D6")
                Case Else
                    Return ""
            End Select
        Else
            ' VB's \ truncates toward zero and Mod keeps the dividend's sign, so a negative sum is
            ' corrected to floor division. Bit 3 with Offset -5 gives tmpB -2, which yields 0 and
            ' -2 and is adjusted to word -1 and bit 14; "D100.3" thus becomes "D00099.E".
            Dim tmpB As Integer = BitNum + Offset
            Dim test1 As Integer = (tmpB \ 16)
            Dim test0 As Integer = (tmpB Mod 16)
            If test0 < 0 Then
                test1 -= 1
                test0 += 16
            End If
            test1 += DevNum
            If test1 < 0 Then Return ""
            Select Case DevType
                Case 1
                    Return "SD" + test1.ToString("D4") + "." + test0.ToString("X")
                Case 9
                    Return "D" + test1.ToString("D5") + "." + test0.ToString("X")
                Case 10
                    Return "W" + test1.ToString("X4") + "." + test0.ToString("X")
                Case 21
                    Return "SW" + test1.ToString("X4") + "." + test0.ToString("X")
                Case 26
                    Return "R" + test1.ToString("D5") + "." + test0.ToString("X")
                Case 27
                    Return "ZR" + test1.ToString("D6") + "." + test0.ToString("X")
                Case Else
                    Return ""
            End Select
        End If
    End Function

    ''' <summary>
    ''' Formats OMRON parts. Timer and counter codes 4, 5, 104 and 105 add Offset to the number.
    ''' Other codes below 100 are bit forms: Offset moves the bit with carry into the word, and the
    ''' bit is written as two decimal digits. Codes 100 and above are word forms, with Offset added
    ''' to the word. E banks are written as "E", the hex bank number and "_".
    ''' </summary>
    Private Shared Function FINS_RebuildDevice(ByVal DevType As Integer, ByVal DevNum As Integer, ByVal BitNum As Integer, ByVal Offset As Integer) As String
        If DevType = 4 OrElse DevType = 5 OrElse DevType = 104 OrElse DevType = 105 Then
            Dim num As Integer = DevNum + Offset
            If num < 0 Then Return ""
            If DevType = 4 Then
                Return "TS" + num.ToString("D4")
            ElseIf DevType = 5 Then
                Return "CS" + num.ToString("D4")
            ElseIf DevType = 104 Then
                Return "TN" + num.ToString("D4")
            Else
                Return "CN" + num.ToString("D4")
            End If
        End If

        ' Example: "0100.15" (code 0) with Offset 1 gives tmpB 16, which is one word and bit 0, so
        ' the result is "0101.00". IO is written with no prefix letter.
        If DevType < 100 Then
            Dim tmpB As Integer = BitNum + Offset
            Dim test1 As Integer = (tmpB \ 16)
            Dim test0 As Integer = (tmpB Mod 16)
            If test0 < 0 Then
                test1 -= 1
                test0 += 16
            End If
            test1 += DevNum
            If test1 < 0 Then Return ""
            Select Case DevType
                Case 0
                    Return test1.ToString("D4") + "." + test0.ToString("D2")
                Case 1
                    Return "W" + test1.ToString("D3") + "." + test0.ToString("D2")
                Case 2
                    Return "H" + test1.ToString("D3") + "." + test0.ToString("D2")
                Case 3
                    Return "A" + test1.ToString("D4") + "." + test0.ToString("D2")
                Case 6
                    Return "D" + test1.ToString("D5") + "." + test0.ToString("D2")
                Case 7
                    Return "E" + test1.ToString("D5") + "." + test0.ToString("D2")
                Case 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 32
                    ' Code 9 with word 100 and bit 3 becomes "E1_00100.03", the reverse of
                    ' DivideAddress_O's 8 + hex bank.
                    Return "E" + (DevType - 8).ToString("X") + "_" + test1.ToString("D5") + "." + test0.ToString("D2")
                Case Else
                    Return ""
            End Select
        Else
            Dim test As Integer = DevNum + Offset
            If test < 0 Then Return ""
            Select Case DevType
                Case 100
                    Return test.ToString("D4")
                Case 101
                    Return "W" + test.ToString("D3")
                Case 102
                    Return "H" + test.ToString("D3")
                Case 103
                    Return "A" + test.ToString("D4")
                Case 106
                    Return "D" + test.ToString("D5")
                Case 107
                    Return "E" + test.ToString("D5")
                Case 108, 109, 110, 111, 112, 113, 114, 115, 116, 117, 118, 119, 120, 121, 122, 123, 124, 125, 126, 127, 128, 129, 130, 131, 132
                    ' Word code 124 gives 124 - 108 = 16, written as hex "10", so word 5 becomes
                    ' "E10_00005".
                    Return "E" + (DevType - 108).ToString("X") + "_" + test.ToString("D5")
                Case Else
                    Return ""
            End Select
        End If
    End Function

    ''' <summary>
    ''' Formats the full KEYENCE set. For whole devices, channel relays (R, MR, LR, CR) keep the
    ''' hundreds-and-bit layout and carry Offset in 16-bit steps; other types add Offset directly. Z
    ''' must stay at least 1 and everything else at least 0. Bit forms exist only for DM, EM, FM,
    ''' ZF, W, TM, CM and VM, with a two-digit decimal bit.
    ''' </summary>
    Private Shared Function HIL_RebuildDevice(ByVal DevType As Integer, ByVal DevNum As Integer, ByVal BitNum As Integer, ByVal Offset As Integer) As String
        If BitNum < 0 Then
            Dim Num As Integer
            Select Case DevType
                Case 0, 2, 3, 4
                    Dim Num100 As Integer = DevNum \ 100
                    Dim Num1 As Integer = DevNum Mod 100
                    ' A relay number whose low two digits exceed 15 is not a channel bit and gives
                    ' "" before any offset is applied.
                    If Num1 < 0 OrElse Num1 > 15 Then Return ""
                    Num1 += Offset
                    ' The carry loops: "MR1015" with Offset 2 gives Num1 17, which becomes 1 with
                    ' Num100 11, so "MR01101". A negative Offset borrows the same way: "MR1000"
                    ' with -1 gives "MR00915".
                    While Num1 > 15
                        Num1 -= 16
                        Num100 += 1
                    End While
                    While Num1 < 0
                        Num1 += 16
                        Num100 -= 1
                    End While
                    Num = Num100 * 100 + Num1
                Case Else
                    Num = DevNum + Offset
            End Select
            If DevType = 12 Then
                If Num < 1 Then Return ""
            Else
                If Num < 0 Then Return ""
            End If

            Select Case DevType
                Case 0
                    Return "R" + Num.ToString("D5")
                Case 1
                    Return "B" + Num.ToString("X4")
                Case 2
                    Return "MR" + Num.ToString("D5")
                Case 3
                    Return "LR" + Num.ToString("D5")
                Case 4
                    Return "CR" + Num.ToString("D4")
                Case 5
                    Return "VB" + Num.ToString("X4")
                Case 6
                    Return "DM" + Num.ToString("D5")
                Case 7
                    Return "EM" + Num.ToString("D5")
                Case 8
                    Return "FM" + Num.ToString("D5")
                Case 9
                    Return "ZF" + Num.ToString("D6")
                Case 10
                    Return "W" + Num.ToString("X4")
                Case 11
                    Return "TM" + Num.ToString("D3")
                Case 12
                    Return "Z" + Num.ToString("D2")
                Case 13
                    Return "T" + Num.ToString("D4")
                Case 14
                    Return "TC" + Num.ToString("D4")
                Case 15
                    Return "TS" + Num.ToString("D4")
                Case 16
                    Return "C" + Num.ToString("D4")
                Case 17
                    Return "CC" + Num.ToString("D4")
                Case 18
                    Return "CS" + Num.ToString("D4")
                Case 19
                    ' High-speed counter and trimmer numbers are written without padding, e.g.
                    ' "CTH1".
                    Return "CTH" + Num.ToString("D")
                Case 20
                    Return "CTHC" + Num.ToString("D")
                Case 21
                    Return "CTHS" + Num.ToString("D")
                Case 22
                    Return "CTC" + Num.ToString("D")
                Case 23
                    Return "CTCC" + Num.ToString("D")
                Case 24
                    Return "CTCS" + Num.ToString("D")
                Case 25
                    Return "AT" + Num.ToString("D")
                Case 26 'CM
                    Return "CM" + Num.ToString("D4")
                Case 27
                    Return "VM" + Num.ToString("D5")
                Case Else
                    Return ""
            End Select
        Else
            Dim tmpB As Integer = BitNum + Offset
            Dim test1 As Integer = (tmpB \ 16)
            Dim test0 As Integer = (tmpB Mod 16)
            If test0 < 0 Then
                test1 -= 1
                test0 += 16
            End If
            test1 = DevNum + test1
            If test1 < 0 Then Return ""
            Select Case DevType
                Case 6
                    Return "DM" + test1.ToString("D5") + "." + test0.ToString("D2")
                Case 7
                    Return "EM" + test1.ToString("D5") + "." + test0.ToString("D2")
                Case 8
                    Return "FM" + test1.ToString("D5") + "." + test0.ToString("D2")
                Case 9
                    Return "ZF" + test1.ToString("D6") + "." + test0.ToString("D2")
                Case 10
                    Return "W" + test1.ToString("X4") + "." + test0.ToString("D2")
                Case 11
                    Return "TM" + test1.ToString("D3") + "." + test0.ToString("D2")
                Case 26 'CM
                    Return "CM" + test1.ToString("D4") + "." + test0.ToString("D2")
                Case 27 'VM
                    Return "VM" + test1.ToString("D5") + "." + test0.ToString("D2")
                Case Else
                    Return ""
            End Select
        End If
    End Function

    ''' <summary>
    ''' Reduced-set formatter paired with DivideAddress_K2, with the same relay carry logic as
    ''' HIL_RebuildDevice. Codes 14 and 17 are written as "TN" and "CN", types outside the reduced
    ''' enums give "", and bit forms are limited to DM, EM, FM, ZF, W and CM. It expects relays in
    ''' the hundreds form; a continuous index such as 175 has low digits 75 and gives "".
    ''' </summary>
    Private Shared Function HIL_RebuildDevice2(ByVal DevType As Integer, ByVal DevNum As Integer, ByVal BitNum As Integer, ByVal Offset As Integer) As String
        If BitNum < 0 Then
            Dim Num As Integer
            Select Case DevType
                Case 0, 2, 3, 4
                    Dim Num100 As Integer = DevNum \ 100
                    Dim Num1 As Integer = DevNum Mod 100
                    If Num1 < 0 OrElse Num1 > 15 Then Return ""
                    Num1 += Offset
                    While Num1 > 15
                        Num1 -= 16
                        Num100 += 1
                    End While
                    While Num1 < 0
                        Num1 += 16
                        Num100 -= 1
                    End While
                    Num = Num100 * 100 + Num1
                Case Else
                    Num = DevNum + Offset
            End Select
            ' Only negative numbers are refused here; there is no index-register case needing a
            ' lower bound of 1.
            If Num < 0 Then Return ""

            Select Case DevType
                Case 0
                    Return "R" + Num.ToString("D5")
                Case 1
                    Return "B" + Num.ToString("X4")
                Case 2
                    Return "MR" + Num.ToString("D5")
                Case 3
                    Return "LR" + Num.ToString("D5")
                Case 4
                    Return "CR" + Num.ToString("D4")
                Case 6
                    Return "DM" + Num.ToString("D5")
                Case 7
                    Return "EM" + Num.ToString("D5")
                Case 8
                    Return "FM" + Num.ToString("D5")
                Case 9
                    Return "ZF" + Num.ToString("D6")
                Case 10
                    Return "W" + Num.ToString("X4")
                Case 13
                    Return "T" + Num.ToString("D4")
                Case 14
                    Return "TN" + Num.ToString("D4")
                Case 16
                    Return "C" + Num.ToString("D4")
                Case 17
                    Return "CN" + Num.ToString("D4")
                Case 26 'CM
                    Return "CM" + Num.ToString("D4")
                Case Else
                    Return ""
            End Select
        Else
            Dim tmpB As Integer = BitNum + Offset
            Dim test1 As Integer = (tmpB \ 16)
            Dim test0 As Integer = (tmpB Mod 16)
            If test0 < 0 Then
                test1 -= 1
                test0 += 16
            End If
            test1 = DevNum + test1
            If test1 < 0 Then Return ""
            Select Case DevType
                Case 6
                    Return "DM" + test1.ToString("D5") + "." + test0.ToString("D2")
                Case 7
                    Return "EM" + test1.ToString("D5") + "." + test0.ToString("D2")
                Case 8
                    Return "FM" + test1.ToString("D5") + "." + test0.ToString("D2")
                Case 9
                    Return "ZF" + test1.ToString("D6") + "." + test0.ToString("D2")
                Case 10
                    Return "W" + test1.ToString("X4") + "." + test0.ToString("D2")
                Case 26 'CM
                    Return "CM" + test1.ToString("D4") + "." + test0.ToString("D2")
                Case Else
                    Return ""
            End Select
        End If
    End Function

    ''' <summary>
    ''' Formats Yokogawa parts, counting from 1. With Offset 0 the number is written as it is.
    ''' Otherwise X and Y step through 64 points per hundred and other types add Offset directly.
    ''' Bit forms exist only for D, B, F, R and W, with a two-digit decimal bit.
    ''' </summary>
    Private Shared Function PCL_RebuildDevice(ByVal DevType As Integer, ByVal DevNum As Integer, ByVal BitNum As Integer, ByVal Offset As Integer) As String
        If BitNum < 0 Then
            Dim Num As Integer
            ' A zero offset skips every range check, so the output then depends only on the number
            ' passed in.
            If Offset = 0 Then
                Num = DevNum
            ElseIf DevType = 0 OrElse DevType = 1 Then
                Dim Num100 As Integer = DevNum \ 100
                Dim Num1 As Integer = DevNum Mod 100 '1オリジン
                If Num1 < 1 OrElse Num1 > 64 Then Return ""
                Num1 += Offset
                ' Example: "X00260" with Offset 10 gives Num1 70, which wraps to 6 with Num100 3,
                ' so "X00306". "X00301" with Offset -1 borrows to "X00264".
                While Num1 > 64
                    Num1 -= 64
                    Num100 += 1
                End While
                While Num1 < 1
                    Num1 += 64
                    Num100 -= 1
                End While
                Num = Num100 * 100 + Num1
                ' The result must stay at or above 201, the same lower bound DivideAddress_Y
                ' applies to X and Y.
                If Num < 201 Then Return ""
                Dim Num0 As Integer = DevNum Mod 100
                If Num0 < 1 OrElse Num0 > 64 Then Return ""
            Else
                Num = DevNum + Offset
                If DevNum < 1 Then Return ""
            End If

            Select Case DevType
                Case 0
                    Return "X" + Num.ToString("D5")
                Case 1
                    Return "Y" + Num.ToString("D5")
                Case 2
                    Return "I" + Num.ToString("D5")
                Case 3
                    Return "E" + Num.ToString("D5")
                Case 4
                    Return "M" + Num.ToString("D5")
                Case 5
                    Return "TU" + Num.ToString("D4")
                Case 6
                    Return "CU" + Num.ToString("D4")
                Case 7
                    Return "L" + Num.ToString("D5")
                Case 8
                    Return "D" + Num.ToString("D5")
                Case 9
                    Return "B" + Num.ToString("D6")
                Case 10
                    Return "F" + Num.ToString("D6")
                Case 11
                    Return "R" + Num.ToString("D5")
                Case 12
                    Return "V" + Num.ToString("D5")
                Case 13
                    Return "Z" + Num.ToString("D5")
                Case 14
                    Return "W" + Num.ToString("D5")
                Case 15
                    Return "TS" + Num.ToString("D4")
                Case 16
                    Return "TP" + Num.ToString("D4")
                Case 17
                    Return "TI" + Num.ToString("D4")
                Case 18
                    Return "CS" + Num.ToString("D4")
                Case 19
                    Return "CP" + Num.ToString("D4")
                Case 20
                    Return "CI" + Num.ToString("D4")
                Case Else
                    Return ""
            End Select
        Else
            Dim tmpB As Integer = BitNum + Offset
            Dim test1 As Integer = (tmpB \ 16)
            Dim test0 As Integer = (tmpB Mod 16)
            If test0 < 0 Then
                test1 -= 1
                test0 += 16
            End If
            test1 = DevNum + test1
            ' Words start at 1, so a bit offset that borrows below word 1 returns "".
            If test1 < 1 Then Return ""
            Select Case DevType
                Case 8
                    Return "D" + test1.ToString("D5") + "." + test0.ToString("D2")
                Case 9
                    Return "B" + test1.ToString("D6") + "." + test0.ToString("D2")
                Case 10
                    Return "F" + test1.ToString("D6") + "." + test0.ToString("D2")
                Case 11
                    Return "R" + test1.ToString("D5") + "." + test0.ToString("D2")
                Case 14
                    Return "W" + test1.ToString("D5") + "." + test0.ToString("D2")
                Case Else
                    Return ""
            End Select
        End If
    End Function

#End Region

#Region "No.指定なしのデバイス文字列取得"

    ''' <summary>
    ''' Returns a vendor's first bit device, used as a starting value. A Vender of 0 to 3 is used
    ''' directly; any other value falls back to the default connection's vendor code. The results
    ''' are "M00000", "0000.00", "MR00000" and "I00001"; Yokogawa starts at 1. KEYENCE always goes
    ''' through HIL_RebuildDevice regardless of IsLimitKEYENCE, and MR has code 2 in both KEYENCE
    ''' sets.
    ''' </summary>
    Public Shared Function DefaultBitDevice(Optional ByVal Vender As Integer = -1) As String
        Dim vn As Integer
        Select Case Vender
            Case 0, 1, 2, 3
                vn = Vender
            Case Else
                ' If the default connection's code is also outside 0 to 3, the Case Else below
                ' returns the Mitsubishi form.
                vn = PLC.PLCVender(PLC.DefaultConnection)
        End Select
        Select Case vn
            Case 0
                Return MC_RebuildDevice(CInt(BitTypeMitsubishi.M), 0, -1, 0)
            Case 1
                Return FINS_RebuildDevice(CInt(BitTypeOMRON.IO), 0, 0, 0)
            Case 2
                Return HIL_RebuildDevice(CInt(BitTypeKEYENCE.MR), 0, -1, 0)
            Case 3
                Return PCL_RebuildDevice(CInt(BitTypeYokogawa.I), 1, -1, 0)
            Case Else
                Return MC_RebuildDevice(CInt(BitTypeMitsubishi.M), 0, -1, 0)
        End Select
    End Function

    ''' <summary>
    ''' Word counterpart of DefaultBitDevice with the same vendor fallback. It returns "D00000" for
    ''' code 0, "D00000" for code 1 (OMRON word code 106), "DM00000" for code 2 and "D00001" for
    ''' code 3.
    ''' </summary>
    Public Shared Function DefaultWordDevice(Optional ByVal Vender As Integer = -1) As String
        Dim vn As Integer
        Select Case Vender
            Case 0, 1, 2, 3
                vn = Vender
            Case Else
                vn = PLC.PLCVender(PLC.DefaultConnection)
        End Select
        Select Case vn
            Case 0
                Return MC_RebuildDevice(CInt(WordTypeMitsubishi.D), 0, -1, 0)
            Case 1
                Return FINS_RebuildDevice(CInt(WordTypeOMRON.D), 0, 0, 0)
            Case 2
                Return HIL_RebuildDevice(CInt(WordTypeKEYENCE.DM), 0, -1, 0)
            Case 3
                Return PCL_RebuildDevice(CInt(WordTypeYokogawa.D), 1, -1, 0)
            Case Else
                Return MC_RebuildDevice(CInt(WordTypeMitsubishi.D), 0, -1, 0)
        End Select
    End Function

#End Region


End Class
