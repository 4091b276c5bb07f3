Namespace SwrAnalyzer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class scaleFrequency
    Inherits System.Windows.Forms.Panel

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
    'Non modificarla mediante l'editor del codice.
    Private Sub InitializeComponent()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.lblStop = New System.Windows.Forms.Label()
        Me.lblCenter = New System.Windows.Forms.Label()
        Me.Name = "scaleFrequency"
        Me.TabStop = False

        Me.lblStart.AutoSize = False
        Me.lblStart.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblStart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.Location = New System.Drawing.Point(35, 0)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(100, 23)
        Me.lblStart.TabIndex = 0
        Me.lblStart.Text = "StartFreq"
        Me.lblStart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCenter
        '
        Me.lblCenter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblCenter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCenter.Location = New System.Drawing.Point(CInt(Me.Width / 2 - 50), 0)
        Me.lblCenter.Name = "lblCenter"
        Me.lblCenter.Size = New System.Drawing.Size(100, 23)
        Me.lblCenter.TabIndex = 0
        Me.lblCenter.Text = "centerFreq"
        Me.lblCenter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStop
        '
        Me.lblStop.AutoSize = False
        Me.lblStop.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblStop.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStop.Location = New System.Drawing.Point(Me.Width - 135, 0)
        Me.lblStop.Name = "lblStop"
        Me.lblStop.Size = New System.Drawing.Size(100, 23)
        Me.lblStop.TabIndex = 0
        Me.lblStop.Text = "StopFreq"
        Me.lblStop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'scaleFrequency
        '
        Me.Controls.Add(Me.lblStart)
        Me.Controls.Add(Me.lblCenter)
        Me.Controls.Add(Me.lblStop)
    End Sub
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents lblStop As System.Windows.Forms.Label
    Friend WithEvents lblCenter As System.Windows.Forms.Label

End Class
End Namespace
