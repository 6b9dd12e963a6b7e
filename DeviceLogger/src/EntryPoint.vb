' Starts the Windows Forms application by routing unhandled UI-thread exceptions to App_Exception,
' which logs them and shows the message. It then derives trial mode from
' CtrlLib.AppRegistry.CheckCode for system code 1 and takes a .dls path from the arguments. Both
' values go to frmMain, which then runs as the main form.
Imports System.IO

Public Class EntryPoint
    <STAThread()> _
    Public Shared Sub Main(ByVal args() As String)
        AddHandler Application.ThreadException, AddressOf App_Exception
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        Dim bTrial As Boolean
        Dim ipath As String
        Dim bEditMode As Boolean = False
        '設定ファイルの取得と表示
        ipath = ""
        CtrlLib.AppRegistry.SetConfirmFlag(True)

        If CtrlLib.AppRegistry.CheckCode(1, True) Then      '1はシステムコード
            bTrial = True
        Else
            bTrial = False
        End If

        ' If several existing .dls files are passed, the last one wins. With none, ipath stays
        ' empty.
        For i As Integer = 0 To args.Length - 1
            If File.Exists(args(i)) AndAlso args(i).EndsWith(".dls", StringComparison.OrdinalIgnoreCase) Then
                ipath = args(i)
            End If
        Next i
        CtrlLib.PLCDev.UseKEYENCE_MC = True
        Application.Run(New frmMain(bTrial, ipath))
    End Sub

    Private Shared Sub App_Exception(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Try
            CtrlLib.DebugLog.WriteMessage(e.Exception)
            MessageBox.Show(e.Exception.Message, "エラー")
        Finally
        End Try
    End Sub
End Class
