Imports System.Windows.Forms

Partial Class RobotDataControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents btnPrevR2 As UnselectButton
    Friend WithEvents btnPrevT As UnselectButton
    Friend WithEvents btnPrevR1 As UnselectButton
    Friend WithEvents lblPrevT As DataLabel
    Friend WithEvents lblPrevR2 As DataLabel
    Friend WithEvents lblPrevR1 As DataLabel
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents txtPrevWork11 As System.Windows.Forms.TextBox
    Friend WithEvents lblPrevWork11 As System.Windows.Forms.Label
    Friend WithEvents btnPrevWork11Fore As UnselectButton
    Friend WithEvents btnPrevWork11Back As UnselectButton
    Friend WithEvents lblPrevWork22 As System.Windows.Forms.Label
    Friend WithEvents lblPrevWork21 As System.Windows.Forms.Label
    Friend WithEvents lblPrevWork12 As System.Windows.Forms.Label
    Friend WithEvents txtPrevWork22 As System.Windows.Forms.TextBox
    Friend WithEvents txtPrevWork21 As System.Windows.Forms.TextBox
    Friend WithEvents txtPrevWork12 As System.Windows.Forms.TextBox
    Friend WithEvents chkPrevWork22 As UnselectCheck
    Friend WithEvents chkPrevWork21 As UnselectCheck
    Friend WithEvents chkPrevWork12 As UnselectCheck
    Friend WithEvents btnPrevWork22Fore As UnselectButton
    Friend WithEvents btnPrevWork21Fore As UnselectButton
    Friend WithEvents btnPrevWork12Fore As UnselectButton
    Friend WithEvents btnPrevWork22Back As UnselectButton
    Friend WithEvents btnPrevWork21Back As UnselectButton
    Friend WithEvents btnPrevWork12Back As UnselectButton
    Friend WithEvents pnlPreview As System.Windows.Forms.Panel
    Friend WithEvents lblDummy As System.Windows.Forms.Label
    Friend WithEvents btnView As UnselectButton
    Friend WithEvents btnComment As UnselectButton
    Friend WithEvents txtView As System.Windows.Forms.TextBox
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents tipDraw As System.Windows.Forms.ToolTip
    Friend WithEvents btnCopy22 As UnselectButton
    Friend WithEvents btnCopy21 As UnselectButton
    Friend WithEvents btnCopy12 As UnselectButton
End Class
