Namespace SwrAnalyzer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportSWRA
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportSWRA))
        Me.gbTable = New System.Windows.Forms.GroupBox
        Me.rbMultiScan3 = New System.Windows.Forms.RadioButton
        Me.rbMultiScan2 = New System.Windows.Forms.RadioButton
        Me.rbMultiScan1 = New System.Windows.Forms.RadioButton
        Me.rbSWR = New System.Windows.Forms.RadioButton
        Me.btnImport = New System.Windows.Forms.Button
        Me.rtbImport = New System.Windows.Forms.RichTextBox
        Me.btnStop = New System.Windows.Forms.Button
        Me.lblFreq = New System.Windows.Forms.Label
        Me.gbTable.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbTable
        '
        Me.gbTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbTable.Controls.Add(Me.rbMultiScan3)
        Me.gbTable.Controls.Add(Me.rbMultiScan2)
        Me.gbTable.Controls.Add(Me.rbMultiScan1)
        Me.gbTable.Controls.Add(Me.rbSWR)
        Me.gbTable.Location = New System.Drawing.Point(12, 127)
        Me.gbTable.Name = "gbTable"
        Me.gbTable.Size = New System.Drawing.Size(128, 125)
        Me.gbTable.TabIndex = 0
        Me.gbTable.TabStop = False
        Me.gbTable.Tag = "Select Table"
        '
        'rbMultiScan3
        '
        Me.rbMultiScan3.AutoSize = True
        Me.rbMultiScan3.Location = New System.Drawing.Point(17, 87)
        Me.rbMultiScan3.Name = "rbMultiScan3"
        Me.rbMultiScan3.Size = New System.Drawing.Size(87, 17)
        Me.rbMultiScan3.TabIndex = 3
        Me.rbMultiScan3.Text = "MultiScan #3"
        Me.rbMultiScan3.UseVisualStyleBackColor = True
        '
        'rbMultiScan2
        '
        Me.rbMultiScan2.AutoSize = True
        Me.rbMultiScan2.Location = New System.Drawing.Point(17, 64)
        Me.rbMultiScan2.Name = "rbMultiScan2"
        Me.rbMultiScan2.Size = New System.Drawing.Size(87, 17)
        Me.rbMultiScan2.TabIndex = 2
        Me.rbMultiScan2.Text = "MultiScan #2"
        Me.rbMultiScan2.UseVisualStyleBackColor = True
        '
        'rbMultiScan1
        '
        Me.rbMultiScan1.AutoSize = True
        Me.rbMultiScan1.Location = New System.Drawing.Point(17, 41)
        Me.rbMultiScan1.Name = "rbMultiScan1"
        Me.rbMultiScan1.Size = New System.Drawing.Size(87, 17)
        Me.rbMultiScan1.TabIndex = 1
        Me.rbMultiScan1.Text = "MultiScan #1"
        Me.rbMultiScan1.UseVisualStyleBackColor = True
        '
        'rbSWR
        '
        Me.rbSWR.AutoSize = True
        Me.rbSWR.Checked = True
        Me.rbSWR.Location = New System.Drawing.Point(17, 18)
        Me.rbSWR.Name = "rbSWR"
        Me.rbSWR.Size = New System.Drawing.Size(48, 17)
        Me.rbSWR.TabIndex = 0
        Me.rbSWR.TabStop = True
        Me.rbSWR.Text = "SWR"
        Me.rbSWR.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImport.Location = New System.Drawing.Point(293, 217)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(87, 28)
        Me.btnImport.TabIndex = 1
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'rtbImport
        '
        Me.rtbImport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbImport.BackColor = System.Drawing.SystemColors.ControlLight
        Me.rtbImport.Location = New System.Drawing.Point(12, 17)
        Me.rtbImport.Name = "rtbImport"
        Me.rtbImport.Size = New System.Drawing.Size(368, 104)
        Me.rtbImport.TabIndex = 2
        Me.rtbImport.Text = ""
        '
        'btnStop
        '
        Me.btnStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStop.Location = New System.Drawing.Point(293, 178)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(87, 28)
        Me.btnStop.TabIndex = 14
        Me.btnStop.Text = "STOP"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'lblFreq
        '
        Me.lblFreq.AutoSize = True
        Me.lblFreq.Location = New System.Drawing.Point(146, 161)
        Me.lblFreq.Name = "lblFreq"
        Me.lblFreq.Size = New System.Drawing.Size(0, 13)
        Me.lblFreq.TabIndex = 15
        '
        'frmImportSWRA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 264)
        Me.Controls.Add(Me.lblFreq)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.rtbImport)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.gbTable)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportSWRA"
        Me.Text = "Import Scan from SWRA Board"
        Me.gbTable.ResumeLayout(False)
        Me.gbTable.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbTable As System.Windows.Forms.GroupBox
    Friend WithEvents rbSWR As System.Windows.Forms.RadioButton
    Friend WithEvents rbMultiScan3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMultiScan2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMultiScan1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents rtbImport As System.Windows.Forms.RichTextBox
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents lblFreq As System.Windows.Forms.Label
End Class
End Namespace
