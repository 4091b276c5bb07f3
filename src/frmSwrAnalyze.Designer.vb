Namespace SwrAnalyzer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSwrAnalyze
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSwrAnalyze))
        Me.rtbSwrAnalysis = New System.Windows.Forms.RichTextBox
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.pbFilter = New System.Windows.Forms.PictureBox
        Me.cbFilter = New System.Windows.Forms.CheckBox
        CType(Me.pbFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rtbSwrAnalysis
        '
        Me.rtbSwrAnalysis.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbSwrAnalysis.BackColor = System.Drawing.SystemColors.Control
        Me.rtbSwrAnalysis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbSwrAnalysis.Location = New System.Drawing.Point(12, 12)
        Me.rtbSwrAnalysis.Name = "rtbSwrAnalysis"
        Me.rtbSwrAnalysis.Size = New System.Drawing.Size(397, 213)
        Me.rtbSwrAnalysis.TabIndex = 0
        Me.rtbSwrAnalysis.Text = ""
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Location = New System.Drawing.Point(88, 240)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(60, 23)
        Me.btnRefresh.TabIndex = 1
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(12, 240)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(60, 23)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'pbFilter
        '
        Me.pbFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbFilter.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pbFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbFilter.Image = Global.My.Resources.Resources.BandPass_filter
        Me.pbFilter.Location = New System.Drawing.Point(293, 237)
        Me.pbFilter.Name = "pbFilter"
        Me.pbFilter.Size = New System.Drawing.Size(65, 28)
        Me.pbFilter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbFilter.TabIndex = 3
        Me.pbFilter.TabStop = False
        '
        'cbFilter
        '
        Me.cbFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbFilter.AutoSize = True
        Me.cbFilter.Location = New System.Drawing.Point(272, 244)
        Me.cbFilter.Name = "cbFilter"
        Me.cbFilter.Size = New System.Drawing.Size(15, 14)
        Me.cbFilter.TabIndex = 4
        Me.cbFilter.UseVisualStyleBackColor = True
        '
        'frmSwrAnalyze
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(421, 270)
        Me.ControlBox = False
        Me.Controls.Add(Me.cbFilter)
        Me.Controls.Add(Me.pbFilter)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.rtbSwrAnalysis)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSwrAnalyze"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Swr Analysis"
        Me.TopMost = True
        CType(Me.pbFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtbSwrAnalysis As System.Windows.Forms.RichTextBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents pbFilter As System.Windows.Forms.PictureBox
    Friend WithEvents cbFilter As System.Windows.Forms.CheckBox
End Class
End Namespace
