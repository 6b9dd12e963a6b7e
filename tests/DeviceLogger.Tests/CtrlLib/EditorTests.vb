Imports System.Linq
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>Property-grid editors, serializable copies, designers.</summary>
Public Class EditorTests
  ''' <summary>The property grid's side of an editor call: context, provider and dialog service.</summary>
  Private Class GridHost
    Implements ITypeDescriptorContext, IWindowsFormsEditorService
    ''' <summary>
    ''' Stands in for the property grid: the owner and the descriptor of the edited property form
    ''' the context, and the host also serves as the editor service.
    ''' </summary>
    Private ReadOnly _Owner As Object, _Prop As PropertyDescriptor
    Public Sub New(ByVal owner As Object, ByVal prop As String)
      _Owner = owner : _Prop = TypeDescriptor.GetProperties(owner)(prop)
    End Sub
    Public ReadOnly Property Container As IContainer Implements ITypeDescriptorContext.Container
    Public ReadOnly Property Instance As Object Implements ITypeDescriptorContext.Instance
      Get
        Return _Owner
      End Get
    End Property
    Public ReadOnly Property PropertyDescriptor As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor
      Get
        Return _Prop
      End Get
    End Property
    Public Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
    End Sub
    Public Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
      Return True
    End Function
    Public Function GetService(ByVal t As Type) As Object Implements IServiceProvider.GetService
      ' Only the editor service is offered, and it is this host, so an editor's modal dialog goes
      ' through ShowDialog below.
      Return If(t Is GetType(IWindowsFormsEditorService), Me, Nothing)
    End Function
    Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
    End Sub
    Public Sub DropDownControl(ByVal c As Control) Implements IWindowsFormsEditorService.DropDownControl
    End Sub
    Public Function ShowDialog(ByVal f As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
      ' Shows the form modally, so Ui.OnDialogs can drive it while EditValue waits.
      Return f.ShowDialog()
    End Function
  End Class

  ''' <summary>A host object with the properties that ShapeDataEditor and RobotDataEditor edit.</summary>
  Public Class Holder
    Public Property Shape As ShapeData
    Public Property Robot As RobotData
  End Class

  ''' <summary>
  ''' Runs an editor as the grid would and returns its result; shown receives the type name of the
  ''' first dialog that opened.
  ''' </summary>
  Private Shared Function Edit(ByVal ed As UITypeEditor, ByVal owner As Object, ByVal prop As String, ByVal value As Object, ByRef shown As String, ParamArray acts() As Action(Of Form)) As Object
    Dim host As New GridHost(owner, prop), res As Object = Nothing, name As String = Nothing
    ' Every editor here must be modal, which is what lets its dialog be driven.
    Assert.Equal(UITypeEditorEditStyle.Modal, ed.GetEditStyle(host))
    ' With no actions given, the dialog is just confirmed with OK.
    If acts.Length = 0 Then acts = {Sub(f) H.Press(f, "btnOK")}
    Dim first As Action(Of Form) = acts(0)
    ' Wraps the first action to record the first dialog's type name before running it.
    acts(0) = Sub(f)
                name = f.GetType().Name
                first(f)
              End Sub
    Assert.Equal(0, Ui.OnDialogs(Sub() res = ed.EditValue(host, host, value), acts))
    shown = name
    Return res
  End Function

  ''' <summary>
  ''' Builds one filled-in settings object for each editor and copy type, with nested rules, so
  ''' comparisons cover lists as well as simple properties.
  ''' </summary>
  Private Shared Function Sample() As Dictionary(Of String, Object)
    Dim st As New Status With {.Device = "D00006", .Text = "norm", .Use = True}
    st.JudgeInfo.AddRange({New MatchInformation With {.Value = 1, .Text = "run", .BackColor = Color.Red}, New MatchInformation With {.Value = 2, .Text = "stop"}})
    Dim cs As New ColorStatus()
    cs.JudgeInfo.Add(New CompareColorInfo With {.Device = "D00007", .JudgeValue = 4, .JudgeType = ValueCompare.Matching.Above, .BackColor = Color.Red})
    Dim ms As New MultiStatus With {.Text = "n"}
    ms.JudgeInfo.Add(New CompareInformation With {.Use = True, .Device = "D00008", .JudgeValue = 2, .Text = "x", .BackColor = Color.Red})
    Dim cmd As New Command With {.UseDialog = True, .Message = "go?"}
    cmd.Command1.Add(New CmdAct With {.Action = CmdAct.ActType.BitSet, .Device = "M00001"})
    cmd.Command2.Add(New CmdAct With {.Action = CmdAct.ActType.DataINT16, .Device = "D00009", .Value = 7})
    Dim shape As New ShapeData With {.X = 30, .Width = 40, .Type = ShapeData.ShapeType.Ellipse}
    shape.JudgeInfo.Add(New CompareDrawInfo With {.Device = "D00020", .JudgeValue = 3, .BackColor = Color.Red})
    shape.JudgeInfo(0).Text.Text = "hot"
    shape.Text.TextType = DrawTextData.TxtType.FixDev : shape.Text.Text = "T=" : shape.Text.Device = "D00021"
    Dim robot As New RobotData With {.Type = RobotData.RobotType.DoubleArm, .T = 45}
    robot.PositionInfo.Add(New RobotPosition With {.Device = "D00022", .JudgeValue = 1, .T = 90, .R1 = 0.5F})
    Dim di As New DrawInformation()
    di.Items.AddRange({shape, robot})
    Return New Dictionary(Of String, Object) From {
      {"vc", New ValueCompare With {.Use = True, .Device = "D00005", .JudgeValue = 3, .JudgeType = ValueCompare.Matching.MoreThan, .ValueType = ValueCompare.DataType.UINT16}},
      {"st", st}, {"cs", cs}, {"ms", ms}, {"cmd", cmd}, {"shape", shape}, {"robot", robot}, {"di", di},
      {"dd", New DevData With {.Device = "D00010", .DataType = DevData.DatType.INT32, .IsSettable = True, .Maximum = 500}},
      {"ad", New AscData With {.Device = "D00011", .MaxLength = 6, .LoToHi = True}}}
  End Function

  <Fact>
  Public Sub each_editor_opens_its_dialog_and_returns_the_object_on_OK()
    Dim s As Dictionary(Of String, Object) = Sample()
    ' The casts give names to nested objects so their lists can be edited as separate cases.
    Dim st As Status = DirectCast(s("st"), Status), cmd As Command = DirectCast(s("cmd"), Command)
    Dim shape As ShapeData = DirectCast(s("shape"), ShapeData), robot As RobotData = DirectCast(s("robot"), RobotData)
    Dim cs As ColorStatus = DirectCast(s("cs"), ColorStatus), ms As MultiStatus = DirectCast(s("ms"), MultiStatus)
    ' Each case holds the editor's kind, the owner object, the property name and the value to
    ' edit; nested lists are edited from their parent object.
    Dim cases()() As Object = {
      New Object() {"ValueCompare", New DataLabel(), "_ActCondition", s("vc")}, New Object() {"Status", New StatusLabel(), "_StateCondition", st},
      New Object() {"MatchInformation", st, "JudgeInfo", st.JudgeInfo}, New Object() {"ColorStatus", New DataLabel(), "_StateCondition", cs},
      New Object() {"CompareColorInfo", cs, "JudgeInfo", cs.JudgeInfo}, New Object() {"MultiStatus", New MultiLabel(), "_StateCondition", ms},
      New Object() {"CompareInformation", ms, "JudgeInfo", ms.JudgeInfo}, New Object() {"Command", New CommandButton(), "_Command", cmd},
      New Object() {"CmdAct", cmd, "Command2", cmd.Command2}, New Object() {"DrawInformation", New DrawControl(), "_Data", s("di")},
      New Object() {"ShapeData", New Holder(), "Shape", shape}, New Object() {"CompareDrawInfo", shape, "JudgeInfo", shape.JudgeInfo},
      New Object() {"DrawTextData", shape, "Text", shape.Text}, New Object() {"RobotData", New Holder(), "Robot", robot},
      New Object() {"RobotPosition", robot, "PositionInfo", robot.PositionInfo}, New Object() {"DevData", New DataLabel(), "_Data", s("dd")},
      New Object() {"Ascii", New AsciiText(), "_Data", s("ad")}, New Object() {"Device", s("vc"), "Device", "D00012"}}
    For Each c As Object() In cases
      ' Each editor is found by name as CtrlLib.<kind>Editor, and its dialog must be
      ' frm<kind>Dialog.
      Dim ed As UITypeEditor = DirectCast(Activator.CreateInstance(GetType(PLC).Assembly.GetType("CtrlLib." & CStr(c(0)) & "Editor")), UITypeEditor)
      ' The dump is taken before editing so the returned object can be checked to carry the same
      ' settings after OK.
      Dim before As String = H.Dump(c(3)), shown As String = Nothing
      Dim res As Object = Edit(ed, c(1), CStr(c(2)), c(3), shown)
      Assert.Equal("frm" & CStr(c(0)) & "Dialog", shown)
      Assert.Equal(before, H.Dump(res))
    Next

    ' Asked to allow a missing device, each control hands that on to its rules, so an unapplied
    ' rule with an unknown device is applied (it is stored empty) without a message, and the next
    ' check passes.
    For Each c As Object() In {New Object() {New ShapeDataControl(), shape}, New Object() {New ColorStatusControl(), cs}, New Object() {New RobotDataControl(), robot}}
      ' Each control is loaded with the sample object through its AllData property.
      Dim ctl As Control = DirectCast(c(0), Control), ok As New List(Of Boolean)
      Using f As Form = H.Show(ctl)
        CallByName(ctl, "AllData", CallType.Let, c(1))
        ' The device text box sits inside the nested ucInfo control, and ZZ9 is not a device.
        Ui.Find(Of TextBox)(Ui.Find(Of Control)(ctl, "ucInfo"), "txtDevice").Text = "ZZ9"
        Assert.Equal(0, Ui.OnDialogs(Sub()
                                       ' No dialog handlers are given, so any message box here
                                       ' would fail the assert.
                                       ok.Add(CBool(CallByName(ctl, "IsInputOK", CallType.Method, True)))
                                       ok.Add(CBool(CallByName(ctl, "IsInputOK", CallType.Method, True)))
                                     End Sub))
        Assert.Equal({False, True}, ok)
        Assert.Contains("{Use=True,Device=,", H.Dump(CallByName(ctl, "AllData", CallType.Get)))
      End Using
    Next
  End Sub

  <Fact>
  Public Sub DrawInformation_editor_moves_all_items_in_the_moving_dialog()
    Dim di As DrawInformation = DirectCast(Sample()("di"), DrawInformation)
    Dim shown As String = Nothing
    ' The first handler opens the moving dialog and then confirms the editor; the second moves all
    ' items by 5 right and down, then closes.
    Dim res As DrawInformation = DirectCast(Edit(New DrawInformationEditor(), New DrawControl(), "_Data", di, shown,
      Sub(f)
            H.Press(f, "btnMove", "btnOK")
          End Sub,
      Sub(f)
        Ui.Find(Of CheckBox)(f, "chkAll").Checked = True
        Ui.Find(Of NumericUpDown)(f, "numInc").Value = 5
        H.Press(f, "btnRight", "btnDown")
        f.Close()
      End Sub), DrawInformation)
    ' The shape's X of 30 becomes 35 after one step of 5 to the right.
    Assert.Equal("35,15;205,205", String.Join(";", res.Items.Select(Function(i) i.X & "," & i.Y)))
  End Sub

  <Fact>
  Public Sub serializable_copies_convert_both_ways_and_survive_BinaryFormatter()
    Dim s As Dictionary(Of String, Object) = Sample()
    Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
    For Each key As String In {"cmd", "st", "cs", "ms", "di"}
      ' Each type has a serializable twin named with a trailing 2; the twin's shared Convert2
      ' builds it from the original and its Convert turns it back.
      Dim v1 As Object = s(key), t2 As Type = v1.GetType().Assembly.GetType(v1.GetType().FullName & "2")
      Using mem As New IO.MemoryStream()
        ' The round trip through BinaryFormatter must give back a dump equal to the original.
        bf.Serialize(mem, t2.GetMethod("Convert2").Invoke(Nothing, {v1}))
        mem.Position = 0
        Assert.Equal(H.Dump(v1), H.Dump(t2.GetMethod("Convert").Invoke(bf.Deserialize(mem), Nothing)))
      End Using
    Next
  End Sub

  <Fact>
  Public Sub design_host_designers_hide_the_properties_the_controls_drive()
    ' Each entry is a control type followed by the properties its designer must hide in the design
    ' host.
    Dim cases() As String = {"DataLabel BackColor BorderStyle ForeColor TextAlign", "StatusLabel BackColor ForeColor Text TextAlign",
      "MultiLabel BackColor BorderStyle ForeColor", "NormalLabel", "PageButton Cursor", "CommandButton BackColor Cursor ForeColor Text",
      "AsciiText Cursor ReadOnly", "ItemLabel BorderStyle Text", "ColorButton BackColor ForeColor Text", "UnselectButton _IsSelectable",
      "UnselectCheck _IsSelectable Appearance", "UnselectCheckButton _IsSelectable BackColor", "UnselectRadio _IsSelectable Appearance",
      "UnselectRadioButton _IsSelectable ForeColor"}
    ' A design surface over a Form supplies a real designer host, so the controls get their own
    ' designers.
    Using ds As New Design.DesignSurface(GetType(Form))
      Dim host As Design.IDesignerHost = DirectCast(ds.GetService(GetType(Design.IDesignerHost)), Design.IDesignerHost)
      For Each c As String In cases
        Dim names() As String = c.Split(" "c), t As Type = GetType(PLC).Assembly.GetType("CtrlLib." & names(0))
        ' Creating through the host attaches the designer that filters the properties.
        Dim comp As IComponent = host.CreateComponent(t)
        ' The designer must be a type nested in the control's class.
        Assert.Same(t, host.GetDesigner(comp).GetType().DeclaringType)
        Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(comp)
        ' Location is still present, showing the properties come filtered through the designer
        ' rather than missing.
        Assert.NotNull(props("Location"))
        For Each name As String In names.Skip(1)
          Assert.True(props(name) Is Nothing, c & ": " & name)
        Next
      Next
    End Using
  End Sub
End Class
