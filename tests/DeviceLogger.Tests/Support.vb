Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

' The lines of PLCLib and the forms share process state, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The PLC stand-in mcsim on a free 127.0.0.1 port, with line 0 pointed at it.
''' </summary>
Public NotInheritable Class Mcsim
    Implements IDisposable

    Public ReadOnly Port As Integer
    Private _Proc As Process

    Public Shared ReadOnly Property RepoRoot() As String
        Get
            Dim d As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until Directory.Exists(Path.Combine(d, "stubs"))
                d = Path.GetDirectoryName(d.TrimEnd("/"c))
            Loop
            Return d
        End Get
    End Property

    Public Sub New(Optional ByVal cn As Integer = 0)
        Dim l As New TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim psi As New ProcessStartInfo(Path.Combine(RepoRoot, "stubs", "bin", "mcsim"), "--port " & Port & " --max-seconds 600")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        _Proc = Process.Start(psi)
        _Proc.StandardOutput.ReadLine()
        PLC.PLCVender(cn) = 0
        PLC.Protocol(cn) = 1
        PLC.IsUDP(cn) = False
        PLC.IPAddress(cn) = "127.0.0.1"
        PLC.PortNumber(cn) = Port
        PLC.Timeout(cn) = 1000
    End Sub

    ''' <summary>Stops the PLC, as when it is switched off.</summary>
    Public Sub Kill()
        If _Proc IsNot Nothing AndAlso Not _Proc.HasExited Then _Proc.Kill() : _Proc.WaitForExit()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For i As Integer = 0 To 7
            If PLC.IsOpen(i) Then PLC.Close(i)
        Next
        Kill()
    End Sub

    Public Shared Sub Write(ByVal dev As String, ParamArray ByVal words() As Short)
        Assert.Equal(0, PLC.WriteDeviceBlock(dev, words.Length, words))
    End Sub

    Public Shared Function Read(ByVal dev As String, Optional ByVal size As Integer = 1) As Short()
        Dim d(size - 1) As Short
        Assert.Equal(0, PLC.ReadDeviceBlock(dev, size, d))
        Return d
    End Function
End Class

''' <summary>
''' Drives modal dialogs the way a user would while the code under test waits in ShowDialog.
''' </summary>
Public Module Ui
    ''' <summary>
    ''' Runs body; each modal form that opens meanwhile gets the next of acts. A modal form left
    ''' without an act is cancelled after a while, and one still open 10 s after its act began
    ''' (the act failed or was lost) is cancelled then; both are counted in the result, so a
    ''' failing test does not hang.
    ''' </summary>
    Public Function OnDialogs(ByVal body As Action, ByVal ParamArray acts() As Action(Of Form)) As Integer
        Dim queue As New Queue(Of Action(Of Form))(acts)
        Dim seen As New Dictionary(Of Form, Integer)
        Dim unhandled As Integer = 0
        Dim idle As Integer = 0
        Dim ticks As Integer = 0
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 ticks += 1
                                 Dim top As Form = Nothing, stale As Form = Nothing
                                 For Each f As Form In Application.OpenForms
                                     If Not f.Modal OrElse Not f.Visible Then Continue For
                                     If Not seen.ContainsKey(f) Then
                                         top = f
                                     ElseIf ticks - seen(f) = 200 Then
                                         stale = f
                                     End If
                                 Next
                                 If stale IsNot Nothing Then unhandled += 1 : stale.DialogResult = DialogResult.Cancel
                                 If top Is Nothing Then idle = 0 : Return
                                 If queue.Count > 0 Then
                                     seen.Add(top, ticks)
                                     Application.DoEvents()
                                     Dim act As Action(Of Form) = queue.Dequeue()
                                     top.BeginInvoke(act, top)
                                 Else
                                     idle += 1
                                     If idle > 40 Then seen.Add(top, ticks) : unhandled += 1 : top.DialogResult = DialogResult.Cancel
                                 End If
                             End Sub
        tmr.Start()
        Try
            body()
        Finally
            tmr.Stop()
            tmr.Dispose()
        End Try
        Return unhandled + queue.Count
    End Function

    Public Function Pump(ByVal cond As Func(Of Boolean), Optional ByVal ms As Integer = 8000) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until cond()
            If sw.ElapsedMilliseconds > ms Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    Public Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Clicks the button whose caption is text, as in a file dialog.</summary>
    Public Sub ClickText(ByVal parent As Control, ByVal text As String)
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text = text Then CallPrivate(c, "OnClick", EventArgs.Empty) : Return
        Next
        Throw New ArgumentException(text)
    End Sub

    Public Sub Click(ByVal parent As Control, ByVal name As String)
        ' OnClick, as a mouse click does: PerformClick skips the non-selectable Unselect* buttons.
        CallPrivate(Find(Of Control)(parent, name), "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>The text of a MessageBox form, or its caption for other forms.</summary>
    Public Function MessageText(ByVal f As Form) As String
        Dim fi As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(fi Is Nothing, f.Text, CStr(fi.GetValue(f)))
    End Function

    Public Function Field(ByVal obj As Object, ByVal name As String) As Object
        Dim t As Type = obj.GetType()
        Do
            Dim fi As FieldInfo = t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static)
            If fi IsNot Nothing Then Return fi.GetValue(obj)
            t = t.BaseType
        Loop
    End Function

    Public Sub SetField(ByVal obj As Object, ByVal name As String, ByVal value As Object)
        obj.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(obj, value)
    End Sub

    Public Function CallPrivate(ByVal obj As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return obj.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance, Nothing, args.Select(Function(a) a.GetType()).ToArray(), Nothing).Invoke(obj, args)
    End Function

    Public Function TempDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "dltest_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function
End Module
