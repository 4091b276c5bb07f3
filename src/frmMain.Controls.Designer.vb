Namespace SwrAnalyzer
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents twsStart As SwrAnalyzer.thumbWheelSwitch
    Friend WithEvents twsStop As SwrAnalyzer.thumbWheelSwitch
    Friend WithEvents btnMarker As System.Windows.Forms.Button
    Friend WithEvents btnTable As System.Windows.Forms.Button
    Friend WithEvents lblStep1 As System.Windows.Forms.Label
    Friend WithEvents lblStepNumber As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOneShot As System.Windows.Forms.Button
    Friend WithEvents btnStartStop As System.Windows.Forms.Button
    Friend WithEvents tsmSetUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmUserManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssOnLine As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssLed As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblScanTime As System.Windows.Forms.Label
    Friend WithEvents tssSweepLed As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsmExportTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents tsmPrintTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gbScanExpert As System.Windows.Forms.GroupBox
    Friend WithEvents tsmPrintGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents tsmCalibrate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents nudStepFrequency As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents nudStepTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents gbStep As System.Windows.Forms.GroupBox
    Friend WithEvents gbScan As System.Windows.Forms.GroupBox
    Friend WithEvents rbSpeed4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSpeed3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSpeed2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSpeed1 As System.Windows.Forms.RadioButton
    Friend WithEvents tmrSweepLed As System.Windows.Forms.Timer
    Friend WithEvents tsmWhatIsNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmrSync As System.Windows.Forms.Timer
    Friend WithEvents btnNotes As System.Windows.Forms.Button
    Friend WithEvents tsmExportGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnNoiseFilter As System.Windows.Forms.Button
    Friend WithEvents btnPlaceHolder As System.Windows.Forms.Button
    Friend WithEvents tsmImportSWRA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmImportCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tpGENCW As System.Windows.Forms.TabPage
    Friend WithEvents PanelGeneratorSwr1 As SwrAnalyzer.panelGeneratorSwr

End Class
End Namespace
