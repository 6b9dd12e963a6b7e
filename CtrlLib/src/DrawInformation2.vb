' Holds a list of draw items and offers deep copying, combined device queries and two-way
' conversion to the DrawInformation type. GetDeviceName and GetDeviceSize walk the list and
' combine each item's answer. Clone and CoptyTo rebuild the list from per-item clones, and Convert
' and Convert2 map each item to its counterpart type. Only ShapeData2 and RobotData2 elements
' (ShapeData and RobotData going the other way) pass through the copy and conversion paths. The
' designer finds ShouldSerializeItems and ResetItems by their names.
Imports Microsoft.VisualBasic
Imports System
Imports System.Text
Imports System.Drawing
Imports System.Collections.Generic

<Serializable()> _
<System.ComponentModel.DefaultProperty("Items")> _
Public Class DrawInformation2
    Implements ICloneable

    ''' <summary>
    ''' Backing list for Items; the setter can replace it with Nothing, which GetDeviceName,
    ''' GetDeviceSize and ShouldSerializeItems check for.
    ''' </summary>
    Private _Info As New List(Of IDrawItem2)
#Region "Property"
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    <System.ComponentModel.Editor(GetType(CompareInformationEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Category("描画設定"), System.ComponentModel.Description("描画情報データです。")> _
    Public Property Items() As List(Of IDrawItem2)
        Get
            Return _Info
        End Get
        Set(ByVal Value As List(Of IDrawItem2))
            _Info = Value
        End Set
    End Property

#End Region

#Region "Method"

    ''' <summary>
    ''' Puts a line feed between entries, with none at the end: items returning "A", "B" and "C"
    ''' give "A", LF, "B", LF, "C". An empty or Nothing list gives an empty string. The loop casts
    ''' each element to IDrawItem.
    ''' </summary>
    Public Function GetDeviceName(ByVal fOnlyUse As Boolean) As String
        Dim strName As New StringBuilder(512)
        Dim fFirst As Boolean = True
        If (_Info IsNot Nothing) Then
            For Each item As IDrawItem In _Info
                If (fFirst) Then
                    fFirst = False
                    strName.Append(item.GetDeviceName(fOnlyUse))
                Else
                    strName.Append(ControlChars.Lf & item.GetDeviceName(fOnlyUse))
                End If
            Next
        End If
        Return strName.ToString()
    End Function

    ''' <summary>
    ''' Sums each item's device size; an empty or Nothing list yields 0.
    ''' </summary>
    Public Function GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer
        Dim iSize As Integer = 0
        If (_Info IsNot Nothing) Then
            For Each item As IDrawItem In _Info
                iSize += item.GetDeviceSize(fOnlyUse)
            Next
        End If
        Return iSize
    End Function

    ''' <summary>
    ''' Builds a new instance whose list holds clones of the ShapeData2 and RobotData2 elements in
    ''' their original order; elements of any other type are not copied.
    ''' </summary>
    Public Function [Clone]() As Object Implements System.ICloneable.Clone
        Dim ret As New DrawInformation2()
        Dim s As ShapeData2
        Dim r As RobotData2
        'Cloneでは同じ構成で作り直す
        With ret
            For i As Integer = 0 To _Info.Count - 1
                s = TryCast(_Info(i), ShapeData2)
                r = TryCast(_Info(i), RobotData2)
                If (s IsNot Nothing) Then
                    ._Info.Add(DirectCast(s.Clone(), ShapeData2))
                End If
                If (r IsNot Nothing) Then
                    ._Info.Add(DirectCast(r.Clone(), RobotData2))
                End If
            Next
        End With

        Return ret
    End Function

    ''' <summary>
    ''' Clears dest's own list and refills it with clones, so dest keeps its list object but shares
    ''' no items with this instance.
    ''' </summary>
    Public Sub CoptyTo(ByVal dest As DrawInformation2)
        With dest
            Dim s As ShapeData2
            Dim r As RobotData2
            'Cloneでは同じ構成で作り直す
            ._Info.Clear()
            For i As Integer = 0 To _Info.Count - 1
                s = TryCast(_Info(i), ShapeData2)
                r = TryCast(_Info(i), RobotData2)
                If (s IsNot Nothing) Then
                    ._Info.Add(DirectCast(s.Clone, ShapeData2))
                End If
                If (r IsNot Nothing) Then
                    ._Info.Add(DirectCast(r.Clone, RobotData2))
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Each ShapeData2 or RobotData2 becomes its counterpart through its own Convert; other element
    ''' types are skipped.
    ''' </summary>
    Public Function Convert() As DrawInformation
        Dim ret As New DrawInformation()
        Dim s As ShapeData2
        Dim r As RobotData2
        'Cloneでは同じ構成で作り直す
        With ret
            For Each d As IDrawItem2 In _Info
                s = TryCast(d, ShapeData2)
                r = TryCast(d, RobotData2)
                If (s IsNot Nothing) Then
                    .Items.Add(s.Convert())
                End If
                If (r IsNot Nothing) Then
                    .Items.Add(r.Convert())
                End If
            Next
        End With

        Return ret
    End Function
    Public Shared Function Convert2(ByVal src As DrawInformation) As DrawInformation2
        Dim ret As New DrawInformation2()
        Dim s As ShapeData
        Dim r As RobotData
        'Cloneでは同じ構成で作り直す
        With src
            For Each d As IDrawItem In .Items
                s = TryCast(d, ShapeData)
                r = TryCast(d, RobotData)
                If (s IsNot Nothing) Then
                    ret.Items.Add(ShapeData2.Convert2(s))
                End If
                If (r IsNot Nothing) Then
                    ret.Items.Add(RobotData2.Convert2(r))
                End If
            Next
        End With

        Return ret
    End Function
#End Region

#Region "Private"

    ''' <summary>
    ''' Returns False only for an existing empty list, so the designer omits an empty collection but
    ''' still emits when the list is Nothing.
    ''' </summary>
    Private Function ShouldSerializeItems() As Boolean
        Return If(_Info IsNot Nothing AndAlso _Info.Count = 0, False, True)
    End Function

    Private Sub ResetItems()
        _Info = New List(Of IDrawItem2)
    End Sub
#End Region

End Class
