' Designer-generated half of a partial UserControl that lays out a data-entry panel and cleans up
' its designer container on disposal. It declares the panel's child controls as WithEvents fields,
' so handlers elsewhere in the class can attach to them with Handles clauses. Most numeric values
' use a repeated trio that shares a name suffix (num…, btn…, lbl…): a NumericUpDown, an
' UnselectButton and a DataLabel. GroupBoxes divide these into sections, and the color rows pair a
' button with a plain Label. The class ends with private state fields that are initially Nothing:
' ValueCompare values, lists of CompareDrawInfo, a RobotData and a MouseEditInformation.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RobotDataControl
    Inherits UserControl

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default. The Try/Finally
    ''' ensures MyBase.Dispose runs even if disposing the container throws.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only on an explicit Dispose call (disposing = True), not
            ' during finalization. The Nothing check prevents a NullReferenceException when no
            ' container was ever assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call sits in Finally so the control's own resources and child controls are
            ' still released after a failure above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Each field is declared WithEvents, so assigning a new control to it moves every
    ''' Handles-bound handler from the old instance to the new one. Friend makes the field reachable
    ''' from other code in the same assembly.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpFixed As System.Windows.Forms.GroupBox
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents lblType As CtrlLib.ItemLabel
    ''' <summary>
    ''' Every numeric input in the sections below follows this pattern: numRatio, btnRatio and
    ''' lblRatio share one suffix. Handlers that pair a value with its button and label rely on that
    ''' shared suffix.
    ''' </summary>
    Friend WithEvents numRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnRatio As CtrlLib.UnselectButton
    Friend WithEvents lblRatio As CtrlLib.DataLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents numArmRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnArmRatio As CtrlLib.UnselectButton
    Friend WithEvents lblArmRatio As CtrlLib.DataLabel
    Friend WithEvents numArm2Offset As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnArm2Offset As CtrlLib.UnselectButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblArm2Offset As CtrlLib.DataLabel
    Friend WithEvents numHArmWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnHArmWidth As CtrlLib.UnselectButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblHArmWidth As CtrlLib.DataLabel
    ''' <summary>
    ''' chkJoint is the only UnselectCheck among the fixed-dimension controls; the other inputs are
    ''' numeric.
    ''' </summary>
    Friend WithEvents chkJoint As CtrlLib.UnselectCheck
    Friend WithEvents numHArmLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnHArmLength As CtrlLib.UnselectButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblHArmLength As CtrlLib.DataLabel
    ''' <summary>
    ''' Color entries have no NumericUpDown and use a plain Label instead of a DataLabel, unlike the
    ''' numeric trios.
    ''' </summary>
    Friend WithEvents btnBodyColor As CtrlLib.UnselectButton
    Friend WithEvents lblBodyColor As System.Windows.Forms.Label
    Friend WithEvents grpColor As System.Windows.Forms.GroupBox
    Friend WithEvents btnHand2Color As CtrlLib.UnselectButton
    Friend WithEvents btnHand1Color As CtrlLib.UnselectButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnArmColor As CtrlLib.UnselectButton
    Friend WithEvents lblHand2Color As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblHand1Color As System.Windows.Forms.Label
    Friend WithEvents lblArmColor As System.Windows.Forms.Label
    Friend WithEvents numY As System.Windows.Forms.NumericUpDown
    Friend WithEvents numX As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnY As CtrlLib.UnselectButton
    Friend WithEvents btnX As CtrlLib.UnselectButton
    Friend WithEvents lblY As CtrlLib.DataLabel
    Friend WithEvents lblX As CtrlLib.DataLabel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents grpRatio As System.Windows.Forms.GroupBox
    Friend WithEvents grpHArm As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' cmbWorkType and lblWorkType repeat the cmbType and lblType pairing of a ComboBox with an
    ''' ItemLabel.
    ''' </summary>
    Friend WithEvents cmbWorkType As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblWorkType As CtrlLib.ItemLabel
    Friend WithEvents grpWork As System.Windows.Forms.GroupBox
    Friend WithEvents btnWorkRadius As CtrlLib.UnselectButton
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents numWorkRadius As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblWorkRadius As CtrlLib.DataLabel
    Friend WithEvents grpDefault As System.Windows.Forms.GroupBox
    Friend WithEvents numR2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents numT As System.Windows.Forms.NumericUpDown
    Friend WithEvents numR1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnR2 As CtrlLib.UnselectButton
    Friend WithEvents btnT As CtrlLib.UnselectButton
    Friend WithEvents btnR1 As CtrlLib.UnselectButton
    Friend WithEvents lblT As CtrlLib.DataLabel
    Friend WithEvents lblR2 As CtrlLib.DataLabel
    Friend WithEvents lblR1 As CtrlLib.DataLabel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents grpDevice As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' ucInfo embeds a RobotPositionControl as a child of this control.
    ''' </summary>
    Friend WithEvents ucInfo As CtrlLib.RobotPositionControl
    Friend WithEvents grpPosition As System.Windows.Forms.GroupBox
    Friend WithEvents grpWorkInfo As System.Windows.Forms.GroupBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each btnInfo and btnWork button and each txtWork box carries one of the suffixes 11, 12, 21
    ''' or 22. The _IsWork and _InfoWork fields below use the same suffixes.
    ''' </summary>
    Friend WithEvents btnInfo11 As CtrlLib.UnselectButton
    Friend WithEvents btnWork11 As CtrlLib.UnselectButton
    Friend WithEvents btnInfo22 As CtrlLib.UnselectButton
    Friend WithEvents btnInfo21 As CtrlLib.UnselectButton
    Friend WithEvents btnInfo12 As CtrlLib.UnselectButton
    Friend WithEvents btnWork22 As CtrlLib.UnselectButton
    Friend WithEvents btnWork21 As CtrlLib.UnselectButton
    Friend WithEvents btnWork12 As CtrlLib.UnselectButton
    Friend WithEvents btnCopyPos As CtrlLib.UnselectButton
    Friend WithEvents txtWork22 As System.Windows.Forms.TextBox
    Friend WithEvents txtWork21 As System.Windows.Forms.TextBox
    Friend WithEvents txtWork12 As System.Windows.Forms.TextBox
    Friend WithEvents txtWork11 As System.Windows.Forms.TextBox
    Friend WithEvents grpPreview As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The preview controls mirror the main inputs under a Prev prefix: numPrevR1, numPrevT and
    ''' numPrevR2 match numR1, numT and numR2, and numPrevXOfs and numPrevYOfs match numXOfs and
    ''' numYOfs.
    ''' </summary>
    Friend WithEvents chkPrevWork11 As CtrlLib.UnselectCheck
    Friend WithEvents numPrevR2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents numPrevT As System.Windows.Forms.NumericUpDown
    Friend WithEvents numPrevR1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents numXOfs As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnXOfs As CtrlLib.UnselectButton
    Friend WithEvents lblXOfs As CtrlLib.DataLabel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents numYOfs As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnYOfs As CtrlLib.UnselectButton
    Friend WithEvents lblYOfs As CtrlLib.DataLabel
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents numPrevYOfs As System.Windows.Forms.NumericUpDown
    Friend WithEvents numPrevXOfs As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnPrevYOfs As CtrlLib.UnselectButton
    Friend WithEvents btnPrevXOfs As CtrlLib.UnselectButton
    Friend WithEvents lblPrevYOfs As CtrlLib.DataLabel
    Friend WithEvents lblPrevXOfs As CtrlLib.DataLabel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label

    ''' <summary>
    ''' These private fields are state, not designer controls. The object fields start as Nothing
    ''' until code assigns them.
    ''' </summary>
    Private _View As ValueCompare
    ''' <summary>
    ''' There is one ValueCompare per work suffix, matching the 11, 12, 21 and 22 controls above.
    ''' </summary>
    Private _IsWork11 As ValueCompare
    Private _IsWork12 As ValueCompare
    Private _IsWork21 As ValueCompare
    Private _IsWork22 As ValueCompare
    ''' <summary>
    ''' There is one CompareDrawInfo list per work suffix. The lists stay Nothing until assigned, so
    ''' code that reads them must handle that case.
    ''' </summary>
    Private _InfoWork11 As List(Of CompareDrawInfo)
    Private _InfoWork12 As List(Of CompareDrawInfo)
    Private _InfoWork21 As List(Of CompareDrawInfo)
    Private _InfoWork22 As List(Of CompareDrawInfo)
    ''' <summary>
    ''' _PrevRobot holds a RobotData apart from the controls that display values.
    ''' </summary>
    Private _PrevRobot As RobotData
    ''' <summary>
    ''' _Edit stores a MouseEditInformation for the control and starts as Nothing.
    ''' </summary>
    Private _Edit As MouseEditInformation
End Class
