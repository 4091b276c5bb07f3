Namespace SwrAnalyzer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalibrate
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalibrate))
		Me.tcCalibrate = New System.Windows.Forms.TabControl()
		Me.tbpBridge = New System.Windows.Forms.TabPage()
		Me.lblRLBridge = New System.Windows.Forms.Label()
		Me.pnlCalibrate = New System.Windows.Forms.Panel()
		Me.lblRLfrequency = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.btnReadRL = New System.Windows.Forms.Button()
		Me.pbRLShort = New System.Windows.Forms.PictureBox()
		Me.pbRLOpen = New System.Windows.Forms.PictureBox()
		Me.pbRLOhm = New System.Windows.Forms.PictureBox()
		Me.gb0dB = New System.Windows.Forms.GroupBox()
		Me.btnSetShortRL = New System.Windows.Forms.Button()
		Me.btnSetOpenRL = New System.Windows.Forms.Button()
		Me.lblShort = New System.Windows.Forms.Label()
		Me.lblOpen = New System.Windows.Forms.Label()
		Me.lblRL = New System.Windows.Forms.Label()
		Me.tbpDDS = New System.Windows.Forms.TabPage()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.btnDDSMinus = New System.Windows.Forms.Button()
		Me.btnDDSPlus = New System.Windows.Forms.Button()
		Me.TextBox1 = New System.Windows.Forms.TextBox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.btnExit = New System.Windows.Forms.Button()
		Me.btnSave = New System.Windows.Forms.Button()
		Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
		Me.tcCalibrate.SuspendLayout()
		Me.tbpBridge.SuspendLayout()
		Me.pnlCalibrate.SuspendLayout()
		CType(Me.pbRLShort, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.pbRLOpen, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.pbRLOhm, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gb0dB.SuspendLayout()
		Me.tbpDDS.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.SuspendLayout()
		'
		'tcCalibrate
		'
		Me.tcCalibrate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.tcCalibrate.Controls.Add(Me.tbpBridge)
		Me.tcCalibrate.Controls.Add(Me.tbpDDS)
		Me.tcCalibrate.Location = New System.Drawing.Point(5, 4)
		Me.tcCalibrate.Name = "tcCalibrate"
		Me.tcCalibrate.SelectedIndex = 0
		Me.tcCalibrate.Size = New System.Drawing.Size(443, 355)
		Me.tcCalibrate.TabIndex = 0
		'
		'tbpBridge
		'
		Me.tbpBridge.Controls.Add(Me.lblRLBridge)
		Me.tbpBridge.Controls.Add(Me.pnlCalibrate)
		Me.tbpBridge.Controls.Add(Me.gb0dB)
		Me.tbpBridge.Controls.Add(Me.lblRL)
		Me.tbpBridge.Location = New System.Drawing.Point(4, 22)
		Me.tbpBridge.Name = "tbpBridge"
		Me.tbpBridge.Padding = New System.Windows.Forms.Padding(3)
		Me.tbpBridge.Size = New System.Drawing.Size(435, 329)
		Me.tbpBridge.TabIndex = 4
		Me.tbpBridge.Tag = "RL Bridge"
		Me.tbpBridge.Text = "RL Bridge"
		Me.tbpBridge.UseVisualStyleBackColor = True
		'
		'lblRLBridge
		'
		Me.lblRLBridge.Location = New System.Drawing.Point(242, 27)
		Me.lblRLBridge.Name = "lblRLBridge"
		Me.lblRLBridge.Size = New System.Drawing.Size(187, 46)
		Me.lblRLBridge.TabIndex = 2
		Me.lblRLBridge.Text = "Check/Unckeck the AUTO button" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
		'
		'pnlCalibrate
		'
		Me.pnlCalibrate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pnlCalibrate.Controls.Add(Me.lblRLfrequency)
		Me.pnlCalibrate.Controls.Add(Me.Label9)
		Me.pnlCalibrate.Controls.Add(Me.btnReadRL)
		Me.pnlCalibrate.Controls.Add(Me.pbRLShort)
		Me.pnlCalibrate.Controls.Add(Me.pbRLOpen)
		Me.pnlCalibrate.Controls.Add(Me.pbRLOhm)
		Me.pnlCalibrate.Location = New System.Drawing.Point(25, 118)
		Me.pnlCalibrate.Name = "pnlCalibrate"
		Me.pnlCalibrate.Size = New System.Drawing.Size(400, 197)
		Me.pnlCalibrate.TabIndex = 1
		Me.pnlCalibrate.Visible = False
		'
		'lblRLfrequency
		'
		Me.lblRLfrequency.AutoSize = True
		Me.lblRLfrequency.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblRLfrequency.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblRLfrequency.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRLfrequency.ForeColor = System.Drawing.Color.Red
		Me.lblRLfrequency.Location = New System.Drawing.Point(12, 126)
		Me.lblRLfrequency.Name = "lblRLfrequency"
		Me.lblRLfrequency.Size = New System.Drawing.Size(53, 15)
		Me.lblRLfrequency.TabIndex = 4
		Me.lblRLfrequency.Text = "Label12"
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.Location = New System.Drawing.Point(249, 13)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(125, 13)
		Me.Label9.TabIndex = 1
		Me.Label9.Text = "Push ""Start"" when ready"
		'
		'btnReadRL
		'
		Me.btnReadRL.Location = New System.Drawing.Point(304, 150)
		Me.btnReadRL.Name = "btnReadRL"
		Me.btnReadRL.Size = New System.Drawing.Size(83, 27)
		Me.btnReadRL.TabIndex = 2
		Me.btnReadRL.Text = "Start"
		Me.btnReadRL.UseVisualStyleBackColor = True
		'
		'pbRLShort
		'
		Me.pbRLShort.BackColor = System.Drawing.SystemColors.Info
		Me.pbRLShort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pbRLShort.ErrorImage = My.Resources.Resources.ShortCircuit
		Me.pbRLShort.Image = My.Resources.Resources.ShortCircuit
		Me.pbRLShort.Location = New System.Drawing.Point(-1, -1)
		Me.pbRLShort.Name = "pbRLShort"
		Me.pbRLShort.Size = New System.Drawing.Size(302, 201)
		Me.pbRLShort.TabIndex = 0
		Me.pbRLShort.TabStop = False
		'
		'pbRLOpen
		'
		Me.pbRLOpen.BackColor = System.Drawing.SystemColors.Info
		Me.pbRLOpen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pbRLOpen.Image = My.Resources.Resources.OpenCircuit
		Me.pbRLOpen.Location = New System.Drawing.Point(-1, -1)
		Me.pbRLOpen.Name = "pbRLOpen"
		Me.pbRLOpen.Size = New System.Drawing.Size(302, 197)
		Me.pbRLOpen.TabIndex = 5
		Me.pbRLOpen.TabStop = False
		'
		'pbRLOhm
		'
		Me.pbRLOhm.BackColor = System.Drawing.SystemColors.Info
		Me.pbRLOhm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pbRLOhm.ErrorImage = My.Resources.Resources.ShortCircuit
		Me.pbRLOhm.Image = My.Resources.Resources.AntennaIcon
		Me.pbRLOhm.Location = New System.Drawing.Point(-1, -1)
		Me.pbRLOhm.Name = "pbRLOhm"
		Me.pbRLOhm.Size = New System.Drawing.Size(302, 201)
		Me.pbRLOhm.TabIndex = 6
		Me.pbRLOhm.TabStop = False
		'
		'gb0dB
		'
		Me.gb0dB.Controls.Add(Me.btnSetShortRL)
		Me.gb0dB.Controls.Add(Me.btnSetOpenRL)
		Me.gb0dB.Controls.Add(Me.lblShort)
		Me.gb0dB.Controls.Add(Me.lblOpen)
		Me.gb0dB.Location = New System.Drawing.Point(25, 6)
		Me.gb0dB.Name = "gb0dB"
		Me.gb0dB.Size = New System.Drawing.Size(209, 106)
		Me.gb0dB.TabIndex = 0
		Me.gb0dB.TabStop = False
		Me.gb0dB.Text = "Return Loss Voltage Adj"
		'
		'btnSetShortRL
		'
		Me.btnSetShortRL.Location = New System.Drawing.Point(154, 45)
		Me.btnSetShortRL.Name = "btnSetShortRL"
		Me.btnSetShortRL.Size = New System.Drawing.Size(49, 23)
		Me.btnSetShortRL.TabIndex = 5
		Me.btnSetShortRL.Text = "Auto"
		Me.btnSetShortRL.UseVisualStyleBackColor = True
		'
		'btnSetOpenRL
		'
		Me.btnSetOpenRL.Location = New System.Drawing.Point(154, 16)
		Me.btnSetOpenRL.Name = "btnSetOpenRL"
		Me.btnSetOpenRL.Size = New System.Drawing.Size(49, 23)
		Me.btnSetOpenRL.TabIndex = 4
		Me.btnSetOpenRL.Text = "Auto"
		Me.btnSetOpenRL.UseVisualStyleBackColor = True
		'
		'lblShort
		'
		Me.lblShort.AutoSize = True
		Me.lblShort.Location = New System.Drawing.Point(34, 50)
		Me.lblShort.Name = "lblShort"
		Me.lblShort.Size = New System.Drawing.Size(48, 13)
		Me.lblShort.TabIndex = 1
		Me.lblShort.Text = "Short dB"
		Me.lblShort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblOpen
		'
		Me.lblOpen.AutoSize = True
		Me.lblOpen.Location = New System.Drawing.Point(34, 21)
		Me.lblOpen.Name = "lblOpen"
		Me.lblOpen.Size = New System.Drawing.Size(48, 13)
		Me.lblOpen.TabIndex = 0
		Me.lblOpen.Text = "Open dB"
		Me.lblOpen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblRL
		'
		Me.lblRL.AutoSize = True
		Me.lblRL.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRL.Location = New System.Drawing.Point(242, 82)
		Me.lblRL.Name = "lblRL"
		Me.lblRL.Size = New System.Drawing.Size(62, 17)
		Me.lblRL.TabIndex = 3
		Me.lblRL.Text = "Label10"
		Me.lblRL.Visible = False
		'
		'tbpDDS
		'
		Me.tbpDDS.Controls.Add(Me.GroupBox2)
		Me.tbpDDS.Location = New System.Drawing.Point(4, 22)
		Me.tbpDDS.Name = "tbpDDS"
		Me.tbpDDS.Padding = New System.Windows.Forms.Padding(3)
		Me.tbpDDS.Size = New System.Drawing.Size(435, 329)
		Me.tbpDDS.TabIndex = 2
		Me.tbpDDS.Tag = "Generator"
		Me.tbpDDS.Text = "Generator"
		Me.tbpDDS.UseVisualStyleBackColor = True
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.btnDDSMinus)
		Me.GroupBox2.Controls.Add(Me.btnDDSPlus)
		Me.GroupBox2.Controls.Add(Me.TextBox1)
		Me.GroupBox2.Controls.Add(Me.Label10)
		Me.GroupBox2.Location = New System.Drawing.Point(26, 19)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(378, 195)
		Me.GroupBox2.TabIndex = 4
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Frequency Calibration"
		'
		'btnDDSMinus
		'
		Me.btnDDSMinus.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnDDSMinus.Location = New System.Drawing.Point(201, 101)
		Me.btnDDSMinus.Name = "btnDDSMinus"
		Me.btnDDSMinus.Size = New System.Drawing.Size(62, 41)
		Me.btnDDSMinus.TabIndex = 3
		Me.btnDDSMinus.Text = "-"
		Me.btnDDSMinus.UseVisualStyleBackColor = True
		'
		'btnDDSPlus
		'
		Me.btnDDSPlus.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnDDSPlus.Location = New System.Drawing.Point(89, 101)
		Me.btnDDSPlus.Name = "btnDDSPlus"
		Me.btnDDSPlus.Size = New System.Drawing.Size(62, 41)
		Me.btnDDSPlus.TabIndex = 2
		Me.btnDDSPlus.Text = "+"
		Me.btnDDSPlus.UseVisualStyleBackColor = True
		'
		'TextBox1
		'
		Me.TextBox1.Location = New System.Drawing.Point(19, 36)
		Me.TextBox1.Multiline = True
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(330, 49)
		Me.TextBox1.TabIndex = 1
		Me.TextBox1.Text = "- Connect the frequency counter to the BNC connector." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Push '+' or '-' until you re" & _
            "ad the 'Generator Frequency'."
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.Location = New System.Drawing.Point(13, 23)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(0, 13)
		Me.Label10.TabIndex = 0
		'
		'btnExit
		'
		Me.btnExit.Location = New System.Drawing.Point(367, 365)
		Me.btnExit.Name = "btnExit"
		Me.btnExit.Size = New System.Drawing.Size(77, 27)
		Me.btnExit.TabIndex = 1
		Me.btnExit.Text = "Exit"
		Me.btnExit.UseVisualStyleBackColor = True
		'
		'btnSave
		'
		Me.btnSave.Location = New System.Drawing.Point(287, 365)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.Size = New System.Drawing.Size(77, 27)
		Me.btnSave.TabIndex = 2
		Me.btnSave.Text = "Save"
		Me.btnSave.UseVisualStyleBackColor = True
		'
		'frmCalibrate
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.ClientSize = New System.Drawing.Size(452, 401)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.btnExit)
		Me.Controls.Add(Me.tcCalibrate)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmCalibrate"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Calibration"
		Me.TopMost = True
		Me.tcCalibrate.ResumeLayout(False)
		Me.tbpBridge.ResumeLayout(False)
		Me.tbpBridge.PerformLayout()
		Me.pnlCalibrate.ResumeLayout(False)
		Me.pnlCalibrate.PerformLayout()
		CType(Me.pbRLShort, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.pbRLOpen, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.pbRLOhm, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gb0dB.ResumeLayout(False)
		Me.gb0dB.PerformLayout()
		Me.tbpDDS.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents tcCalibrate As System.Windows.Forms.TabControl
	Friend WithEvents btnExit As System.Windows.Forms.Button
	Friend WithEvents btnSave As System.Windows.Forms.Button
	Friend WithEvents tbpDDS As System.Windows.Forms.TabPage
	Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
	Friend WithEvents tbpBridge As System.Windows.Forms.TabPage
	Friend WithEvents gb0dB As System.Windows.Forms.GroupBox
    Friend WithEvents lblShort As System.Windows.Forms.Label
    Friend WithEvents lblOpen As System.Windows.Forms.Label
    Friend WithEvents btnSetShortRL As System.Windows.Forms.Button
    Friend WithEvents btnSetOpenRL As System.Windows.Forms.Button
	Friend WithEvents pnlCalibrate As System.Windows.Forms.Panel
    Friend WithEvents btnReadRL As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pbRLShort As System.Windows.Forms.PictureBox
	Friend WithEvents lblRL As System.Windows.Forms.Label
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents btnDDSMinus As System.Windows.Forms.Button
	Friend WithEvents btnDDSPlus As System.Windows.Forms.Button
	Friend WithEvents lblRLBridge As System.Windows.Forms.Label
	Friend WithEvents lblRLfrequency As System.Windows.Forms.Label
	Friend WithEvents pbRLOpen As System.Windows.Forms.PictureBox
    Friend WithEvents pbRLOhm As System.Windows.Forms.PictureBox
End Class
End Namespace
