Namespace SwrAnalyzer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportCSV
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportCSV))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnImport = New System.Windows.Forms.Button
        Me.txtFile = New System.Windows.Forms.TextBox
        Me.btnFile = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.rbMultiScan3 = New System.Windows.Forms.RadioButton
        Me.rbMultiScan2 = New System.Windows.Forms.RadioButton
        Me.rbMultiScan1 = New System.Windows.Forms.RadioButton
        Me.gbTable = New System.Windows.Forms.GroupBox
        Me.rbSWR = New System.Windows.Forms.RadioButton
        Me.rtbImport = New System.Windows.Forms.RichTextBox
        Me.gbTable.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImport.Location = New System.Drawing.Point(317, 214)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(106, 34)
        Me.btnImport.TabIndex = 0
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'txtFile
        '
        Me.txtFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFile.Location = New System.Drawing.Point(10, 29)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(373, 21)
        Me.txtFile.TabIndex = 1
        '
        'btnFile
        '
        Me.btnFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFile.Location = New System.Drawing.Point(389, 30)
        Me.btnFile.Name = "btnFile"
        Me.btnFile.Size = New System.Drawing.Size(33, 19)
        Me.btnFile.TabIndex = 2
        Me.btnFile.Text = "..."
        Me.btnFile.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Import file:"
        '
        'rbMultiScan3
        '
        Me.rbMultiScan3.AutoSize = True
        Me.rbMultiScan3.Location = New System.Drawing.Point(17, 87)
        Me.rbMultiScan3.Name = "rbMultiScan3"
        Me.rbMultiScan3.Size = New System.Drawing.Size(87, 17)
        Me.rbMultiScan3.TabIndex = 3
        Me.rbMultiScan3.TabStop = True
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
        Me.rbMultiScan2.TabStop = True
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
        Me.rbMultiScan1.TabStop = True
        Me.rbMultiScan1.Text = "MultiScan #1"
        Me.rbMultiScan1.UseVisualStyleBackColor = True
        '
        'gbTable
        '
        Me.gbTable.Controls.Add(Me.rbMultiScan3)
        Me.gbTable.Controls.Add(Me.rbMultiScan2)
        Me.gbTable.Controls.Add(Me.rbMultiScan1)
        Me.gbTable.Controls.Add(Me.rbSWR)
        Me.gbTable.Location = New System.Drawing.Point(10, 68)
        Me.gbTable.Name = "gbTable"
        Me.gbTable.Size = New System.Drawing.Size(128, 125)
        Me.gbTable.TabIndex = 16
        Me.gbTable.TabStop = False
        Me.gbTable.Tag = "Select Table"
        Me.gbTable.Text = "Destination Table"
        '
        'rbSWR
        '
        Me.rbSWR.AutoSize = True
        Me.rbSWR.Location = New System.Drawing.Point(17, 18)
        Me.rbSWR.Name = "rbSWR"
        Me.rbSWR.Size = New System.Drawing.Size(48, 17)
        Me.rbSWR.TabIndex = 0
        Me.rbSWR.TabStop = True
        Me.rbSWR.Text = "SWR"
        Me.rbSWR.UseVisualStyleBackColor = True
        '
        'rtbImport
        '
        Me.rtbImport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbImport.BackColor = System.Drawing.SystemColors.ControlLight
        Me.rtbImport.Location = New System.Drawing.Point(150, 68)
        Me.rtbImport.Name = "rtbImport"
        Me.rtbImport.Size = New System.Drawing.Size(273, 137)
        Me.rtbImport.TabIndex = 17
        Me.rtbImport.Text = ""
        '
        'frmImportCSV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 262)
        Me.Controls.Add(Me.rtbImport)
        Me.Controls.Add(Me.gbTable)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnFile)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.btnImport)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportCSV"
        Me.Text = "Import CSV file"
        Me.gbTable.ResumeLayout(False)
        Me.gbTable.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents btnFile As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbMultiScan3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMultiScan2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMultiScan1 As System.Windows.Forms.RadioButton
    Friend WithEvents gbTable As System.Windows.Forms.GroupBox
    Friend WithEvents rbSWR As System.Windows.Forms.RadioButton
    Friend WithEvents rtbImport As System.Windows.Forms.RichTextBox
End Class
End Namespace
