Namespace SwrAnalyzer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportCSV
    Inherits System.Windows.Forms.Form

    'Form override dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExportCSV))
        Me.rtbImport = New System.Windows.Forms.RichTextBox
        Me.gbTable = New System.Windows.Forms.GroupBox
        Me.rbAll = New System.Windows.Forms.RadioButton
        Me.rbMultiScan3 = New System.Windows.Forms.RadioButton
        Me.rbMultiScan2 = New System.Windows.Forms.RadioButton
        Me.rbMultiScan1 = New System.Windows.Forms.RadioButton
        Me.rbSWR = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnFile = New System.Windows.Forms.Button
        Me.txtFile = New System.Windows.Forms.TextBox
        Me.btnExport = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.gbTable.SuspendLayout()
        Me.SuspendLayout()
        '
        'rtbImport
        '
        Me.rtbImport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbImport.BackColor = System.Drawing.SystemColors.ControlLight
        Me.rtbImport.Location = New System.Drawing.Point(154, 69)
        Me.rtbImport.Name = "rtbImport"
        Me.rtbImport.Size = New System.Drawing.Size(268, 132)
        Me.rtbImport.TabIndex = 23
        Me.rtbImport.Text = ""
        '
        'gbTable
        '
        Me.gbTable.Controls.Add(Me.rbAll)
        Me.gbTable.Controls.Add(Me.rbMultiScan3)
        Me.gbTable.Controls.Add(Me.rbMultiScan2)
        Me.gbTable.Controls.Add(Me.rbMultiScan1)
        Me.gbTable.Controls.Add(Me.rbSWR)
        Me.gbTable.Location = New System.Drawing.Point(11, 67)
        Me.gbTable.Name = "gbTable"
        Me.gbTable.Size = New System.Drawing.Size(128, 151)
        Me.gbTable.TabIndex = 22
        Me.gbTable.TabStop = False
        Me.gbTable.Tag = "Select Table"
        Me.gbTable.Text = "Source Table"
        '
        'rbAll
        '
        Me.rbAll.AutoSize = True
        Me.rbAll.Checked = True
        Me.rbAll.Location = New System.Drawing.Point(17, 19)
        Me.rbAll.Name = "rbAll"
        Me.rbAll.Size = New System.Drawing.Size(71, 17)
        Me.rbAll.TabIndex = 4
        Me.rbAll.TabStop = True
        Me.rbAll.Text = "All Tables"
        Me.rbAll.UseVisualStyleBackColor = True
        '
        'rbMultiScan3
        '
        Me.rbMultiScan3.AutoSize = True
        Me.rbMultiScan3.Location = New System.Drawing.Point(17, 108)
        Me.rbMultiScan3.Name = "rbMultiScan3"
        Me.rbMultiScan3.Size = New System.Drawing.Size(88, 17)
        Me.rbMultiScan3.TabIndex = 3
        Me.rbMultiScan3.Text = "MultiScan #3"
        Me.rbMultiScan3.UseVisualStyleBackColor = True
        '
        'rbMultiScan2
        '
        Me.rbMultiScan2.AutoSize = True
        Me.rbMultiScan2.Location = New System.Drawing.Point(17, 85)
        Me.rbMultiScan2.Name = "rbMultiScan2"
        Me.rbMultiScan2.Size = New System.Drawing.Size(88, 17)
        Me.rbMultiScan2.TabIndex = 2
        Me.rbMultiScan2.Text = "MultiScan #2"
        Me.rbMultiScan2.UseVisualStyleBackColor = True
        '
        'rbMultiScan1
        '
        Me.rbMultiScan1.AutoSize = True
        Me.rbMultiScan1.Location = New System.Drawing.Point(17, 62)
        Me.rbMultiScan1.Name = "rbMultiScan1"
        Me.rbMultiScan1.Size = New System.Drawing.Size(88, 17)
        Me.rbMultiScan1.TabIndex = 1
        Me.rbMultiScan1.Text = "MultiScan #1"
        Me.rbMultiScan1.UseVisualStyleBackColor = True
        '
        'rbSWR
        '
        Me.rbSWR.AutoSize = True
        Me.rbSWR.Location = New System.Drawing.Point(17, 39)
        Me.rbSWR.Name = "rbSWR"
        Me.rbSWR.Size = New System.Drawing.Size(51, 17)
        Me.rbSWR.TabIndex = 0
        Me.rbSWR.Text = "SWR"
        Me.rbSWR.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Export file:"
        '
        'btnFile
        '
        Me.btnFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFile.Location = New System.Drawing.Point(389, 29)
        Me.btnFile.Name = "btnFile"
        Me.btnFile.Size = New System.Drawing.Size(33, 21)
        Me.btnFile.TabIndex = 20
        Me.btnFile.Text = "..."
        Me.btnFile.UseVisualStyleBackColor = True
        '
        'txtFile
        '
        Me.txtFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFile.Location = New System.Drawing.Point(11, 28)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(372, 20)
        Me.txtFile.TabIndex = 19
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExport.Location = New System.Drawing.Point(326, 216)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(96, 34)
        Me.btnExport.TabIndex = 18
        Me.btnExport.Text = "Export"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'frmExportCSV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 262)
        Me.Controls.Add(Me.rtbImport)
        Me.Controls.Add(Me.gbTable)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnFile)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.btnExport)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmExportCSV"
        Me.Text = "frmExportCSV"
        Me.gbTable.ResumeLayout(False)
        Me.gbTable.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtbImport As System.Windows.Forms.RichTextBox
    Friend WithEvents gbTable As System.Windows.Forms.GroupBox
    Friend WithEvents rbAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbMultiScan3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMultiScan2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMultiScan1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSWR As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnFile As System.Windows.Forms.Button
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class
End Namespace
