''' <summary>
''' Collects every PLC device that a screen's controls show or test, reads them in bulk on up to
''' eight connections, and writes the values back into those controls. MakeInformation fills _Info
''' with one ItemInformation per device string and word count, keyed as device@length.
''' MakeDeviceForRandomRead then splits each item into single-word names, numbering them per
''' connection in _Rdm or setting some aside in _MTC, and joins the _Rdm names into the _RdmDev
''' request strings. Execute issues one random read per open connection plus one-word block reads
''' for the _MTC names, copying the words into the items. UpdateInformation walks the control tree
''' again and pulls each value out through GetData0 to GetData3 and GetData, so the calls must come
''' in the order MakeInformation, Execute, UpdateInformation, and keys that were never registered
''' read as 0.
''' </summary>
Public Class PLCRandomRead

  ''' <summary>
  ''' Word layout an ItemInformation carries; the AddInfo overloads choose it, and Execute's Select
  ''' uses it to decide how many words to copy and whether to reduce a word to 0 or 1 through Mask.
  ''' </summary>
  Public Enum ItemType
    BIT
    INT16
    UINT16
    INT32
    UINT32
    FLOAT
    LFLOAT
    ASCII_LH
    ASCII_HL
  End Enum

  ''' <summary>
  ''' One requested read: connection number, the device string used for word 0, word count and the
  ''' words last read. The objects are shared by reference between _Info, the dictionary
  ''' DeviceInformation2 builds, and any dictionary a caller passed to MakeInformation, so a value
  ''' written by Execute is seen through all of them.
  ''' </summary>
  Public Class ItemInformation
    Private _Connection As Integer
    Private _Device As String
    Private _Length As Integer
    ''' <summary>
    ''' Holds exactly Length words; after construction, the Length setter is the only place that
    ''' resizes it.
    ''' </summary>
    Private _Value() As Short
    ''' <summary>
    ''' A single set bit for BIT items, chosen by GetMaskValue; it stays 0 for every other type.
    ''' </summary>
    Private _Mask As Short
    Private _Type As ItemType

    ''' <summary>
    ''' Starts at one word so that Value0 can always be indexed, matching the minimum the Length
    ''' setter enforces.
    ''' </summary>
    Public Sub New()
      _Length = 1
      ReDim _Value(0)
    End Sub

    Public Property Connection() As Integer
      Get
        Return _Connection
      End Get
      Set(ByVal value As Integer)
        _Connection = value
      End Set
    End Property

    Public Property Device() As String
      Get
        Return _Device
      End Get
      Set(ByVal value As String)
        _Device = value
      End Set
    End Property

    Public Property Length() As Integer
      Get
        Return _Length
      End Get
      Set(ByVal value As Integer)
        ' Values below 1 are raised to 1. The array is reallocated only when the count changes,
        ' and ReDim without Preserve drops the old words: going from 2 to 4 gives four zero words,
        ' while setting 2 again keeps both words.
        Dim newlen As Integer = value
        If newlen < 1 Then newlen = 1
        If _Length <> newlen Then
          ReDim _Value(0 To newlen - 1)
        End If
        _Length = newlen
      End Set
    End Property

    Public Property Value0() As Short
      Get
        Return _Value(0)
      End Get
      Set(ByVal value As Short)
        _Value(0) = value
      End Set
    End Property

    ''' <summary>
    ''' Reads 0 and ignores writes when the item has fewer than two words, so asking a one-word
    ''' INT16 item for its second word never throws.
    ''' </summary>
    Public Property Value1() As Short
      Get
        If Length > 1 Then
          Return _Value(1)
        Else
          Return 0
        End If
      End Get
      Set(ByVal value As Short)
        If Length > 1 Then
          _Value(1) = value
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guard as Value1 for the third word, which needs a Length of at least 3.
    ''' </summary>
    Public Property Value2() As Short
      Get
        If Length > 2 Then
          Return _Value(2)
        Else
          Return 0
        End If
      End Get
      Set(ByVal value As Short)
        If Length > 2 Then
          _Value(2) = value
        End If
      End Set
    End Property

    ''' <summary>
    ''' Fourth word, reached by four-word LFLOAT items and by ASCII items of four or more words;
    ''' shorter items read 0.
    ''' </summary>
    Public Property Value3() As Short
      Get
        If Length > 3 Then
          Return _Value(3)
        Else
          Return 0
        End If
      End Get
      Set(ByVal value As Short)
        If Length > 3 Then
          _Value(3) = value
        End If
      End Set
    End Property

    ''' <summary>
    ''' Indexer used by Execute for ASCII items and by GetData. An Index at or past Length reads 0
    ''' and drops writes instead of throwing.
    ''' </summary>
    Default Public Property Value(ByVal Index As Integer) As Short
      Get
        If Length > Index Then
          Return _Value(Index)
        Else
          Return 0
        End If
      End Get
      Set(ByVal value As Short)
        If Length > Index Then
          _Value(Index) = value
        End If
      End Set
    End Property

    Public Property Mask() As Short
      Get
        Return _Mask
      End Get
      Set(ByVal value As Short)
        _Mask = value
      End Set
    End Property

    Public Property Type() As ItemType
      Get
        Return _Type
      End Get
      Set(ByVal value As ItemType)
        _Type = value
      End Set
    End Property

    ''' <summary>
    ''' Length is set first so the clone's array is sized before the loop fills it. The new object's
    ''' private _Value is written directly, since both objects are of the same class.
    ''' </summary>
    Public Function Clone() As ItemInformation
      Dim cln As New ItemInformation
      With cln
        .Connection = Connection
        .Device = Device
        .Length = Length
        For adr As Integer = 0 To Length - 1
          ._Value(adr) = _Value(adr)
        Next
        .Mask = Mask
        .Type = Type
      End With
      Return cln
    End Function

  End Class

  ''' <summary>
  ''' Items to read, keyed as the device string, "@" and the word count, for example dev@2 for a
  ''' two-word item. The same device at another word count gets its own entry. MakeInformation(dic)
  ''' replaces the whole dictionary.
  ''' </summary>
  Private _Info As New Dictionary(Of String, ItemInformation)
  ''' <summary>
  ''' One map per connection 0 to 7, from a single-word device name to its slot in that connection's
  ''' random-read buffer. Slots run 0, 1, 2 in the order the names were first added.
  ''' </summary>
  Private _Rdm(7) As Dictionary(Of String, Integer)
  ''' <summary>
  ''' Per-connection names that the prefix test in MakeDeviceForRandomRead keeps out of the random
  ''' read; Execute reads each of them with its own one-word block read.
  ''' </summary>
  Private _MTC(7) As Dictionary(Of String, Integer)
  ''' <summary>
  ''' Per-connection request string made of the _Rdm names joined by line feeds. An empty string
  ''' makes Execute skip the random read for that connection.
  ''' </summary>
  Private _RdmDev(7) As String

  ''' <summary>
  ''' The maps must exist before MakeInformation clears them, so all eight are created here. Their
  ''' count fixes the connection range at 0 to 7 throughout the class.
  ''' </summary>
  Public Sub New()
    For i As Integer = 0 To _Rdm.Length - 1
      _Rdm(i) = New Dictionary(Of String, Integer)
    Next
    For i As Integer = 0 To _MTC.Length - 1
      _MTC(i) = New Dictionary(Of String, Integer)
    Next
  End Sub

  ''' <summary>
  ''' Returns the live dictionary, not a copy. Entries added through it are walked by Execute, but
  ''' _Rdm and _MTC are rebuilt only by MakeInformation, so a new entry whose device name has no
  ''' slot is never read.
  ''' </summary>
  Public ReadOnly Property DeviceInformation() As Dictionary(Of String, ItemInformation)
    Get
      Return _Info
    End Get
  End Property

  ''' <summary>
  ''' Builds a fresh dictionary and inserts the entries in ascending key order, using the same
  ''' comparison as MakeDeviceForRandomRead. Only the dictionary is new; the ItemInformation objects
  ''' are the ones _Info holds.
  ''' </summary>
  Public ReadOnly Property DeviceInformation2() As Dictionary(Of String, ItemInformation)
    Get
      ' _Info is Nothing only after MakeInformation was handed Nothing; that case returns Nothing
      ' instead of an empty dictionary.
      If _Info Is Nothing Then Return _Info

      Dim newdic As New Dictionary(Of String, ItemInformation)
      Dim qry As New List(Of KeyValuePair(Of String, ItemInformation))(_Info)
      qry.Sort(AddressOf CompareKeyValuePair)
      Dim kvp As KeyValuePair(Of String, ItemInformation)
      For Each kvp In qry
        newdic.Add(kvp.Key, kvp.Value)
      Next

      Return newdic
    End Get
  End Property

  ''' <summary>
  ''' Adopts the caller's dictionary by reference as the new _Info. Later Execute calls therefore
  ''' write into the caller's own ItemInformation objects, and a later call to the control overload
  ''' clears the caller's dictionary.
  ''' </summary>
  Public Function MakeInformation(ByVal dic As Dictionary(Of String, ItemInformation)) As Boolean
    _Info = dic
    Dim ret As Boolean

    ' Both slot maps are emptied before the rebuild. MakeDeviceForRandomRead keeps any names
    ' already present and numbers new ones from 0, so leftover names would collide with the new
    ' slots.
    For Each d As Dictionary(Of String, Integer) In _Rdm
      d.Clear()
    Next
    For Each d As Dictionary(Of String, Integer) In _MTC
      d.Clear()
    Next
    For Each dev As String In _RdmDev
      dev = ""
    Next

    ' This call rewrites all of _RdmDev, one entry per connection.
    MakeDeviceForRandomRead(_Info, _Rdm, _MTC)

    Return ret
  End Function

  ''' <summary>
  ''' Rebuilds from a control tree. _Info is cleared in place, refilled by walking cntnr, and then
  ''' split into per-connection word names. If _Info is Nothing, Clear throws.
  ''' </summary>
  Public Function MakeInformation(ByVal cntnr As Windows.Forms.Control) As Boolean
    _Info.Clear()
    Dim ret As Boolean

    For Each dic As Dictionary(Of String, Integer) In _Rdm
      dic.Clear()
    Next
    For Each dic As Dictionary(Of String, Integer) In _MTC
      dic.Clear()
    Next
    For Each dev As String In _RdmDev
      dev = ""
    Next

    ' The walk only logs per-item failures to the console. Items that did parse are still
    ' registered and read.
    ExtractDeviceInfoFromControls(cntnr, _Info)
    MakeDeviceForRandomRead(_Info, _Rdm, _MTC)

    Return ret
  End Function

