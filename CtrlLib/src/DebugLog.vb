' Appends timestamped error entries to Error.log in the folder given by SharedData.DefaultPath.
' The WriteMessage overloads capture the time and the calling method, then under a shared lock
' pass either a message or an exception's message, source and stack trace to FileSave. FileSave
' formats the entry and appends it in one call, and a failed write is reported on the console and
' never reaches the caller.
Option Strict On
Option Explicit On

Imports System.Text
Imports System.IO

''' <summary>
''' D-MON DebugLog File Save Class
''' </summary>
''' <remarks>
''' D-MON DebugLog File Save Class
''' </remarks>
Public Class DebugLog

    'Error Log File
    Private Const DEBUG_FILE_NAME As String = "Error.log"

    ''' <summary>
    ''' Shared lock object, so writers on different threads of this process append whole entries one
    ''' at a time.
    ''' </summary>
    Private Shared _LogCS As New Object

#Region "File Save"

    ''' <summary>
    ''' Entry layout: a line "yyyy/MM/dd HH:mm:ss.fff [Class.Method]", then every non-blank line of
    ''' msg, srcmsg and stcmsg, trimmed of tabs and spaces and indented by one tab. The ByRef
    ''' strings are only read.
    ''' </summary>
    Private Shared Sub FileSave(ByVal tm As DateTime, _
                                ByRef MethodName As String, _
                                ByRef msg As String, _
                                ByRef srcmsg As String, _
                                ByRef stcmsg As String)

        Dim MsgLine() As String
        Dim Stbuf As New StringBuilder(2048)
        Dim sLine As String
        Dim i As Integer
        Dim filePath As String
        Dim delim(1) As Char

        filePath = Path.Combine(SharedData.DefaultPath, DEBUG_FILE_NAME)

        '削除文字
        delim(0) = ControlChars.Tab
        delim(1) = " "c

        ' The backslashes in the time format make the slash and colon literal, so the stamp does
        ' not take the current culture's date and time separators.
        Try

            '時刻
            sLine = tm.ToString("yyyy\/MM\/dd HH\:mm\:ss.fff ")
            'Method Name
            sLine = sLine & "[" & MethodName & "]"
            Stbuf.AppendLine(sLine)

            'Error Message
            If msg <> "" Then
                ' Splitting on CR and LF separately leaves an empty piece inside each CR LF pair,
                ' which the blank check drops. In VB a Nothing string equals "", so a missing part
                ' is skipped.
                MsgLine = msg.Split(ControlChars.NewLine.ToCharArray)
                For i = 0 To MsgLine.Length - 1
                    sLine = MsgLine(i).Trim(delim)
                    If sLine <> "" Then
                        Stbuf.AppendLine(ControlChars.Tab & sLine)
                    End If
                Next
            End If

            'Source Message
            If srcmsg <> "" Then
                MsgLine = srcmsg.Split(ControlChars.NewLine.ToCharArray)
                For i = 0 To MsgLine.Length - 1
                    sLine = MsgLine(i).Trim(delim)
                    If sLine <> "" Then
                        Stbuf.AppendLine(ControlChars.Tab & sLine)
                    End If
                Next
            End If

            'StackTrace Message
            If stcmsg <> "" Then
                MsgLine = stcmsg.Split(ControlChars.NewLine.ToCharArray)
                For i = 0 To MsgLine.Length - 1
                    sLine = MsgLine(i).Trim(delim)
                    If sLine <> "" Then
                        Stbuf.AppendLine(ControlChars.Tab & sLine)
                    End If
                Next
            End If

            ' AppendAllText creates the file when it does not exist.
            File.AppendAllText(filePath, Stbuf.ToString)

        Catch ex As Exception
            Console.WriteLine("DebugLog.FileSave() Failure...{0}{1}", ControlChars.NewLine, ex.ToString)
        End Try

    End Sub

#End Region

#Region "Message WriteOut"

    Public Shared Sub WriteMessage(ByVal msg As String)

        Dim tm As DateTime = DateTime.Now

        ' Skipping one frame makes frame 0 the method that called WriteMessage, so the entry names
        ' the caller; the time is taken before the lock, so it marks the call, not the write.
        Dim st As New StackTrace(1)
        Dim Method As System.Reflection.MethodBase = st.GetFrame(0).GetMethod

        SyncLock _LogCS
            FileSave(tm, Method.ReflectedType.Name & "." & Method.Name, msg, "", "")
        End SyncLock

        Method = Nothing

    End Sub

    Public Shared Sub WriteMessage(ByVal ex As Exception)

        Dim tm As DateTime = DateTime.Now

        ' ex.StackTrace is Nothing for an exception that was never thrown; FileSave then writes
        ' only the message and source.
        Dim st As New StackTrace(1)
        Dim Method As System.Reflection.MethodBase = st.GetFrame(0).GetMethod

        SyncLock _LogCS
            FileSave(tm, Method.ReflectedType.Name & "." & Method.Name, _
                     ex.Message, _
                     ex.Source, _
                     ex.StackTrace)
        End SyncLock

        Method = Nothing

    End Sub

#End Region

End Class
