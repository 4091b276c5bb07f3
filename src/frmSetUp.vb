' Holds a settings form's working state: a default serial port name, an open flag, a view index,
' two reference levels, a calibration step and flag, and a port list, plus WithEvents references
' to its buttons, checkboxes, spinners, text boxes, combo box, list box and advanced tab. The
' constructor calls InitializeComponent before anything else. Dispose releases the component
' container on an explicit dispose, then passes to the base form.
Namespace SwrAnalyzer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSetUp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts as COM1, so a port name exists before any selection or stored value replaces it.
    ''' </summary>
    Private myPortName As String = "COM1"
    Private openSet As Boolean
    Private tempView As Integer
    ''' <summary>
    ''' These Single fields hold 0 until code assigns them.
    ''' </summary>
    Dim vRefPlus As Single
    Dim vRefMinus As Single
    Dim calibStep As Single
    ''' <summary>
    ''' A Boolean field starts as False, the same as a cleared calibration, until readParameters
    ''' loads the stored Calibrate flag.
    ''' </summary>
    Dim calibrated As Boolean
    ''' <summary>
    ''' Created along with the form, so the list is empty rather than Nothing before any port is
    ''' added.
    ''' </summary>
    Private portList As New ArrayList

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only on an explicit Dispose and only if it was created;
            ' during finalization disposing is False and managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form still cleans up even if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind handlers to these controls; assigning a new instance to
    ''' a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents btnColSwrV1 As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents btnColSwrV1Print As System.Windows.Forms.Button
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents btnColSwrCursor As System.Windows.Forms.Button
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cbBandShow As System.Windows.Forms.CheckBox
    Friend WithEvents nudBandRegion As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents btnColSwrBands As System.Windows.Forms.Button
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents btnColSwrBandsPrint As System.Windows.Forms.Button
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents nudNoiseFilter As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents nudScanEdge As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents cmbDriver As System.Windows.Forms.ComboBox
    Friend WithEvents cbPlaces As System.Windows.Forms.CheckBox
    Friend WithEvents tbForcedPort As System.Windows.Forms.TextBox
    Friend WithEvents lbPort As System.Windows.Forms.ListBox
    Friend WithEvents tbpAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents tbCsvSeparator As System.Windows.Forms.TextBox
    Friend WithEvents cbScanSpeed As System.Windows.Forms.CheckBox
    Friend WithEvents btnTestScanTime As System.Windows.Forms.Button
    Friend WithEvents ckbExpertMode As System.Windows.Forms.CheckBox
    Friend WithEvents ckbChannel2 As System.Windows.Forms.CheckBox
    Friend WithEvents btnDefault As System.Windows.Forms.Button

End Class
End Namespace
