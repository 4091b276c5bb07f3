Namespace SwrAnalyzer
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnMarker = New System.Windows.Forms.Button()
        Me.btnTable = New System.Windows.Forms.Button()
        Me.lblStep1 = New System.Windows.Forms.Label()
        Me.lblStepNumber = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsmFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPrintGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPrintTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmExportGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExportTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmImportSWRA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmImportCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmCalibrate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSetUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUserManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmWhatIsNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOneShot = New System.Windows.Forms.Button()
        Me.btnStartStop = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssLed = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssOnLine = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssSweepLed = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblScanTime = New System.Windows.Forms.Label()
        Me.btnNotes = New System.Windows.Forms.Button()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.gbScanExpert = New System.Windows.Forms.GroupBox()
        Me.nudStepTime = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nudStepFrequency = New System.Windows.Forms.NumericUpDown()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.gbStep = New System.Windows.Forms.GroupBox()
        Me.gbScan = New System.Windows.Forms.GroupBox()
        Me.rbSpeed3 = New System.Windows.Forms.RadioButton()
        Me.rbSpeed4 = New System.Windows.Forms.RadioButton()
        Me.rbSpeed2 = New System.Windows.Forms.RadioButton()
        Me.rbSpeed1 = New System.Windows.Forms.RadioButton()
        Me.tmrSweepLed = New System.Windows.Forms.Timer(Me.components)
        Me.tmrSync = New System.Windows.Forms.Timer(Me.components)
        Me.btnNoiseFilter = New System.Windows.Forms.Button()
        Me.btnPlaceHolder = New System.Windows.Forms.Button()
        Me.twsStop = New SwrAnalyzer.thumbWheelSwitch()
        Me.twsStart = New SwrAnalyzer.thumbWheelSwitch()
        Me.tpGENCW = New System.Windows.Forms.TabPage()
        Me.PanelGeneratorSwr1 = New SwrAnalyzer.panelGeneratorSwr()
        Me.pbSwr1 = New SwrAnalyzer.Framework.Controls.XpProgressBar()
        Me.tpMultiScan = New System.Windows.Forms.TabPage()
        Me.PanelMultiScan = New System.Windows.Forms.Panel()
        Me.gbMultiScan = New System.Windows.Forms.GroupBox()
        Me.tbMultiScan3 = New System.Windows.Forms.TextBox()
        Me.tbMultiScan2 = New System.Windows.Forms.TextBox()
        Me.tbMultiScan1 = New System.Windows.Forms.TextBox()
        Me.btnMultiscanClear = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tbMultiScan31 = New System.Windows.Forms.TextBox()
        Me.tbMultiScan21 = New System.Windows.Forms.TextBox()
        Me.tbMultiScan11 = New System.Windows.Forms.TextBox()
        Me.tbMultiScan30 = New System.Windows.Forms.TextBox()
        Me.tbMultiScan20 = New System.Windows.Forms.TextBox()
        Me.tbMultiScan10 = New System.Windows.Forms.TextBox()
        Me.rbMultiScan3 = New System.Windows.Forms.RadioButton()
        Me.rbMultiScan2 = New System.Windows.Forms.RadioButton()
        Me.rbMultiScan1 = New System.Windows.Forms.RadioButton()
        Me.PanelSWR2 = New SwrAnalyzer.panelSweep()
        Me.tpSwr = New System.Windows.Forms.TabPage()
        Me.PanelSWRFreq = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tbPwrERP = New System.Windows.Forms.TextBox()
        Me.tbPwrLoss = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnSwrAnalyze = New System.Windows.Forms.Button()
        Me.gbCursorSwr = New System.Windows.Forms.GroupBox()
        Me.tbCursorDbSwr = New System.Windows.Forms.TextBox()
        Me.tbCursorSwrSwr = New System.Windows.Forms.TextBox()
        Me.tbCursorFreqSwr = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gbSwrBands = New System.Windows.Forms.GroupBox()
        Me.rbSwrC3 = New System.Windows.Forms.Button()
        Me.rbSwrC2 = New System.Windows.Forms.Button()
        Me.rbSwrC1 = New System.Windows.Forms.Button()
        Me.rbSwrFull = New System.Windows.Forms.Button()
        Me.rbSwr10 = New System.Windows.Forms.Button()
        Me.rbSwr9 = New System.Windows.Forms.Button()
        Me.rbSwr8 = New System.Windows.Forms.Button()
        Me.rbSwr7 = New System.Windows.Forms.Button()
        Me.rbSwr6 = New System.Windows.Forms.Button()
        Me.rbSwr5 = New System.Windows.Forms.Button()
        Me.rbSwr4 = New System.Windows.Forms.Button()
        Me.rbSwr3 = New System.Windows.Forms.Button()
        Me.rbSwr2 = New System.Windows.Forms.Button()
        Me.rbSwr1 = New System.Windows.Forms.Button()
        Me.PanelSWR1 = New SwrAnalyzer.panelSweep()
        Me.tcSweep = New System.Windows.Forms.TabControl()
        Me.twsGenerator = New SwrAnalyzer.thumbWheelSwitch()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.gbScanExpert.SuspendLayout()
        CType(Me.nudStepTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStepFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbStep.SuspendLayout()
        Me.gbScan.SuspendLayout()
        Me.tpGENCW.SuspendLayout()
        Me.PanelGeneratorSwr1.SuspendLayout()
        Me.tpMultiScan.SuspendLayout()
        Me.PanelMultiScan.SuspendLayout()
        Me.gbMultiScan.SuspendLayout()
        Me.tpSwr.SuspendLayout()
        Me.PanelSWRFreq.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbCursorSwr.SuspendLayout()
        Me.gbSwrBands.SuspendLayout()
        Me.tcSweep.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnMarker
        '
        Me.btnMarker.Location = New System.Drawing.Point(12, 257)
        Me.btnMarker.Name = "btnMarker"
        Me.btnMarker.Size = New System.Drawing.Size(55, 25)
        Me.btnMarker.TabIndex = 5
        Me.btnMarker.Text = "Marker"
        Me.btnMarker.UseVisualStyleBackColor = True
        '
        'btnTable
        '
        Me.btnTable.Location = New System.Drawing.Point(12, 288)
        Me.btnTable.Name = "btnTable"
        Me.btnTable.Size = New System.Drawing.Size(55, 25)
        Me.btnTable.TabIndex = 6
        Me.btnTable.Text = "Table"
        Me.btnTable.UseVisualStyleBackColor = True
        '
        'lblStep1
        '
        Me.lblStep1.AutoSize = True
        Me.lblStep1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep1.Location = New System.Drawing.Point(14, 17)
        Me.lblStep1.Name = "lblStep1"
        Me.lblStep1.Size = New System.Drawing.Size(40, 13)
        Me.lblStep1.TabIndex = 7
        Me.lblStep1.Text = "StepNr"
        Me.lblStep1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStepNumber
        '
        Me.lblStepNumber.BackColor = System.Drawing.SystemColors.Window
        Me.lblStepNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStepNumber.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStepNumber.Location = New System.Drawing.Point(60, 13)
        Me.lblStepNumber.Name = "lblStepNumber"
        Me.lblStepNumber.Size = New System.Drawing.Size(44, 20)
        Me.lblStepNumber.TabIndex = 9
        Me.lblStepNumber.Tag = "0"
        Me.lblStepNumber.Text = "0"
        Me.lblStepNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmCalibrate, Me.tsmSetUp, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(945, 24)
        Me.MenuStrip1.TabIndex = 10
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tsmFile
        '
        Me.tsmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmPrintGraph, Me.tsmPrintTable, Me.ToolStripMenuItem1, Me.tsmExportGraph, Me.tsmExportTable, Me.ToolStripMenuItem2, Me.tsmImportSWRA, Me.tsmImportCSV, Me.ToolStripSeparator2, Me.tsmExit})
        Me.tsmFile.Name = "tsmFile"
        Me.tsmFile.Size = New System.Drawing.Size(35, 20)
        Me.tsmFile.Text = "File"
        '
        'tsmPrintGraph
        '
        Me.tsmPrintGraph.Name = "tsmPrintGraph"
        Me.tsmPrintGraph.Size = New System.Drawing.Size(206, 22)
        Me.tsmPrintGraph.Text = "Print Graphic"
        '
        'tsmPrintTable
        '
        Me.tsmPrintTable.Name = "tsmPrintTable"
        Me.tsmPrintTable.Size = New System.Drawing.Size(206, 22)
        Me.tsmPrintTable.Text = "Print Data Table"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(203, 6)
        '
        'tsmExportGraph
        '
        Me.tsmExportGraph.Name = "tsmExportGraph"
        Me.tsmExportGraph.Size = New System.Drawing.Size(206, 22)
        Me.tsmExportGraph.Text = "Export Graphic"
        '
        'tsmExportTable
        '
        Me.tsmExportTable.Name = "tsmExportTable"
        Me.tsmExportTable.Size = New System.Drawing.Size(206, 22)
        Me.tsmExportTable.Text = "Export Data Table"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(203, 6)
        '
        'tsmImportSWRA
        '
        Me.tsmImportSWRA.Name = "tsmImportSWRA"
        Me.tsmImportSWRA.Size = New System.Drawing.Size(206, 22)
        Me.tsmImportSWRA.Text = "Import from SWRA board"
        '
        'tsmImportCSV
        '
        Me.tsmImportCSV.Name = "tsmImportCSV"
        Me.tsmImportCSV.Size = New System.Drawing.Size(206, 22)
        Me.tsmImportCSV.Text = "Import from CSV file"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(203, 6)
        '
        'tsmExit
        '
        Me.tsmExit.Name = "tsmExit"
        Me.tsmExit.Size = New System.Drawing.Size(206, 22)
        Me.tsmExit.Text = "Exit"
        '
        'tsmCalibrate
        '
        Me.tsmCalibrate.Name = "tsmCalibrate"
        Me.tsmCalibrate.Size = New System.Drawing.Size(62, 20)
        Me.tsmCalibrate.Text = "Calibrate"
        '
        'tsmSetUp
        '
        Me.tsmSetUp.Name = "tsmSetUp"
        Me.tsmSetUp.Size = New System.Drawing.Size(48, 20)
        Me.tsmSetUp.Text = "SetUp"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmUserManual, Me.tsmWhatIsNew, Me.ToolStripSeparator1, Me.tsmAbout})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'tsmUserManual
        '
        Me.tsmUserManual.Name = "tsmUserManual"
        Me.tsmUserManual.Size = New System.Drawing.Size(147, 22)
        Me.tsmUserManual.Text = "User Manual"
        '
        'tsmWhatIsNew
        '
        Me.tsmWhatIsNew.Name = "tsmWhatIsNew"
        Me.tsmWhatIsNew.Size = New System.Drawing.Size(147, 22)
        Me.tsmWhatIsNew.Text = "What Is New"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(144, 6)
        '
        'tsmAbout
        '
        Me.tsmAbout.Name = "tsmAbout"
        Me.tsmAbout.Size = New System.Drawing.Size(147, 22)
        Me.tsmAbout.Text = "About"
        '
        'btnOneShot
        '
        Me.btnOneShot.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOneShot.Location = New System.Drawing.Point(112, 531)
        Me.btnOneShot.Name = "btnOneShot"
        Me.btnOneShot.Size = New System.Drawing.Size(76, 25)
        Me.btnOneShot.TabIndex = 12
        Me.btnOneShot.Text = "One Shot"
        Me.btnOneShot.UseVisualStyleBackColor = True
        '
        'btnStartStop
        '
        Me.btnStartStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStartStop.Location = New System.Drawing.Point(112, 562)
        Me.btnStartStop.Name = "btnStartStop"
        Me.btnStartStop.Size = New System.Drawing.Size(76, 25)
        Me.btnStartStop.TabIndex = 0
        Me.btnStartStop.Text = "Start"
        Me.btnStartStop.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssLed, Me.tssOnLine, Me.tssSweepLed, Me.tssStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 601)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(945, 22)
        Me.StatusStrip1.TabIndex = 15
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssLed
        '
        Me.tssLed.Image = My.Resources.Resources.green_on
        Me.tssLed.Name = "tssLed"
        Me.tssLed.Size = New System.Drawing.Size(16, 17)
        '
        'tssOnLine
        '
        Me.tssOnLine.Name = "tssOnLine"
        Me.tssOnLine.Size = New System.Drawing.Size(45, 17)
        Me.tssOnLine.Text = "Off Line"
        '
        'tssSweepLed
        '
        Me.tssSweepLed.AutoSize = False
        Me.tssSweepLed.Image = My.Resources.Resources.yellow_off
        Me.tssSweepLed.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tssSweepLed.Name = "tssSweepLed"
        Me.tssSweepLed.Size = New System.Drawing.Size(74, 17)
        Me.tssSweepLed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tssStatus
        '
        Me.tssStatus.AutoSize = False
        Me.tssStatus.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.tssStatus.ForeColor = System.Drawing.Color.Red
        Me.tssStatus.Name = "tssStatus"
        Me.tssStatus.Size = New System.Drawing.Size(350, 17)
        Me.tssStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblScanTime
        '
        Me.lblScanTime.BackColor = System.Drawing.SystemColors.Window
        Me.lblScanTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblScanTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScanTime.Location = New System.Drawing.Point(60, 44)
        Me.lblScanTime.Name = "lblScanTime"
        Me.lblScanTime.Size = New System.Drawing.Size(44, 20)
        Me.lblScanTime.TabIndex = 18
        Me.lblScanTime.Text = "0"
        Me.lblScanTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnNotes
        '
        Me.btnNotes.Location = New System.Drawing.Point(12, 319)
        Me.btnNotes.Name = "btnNotes"
        Me.btnNotes.Size = New System.Drawing.Size(55, 25)
        Me.btnNotes.TabIndex = 4
        Me.btnNotes.Text = "Notes"
        Me.btnNotes.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'gbScanExpert
        '
        Me.gbScanExpert.Controls.Add(Me.nudStepTime)
        Me.gbScanExpert.Controls.Add(Me.Label7)
        Me.gbScanExpert.Controls.Add(Me.Label9)
        Me.gbScanExpert.Controls.Add(Me.nudStepFrequency)
        Me.gbScanExpert.Location = New System.Drawing.Point(18, 409)
        Me.gbScanExpert.Name = "gbScanExpert"
        Me.gbScanExpert.Size = New System.Drawing.Size(175, 88)
        Me.gbScanExpert.TabIndex = 21
        Me.gbScanExpert.TabStop = False
        Me.gbScanExpert.Text = "Step"
        '
        'nudStepTime
        '
        Me.nudStepTime.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudStepTime.Location = New System.Drawing.Point(95, 53)
        Me.nudStepTime.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        Me.nudStepTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudStepTime.Name = "nudStepTime"
        Me.nudStepTime.Size = New System.Drawing.Size(69, 21)
        Me.nudStepTime.TabIndex = 25
        Me.nudStepTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudStepTime.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Step Time (mSec)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 13)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Step Freq (KHz)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudStepFrequency
        '
        Me.nudStepFrequency.DecimalPlaces = 3
        Me.nudStepFrequency.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudStepFrequency.Location = New System.Drawing.Point(95, 23)
        Me.nudStepFrequency.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudStepFrequency.Name = "nudStepFrequency"
        Me.nudStepFrequency.Size = New System.Drawing.Size(69, 21)
        Me.nudStepFrequency.TabIndex = 10
        Me.nudStepFrequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudStepFrequency.ThousandsSeparator = True
        Me.nudStepFrequency.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Location = New System.Drawing.Point(112, 499)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(76, 25)
        Me.btnRefresh.TabIndex = 22
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Time Sec"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbStep
        '
        Me.gbStep.Controls.Add(Me.lblScanTime)
        Me.gbStep.Controls.Add(Me.lblStep1)
        Me.gbStep.Controls.Add(Me.Label8)
        Me.gbStep.Controls.Add(Me.lblStepNumber)
        Me.gbStep.Location = New System.Drawing.Point(73, 252)
        Me.gbStep.Name = "gbStep"
        Me.gbStep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbStep.Size = New System.Drawing.Size(115, 120)
        Me.gbStep.TabIndex = 26
        Me.gbStep.TabStop = False
        Me.gbStep.Text = "Scan"
        '
        'gbScan
        '
        Me.gbScan.Controls.Add(Me.rbSpeed3)
        Me.gbScan.Controls.Add(Me.rbSpeed4)
        Me.gbScan.Controls.Add(Me.rbSpeed2)
        Me.gbScan.Controls.Add(Me.rbSpeed1)
        Me.gbScan.Location = New System.Drawing.Point(12, 436)
        Me.gbScan.Name = "gbScan"
        Me.gbScan.Size = New System.Drawing.Size(94, 120)
        Me.gbScan.TabIndex = 27
        Me.gbScan.TabStop = False
        Me.gbScan.Text = "Scan Time"
        '
        'rbSpeed3
        '
        Me.rbSpeed3.AutoSize = True
        Me.rbSpeed3.Location = New System.Drawing.Point(13, 67)
        Me.rbSpeed3.Name = "rbSpeed3"
        Me.rbSpeed3.Size = New System.Drawing.Size(47, 17)
        Me.rbSpeed3.TabIndex = 2
        Me.rbSpeed3.Text = "Slow"
        Me.rbSpeed3.UseVisualStyleBackColor = True
        '
        'rbSpeed4
        '
        Me.rbSpeed4.AutoSize = True
        Me.rbSpeed4.Location = New System.Drawing.Point(13, 90)
        Me.rbSpeed4.Name = "rbSpeed4"
        Me.rbSpeed4.Size = New System.Drawing.Size(72, 17)
        Me.rbSpeed4.TabIndex = 3
        Me.rbSpeed4.Text = "Very Slow"
        Me.rbSpeed4.UseVisualStyleBackColor = True
        '
        'rbSpeed2
        '
        Me.rbSpeed2.AutoSize = True
        Me.rbSpeed2.Location = New System.Drawing.Point(13, 46)
        Me.rbSpeed2.Name = "rbSpeed2"
        Me.rbSpeed2.Size = New System.Drawing.Size(69, 17)
        Me.rbSpeed2.TabIndex = 1
        Me.rbSpeed2.Text = "Standard"
        Me.rbSpeed2.UseVisualStyleBackColor = True
        '
        'rbSpeed1
        '
        Me.rbSpeed1.AutoSize = True
        Me.rbSpeed1.Location = New System.Drawing.Point(13, 23)
        Me.rbSpeed1.Name = "rbSpeed1"
        Me.rbSpeed1.Size = New System.Drawing.Size(46, 17)
        Me.rbSpeed1.TabIndex = 0
        Me.rbSpeed1.Text = "Fast"
        Me.rbSpeed1.UseVisualStyleBackColor = True
        '
        'tmrSweepLed
        '
        Me.tmrSweepLed.Interval = 500
        '
        'tmrSync
        '
        Me.tmrSync.Interval = 10000
        '
        'btnNoiseFilter
        '
        Me.btnNoiseFilter.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNoiseFilter.Location = New System.Drawing.Point(12, 350)
        Me.btnNoiseFilter.Name = "btnNoiseFilter"
        Me.btnNoiseFilter.Size = New System.Drawing.Size(55, 25)
        Me.btnNoiseFilter.TabIndex = 29
        Me.btnNoiseFilter.Text = "NF off"
        Me.btnNoiseFilter.UseVisualStyleBackColor = True
        '
        'btnPlaceHolder
        '
        Me.btnPlaceHolder.Location = New System.Drawing.Point(12, 381)
        Me.btnPlaceHolder.Name = "btnPlaceHolder"
        Me.btnPlaceHolder.Size = New System.Drawing.Size(55, 25)
        Me.btnPlaceHolder.TabIndex = 26
        Me.btnPlaceHolder.Text = "Places"
        Me.btnPlaceHolder.UseVisualStyleBackColor = True
        '
        'twsStop
        '
        Me.twsStop.AutoSize = True
        Me.twsStop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.twsStop.enable = False
        Me.twsStop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.twsStop.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.twsStop.Location = New System.Drawing.Point(12, 145)
        Me.twsStop.Name = "twsStop"
        Me.twsStop.Size = New System.Drawing.Size(176, 101)
        Me.twsStop.TabIndex = 2
        Me.twsStop.TabStop = False
        Me.twsStop.Text = "Stop Frequency"
        Me.twsStop.value = 35000000
        Me.twsStop.valueMax = 100000000
        Me.twsStop.valueMin = CType(1000, Long)
        '
        'twsStart
        '
        Me.twsStart.AutoSize = True
        Me.twsStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.twsStart.enable = False
        Me.twsStart.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.twsStart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.twsStart.Location = New System.Drawing.Point(12, 38)
        Me.twsStart.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.twsStart.Name = "twsStart"
        Me.twsStart.Size = New System.Drawing.Size(176, 101)
        Me.twsStart.TabIndex = 0
        Me.twsStart.TabStop = False
        Me.twsStart.Text = "Start Frequency"
        Me.twsStart.value = 1000000
        Me.twsStart.valueMax = 100000000
        Me.twsStart.valueMin = CType(1000, Long)
        '
        'tpGENCW
        '
        Me.tpGENCW.Controls.Add(Me.PanelGeneratorSwr1)
        Me.tpGENCW.Location = New System.Drawing.Point(4, 22)
        Me.tpGENCW.Name = "tpGENCW"
        Me.tpGENCW.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGENCW.Size = New System.Drawing.Size(734, 572)
        Me.tpGENCW.TabIndex = 6
        Me.tpGENCW.Tag = "GENCW"
        Me.tpGENCW.Text = "Generator"
        Me.tpGENCW.UseVisualStyleBackColor = True
        '
        'PanelGeneratorSwr1
        '
        Me.PanelGeneratorSwr1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelGeneratorSwr1.BackColor = System.Drawing.SystemColors.Control
        Me.PanelGeneratorSwr1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelGeneratorSwr1.Controls.Add(Me.pbSwr1)
        Me.PanelGeneratorSwr1.dbScaleSign = 0
        Me.PanelGeneratorSwr1.fondoScalaDb = 0
        Me.PanelGeneratorSwr1.Label3 = Nothing
        Me.PanelGeneratorSwr1.Location = New System.Drawing.Point(0, 0)
        Me.PanelGeneratorSwr1.Name = "PanelGeneratorSwr1"
        Me.PanelGeneratorSwr1.offsetDb = 0
        Me.PanelGeneratorSwr1.scaleType = 0
        Me.PanelGeneratorSwr1.Size = New System.Drawing.Size(738, 576)
        Me.PanelGeneratorSwr1.TabIndex = 1
        '
        'pbSwr1
        '
        Me.pbSwr1.ColorBackGround = System.Drawing.Color.White
        Me.pbSwr1.ColorBarBorder = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.pbSwr1.ColorBarCenter = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.pbSwr1.ColorText = System.Drawing.Color.Black
        Me.pbSwr1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pbSwr1.GradientStyle = SwrAnalyzer.Framework.Controls.GradientMode.VerticalCenter
        Me.pbSwr1.Location = New System.Drawing.Point(22, 234)
        Me.pbSwr1.Name = "pbSwr1"
        Me.pbSwr1.Position = 0
        Me.pbSwr1.PositionMax = 50
        Me.pbSwr1.PositionMin = 0
        Me.pbSwr1.Size = New System.Drawing.Size(240, 29)
        Me.pbSwr1.SteepDistance = 1
        Me.pbSwr1.SteepWidth = 2
        Me.pbSwr1.TabIndex = 2
        Me.pbSwr1.TextShadow = False
        '
        'tpMultiScan
        '
        Me.tpMultiScan.Controls.Add(Me.PanelMultiScan)
        Me.tpMultiScan.Controls.Add(Me.PanelSWR2)
        Me.tpMultiScan.Location = New System.Drawing.Point(4, 22)
        Me.tpMultiScan.Name = "tpMultiScan"
        Me.tpMultiScan.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMultiScan.Size = New System.Drawing.Size(734, 572)
        Me.tpMultiScan.TabIndex = 8
        Me.tpMultiScan.Tag = "MULTISCAN"
        Me.tpMultiScan.Text = "MultiScan"
        Me.tpMultiScan.UseVisualStyleBackColor = True
        '
        'PanelMultiScan
        '
        Me.PanelMultiScan.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelMultiScan.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelMultiScan.Controls.Add(Me.gbMultiScan)
        Me.PanelMultiScan.Location = New System.Drawing.Point(0, 456)
        Me.PanelMultiScan.Name = "PanelMultiScan"
        Me.PanelMultiScan.Size = New System.Drawing.Size(734, 116)
        Me.PanelMultiScan.TabIndex = 2
        '
        'gbMultiScan
        '
        Me.gbMultiScan.Controls.Add(Me.tbMultiScan3)
        Me.gbMultiScan.Controls.Add(Me.tbMultiScan2)
        Me.gbMultiScan.Controls.Add(Me.tbMultiScan1)
        Me.gbMultiScan.Controls.Add(Me.btnMultiscanClear)
        Me.gbMultiScan.Controls.Add(Me.Label11)
        Me.gbMultiScan.Controls.Add(Me.Label10)
        Me.gbMultiScan.Controls.Add(Me.tbMultiScan31)
        Me.gbMultiScan.Controls.Add(Me.tbMultiScan21)
        Me.gbMultiScan.Controls.Add(Me.tbMultiScan11)
        Me.gbMultiScan.Controls.Add(Me.tbMultiScan30)
        Me.gbMultiScan.Controls.Add(Me.tbMultiScan20)
        Me.gbMultiScan.Controls.Add(Me.tbMultiScan10)
        Me.gbMultiScan.Controls.Add(Me.rbMultiScan3)
        Me.gbMultiScan.Controls.Add(Me.rbMultiScan2)
        Me.gbMultiScan.Controls.Add(Me.rbMultiScan1)
        Me.gbMultiScan.Location = New System.Drawing.Point(36, 6)
        Me.gbMultiScan.Name = "gbMultiScan"
        Me.gbMultiScan.Size = New System.Drawing.Size(424, 92)
        Me.gbMultiScan.TabIndex = 2
        Me.gbMultiScan.TabStop = False
        '
        'tbMultiScan3
        '
        Me.tbMultiScan3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbMultiScan3.Location = New System.Drawing.Point(48, 66)
        Me.tbMultiScan3.MaxLength = 20
        Me.tbMultiScan3.Name = "tbMultiScan3"
        Me.tbMultiScan3.Size = New System.Drawing.Size(121, 14)
        Me.tbMultiScan3.TabIndex = 16
        '
        'tbMultiScan2
        '
        Me.tbMultiScan2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbMultiScan2.Location = New System.Drawing.Point(48, 48)
        Me.tbMultiScan2.MaxLength = 20
        Me.tbMultiScan2.Name = "tbMultiScan2"
        Me.tbMultiScan2.Size = New System.Drawing.Size(121, 14)
        Me.tbMultiScan2.TabIndex = 15
        '
        'tbMultiScan1
        '
        Me.tbMultiScan1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbMultiScan1.Location = New System.Drawing.Point(48, 30)
        Me.tbMultiScan1.MaxLength = 20
        Me.tbMultiScan1.Name = "tbMultiScan1"
        Me.tbMultiScan1.Size = New System.Drawing.Size(121, 14)
        Me.tbMultiScan1.TabIndex = 14
        '
        'btnMultiscanClear
        '
        Me.btnMultiscanClear.Location = New System.Drawing.Point(348, 54)
        Me.btnMultiscanClear.Name = "btnMultiscanClear"
        Me.btnMultiscanClear.Size = New System.Drawing.Size(55, 23)
        Me.btnMultiscanClear.TabIndex = 13
        Me.btnMultiscanClear.Text = "Clear"
        Me.btnMultiscanClear.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(258, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 13)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "RL dB"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(205, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "SWR"
        '
        'tbMultiScan31
        '
        Me.tbMultiScan31.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbMultiScan31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbMultiScan31.Location = New System.Drawing.Point(244, 66)
        Me.tbMultiScan31.Name = "tbMultiScan31"
        Me.tbMultiScan31.Size = New System.Drawing.Size(63, 14)
        Me.tbMultiScan31.TabIndex = 10
        Me.tbMultiScan31.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMultiScan21
        '
        Me.tbMultiScan21.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbMultiScan21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbMultiScan21.Location = New System.Drawing.Point(244, 48)
        Me.tbMultiScan21.Name = "tbMultiScan21"
        Me.tbMultiScan21.Size = New System.Drawing.Size(63, 14)
        Me.tbMultiScan21.TabIndex = 9
        Me.tbMultiScan21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMultiScan11
        '
        Me.tbMultiScan11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbMultiScan11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbMultiScan11.Location = New System.Drawing.Point(244, 30)
        Me.tbMultiScan11.Name = "tbMultiScan11"
        Me.tbMultiScan11.Size = New System.Drawing.Size(63, 14)
        Me.tbMultiScan11.TabIndex = 8
        Me.tbMultiScan11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMultiScan30
        '
        Me.tbMultiScan30.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbMultiScan30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbMultiScan30.Location = New System.Drawing.Point(175, 66)
        Me.tbMultiScan30.Name = "tbMultiScan30"
        Me.tbMultiScan30.Size = New System.Drawing.Size(63, 14)
        Me.tbMultiScan30.TabIndex = 7
        Me.tbMultiScan30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMultiScan20
        '
        Me.tbMultiScan20.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbMultiScan20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbMultiScan20.Location = New System.Drawing.Point(175, 48)
        Me.tbMultiScan20.Name = "tbMultiScan20"
        Me.tbMultiScan20.Size = New System.Drawing.Size(63, 14)
        Me.tbMultiScan20.TabIndex = 6
        Me.tbMultiScan20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMultiScan10
        '
        Me.tbMultiScan10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbMultiScan10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbMultiScan10.Location = New System.Drawing.Point(175, 30)
        Me.tbMultiScan10.Name = "tbMultiScan10"
        Me.tbMultiScan10.Size = New System.Drawing.Size(63, 14)
        Me.tbMultiScan10.TabIndex = 5
        Me.tbMultiScan10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'rbMultiScan3
        '
        Me.rbMultiScan3.BackColor = System.Drawing.Color.Red
        Me.rbMultiScan3.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rbMultiScan3.Location = New System.Drawing.Point(8, 65)
        Me.rbMultiScan3.Name = "rbMultiScan3"
        Me.rbMultiScan3.Size = New System.Drawing.Size(34, 16)
        Me.rbMultiScan3.TabIndex = 4
        Me.rbMultiScan3.Text = "3"
        Me.rbMultiScan3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbMultiScan3.UseVisualStyleBackColor = False
        '
        'rbMultiScan2
        '
        Me.rbMultiScan2.BackColor = System.Drawing.Color.Beige
        Me.rbMultiScan2.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rbMultiScan2.Location = New System.Drawing.Point(8, 47)
        Me.rbMultiScan2.Name = "rbMultiScan2"
        Me.rbMultiScan2.Size = New System.Drawing.Size(34, 16)
        Me.rbMultiScan2.TabIndex = 3
        Me.rbMultiScan2.Text = "2"
        Me.rbMultiScan2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbMultiScan2.UseVisualStyleBackColor = False
        '
        'rbMultiScan1
        '
        Me.rbMultiScan1.BackColor = System.Drawing.Color.Yellow
        Me.rbMultiScan1.Checked = True
        Me.rbMultiScan1.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rbMultiScan1.Location = New System.Drawing.Point(8, 28)
        Me.rbMultiScan1.Name = "rbMultiScan1"
        Me.rbMultiScan1.Size = New System.Drawing.Size(34, 16)
        Me.rbMultiScan1.TabIndex = 2
        Me.rbMultiScan1.TabStop = True
        Me.rbMultiScan1.Text = "1"
        Me.rbMultiScan1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbMultiScan1.UseVisualStyleBackColor = False
        '
        'PanelSWR2
        '
        Me.PanelSWR2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelSWR2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelSWR2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSWR2.dbScaleSign = 0
        Me.PanelSWR2.fondoScalaDb = 0
        Me.PanelSWR2.Location = New System.Drawing.Point(0, 0)
        Me.PanelSWR2.Name = "PanelSWR2"
        Me.PanelSWR2.offsetDb = 0
        Me.PanelSWR2.scaleType = 0
        Me.PanelSWR2.Size = New System.Drawing.Size(734, 457)
        Me.PanelSWR2.TabIndex = 1
        '
        'tpSwr
        '
        Me.tpSwr.Controls.Add(Me.PanelSWRFreq)
        Me.tpSwr.Controls.Add(Me.PanelSWR1)
        Me.tpSwr.Location = New System.Drawing.Point(4, 22)
        Me.tpSwr.Name = "tpSwr"
        Me.tpSwr.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSwr.Size = New System.Drawing.Size(734, 572)
        Me.tpSwr.TabIndex = 3
        Me.tpSwr.Tag = "SWR"
        Me.tpSwr.Text = "Swr"
        Me.tpSwr.UseVisualStyleBackColor = True
        '
        'PanelSWRFreq
        '
        Me.PanelSWRFreq.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelSWRFreq.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelSWRFreq.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSWRFreq.Controls.Add(Me.GroupBox1)
        Me.PanelSWRFreq.Controls.Add(Me.btnSwrAnalyze)
        Me.PanelSWRFreq.Controls.Add(Me.gbCursorSwr)
        Me.PanelSWRFreq.Controls.Add(Me.gbSwrBands)
        Me.PanelSWRFreq.Location = New System.Drawing.Point(0, 456)
        Me.PanelSWRFreq.Name = "PanelSWRFreq"
        Me.PanelSWRFreq.Size = New System.Drawing.Size(734, 116)
        Me.PanelSWRFreq.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbPwrERP)
        Me.GroupBox1.Controls.Add(Me.tbPwrLoss)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Location = New System.Drawing.Point(502, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(127, 104)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Power"
        '
        'tbPwrERP
        '
        Me.tbPwrERP.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tbPwrERP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbPwrERP.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPwrERP.Location = New System.Drawing.Point(75, 50)
        Me.tbPwrERP.Name = "tbPwrERP"
        Me.tbPwrERP.Size = New System.Drawing.Size(49, 16)
        Me.tbPwrERP.TabIndex = 4
        Me.tbPwrERP.Text = "0.0"
        '
        'tbPwrLoss
        '
        Me.tbPwrLoss.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tbPwrLoss.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbPwrLoss.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPwrLoss.Location = New System.Drawing.Point(75, 23)
        Me.tbPwrLoss.Name = "tbPwrLoss"
        Me.tbPwrLoss.Size = New System.Drawing.Size(49, 16)
        Me.tbPwrLoss.TabIndex = 3
        Me.tbPwrLoss.Text = "0.0"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 13)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Loss %"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(6, 52)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(63, 13)
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "ERP %"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnSwrAnalyze
        '
        Me.btnSwrAnalyze.Location = New System.Drawing.Point(657, 83)
        Me.btnSwrAnalyze.Name = "btnSwrAnalyze"
        Me.btnSwrAnalyze.Size = New System.Drawing.Size(55, 23)
        Me.btnSwrAnalyze.TabIndex = 2
        Me.btnSwrAnalyze.Text = "Analyze"
        Me.btnSwrAnalyze.UseVisualStyleBackColor = True
        '
        'gbCursorSwr
        '
        Me.gbCursorSwr.Controls.Add(Me.tbCursorDbSwr)
        Me.gbCursorSwr.Controls.Add(Me.tbCursorSwrSwr)
        Me.gbCursorSwr.Controls.Add(Me.tbCursorFreqSwr)
        Me.gbCursorSwr.Controls.Add(Me.Label2)
        Me.gbCursorSwr.Controls.Add(Me.Label1)
        Me.gbCursorSwr.Controls.Add(Me.Label3)
        Me.gbCursorSwr.Location = New System.Drawing.Point(354, 4)
        Me.gbCursorSwr.Name = "gbCursorSwr"
        Me.gbCursorSwr.Size = New System.Drawing.Size(142, 104)
        Me.gbCursorSwr.TabIndex = 1
        Me.gbCursorSwr.TabStop = False
        Me.gbCursorSwr.Text = "Cursor"
        '
        'tbCursorDbSwr
        '
        Me.tbCursorDbSwr.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tbCursorDbSwr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCursorDbSwr.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCursorDbSwr.Location = New System.Drawing.Point(49, 77)
        Me.tbCursorDbSwr.Name = "tbCursorDbSwr"
        Me.tbCursorDbSwr.Size = New System.Drawing.Size(79, 16)
        Me.tbCursorDbSwr.TabIndex = 4
        '
        'tbCursorSwrSwr
        '
        Me.tbCursorSwrSwr.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tbCursorSwrSwr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCursorSwrSwr.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCursorSwrSwr.Location = New System.Drawing.Point(49, 50)
        Me.tbCursorSwrSwr.Name = "tbCursorSwrSwr"
        Me.tbCursorSwrSwr.Size = New System.Drawing.Size(79, 16)
        Me.tbCursorSwrSwr.TabIndex = 3
        '
        'tbCursorFreqSwr
        '
        Me.tbCursorFreqSwr.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tbCursorFreqSwr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCursorFreqSwr.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCursorFreqSwr.Location = New System.Drawing.Point(49, 23)
        Me.tbCursorFreqSwr.Name = "tbCursorFreqSwr"
        Me.tbCursorFreqSwr.Size = New System.Drawing.Size(79, 16)
        Me.tbCursorFreqSwr.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Swr"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Freq"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(13, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "dB"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbSwrBands
        '
        Me.gbSwrBands.Controls.Add(Me.rbSwrC3)
        Me.gbSwrBands.Controls.Add(Me.rbSwrC2)
        Me.gbSwrBands.Controls.Add(Me.rbSwrC1)
        Me.gbSwrBands.Controls.Add(Me.rbSwrFull)
        Me.gbSwrBands.Controls.Add(Me.rbSwr10)
        Me.gbSwrBands.Controls.Add(Me.rbSwr9)
        Me.gbSwrBands.Controls.Add(Me.rbSwr8)
        Me.gbSwrBands.Controls.Add(Me.rbSwr7)
        Me.gbSwrBands.Controls.Add(Me.rbSwr6)
        Me.gbSwrBands.Controls.Add(Me.rbSwr5)
        Me.gbSwrBands.Controls.Add(Me.rbSwr4)
        Me.gbSwrBands.Controls.Add(Me.rbSwr3)
        Me.gbSwrBands.Controls.Add(Me.rbSwr2)
        Me.gbSwrBands.Controls.Add(Me.rbSwr1)
        Me.gbSwrBands.Location = New System.Drawing.Point(5, 4)
        Me.gbSwrBands.Name = "gbSwrBands"
        Me.gbSwrBands.Size = New System.Drawing.Size(343, 104)
        Me.gbSwrBands.TabIndex = 0
        Me.gbSwrBands.TabStop = False
        Me.gbSwrBands.Text = "HF Bands"
        '
        'rbSwrC3
        '
        Me.rbSwrC3.Location = New System.Drawing.Point(234, 73)
        Me.rbSwrC3.Name = "rbSwrC3"
        Me.rbSwrC3.Size = New System.Drawing.Size(99, 23)
        Me.rbSwrC3.TabIndex = 13
        Me.rbSwrC3.UseVisualStyleBackColor = True
        '
        'rbSwrC2
        '
        Me.rbSwrC2.Location = New System.Drawing.Point(234, 46)
        Me.rbSwrC2.Name = "rbSwrC2"
        Me.rbSwrC2.Size = New System.Drawing.Size(99, 23)
        Me.rbSwrC2.TabIndex = 12
        Me.rbSwrC2.UseVisualStyleBackColor = True
        '
        'rbSwrC1
        '
        Me.rbSwrC1.Location = New System.Drawing.Point(234, 19)
        Me.rbSwrC1.Name = "rbSwrC1"
        Me.rbSwrC1.Size = New System.Drawing.Size(99, 23)
        Me.rbSwrC1.TabIndex = 11
        Me.rbSwrC1.UseVisualStyleBackColor = True
        '
        'rbSwrFull
        '
        Me.rbSwrFull.Location = New System.Drawing.Point(178, 73)
        Me.rbSwrFull.Name = "rbSwrFull"
        Me.rbSwrFull.Size = New System.Drawing.Size(50, 23)
        Me.rbSwrFull.TabIndex = 10
        Me.rbSwrFull.Text = "Full HF"
        Me.rbSwrFull.UseVisualStyleBackColor = True
        '
        'rbSwr10
        '
        Me.rbSwr10.Location = New System.Drawing.Point(178, 19)
        Me.rbSwr10.Name = "rbSwr10"
        Me.rbSwr10.Size = New System.Drawing.Size(50, 23)
        Me.rbSwr10.TabIndex = 9
        Me.rbSwr10.Text = "10 M"
        Me.rbSwr10.UseVisualStyleBackColor = True
        '
        'rbSwr9
        '
        Me.rbSwr9.Location = New System.Drawing.Point(122, 73)
        Me.rbSwr9.Name = "rbSwr9"
        Me.rbSwr9.Size = New System.Drawing.Size(50, 23)
        Me.rbSwr9.TabIndex = 8
        Me.rbSwr9.Text = "12 M"
        Me.rbSwr9.UseVisualStyleBackColor = True
        '
        'rbSwr8
        '
        Me.rbSwr8.Location = New System.Drawing.Point(122, 46)
        Me.rbSwr8.Name = "rbSwr8"
        Me.rbSwr8.Size = New System.Drawing.Size(50, 23)
        Me.rbSwr8.TabIndex = 7
        Me.rbSwr8.Text = "15 M"
        Me.rbSwr8.UseVisualStyleBackColor = True
        '
        'rbSwr7
        '
        Me.rbSwr7.Location = New System.Drawing.Point(122, 19)
        Me.rbSwr7.Name = "rbSwr7"
        Me.rbSwr7.Size = New System.Drawing.Size(50, 23)
        Me.rbSwr7.TabIndex = 6
        Me.rbSwr7.Text = "17 M"
        Me.rbSwr7.UseVisualStyleBackColor = True
        '
        'rbSwr6
        '
        Me.rbSwr6.Location = New System.Drawing.Point(66, 73)
        Me.rbSwr6.Name = "rbSwr6"
        Me.rbSwr6.Size = New System.Drawing.Size(50, 23)
        Me.rbSwr6.TabIndex = 5
        Me.rbSwr6.Text = "20 M"
        Me.rbSwr6.UseVisualStyleBackColor = True
        '
        'rbSwr5
        '
        Me.rbSwr5.Location = New System.Drawing.Point(66, 46)
        Me.rbSwr5.Name = "rbSwr5"
        Me.rbSwr5.Size = New System.Drawing.Size(50, 23)
        Me.rbSwr5.TabIndex = 4
        Me.rbSwr5.Text = "30 M"
        Me.rbSwr5.UseVisualStyleBackColor = True
        '
        'rbSwr4
        '
        Me.rbSwr4.Location = New System.Drawing.Point(66, 19)
        Me.rbSwr4.Name = "rbSwr4"
        Me.rbSwr4.Size = New System.Drawing.Size(50, 23)
        Me.rbSwr4.TabIndex = 3
        Me.rbSwr4.Text = "40 M"
        Me.rbSwr4.UseVisualStyleBackColor = True
        '
        'rbSwr3
        '
        Me.rbSwr3.Location = New System.Drawing.Point(10, 73)
        Me.rbSwr3.Name = "rbSwr3"
        Me.rbSwr3.Size = New System.Drawing.Size(50, 23)
        Me.rbSwr3.TabIndex = 2
        Me.rbSwr3.Text = "60 M"
        Me.rbSwr3.UseVisualStyleBackColor = True
        '
        'rbSwr2
        '
        Me.rbSwr2.Location = New System.Drawing.Point(10, 46)
        Me.rbSwr2.Name = "rbSwr2"
        Me.rbSwr2.Size = New System.Drawing.Size(50, 23)
        Me.rbSwr2.TabIndex = 1
        Me.rbSwr2.Text = "80 M"
        Me.rbSwr2.UseVisualStyleBackColor = True
        '
        'rbSwr1
        '
        Me.rbSwr1.Location = New System.Drawing.Point(10, 19)
        Me.rbSwr1.Name = "rbSwr1"
        Me.rbSwr1.Size = New System.Drawing.Size(50, 23)
        Me.rbSwr1.TabIndex = 0
        Me.rbSwr1.Text = "160 M"
        Me.rbSwr1.UseVisualStyleBackColor = True
        '
        'PanelSWR1
        '
        Me.PanelSWR1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelSWR1.BackColor = System.Drawing.Color.LightYellow
        Me.PanelSWR1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSWR1.dbScaleSign = 0
        Me.PanelSWR1.fondoScalaDb = 0
        Me.PanelSWR1.Location = New System.Drawing.Point(0, 0)
        Me.PanelSWR1.Name = "PanelSWR1"
        Me.PanelSWR1.offsetDb = 0
        Me.PanelSWR1.scaleType = 3
        Me.PanelSWR1.Size = New System.Drawing.Size(734, 457)
        Me.PanelSWR1.TabIndex = 2
        '
        'tcSweep
        '
        Me.tcSweep.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcSweep.Controls.Add(Me.tpSwr)
        Me.tcSweep.Controls.Add(Me.tpMultiScan)
        Me.tcSweep.Controls.Add(Me.tpGENCW)
        Me.tcSweep.Location = New System.Drawing.Point(203, 0)
        Me.tcSweep.Name = "tcSweep"
        Me.tcSweep.SelectedIndex = 0
        Me.tcSweep.Size = New System.Drawing.Size(742, 598)
        Me.tcSweep.TabIndex = 20
        Me.tcSweep.Tag = "1"
        '
        'twsGenerator
        '
        Me.twsGenerator.AutoSize = True
        Me.twsGenerator.enable = False
        Me.twsGenerator.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.twsGenerator.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.twsGenerator.Location = New System.Drawing.Point(9, 96)
        Me.twsGenerator.Name = "twsGenerator"
        Me.twsGenerator.Size = New System.Drawing.Size(188, 101)
        Me.twsGenerator.TabIndex = 30
        Me.twsGenerator.TabStop = False
        Me.twsGenerator.Text = "Generator Frequency"
        Me.twsGenerator.value = 10000000
        Me.twsGenerator.valueMax = 100000000
        Me.twsGenerator.valueMin = CType(1000, Long)
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(945, 623)
        Me.Controls.Add(Me.twsGenerator)
        Me.Controls.Add(Me.btnPlaceHolder)
        Me.Controls.Add(Me.btnNoiseFilter)
        Me.Controls.Add(Me.btnNotes)
        Me.Controls.Add(Me.gbStep)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.tcSweep)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.gbScan)
        Me.Controls.Add(Me.btnStartStop)
        Me.Controls.Add(Me.btnOneShot)
        Me.Controls.Add(Me.btnTable)
        Me.Controls.Add(Me.btnMarker)
        Me.Controls.Add(Me.twsStop)
        Me.Controls.Add(Me.twsStart)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.gbScanExpert)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmMain"
        Me.Text = "SWR Analyzer"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.gbScanExpert.ResumeLayout(False)
        Me.gbScanExpert.PerformLayout()
        CType(Me.nudStepTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStepFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbStep.ResumeLayout(False)
        Me.gbStep.PerformLayout()
        Me.gbScan.ResumeLayout(False)
        Me.gbScan.PerformLayout()
        Me.tpGENCW.ResumeLayout(False)
        Me.PanelGeneratorSwr1.ResumeLayout(False)
        Me.tpMultiScan.ResumeLayout(False)
        Me.PanelMultiScan.ResumeLayout(False)
        Me.gbMultiScan.ResumeLayout(False)
        Me.gbMultiScan.PerformLayout()
        Me.tpSwr.ResumeLayout(False)
        Me.PanelSWRFreq.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbCursorSwr.ResumeLayout(False)
        Me.gbCursorSwr.PerformLayout()
        Me.gbSwrBands.ResumeLayout(False)
        Me.tcSweep.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
