''' <summary>Small helpers for the CtrlLib tests.</summary>
Public Module H
  Public ReadOnly LeftClick As New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)

  ''' <summary>Clicks buttons in turn as the mouse does; UnselectButton refuses PerformClick.</summary>
  Public Sub Press(ByVal parent As Control, ByVal ParamArray names() As String)
    For Each name As String In names
      Ui.Click(parent, name)
    Next
  End Sub

  ''' <summary>Clicks a control with the left button (OnMouseClick, then OnClick).</summary>
  Public Sub Click(ByVal c As Control)
    Ui.CallPrivate(c, "OnMouseClick", LeftClick)
    Ui.CallPrivate(c, "OnClick", EventArgs.Empty)
  End Sub

  ''' <summary>Types a value into frmInputValue and confirms it.</summary>
  Public Function EnterValue(ByVal text As String) As Action(Of Form)
    Return Sub(f)
         Ui.Find(Of TextBox)(f, "txtNewData").Text = text
         Press(f, "btnOK")
       End Sub
  End Function

  ''' <summary>The PLC stand-in with line 0 open.</summary>
  Public Function Sim() As Mcsim
    Dim s As New Mcsim()
    Assert.Equal(0, PLC.Open(0))
    Return s
  End Function

  ''' <summary>A shown form holding the controls.</summary>
  Public Function Show(ByVal ParamArray cs() As Control) As Form
    Dim f As New Form()
    f.Controls.AddRange(cs)
    f.Show()
    Return f
  End Function

  ''' <summary>Writes words to the PLC, then reads the form's controls once.</summary>
  Public Sub Poll(ByVal f As Control, ByVal dev As String, ByVal ParamArray words() As Short)
    Mcsim.Write(dev, words)
    Refresh(f)
  End Sub

  ''' <summary>Reads the controls of a form once from the PLC.</summary>
  Public Sub Refresh(ByVal f As Control)
    Dim rr As New PLCRandomRead()
    rr.MakeInformation(f)
    Assert.True(rr.Execute())
    rr.UpdateInformation(f)
  End Sub

  ''' <summary>The settings of an object as text: simple properties, nested objects and lists.</summary>
  Public Function Dump(ByVal o As Object, Optional ByVal depth As Integer = 0) As String
    If o Is Nothing Then Return "-"
    Dim t As Type = o.GetType()
    If TypeOf o Is String OrElse t.IsPrimitive OrElse t.IsEnum Then Return o.ToString()
    If TypeOf o Is Color Then Return DirectCast(o, Color).ToArgb().ToString("X")
    If depth > 5 Then Return "?"
    Dim sb As New Text.StringBuilder(t.Name & "{")
    If TypeOf o Is Collections.IEnumerable Then
      For Each x As Object In DirectCast(o, Collections.IEnumerable)
        sb.Append(Dump(x, depth + 1)).Append(";")
      Next
    Else
      For Each p As Reflection.PropertyInfo In t.GetProperties()
        If p.CanRead AndAlso p.GetIndexParameters().Length = 0 Then sb.Append(p.Name).Append("=").Append(Dump(p.GetValue(o, Nothing), depth + 1)).Append(",")
      Next
    End If
    Return sb.Append("}").ToString()
  End Function
End Module
