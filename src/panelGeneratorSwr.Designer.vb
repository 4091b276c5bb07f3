Namespace SwrAnalyzer
Partial Class panelGeneratorSwr
    Inherits panelBaseClass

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
    Private Sub InitializeComponent()
        Me.gbxChannel1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblDBCh1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblVoltCh1 = New System.Windows.Forms.Label()
        Me.lblSwr = New System.Windows.Forms.Label()
        Me.lblSWRCh1 = New System.Windows.Forms.Label()
        Me.gbxChannel2 = New System.Windows.Forms.GroupBox()
        Me.lblVoltCh2 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'PanelGeneratorSwr
        '
        Me.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "PanelGeneratorSwr"
        Me.TabIndex = 1
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'gbxChannel1
        '
        Me.gbxChannel1.Controls.Add(Me.Label5)
        Me.gbxChannel1.Controls.Add(Me.lblDBCh1)
        Me.gbxChannel1.Controls.Add(Me.Label4)
        Me.gbxChannel1.Controls.Add(Me.lblVoltCh1)
        Me.gbxChannel1.Controls.Add(Me.lblSwr)
        Me.gbxChannel1.Controls.Add(Me.lblSWRCh1)
        Me.gbxChannel1.Location = New System.Drawing.Point(20, 19)
        Me.gbxChannel1.Name = "gbxChannel1"
        Me.gbxChannel1.Size = New System.Drawing.Size(240, 197)
        Me.gbxChannel1.TabIndex = 0
        Me.gbxChannel1.TabStop = False
        Me.gbxChannel1.Text = "Return Loss Bridge"
        '
        'lblLabel5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(186, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(19, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "dB"
        '
        'lblDBCh1
        '
        Me.lblDBCh1.BackColor = System.Drawing.SystemColors.Window
        Me.lblDBCh1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDBCh1.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDBCh1.Location = New System.Drawing.Point(47, 74)
        Me.lblDBCh1.Name = "lblDBCh1"
        Me.lblDBCh1.Size = New System.Drawing.Size(120, 37)
        Me.lblDBCh1.TabIndex = 2
        Me.lblDBCh1.Text = "0"
        Me.lblDBCh1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLabel4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(186, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(25, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Vrms"
        '
        'lblVoltCh1
        '
        Me.lblVoltCh1.BackColor = System.Drawing.SystemColors.Window
        Me.lblVoltCh1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVoltCh1.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVoltCh1.Location = New System.Drawing.Point(47, 118)
        Me.lblVoltCh1.Name = "lblVoltCh1"
        Me.lblVoltCh1.Size = New System.Drawing.Size(120, 37)
        Me.lblVoltCh1.TabIndex = 0
        Me.lblVoltCh1.Text = "0"
        Me.lblVoltCh1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSWR
        '
        Me.lblSwr.AutoSize = True
        Me.lblSwr.Location = New System.Drawing.Point(186, 42)
        Me.lblSwr.Name = "lblSwr"
        Me.lblSwr.Size = New System.Drawing.Size(19, 13)
        Me.lblSwr.TabIndex = 3
        Me.lblSwr.Text = "SWR"

        '
        'lblSWRCh1
        '
        Me.lblSWRCh1.BackColor = System.Drawing.SystemColors.Window
        Me.lblSWRCh1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSWRCh1.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSWRCh1.Location = New System.Drawing.Point(47, 30)
        Me.lblSWRCh1.Name = "lblSWRCh1"
        Me.lblSWRCh1.Size = New System.Drawing.Size(120, 37)
        Me.lblSWRCh1.TabIndex = 2
        Me.lblSWRCh1.Text = "0"
        Me.lblSWRCh1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbxChannel2
        '
        Me.gbxChannel2.Controls.Add(Me.Label42)
        Me.gbxChannel2.Controls.Add(Me.lblVoltCh2)
        Me.gbxChannel2.Location = New System.Drawing.Point(300, 19)
        Me.gbxChannel2.Name = "gbxChannel2"
        Me.gbxChannel2.Size = New System.Drawing.Size(240, 197)
        Me.gbxChannel2.TabIndex = 0
        Me.gbxChannel2.TabStop = False
        Me.gbxChannel2.Text = "Channel 2 [18F255x Pin4]"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(186, 130)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(25, 13)
        Me.Label42.TabIndex = 1
        Me.Label42.Text = "Volt"
        '
        'lblVoltCh2
        '
        Me.lblVoltCh2.BackColor = System.Drawing.SystemColors.Window
        Me.lblVoltCh2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVoltCh2.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVoltCh2.Location = New System.Drawing.Point(47, 118)
        Me.lblVoltCh2.Name = "lblVoltCh2"
        Me.lblVoltCh2.Size = New System.Drawing.Size(120, 37)
        Me.lblVoltCh2.TabIndex = 0
        Me.lblVoltCh2.Text = "0"
        Me.lblVoltCh2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelGeneratorSwr
        '
        Me.Controls.Add(Me.gbxChannel1)
        Me.Controls.Add(Me.gbxChannel2)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Public WithEvents gbxChannel1 As System.Windows.Forms.GroupBox
    Public WithEvents lblVoltCh1 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents lblDBCh1 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblSwr As System.Windows.Forms.Label
    Public WithEvents lblSWRCh1 As System.Windows.Forms.Label
    Public WithEvents gbxChannel2 As System.Windows.Forms.GroupBox
    Public WithEvents lblVoltCh2 As System.Windows.Forms.Label
    Public WithEvents Label42 As System.Windows.Forms.Label

End Class
End Namespace
