' Turns a Color into a serializable name and ARGB integer and back; GetData rebuilds by name only
' for a known color and otherwise from the ARGB value.
Imports System
Imports System.ComponentModel.Design
Imports System.Drawing
Imports System.Drawing.Design


<Serializable()> _
Public Class Color2
    Public Name As String
    Public Value As Integer

    Public Sub New()

    End Sub

    ' Serialize 専用
    Public Sub SetData(ByVal data As Color)
        Dim s As String = data.ToString()
        Dim ib As Integer = s.IndexOf("[")
        Dim ie As Integer = s.LastIndexOf("]")
        ' Color.ToString gives "Color [Red]" or "Color [A=255, R=1, G=2, B=3]"; the text between
        ' the brackets becomes Name, which Color.FromName only recognizes in the first form.
        If ib > 0 AndAlso ie > ib Then
            Name = s.Substring(ib + 1, ie - ib - 1)
        Else
            Name = s
        End If
        Value = data.ToArgb()
    End Sub

    ' Serialize 専用
    Public Function GetData() As Color
        Dim d As Color = Color.FromName(Name)
        If d.Equals(Color.Empty) OrElse Not d.IsKnownColor Then
            d = Color.FromArgb(Value)
        End If
        Return d
    End Function

End Class
