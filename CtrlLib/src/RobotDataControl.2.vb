Partial Public Class RobotDataControl
    Inherits System.Windows.Forms.UserControl

End Class
