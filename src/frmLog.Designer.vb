Namespace SwrAnalyzer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLog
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
        Me.lblPort = New System.Windows.Forms.Label()
        Me.lstPorts = New System.Windows.Forms.ListBox()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Location = New System.Drawing.Point(7, 9)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(66, 13)
        Me.lblPort.TabIndex = 0
        Me.lblPort.Text = "Port in use: "
        '
        'lstPorts
        '
        Me.lstPorts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
                    Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.lstPorts.IntegralHeight = False
        Me.lstPorts.Location = New System.Drawing.Point(7, 28)
        Me.lstPorts.Name = "lstPorts"
        Me.lstPorts.Size = New System.Drawing.Size(90, 250)
        Me.lstPorts.TabIndex = 1
        '
        'txtLog
        '
        Me.txtLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
                    Or System.Windows.Forms.AnchorStyles.Left)  _
                    Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtLog.Location = New System.Drawing.Point(103, 28)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLog.Size = New System.Drawing.Size(377, 250)
        Me.txtLog.TabIndex = 2
        Me.txtLog.WordWrap = False
        '
        'frmLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(487, 285)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.lstPorts)
        Me.Controls.Add(Me.lblPort)
        Me.MinimumSize = New System.Drawing.Size(300, 200)
        Me.Name = "frmLog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Debug Log"
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents lstPorts As System.Windows.Forms.ListBox
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
End Class
End Namespace
