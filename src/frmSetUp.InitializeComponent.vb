#Region " Imports "

Imports System.IO
Imports System.ComponentModel

#End Region

Namespace SwrAnalyzer
Partial Public Class frmSetUp
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetUp))
        Me.tcSetUp = New System.Windows.Forms.TabControl
        Me.tbpGraphic = New System.Windows.Forms.TabPage
        Me.cbPlaces = New System.Windows.Forms.CheckBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.nudScanEdge = New System.Windows.Forms.NumericUpDown
        Me.Label26 = New System.Windows.Forms.Label
        Me.cbBandShow = New System.Windows.Forms.CheckBox
        Me.nudBandRegion = New System.Windows.Forms.NumericUpDown
        Me.cbGrid = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ckbGrid = New System.Windows.Forms.CheckBox
        Me.nudScaleVoltMax = New System.Windows.Forms.NumericUpDown
        Me.btnScaleDefault = New System.Windows.Forms.Button
        Me.gbCable = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.nudCableScale2Offset = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.nudCableScale2Max = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.nudCableScale1Offset = New System.Windows.Forms.NumericUpDown
        Me.Label8 = New System.Windows.Forms.Label
        Me.nudCableScale1Max = New System.Windows.Forms.NumericUpDown
        Me.gbSwr = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.nudSwrScaleDBOffset = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.nudSwrScaleDBMax = New System.Windows.Forms.NumericUpDown
        Me.ckb0dBlevel = New System.Windows.Forms.CheckBox
        Me.ckbShowMarker = New System.Windows.Forms.CheckBox
        Me.ckbScaleName = New System.Windows.Forms.CheckBox
        Me.ckbCursorPosition = New System.Windows.Forms.CheckBox
        Me.tblColorScreen = New System.Windows.Forms.TabPage
        Me.gbColorSWR = New System.Windows.Forms.GroupBox
        Me.btnColSwrFigure = New System.Windows.Forms.Button
        Me.Label21 = New System.Windows.Forms.Label
        Me.gbColorMultiscan = New System.Windows.Forms.GroupBox
        Me.btnColMulti3 = New System.Windows.Forms.Button
        Me.btnColMulti2 = New System.Windows.Forms.Button
        Me.btnColMulti1 = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.btnColSwrDefault = New System.Windows.Forms.Button
        Me.gbColorBase = New System.Windows.Forms.GroupBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.btnColSwrBands = New System.Windows.Forms.Button
        Me.btnColSwrCursor = New System.Windows.Forms.Button
        Me.Label43 = New System.Windows.Forms.Label
        Me.btnColSwrMarker = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.btnColSWRbg = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnColSwrV1 = New System.Windows.Forms.Button
        Me.Label30 = New System.Windows.Forms.Label
        Me.btnColSwrV2 = New System.Windows.Forms.Button
        Me.btnColSwrVCenter = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnColSwrH3 = New System.Windows.Forms.Button
        Me.btnColSwrH1 = New System.Windows.Forms.Button
        Me.btnColSwrH2 = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.tblColorPrint = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnColSwrFigurePrint = New System.Windows.Forms.Button
        Me.Label31 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnColMulti3Print = New System.Windows.Forms.Button
        Me.btnColMulti2Print = New System.Windows.Forms.Button
        Me.btnColMulti1Print = New System.Windows.Forms.Button
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.btnColSwrDefaultPrint = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.btnColSwrBandsPrint = New System.Windows.Forms.Button
        Me.btnColSwrMarkerPrint = New System.Windows.Forms.Button
        Me.Label36 = New System.Windows.Forms.Label
        Me.btnColSWRbgPrint = New System.Windows.Forms.Button
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.btnColSwrV1Print = New System.Windows.Forms.Button
        Me.Label35 = New System.Windows.Forms.Label
        Me.btnColSwrV2Print = New System.Windows.Forms.Button
        Me.btnColSwrVCenterPrint = New System.Windows.Forms.Button
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.btnColSwrH3Print = New System.Windows.Forms.Button
        Me.btnColSwrH1Print = New System.Windows.Forms.Button
        Me.btnColSwrH2Print = New System.Windows.Forms.Button
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.tbpDDS = New System.Windows.Forms.TabPage
        Me.cbPowerDown = New System.Windows.Forms.CheckBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.nudSwrC3Max = New System.Windows.Forms.NumericUpDown
        Me.nudSwrC3Min = New System.Windows.Forms.NumericUpDown
        Me.tbSwrC3 = New System.Windows.Forms.TextBox
        Me.nudSwrC2Max = New System.Windows.Forms.NumericUpDown
        Me.nudSwrC2Min = New System.Windows.Forms.NumericUpDown
        Me.tbSwrC2 = New System.Windows.Forms.TextBox
        Me.nudSwrC1Max = New System.Windows.Forms.NumericUpDown
        Me.nudSwrC1Min = New System.Windows.Forms.NumericUpDown
        Me.tbSwrC1 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.nudStepNumber = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.nudFrequencyMax = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.nudFrequencyMin = New System.Windows.Forms.NumericUpDown
        Me.tbpRLB = New System.Windows.Forms.TabPage
        Me.Label45 = New System.Windows.Forms.Label
        Me.nudNoiseFilter = New System.Windows.Forms.NumericUpDown
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.btnClearCalib = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.nudVrefPlus = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.nudCalibStep = New System.Windows.Forms.NumericUpDown
        Me.nudBridgeImpedance = New System.Windows.Forms.NumericUpDown
        Me.Label22 = New System.Windows.Forms.Label
        Me.ckbAdvancedCalib = New System.Windows.Forms.CheckBox
        Me.tbpCommPort = New System.Windows.Forms.TabPage
        Me.lbPort = New System.Windows.Forms.ListBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.tbForcedPort = New System.Windows.Forms.TextBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.cmbDriver = New System.Windows.Forms.ComboBox
        Me.chbForceConnectio = New System.Windows.Forms.CheckBox
        Me.nudCmdDelay = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.tbpAdvanced = New System.Windows.Forms.TabPage
        Me.btnDefault = New System.Windows.Forms.Button
        Me.Label46 = New System.Windows.Forms.Label
        Me.tbCsvSeparator = New System.Windows.Forms.TextBox
        Me.cbScanSpeed = New System.Windows.Forms.CheckBox
        Me.btnTestScanTime = New System.Windows.Forms.Button
        Me.ckbExpertMode = New System.Windows.Forms.CheckBox
        Me.ckbChannel2 = New System.Windows.Forms.CheckBox
        Me.tbpDebug = New System.Windows.Forms.TabPage
        Me.Label29 = New System.Windows.Forms.Label
        Me.nudStepTimeMin = New System.Windows.Forms.NumericUpDown
        Me.btnElapsedTime = New System.Windows.Forms.Button
        Me.cbEnableLog = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtLogPath = New System.Windows.Forms.TextBox
        Me.btnLogPath = New System.Windows.Forms.Button
        Me.ckbDebug = New System.Windows.Forms.CheckBox
        Me.lblEvaluate = New System.Windows.Forms.Label
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.dlgColor = New System.Windows.Forms.ColorDialog
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.tcSetUp.SuspendLayout()
        Me.tbpGraphic.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.nudScanEdge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBandRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudScaleVoltMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCable.SuspendLayout()
        CType(Me.nudCableScale2Offset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCableScale2Max, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCableScale1Offset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCableScale1Max, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSwr.SuspendLayout()
        CType(Me.nudSwrScaleDBOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSwrScaleDBMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblColorScreen.SuspendLayout()
        Me.gbColorSWR.SuspendLayout()
        Me.gbColorMultiscan.SuspendLayout()
        Me.gbColorBase.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tblColorPrint.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.tbpDDS.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.nudSwrC3Max, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSwrC3Min, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSwrC2Max, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSwrC2Min, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSwrC1Max, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSwrC1Min, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStepNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFrequencyMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFrequencyMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpRLB.SuspendLayout()
        CType(Me.nudNoiseFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.nudVrefPlus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCalibStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBridgeImpedance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpCommPort.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.nudCmdDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpAdvanced.SuspendLayout()
        Me.tbpDebug.SuspendLayout()
        CType(Me.nudStepTimeMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tcSetUp
        '
        Me.tcSetUp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcSetUp.Controls.Add(Me.tbpGraphic)
        Me.tcSetUp.Controls.Add(Me.tblColorScreen)
        Me.tcSetUp.Controls.Add(Me.tblColorPrint)
        Me.tcSetUp.Controls.Add(Me.tbpDDS)
        Me.tcSetUp.Controls.Add(Me.tbpRLB)
        Me.tcSetUp.Controls.Add(Me.tbpCommPort)
        Me.tcSetUp.Controls.Add(Me.tbpAdvanced)
        Me.tcSetUp.Controls.Add(Me.tbpDebug)
        Me.tcSetUp.Location = New System.Drawing.Point(5, 4)
        Me.tcSetUp.Name = "tcSetUp"
        Me.tcSetUp.SelectedIndex = 0
        Me.tcSetUp.Size = New System.Drawing.Size(443, 336)
        Me.tcSetUp.TabIndex = 0
        '
        'tbpGraphic
        '
        Me.tbpGraphic.Controls.Add(Me.cbPlaces)
        Me.tbpGraphic.Controls.Add(Me.GroupBox11)
        Me.tbpGraphic.Controls.Add(Me.cbGrid)
        Me.tbpGraphic.Controls.Add(Me.Label3)
        Me.tbpGraphic.Controls.Add(Me.ckbGrid)
        Me.tbpGraphic.Controls.Add(Me.nudScaleVoltMax)
        Me.tbpGraphic.Controls.Add(Me.btnScaleDefault)
        Me.tbpGraphic.Controls.Add(Me.gbCable)
        Me.tbpGraphic.Controls.Add(Me.gbSwr)
        Me.tbpGraphic.Controls.Add(Me.ckb0dBlevel)
        Me.tbpGraphic.Controls.Add(Me.ckbShowMarker)
        Me.tbpGraphic.Controls.Add(Me.ckbScaleName)
        Me.tbpGraphic.Controls.Add(Me.ckbCursorPosition)
        Me.tbpGraphic.Location = New System.Drawing.Point(4, 22)
        Me.tbpGraphic.Name = "tbpGraphic"
        Me.tbpGraphic.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpGraphic.Size = New System.Drawing.Size(435, 310)
        Me.tbpGraphic.TabIndex = 0
        Me.tbpGraphic.Text = "Graphic"
        Me.tbpGraphic.UseVisualStyleBackColor = True
        '
        'cbPlaces
        '
        Me.cbPlaces.AutoSize = True
        Me.cbPlaces.BackColor = System.Drawing.Color.Transparent
        Me.cbPlaces.Location = New System.Drawing.Point(228, 18)
        Me.cbPlaces.Name = "cbPlaces"
        Me.cbPlaces.Size = New System.Drawing.Size(85, 17)
        Me.cbPlaces.TabIndex = 21
        Me.cbPlaces.Text = "Show places"
        Me.cbPlaces.UseVisualStyleBackColor = False
        Me.cbPlaces.Visible = False
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label47)
        Me.GroupBox11.Controls.Add(Me.nudScanEdge)
        Me.GroupBox11.Controls.Add(Me.Label26)
        Me.GroupBox11.Controls.Add(Me.cbBandShow)
        Me.GroupBox11.Controls.Add(Me.nudBandRegion)
        Me.GroupBox11.Location = New System.Drawing.Point(10, 202)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(188, 102)
        Me.GroupBox11.TabIndex = 20
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Mark Bands"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(79, 74)
        Me.Label47.Name = "Label47"
        Me.HelpProvider1.SetShowHelp(Me.Label47, True)
        Me.Label47.Size = New System.Drawing.Size(86, 13)
        Me.Label47.TabIndex = 19
        Me.Label47.Text = "Scan edge (KHz)"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudScanEdge
        '
        Me.nudScanEdge.BackColor = System.Drawing.SystemColors.Info
        Me.nudScanEdge.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudScanEdge.Location = New System.Drawing.Point(9, 70)
        Me.nudScanEdge.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nudScanEdge.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudScanEdge.Name = "nudScanEdge"
        Me.nudScanEdge.Size = New System.Drawing.Size(61, 21)
        Me.nudScanEdge.TabIndex = 18
        Me.nudScanEdge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudScanEdge.ThousandsSeparator = True
        Me.nudScanEdge.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(79, 47)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(68, 13)
        Me.Label26.TabIndex = 17
        Me.Label26.Text = "IARU Region"
        '
        'cbBandShow
        '
        Me.cbBandShow.AutoSize = True
        Me.cbBandShow.Checked = True
        Me.cbBandShow.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbBandShow.Location = New System.Drawing.Point(55, 20)
        Me.cbBandShow.Name = "cbBandShow"
        Me.cbBandShow.Size = New System.Drawing.Size(84, 17)
        Me.cbBandShow.TabIndex = 16
        Me.cbBandShow.Text = "Show bands"
        Me.cbBandShow.UseVisualStyleBackColor = True
        '
        'nudBandRegion
        '
        Me.nudBandRegion.Location = New System.Drawing.Point(9, 43)
        Me.nudBandRegion.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudBandRegion.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudBandRegion.Name = "nudBandRegion"
        Me.nudBandRegion.Size = New System.Drawing.Size(61, 21)
        Me.nudBandRegion.TabIndex = 0
        Me.nudBandRegion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudBandRegion.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'cbGrid
        '
        Me.cbGrid.BackColor = System.Drawing.SystemColors.Info
        Me.cbGrid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrid.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbGrid.FormattingEnabled = True
        Me.cbGrid.Items.AddRange(New Object() {"No Grid", "Standard", "Full Grid"})
        Me.cbGrid.Location = New System.Drawing.Point(315, 39)
        Me.cbGrid.Name = "cbGrid"
        Me.cbGrid.Size = New System.Drawing.Size(80, 21)
        Me.cbGrid.TabIndex = 19
        Me.cbGrid.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(297, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Volt Scale Max"
        Me.Label3.Visible = False
        '
        'ckbGrid
        '
        Me.ckbGrid.AutoSize = True
        Me.ckbGrid.BackColor = System.Drawing.Color.Transparent
        Me.ckbGrid.Location = New System.Drawing.Point(228, 41)
        Me.ckbGrid.Name = "ckbGrid"
        Me.ckbGrid.Size = New System.Drawing.Size(81, 17)
        Me.ckbGrid.TabIndex = 18
        Me.ckbGrid.Text = "Add dB grid"
        Me.ckbGrid.UseVisualStyleBackColor = False
        '
        'nudScaleVoltMax
        '
        Me.nudScaleVoltMax.BackColor = System.Drawing.SystemColors.Info
        Me.nudScaleVoltMax.DecimalPlaces = 2
        Me.nudScaleVoltMax.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudScaleVoltMax.Location = New System.Drawing.Point(224, 67)
        Me.nudScaleVoltMax.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudScaleVoltMax.Name = "nudScaleVoltMax"
        Me.nudScaleVoltMax.ReadOnly = True
        Me.nudScaleVoltMax.Size = New System.Drawing.Size(67, 21)
        Me.nudScaleVoltMax.TabIndex = 6
        Me.nudScaleVoltMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudScaleVoltMax.Value = New Decimal(New Integer() {25, 0, 0, 65536})
        Me.nudScaleVoltMax.Visible = False
        '
        'btnScaleDefault
        '
        Me.btnScaleDefault.Location = New System.Drawing.Point(332, 266)
        Me.btnScaleDefault.Name = "btnScaleDefault"
        Me.btnScaleDefault.Size = New System.Drawing.Size(90, 21)
        Me.btnScaleDefault.TabIndex = 8
        Me.btnScaleDefault.Text = "Scale Default"
        Me.btnScaleDefault.UseVisualStyleBackColor = True
        '
        'gbCable
        '
        Me.gbCable.Controls.Add(Me.Label11)
        Me.gbCable.Controls.Add(Me.nudCableScale2Offset)
        Me.gbCable.Controls.Add(Me.Label10)
        Me.gbCable.Controls.Add(Me.nudCableScale2Max)
        Me.gbCable.Controls.Add(Me.Label9)
        Me.gbCable.Controls.Add(Me.nudCableScale1Offset)
        Me.gbCable.Controls.Add(Me.Label8)
        Me.gbCable.Controls.Add(Me.nudCableScale1Max)
        Me.gbCable.Location = New System.Drawing.Point(213, 114)
        Me.gbCable.Name = "gbCable"
        Me.gbCable.Size = New System.Drawing.Size(209, 146)
        Me.gbCable.TabIndex = 17
        Me.gbCable.TabStop = False
        Me.gbCable.Text = "Cable Length dB Scale"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(88, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 13)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "Scale 2 Offset"
        '
        'nudCableScale2Offset
        '
        Me.nudCableScale2Offset.BackColor = System.Drawing.SystemColors.Info
        Me.nudCableScale2Offset.Location = New System.Drawing.Point(15, 118)
        Me.nudCableScale2Offset.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudCableScale2Offset.Minimum = New Decimal(New Integer() {20, 0, 0, -2147483648})
        Me.nudCableScale2Offset.Name = "nudCableScale2Offset"
        Me.nudCableScale2Offset.ReadOnly = True
        Me.nudCableScale2Offset.Size = New System.Drawing.Size(67, 21)
        Me.nudCableScale2Offset.TabIndex = 10
        Me.nudCableScale2Offset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCableScale2Offset.Value = New Decimal(New Integer() {10, 0, 0, -2147483648})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(88, 93)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Scale 2 Max"
        '
        'nudCableScale2Max
        '
        Me.nudCableScale2Max.BackColor = System.Drawing.SystemColors.Info
        Me.nudCableScale2Max.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudCableScale2Max.Location = New System.Drawing.Point(15, 91)
        Me.nudCableScale2Max.Maximum = New Decimal(New Integer() {80, 0, 0, 0})
        Me.nudCableScale2Max.Minimum = New Decimal(New Integer() {80, 0, 0, -2147483648})
        Me.nudCableScale2Max.Name = "nudCableScale2Max"
        Me.nudCableScale2Max.ReadOnly = True
        Me.nudCableScale2Max.Size = New System.Drawing.Size(67, 21)
        Me.nudCableScale2Max.TabIndex = 8
        Me.nudCableScale2Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCableScale2Max.Value = New Decimal(New Integer() {60, 0, 0, -2147483648})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(88, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(75, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Scale 1 Offset"
        '
        'nudCableScale1Offset
        '
        Me.nudCableScale1Offset.BackColor = System.Drawing.SystemColors.Info
        Me.nudCableScale1Offset.Location = New System.Drawing.Point(15, 44)
        Me.nudCableScale1Offset.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudCableScale1Offset.Minimum = New Decimal(New Integer() {20, 0, 0, -2147483648})
        Me.nudCableScale1Offset.Name = "nudCableScale1Offset"
        Me.nudCableScale1Offset.ReadOnly = True
        Me.nudCableScale1Offset.Size = New System.Drawing.Size(67, 21)
        Me.nudCableScale1Offset.TabIndex = 6
        Me.nudCableScale1Offset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCableScale1Offset.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(88, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Scale 1 Max"
        '
        'nudCableScale1Max
        '
        Me.nudCableScale1Max.BackColor = System.Drawing.SystemColors.Info
        Me.nudCableScale1Max.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudCableScale1Max.Location = New System.Drawing.Point(15, 20)
        Me.nudCableScale1Max.Maximum = New Decimal(New Integer() {80, 0, 0, 0})
        Me.nudCableScale1Max.Minimum = New Decimal(New Integer() {80, 0, 0, -2147483648})
        Me.nudCableScale1Max.Name = "nudCableScale1Max"
        Me.nudCableScale1Max.ReadOnly = True
        Me.nudCableScale1Max.Size = New System.Drawing.Size(67, 21)
        Me.nudCableScale1Max.TabIndex = 4
        Me.nudCableScale1Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCableScale1Max.Value = New Decimal(New Integer() {60, 0, 0, -2147483648})
        '
        'gbSwr
        '
        Me.gbSwr.Controls.Add(Me.Label2)
        Me.gbSwr.Controls.Add(Me.nudSwrScaleDBOffset)
        Me.gbSwr.Controls.Add(Me.Label1)
        Me.gbSwr.Controls.Add(Me.nudSwrScaleDBMax)
        Me.gbSwr.Location = New System.Drawing.Point(9, 110)
        Me.gbSwr.Name = "gbSwr"
        Me.gbSwr.Size = New System.Drawing.Size(190, 86)
        Me.gbSwr.TabIndex = 16
        Me.gbSwr.TabStop = False
        Me.gbSwr.Text = "Swr dB Scale"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(89, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Offset"
        '
        'nudSwrScaleDBOffset
        '
        Me.nudSwrScaleDBOffset.BackColor = System.Drawing.SystemColors.Info
        Me.nudSwrScaleDBOffset.Location = New System.Drawing.Point(16, 47)
        Me.nudSwrScaleDBOffset.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudSwrScaleDBOffset.Minimum = New Decimal(New Integer() {20, 0, 0, -2147483648})
        Me.nudSwrScaleDBOffset.Name = "nudSwrScaleDBOffset"
        Me.nudSwrScaleDBOffset.ReadOnly = True
        Me.nudSwrScaleDBOffset.Size = New System.Drawing.Size(67, 21)
        Me.nudSwrScaleDBOffset.TabIndex = 4
        Me.nudSwrScaleDBOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSwrScaleDBOffset.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(89, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Max"
        '
        'nudSwrScaleDBMax
        '
        Me.nudSwrScaleDBMax.BackColor = System.Drawing.SystemColors.Info
        Me.nudSwrScaleDBMax.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudSwrScaleDBMax.Location = New System.Drawing.Point(16, 20)
        Me.nudSwrScaleDBMax.Maximum = New Decimal(New Integer() {80, 0, 0, 0})
        Me.nudSwrScaleDBMax.Minimum = New Decimal(New Integer() {80, 0, 0, -2147483648})
        Me.nudSwrScaleDBMax.Name = "nudSwrScaleDBMax"
        Me.nudSwrScaleDBMax.ReadOnly = True
        Me.nudSwrScaleDBMax.Size = New System.Drawing.Size(67, 21)
        Me.nudSwrScaleDBMax.TabIndex = 2
        Me.nudSwrScaleDBMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSwrScaleDBMax.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'ckb0dBlevel
        '
        Me.ckb0dBlevel.AutoSize = True
        Me.ckb0dBlevel.Location = New System.Drawing.Point(25, 87)
        Me.ckb0dBlevel.Name = "ckb0dBlevel"
        Me.ckb0dBlevel.Size = New System.Drawing.Size(119, 17)
        Me.ckb0dBlevel.TabIndex = 15
        Me.ckb0dBlevel.Text = "Show 0dB Volt level"
        Me.ckb0dBlevel.UseVisualStyleBackColor = True
        Me.ckb0dBlevel.Visible = False
        '
        'ckbShowMarker
        '
        Me.ckbShowMarker.AutoSize = True
        Me.ckbShowMarker.BackColor = System.Drawing.Color.Transparent
        Me.ckbShowMarker.Location = New System.Drawing.Point(25, 64)
        Me.ckbShowMarker.Name = "ckbShowMarker"
        Me.ckbShowMarker.Size = New System.Drawing.Size(88, 17)
        Me.ckbShowMarker.TabIndex = 14
        Me.ckbShowMarker.Text = "Show marker"
        Me.ckbShowMarker.UseVisualStyleBackColor = False
        '
        'ckbScaleName
        '
        Me.ckbScaleName.AutoSize = True
        Me.ckbScaleName.BackColor = System.Drawing.Color.Transparent
        Me.ckbScaleName.Location = New System.Drawing.Point(25, 41)
        Me.ckbScaleName.Name = "ckbScaleName"
        Me.ckbScaleName.Size = New System.Drawing.Size(108, 17)
        Me.ckbScaleName.TabIndex = 11
        Me.ckbScaleName.Text = "Show scale name"
        Me.ckbScaleName.UseVisualStyleBackColor = False
        '
        'ckbCursorPosition
        '
        Me.ckbCursorPosition.AutoSize = True
        Me.ckbCursorPosition.BackColor = System.Drawing.Color.Transparent
        Me.ckbCursorPosition.Location = New System.Drawing.Point(25, 18)
        Me.ckbCursorPosition.Name = "ckbCursorPosition"
        Me.ckbCursorPosition.Size = New System.Drawing.Size(207, 17)
        Me.ckbCursorPosition.TabIndex = 1
        Me.ckbCursorPosition.Text = "Show cursor position (linked to figure)"
        Me.ckbCursorPosition.UseVisualStyleBackColor = False
        '
        'tblColorScreen
        '
        Me.tblColorScreen.Controls.Add(Me.gbColorSWR)
        Me.tblColorScreen.Controls.Add(Me.gbColorMultiscan)
        Me.tblColorScreen.Controls.Add(Me.btnColSwrDefault)
        Me.tblColorScreen.Controls.Add(Me.gbColorBase)
        Me.tblColorScreen.Location = New System.Drawing.Point(4, 22)
        Me.tblColorScreen.Name = "tblColorScreen"
        Me.tblColorScreen.Padding = New System.Windows.Forms.Padding(3)
        Me.tblColorScreen.Size = New System.Drawing.Size(435, 310)
        Me.tblColorScreen.TabIndex = 6
        Me.tblColorScreen.Text = "Screen Color"
        Me.tblColorScreen.UseVisualStyleBackColor = True
        '
        'gbColorSWR
        '
        Me.gbColorSWR.Controls.Add(Me.btnColSwrFigure)
        Me.gbColorSWR.Controls.Add(Me.Label21)
        Me.gbColorSWR.Location = New System.Drawing.Point(243, 6)
        Me.gbColorSWR.Name = "gbColorSWR"
        Me.gbColorSWR.Size = New System.Drawing.Size(149, 79)
        Me.gbColorSWR.TabIndex = 5
        Me.gbColorSWR.TabStop = False
        Me.gbColorSWR.Text = "SWR"
        '
        'btnColSwrFigure
        '
        Me.btnColSwrFigure.Location = New System.Drawing.Point(88, 28)
        Me.btnColSwrFigure.Name = "btnColSwrFigure"
        Me.btnColSwrFigure.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrFigure.TabIndex = 10
        Me.btnColSwrFigure.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(4, 25)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(78, 22)
        Me.Label21.TabIndex = 9
        Me.Label21.Text = "SWR / RL"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbColorMultiscan
        '
        Me.gbColorMultiscan.Controls.Add(Me.btnColMulti3)
        Me.gbColorMultiscan.Controls.Add(Me.btnColMulti2)
        Me.gbColorMultiscan.Controls.Add(Me.btnColMulti1)
        Me.gbColorMultiscan.Controls.Add(Me.Label23)
        Me.gbColorMultiscan.Controls.Add(Me.Label24)
        Me.gbColorMultiscan.Controls.Add(Me.Label25)
        Me.gbColorMultiscan.Location = New System.Drawing.Point(243, 98)
        Me.gbColorMultiscan.Name = "gbColorMultiscan"
        Me.gbColorMultiscan.Size = New System.Drawing.Size(149, 98)
        Me.gbColorMultiscan.TabIndex = 4
        Me.gbColorMultiscan.TabStop = False
        Me.gbColorMultiscan.Text = "MultiScan"
        '
        'btnColMulti3
        '
        Me.btnColMulti3.Location = New System.Drawing.Point(92, 70)
        Me.btnColMulti3.Name = "btnColMulti3"
        Me.btnColMulti3.Size = New System.Drawing.Size(43, 17)
        Me.btnColMulti3.TabIndex = 6
        Me.btnColMulti3.UseVisualStyleBackColor = True
        '
        'btnColMulti2
        '
        Me.btnColMulti2.Location = New System.Drawing.Point(92, 45)
        Me.btnColMulti2.Name = "btnColMulti2"
        Me.btnColMulti2.Size = New System.Drawing.Size(43, 17)
        Me.btnColMulti2.TabIndex = 5
        Me.btnColMulti2.UseVisualStyleBackColor = True
        '
        'btnColMulti1
        '
        Me.btnColMulti1.Location = New System.Drawing.Point(92, 20)
        Me.btnColMulti1.Name = "btnColMulti1"
        Me.btnColMulti1.Size = New System.Drawing.Size(43, 17)
        Me.btnColMulti1.TabIndex = 4
        Me.btnColMulti1.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 72)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(78, 13)
        Me.Label23.TabIndex = 3
        Me.Label23.Text = "Graph 3"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(8, 22)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(78, 13)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "Graph 1"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(8, 47)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(78, 13)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "Graph 2"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnColSwrDefault
        '
        Me.btnColSwrDefault.Location = New System.Drawing.Point(328, 268)
        Me.btnColSwrDefault.Name = "btnColSwrDefault"
        Me.btnColSwrDefault.Size = New System.Drawing.Size(64, 20)
        Me.btnColSwrDefault.TabIndex = 6
        Me.btnColSwrDefault.Text = "Default"
        Me.btnColSwrDefault.UseVisualStyleBackColor = True
        '
        'gbColorBase
        '
        Me.gbColorBase.Controls.Add(Me.Label28)
        Me.gbColorBase.Controls.Add(Me.btnColSwrBands)
        Me.gbColorBase.Controls.Add(Me.btnColSwrCursor)
        Me.gbColorBase.Controls.Add(Me.Label43)
        Me.gbColorBase.Controls.Add(Me.btnColSwrMarker)
        Me.gbColorBase.Controls.Add(Me.Label20)
        Me.gbColorBase.Controls.Add(Me.btnColSWRbg)
        Me.gbColorBase.Controls.Add(Me.GroupBox4)
        Me.gbColorBase.Controls.Add(Me.GroupBox3)
        Me.gbColorBase.Controls.Add(Me.Label14)
        Me.gbColorBase.Location = New System.Drawing.Point(20, 3)
        Me.gbColorBase.Name = "gbColorBase"
        Me.gbColorBase.Size = New System.Drawing.Size(173, 298)
        Me.gbColorBase.TabIndex = 0
        Me.gbColorBase.TabStop = False
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(16, 71)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(78, 22)
        Me.Label28.TabIndex = 12
        Me.Label28.Text = "Cursor"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnColSwrBands
        '
        Me.btnColSwrBands.Location = New System.Drawing.Point(100, 54)
        Me.btnColSwrBands.Name = "btnColSwrBands"
        Me.btnColSwrBands.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrBands.TabIndex = 11
        Me.btnColSwrBands.UseVisualStyleBackColor = True
        '
        'btnColSwrCursor
        '
        Me.btnColSwrCursor.Location = New System.Drawing.Point(100, 74)
        Me.btnColSwrCursor.Name = "btnColSwrCursor"
        Me.btnColSwrCursor.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrCursor.TabIndex = 10
        Me.btnColSwrCursor.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(16, 51)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(78, 22)
        Me.Label43.TabIndex = 9
        Me.Label43.Text = "Band marker"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnColSwrMarker
        '
        Me.btnColSwrMarker.Location = New System.Drawing.Point(100, 34)
        Me.btnColSwrMarker.Name = "btnColSwrMarker"
        Me.btnColSwrMarker.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrMarker.TabIndex = 8
        Me.btnColSwrMarker.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(16, 31)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(78, 22)
        Me.Label20.TabIndex = 7
        Me.Label20.Text = "Marker"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnColSWRbg
        '
        Me.btnColSWRbg.Location = New System.Drawing.Point(100, 14)
        Me.btnColSWRbg.Name = "btnColSWRbg"
        Me.btnColSWRbg.Size = New System.Drawing.Size(43, 17)
        Me.btnColSWRbg.TabIndex = 5
        Me.btnColSWRbg.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnColSwrV1)
        Me.GroupBox4.Controls.Add(Me.Label30)
        Me.GroupBox4.Controls.Add(Me.btnColSwrV2)
        Me.GroupBox4.Controls.Add(Me.btnColSwrVCenter)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 196)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(154, 93)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Vertical Grid"
        '
        'btnColSwrV1
        '
        Me.btnColSwrV1.Location = New System.Drawing.Point(92, 72)
        Me.btnColSwrV1.Name = "btnColSwrV1"
        Me.btnColSwrV1.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrV1.TabIndex = 8
        Me.btnColSwrV1.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(8, 70)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(78, 20)
        Me.Label30.TabIndex = 7
        Me.Label30.Text = "Frequency 2"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnColSwrV2
        '
        Me.btnColSwrV2.Location = New System.Drawing.Point(92, 45)
        Me.btnColSwrV2.Name = "btnColSwrV2"
        Me.btnColSwrV2.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrV2.TabIndex = 6
        Me.btnColSwrV2.UseVisualStyleBackColor = True
        '
        'btnColSwrVCenter
        '
        Me.btnColSwrVCenter.Location = New System.Drawing.Point(92, 20)
        Me.btnColSwrVCenter.Name = "btnColSwrVCenter"
        Me.btnColSwrVCenter.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrVCenter.TabIndex = 5
        Me.btnColSwrVCenter.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 43)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 20)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Frequency 1"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(78, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Center"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnColSwrH3)
        Me.GroupBox3.Controls.Add(Me.btnColSwrH1)
        Me.GroupBox3.Controls.Add(Me.btnColSwrH2)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 92)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(154, 98)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Horizontal Grid"
        '
        'btnColSwrH3
        '
        Me.btnColSwrH3.Location = New System.Drawing.Point(92, 70)
        Me.btnColSwrH3.Name = "btnColSwrH3"
        Me.btnColSwrH3.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrH3.TabIndex = 6
        Me.btnColSwrH3.UseVisualStyleBackColor = True
        '
        'btnColSwrH1
        '
        Me.btnColSwrH1.Location = New System.Drawing.Point(92, 45)
        Me.btnColSwrH1.Name = "btnColSwrH1"
        Me.btnColSwrH1.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrH1.TabIndex = 5
        Me.btnColSwrH1.UseVisualStyleBackColor = True
        '
        'btnColSwrH2
        '
        Me.btnColSwrH2.Location = New System.Drawing.Point(92, 20)
        Me.btnColSwrH2.Name = "btnColSwrH2"
        Me.btnColSwrH2.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrH2.TabIndex = 4
        Me.btnColSwrH2.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(8, 72)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(78, 13)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "SWR"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(78, 13)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = " dB"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 47)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(78, 13)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "dB dotted line"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(16, 11)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(78, 22)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Background"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tblColorPrint
        '
        Me.tblColorPrint.Controls.Add(Me.GroupBox1)
        Me.tblColorPrint.Controls.Add(Me.GroupBox2)
        Me.tblColorPrint.Controls.Add(Me.btnColSwrDefaultPrint)
        Me.tblColorPrint.Controls.Add(Me.GroupBox8)
        Me.tblColorPrint.Location = New System.Drawing.Point(4, 22)
        Me.tblColorPrint.Name = "tblColorPrint"
        Me.tblColorPrint.Padding = New System.Windows.Forms.Padding(3)
        Me.tblColorPrint.Size = New System.Drawing.Size(435, 310)
        Me.tblColorPrint.TabIndex = 8
        Me.tblColorPrint.Text = "Printer Color"
        Me.tblColorPrint.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnColSwrFigurePrint)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Location = New System.Drawing.Point(243, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(149, 79)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SWR"
        '
        'btnColSwrFigurePrint
        '
        Me.btnColSwrFigurePrint.Location = New System.Drawing.Point(88, 28)
        Me.btnColSwrFigurePrint.Name = "btnColSwrFigurePrint"
        Me.btnColSwrFigurePrint.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrFigurePrint.TabIndex = 10
        Me.btnColSwrFigurePrint.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(4, 25)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(78, 22)
        Me.Label31.TabIndex = 9
        Me.Label31.Text = "SWR / RL"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnColMulti3Print)
        Me.GroupBox2.Controls.Add(Me.btnColMulti2Print)
        Me.GroupBox2.Controls.Add(Me.btnColMulti1Print)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.Label33)
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Location = New System.Drawing.Point(243, 98)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(149, 98)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "MultiScan"
        '
        'btnColMulti3Print
        '
        Me.btnColMulti3Print.Location = New System.Drawing.Point(92, 70)
        Me.btnColMulti3Print.Name = "btnColMulti3Print"
        Me.btnColMulti3Print.Size = New System.Drawing.Size(43, 17)
        Me.btnColMulti3Print.TabIndex = 6
        Me.btnColMulti3Print.UseVisualStyleBackColor = True
        '
        'btnColMulti2Print
        '
        Me.btnColMulti2Print.Location = New System.Drawing.Point(92, 45)
        Me.btnColMulti2Print.Name = "btnColMulti2Print"
        Me.btnColMulti2Print.Size = New System.Drawing.Size(43, 17)
        Me.btnColMulti2Print.TabIndex = 5
        Me.btnColMulti2Print.UseVisualStyleBackColor = True
        '
        'btnColMulti1Print
        '
        Me.btnColMulti1Print.Location = New System.Drawing.Point(92, 20)
        Me.btnColMulti1Print.Name = "btnColMulti1Print"
        Me.btnColMulti1Print.Size = New System.Drawing.Size(43, 17)
        Me.btnColMulti1Print.TabIndex = 4
        Me.btnColMulti1Print.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(8, 72)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(78, 13)
        Me.Label32.TabIndex = 3
        Me.Label32.Text = "Graph 3"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(8, 22)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(78, 13)
        Me.Label33.TabIndex = 1
        Me.Label33.Text = "Graph 1"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(8, 47)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(78, 13)
        Me.Label34.TabIndex = 2
        Me.Label34.Text = "Graph 2"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnColSwrDefaultPrint
        '
        Me.btnColSwrDefaultPrint.Location = New System.Drawing.Point(328, 268)
        Me.btnColSwrDefaultPrint.Name = "btnColSwrDefaultPrint"
        Me.btnColSwrDefaultPrint.Size = New System.Drawing.Size(64, 20)
        Me.btnColSwrDefaultPrint.TabIndex = 10
        Me.btnColSwrDefaultPrint.Text = "Default"
        Me.btnColSwrDefaultPrint.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label44)
        Me.GroupBox8.Controls.Add(Me.btnColSwrBandsPrint)
        Me.GroupBox8.Controls.Add(Me.btnColSwrMarkerPrint)
        Me.GroupBox8.Controls.Add(Me.Label36)
        Me.GroupBox8.Controls.Add(Me.btnColSWRbgPrint)
        Me.GroupBox8.Controls.Add(Me.GroupBox9)
        Me.GroupBox8.Controls.Add(Me.GroupBox10)
        Me.GroupBox8.Controls.Add(Me.Label42)
        Me.GroupBox8.Location = New System.Drawing.Point(20, 3)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(173, 298)
        Me.GroupBox8.TabIndex = 7
        Me.GroupBox8.TabStop = False
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(16, 51)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(78, 22)
        Me.Label44.TabIndex = 10
        Me.Label44.Text = "Band marker"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnColSwrBandsPrint
        '
        Me.btnColSwrBandsPrint.Location = New System.Drawing.Point(100, 54)
        Me.btnColSwrBandsPrint.Name = "btnColSwrBandsPrint"
        Me.btnColSwrBandsPrint.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrBandsPrint.TabIndex = 9
        Me.btnColSwrBandsPrint.UseVisualStyleBackColor = True
        '
        'btnColSwrMarkerPrint
        '
        Me.btnColSwrMarkerPrint.Location = New System.Drawing.Point(100, 34)
        Me.btnColSwrMarkerPrint.Name = "btnColSwrMarkerPrint"
        Me.btnColSwrMarkerPrint.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrMarkerPrint.TabIndex = 8
        Me.btnColSwrMarkerPrint.UseVisualStyleBackColor = True
        Me.btnColSwrMarkerPrint.Visible = False
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(16, 31)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(78, 22)
        Me.Label36.TabIndex = 7
        Me.Label36.Text = "Marker"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label36.Visible = False
        '
        'btnColSWRbgPrint
        '
        Me.btnColSWRbgPrint.Location = New System.Drawing.Point(100, 14)
        Me.btnColSWRbgPrint.Name = "btnColSWRbgPrint"
        Me.btnColSWRbgPrint.Size = New System.Drawing.Size(43, 17)
        Me.btnColSWRbgPrint.TabIndex = 5
        Me.btnColSWRbgPrint.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.btnColSwrV1Print)
        Me.GroupBox9.Controls.Add(Me.Label35)
        Me.GroupBox9.Controls.Add(Me.btnColSwrV2Print)
        Me.GroupBox9.Controls.Add(Me.btnColSwrVCenterPrint)
        Me.GroupBox9.Controls.Add(Me.Label37)
        Me.GroupBox9.Controls.Add(Me.Label38)
        Me.GroupBox9.Location = New System.Drawing.Point(8, 196)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(154, 93)
        Me.GroupBox9.TabIndex = 4
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Vertical Grid"
        '
        'btnColSwrV1Print
        '
        Me.btnColSwrV1Print.Location = New System.Drawing.Point(92, 72)
        Me.btnColSwrV1Print.Name = "btnColSwrV1Print"
        Me.btnColSwrV1Print.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrV1Print.TabIndex = 8
        Me.btnColSwrV1Print.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(8, 70)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(78, 20)
        Me.Label35.TabIndex = 7
        Me.Label35.Text = "Frequency 2"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnColSwrV2Print
        '
        Me.btnColSwrV2Print.Location = New System.Drawing.Point(92, 45)
        Me.btnColSwrV2Print.Name = "btnColSwrV2Print"
        Me.btnColSwrV2Print.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrV2Print.TabIndex = 6
        Me.btnColSwrV2Print.UseVisualStyleBackColor = True
        '
        'btnColSwrVCenterPrint
        '
        Me.btnColSwrVCenterPrint.Location = New System.Drawing.Point(92, 20)
        Me.btnColSwrVCenterPrint.Name = "btnColSwrVCenterPrint"
        Me.btnColSwrVCenterPrint.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrVCenterPrint.TabIndex = 5
        Me.btnColSwrVCenterPrint.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(8, 43)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(78, 20)
        Me.Label37.TabIndex = 1
        Me.Label37.Text = "Frequency 1"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(8, 22)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(78, 13)
        Me.Label38.TabIndex = 0
        Me.Label38.Text = "Center"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.btnColSwrH3Print)
        Me.GroupBox10.Controls.Add(Me.btnColSwrH1Print)
        Me.GroupBox10.Controls.Add(Me.btnColSwrH2Print)
        Me.GroupBox10.Controls.Add(Me.Label39)
        Me.GroupBox10.Controls.Add(Me.Label40)
        Me.GroupBox10.Controls.Add(Me.Label41)
        Me.GroupBox10.Location = New System.Drawing.Point(8, 92)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(154, 98)
        Me.GroupBox10.TabIndex = 3
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Horizontal Grid"
        '
        'btnColSwrH3Print
        '
        Me.btnColSwrH3Print.Location = New System.Drawing.Point(92, 70)
        Me.btnColSwrH3Print.Name = "btnColSwrH3Print"
        Me.btnColSwrH3Print.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrH3Print.TabIndex = 6
        Me.btnColSwrH3Print.UseVisualStyleBackColor = True
        '
        'btnColSwrH1Print
        '
        Me.btnColSwrH1Print.Location = New System.Drawing.Point(92, 45)
        Me.btnColSwrH1Print.Name = "btnColSwrH1Print"
        Me.btnColSwrH1Print.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrH1Print.TabIndex = 5
        Me.btnColSwrH1Print.UseVisualStyleBackColor = True
        '
        'btnColSwrH2Print
        '
        Me.btnColSwrH2Print.Location = New System.Drawing.Point(92, 20)
        Me.btnColSwrH2Print.Name = "btnColSwrH2Print"
        Me.btnColSwrH2Print.Size = New System.Drawing.Size(43, 17)
        Me.btnColSwrH2Print.TabIndex = 4
        Me.btnColSwrH2Print.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(8, 72)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(78, 13)
        Me.Label39.TabIndex = 3
        Me.Label39.Text = "SWR"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(8, 22)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(78, 13)
        Me.Label40.TabIndex = 1
        Me.Label40.Text = " dB"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(8, 47)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(78, 13)
        Me.Label41.TabIndex = 2
        Me.Label41.Text = "dB dotted line"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(14, 11)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(78, 22)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "Background"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbpDDS
        '
        Me.tbpDDS.Controls.Add(Me.cbPowerDown)
        Me.tbpDDS.Controls.Add(Me.GroupBox7)
        Me.tbpDDS.Controls.Add(Me.Label4)
        Me.tbpDDS.Controls.Add(Me.nudStepNumber)
        Me.tbpDDS.Controls.Add(Me.Label6)
        Me.tbpDDS.Controls.Add(Me.nudFrequencyMax)
        Me.tbpDDS.Controls.Add(Me.Label5)
        Me.tbpDDS.Controls.Add(Me.nudFrequencyMin)
        Me.tbpDDS.Location = New System.Drawing.Point(4, 22)
        Me.tbpDDS.Name = "tbpDDS"
        Me.tbpDDS.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpDDS.Size = New System.Drawing.Size(435, 310)
        Me.tbpDDS.TabIndex = 2
        Me.tbpDDS.Text = "Generator"
        Me.tbpDDS.UseVisualStyleBackColor = True
        '
        'cbPowerDown
        '
        Me.cbPowerDown.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.cbPowerDown, "help me!!")
        Me.cbPowerDown.Location = New System.Drawing.Point(19, 247)
        Me.cbPowerDown.Name = "cbPowerDown"
        Me.HelpProvider1.SetShowHelp(Me.cbPowerDown, True)
        Me.cbPowerDown.Size = New System.Drawing.Size(150, 17)
        Me.cbPowerDown.TabIndex = 9
        Me.cbPowerDown.Text = "Enable power-down mode"
        Me.cbPowerDown.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.nudSwrC3Max)
        Me.GroupBox7.Controls.Add(Me.nudSwrC3Min)
        Me.GroupBox7.Controls.Add(Me.tbSwrC3)
        Me.GroupBox7.Controls.Add(Me.nudSwrC2Max)
        Me.GroupBox7.Controls.Add(Me.nudSwrC2Min)
        Me.GroupBox7.Controls.Add(Me.tbSwrC2)
        Me.GroupBox7.Controls.Add(Me.nudSwrC1Max)
        Me.GroupBox7.Controls.Add(Me.nudSwrC1Min)
        Me.GroupBox7.Controls.Add(Me.tbSwrC1)
        Me.GroupBox7.Location = New System.Drawing.Point(256, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(145, 298)
        Me.GroupBox7.TabIndex = 8
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "HF Bands"
        '
        'nudSwrC3Max
        '
        Me.nudSwrC3Max.BackColor = System.Drawing.SystemColors.Info
        Me.nudSwrC3Max.Location = New System.Drawing.Point(18, 267)
        Me.nudSwrC3Max.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.nudSwrC3Max.Minimum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudSwrC3Max.Name = "nudSwrC3Max"
        Me.nudSwrC3Max.Size = New System.Drawing.Size(103, 21)
        Me.nudSwrC3Max.TabIndex = 9
        Me.nudSwrC3Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSwrC3Max.ThousandsSeparator = True
        Me.nudSwrC3Max.Value = New Decimal(New Integer() {30000000, 0, 0, 0})
        '
        'nudSwrC3Min
        '
        Me.nudSwrC3Min.BackColor = System.Drawing.SystemColors.Info
        Me.nudSwrC3Min.Location = New System.Drawing.Point(18, 240)
        Me.nudSwrC3Min.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.nudSwrC3Min.Minimum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudSwrC3Min.Name = "nudSwrC3Min"
        Me.nudSwrC3Min.Size = New System.Drawing.Size(103, 21)
        Me.nudSwrC3Min.TabIndex = 8
        Me.nudSwrC3Min.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSwrC3Min.ThousandsSeparator = True
        Me.nudSwrC3Min.Value = New Decimal(New Integer() {1000000, 0, 0, 0})
        '
        'tbSwrC3
        '
        Me.tbSwrC3.Location = New System.Drawing.Point(18, 213)
        Me.tbSwrC3.Name = "tbSwrC3"
        Me.tbSwrC3.Size = New System.Drawing.Size(103, 21)
        Me.tbSwrC3.TabIndex = 7
        Me.tbSwrC3.Text = "3"
        '
        'nudSwrC2Max
        '
        Me.nudSwrC2Max.BackColor = System.Drawing.SystemColors.Info
        Me.nudSwrC2Max.Location = New System.Drawing.Point(18, 171)
        Me.nudSwrC2Max.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.nudSwrC2Max.Minimum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudSwrC2Max.Name = "nudSwrC2Max"
        Me.nudSwrC2Max.Size = New System.Drawing.Size(103, 21)
        Me.nudSwrC2Max.TabIndex = 6
        Me.nudSwrC2Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSwrC2Max.ThousandsSeparator = True
        Me.nudSwrC2Max.Value = New Decimal(New Integer() {30000000, 0, 0, 0})
        '
        'nudSwrC2Min
        '
        Me.nudSwrC2Min.BackColor = System.Drawing.SystemColors.Info
        Me.nudSwrC2Min.Location = New System.Drawing.Point(18, 144)
        Me.nudSwrC2Min.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.nudSwrC2Min.Minimum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudSwrC2Min.Name = "nudSwrC2Min"
        Me.nudSwrC2Min.Size = New System.Drawing.Size(103, 21)
        Me.nudSwrC2Min.TabIndex = 5
        Me.nudSwrC2Min.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSwrC2Min.ThousandsSeparator = True
        Me.nudSwrC2Min.Value = New Decimal(New Integer() {1000000, 0, 0, 0})
        '
        'tbSwrC2
        '
        Me.tbSwrC2.Location = New System.Drawing.Point(18, 117)
        Me.tbSwrC2.Name = "tbSwrC2"
        Me.tbSwrC2.Size = New System.Drawing.Size(103, 21)
        Me.tbSwrC2.TabIndex = 4
        Me.tbSwrC2.Text = "2"
        '
        'nudSwrC1Max
        '
        Me.nudSwrC1Max.BackColor = System.Drawing.SystemColors.Info
        Me.nudSwrC1Max.Location = New System.Drawing.Point(18, 76)
        Me.nudSwrC1Max.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.nudSwrC1Max.Minimum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudSwrC1Max.Name = "nudSwrC1Max"
        Me.nudSwrC1Max.Size = New System.Drawing.Size(103, 21)
        Me.nudSwrC1Max.TabIndex = 3
        Me.nudSwrC1Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSwrC1Max.ThousandsSeparator = True
        Me.nudSwrC1Max.Value = New Decimal(New Integer() {30000000, 0, 0, 0})
        '
        'nudSwrC1Min
        '
        Me.nudSwrC1Min.BackColor = System.Drawing.SystemColors.Info
        Me.nudSwrC1Min.Location = New System.Drawing.Point(18, 49)
        Me.nudSwrC1Min.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.nudSwrC1Min.Minimum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudSwrC1Min.Name = "nudSwrC1Min"
        Me.nudSwrC1Min.Size = New System.Drawing.Size(103, 21)
        Me.nudSwrC1Min.TabIndex = 1
        Me.nudSwrC1Min.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSwrC1Min.ThousandsSeparator = True
        Me.nudSwrC1Min.Value = New Decimal(New Integer() {1000000, 0, 0, 0})
        '
        'tbSwrC1
        '
        Me.tbSwrC1.Location = New System.Drawing.Point(18, 22)
        Me.tbSwrC1.Name = "tbSwrC1"
        Me.tbSwrC1.Size = New System.Drawing.Size(103, 21)
        Me.tbSwrC1.TabIndex = 0
        Me.tbSwrC1.Text = "1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(128, 110)
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, True)
        Me.Label4.Size = New System.Drawing.Size(87, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Number of Steps"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudStepNumber
        '
        Me.nudStepNumber.BackColor = System.Drawing.SystemColors.Info
        Me.nudStepNumber.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudStepNumber.Location = New System.Drawing.Point(61, 106)
        Me.nudStepNumber.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.nudStepNumber.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudStepNumber.Name = "nudStepNumber"
        Me.nudStepNumber.Size = New System.Drawing.Size(61, 21)
        Me.nudStepNumber.TabIndex = 4
        Me.nudStepNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudStepNumber.ThousandsSeparator = True
        Me.nudStepNumber.Value = New Decimal(New Integer() {400, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(128, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Max Frequency (Hz)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudFrequencyMax
        '
        Me.nudFrequencyMax.BackColor = System.Drawing.SystemColors.Info
        Me.nudFrequencyMax.Location = New System.Drawing.Point(19, 56)
        Me.nudFrequencyMax.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.nudFrequencyMax.Minimum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudFrequencyMax.Name = "nudFrequencyMax"
        Me.nudFrequencyMax.Size = New System.Drawing.Size(103, 21)
        Me.nudFrequencyMax.TabIndex = 2
        Me.nudFrequencyMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudFrequencyMax.ThousandsSeparator = True
        Me.nudFrequencyMax.Value = New Decimal(New Integer() {30000000, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(128, 33)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Min Frequency (Hz)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudFrequencyMin
        '
        Me.nudFrequencyMin.BackColor = System.Drawing.SystemColors.Info
        Me.nudFrequencyMin.Location = New System.Drawing.Point(19, 29)
        Me.nudFrequencyMin.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.nudFrequencyMin.Minimum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudFrequencyMin.Name = "nudFrequencyMin"
        Me.nudFrequencyMin.Size = New System.Drawing.Size(103, 21)
        Me.nudFrequencyMin.TabIndex = 0
        Me.nudFrequencyMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudFrequencyMin.ThousandsSeparator = True
        Me.nudFrequencyMin.Value = New Decimal(New Integer() {1000000, 0, 0, 0})
        '
        'tbpRLB
        '
        Me.tbpRLB.Controls.Add(Me.Label45)
        Me.tbpRLB.Controls.Add(Me.nudNoiseFilter)
        Me.tbpRLB.Controls.Add(Me.GroupBox6)
        Me.tbpRLB.Controls.Add(Me.nudBridgeImpedance)
        Me.tbpRLB.Controls.Add(Me.Label22)
        Me.tbpRLB.Controls.Add(Me.ckbAdvancedCalib)
        Me.tbpRLB.Location = New System.Drawing.Point(4, 22)
        Me.tbpRLB.Name = "tbpRLB"
        Me.tbpRLB.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpRLB.Size = New System.Drawing.Size(435, 310)
        Me.tbpRLB.TabIndex = 4
        Me.tbpRLB.Text = "RL Bridge"
        Me.tbpRLB.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(85, 99)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(60, 13)
        Me.Label45.TabIndex = 32
        Me.Label45.Text = "Noise Filter"
        '
        'nudNoiseFilter
        '
        Me.nudNoiseFilter.Location = New System.Drawing.Point(151, 95)
        Me.nudNoiseFilter.Maximum = New Decimal(New Integer() {250, 0, 0, 0})
        Me.nudNoiseFilter.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNoiseFilter.Name = "nudNoiseFilter"
        Me.nudNoiseFilter.Size = New System.Drawing.Size(58, 21)
        Me.nudNoiseFilter.TabIndex = 31
        Me.nudNoiseFilter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudNoiseFilter.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnClearCalib)
        Me.GroupBox6.Controls.Add(Me.TextBox2)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.nudVrefPlus)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Controls.Add(Me.nudCalibStep)
        Me.GroupBox6.Location = New System.Drawing.Point(14, 122)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(406, 171)
        Me.GroupBox6.TabIndex = 30
        Me.GroupBox6.TabStop = False
        '
        'btnClearCalib
        '
        Me.btnClearCalib.Location = New System.Drawing.Point(84, 114)
        Me.btnClearCalib.Name = "btnClearCalib"
        Me.btnClearCalib.Size = New System.Drawing.Size(120, 24)
        Me.btnClearCalib.TabIndex = 30
        Me.btnClearCalib.Text = "Clear Calibration"
        Me.btnClearCalib.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(232, 32)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(135, 118)
        Me.TextBox2.TabIndex = 29
        Me.TextBox2.Text = "Any change of these values requires " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to rec" & _
            "alibrate the RL Bridge."
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(63, 72)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(77, 13)
        Me.Label27.TabIndex = 26
        Me.Label27.Text = "VRef Plus (mV)"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudVrefPlus
        '
        Me.nudVrefPlus.Location = New System.Drawing.Point(146, 68)
        Me.nudVrefPlus.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.nudVrefPlus.Name = "nudVrefPlus"
        Me.nudVrefPlus.Size = New System.Drawing.Size(58, 21)
        Me.nudVrefPlus.TabIndex = 25
        Me.nudVrefPlus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudVrefPlus.ThousandsSeparator = True
        Me.nudVrefPlus.Value = New Decimal(New Integer() {2500, 0, 0, 0})
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(29, 38)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(111, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Calibration step (KHz)"
        '
        'nudCalibStep
        '
        Me.nudCalibStep.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudCalibStep.Location = New System.Drawing.Point(146, 34)
        Me.nudCalibStep.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudCalibStep.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudCalibStep.Name = "nudCalibStep"
        Me.nudCalibStep.Size = New System.Drawing.Size(58, 21)
        Me.nudCalibStep.TabIndex = 21
        Me.nudCalibStep.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCalibStep.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'nudBridgeImpedance
        '
        Me.nudBridgeImpedance.Location = New System.Drawing.Point(151, 66)
        Me.nudBridgeImpedance.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudBridgeImpedance.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudBridgeImpedance.Name = "nudBridgeImpedance"
        Me.nudBridgeImpedance.Size = New System.Drawing.Size(58, 21)
        Me.nudBridgeImpedance.TabIndex = 24
        Me.nudBridgeImpedance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudBridgeImpedance.ThousandsSeparator = True
        Me.nudBridgeImpedance.Value = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudBridgeImpedance.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(21, 68)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(124, 13)
        Me.Label22.TabIndex = 23
        Me.Label22.Text = "Bridge impedance (Ohm)"
        Me.Label22.Visible = False
        '
        'ckbAdvancedCalib
        '
        Me.ckbAdvancedCalib.AutoSize = True
        Me.ckbAdvancedCalib.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ckbAdvancedCalib.Location = New System.Drawing.Point(37, 34)
        Me.ckbAdvancedCalib.Name = "ckbAdvancedCalib"
        Me.ckbAdvancedCalib.Size = New System.Drawing.Size(128, 17)
        Me.ckbAdvancedCalib.TabIndex = 20
        Me.ckbAdvancedCalib.Text = "Advanced Calibration"
        Me.ckbAdvancedCalib.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ckbAdvancedCalib.UseVisualStyleBackColor = True
        '
        'tbpCommPort
        '
        Me.tbpCommPort.Controls.Add(Me.lbPort)
        Me.tbpCommPort.Controls.Add(Me.GroupBox5)
        Me.tbpCommPort.Location = New System.Drawing.Point(4, 22)
        Me.tbpCommPort.Name = "tbpCommPort"
        Me.tbpCommPort.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpCommPort.Size = New System.Drawing.Size(435, 310)
        Me.tbpCommPort.TabIndex = 7
        Me.tbpCommPort.Text = "Comm"
        Me.tbpCommPort.UseVisualStyleBackColor = True
        '
        'lbPort
        '
        Me.lbPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbPort.Enabled = False
        Me.lbPort.FormattingEnabled = True
        Me.lbPort.Location = New System.Drawing.Point(347, 39)
        Me.lbPort.Name = "lbPort"
        Me.lbPort.Size = New System.Drawing.Size(67, 199)
        Me.lbPort.TabIndex = 35
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.tbForcedPort)
        Me.GroupBox5.Controls.Add(Me.Label48)
        Me.GroupBox5.Controls.Add(Me.cmbDriver)
        Me.GroupBox5.Controls.Add(Me.chbForceConnectio)
        Me.GroupBox5.Controls.Add(Me.nudCmdDelay)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Location = New System.Drawing.Point(19, 18)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(313, 229)
        Me.GroupBox5.TabIndex = 25
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Communication Port"
        '
        'tbForcedPort
        '
        Me.tbForcedPort.Location = New System.Drawing.Point(245, 24)
        Me.tbForcedPort.Name = "tbForcedPort"
        Me.tbForcedPort.Size = New System.Drawing.Size(47, 21)
        Me.tbForcedPort.TabIndex = 25
        Me.tbForcedPort.Text = "COM1"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(74, 28)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(36, 13)
        Me.Label48.TabIndex = 24
        Me.Label48.Text = "Driver"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbDriver
        '
        Me.cmbDriver.FormattingEnabled = True
        Me.cmbDriver.Items.AddRange(New Object() {"HID", "BT0"})
        Me.cmbDriver.Location = New System.Drawing.Point(19, 24)
        Me.cmbDriver.Name = "cmbDriver"
        Me.cmbDriver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbDriver.Size = New System.Drawing.Size(50, 21)
        Me.cmbDriver.TabIndex = 23
        '
        'chbForceConnectio
        '
        Me.chbForceConnectio.AutoSize = True
        Me.chbForceConnectio.Location = New System.Drawing.Point(139, 26)
        Me.chbForceConnectio.Name = "chbForceConnectio"
        Me.chbForceConnectio.Size = New System.Drawing.Size(109, 17)
        Me.chbForceConnectio.TabIndex = 22
        Me.chbForceConnectio.Text = "Force to Connect"
        Me.chbForceConnectio.UseVisualStyleBackColor = True
        '
        'nudCmdDelay
        '
        Me.nudCmdDelay.BackColor = System.Drawing.SystemColors.Info
        Me.nudCmdDelay.Location = New System.Drawing.Point(19, 60)
        Me.nudCmdDelay.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudCmdDelay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCmdDelay.Name = "nudCmdDelay"
        Me.HelpProvider1.SetShowHelp(Me.nudCmdDelay, True)
        Me.nudCmdDelay.Size = New System.Drawing.Size(50, 21)
        Me.nudCmdDelay.TabIndex = 13
        Me.nudCmdDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCmdDelay.ThousandsSeparator = True
        Me.nudCmdDelay.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(74, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(143, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Command Delay time (mSec)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbpAdvanced
        '
        Me.tbpAdvanced.Controls.Add(Me.btnDefault)
        Me.tbpAdvanced.Controls.Add(Me.Label46)
        Me.tbpAdvanced.Controls.Add(Me.tbCsvSeparator)
        Me.tbpAdvanced.Controls.Add(Me.cbScanSpeed)
        Me.tbpAdvanced.Controls.Add(Me.btnTestScanTime)
        Me.tbpAdvanced.Controls.Add(Me.ckbExpertMode)
        Me.tbpAdvanced.Controls.Add(Me.ckbChannel2)
        Me.tbpAdvanced.Location = New System.Drawing.Point(4, 22)
        Me.tbpAdvanced.Name = "tbpAdvanced"
        Me.tbpAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpAdvanced.Size = New System.Drawing.Size(435, 310)
        Me.tbpAdvanced.TabIndex = 9
        Me.tbpAdvanced.Text = "Advanced"
        Me.tbpAdvanced.UseVisualStyleBackColor = True
        '
        'btnDefault
        '
        Me.btnDefault.Location = New System.Drawing.Point(279, 170)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(121, 24)
        Me.btnDefault.TabIndex = 41
        Me.btnDefault.Text = "Factory Default"
        Me.btnDefault.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(35, 40)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(76, 13)
        Me.Label46.TabIndex = 40
        Me.Label46.Text = "CSV separator"
        '
        'tbCsvSeparator
        '
        Me.tbCsvSeparator.Location = New System.Drawing.Point(117, 36)
        Me.tbCsvSeparator.Name = "tbCsvSeparator"
        Me.tbCsvSeparator.Size = New System.Drawing.Size(34, 21)
        Me.tbCsvSeparator.TabIndex = 39
        Me.tbCsvSeparator.Text = ";"
        Me.tbCsvSeparator.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbScanSpeed
        '
        Me.cbScanSpeed.AutoSize = True
        Me.cbScanSpeed.Location = New System.Drawing.Point(38, 147)
        Me.cbScanSpeed.Name = "cbScanSpeed"
        Me.cbScanSpeed.Size = New System.Drawing.Size(65, 17)
        Me.cbScanSpeed.TabIndex = 38
        Me.cbScanSpeed.Text = "Min time"
        Me.cbScanSpeed.UseVisualStyleBackColor = True
        Me.cbScanSpeed.Visible = False
        '
        'btnTestScanTime
        '
        Me.btnTestScanTime.Location = New System.Drawing.Point(38, 170)
        Me.btnTestScanTime.Name = "btnTestScanTime"
        Me.btnTestScanTime.Size = New System.Drawing.Size(120, 24)
        Me.btnTestScanTime.TabIndex = 35
        Me.btnTestScanTime.Text = "Evaluate Scan Time"
        Me.btnTestScanTime.UseVisualStyleBackColor = True
        Me.btnTestScanTime.Visible = False
        '
        'ckbExpertMode
        '
        Me.ckbExpertMode.AutoSize = True
        Me.ckbExpertMode.Location = New System.Drawing.Point(38, 94)
        Me.ckbExpertMode.Name = "ckbExpertMode"
        Me.ckbExpertMode.Size = New System.Drawing.Size(138, 17)
        Me.ckbExpertMode.TabIndex = 36
        Me.ckbExpertMode.Text = "Scan Time Expert mode"
        Me.ckbExpertMode.UseVisualStyleBackColor = True
        Me.ckbExpertMode.Visible = False
        '
        'ckbChannel2
        '
        Me.ckbChannel2.AutoSize = True
        Me.ckbChannel2.Location = New System.Drawing.Point(38, 71)
        Me.ckbChannel2.Name = "ckbChannel2"
        Me.ckbChannel2.Size = New System.Drawing.Size(129, 17)
        Me.ckbChannel2.TabIndex = 37
        Me.ckbChannel2.Text = "RF Meter Channel #2"
        Me.ckbChannel2.UseVisualStyleBackColor = True
        Me.ckbChannel2.Visible = False
        '
        'tbpDebug
        '
        Me.tbpDebug.Controls.Add(Me.Label29)
        Me.tbpDebug.Controls.Add(Me.nudStepTimeMin)
        Me.tbpDebug.Controls.Add(Me.btnElapsedTime)
        Me.tbpDebug.Controls.Add(Me.cbEnableLog)
        Me.tbpDebug.Controls.Add(Me.Label12)
        Me.tbpDebug.Controls.Add(Me.txtLogPath)
        Me.tbpDebug.Controls.Add(Me.btnLogPath)
        Me.tbpDebug.Controls.Add(Me.ckbDebug)
        Me.tbpDebug.Location = New System.Drawing.Point(4, 22)
        Me.tbpDebug.Name = "tbpDebug"
        Me.tbpDebug.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpDebug.Size = New System.Drawing.Size(435, 310)
        Me.tbpDebug.TabIndex = 5
        Me.tbpDebug.Text = "Debug"
        Me.tbpDebug.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(76, 191)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(101, 13)
        Me.Label29.TabIndex = 33
        Me.Label29.Text = "Min Step Time mSec"
        '
        'nudStepTimeMin
        '
        Me.nudStepTimeMin.Location = New System.Drawing.Point(25, 189)
        Me.nudStepTimeMin.Name = "nudStepTimeMin"
        Me.nudStepTimeMin.Size = New System.Drawing.Size(45, 21)
        Me.nudStepTimeMin.TabIndex = 32
        Me.nudStepTimeMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnElapsedTime
        '
        Me.btnElapsedTime.Location = New System.Drawing.Point(25, 228)
        Me.btnElapsedTime.Name = "btnElapsedTime"
        Me.btnElapsedTime.Size = New System.Drawing.Size(120, 24)
        Me.btnElapsedTime.TabIndex = 24
        Me.btnElapsedTime.Text = "Evaluate Scan Time"
        Me.btnElapsedTime.UseVisualStyleBackColor = True
        '
        'cbEnableLog
        '
        Me.cbEnableLog.AutoSize = True
        Me.cbEnableLog.Location = New System.Drawing.Point(25, 60)
        Me.cbEnableLog.Name = "cbEnableLog"
        Me.cbEnableLog.Size = New System.Drawing.Size(112, 17)
        Me.cbEnableLog.TabIndex = 11
        Me.cbEnableLog.Text = "Enable Debug Log"
        Me.cbEnableLog.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(56, 80)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(140, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "[SWRAnalyzer.log] file path"
        '
        'txtLogPath
        '
        Me.txtLogPath.Enabled = False
        Me.txtLogPath.Location = New System.Drawing.Point(59, 96)
        Me.txtLogPath.Name = "txtLogPath"
        Me.txtLogPath.Size = New System.Drawing.Size(336, 21)
        Me.txtLogPath.TabIndex = 2
        '
        'btnLogPath
        '
        Me.btnLogPath.Location = New System.Drawing.Point(25, 95)
        Me.btnLogPath.Name = "btnLogPath"
        Me.btnLogPath.Size = New System.Drawing.Size(28, 21)
        Me.btnLogPath.TabIndex = 1
        Me.btnLogPath.Text = ".."
        Me.btnLogPath.UseVisualStyleBackColor = True
        '
        'ckbDebug
        '
        Me.ckbDebug.AutoSize = True
        Me.ckbDebug.Location = New System.Drawing.Point(25, 18)
        Me.ckbDebug.Name = "ckbDebug"
        Me.ckbDebug.Size = New System.Drawing.Size(86, 17)
        Me.ckbDebug.TabIndex = 0
        Me.ckbDebug.Text = "Debug Mode"
        Me.ckbDebug.UseVisualStyleBackColor = True
        '
        'lblEvaluate
        '
        Me.lblEvaluate.AutoSize = True
        Me.lblEvaluate.BackColor = System.Drawing.Color.LightYellow
        Me.lblEvaluate.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEvaluate.ForeColor = System.Drawing.Color.Red
        Me.lblEvaluate.Location = New System.Drawing.Point(22, 340)
        Me.lblEvaluate.Name = "lblEvaluate"
        Me.lblEvaluate.Size = New System.Drawing.Size(201, 33)
        Me.lblEvaluate.TabIndex = 29
        Me.lblEvaluate.Text = "PLEASE WAIT"
        Me.lblEvaluate.Visible = False
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(371, 346)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(77, 27)
        Me.btnExit.TabIndex = 1
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(288, 346)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(77, 27)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'frmSetUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(452, 377)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.lblEvaluate)
        Me.Controls.Add(Me.tcSetUp)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetUp"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SetUp"
        Me.TopMost = True
        Me.tcSetUp.ResumeLayout(False)
        Me.tbpGraphic.ResumeLayout(False)
        Me.tbpGraphic.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.nudScanEdge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBandRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudScaleVoltMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCable.ResumeLayout(False)
        Me.gbCable.PerformLayout()
        CType(Me.nudCableScale2Offset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCableScale2Max, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCableScale1Offset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCableScale1Max, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSwr.ResumeLayout(False)
        Me.gbSwr.PerformLayout()
        CType(Me.nudSwrScaleDBOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSwrScaleDBMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblColorScreen.ResumeLayout(False)
        Me.gbColorSWR.ResumeLayout(False)
        Me.gbColorMultiscan.ResumeLayout(False)
        Me.gbColorBase.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.tblColorPrint.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.tbpDDS.ResumeLayout(False)
        Me.tbpDDS.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.nudSwrC3Max, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSwrC3Min, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSwrC2Max, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSwrC2Min, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSwrC1Max, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSwrC1Min, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStepNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFrequencyMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFrequencyMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpRLB.ResumeLayout(False)
        Me.tbpRLB.PerformLayout()
        CType(Me.nudNoiseFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.nudVrefPlus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCalibStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBridgeImpedance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpCommPort.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.nudCmdDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpAdvanced.ResumeLayout(False)
        Me.tbpAdvanced.PerformLayout()
        Me.tbpDebug.ResumeLayout(False)
        Me.tbpDebug.PerformLayout()
        CType(Me.nudStepTimeMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
End Namespace
