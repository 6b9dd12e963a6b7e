''' <summary>DrawControl draws shapes and robots from device values.</summary>
Public Class DrawTests
  ''' <summary>
  ''' Draws the item onto a blue 100×100 bitmap and returns the colour at one point as ARGB.
  ''' </summary>
  Private Shared Function Pixel(ByVal item As IDrawItem, ByVal x As Integer, ByVal y As Integer) As Integer
    Using bmp As New Bitmap(100, 100), g As Graphics = Graphics.FromImage(bmp)
      g.Clear(Color.Blue)
      item.Draw(g)
      Return bmp.GetPixel(x, y).ToArgb()
    End Using
  End Function

  ''' <summary>
  ''' A rule that applies its colour and text when the device value matches v.
  ''' </summary>
  Private Shared Function Rule(ByVal dev As String, ByVal v As Integer, ByVal back As Color, ByVal text As String) As CompareDrawInfo
    Dim c As New CompareDrawInfo With {.Device = dev, .JudgeValue = v, .BackColor = back}
    c.Text.Text = text
    Return c
  End Function

  <Fact>
  Public Sub shapes_and_robots_follow_the_device_values()
    Dim shape As New ShapeData With {.X = 30, .Y = 30, .Width = 40, .Height = 40, .FillColor = Color.White}
    ' Both rules watch D60 for 1; the second never shows because the first match wins.
    shape.JudgeInfo.AddRange({Rule("D60", 1, Color.Red, "hot"), Rule("D60", 1, Color.Green, "never")})
    shape.Text.TextType = DrawTextData.TxtType.FixDev : shape.Text.Text = "T=" : shape.Text.Device = "D61"
    Dim robot As New RobotData With {.T = 0}
    robot.PositionInfo.Add(New RobotPosition With {.Device = "D62", .JudgeValue = 1, .T = 90, .R1 = 0.5F})
    With robot.IsWork11
      .Device = "M20" : .ValueType = ValueCompare.DataType.BIT : .JudgeValue = 1 : .Use = True
    End With
    Dim dc As New DrawControl With {.Size = New Size(100, 100)}
    dc._Data.Items.AddRange({shape, robot})
    Using sim As Mcsim = H.Sim(), f As Form = H.Show(dc)
      ' Before D60 is 1 no rule matches, so the text is the fixed prefix plus D61 and the fill
      ' stays white.
      H.Poll(f, "D61", 7)
      Assert.Equal("T=7", shape._MemText)
      Assert.Equal(Color.White.ToArgb(), Pixel(shape, 14, 14))
      Assert.Equal(0.0F, robot.__MemT)
      Assert.False(robot.__Mem11.fView)
      ' Writes D60, D61 and D62 in one call: 1, 7 and 1.
      Mcsim.Write("D60", 1, 7, 1)
      ' &H10 is bit 4 of the word starting at M16, so M20 turns on.
      H.Poll(f, "M16", &H10)
      ' The first rule's text now replaces the device text, and D62 = 1 moves the robot to T 90,
      ' R1 0.5.
      Assert.Equal("hot", shape._MemText)
      Assert.Equal(Color.Red.ToArgb(), Pixel(shape, 14, 14))
      Assert.Equal(90.0F, robot.__MemT)
      Assert.Equal(0.5F, robot.__MemR1)
      Assert.True(robot.__Mem11.fView)
    End Using
  End Sub

  <Fact>
  Public Sub CheckStatus_tells_redraw_from_full_repaint()
    Dim shape As New ShapeData With {.FillColor = Color.White}
    Dim r As CompareDrawInfo = Rule("D1", 1, Color.Red, "")
    shape.JudgeInfo.Add(r)
    shape.ViewCondition.JudgeValue = 1
    ' 0 means nothing changed, 1 a colour-only change to redraw, -1 a text or visibility change
    ' needing a full repaint; each call compares with the state it last saw, so repeating gives 0.
    Assert.Equal(0, shape.CheckStatus())
    r.Value = 1
    Assert.Equal(1, shape.CheckStatus())
    Assert.Equal(0, shape.CheckStatus())
    r.Text.Text = "x"
    Assert.Equal(-1, shape.CheckStatus())
    shape.ViewCondition.Use = True
    Assert.Equal(-1, shape.CheckStatus())
    Dim s1 As New ShapeData(), s2 As New ShapeData(), dc As New DrawControl()
    dc._Data.Items.AddRange({s1, s2})
    Using f As Form = H.Show(dc)
      s1.JudgeInfo.Add(Rule("D1", 0, Color.Red, ""))
      ' s1's rule matches the default value 0, a colour change; once s2 hides, -1 outranks it, and
      ' the next check finds nothing new.
      Assert.Equal(1, dc._CheckDrawingData())
      s2.ViewCondition.JudgeValue = 1 : s2.ViewCondition.Use = True
      Assert.Equal(-1, dc._CheckDrawingData())
      Assert.Equal(0, dc._CheckDrawingData())
    End Using
  End Sub

  <Fact>
  Public Sub DrawTextData_formats_device_values()
    Dim t As New DrawTextData With {.TextType = DrawTextData.TxtType.Device, .DataType = DrawTextData.DatType.BCD16, .Value = &H1234}
    Assert.Equal("1234", t.MakeText())
    t.DataType = DrawTextData.DatType.INT16 : t.Value = -1234
    t.DataOption = DrawTextData.DatOption.Mod100
    Assert.Equal("-34", t.MakeText())
    t.DataOption = DrawTextData.DatOption.Div10
    ' Div10 truncates -1234 to -123, and Mod100 keeps the sign on -34.
    Assert.Equal("-123", t.MakeText())
    t.DataType = DrawTextData.DatType.HEX16 : t.Value = &HABCD : t.DataOption = DrawTextData.DatOption.Mask8
    Assert.Equal("CD", t.MakeText())
    t.DataType = DrawTextData.DatType.ASC4HL : t.Value = &H41424344
    ' &H41424344 holds ASCII A, B, C, D; ASC4HL gives the low word first, high byte first ("CD"
    ' then "AB"), and ASC2LH only the low word, low byte first ("DC").
    Assert.Equal("CDAB", t.MakeText())
    t.DataType = DrawTextData.DatType.ASC2LH
    Assert.Equal("DC", t.MakeText())
    t.TextType = DrawTextData.TxtType.Fixed : t.Text = "a\nb"
    Assert.Equal("a" & vbCrLf & "b", t.MakeText())
    t.Device = "D5"
    Assert.Equal("", t.GetDeviceName(True))
    t.TextType = DrawTextData.TxtType.Device : t.DataType = DrawTextData.DatType.ASC4LH
    Assert.Equal("D5" & vbLf & "D00006", t.GetDeviceName(True))
  End Sub
End Class
