Imports System.Windows.Forms

Namespace SwrAnalyzer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMarker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMarker))
        Me.btnM2 = New System.Windows.Forms.Button()
        Me.btnM1 = New System.Windows.Forms.Button()
        Me.lblColY = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblY1Y2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblX1X2 = New System.Windows.Forms.Label()
        Me.lblX2 = New System.Windows.Forms.Label()
        Me.lblX1 = New System.Windows.Forms.Label()
        Me.nudY2 = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudY1 = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudX2 = New System.Windows.Forms.NumericUpDown()
        Me.nudX1 = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblX = New System.Windows.Forms.Label()
        Me.lblY = New System.Windows.Forms.Label()
        Me.lblCursorFreq = New System.Windows.Forms.Label()
        Me.lblCursorY = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnMin = New System.Windows.Forms.Button()
        Me.btnMax = New System.Windows.Forms.Button()
        Me.nudX1lbl = New System.Windows.Forms.Label()
        Me.nudX2lbl = New System.Windows.Forms.Label()
        Me.lblYbis = New System.Windows.Forms.Label()
        Me.lblCursorYbis = New System.Windows.Forms.Label()
        Me.ckbShowMarker = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ckbOnTop = New System.Windows.Forms.CheckBox()
        CType(Me.nudY2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudY1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudX2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnM2
        '
        Me.btnM2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM2.Location = New System.Drawing.Point(21, 319)
        Me.btnM2.Name = "btnM2"
        Me.btnM2.Size = New System.Drawing.Size(74, 25)
        Me.btnM2.TabIndex = 36
        Me.btnM2.Text = "M2->Stop"
        Me.btnM2.UseVisualStyleBackColor = True
        '
        'btnM1
        '
        Me.btnM1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM1.Location = New System.Drawing.Point(21, 288)
        Me.btnM1.Name = "btnM1"
        Me.btnM1.Size = New System.Drawing.Size(74, 25)
        Me.btnM1.TabIndex = 35
        Me.btnM1.Text = "M1->Start"
        Me.btnM1.UseVisualStyleBackColor = True
        '
        'lblColY
        '
        Me.lblColY.AutoSize = True
        Me.lblColY.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblColY.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColY.Location = New System.Drawing.Point(126, 111)
        Me.lblColY.Name = "lblColY"
        Me.lblColY.Size = New System.Drawing.Size(29, 13)
        Me.lblColY.TabIndex = 34
        Me.lblColY.Text = "Volt"
        Me.lblColY.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 111)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 13)
        Me.Label8.TabIndex = 33
        Me.Label8.Text = "Frequency (HZ)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(78, 258)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Loss"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblY1Y2
        '
        Me.lblY1Y2.BackColor = System.Drawing.SystemColors.Window
        Me.lblY1Y2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblY1Y2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblY1Y2.Location = New System.Drawing.Point(116, 258)
        Me.lblY1Y2.Name = "lblY1Y2"
        Me.lblY1Y2.Size = New System.Drawing.Size(48, 17)
        Me.lblY1Y2.TabIndex = 31
        Me.lblY1Y2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(100, 181)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "Bandwidth"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblX1X2
        '
        Me.lblX1X2.BackColor = System.Drawing.SystemColors.Window
        Me.lblX1X2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblX1X2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblX1X2.Location = New System.Drawing.Point(24, 179)
        Me.lblX1X2.Name = "lblX1X2"
        Me.lblX1X2.Size = New System.Drawing.Size(70, 21)
        Me.lblX1X2.TabIndex = 29
        Me.lblX1X2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblX2
        '
        Me.lblX2.BackColor = System.Drawing.SystemColors.Window
        Me.lblX2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblX2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblX2.Location = New System.Drawing.Point(116, 153)
        Me.lblX2.Name = "lblX2"
        Me.lblX2.Size = New System.Drawing.Size(48, 21)
        Me.lblX2.TabIndex = 28
        Me.lblX2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblX1
        '
        Me.lblX1.BackColor = System.Drawing.SystemColors.Window
        Me.lblX1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblX1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblX1.Location = New System.Drawing.Point(116, 133)
        Me.lblX1.Name = "lblX1"
        Me.lblX1.Size = New System.Drawing.Size(48, 21)
        Me.lblX1.TabIndex = 27
        Me.lblX1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudY2
        '
        Me.nudY2.BackColor = System.Drawing.SystemColors.Info
        Me.nudY2.DecimalPlaces = 2
        Me.nudY2.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudY2.Location = New System.Drawing.Point(116, 235)
        Me.nudY2.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudY2.Name = "nudY2"
        Me.nudY2.Size = New System.Drawing.Size(64, 21)
        Me.nudY2.TabIndex = 26
        Me.nudY2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudY2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(89, 237)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "M4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudY1
        '
        Me.nudY1.BackColor = System.Drawing.SystemColors.Info
        Me.nudY1.DecimalPlaces = 2
        Me.nudY1.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudY1.Location = New System.Drawing.Point(116, 215)
        Me.nudY1.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudY1.Name = "nudY1"
        Me.nudY1.Size = New System.Drawing.Size(64, 21)
        Me.nudY1.TabIndex = 24
        Me.nudY1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudY1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(89, 217)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "M3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(-3, 155)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "M2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(-3, 135)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 13)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "M1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudX2
        '
        Me.nudX2.BackColor = System.Drawing.SystemColors.Control
        Me.nudX2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.nudX2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudX2.Location = New System.Drawing.Point(25, 153)
        Me.nudX2.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.nudX2.Minimum = New Decimal(New Integer() {1000000000, 0, 0, -2147483648})
        Me.nudX2.Name = "nudX2"
        Me.nudX2.Size = New System.Drawing.Size(85, 17)
        Me.nudX2.TabIndex = 20
        Me.nudX2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudX2.ThousandsSeparator = True
        '
        'nudX1
        '
        Me.nudX1.BackColor = System.Drawing.SystemColors.Control
        Me.nudX1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.nudX1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudX1.Location = New System.Drawing.Point(25, 133)
        Me.nudX1.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.nudX1.Minimum = New Decimal(New Integer() {1000000000, 0, 0, -2147483648})
        Me.nudX1.Name = "nudX1"
        Me.nudX1.Size = New System.Drawing.Size(85, 17)
        Me.nudX1.TabIndex = 19
        Me.nudX1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudX1.ThousandsSeparator = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(27, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(92, 13)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "Cursor Position"
        '
        'lblX
        '
        Me.lblX.BackColor = System.Drawing.SystemColors.Window
        Me.lblX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblX.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblX.ForeColor = System.Drawing.Color.Red
        Me.lblX.Location = New System.Drawing.Point(25, 29)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(99, 21)
        Me.lblX.TabIndex = 38
        Me.lblX.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblY
        '
        Me.lblY.BackColor = System.Drawing.SystemColors.Window
        Me.lblY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblY.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblY.ForeColor = System.Drawing.Color.Red
        Me.lblY.Location = New System.Drawing.Point(25, 52)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(99, 21)
        Me.lblY.TabIndex = 39
        Me.lblY.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCursorFreq
        '
        Me.lblCursorFreq.AutoSize = True
        Me.lblCursorFreq.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCursorFreq.Location = New System.Drawing.Point(130, 33)
        Me.lblCursorFreq.Name = "lblCursorFreq"
        Me.lblCursorFreq.Size = New System.Drawing.Size(58, 13)
        Me.lblCursorFreq.TabIndex = 40
        Me.lblCursorFreq.Text = "Frequency"
        Me.lblCursorFreq.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCursorY
        '
        Me.lblCursorY.AutoSize = True
        Me.lblCursorY.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCursorY.Location = New System.Drawing.Point(130, 55)
        Me.lblCursorY.Name = "lblCursorY"
        Me.lblCursorY.Size = New System.Drawing.Size(25, 13)
        Me.lblCursorY.TabIndex = 41
        Me.lblCursorY.Text = "Volt"
        Me.lblCursorY.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(138, 351)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(42, 20)
        Me.btnClose.TabIndex = 42
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnMin
        '
        Me.btnMin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMin.Location = New System.Drawing.Point(106, 288)
        Me.btnMin.Name = "btnMin"
        Me.btnMin.Size = New System.Drawing.Size(74, 25)
        Me.btnMin.TabIndex = 43
        Me.btnMin.Text = "MIN -> M1"
        Me.btnMin.UseVisualStyleBackColor = True
        '
        'btnMax
        '
        Me.btnMax.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMax.Location = New System.Drawing.Point(106, 319)
        Me.btnMax.Name = "btnMax"
        Me.btnMax.Size = New System.Drawing.Size(74, 25)
        Me.btnMax.TabIndex = 44
        Me.btnMax.Text = "MAX -> M2"
        Me.btnMax.UseVisualStyleBackColor = True
        '
        'nudX1lbl
        '
        Me.nudX1lbl.BackColor = System.Drawing.SystemColors.Info
        Me.nudX1lbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudX1lbl.Location = New System.Drawing.Point(24, 133)
        Me.nudX1lbl.Name = "nudX1lbl"
        Me.nudX1lbl.Size = New System.Drawing.Size(71, 21)
        Me.nudX1lbl.TabIndex = 45
        Me.nudX1lbl.Text = "nudX1lbl"
        Me.nudX1lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudX2lbl
        '
        Me.nudX2lbl.BackColor = System.Drawing.SystemColors.Info
        Me.nudX2lbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudX2lbl.Location = New System.Drawing.Point(24, 153)
        Me.nudX2lbl.Name = "nudX2lbl"
        Me.nudX2lbl.Size = New System.Drawing.Size(71, 21)
        Me.nudX2lbl.TabIndex = 46
        Me.nudX2lbl.Text = "nudX2lbl"
        Me.nudX2lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblYbis
        '
        Me.lblYbis.BackColor = System.Drawing.SystemColors.Window
        Me.lblYbis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblYbis.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYbis.ForeColor = System.Drawing.Color.Red
        Me.lblYbis.Location = New System.Drawing.Point(25, 75)
        Me.lblYbis.Name = "lblYbis"
        Me.lblYbis.Size = New System.Drawing.Size(99, 21)
        Me.lblYbis.TabIndex = 47
        Me.lblYbis.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCursorYbis
        '
        Me.lblCursorYbis.AutoSize = True
        Me.lblCursorYbis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCursorYbis.Location = New System.Drawing.Point(130, 79)
        Me.lblCursorYbis.Name = "lblCursorYbis"
        Me.lblCursorYbis.Size = New System.Drawing.Size(34, 13)
        Me.lblCursorYbis.TabIndex = 48
        Me.lblCursorYbis.Text = "RL dB"
        Me.lblCursorYbis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ckbShowMarker
        '
        Me.ckbShowMarker.AutoSize = True
        Me.ckbShowMarker.BackColor = System.Drawing.Color.Transparent
        Me.ckbShowMarker.Location = New System.Drawing.Point(21, 353)
        Me.ckbShowMarker.Name = "ckbShowMarker"
        Me.ckbShowMarker.Size = New System.Drawing.Size(52, 17)
        Me.ckbShowMarker.TabIndex = 49
        Me.ckbShowMarker.Text = "Show"
        Me.ckbShowMarker.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(137, 199)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "dB"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ckbOnTop
        '
        Me.ckbOnTop.AutoSize = True
        Me.ckbOnTop.Location = New System.Drawing.Point(76, 353)
        Me.ckbOnTop.Name = "ckbOnTop"
        Me.ckbOnTop.Size = New System.Drawing.Size(58, 17)
        Me.ckbOnTop.TabIndex = 51
        Me.ckbOnTop.Text = "OnTop"
        Me.ckbOnTop.UseVisualStyleBackColor = True
        '
        'frmMarker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(192, 379)
        Me.ControlBox = False
        Me.Controls.Add(Me.ckbOnTop)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ckbShowMarker)
        Me.Controls.Add(Me.lblCursorYbis)
        Me.Controls.Add(Me.lblYbis)
        Me.Controls.Add(Me.nudX2lbl)
        Me.Controls.Add(Me.nudX1lbl)
        Me.Controls.Add(Me.btnMax)
        Me.Controls.Add(Me.btnMin)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblCursorY)
        Me.Controls.Add(Me.lblCursorFreq)
        Me.Controls.Add(Me.lblY)
        Me.Controls.Add(Me.lblX)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.btnM2)
        Me.Controls.Add(Me.btnM1)
        Me.Controls.Add(Me.lblColY)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblY1Y2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblX1X2)
        Me.Controls.Add(Me.lblX2)
        Me.Controls.Add(Me.lblX1)
        Me.Controls.Add(Me.nudY2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nudY1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nudX2)
        Me.Controls.Add(Me.nudX1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMarker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Marker"
        Me.TopMost = True
        CType(Me.nudY2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudY1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudX2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnM2 As System.Windows.Forms.Button
    Friend WithEvents btnM1 As System.Windows.Forms.Button
    Friend WithEvents lblColY As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblY1Y2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblX1X2 As System.Windows.Forms.Label
    Friend WithEvents lblX2 As System.Windows.Forms.Label
    Friend WithEvents lblX1 As System.Windows.Forms.Label
    Friend WithEvents nudY2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudY1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudX2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudX1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents lblY As System.Windows.Forms.Label
    Friend WithEvents lblCursorFreq As System.Windows.Forms.Label
    Friend WithEvents lblCursorY As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnMin As System.Windows.Forms.Button
    Friend WithEvents btnMax As System.Windows.Forms.Button
    Friend WithEvents nudX1lbl As System.Windows.Forms.Label
    Friend WithEvents nudX2lbl As System.Windows.Forms.Label
    Friend WithEvents lblYbis As System.Windows.Forms.Label
    Friend WithEvents lblCursorYbis As System.Windows.Forms.Label
    Friend WithEvents ckbShowMarker As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ckbOnTop As System.Windows.Forms.CheckBox

End Class
End Namespace
