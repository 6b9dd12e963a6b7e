Imports System.IO
Imports CtrlLib

''' <summary>
''' Starts the example program. Unhandled UI-thread exceptions go to App_Exception, which logs them
''' with DebugLog and shows their message. The settings file under SharedData.DefaultPath is applied
''' before frmExample runs as the main window.
''' </summary>
Public Class Program
    <STAThread()> _
    Public Shared Sub Main()
        ' UIスレッドの例外は exe と同じフォルダの Error.log に記録する
        AddHandler Application.ThreadException, AddressOf App_Exception
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        ' 回線0の接続先(IPアドレス、ポート等)は setting.ini の [Setting0] から適用する
        Call SetupCommData.ReadAndApplyAllSettings(Path.Combine(SharedData.DefaultPath, "setting.ini"))

        Application.Run(New frmExample)
    End Sub

    Private Shared Sub App_Exception(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        DebugLog.WriteMessage(e.Exception)
        MessageBox.Show(e.Exception.Message, "エラー")
    End Sub
End Class
