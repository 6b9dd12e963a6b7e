' Holds two ordered lists of CmdAct2 actions, Command1 and Command2, whose designer descriptions
' tie them to mouse down and mouse up, plus a flag and message for a confirmation dialog. Clone
' and CoptyTo deep-copy both lists by cloning each action, and Convert and Convert2 translate to
' and from Command, converting each action through CmdAct2 while keeping list order. The
' ShouldSerialize and Reset methods follow the component-model naming rule the designer uses to
' decide whether each list is persisted and how to clear it.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Collections.Generic
Imports System.Drawing.Design


<Serializable()> _
Public Class Command2
    Implements ICloneable

    ' フィールド
    Private _Cmd As New List(Of CmdAct2)()
    Private _Cmd2 As New List(Of CmdAct2)()
    ''' <summary>
    ''' The dialog flag and message are only stored, copied and converted here; no dialog is shown
    ''' by this class.
    ''' </summary>
    Private _fUseDialog As Boolean = False
    Private _DialogMsg As String = ""

    ' プロパティ
    <Description("MouseDown時のコマンド動作を示します。"), _
        Category("コマンド動作"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
        Editor(GetType(CmdActEditor), GetType(UITypeEditor))> _
    Public Property Command1() As List(Of CmdAct2)
        Get
            Return _Cmd
        End Get
        Set(ByVal Value As List(Of CmdAct2))
            _Cmd = Value
        End Set
    End Property

    <Description("MouseUp時のコマンド動作を示します。"), _
        Category("コマンド動作"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
        Editor(GetType(CmdActEditor), GetType(UITypeEditor))> _
    Public Property Command2() As List(Of CmdAct2)
        Get
            Return _Cmd2
        End Get
        Set(ByVal Value As List(Of CmdAct2))
            _Cmd2 = Value
        End Set
    End Property

    <DefaultValue(False), _
        Category("コマンド動作"), _
        Description("コントロールの操作時にダイアログメッセージで確認をします。")> _
    Public Property UseDialog() As Boolean
        Get
            Return _fUseDialog
        End Get
        Set(ByVal Value As Boolean)
            _fUseDialog = Value
        End Set
    End Property

    <DefaultValue(""), _
        Category("コマンド動作"), _
        Description("コントロールの操作時にダイアログを使用する場合のメッセージを指定します。")> _
    Public Property Message() As String
        Get
            Return _DialogMsg
        End Get
        Set(ByVal Value As String)
            _DialogMsg = Value
        End Set
    End Property

    ' IClonable インターフェイスの実装
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Clones every action so the new object shares no list or CmdAct2 instance with this one;
        ' both source lists must not be Nothing.
        Dim obj As New Command2()

        With obj
            Dim i As Integer
            For i = 0 To Me._Cmd.Count - 1
                ._Cmd.Add(CType(Me._Cmd(i).Clone(), CmdAct2))
            Next
            For i = 0 To Me._Cmd2.Count - 1
                ._Cmd2.Add(CType(Me._Cmd2(i).Clone(), CmdAct2))
            Next
            ._fUseDialog = Me._fUseDialog
            ._DialogMsg = Me._DialogMsg
        End With

        Return obj
    End Function

    ' 内容のコピー
    Public Sub CoptyTo(ByVal dest As Command2)
        With dest
            ' Destination lists are cleared and refilled in place when present, so references
            ' already held to dest.Command1 or dest.Command2 stay valid and see the copied
            ' actions; a Nothing list is replaced by a new one.
            If ._Cmd Is Nothing Then
                ._Cmd = New List(Of CmdAct2)()
            Else
                ._Cmd.Clear()
            End If
            Dim i As Integer
            For i = 0 To Me._Cmd.Count - 1
                ._Cmd.Add(CType(Me._Cmd(i).Clone(), CmdAct2))
            Next
            If ._Cmd2 Is Nothing Then
                ._Cmd2 = New List(Of CmdAct2)()
            Else
                ._Cmd2.Clear()
            End If
            For i = 0 To Me._Cmd2.Count - 1
                ._Cmd2.Add(CType(Me._Cmd2(i).Clone(), CmdAct2))
            Next
            ._fUseDialog = Me._fUseDialog
            ._DialogMsg = Me._DialogMsg
        End With
    End Sub

    ''' <summary>
    ''' Summarizes the counts and the dialog flag, e.g. two down actions, none up and UseDialog True
    ''' give "Cmd1(2), Cmd2(0), Dialog Use"; the message text is not shown.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder(512)

        sb.Append("Cmd1(" & _Cmd.Count.ToString() & "), ")
        sb.Append("Cmd2(" & _Cmd2.Count.ToString() & "), ")
        If _fUseDialog Then
            sb.Append("Dialog Use")
        Else
            sb.Append("Dialog NotUse")
        End If

        Return sb.ToString()
    End Function


    ' Serialize 専用
    Public Function Convert() As Command
        ' Each action is converted through CmdAct2.Convert and appended in order to the lists the
        ' new Command already holds.
        Dim obj As New Command()

        With obj
            For Each item As CmdAct2 In _Cmd
                .Command1.Add(item.Convert)
            Next

            For Each item As CmdAct2 In _Cmd2
                .Command2.Add(item.Convert)
            Next

            .UseDialog = Me._fUseDialog
            .Message = Me._DialogMsg
        End With

        Return obj
    End Function


    ' Serialize 専用
    Public Shared Function Convert2(ByVal src As Command) As Command2
        Dim obj As New Command2()

        With src
            For Each item As CmdAct In src.Command1
                obj._Cmd.Add(CmdAct2.Convert2(item))
            Next

            For Each item As CmdAct In src.Command2
                obj._Cmd2.Add(CmdAct2.Convert2(item))
            Next

            obj._fUseDialog = .UseDialog
            obj._DialogMsg = .Message
        End With

        Return obj
    End Function


    '//////////////////////////////////////////////////////////////
    '   Command.Command1 ShouldSerializeCommand1
    '//////////////////////////////////////////////////////////////
    Private Function ShouldSerializeCommand1() As Boolean

        ' Returns False only for a non-Nothing empty list; a Nothing list still reports True.
        If (Not Me._Cmd Is Nothing) AndAlso (Me._Cmd.Count = 0) Then
            Return False
        End If

        Return True
    End Function


    '//////////////////////////////////////////////////////////////
    '   Command.Command1 ResetCommand1
    '//////////////////////////////////////////////////////////////
    Private Sub ResetCommand1()
        ' Restores the default as a new empty list, which makes ShouldSerializeCommand1 return
        ' False.
        Me._Cmd = New List(Of CmdAct2)
    End Sub


    '//////////////////////////////////////////////////////////////
    '   Command.Command2 ShouldSerializeCommand2
    '//////////////////////////////////////////////////////////////
    Private Function ShouldSerializeCommand2() As Boolean

        ' Same rule as for Command1, applied to the second list.
        If (Not Me._Cmd2 Is Nothing) AndAlso (Me._Cmd2.Count = 0) Then
            Return False
        End If

        Return True
    End Function


    '//////////////////////////////////////////////////////////////
    '   Command.Command2 ResetCommand2
    '//////////////////////////////////////////////////////////////
    Private Sub ResetCommand2()
        ' Resets the second list to a new empty list.
        Me._Cmd2 = New List(Of CmdAct2)
    End Sub

End Class
