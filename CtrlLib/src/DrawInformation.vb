' Holds the settings objects that drawing controls edit in the PropertyGrid: a list of draw items,
' a text element that formats a device value, a match entry with colors and text, and a status
' selector that picks colors and text from a list of comparisons. Each top-level class offers
' Clone and CoptyTo to copy its settings. The device-related classes report the devices they watch
' as LF-separated lines, together with a count that is kept in step with those lines. DrawTextData
' turns a stored Value into display text according to TextType, DataType and DataOption.
' MultiStatus caches the last chosen colors and text in one StateInfoEventArgs, compares each new
' result against it, and raises ConditionChanged with that same object when they differ.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Text

''' <summary>
''' 描画エレメントの情報クラスです。
''' </summary>
<Serializable(), _
DefaultProperty("Items")> _
Public Class DrawInformation
    Implements System.ICloneable

    ''' <summary>
    ''' Draw items in display order. Items can replace this list with another list or with Nothing;
    ''' GetDeviceName and GetDeviceName-style readers check for Nothing before using it.
    ''' </summary>
    Private _Info As Collections.Generic.List(Of CtrlLib.IDrawItem)

    Public Sub New()
        _Info = New Collections.Generic.List(Of CtrlLib.IDrawItem)
    End Sub

    ''' <summary>
    ''' The setter stores the given list reference as is, so the caller and this object share one
    ''' list afterwards. DesignerSerializationVisibility.Content makes the designer write the list's
    ''' items instead of assigning a new list.
    ''' </summary>
    <Description("描画情報データです。"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    Editor(GetType(CtrlLib.CompareInformationEditor), GetType(UITypeEditor)), _
    Category("描画設定")> _
    Public Property Items() As Collections.Generic.List(Of CtrlLib.IDrawItem)
        Get
            Return Me._Info
        End Get
        Set(ByVal value As Collections.Generic.List(Of CtrlLib.IDrawItem))
            Me._Info = value
        End Set
    End Property


    ''' <summary>
    ''' Joins the device names of each item with LF and puts no separator before the first. An item
    ''' that returns an empty string still adds an LF when it is not first. A Nothing or empty list
    ''' yields "". Example: items returning "D100" and "D200" give "D100" &amp; vbLf &amp; "D200".
    ''' </summary>
    Public Function GetDeviceName(ByVal fOnlyUse As Boolean) As String
        Dim sb As New StringBuilder(512)

        Dim fFirst As Boolean = True
        If Me._Info IsNot Nothing Then
            For Each itm As IDrawItem In Me._Info
                If fFirst Then
                    fFirst = False
                    sb.Append(itm.GetDeviceName(fOnlyUse))
                Else
                    sb.Append(vbLf & itm.GetDeviceName(fOnlyUse))
                End If
            Next
        End If
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Sums each item's GetDeviceSize using the same fOnlyUse flag, so the total follows the
    ''' per-item counts that match the lines from GetDeviceName. A Nothing or empty list gives 0.
    ''' </summary>
    Public Function GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer
        Dim i As Integer = 0

        If Me._Info IsNot Nothing Then
            For Each itm As IDrawItem In Me._Info
                i += itm.GetDeviceSize(fOnlyUse)
            Next
        End If
        Return i
    End Function

#Region " ICloneable Support "

    ''' <summary>
    ''' Builds a new DrawInformation and adds a clone of each item that is a ShapeData or RobotData,
    ''' keeping their order. Items of any other IDrawItem type are not carried into the copy. Reads
    ''' Me._Info.Count directly, so Items must hold a list when this is called.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim dst As New DrawInformation()
        With dst
            For n As Integer = 0 To Me._Info.Count - 1
                Dim shp As ShapeData = TryCast(Me._Info(n), ShapeData)
                Dim rbt As RobotData = TryCast(Me._Info(n), RobotData)

                If shp IsNot Nothing Then
                    ._Info.Add(DirectCast(shp.Clone(), ShapeData))
                End If
                If rbt IsNot Nothing Then
                    ._Info.Add(DirectCast(rbt.Clone(), RobotData))
                End If
            Next
        End With
        Return dst
    End Function
    ''' <summary>
    ''' Clears the destination list first, so after the call dest holds only clones of this object's
    ''' ShapeData and RobotData items, in order. Both lists must exist, and dest keeps its own list
    ''' instance instead of receiving this one.
    ''' </summary>
    Public Sub CoptyTo(ByVal dest As DrawInformation)
        With dest
            ._Info.Clear()
            For n As Integer = 0 To Me._Info.Count - 1
                Dim shp As ShapeData = TryCast(Me._Info(n), ShapeData)
                Dim rbt As RobotData = TryCast(Me._Info(n), RobotData)

                If shp IsNot Nothing Then
                    ._Info.Add(DirectCast(shp.Clone(), ShapeData))
                End If
                If rbt IsNot Nothing Then
                    ._Info.Add(DirectCast(rbt.Clone(), RobotData))
                End If
            Next
        End With
    End Sub

#End Region

#Region " PropertyGrid Support "

    ''' <summary>
    ''' The designer finds ShouldSerializeItems and ResetItems by name. An empty list counts as the
    ''' default and is not written, while a Nothing list still returns True.
    ''' </summary>
    Private Function ShouldSerializeItems() As Boolean
        If Me._Info IsNot Nothing AndAlso Me._Info.Count = 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reset replaces the list with a fresh empty one instead of clearing the old one, so any code
    ''' that still holds the old list reference keeps its items.
    ''' </summary>
    Private Sub ResetItems()
        Me._Info = New System.Collections.Generic.List(Of CtrlLib.IDrawItem)
    End Sub

#End Region

End Class

''' <summary>
''' デバイスの値をテキストとして表示するオブジェクトです。
''' </summary>
<Serializable(), _
DefaultProperty("Text")> _
Public Class DrawTextData
    Implements System.ICloneable

    ''' <summary>
    ''' Selects whether MakeText returns only Text, only the formatted device value, or Text
    ''' followed directly by that value.
    ''' </summary>
    Public Enum TxtType
        <Description("固定文字列のみ")> _
        Fixed
        <Description("デバイス値の文字列")> _
        Device
        <Description("固定+デバイス値文字列")> _
        FixDev
    End Enum

    ''' <summary>
    ''' MakeText and GetDeviceName rely on this declaration order. Members up to BCD16 go through
    ''' the DatOption arithmetic, and ASC4LH and ASC4HL, the last two, use a second device.
    ''' Inserting a member in the middle changes those comparisons and the index mapping of
    ''' GetDataTypeStringTable.
    ''' </summary>
    Public Enum DatType
        <Description("符号付2Byte整数(Short)")> _
        INT16
        <Description("符号無2Byte整数(UShort)")> _
        UINT16
        <Description("符号無2Byte整数(UShort)の下位Byte")> _
        UINT16LB
        <Description("符号無2Byte整数(UShort)の上位Byte")> _
        UINT16HB
        <Description("BCD(符号無2Byte UShort)")> _
        BCD16
        <Description("16進数(符号無2Byte UShort)")> _
        HEX16

        <Description("Ascii2文字(下位→上位)")> _
        ASC2LH
        <Description("Ascii2文字(上位→下位)")> _
        ASC2HL
        <Description("Ascii4文字(下位→上位)")> _
        ASC4LH
        <Description("Ascii4文字(上位→下位)")> _
        ASC4HL
    End Enum
    ''' <summary>
    ''' Mask4, Mask8 and Mask12 only take effect for HEX16, where they keep the lower 12, 8 or 4
    ''' bits. The Mod and Div options only take effect for INT16 through BCD16.
    ''' </summary>
    Public Enum DatOption
        <Description("無し")> _
        None
        <Description("÷10の余り")> _
        Mod10
        <Description("÷100の余り")> _
        Mod100
        <Description("÷1000の余り")> _
        Mod1000
        <Description("÷10の商")> _
        Div10
        <Description("÷100の商")> _
        Div100
        <Description("÷1000の商")> _
        Div1000

        <Description("上位4Bitをマスク")> _
        Mask4
        <Description("上位8Bitをマスク")> _
        Mask8
        <Description("上位12Bitをマスク")> _
        Mask12
    End Enum

    ''' <summary>
    ''' 描画タイプ区分名のリストを返します。
    ''' </summary>
    Public Shared Function GetTextTypeStringTable() As String()
        ' Entry i is the display name of TxtType value i, so this array must keep the enum's order
        ' and its length of three.
        Return New String() {"固定文字列", _
            "デバイス値", _
            "固定+デバイス値"}
    End Function
    ''' <summary>
    ''' データ型区分名のリストを返します。
    ''' </summary>
    Public Shared Function GetDataTypeStringTable() As String()
        ' Ten entries, one per DatType member in declaration order. An index taken from this array
        ' can be cast straight to DatType only while the two stay aligned.
        Return New String() {"符号付2Byte整数", _
            "符号無2Byte整数", _
            "符号無2Byte整数 下位Byte", _
            "符号無2Byte整数 上位Byte", _
            "BCD(符号無2Byte整数)", _
            "16進数(符号無2Byte整数)", _
            "Ascii2文字(下位→上位)", _
            "Ascii2文字(上位→下位)", _
            "Ascii4文字(下位→上位)", _
            "Ascii4文字(上位→下位)"}
    End Function
    ''' <summary>
    ''' オプション名のリストを返します。
    ''' </summary>
    Public Shared Function GetDataOptionStringTable() As String()
        ' Ten entries, aligned index for index with DatOption from None to Mask12.
        Return New String() {"無し", _
            "÷10の余り", _
            "÷100の余り", _
            "÷1000の余り", _
            "÷10の商", _
            "÷100の商", _
            "÷1000の商", _
            "上位4Bitをマスク", _
            "上位8Bitをマスク", _
            "上位12Bitをマスク"}
    End Function

    Private _TextType As TxtType = TxtType.Fixed
    Private _Text As String = ""
    Private _Device As String = ""
    Private _DataType As DatType = DatType.INT16
    Private _Option As DatOption = DatOption.None
    ''' <summary>
    ''' Raw device reading that MakeText formats. The byte and hex cases treat it as a 16-bit
    ''' pattern, and the Ascii cases pass the whole Integer to the word split.
    ''' </summary>
    Private _Value As Integer = 0

    Public Sub New()
    End Sub

    ''' <summary>
    ''' None of these setters raises an event, so a control must call MakeText again to show a
    ''' change. Each DefaultValue matches its field initializer, so the designer only writes values
    ''' that differ from those defaults.
    ''' </summary>
    <Description("文字列データのタイプを示します。"), _
    Category("テキスト"), DefaultValue(GetType(CtrlLib.DrawTextData.TxtType), "Fixed")> _
    Public Property TextType() As CtrlLib.DrawTextData.TxtType
        Get
            Return Me._TextType
        End Get
        Set(ByVal value As CtrlLib.DrawTextData.TxtType)
            If Me._TextType <> value Then
                Me._TextType = value
            End If
        End Set
    End Property

    <Description("描画する固定文字列を示します。"), _
    Category("テキスト"), DefaultValue("")> _
    Public Property Text() As String
        Get
            Return Me._Text
        End Get
        Set(ByVal value As String)
            If (Me._Text <> value) Then
                Me._Text = value
            End If
        End Set
    End Property

    <Description("文字列データのデバイスを示します。"), _
        Category("テキスト"), DefaultValue("")> _
    Public Property Device() As String
        Get
            Return Me._Device
        End Get
        Set(ByVal value As String)
            If (Me._Device <> value) Then
                Me._Device = value
            End If
        End Set
    End Property

    <Description("文字列データデバイスのデータ型を示します。"), _
    Category("テキスト"), DefaultValue(GetType(CtrlLib.DrawTextData.DatType), "INT16")> _
    Public Property DataType() As CtrlLib.DrawTextData.DatType
        Get
            Return Me._DataType
        End Get
        Set(ByVal value As CtrlLib.DrawTextData.DatType)
            If Me._DataType <> value Then
                Me._DataType = value
            End If
        End Set
    End Property

    <Description("デバイスデータのオプションを示します。"), _
    Category("テキスト"), DefaultValue(GetType(CtrlLib.DrawTextData.DatOption), "None")> _
    Public Property DataOption() As CtrlLib.DrawTextData.DatOption
        Get
            Return Me._Option
        End Get
        Set(ByVal value As CtrlLib.DrawTextData.DatOption)
            If Me._Option <> value Then
                Me._Option = value
            End If
        End Set
    End Property

    <Description("デバイスデータの値です。"), _
    Category("テキスト"), DefaultValue(0)> _
    Public Property Value() As Integer
        Get
            Return Me._Value
        End Get
        Set(ByVal value As Integer)
            If (Me._Value <> value) Then
                Me._Value = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' 描画文字列を返す関数です。
    ''' </summary>
    Public Function MakeText2() As String
        ' Returns Text as is for Fixed. For defined TxtType values the result otherwise equals
        ' MakeText's, except that MakeText also rewrites the \n sequences.
        If Me._TextType = TxtType.Fixed Then
            Return Me._Text
        End If

        '元データを再現する
        Dim dat As Integer

        Select Case Me._DataType
            Case DatType.INT16, DatType.UINT16  '符号付/なし16bit
                ' Value is used unchanged, so INT16 and UINT16 format the same way here, and any
                ' sign Value already carries appears in the text.
                dat = Me._Value

            Case DatType.UINT16LB   '符号なし16bit下位Byte
                ' Example: Value 0x1234 gives 0x34, which is 52.
                dat = Me._Value And 255

            Case DatType.UINT16HB   '符号なし16bit上位Byte
                ' Example: (0x1234 >> 8) And 255 is 0x12, which is 18.
                dat = (Me._Value >> 8) And 255

            Case DatType.BCD16  'BCD16bit
                ' dat receives its value only through this call, so the option step below works on
                ' whatever DataConvert.BCD2BIN writes into it.
                DataConvert.BCD2BIN(Me._Value, dat)

            Case DatType.HEX16  '16進数(符号なし16bit)
                ' Example: Value 0x1ABC gives 0xABC ("ABC") with Mask4 and 0xC ("C") with Mask12.
                ' With no mask option, And 65535 keeps 16 bits and gives "1ABC". The "X" format is
                ' uppercase, with no prefix and no padding.
                If Me._Option = DatOption.Mask4 Then
                    dat = Me._Value And 4095
                ElseIf Me._Option = DatOption.Mask8 Then
                    dat = Me._Value And 255
                ElseIf Me._Option = DatOption.Mask12 Then
                    dat = Me._Value And 15
                Else
                    dat = Me._Value And 65535
                End If
                ' Returns here, so the Mod and Div options never apply to HEX16.
                If Me._TextType = TxtType.Device Then
                    Return dat.ToString("X")
                Else
                    Return Me._Text & dat.ToString("X")
                End If

            Case DatType.ASC2LH, DatType.ASC2HL, DatType.ASC4LH, DatType.ASC4HL     'Ascii
                Dim wd(1) As Short, s2 As String
                ' DataConvert.DoubleWord2Word fills wd(0) and wd(1) from Value. The two-character
                ' types then clear wd(1), so only the first word contributes characters.
                DataConvert.DoubleWord2Word(Me._Value, wd(0), wd(1))
                If Me._DataType = DatType.ASC2LH OrElse Me._DataType = DatType.ASC2HL Then
                    wd(1) = 0
                End If
                ' The Boolean passed to Word2Ascii is True for the LH types and False for the HL
                ' types, which selects the byte order named in the DatType descriptions.
                If Me._DataType = DatType.ASC2LH OrElse Me._DataType = DatType.ASC4LH Then
                    s2 = DataConvert.Word2Ascii(wd, True, 0, -1)
                Else
                    s2 = DataConvert.Word2Ascii(wd, False, 0, -1)
                End If
                ' Ascii results also return early and skip the option step.
                If Me._TextType = TxtType.Device Then
                    Return s2
                Else
                    Return Me._Text & s2
                End If

            Case Else
                ' An integer cast to DatType outside the declared members yields an empty string.
                Return ""

        End Select

        'オプション処理
        Select Case Me._Option
            ' Only reached for INT16 through BCD16. Example: dat 1234 gives 4 with Mod10, 34 with
            ' Mod100 and 123 with Div10. Integer division truncates toward zero, and Mod keeps the
            ' sign of dat, so -1234 gives -123 with Div10 and -4 with Mod10. Mask options have no
            ' case here and leave dat unchanged.
            Case DatOption.Mod10 '÷10の余り
                dat = dat Mod 10
            Case DatOption.Mod100 '÷100の余り
                dat = dat Mod 100
            Case DatOption.Mod1000 '÷1000の余り
                dat = dat Mod 1000
            Case DatOption.Div10 '÷10の商
                dat = dat \ 10
            Case DatOption.Div100 '÷100の商
                dat = dat \ 100
            Case DatOption.Div1000 '÷1000の商
                dat = dat \ 1000
        End Select

        ' Any value other than Device, which here means FixDev, puts Text directly in front of the
        ' number with no separator. Example: Text "T=" and dat 25 give "T=25".
        If Me._TextType = TxtType.Device Then
            Return dat.ToString()
        Else
            Return Me._Text & dat.ToString()
        End If

    End Function
    ''' <summary>
    ''' 描画文字列を返す関数です。
    ''' </summary>
    Public Function MakeText() As String
        ' s collects the result of each branch, so the \n rewriting at the end applies to every
        ' case. Only an undefined DatType returns early.
        Dim s As String = ""
        '元データを再現する
        Dim dat As Integer

        ' Fixed text skips the device value entirely, but it still goes through the \n rewriting.
        If Me._TextType = TxtType.Fixed Then
            s = Me._Text

        Else
            Select Case Me._DataType
                Case DatType.INT16, DatType.UINT16  '符号付/なし16bit
                    dat = Me._Value

                Case DatType.UINT16LB   '符号なし16bit下位Byte
                    dat = Me._Value And 255

                Case DatType.UINT16HB   '符号なし16bit上位Byte
                    dat = (Me._Value >> 8) And 255

                Case DatType.BCD16  'BCD16bit
                    ' The option step below works on the dat that DataConvert.BCD2BIN
                    ' produced, not on Value.
                    DataConvert.BCD2BIN(Me._Value, dat)

                Case DatType.HEX16  '16進数(符号なし16bit)
                    If Me._Option = DatOption.Mask4 Then
                        dat = Me._Value And 4095
                    ElseIf Me._Option = DatOption.Mask8 Then
                        dat = Me._Value And 255
                    ElseIf Me._Option = DatOption.Mask12 Then
                        dat = Me._Value And 15
                    Else
                        dat = Me._Value And 65535
                    End If
                    ' HEX16 fills s here. The option block below is skipped because HEX16 comes
                    ' after BCD16 in DatType, so s is not overwritten.
                    If Me._TextType = DrawTextData.TxtType.Device Then
                        s = dat.ToString("X")
                    Else
                        s = Me._Text & dat.ToString("X")
                    End If

                Case DatType.ASC2LH, DatType.ASC2HL, DatType.ASC4LH, DatType.ASC4HL     'Ascii
                    Dim wd(1) As Short, s2 As String
                    DataConvert.DoubleWord2Word(Me._Value, wd(0), wd(1))
                    If Me._DataType = DatType.ASC2LH OrElse Me._DataType = DatType.ASC2HL Then
                        wd(1) = 0
                    End If
                    If Me._DataType = DatType.ASC2LH OrElse Me._DataType = DatType.ASC4LH Then
                        s2 = DataConvert.Word2Ascii(wd, True, 0, -1)
                    Else
                        s2 = DataConvert.Word2Ascii(wd, False, 0, -1)
                    End If
                    ' For defined values TextType is Device or FixDev in this branch; any other
                    ' value leaves s as "".
                    If Me._TextType = TxtType.Device Then
                        s = s2
                    ElseIf Me._TextType = TxtType.FixDev Then
                        s = Me._Text & s2
                    End If

                Case Else
                    Return ""

            End Select

            ' This test depends on the DatType order. INT16, UINT16, UINT16LB, UINT16HB and BCD16
            ' are the only members at or below BCD16, and they are the ones whose result is still
            ' in dat and not yet in s.
            If Me._DataType <= DatType.BCD16 Then
                'オプション処理
                Select Case Me._Option
                    Case DatOption.Mod10 '÷10の余り
                        dat = dat Mod 10
                    Case DatOption.Mod100 '÷100の余り
                        dat = dat Mod 100
                    Case DatOption.Mod1000 '÷1000の余り
                        dat = dat Mod 1000
                    Case DatOption.Div10 '÷10の商
                        dat = dat \ 10
                    Case DatOption.Div100 '÷100の商
                        dat = dat \ 100
                    Case DatOption.Div1000 '÷1000の商
                        dat = dat \ 1000
                End Select
                If Me._TextType = TxtType.Device Then
                    s = dat.ToString()
                Else
                    s = Me._Text & dat.ToString()
                End If

            End If
        End If

        '文字列内に"\\n"があれば最終改行コードとして扱う
        If s.Contains("\\n") Then
            ' VB string literals have no escape sequences, so this turns a literal
            ' backslash-backslash-n into backslash-n and adds no line break. While that pattern is
            ' present, single \n sequences in the same string are not converted either. Example:
            ' A\\nB\nC becomes A\nB\nC with no line breaks.
            Return s.Replace("\\n", "\n")
        ElseIf s.Contains("\n") Then
            ' Otherwise each backslash-n pair becomes CR LF. Example: A\nB becomes A, CR LF, B.
            Return s.Replace("\n", vbCrLf)
        Else
            Return s
        End If

    End Function

    ''' <summary>
    ''' デバイス名を返します。
    ''' </summary>
    ''' <param name="fOnlyUse">True=有効のみ, False=全て [ input ]</param>
    ''' <returns>登録デバイス名称</returns>
    Public Function GetDeviceName(ByVal fOnlyUse As Boolean) As String
        ' Returns Device when the element shows a device value or when fOnlyUse is False. For
        ' ASC4LH and ASC4HL it adds a second line from PLCDev.RebuildDevice(Device, 1). A Fixed
        ' element with fOnlyUse True returns "". Each case corresponds to the count from
        ' GetDeviceSize.
        Dim sb As New StringBuilder(64)

        If (fOnlyUse = False OrElse Me._TextType <> TxtType.Fixed) Then
            sb.Append(Me._Device)
            If Me._DataType >= DatType.ASC4LH Then  'Ascii4文字処理
                sb.Append(vbLf & PLCDev.RebuildDevice(Me._Device, 1))
            End If
        End If
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' デバイス設定数を返します。
    ''' </summary>
    ''' <param name="fOnlyUse">True=有効のみ, False=全て [ input ]</param>
    ''' <returns>登録デバイス数</returns>
    Public Function GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer
        ' Returns 0 for a Fixed element when fOnlyUse is True. Returns 2 for the four-character
        ' Ascii types, which GetDeviceName lists with a second device, and 1 otherwise.
        If fOnlyUse = False OrElse Me._TextType <> TxtType.Fixed Then
            If Me._DataType >= DatType.ASC4LH Then  'Ascii4文字処理
                Return 2
            Else
                Return 1
            End If
        End If
        Return 0
    End Function

#Region " ICloneable Support "

    ''' <summary>
    ''' オブジェクトが複製されます。
    ''' </summary>
    ''' <returns>複製オブジェクト</returns>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Copies all six fields. Each is a value type or an immutable string, so the copy shares
        ' no mutable state with this object.
        Dim dst As New DrawTextData()
        With dst
            ._TextType = Me._TextType
            ._Text = Me._Text
            ._Device = Me._Device
            ._DataType = Me._DataType
            ._Option = Me._Option
            ._Value = Me._Value
        End With
        Return dst
    End Function

    ''' <summary>
    ''' 値をコピーする
    ''' </summary>
    ''' <param name="dest">コピー先オブジェクト [ in/out ]</param>
    Public Sub CoptyTo(ByVal dest As DrawTextData)
        ' Overwrites every setting of dest, which must not be Nothing.
        With dest
            ._TextType = Me._TextType
            ._Text = Me._Text
            ._Device = Me._Device
            ._DataType = Me._DataType
            ._Option = Me._Option
            ._Value = Me._Value
        End With
    End Sub

    ''' <summary>
    ''' 値が等しいか確認する
    ''' </summary>
    ''' <param name="value">比較する値を持つオブジェクト</param>
    ''' <returns>等しい時True 等しくない時False</returns>
    Public Function EqualsValue(ByVal value As DrawTextData) As Boolean
        ' All six fields must match, and value must not be Nothing. Text and Device use VB string
        ' comparison, under which Nothing equals "".
        With value
            If ._TextType = Me._TextType AndAlso _
           ._Text = Me._Text AndAlso _
           ._Device = Me._Device AndAlso _
           ._DataType = Me._DataType AndAlso _
           ._Option = Me._Option AndAlso _
           ._Value = Me._Value Then
                Return True
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' オブジェクトを表す文字列を返します。
    ''' </summary>
    ''' <returns>オブジェクトを表す文字列</returns>
    Public Overrides Function ToString() As String
        ' Shows Text for Fixed and Device for Device. FixDev or any other value shows "Text +
        ' Device"; for example, Text "Temp" and Device "D10" give "Temp + D10".
        Select Case Me._TextType
            Case TxtType.Fixed
                Return Me._Text
            Case TxtType.Device
                Return Me._Device
            Case Else
                Return Me._Text & " + " & Me._Device
        End Select
    End Function


#End Region

End Class

''' <summary>
''' 一致判定情報を持つクラスです。
''' </summary>
<DefaultProperty("Value")> _
Public Class MatchInformation
    Implements System.ICloneable

    ''' <summary>
    ''' Value this entry stands for, together with the colors and text to show for it.
    ''' </summary>
    Private _Val As Integer = 0
    ''' <summary>
    ''' Lime matches DefaultValue(GetType(Color), "Lime") on BackColor, so the designer skips
    ''' writing it.
    ''' </summary>
    Private _Back As Color = Color.Lime
    Private _Fore As Color = SystemColors.ControlText
    Private _Text As String = ""

    ''' <summary>
    ''' オブジェクトを初期化します。
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' 一致比較判断の値を取得・設定します。
    ''' </summary>
    <Description("一致比較判断の値を示します。"), _
    Category("一致判定"), DefaultValue(0)> _
    Public Property Value() As Integer
        Get
            Return Me._Val
        End Get
        Set(ByVal value As Integer)
            Me._Val = value
        End Set
    End Property


    ''' <summary>
    ''' 一致判定時の背景色を取得・設定します。
    ''' </summary>
    <Description("一致判断時の背景色を示します。"), _
        Category("一致判定"), DefaultValue(GetType(Color), "Lime")> _
    Public Property BackColor() As Color
        Get
            Return Me._Back
        End Get
        Set(ByVal value As Color)
            Me._Back = value
        End Set
    End Property

    ''' <summary>
    ''' 一致判定時の文字色を取得・設定します。
    ''' </summary>
    <Description("一致判断時の文字色を示します。"), _
    Category("一致判定"), DefaultValue(GetType(Color), "ControlText")> _
    Public Property ForeColor() As Color
        Get
            Return Me._Fore
        End Get
        Set(ByVal value As Color)
            Me._Fore = value
        End Set
    End Property

    ''' <summary>
    ''' 一致判定時の表示文字列を取得・設定します。
    ''' </summary>
    <Description("一致判断時の表示文字列を示します。"), _
        Category("一致判定"), DefaultValue("")> _
    Public Property Text() As String
        Get
            Return Me._Text
        End Get
        Set(ByVal value As String)
            Me._Text = value
        End Set
    End Property


#Region " ICloneable Support "

    ''' <summary>
    ''' オブジェクトが複製されます。
    ''' </summary>
    ''' <returns>複製オブジェクト</returns>
    Public Overridable Function Clone() As Object Implements System.ICloneable.Clone
        ' Copies the four fields. Color is a structure, so the clone shares nothing mutable with
        ' this object. This method always creates a MatchInformation, so a derived class has to
        ' override it to get its own type back.
        Dim dst As New MatchInformation()
        With dst
            ._Val = Me._Val
            ._Back = Me._Back
            ._Fore = Me._Fore
            ._Text = Me._Text
        End With
        Return dst
    End Function

    ''' <summary>
    ''' 値をコピーする
    ''' </summary>
    ''' <param name="dest">コピー先オブジェクト [ in/out ]</param>
    Public Overridable Sub CoptyTo(ByVal dest As MatchInformation)
        With dest
            ._Val = Me._Val
            ._Back = Me._Back
            ._Fore = Me._Fore
            ._Text = Me._Text
        End With
    End Sub

    ''' <summary>
    ''' 値が等しいか確認する
    ''' </summary>
    ''' <param name="value">比較する値を持つオブジェクト</param>
    ''' <returns>等しい時True 等しくない時False</returns>
    Public Function EqualsValue(ByVal value As MatchInformation) As Boolean
        ' Colors are compared with Color.Equals, which also compares the named state. Color.Lime
        ' and Color.FromArgb(255, 0, 255, 0) have the same ARGB but are not equal here. Text uses
        ' VB string comparison, under which Nothing equals "".
        With value
            If ._Val = Me._Val AndAlso _
           ._Back.Equals(Me._Back) AndAlso _
           ._Fore.Equals(Me._Fore) AndAlso _
           ._Text = Me._Text Then
                Return True
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' オブジェクトを表す文字列を返します。
    ''' </summary>
    ''' <returns>オブジェクトを表す文字列</returns>
    Public Overrides Function ToString() As String
        ' Known colors are written by name and others as eight hex ARGB digits. The defaults give
        ' "Value=0, Back=Lime, Fore=ControlText, Text=". A back color of Color.FromArgb(255, 16,
        ' 32, 48) appears as "Back=FF102030".
        Dim sb As New StringBuilder(512)
        sb.Append("Value=" & Me._Val.ToString() & ", ")
        If Me._Back.IsKnownColor Then
            sb.Append("Back=" & Me._Back.Name & ", ")
        Else
            sb.Append("Back=" & Me._Back.ToArgb().ToString("X8") & ", ")
        End If
        If Me._Fore.IsKnownColor Then
            sb.Append("Fore=" & Me._Fore.Name & ", ")
        Else
            sb.Append("Fore=" & Me._Fore.ToArgb().ToString("X8") & ", ")
        End If
        sb.Append("Text=" & Me._Text)

        Return sb.ToString()
    End Function

#End Region

End Class

''' <summary>
''' ビット一致/古,新値一致, 数値一致判定と範囲ステータス判定をまとめて処理するクラス。
''' </summary>
<Serializable(), _
DefaultProperty("JudgeInfo")> _
Public Class MultiStatus
    Implements System.ICloneable

    ''' <summary>
    ''' ステータス情報のイベント変数です。
    ''' </summary>
    <Serializable()> Public Class StateInfoEventArgs
        Inherits System.EventArgs

        ''' <summary>
        ''' 現在の背景色を取得・設定します。
        ''' </summary>
        Public BackColor As Color
        ''' <summary>
        ''' 現在の文字色を取得・設定します。
        ''' </summary>
        Public ForeColor As Color
        ''' <summary>
        ''' 現在の表示文字列を取得・設定します。
        ''' </summary>
        Public StatusText As String
    End Class

    ''' <summary>
    ''' Handler signature for ConditionChanged. The e argument is the object's shared
    ''' StateInfoEventArgs, not a fresh copy.
    ''' </summary>
    Public Delegate Sub ChangedEventHandler(ByVal sender As Object, ByVal e As MultiStatus.StateInfoEventArgs)

    ''' <summary>
    ''' Multicast delegate kept by the custom AddHandler and RemoveHandler. It is Nothing while no
    ''' handler is attached.
    ''' </summary>
    Private _Event As ChangedEventHandler

    <Description("一致判定の状態・条件が変更された場合に発生します。")> _
    Public Custom Event ConditionChanged As ChangedEventHandler
        AddHandler(ByVal value As ChangedEventHandler)
            ' Delegate.Combine treats a Nothing first argument as empty, so the first handler
            ' simply becomes _Event. Adding the same handler twice makes it run twice.
            Me._Event = DirectCast([Delegate].Combine(Me._Event, value), ChangedEventHandler)
        End AddHandler
        RemoveHandler(ByVal value As ChangedEventHandler)
            ' Delegate.Remove drops the last matching occurrence and returns Nothing once the list
            ' is empty, which the RaiseEvent block checks for.
            Me._Event = DirectCast([Delegate].Remove(Me._Event, value), ChangedEventHandler)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As MultiStatus.StateInfoEventArgs)
            If Me._Event IsNot Nothing Then
                ' Handlers run in subscription order. An exception from one handler ends the loop,
                ' so later handlers do not run.
                For Each handler As ChangedEventHandler In Me._Event.GetInvocationList()
                    handler.Invoke(sender, e)
                Next
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Comparison entries, checked in list order by CheckStatus and CheckDeviceValue. The first
    ''' used entry that matches decides the displayed state.
    ''' </summary>
    Private _Info As New Collections.Generic.List(Of CompareInformation)

    ''' <summary>
    ''' This color, _Fore and _Text are shown when no used entry matches.
    ''' </summary>
    Private _Back As Color = SystemColors.Control
    Private _Fore As Color = SystemColors.ControlText
    Private _Text As String = ""
    ''' <summary>
    ''' Last reported state. CheckStatus and CheckDeviceValue compare each new result against it and
    ''' then overwrite it, and every ConditionChanged handler receives this same instance.
    ''' </summary>
    Private _ArgInfo As StateInfoEventArgs

    Public Sub New()
        ' The cached colors start as Color.Empty, which does not equal the SystemColors defaults.
        ' The first CheckStatus after construction therefore reports a change even when no entry
        ' matches.
        Me._ArgInfo = New StateInfoEventArgs
        Me._ArgInfo.BackColor = Color.Empty
        Me._ArgInfo.ForeColor = Color.Empty
        Me._ArgInfo.StatusText = ""
    End Sub

    ''' <summary>
    ''' 判定情報のリストを取得・設定します。
    ''' </summary>
    <Description("MultiStatus判定情報です。"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    Editor(GetType(CompareInformationEditor), GetType(Drawing.Design.UITypeEditor)), _
    Category("ステータス判定")> _
    Public Property JudgeInfo() As Collections.Generic.List(Of CompareInformation)
        Get
            Return Me._Info
        End Get
        Set(ByVal value As Collections.Generic.List(Of CompareInformation))
            ' Stores the list reference and evaluates it at once. ConditionChanged is raised only
            ' if the chosen colors or text differ from the cached ones. Unlike the color and text
            ' setters, this runs even when the same list is assigned again. Edits made to the list
            ' through the getter are not evaluated until a later check.
            Me._Info = value

            If Me.CheckStatus() Then
                OnConditionChanged(Me._ArgInfo)
            End If
        End Set
    End Property


    ''' <summary>
    ''' 通常時(一致判定なし)の背景色を取得・設定します。
    ''' </summary>
    <Description("通常時(一致判定なし)の背景色を示します。"), _
    Category("ステータス判定"), DefaultValue(GetType(Color), "Control")> _
    Public Property BackColor() As Color
        Get
            Return Me._Back
        End Get
        Set(ByVal value As Color)
            ' Assigning the same color does nothing. A new default color raises ConditionChanged
            ' only when no used entry matches, because a matching entry's colors take precedence.
            If Me._Back <> value Then
                Me._Back = value

                If Me.CheckStatus() Then
                    OnConditionChanged(Me._ArgInfo)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 通常時(一致判定なし)の文字色を取得・設定します。
    ''' </summary>
    <Description("通常時(一致判定なし)の文字色を示します。"), _
    Category("ステータス判定"), DefaultValue(GetType(Color), "ControlText")> _
    Public Property ForeColor() As Color
        Get
            Return Me._Fore
        End Get
        Set(ByVal value As Color)
            If Me._Fore <> value Then
                Me._Fore = value

                If Me.CheckStatus() Then
                    OnConditionChanged(Me._ArgInfo)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 通常時(一致判定なし)の表示文字列を取得・設定します。
    ''' </summary>
    <Description("通常時(一致判定なし)の表示文字列を示します。"), _
        Category("ステータス判定"), DefaultValue("")> _
    Public Property Text() As String
        Get
            Return Me._Text
        End Get
        Set(ByVal value As String)
            If Me._Text <> value Then
                Me._Text = value

                If Me.CheckStatus() Then
                    OnConditionChanged(Me._ArgInfo)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts from the defaults and takes the colors and text of the first entry that has Use set
    ''' and whose Compare returns True. It writes that result into _ArgInfo and returns whether it
    ''' differs from the cached state, and it updates the cache even when the caller ignores the
    ''' return value. Example: with entry A (Use False) and entry B (Use True, Compare True), B's
    ''' state is chosen even if A would also compare True.
    ''' </summary>
    Private Function CheckStatus() As Boolean
        Dim bak As Color = Me._Back
        Dim fre As Color = Me._Fore
        Dim txt As String = Me._Text

        Dim fChg As Boolean = False

        If Me._Info IsNot Nothing Then
            For Each inf As CompareInformation In Me._Info
                If inf.Use AndAlso inf.Compare() Then
                    bak = inf.BackColor
                    fre = inf.ForeColor
                    txt = inf.Text
                    Exit For
                End If
            Next
        End If

        If Me._ArgInfo IsNot Nothing Then
            If Me._ArgInfo.BackColor.Equals(bak) = False Then
                fChg = True
            End If
            If Me._ArgInfo.ForeColor.Equals(fre) = False Then
                fChg = True
            End If
            If Me._ArgInfo.StatusText <> txt Then
                fChg = True
            End If

            Me._ArgInfo.BackColor = bak
            Me._ArgInfo.ForeColor = fre
            Me._ArgInfo.StatusText = txt
        End If

        Return fChg
    End Function

    ''' <summary>
    ''' ステータス情報を取得します。
    ''' </summary>
    ''' <param name="BackColor">背景色 [ out ]</param>
    ''' <param name="ForeColor">文字色 [ out ]</param>
    ''' <param name="StateName">表示文字列 [ out ]</param>
    Public Sub GetStateInfomation(ByRef BackColor As Color, _
                                  ByRef ForeColor As Color, _
                                  ByRef StateName As String)
        ' The return value is discarded, so no ConditionChanged is raised here. The cache is still
        ' updated, so a later CheckDeviceValue will not report a change this call already picked
        ' up.
        Me.CheckStatus()

        BackColor = Me._ArgInfo.BackColor
        ForeColor = Me._ArgInfo.ForeColor
        StateName = Me._ArgInfo.StatusText
    End Sub

    ''' <summary>
    ''' デバイス値のみ変更が起こったものと仮定して、ステータスを更新します。
    ''' </summary>
    Public Sub CheckDeviceValue()
        ' Repeats the CheckStatus search, but updates the cache and raises ConditionChanged only
        ' when something changed. It reads _Info and _ArgInfo without Nothing checks, so JudgeInfo
        ' must hold a list.
        Dim bak As Color = Me._Back
        Dim fre As Color = Me._Fore
        Dim txt As String = Me._Text

        Dim fChg As Boolean = False

        For Each inf As CompareInformation In Me._Info
            If inf.Use AndAlso inf.Compare() Then
                bak = inf.BackColor
                fre = inf.ForeColor
                txt = inf.Text
                Exit For
            End If
        Next

        If Me._ArgInfo.BackColor.Equals(bak) = False Then
            fChg = True
        End If
        If Me._ArgInfo.ForeColor.Equals(fre) = False Then
            fChg = True
        End If
        If Me._ArgInfo.StatusText <> txt Then
            fChg = True
        End If

        If fChg Then
            Me._ArgInfo.BackColor = bak
            Me._ArgInfo.ForeColor = fre
            Me._ArgInfo.StatusText = txt

            ' Raised after the cache is updated, so handlers see the new state in e.
            OnConditionChanged(Me._ArgInfo)
        End If
    End Sub

    ''' <summary>
    ''' オブジェクトの状態が変化した場合可変します。
    ''' </summary>
    ''' <param name="e">(Return)イベント変数</param>
    Protected Overridable Sub OnConditionChanged(ByVal e As StateInfoEventArgs)
        ' Passes Me as the sender. An override must call this base method for the handlers to run.
        RaiseEvent ConditionChanged(Me, e)
    End Sub

    ''' <summary>
    ''' 監視対象デバイスを返します。
    ''' </summary>
    ''' <param name="fOnlyUse">True=有効のみ, False=全て [ input ]</param>
    ''' <returns>登録デバイス名</returns>
    Public Function GetDeviceName(ByVal fOnlyUse As Boolean) As String
        ' Lists each entry that has Use set, or every entry when fOnlyUse is False. Lines are
        ' separated by LF with no leading separator, and a Nothing list gives "".
        Dim sb As New StringBuilder(512)

        Dim fFirst As Boolean = True
        If Me._Info IsNot Nothing Then
            For Each inf As CompareInformation In Me._Info
                If inf.Use OrElse fOnlyUse = False Then
                    If fFirst Then
                        fFirst = False
                        sb.Append(inf.Device)
                    Else
                        sb.Append(vbLf & inf.Device)
                    End If
                    ' INT32 and every later DataType adds a second device line from
                    ' PLCDev.RebuildDevice(Device, 1), which relies on the DataType order. This
                    ' must match GetDeviceSize.
                    If inf.ValueType >= ValueCompare.DataType.INT32 Then
                        sb.Append(vbLf & PLCDev.RebuildDevice(inf.Device, 1))
                    End If
                End If
            Next
        End If
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' 監視対象デバイスの総数を返します。
    ''' </summary>
    ''' <param name="fOnlyUse">True=有効のみ, False=全て [ input ]</param>
    ''' <returns>登録デバイス数</returns>
    Public Function GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer
        ' Counts the same entries that GetDeviceName lists; a Nothing list gives 0. Example: three
        ' used entries, one of them INT32, give 1 + 1 + 2 = 4 with fOnlyUse True.
        Dim i As Integer = 0


        If Me._Info IsNot Nothing Then
            For Each inf As CompareInformation In Me._Info
                If inf.Use OrElse fOnlyUse = False Then
                    ' Counts 1 device for types before INT32 and 2 from INT32 on, matching
                    ' the names from GetDeviceName.
                    If inf.ValueType < ValueCompare.DataType.INT32 Then
                        i += 1
                    Else
                        i += 2
                    End If
                End If
            Next
        End If
        Return i
    End Function

#Region " ICloneable Support "

    ''' <summary>
    ''' オブジェクトが複製されます。
    ''' </summary>
    ''' <returns>複製オブジェクト</returns>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Clones each entry through its own Clone, so the copy's list is independent of this one.
        ' The cached state is copied too, so the copy reports a change only when its own
        ' evaluation differs. ConditionChanged handlers are not copied. Requires a non-Nothing
        ' list.
        Dim dst As New MultiStatus()
        With dst
            For n As Integer = 0 To Me._Info.Count - 1
                ._Info.Add(DirectCast(Me._Info(n).Clone(), CompareInformation))
            Next
            ._Back = Me._Back
            ._Fore = Me._Fore
            ._Text = Me._Text
            ._ArgInfo.BackColor = Me._ArgInfo.BackColor
            ._ArgInfo.ForeColor = Me._ArgInfo.ForeColor
            ._ArgInfo.StatusText = Me._ArgInfo.StatusText
        End With
        Return dst
    End Function

    ''' <summary>
    ''' 値をコピーする
    ''' </summary>
    ''' <param name="dest">コピー先オブジェクト [ in/out ]</param>
    Public Sub CoptyTo(ByVal dest As MultiStatus)
        ' Clears dest's entries before adding the clones. It copies the cached state, so dest does
        ' not raise an event for an unchanged result. dest keeps its own handlers, and the copy
        ' itself raises no event.
        With dest
            ._Info.Clear()
            For n As Integer = 0 To Me._Info.Count - 1
                ._Info.Add(DirectCast(Me._Info(n).Clone(), CompareInformation))
            Next
            ._Back = Me._Back
            ._Fore = Me._Fore
            ._Text = Me._Text
            ._ArgInfo.BackColor = Me._ArgInfo.BackColor
            ._ArgInfo.ForeColor = Me._ArgInfo.ForeColor
            ._ArgInfo.StatusText = Me._ArgInfo.StatusText
        End With
    End Sub

    ''' <summary>
    ''' オブジェクトを表す文字列を返します。
    ''' </summary>
    ''' <returns>オブジェクトを表す文字列</returns>
    Public Overrides Function ToString() As String
        ' The defaults give "JudgeInfo(0), Back=Control, Fore=ControlText, Text=".
        Dim sb As New StringBuilder(512)

        If Me._Info IsNot Nothing Then
            sb.Append("JudgeInfo(" & Me._Info.Count.ToString() & "), ")
        Else
            sb.Append("JudgeInfo(0), ")
        End If

        If Me._Back.IsKnownColor Then
            sb.Append("Back=" & Me._Back.Name & ", ")
        Else
            sb.Append("Back=" & Me._Back.ToArgb().ToString("X8") & ", ")
        End If
        If Me._Fore.IsKnownColor Then
            sb.Append("Fore=" & Me._Fore.Name & ", ")
        Else
            sb.Append("Fore=" & Me._Fore.ToArgb().ToString("X8") & ", ")
        End If
        sb.Append("Text=" & Me._Text)

        Return sb.ToString()
    End Function

#End Region

#Region " PropertyGrid Support "

    ''' <summary>
    ''' Same designer rule as in DrawInformation: an empty list is not written, while a Nothing list
    ''' still returns True.
    ''' </summary>
    Private Function ShouldSerializeJudgeInfo() As Boolean
        If Me._Info IsNot Nothing AndAlso Me._Info.Count = 0 Then
            Return False
        End If
        Return True
    End Function
    Private Sub ResetJudgeInfo()
        ' Reset replaces the list without evaluating it, so no ConditionChanged is raised until
        ' the next check.
        Me._Info = New System.Collections.Generic.List(Of CtrlLib.CompareInformation)
    End Sub

#End Region

End Class
