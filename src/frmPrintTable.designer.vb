Namespace SwrAnalyzer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintTable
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintTable))
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.PrintPreviewControl1 = New System.Windows.Forms.PrintPreviewControl
        Me.btnPrintPreview = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnPageSet = New System.Windows.Forms.Button
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbMultiScan3 = New System.Windows.Forms.RadioButton
        Me.rbMultiScan2 = New System.Windows.Forms.RadioButton
        Me.rbMultiScan1 = New System.Windows.Forms.RadioButton
        Me.rbSwr = New System.Windows.Forms.RadioButton
        Me.cbPrintNotes = New System.Windows.Forms.CheckBox
        Me.rtbTitle = New System.Windows.Forms.RichTextBox
        Me.cbPrintTitle = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnNotes = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintDocument1
        '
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
        'PrintPreviewControl1
        '
        Me.PrintPreviewControl1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PrintPreviewControl1.Location = New System.Drawing.Point(12, 9)
        Me.PrintPreviewControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.PrintPreviewControl1.Name = "PrintPreviewControl1"
        Me.PrintPreviewControl1.Size = New System.Drawing.Size(164, 154)
        Me.PrintPreviewControl1.TabIndex = 0
        Me.PrintPreviewControl1.UseAntiAlias = True
        '
        'btnPrintPreview
        '
        Me.btnPrintPreview.Location = New System.Drawing.Point(198, 53)
        Me.btnPrintPreview.Name = "btnPrintPreview"
        Me.btnPrintPreview.Size = New System.Drawing.Size(87, 31)
        Me.btnPrintPreview.TabIndex = 1
        Me.btnPrintPreview.Text = "Print Preview"
        Me.btnPrintPreview.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(198, 12)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(87, 31)
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnPageSet
        '
        Me.btnPageSet.Location = New System.Drawing.Point(198, 94)
        Me.btnPageSet.Name = "btnPageSet"
        Me.btnPageSet.Size = New System.Drawing.Size(87, 31)
        Me.btnPageSet.TabIndex = 6
        Me.btnPageSet.Text = "Page SetUp"
        Me.btnPageSet.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbMultiScan3)
        Me.GroupBox1.Controls.Add(Me.rbMultiScan2)
        Me.GroupBox1.Controls.Add(Me.rbMultiScan1)
        Me.GroupBox1.Controls.Add(Me.rbSwr)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 166)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(164, 118)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Table"
        '
        'rbMultiScan3
        '
        Me.rbMultiScan3.AutoSize = True
        Me.rbMultiScan3.Location = New System.Drawing.Point(15, 86)
        Me.rbMultiScan3.Name = "rbMultiScan3"
        Me.rbMultiScan3.Size = New System.Drawing.Size(87, 17)
        Me.rbMultiScan3.TabIndex = 3
        Me.rbMultiScan3.Text = "MultiScan #3"
        Me.rbMultiScan3.UseVisualStyleBackColor = True
        '
        'rbMultiScan2
        '
        Me.rbMultiScan2.AutoSize = True
        Me.rbMultiScan2.Location = New System.Drawing.Point(15, 63)
        Me.rbMultiScan2.Name = "rbMultiScan2"
        Me.rbMultiScan2.Size = New System.Drawing.Size(87, 17)
        Me.rbMultiScan2.TabIndex = 2
        Me.rbMultiScan2.Text = "MultiScan #2"
        Me.rbMultiScan2.UseVisualStyleBackColor = True
        '
        'rbMultiScan1
        '
        Me.rbMultiScan1.AutoSize = True
        Me.rbMultiScan1.Location = New System.Drawing.Point(15, 40)
        Me.rbMultiScan1.Name = "rbMultiScan1"
        Me.rbMultiScan1.Size = New System.Drawing.Size(87, 17)
        Me.rbMultiScan1.TabIndex = 1
        Me.rbMultiScan1.Text = "MultiScan #1"
        Me.rbMultiScan1.UseVisualStyleBackColor = True
        '
        'rbSwr
        '
        Me.rbSwr.AutoSize = True
        Me.rbSwr.Checked = True
        Me.rbSwr.Location = New System.Drawing.Point(15, 17)
        Me.rbSwr.Name = "rbSwr"
        Me.rbSwr.Size = New System.Drawing.Size(43, 17)
        Me.rbSwr.TabIndex = 0
        Me.rbSwr.TabStop = True
        Me.rbSwr.Text = "Swr"
        Me.rbSwr.UseVisualStyleBackColor = True
        '
        'cbPrintNotes
        '
        Me.cbPrintNotes.AutoSize = True
        Me.cbPrintNotes.Checked = True
        Me.cbPrintNotes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbPrintNotes.Location = New System.Drawing.Point(198, 207)
        Me.cbPrintNotes.Name = "cbPrintNotes"
        Me.cbPrintNotes.Size = New System.Drawing.Size(79, 17)
        Me.cbPrintNotes.TabIndex = 9
        Me.cbPrintNotes.Text = "Print Notes"
        Me.cbPrintNotes.UseVisualStyleBackColor = True
        Me.cbPrintNotes.Visible = False
        '
        'rtbTitle
        '
        Me.rtbTitle.Location = New System.Drawing.Point(12, 303)
        Me.rtbTitle.MaxLength = 100
        Me.rtbTitle.Name = "rtbTitle"
        Me.rtbTitle.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtbTitle.ShortcutsEnabled = False
        Me.rtbTitle.Size = New System.Drawing.Size(273, 26)
        Me.rtbTitle.TabIndex = 10
        Me.rtbTitle.Text = ""
        '
        'cbPrintTitle
        '
        Me.cbPrintTitle.AutoSize = True
        Me.cbPrintTitle.Checked = True
        Me.cbPrintTitle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbPrintTitle.Location = New System.Drawing.Point(198, 183)
        Me.cbPrintTitle.Name = "cbPrintTitle"
        Me.cbPrintTitle.Size = New System.Drawing.Size(71, 17)
        Me.cbPrintTitle.TabIndex = 11
        Me.cbPrintTitle.Text = "Print Title"
        Me.cbPrintTitle.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 287)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Title"
        '
        'btnNotes
        '
        Me.btnNotes.Location = New System.Drawing.Point(198, 135)
        Me.btnNotes.Name = "btnNotes"
        Me.btnNotes.Size = New System.Drawing.Size(87, 31)
        Me.btnNotes.TabIndex = 13
        Me.btnNotes.Text = "Notes"
        Me.btnNotes.UseVisualStyleBackColor = True
        Me.btnNotes.Visible = False
        '
        'frmPrintTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(307, 357)
        Me.Controls.Add(Me.btnNotes)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbPrintTitle)
        Me.Controls.Add(Me.rtbTitle)
        Me.Controls.Add(Me.cbPrintNotes)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnPageSet)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnPrintPreview)
        Me.Controls.Add(Me.PrintPreviewControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrintTable"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Table"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintPreviewControl1 As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents btnPrintPreview As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnPageSet As System.Windows.Forms.Button
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbMultiScan1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSwr As System.Windows.Forms.RadioButton
    Friend WithEvents cbPrintNotes As System.Windows.Forms.CheckBox
    Friend WithEvents rtbTitle As System.Windows.Forms.RichTextBox
    Friend WithEvents cbPrintTitle As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnNotes As System.Windows.Forms.Button
    Friend WithEvents rbMultiScan3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMultiScan2 As System.Windows.Forms.RadioButton
End Class
End Namespace
