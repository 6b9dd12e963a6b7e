''' <summary>
''' Holds process-wide settings as shared properties, so any code can read or change them without an
''' instance: a default path that starts as the application's startup folder, and a Boolean flag
''' that starts as False.
''' </summary>
Public Class SharedData

    Private Shared _DefPath As String = Application.StartupPath
    Private Shared _RbtWkNoRatio As Boolean = False

    Public Shared Property DefaultPath() As String
        Get
            Return _DefPath
        End Get
        Set(ByVal value As String)
            _DefPath = value
        End Set
    End Property

    Public Shared Property RobotWkIDNoRatio() As Boolean
        Get
            Return _RbtWkNoRatio
        End Get
        Set(ByVal value As Boolean)
            _RbtWkNoRatio = value
        End Set
    End Property

End Class
