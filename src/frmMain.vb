' Part of the main window class, kept in the designer's partial form: it declares the controls on
' the form and holds private fields for sweep settings and display state. These include tab pages,
' two sweep panels, band buttons, multi-scan text boxes and a thumb-wheel switch. The Dispose
' override releases the designer's component container before the base form cleans up. WithEvents
' on each control field lets Handles clauses attach to that control's events.
Namespace SwrAnalyzer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is still disposed even if disposing the component
        ' container throws.
        Try
            ' Managed components are only released on an explicit Dispose (disposing True), not
            ' from the finalizer. The Nothing check covers a form where the designer never created
            ' a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call sits in Finally so the form's own window handle and child controls are
            ' released on every path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The progress bar is a custom control type from the framework namespace, not the standard
    ''' WinForms ProgressBar.
    ''' </summary>
    Friend WithEvents pbSwr1 As SwrAnalyzer.Framework.Controls.XpProgressBar
    Friend WithEvents tpMultiScan As System.Windows.Forms.TabPage
    Friend WithEvents PanelMultiScan As System.Windows.Forms.Panel
    Friend WithEvents gbMultiScan As System.Windows.Forms.GroupBox
    Friend WithEvents tbMultiScan3 As System.Windows.Forms.TextBox
    Friend WithEvents tbMultiScan2 As System.Windows.Forms.TextBox
    Friend WithEvents tbMultiScan1 As System.Windows.Forms.TextBox
    Friend WithEvents btnMultiscanClear As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tbMultiScan31 As System.Windows.Forms.TextBox
    Friend WithEvents tbMultiScan21 As System.Windows.Forms.TextBox
    Friend WithEvents tbMultiScan11 As System.Windows.Forms.TextBox
    Friend WithEvents tbMultiScan30 As System.Windows.Forms.TextBox
    Friend WithEvents tbMultiScan20 As System.Windows.Forms.TextBox
    Friend WithEvents tbMultiScan10 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These three radio buttons sit together, so with default AutoCheck, checking one unchecks the
    ''' others in the same container.
    ''' </summary>
    Friend WithEvents rbMultiScan3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMultiScan2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMultiScan1 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' PanelSWR2 and PanelSWR1 share the panelSweep type, so anything that drives one panel can
    ''' drive the other.
    ''' </summary>
    Friend WithEvents PanelSWR2 As SwrAnalyzer.panelSweep
    Friend WithEvents tpSwr As System.Windows.Forms.TabPage
    Friend WithEvents PanelSWRFreq As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tbPwrERP As System.Windows.Forms.TextBox
    Friend WithEvents tbPwrLoss As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnSwrAnalyze As System.Windows.Forms.Button
    Friend WithEvents gbCursorSwr As System.Windows.Forms.GroupBox
    Friend WithEvents tbCursorDbSwr As System.Windows.Forms.TextBox
    Friend WithEvents tbCursorSwrSwr As System.Windows.Forms.TextBox
    Friend WithEvents tbCursorFreqSwr As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gbSwrBands As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Despite the rb prefix, these band selectors are plain Buttons, so they carry no checked
    ''' state of their own.
    ''' </summary>
    Friend WithEvents rbSwrC3 As System.Windows.Forms.Button
    Friend WithEvents rbSwrC2 As System.Windows.Forms.Button
    Friend WithEvents rbSwrC1 As System.Windows.Forms.Button
    Friend WithEvents rbSwrFull As System.Windows.Forms.Button
    Friend WithEvents rbSwr10 As System.Windows.Forms.Button
    Friend WithEvents rbSwr9 As System.Windows.Forms.Button
    Friend WithEvents rbSwr8 As System.Windows.Forms.Button
    Friend WithEvents rbSwr7 As System.Windows.Forms.Button
    Friend WithEvents rbSwr6 As System.Windows.Forms.Button
    Friend WithEvents rbSwr5 As System.Windows.Forms.Button
    Friend WithEvents rbSwr4 As System.Windows.Forms.Button
    Friend WithEvents rbSwr3 As System.Windows.Forms.Button
    Friend WithEvents rbSwr2 As System.Windows.Forms.Button
    Friend WithEvents rbSwr1 As System.Windows.Forms.Button
    Friend WithEvents PanelSWR1 As SwrAnalyzer.panelSweep
    Friend WithEvents tcSweep As System.Windows.Forms.TabControl
    Friend WithEvents twsGenerator As SwrAnalyzer.thumbWheelSwitch

    'Variable definition
    Private myStopFrequency As Single
    ''' <summary>
    ''' Single keeps 24 bits of mantissa, so whole values above 16,777,216 are not all exact; for
    ''' example, 16,777,217 is stored as 16,777,216.
    ''' </summary>
    Private myStartFrequency As Single
    Private myStepFrequency As Single
    Private myStepTime As Single
    ''' <summary>
    ''' The step count is held as a Single, not an integer type, so code using it as a loop count
    ''' must convert it.
    ''' </summary>
    Private myStepNumber As Single
    Private myGenFrequency As Single
    Private myNoiseFilter As Integer
    Private sample1 As Integer
    Private sample2 As Integer
    Private sample3 As Integer
    Private sweepLed As Boolean                             'Led mode for sweep activity
    ''' <summary>
    ''' Int16 limits this value to the range -32,768 to 32,767.
    ''' </summary>
    Private myCurrentScale As Int16
    Private myHelp As String
    Private msg As String

End Class
End Namespace