#Region "デバイス情報抽出"
  ''' <summary>
  ''' Depth-first walk over cntnr's children. Each recognised control type passes its condition and
  ''' data members to the AddInfo overload chosen by their declared type. A False result prints a
  ''' line and the walk goes on, so one bad address does not stop the rest. Controls of other types
  ''' add nothing, but their children are still visited.
  ''' </summary>
  Private Function ExtractDeviceInfoFromControls(ByVal cntnr As Windows.Forms.Control, ByVal dest As Dictionary(Of String, ItemInformation)) As Boolean
    Dim bResult As Boolean
    Dim nl As NormalLabel
    Dim cb As CommandButton
    Dim dl As DataLabel
    Dim sl As StatusLabel
    Dim ml As MultiLabel
    Dim at As AsciiText
    Dim pb As PageButton
    Dim dc As DrawControl
    Dim ng As NormalGroup
    Dim np As NormalPanel
    ' The TryCasts are independent of each other, so a control that matches more than one of these
    ' types runs every matching block.
    For Each ctrl As Windows.Forms.Control In cntnr.Controls
      nl = TryCast(ctrl, NormalLabel)
      cb = TryCast(ctrl, CommandButton)
      dl = TryCast(ctrl, DataLabel)
      sl = TryCast(ctrl, StatusLabel)
      ml = TryCast(ctrl, MultiLabel)
      at = TryCast(ctrl, AsciiText)
      pb = TryCast(ctrl, PageButton)
      dc = TryCast(ctrl, DrawControl)
      ng = TryCast(ctrl, NormalGroup)
      np = TryCast(ctrl, NormalPanel)

      If nl IsNot Nothing Then
        bResult = Me.AddInfo(nl._ViewCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
      End If

      If cb IsNot Nothing Then
        bResult = Me.AddInfo(cb._StateCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
        bResult = Me.AddInfo(cb._ActCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
        bResult = Me.AddInfo(cb._ViewCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
      End If

      If dl IsNot Nothing Then
        bResult = Me.AddInfo(dl._Data, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
        bResult = Me.AddInfo(dl._ActCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
        bResult = Me.AddInfo(dl._StateCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
        bResult = Me.AddInfo(dl._ViewCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
      End If

      If sl IsNot Nothing Then
        bResult = Me.AddInfo(sl._StateCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
        bResult = Me.AddInfo(sl._ViewCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
      End If

      If ml IsNot Nothing Then
        bResult = Me.AddInfo(ml._StateCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
        bResult = Me.AddInfo(ml._ViewCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
      End If

      If at IsNot Nothing Then
        bResult = Me.AddInfo(at._Data, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
        bResult = Me.AddInfo(at._ActCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
        bResult = Me.AddInfo(at._ViewCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
      End If

      If pb IsNot Nothing Then
        bResult = Me.AddInfo(pb._ActCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
        bResult = Me.AddInfo(pb._ViewCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
      End If

      If dc IsNot Nothing Then
        bResult = Me.AddInfo(dc._ViewCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
        bResult = Me.AddInfo(dc._Data, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
      End If

      If ng IsNot Nothing Then
        bResult = Me.AddInfo(ng._ViewCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
      End If

      If np IsNot Nothing Then
        bResult = Me.AddInfo(np._ViewCondition, dest)
        If bResult = False Then Console.WriteLine("Data NG!")
      End If

      ' Recursion reaches controls inside panels and groups at any depth; the result of the nested
      ' call is ignored.
      If ctrl.Controls.Count > 0 Then
        Me.ExtractDeviceInfoFromControls(ctrl, dest)
      End If
    Next
    ' Always True, so failures show only in the console output.
    Return True
  End Function

  ''' <summary>
  ''' Registers one comparison source when Use is set; an unused source returns True without
  ''' touching dest. DivideAddress splits the device string into the parts RebuildDevice needs and
  ''' the connection number, and a parse failure returns False before anything is added. Only BIT
  ''' and the five word types are accepted; any other ValueType returns False.
  ''' </summary>
  Public Function AddInfo(ByVal data As ValueCompare, ByVal dest As Dictionary(Of String, ItemInformation)) As Boolean
    Dim info As ItemInformation
    Dim id As String
    If data.Use Then
      With data
        Dim dat As Integer = 0
        Dim adr As Integer = 0
        Dim ConNo As Integer = 0
        Dim diff As Integer = 0
        ' bit starts at 0 and is passed to RebuildBitDevice; whatever value it holds afterwards
        ' chooses the mask bit.
        Dim bit As Integer = 0
        If PLCDev.DivideAddress(data.Device, dat, adr, diff, ConNo) = False Then Return False
        Select Case .ValueType
          Case ValueCompare.DataType.BIT
            info = New ItemInformation
            With info
              .Connection = ConNo
              .Device = PLCDev.RebuildBitDevice(data.Device, bit)
              .Length = 1
              .Mask = Me.GetMaskValue(bit)
              .Type = ItemType.BIT
            End With
            ' The key uses the device string as written, while Device holds the rebuilt form that
            ' MakeDeviceForRandomRead splits into words. A BIT item and an INT16 or UINT16 item on
            ' the same string both end in @1, so whichever is added first owns the key.
            id = data.Device & "@1"
            ' The first registration wins. A later request with the same key, even of another
            ' type, is dropped, and its reads come from the first item's layout.
            If dest.ContainsKey(id) = False Then dest.Add(id, info)
          Case ValueCompare.DataType.INT16, _
               ValueCompare.DataType.UINT16, _
               ValueCompare.DataType.INT32, _
               ValueCompare.DataType.UINT32, _
               ValueCompare.DataType.FLT
            info = New ItemInformation
            With info
              .Connection = ConNo
              .Device = PLCDev.RebuildDevice(dat, adr, diff, ConNo)
              Select Case data.ValueType
                Case ValueCompare.DataType.INT16
                  .Length = 1
                  .Type = ItemType.INT16
                Case ValueCompare.DataType.UINT16
                  .Length = 1
                  .Type = ItemType.UINT16
                Case ValueCompare.DataType.INT32
                  .Length = 2
                  .Type = ItemType.INT32
                Case ValueCompare.DataType.UINT32
                  .Length = 2
                  .Type = ItemType.UINT32
                Case ValueCompare.DataType.FLT
                  .Length = 2
                  .Type = ItemType.FLOAT
                Case Else
                  Return False
              End Select
            End With
            ' The word count is part of the key. INT32, UINT32 and FLOAT all end in @2, so
            ' requesting one device as INT32 and then as FLOAT keeps only the INT32 item, while
            ' INT16 on that device gets its own @1 item.
            id = data.Device & "@" & info.Length.ToString
            If dest.ContainsKey(id) = False Then dest.Add(id, info)
          Case Else
            Return False
        End Select
      End With
    End If
    Return True
  End Function

  ''' <summary>
  ''' Same mapping and key rules as the ValueCompare overload, applied to a Status source.
  ''' </summary>
  Private Function AddInfo(ByVal data As Status, ByVal dest As Dictionary(Of String, ItemInformation)) As Boolean
    Dim info As ItemInformation
    Dim id As String
    If data.Use Then
      With data
        Dim dat As Integer = 0
        Dim adr As Integer = 0
        Dim ConNo As Integer = 0
        Dim diff As Integer = 0
        Dim bit As Integer = 0
        If PLCDev.DivideAddress(data.Device, dat, adr, diff, ConNo) = False Then Return False
        Select Case .ValueType
          Case ValueCompare.DataType.BIT
            info = New ItemInformation
            With info
              .Connection = ConNo
              .Device = PLCDev.RebuildBitDevice(data.Device, bit)
              .Length = 1
              .Mask = Me.GetMaskValue(bit)
              .Type = ItemType.BIT
            End With
            id = data.Device & "@1"
            If dest.ContainsKey(id) = False Then dest.Add(id, info)
          Case ValueCompare.DataType.INT16, _
               ValueCompare.DataType.UINT16, _
               ValueCompare.DataType.INT32, _
               ValueCompare.DataType.UINT32, _
               ValueCompare.DataType.FLT
            info = New ItemInformation
            With info
              .Connection = ConNo
              .Device = PLCDev.RebuildDevice(dat, adr, diff, ConNo)
              Select Case data.ValueType
                Case ValueCompare.DataType.INT16
                  .Length = 1
                  .Type = ItemType.INT16
                Case ValueCompare.DataType.UINT16
                  .Length = 1
                  .Type = ItemType.UINT16
                Case ValueCompare.DataType.INT32
                  .Length = 2
                  .Type = ItemType.INT32
                Case ValueCompare.DataType.UINT32
                  .Length = 2
                  .Type = ItemType.UINT32
                Case ValueCompare.DataType.FLT
                  .Length = 2
                  .Type = ItemType.FLOAT
                Case Else
                  Return False
              End Select
            End With
            id = data.Device & "@" & info.Length.ToString
            If dest.ContainsKey(id) = False Then dest.Add(id, info)
          Case Else
            Return False
        End Select
      End With
    End If
    Return True
  End Function

  ''' <summary>
  ''' Registers each used JudgeInfo entry under the same rules as the single-source overloads. A
  ''' failure returns at once, which leaves the entries already added in dest and skips the rest of
  ''' the list.
  ''' </summary>
  Private Function AddInfo(ByVal data As MultiStatus, ByVal dest As Dictionary(Of String, ItemInformation)) As Boolean
    Dim info As ItemInformation
    Dim id As String
    For Each d As CompareInformation In data.JudgeInfo
      If d.Use Then
        With d
          ' These have no initializer, so VB carries each variable's value over from the previous
          ' iteration into the DivideAddress and RebuildBitDevice calls.
          Dim dat As Integer
          Dim adr As Integer
          Dim ConNo As Integer
          Dim diff As Integer
          Dim bit As Integer
          If PLCDev.DivideAddress(d.Device, dat, adr, diff, ConNo) = False Then Return False
          Select Case d.ValueType
            Case ValueCompare.DataType.BIT
              info = New ItemInformation
              With info
                .Connection = ConNo
                .Device = PLCDev.RebuildBitDevice(d.Device, bit)
                .Length = 1
                .Mask = Me.GetMaskValue(bit)
                .Type = ItemType.BIT
              End With
              id = d.Device & "@1"
              If dest.ContainsKey(id) = False Then dest.Add(id, info)
            Case ValueCompare.DataType.INT16, _
                 ValueCompare.DataType.UINT16, _
                 ValueCompare.DataType.INT32, _
                 ValueCompare.DataType.UINT32, _
                 ValueCompare.DataType.FLT
              info = New ItemInformation
              With info
                .Connection = ConNo
                .Device = PLCDev.RebuildDevice(dat, adr, diff, ConNo)
                Select Case d.ValueType
                  Case ValueCompare.DataType.INT16
                    .Length = 1
                    .Type = ItemType.INT16
                  Case ValueCompare.DataType.UINT16
                    .Length = 1
                    .Type = ItemType.UINT16
                  Case ValueCompare.DataType.INT32
                    .Length = 2
                    .Type = ItemType.INT32
                  Case ValueCompare.DataType.UINT32
                    .Length = 2
                    .Type = ItemType.UINT32
                  Case ValueCompare.DataType.FLT
                    .Length = 2
                    .Type = ItemType.FLOAT
                  Case Else
                    Return False
                End Select
              End With
              id = d.Device & "@" & info.Length.ToString
              If dest.ContainsKey(id) = False Then dest.Add(id, info)
            Case Else
              Return False
          End Select
        End With
      End If
    Next
    Return True
  End Function

  ''' <summary>
  ''' Public overload for a data source. Unlike the comparison overloads, it has no Use flag and
  ''' registers whenever the address parses. The inner Select maps each type to a word count: one
  ''' word for the 16-bit forms including BCD16 and HEX16, two for the 32-bit forms and FLT, and
  ''' four for Custom64 and LFLT.
  ''' </summary>
  Public Function AddInfo(ByVal data As DevData, ByVal dest As Dictionary(Of String, ItemInformation)) As Boolean
    Dim info As ItemInformation
    Dim id As String
    With data
      Dim dat As Integer = 0
      Dim adr As Integer = 0
      Dim ConNo As Integer = 0
      Dim diff As Integer = 0
      If PLCDev.DivideAddress(data.Device, dat, adr, diff, ConNo) = False Then Return False
      Select Case data.DataType
        ' CType turns the bounds into DatType so the range test compares enum values. Anything
        ' outside 0 to 15 returns False, and so does a value inside that range that has no inner
        ' case.
        Case CType(0, DevData.DatType) To CType(15, DevData.DatType)
          info = New ItemInformation
          With info
            .Connection = ConNo
            .Device = PLCDev.RebuildDevice(dat, adr, diff, ConNo)
            Select Case data.DataType
              Case DevData.DatType.Custom16, DevData.DatType.INT16, DevData.DatType.INT16CAL
                .Length = 1
                .Type = ItemType.INT16
              Case DevData.DatType.UINT16, DevData.DatType.UINT16LB, DevData.DatType.UINT16HB, DevData.DatType.UINT16CAL, DevData.DatType.BCD16, DevData.DatType.HEX16
                .Length = 1
                .Type = ItemType.UINT16
              Case DevData.DatType.Custom32, DevData.DatType.INT32, DevData.DatType.INT32CAL
                .Length = 2
                .Type = ItemType.INT32
              Case DevData.DatType.UINT32, DevData.DatType.UINT32CAL, DevData.DatType.BCD32, DevData.DatType.HEX32
                .Length = 2
                .Type = ItemType.UINT32
              Case DevData.DatType.FLT
                .Length = 2
                .Type = ItemType.FLOAT
              Case DevData.DatType.Custom64, DevData.DatType.LFLT
                .Length = 4
                .Type = ItemType.LFLOAT
              Case Else
                Return False
            End Select
          End With
          ' The key has the same shape as in the other overloads, so a DevData item and a
          ' comparison item with the same device string and word count become one entry.
          id = data.Device & "@" & info.Length.ToString
          If dest.ContainsKey(id) = False Then dest.Add(id, info)
        Case Else
          Return False
      End Select
    End With
    Return True
  End Function

  ''' <summary>
  ''' Registers the used JudgeInfo entries of a ColorStatus under the MultiStatus rules, including
  ''' the early return that leaves earlier entries in place.
  ''' </summary>
  Private Function AddInfo(ByVal data As ColorStatus, ByVal dest As Dictionary(Of String, ItemInformation)) As Boolean
    Dim info As ItemInformation
    Dim id As String
    For Each d As CompareColorInfo In data.JudgeInfo
      If d.Use Then
        With d
          Dim dat As Integer
          Dim adr As Integer
          Dim ConNo As Integer
          Dim diff As Integer
          Dim bit As Integer
          If PLCDev.DivideAddress(d.Device, dat, adr, diff, ConNo) = False Then Return False
          Select Case d.ValueType
            Case ValueCompare.DataType.BIT
              info = New ItemInformation
              With info
                .Connection = ConNo
                .Device = PLCDev.RebuildBitDevice(d.Device, bit)
                .Length = 1
                .Mask = Me.GetMaskValue(bit)
                .Type = ItemType.BIT
              End With
              id = d.Device & "@1"
              If dest.ContainsKey(id) = False Then dest.Add(id, info)
            Case ValueCompare.DataType.INT16, _
                 ValueCompare.DataType.UINT16, _
                 ValueCompare.DataType.INT32, _
                 ValueCompare.DataType.UINT32, _
                 ValueCompare.DataType.FLT
              info = New ItemInformation
              With info
                .Connection = ConNo
                .Device = PLCDev.RebuildDevice(dat, adr, diff, ConNo)
                Select Case d.ValueType
                  Case ValueCompare.DataType.INT16
                    .Length = 1
                    .Type = ItemType.INT16
                  Case ValueCompare.DataType.UINT16
                    .Length = 1
                    .Type = ItemType.UINT16
                  Case ValueCompare.DataType.INT32
                    .Length = 2
                    .Type = ItemType.INT32
                  Case ValueCompare.DataType.UINT32
                    .Length = 2
                    .Type = ItemType.UINT32
                  Case ValueCompare.DataType.FLT
                    .Length = 2
                    .Type = ItemType.FLOAT
                  Case Else
                    Return False
                End Select
              End With
              id = d.Device & "@" & info.Length.ToString
              If dest.ContainsKey(id) = False Then dest.Add(id, info)
            Case Else
              Return False
          End Select
        End With
      End If
    Next
    Return True
  End Function

  ''' <summary>
  ''' Registers a text field as consecutive words, two characters per word rounded up: MaxLength 5
  ''' gives (5 + 1) \ 2 = 3 words, and MaxLength 4 gives 2. The byte-order flag only picks ASCII_LH
  ''' or ASCII_HL. No Use test applies.
  ''' </summary>
  Private Function AddInfo(ByVal data As AscData, ByVal dest As Dictionary(Of String, ItemInformation)) As Boolean
    Dim info As ItemInformation
    Dim id As String
    With data
      Dim dat As Integer = 0
      Dim adr As Integer = 0
      Dim ConNo As Integer = 0
      Dim diff As Integer = 0
      If PLCDev.DivideAddress(data.Device, dat, adr, diff, ConNo) = False Then Return False
      info = New ItemInformation
      With info
        .Connection = ConNo
        .Device = PLCDev.RebuildDevice(dat, adr, diff, ConNo)
        ' MaxLength 0 gives 0 here, which the Length setter raises to 1, so the key then ends in
        ' @1.
        .Length = (data.MaxLength + 1) \ 2
        If data.LoToHi Then
          .Type = ItemType.ASCII_LH
        Else
          .Type = ItemType.ASCII_HL
        End If
      End With
      id = data.Device & "@" & info.Length.ToString
      If dest.ContainsKey(id) = False Then dest.Add(id, info)
    End With
    Return True
  End Function

  ''' <summary>
  ''' Walks the drawing items. A shape registers its view condition, a non-fixed text source and its
  ''' judge list. A robot registers its view condition, its used position sources and the work
  ''' entries for its arm layout. Any failure returns False at once and leaves what was already
  ''' added.
  ''' </summary>
  Private Function AddInfo(ByVal data As DrawInformation, ByVal dest As Dictionary(Of String, ItemInformation)) As Boolean
    Dim info As ItemInformation
    Dim id As String
    For Each di As IDrawItem In data.Items
      Dim ShapeDt As ShapeData = TryCast(di, ShapeData)
      Dim RobotInf As RobotData = TryCast(di, RobotData)

      If ShapeDt IsNot Nothing Then
        ' 描画条件
        If Me.AddInfo(ShapeDt.ViewCondition, dest) = False Then Return False
        ' 表示テキスト
        If ShapeDt.Text.TextType <> DrawTextData.TxtType.Fixed Then
          ' A non-fixed text reads a device. INT16 is one signed word. The unsigned 16-bit, BCD,
          ' hex and two-character forms are one UINT16 word, and the four-character forms are one
          ' two-word UINT32 item. Any other text type returns False.
          With ShapeDt.Text
            Dim dat As Integer
            Dim adr As Integer
            Dim ConNo As Integer
            Dim diff As Integer
            If PLCDev.DivideAddress(.Device, dat, adr, diff, ConNo) = False Then Return False
            info = New ItemInformation
            With info
              .Connection = ConNo
              .Device = PLCDev.RebuildDevice(dat, adr, diff, ConNo)
              Select Case ShapeDt.Text.DataType
                Case DrawTextData.DatType.INT16
                  .Length = 1
                  .Type = ItemType.INT16
                Case DrawTextData.DatType.UINT16, DrawTextData.DatType.UINT16LB, DrawTextData.DatType.UINT16HB, DrawTextData.DatType.BCD16, DrawTextData.DatType.HEX16,
                     DrawTextData.DatType.ASC2LH, DrawTextData.DatType.ASC2HL
                  .Length = 1
                  .Type = ItemType.UINT16
                Case DrawTextData.DatType.ASC4LH, DrawTextData.DatType.ASC4HL
                  .Length = 2
                  .Type = ItemType.UINT32
                Case Else
                  Return False
              End Select
            End With
            id = ShapeDt.Text.Device & "@" & info.Length.ToString
            If dest.ContainsKey(id) = False Then dest.Add(id, info)
          End With
        End If

        ' 判定条件
        If Me.AddInfo(ShapeDt.JudgeInfo, dest) = False Then Return False

      End If

      ' Robot position sources follow the ValueCompare rules, and unused entries are skipped.
      If RobotInf IsNot Nothing Then
        ' 描画条件
        If Me.AddInfo(RobotInf.ViewCondition, dest) = False Then Return False

        ' ロボット位置
        For Each d As RobotPosition In RobotInf.PositionInfo
          If d.Use Then
            With d
              Dim dat As Integer
              Dim adr As Integer
              Dim ConNo As Integer
              Dim diff As Integer
              Dim bit As Integer
              If PLCDev.DivideAddress(d.Device, dat, adr, diff, ConNo) = False Then Return False
              Select Case d.ValueType
                Case ValueCompare.DataType.BIT
                  info = New ItemInformation
                  With info
                    .Connection = ConNo
                    .Device = PLCDev.RebuildBitDevice(d.Device, bit)
                    .Length = 1
                    .Mask = Me.GetMaskValue(bit)
                    .Type = ItemType.BIT
                  End With
                  id = d.Device & "@1"
                  If dest.ContainsKey(id) = False Then dest.Add(id, info)
                Case ValueCompare.DataType.INT16, _
                     ValueCompare.DataType.UINT16, _
                     ValueCompare.DataType.INT32, _
                     ValueCompare.DataType.UINT32, _
                     ValueCompare.DataType.FLT
                  info = New ItemInformation
                  With info
                    .Connection = ConNo
                    .Device = PLCDev.RebuildDevice(dat, adr, diff, ConNo)
                    Select Case d.ValueType
                      Case ValueCompare.DataType.INT16
                        .Length = 1
                        .Type = ItemType.INT16
                      Case ValueCompare.DataType.UINT16
                        .Length = 1
                        .Type = ItemType.UINT16
                      Case ValueCompare.DataType.INT32
                        .Length = 2
                        .Type = ItemType.INT32
                      Case ValueCompare.DataType.UINT32
                        .Length = 2
                        .Type = ItemType.UINT32
                      Case ValueCompare.DataType.FLT
                        .Length = 2
                        .Type = ItemType.FLOAT
                      Case Else
                        Return False
                    End Select
                  End With
                  id = d.Device & "@" & info.Length.ToString
                  If dest.ContainsKey(id) = False Then dest.Add(id, info)
                Case Else
                  Return False
              End Select
            End With
          End If
        Next

        ' 情報取得
        Select Case RobotInf.Type
          ' The single-arm types register the 11 pair, the 2 variants add the 12 pair, double-arm
          ' adds the 21 pair, and HShape registers all four pairs. An unrecognised RobotType
          ' returns False.
          Case RobotData.RobotType.SingleArm, RobotData.RobotType.SingleArmSym
            ' 動作
            If Me.AddInfo(RobotInf.IsWork11, dest) = False Then Return False
            If Me.AddInfo(RobotInf.InfoWork11, dest) = False Then Return False
          Case RobotData.RobotType.SingleArm2, RobotData.RobotType.SingleArmSym2
            ' 動作
            If Me.AddInfo(RobotInf.IsWork11, dest) = False Then Return False
            If Me.AddInfo(RobotInf.InfoWork11, dest) = False Then Return False
            If Me.AddInfo(RobotInf.IsWork12, dest) = False Then Return False
            If Me.AddInfo(RobotInf.InfoWork12, dest) = False Then Return False
          Case RobotData.RobotType.DoubleArm, RobotData.RobotType.DoubleArmSym
            ' 動作
            If Me.AddInfo(RobotInf.IsWork11, dest) = False Then Return False
            If Me.AddInfo(RobotInf.InfoWork11, dest) = False Then Return False
            If Me.AddInfo(RobotInf.IsWork21, dest) = False Then Return False
            If Me.AddInfo(RobotInf.InfoWork21, dest) = False Then Return False
          Case RobotData.RobotType.HShape
            ' 動作
            If Me.AddInfo(RobotInf.IsWork11, dest) = False Then Return False
            If Me.AddInfo(RobotInf.InfoWork11, dest) = False Then Return False
            If Me.AddInfo(RobotInf.IsWork12, dest) = False Then Return False
            If Me.AddInfo(RobotInf.InfoWork12, dest) = False Then Return False
            If Me.AddInfo(RobotInf.IsWork21, dest) = False Then Return False
            If Me.AddInfo(RobotInf.InfoWork21, dest) = False Then Return False
            If Me.AddInfo(RobotInf.IsWork22, dest) = False Then Return False
            If Me.AddInfo(RobotInf.InfoWork22, dest) = False Then Return False
          Case Else
            Return False
        End Select

      End If

    Next

    Return True
  End Function

  ''' <summary>
  ''' Registers each used entry's comparison source and, when its text is not Fixed, its text
  ''' source, with the same mappings as the shape text. dat, adr, diff and ConNo are reused for the
  ''' text, so DivideAddress has to fill them again from .Device.
  ''' </summary>
  Private Function AddInfo(ByVal data As List(Of CompareDrawInfo), ByVal dest As Dictionary(Of String, ItemInformation)) As Boolean
    Dim info As ItemInformation
    Dim id As String
    For Each d As CompareDrawInfo In data
      If d.Use Then
        Dim dat As Integer
        Dim adr As Integer
        Dim ConNo As Integer
        Dim diff As Integer
        Dim bit As Integer
        With d
          If PLCDev.DivideAddress(d.Device, dat, adr, diff, ConNo) = False Then Return False
          Select Case d.ValueType
            Case ValueCompare.DataType.BIT
              info = New ItemInformation
              With info
                .Connection = ConNo
                .Device = PLCDev.RebuildBitDevice(d.Device, bit)
                .Length = 1
                .Mask = Me.GetMaskValue(bit)
                .Type = ItemType.BIT
              End With
              id = d.Device & "@1"
              If dest.ContainsKey(id) = False Then dest.Add(id, info)
            Case ValueCompare.DataType.INT16, _
                 ValueCompare.DataType.UINT16, _
                 ValueCompare.DataType.INT32, _
                 ValueCompare.DataType.UINT32, _
                 ValueCompare.DataType.FLT
              info = New ItemInformation
              With info
                .Connection = ConNo
                .Device = PLCDev.RebuildDevice(dat, adr, diff, ConNo)
                Select Case d.ValueType
                  Case ValueCompare.DataType.INT16
                    .Length = 1
                    .Type = ItemType.INT16
                  Case ValueCompare.DataType.UINT16
                    .Length = 1
                    .Type = ItemType.UINT16
                  Case ValueCompare.DataType.INT32
                    .Length = 2
                    .Type = ItemType.INT32
                  Case ValueCompare.DataType.UINT32
                    .Length = 2
                    .Type = ItemType.UINT32
                  Case ValueCompare.DataType.FLT
                    .Length = 2
                    .Type = ItemType.FLOAT
                  Case Else
                    Return False
                End Select
              End With
              id = d.Device & "@" & info.Length.ToString
              If dest.ContainsKey(id) = False Then dest.Add(id, info)
            Case Else
              Return False
          End Select
        End With
        ' The text source is reached only after the comparison source succeeded; an unrecognised
        ' ValueType returns before the text is considered.
        If d.Text.TextType <> DrawTextData.TxtType.Fixed Then
          With d.Text
            If PLCDev.DivideAddress(.Device, dat, adr, diff, ConNo) = False Then Return False
            info = New ItemInformation
            With info
              .Connection = ConNo
              .Device = PLCDev.RebuildDevice(dat, adr, diff, ConNo)
              Select Case d.Text.DataType
                Case DrawTextData.DatType.INT16
                  info.Length = 1
                  info.Type = ItemType.INT16
                Case DrawTextData.DatType.UINT16, DrawTextData.DatType.UINT16LB, DrawTextData.DatType.UINT16HB, DrawTextData.DatType.BCD16, DrawTextData.DatType.HEX16, _
                     DrawTextData.DatType.ASC2LH, DrawTextData.DatType.ASC2HL
                  info.Length = 1
                  info.Type = ItemType.UINT16
                Case DrawTextData.DatType.ASC4LH, DrawTextData.DatType.ASC4HL
                  info.Length = 2
                  info.Type = ItemType.UINT32
                Case Else
                  Return False
              End Select
            End With
            id = .Device & "@" & info.Length.ToString
            If dest.ContainsKey(id) = False Then dest.Add(id, info)
          End With
        End If
      End If
    Next
    Return True
  End Function

  ''' <summary>
  ''' Turns a bit number into a one-bit word mask, clamping it to 0 through 15 first. For example, 3
  ''' gives 1 &lt;&lt; 3 = 8, 20 is clamped to 15 and gives &amp;H8000, and -2 becomes bit 0 with
  ''' mask 1. The UShort result goes through DataConvert.U2S to fit the Short Mask field that
  ''' Execute ANDs with the raw word.
  ''' </summary>
  Private Function GetMaskValue(ByVal diff As Integer) As Short
    If diff < 0 Then diff = 0
    If diff > 15 Then diff = 15
    Return DataConvert.U2S(CUShort(1 << (diff And &HF)))
  End Function

  ''' <summary>
  ''' Flattens the items into single-word names per connection. Items are visited in key order, so
  ''' the same set of keys always gets the same slot numbers. Each word name takes the next free
  ''' slot on its connection the first time it appears. A word needed by two items, or twice by one
  ''' item, keeps its first slot, so overlapping items share buffer positions.
  ''' </summary>
  Private Sub MakeDeviceForRandomRead(ByVal src As Dictionary(Of String, ItemInformation), ByVal dest() As Dictionary(Of String, Integer), ByVal tc() As Dictionary(Of String, Integer))
    '出現順
    Dim rdmidx(7) As Integer
    ' Next free slot per connection for tc, alongside rdmidx for dest. Both start at 0 on every
    ' call, which is why MakeInformation clears the maps first.
    Dim tcidx(7) As Integer
    Dim rdrand() As String
    Dim rdmdev As System.Text.StringBuilder
    Dim ispt As Boolean
    Dim con As Integer
    Dim prc As PLC.VenderName

    'Device名OrderBy
    Dim newdic As New Dictionary(Of String, ItemInformation)
    Dim qry As New List(Of KeyValuePair(Of String, ItemInformation))(src)
    qry.Sort(AddressOf CompareKeyValuePair)
    For Each kvp As KeyValuePair(Of String, ItemInformation) In qry
      newdic.Add(kvp.Key, kvp.Value)
    Next

    'ramdomreadデバイス抽出
    For Each kvp As KeyValuePair(Of String, ItemInformation) In newdic
      With kvp
        'connection
        con = .Value.Connection
        For ln As Integer = 0 To .Value.Length - 1
          Dim devname As String
          ' Word ln of the item, from 0 up to Length - 1, so a four-word LFLOAT item yields four
          ' names.
          devname = PLCDev.RebuildDeviceComWord(kvp.Value.Device, ln)
          ispt = False
          prc = PLC.PLCVenderName(con)
          If prc = PLC.VenderName.MITSUBISHI Then
            ' Only on connections whose vendor matches the value tested above, names starting with
            ' these six prefixes (compared case-insensitively) go to tc instead of the random-read
            ' list. devname needs at least two characters here, or Substring throws.
            Select Case devname.Substring(0, 2).ToUpper
              Case "TS", _
                   "TC", _
                   "SS", _
                   "SC", _
                   "CS", _
                   "CC"
                ispt = True
            End Select
          End If

          If ispt = False Then
            If dest(con).ContainsKey(devname) = False Then
              '追加デバイス
              dest(con).Add(devname, rdmidx(con))
              rdmidx(con) += 1
            End If
          Else
            If tc(con).ContainsKey(devname) = False Then
              tc(con).Add(devname, tcidx(con))
              tcidx(con) += 1
            End If
          End If
        Next
      End With
    Next

    ' ランダムリードデバイス文字列にする
    For i As Integer = 0 To dest.Length - 1
      ' Execute indexes the read buffer by the numbers stored in dest, so the order of names in
      ' this string has to line up with those numbers. All eight _RdmDev entries are rewritten,
      ' and a connection with no words gets an empty array and an empty string.
      ReDim rdrand(dest(i).Count - 1)
      dest(i).Keys.CopyTo(rdrand, 0)
      rdmdev = New System.Text.StringBuilder
      For j As Integer = 0 To dest(i).Count - 1
        ' A line feed goes between names and none after the last, so three names give two
        ' separators.
        If j <> 0 Then rdmdev.Append(vbLf)
        rdmdev.Append(rdrand(j))
      Next
      _RdmDev(i) = rdmdev.ToString
    Next
  End Sub

  ''' <summary>
  ''' Orders the pairs by key with String.Compare's culture-sensitive comparison; the values play no
  ''' part.
  ''' </summary>
  Private Function CompareKeyValuePair(ByVal x As KeyValuePair(Of String, ItemInformation), ByVal y As KeyValuePair(Of String, ItemInformation)) As Integer
    Return String.Compare(x.Key, y.Key)
  End Function

#End Region

  ''' <summary>
  ''' True when connection cn has a random-read request string. In VB a Nothing string compares
  ''' equal to "", so both tests reject the same values. Names held only in _MTC do not count, so a
  ''' connection whose words all went there reports False.
  ''' </summary>
  Public Function HasDevice(ByVal cn As Integer) As Boolean
    If cn < 0 OrElse cn >= 8 Then Return False
    If _RdmDev(cn) <> Nothing AndAlso _RdmDev(cn) <> "" Then
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' Counts distinct single-word names across all connections, random-read and block-read together,
  ''' rather than items. An INT32 item counts 2, and a word shared by two items on one connection
  ''' counts once.
  ''' </summary>
  Public Function GetReadDeviceCount() As Integer
    Dim ct As Integer = 0
    For i As Integer = 0 To _Rdm.Length - 1
      ct += _Rdm(i).Count
    Next
    For i As Integer = 0 To _MTC.Length - 1
      ct += _MTC(i).Count
    Next
    Return ct
  End Function

  ''' <summary>
  ''' Refreshes the item values from the PLC. It returns True when any random read or block read on
  ''' any connection returned 0, and False when none did, including when no connection is open.
  ''' </summary>
  Public Function Execute() As Boolean
    ' Per-connection success flag. It stays False for a closed connection and for an open one with
    ' no random-read string.
    Dim fReadOK(7) As Boolean
    Dim con As Integer
    ' buff(ln) stays Nothing for connections that are closed or have no device string. It is
    ' only indexed when fReadOK(ln) is True.
    Dim buff(7)() As Short
    Dim adr As Integer
    ' One-word buffer that every block read in the second pass reuses.
    Dim rdbuf(0) As Short
    Dim sd As ItemInformation = Nothing
    Dim devs() As String
    Dim ret As Boolean = False

    For ln As Integer = 0 To _RdmDev.Length - 1
      If PLC.IsOpen(ln) Then
        If _RdmDev(ln) <> "" Then
          ' The buffer is sized to the slot count, so slot n of _Rdm lands in buff(ln)(n).
          ReDim buff(ln)(_Rdm(ln).Count - 1)
          ' A return of 0 marks success. The count passed has to equal the number of names in
          ' _RdmDev(ln); it does because both come from _Rdm(ln).
          If PLC.ReadDeviceRandom(_RdmDev(ln), _Rdm(ln).Count, buff(ln)) = 0 Then
            ret = True
            fReadOK(ln) = True
          Else
            fReadOK(ln) = False
          End If
        End If
      Else
        ' disconnectのときは、ErrWord設定はしない。
      End If
    Next

    ' Only connections whose random read returned 0 are copied. Items on a closed or failed
    ' connection keep the values from the last good read. con must be 0 to 7, or fReadOK and _Rdm
    ' throw.
    For Each kvp As KeyValuePair(Of String, ItemInformation) In _Info
      con = kvp.Value.Connection
      If fReadOK(con) Then
        '読み込みあり
        If _Rdm(con).ContainsKey(kvp.Value.Device) Then
          adr = _Rdm(con)(kvp.Value.Device)
          Select Case kvp.Value.Type
            Case ItemType.BIT
              kvp.Value.Value0 = buff(con)(adr)
              ' A BIT item ends up holding 0 or 1. With a mask of 8, a raw word of &H000C gives 1
              ' and &H0004 gives 0.
              If (buff(con)(adr) And kvp.Value.Mask) <> 0 Then
                kvp.Value.Value0 = 1
              Else
                kvp.Value.Value0 = 0
              End If

            Case ItemType.INT16, _
                 ItemType.UINT16
              ' The raw word is stored as it is; the UpdateInfo overloads decide whether to read
              ' it as signed or through DataConvert.S2U.
              kvp.Value.Value0 = buff(con)(adr)

            Case ItemType.INT32, _
                 ItemType.UINT32, _
                 ItemType.FLOAT
              ' Each further word is looked up by its own name: words shared with another item
              ' keep that item's index, so an item's words need not be consecutive in buff.
              kvp.Value.Value0 = buff(con)(adr)
              kvp.Value.Value1 = buff(con)(_Rdm(con)(PLCDev.RebuildDeviceComWord(kvp.Value.Device, 1)))

            Case ItemType.LFLOAT
              ' Four words, each looked up by name as in the two-word case; this is the only type
              ' that writes Value2 and Value3.
              kvp.Value.Value0 = buff(con)(adr)
              kvp.Value.Value1 = buff(con)(_Rdm(con)(PLCDev.RebuildDeviceComWord(kvp.Value.Device, 1)))
              kvp.Value.Value2 = buff(con)(_Rdm(con)(PLCDev.RebuildDeviceComWord(kvp.Value.Device, 2)))
              kvp.Value.Value3 = buff(con)(_Rdm(con)(PLCDev.RebuildDeviceComWord(kvp.Value.Device, 3)))

            Case ItemType.ASCII_HL, _
                 ItemType.ASCII_LH
              ' Copies Length words in order through the default indexer, one word per two
              ' characters; LH and HL items are copied the same way.
              For i As Integer = 0 To kvp.Value.Length - 1
                kvp.Value(i) = buff(con)(_Rdm(con)(PLCDev.RebuildDeviceComWord(kvp.Value.Device, i)))
              Next

            Case Else
              ' Logged and skipped, so the item keeps its previous values.
              Console.WriteLine("PLCRandomRead.Execute Error!")
              Console.WriteLine("  Connection = {0}", con)
              Console.WriteLine("  Type = {0}, ", kvp.Value.Type)
              Console.WriteLine("  Device(Value) = {0}, ", kvp.Value.Device)
              Console.WriteLine("  Device(Key) = {0}, ", kvp.Key)
          End Select
        End If
      End If
    Next

    ' Second pass: each name set aside in _MTC is read alone with a one-word block read, whether
    ' or not the random read on that connection succeeded.
    For ln As Integer = 0 To _MTC.Length - 1
      If PLC.IsOpen(ln) Then
        If _MTC(ln).Count > 0 Then
          ReDim devs(_MTC(ln).Count - 1)
          _MTC(ln).Keys.CopyTo(devs, 0)
          For i As Integer = 0 To _MTC(ln).Count - 1
            If PLC.ReadDeviceBlock(devs(i), 1, rdbuf) = 0 Then
              ret = True
              For bit As Integer = 0 To 15
                ' Bits 0 to 15 of the word are probed by rebuilding each bit's device name and
                ' looking for a BIT item keyed name@1. Only items whose key string matches the
                ' rebuilt name exactly are updated. sd is reused between probes.
                If _Info.TryGetValue(PLCDev.RebuildDevice(devs(i), bit) & "@1", sd) Then
                  ' Same mask rule as the first pass: the item's own Mask picks its bit out of the
                  ' word.
                  If (rdbuf(0) And sd.Mask) <> 0 Then
                    sd.Value0 = 1
                  Else
                    sd.Value0 = 0
                  End If
                End If
              Next
            End If
          Next
        End If
      End If
    Next

    Return ret
  End Function

  ''' <summary>
  ''' Looks up the item by device and word count, so size has to match how it was registered: a
  ''' two-word item is found with size 2, not 1. A missing key returns Nothing, which for Short is
  ''' 0, the same as a real zero reading.
  ''' </summary>
  Public Function GetData0(ByVal dev As String, ByVal size As Integer) As Short
    Dim dat As ItemInformation = Nothing
    If _Info.TryGetValue(dev & "@" & size.ToString, dat) Then
      Return dat.Value0
    Else
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' Second word of the item; 0 when the item is missing or has fewer than two words.
  ''' </summary>
  Public Function GetData1(ByVal dev As String, ByVal size As Integer) As Short
    Dim dat As ItemInformation = Nothing
    If _Info.TryGetValue(dev & "@" & size.ToString, dat) Then
      If dat.Length > 1 Then
        Return dat.Value1
      Else
        Return Nothing
      End If
    Else
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' Third word; 0 unless the item has at least three words, as four-word items and longer ASCII
  ''' items do.
  ''' </summary>
  Public Function GetData2(ByVal dev As String, ByVal size As Integer) As Short
    Dim dat As ItemInformation = Nothing
    If _Info.TryGetValue(dev & "@" & size.ToString, dat) Then
      If dat.Length > 2 Then
        Return dat.Value2
      Else
        Return Nothing
      End If
    Else
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' Fourth word, with the same fallback to 0.
  ''' </summary>
  Public Function GetData3(ByVal dev As String, ByVal size As Integer) As Short
    Dim dat As ItemInformation = Nothing
    If _Info.TryGetValue(dev & "@" & size.ToString, dat) Then
      If dat.Length > 3 Then
        Return dat.Value3
      Else
        Return Nothing
      End If
    Else
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' Word idx of the item found by device and size; 0 when the key is missing or idx is at or past
  ''' the item's Length.
  ''' </summary>
  Public Function GetData(ByVal dev As String, ByVal size As Integer, ByVal idx As Integer) As Short
    Dim dat As ItemInformation = Nothing
    If _Info.TryGetValue(dev & "@" & size.ToString, dat) Then
      If dat.Length > idx Then
        Return dat(idx)
      Else
        Return Nothing
      End If
    Else
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' Pushes the values from the last Execute into the controls under cntnr. It reads only from
  ''' _Info, so it must follow MakeInformation and Execute; sources that were never registered read
  ''' 0.
  ''' </summary>
  Public Sub UpdateInformation(ByVal cntnr As Windows.Forms.Control)
    UpdateDeviceInfoToControls(cntnr)
  End Sub

#Region "デバイス情報を展開"

  ''' <summary>
  ''' Visits the same control types and members as ExtractDeviceInfoFromControls, in the same
  ''' depth-first order, so each source reads back the item it registered.
  ''' </summary>
  Private Sub UpdateDeviceInfoToControls(ByVal cntnr As Windows.Forms.Control)
    Dim nl As NormalLabel
    Dim cb As CommandButton
    Dim dl As DataLabel
    Dim sl As StatusLabel
    Dim ml As MultiLabel
    Dim at As AsciiText
    Dim pb As PageButton
    Dim dc As DrawControl
    Dim ng As NormalGroup
    Dim np As NormalPanel
    For Each ctrl As Windows.Forms.Control In cntnr.Controls
      nl = TryCast(ctrl, NormalLabel)
      cb = TryCast(ctrl, CommandButton)
      dl = TryCast(ctrl, DataLabel)
      sl = TryCast(ctrl, StatusLabel)
      ml = TryCast(ctrl, MultiLabel)
      at = TryCast(ctrl, AsciiText)
      pb = TryCast(ctrl, PageButton)
      dc = TryCast(ctrl, DrawControl)
      ng = TryCast(ctrl, NormalGroup)
      np = TryCast(ctrl, NormalPanel)

      If nl IsNot Nothing Then
        Me.UpdateInfo(nl._ViewCondition)
      End If
      If cb IsNot Nothing Then
        Me.UpdateInfo(cb._StateCondition)
        Me.UpdateInfo(cb._ActCondition)
        Me.UpdateInfo(cb._ViewCondition)
      End If
      If dl IsNot Nothing Then
        Me.UpdateInfo(dl._Data)
        Me.UpdateInfo(dl._ActCondition)
        Me.UpdateInfo(dl._StateCondition)
        Me.UpdateInfo(dl._ViewCondition)
      End If
      If sl IsNot Nothing Then
        Me.UpdateInfo(sl._StateCondition)
        Me.UpdateInfo(sl._ViewCondition)
      End If
      If ml IsNot Nothing Then
        Me.UpdateInfo(ml._StateCondition)
        Me.UpdateInfo(ml._ViewCondition)
      End If
      If at IsNot Nothing Then
        Me.UpdateInfo(at._Data)
        Me.UpdateInfo(at._ActCondition)
        Me.UpdateInfo(at._ViewCondition)
      End If
      If pb IsNot Nothing Then
        Me.UpdateInfo(pb._ActCondition)
        Me.UpdateInfo(pb._ViewCondition)
      End If
      If dc IsNot Nothing Then
        Me.UpdateInfo(dc._ViewCondition)
        Me.UpdateInfo(dc._Data)
#Region "DrawControl_CheckDrawingData"
        ' _CheckDrawingData is read after the drawing data has been updated. A negative result
        ' repaints the whole control, a positive one calls _ReDrawData, and 0 leaves the control
        ' as it is.
        Dim RedrawData As Integer = dc._CheckDrawingData
        ' 描画データ更新後、再描画
        If RedrawData < 0 Then
          dc.Invalidate()
        Else
          If RedrawData > 0 Then dc._ReDrawData()
        End If
#End Region
      End If
      If ng IsNot Nothing Then
        Me.UpdateInfo(ng._ViewCondition)
      End If
      If np IsNot Nothing Then
        Me.UpdateInfo(np._ViewCondition)
      End If

      ' Children are updated after their parent's own sources, at any depth.
      If ctrl.Controls.Count > 0 Then
        Me.UpdateDeviceInfoToControls(ctrl)
      End If
    Next
  End Sub

  Private Sub UpdateInfo(ByVal data As ValueCompare)
    Select Case data.ValueType
      Case ValueCompare.DataType.BIT, _
           ValueCompare.DataType.INT16
        data.Value = Me.GetData0(data.Device, 1)

      Case ValueCompare.DataType.UINT16
        data.Value = DataConvert.S2U(Me.GetData0(data.Device, 1))

      Case ValueCompare.DataType.INT32, _
           ValueCompare.DataType.UINT32, _
           ValueCompare.DataType.FLT
        data.Value = DataConvert.Word2DoubleWord(Me.GetData0(data.Device, 2), Me.GetData1(data.Device, 2))
    End Select
  End Sub

  ''' <summary>
  ''' Same reads as the ValueCompare overload, for a Status source.
  ''' </summary>
  Private Sub UpdateInfo(ByVal data As Status)
    Select Case data.ValueType
      Case ValueCompare.DataType.BIT, _
           ValueCompare.DataType.INT16
        data.Value = Me.GetData0(data.Device, 1)

      Case ValueCompare.DataType.UINT16
        data.Value = DataConvert.S2U(Me.GetData0(data.Device, 1))

      Case ValueCompare.DataType.INT32, _
           ValueCompare.DataType.UINT32, _
           ValueCompare.DataType.FLT
        data.Value = DataConvert.Word2DoubleWord(Me.GetData0(data.Device, 2), Me.GetData1(data.Device, 2))
    End Select
  End Sub

  ''' <summary>
  ''' Fills every judge entry first and then calls CheckDeviceValue once, so the check sees all of
  ''' the new values.
  ''' </summary>
  Private Sub UpdateInfo(ByVal data As MultiStatus)
    For Each d As CompareInformation In data.JudgeInfo
      Select Case d.ValueType
        Case ValueCompare.DataType.BIT, _
             ValueCompare.DataType.INT16
          d.Value = Me.GetData0(d.Device, 1)

        Case ValueCompare.DataType.UINT16
          d.Value = DataConvert.S2U(Me.GetData0(d.Device, 1))

        Case ValueCompare.DataType.INT32, _
             ValueCompare.DataType.UINT32, _
             ValueCompare.DataType.FLT
          d.Value = DataConvert.Word2DoubleWord(Me.GetData0(d.Device, 2), Me.GetData1(d.Device, 2))
      End Select
    Next
    data.CheckDeviceValue()
  End Sub

  Private Sub UpdateInfo(ByVal data As DevData)
    Dim buff(3) As Short
    Select Case data.DataType
      Case DevData.DatType.Custom32, _
           DevData.DatType.INT32, _
           DevData.DatType.INT32CAL, _
           DevData.DatType.UINT32, _
           DevData.DatType.UINT32CAL, _
           DevData.DatType.BCD32, _
           DevData.DatType.HEX32, _
           DevData.DatType.FLT
        buff(0) = Me.GetData0(data.Device, 2)
        buff(1) = Me.GetData1(data.Device, 2)
      Case DevData.DatType.Custom64, _
           DevData.DatType.LFLT
        buff(0) = Me.GetData0(data.Device, 4)
        buff(1) = Me.GetData1(data.Device, 4)
        buff(2) = Me.GetData2(data.Device, 4)
        buff(3) = Me.GetData3(data.Device, 4)
      Case Else
        buff(0) = Me.GetData0(data.Device, 1)
    End Select
    data.SetToValue(buff, 0)
  End Sub

  ''' <summary>
  ''' Same as the MultiStatus overload: every entry first, then CheckDeviceValue.
  ''' </summary>
  Private Sub UpdateInfo(ByVal data As ColorStatus)
    For Each d As CompareColorInfo In data.JudgeInfo
      Select Case d.ValueType
        Case ValueCompare.DataType.BIT, _
             ValueCompare.DataType.INT16
          d.Value = Me.GetData0(d.Device, 1)

        Case ValueCompare.DataType.UINT16
          d.Value = DataConvert.S2U(Me.GetData0(d.Device, 1))

        Case ValueCompare.DataType.INT32, _
             ValueCompare.DataType.UINT32, _
             ValueCompare.DataType.FLT
          d.Value = DataConvert.Word2DoubleWord(Me.GetData0(d.Device, 2), Me.GetData1(d.Device, 2))
      End Select
    Next
    data.CheckDeviceValue()
  End Sub

  Private Sub UpdateInfo(ByVal data As AscData)
    Dim length As Integer
    Dim buff() As Short
    length = (data.MaxLength + 1) \ 2
    ReDim buff(0 To length - 1)
    For i As Integer = 0 To buff.Length - 1
      buff(i) = Me.GetData(data.Device, length, i)
    Next
    data.SetAsciiData(buff, 0)
  End Sub

  ''' <summary>
  ''' Mirrors the registration walk, with two differences: it reads the shape text whatever its
  ''' TextType, and it reads all four robot work pairs whatever the arm layout. Anything that was
  ''' not registered comes back as 0.
  ''' </summary>
  Private Sub UpdateInfo(ByVal data As DrawInformation)
    For Each di As IDrawItem In data.Items
      Dim ShapeDt As ShapeData = TryCast(di, ShapeData)
      Dim RobotInf As RobotData = TryCast(di, RobotData)
      If ShapeDt IsNot Nothing Then
        Me.UpdateInfo(ShapeDt.ViewCondition)
        ' The text value gets the same signed, unsigned or two-word reading that registration
        ' chose for its type; text of any other type is left unchanged.
        Select Case ShapeDt.Text.DataType
          Case DrawTextData.DatType.INT16
            ShapeDt.Text.Value = Me.GetData0(ShapeDt.Text.Device, 1)

          Case DrawTextData.DatType.UINT16, DrawTextData.DatType.UINT16LB, DrawTextData.DatType.UINT16HB, DrawTextData.DatType.BCD16, DrawTextData.DatType.HEX16, _
               DrawTextData.DatType.ASC2LH, DrawTextData.DatType.ASC2HL
            ShapeDt.Text.Value = DataConvert.S2U(Me.GetData0(ShapeDt.Text.Device, 1))

          Case DrawTextData.DatType.ASC4LH, DrawTextData.DatType.ASC4HL
            ShapeDt.Text.Value = DataConvert.Word2DoubleWord(Me.GetData0(ShapeDt.Text.Device, 2), Me.GetData1(ShapeDt.Text.Device, 2))
        End Select
        Me.UpdateInfo(ShapeDt.JudgeInfo)
      End If

      If RobotInf IsNot Nothing Then
        Me.UpdateInfo(RobotInf.ViewCondition)

        ' Positions are filled without a Use check, so an unused position reads 0 unless its key
        ' was registered by another source.
        For Each d As RobotPosition In RobotInf.PositionInfo
          Select Case d.ValueType
            Case ValueCompare.DataType.BIT, _
                 ValueCompare.DataType.INT16
              d.Value = Me.GetData0(d.Device, 1)

            Case ValueCompare.DataType.UINT16
              d.Value = DataConvert.S2U(Me.GetData0(d.Device, 1))

            Case ValueCompare.DataType.INT32, _
                 ValueCompare.DataType.UINT32, _
                 ValueCompare.DataType.FLT
              d.Value = DataConvert.Word2DoubleWord(Me.GetData0(d.Device, 2), Me.GetData1(d.Device, 2))
          End Select
        Next

        ' All four pairs are read for every robot type, whereas registration skips the pairs its
        ' layout does not use; those pairs read 0 unless another source registered the same keys.
        Me.UpdateInfo(RobotInf.IsWork11)
        Me.UpdateInfo(RobotInf.InfoWork11)
        Me.UpdateInfo(RobotInf.IsWork12)
        Me.UpdateInfo(RobotInf.InfoWork12)
        Me.UpdateInfo(RobotInf.IsWork21)
        Me.UpdateInfo(RobotInf.InfoWork21)
        Me.UpdateInfo(RobotInf.IsWork22)
        Me.UpdateInfo(RobotInf.InfoWork22)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Fills each entry's comparison value and then its text value, with the same type rules as the
  ''' shape text in the DrawInformation overload.
  ''' </summary>
  Private Sub UpdateInfo(ByVal data As List(Of CompareDrawInfo))
    For Each d As CompareDrawInfo In data
      Select Case d.ValueType
        Case ValueCompare.DataType.BIT, _
             ValueCompare.DataType.INT16
          d.Value = Me.GetData0(d.Device, 1)

        Case ValueCompare.DataType.UINT16
          d.Value = DataConvert.S2U(Me.GetData0(d.Device, 1))

        Case ValueCompare.DataType.INT32, _
             ValueCompare.DataType.UINT32, _
             ValueCompare.DataType.FLT
          d.Value = DataConvert.Word2DoubleWord(Me.GetData0(d.Device, 2), Me.GetData1(d.Device, 2))
      End Select

      ' Runs even for Fixed text, whose key was never registered, so such text reads 0 unless
      ' another source registered the same key.
      Select Case d.Text.DataType
        Case DrawTextData.DatType.INT16
          d.Text.Value = Me.GetData0(d.Text.Device, 1)

        Case DrawTextData.DatType.UINT16, DrawTextData.DatType.UINT16LB, DrawTextData.DatType.UINT16HB, DrawTextData.DatType.BCD16, DrawTextData.DatType.HEX16, _
           DrawTextData.DatType.ASC2LH, DrawTextData.DatType.ASC2HL
          d.Text.Value = DataConvert.S2U(Me.GetData0(d.Text.Device, 1))

        Case DrawTextData.DatType.ASC4LH, DrawTextData.DatType.ASC4HL
          d.Text.Value = DataConvert.Word2DoubleWord(Me.GetData0(d.Text.Device, 2), Me.GetData1(d.Text.Device, 2))
      End Select
    Next
  End Sub

#End Region

End Class
