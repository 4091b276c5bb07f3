Namespace SwrAnalyzer
Partial Class panelSweep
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
        Me.scaleScreen1 = New SwrAnalyzer.scaleScreen()
        Me.scaleUnitY1 = New SwrAnalyzer.scaleUnitY()
        Me.scaleFrequency1 = New SwrAnalyzer.scaleFrequency()
        Me.SuspendLayout()
        '
        'panelSweep
        '
        Me.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "PanelSweep1"
        Me.TabIndex = 1
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'ScaleScreen1
        '
        Me.scaleScreen1.Size = New System.Drawing.Size(Me.Width - 70, Me.Height - 25)
        Me.scaleScreen1.Location = New System.Drawing.Point(35, 0)
        Me.scaleScreen1.Anchor = ((CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)))
        Me.scaleScreen1.Name = "ScaleScreen1"
        Me.scaleScreen1.scaleType = 0

        Me.scaleScreen1.TabIndex = 1
        '
        'scaleUnitY1
        '
        Me.scaleUnitY1.Size = New System.Drawing.Size(35, Me.Height - 25)
        Me.scaleUnitY1.Location = New System.Drawing.Point(0, 0)
        Me.scaleUnitY1.Anchor = ((CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)))
        Me.scaleUnitY1.BackColor = System.Drawing.Color.Transparent
        Me.scaleUnitY1.Name = "ScaleUnitY1"
        Me.scaleUnitY1.scaleUnitType = 0
        Me.scaleUnitY1.TabIndex = 4
        '
        'scaleFrequency1
        '
        Me.scaleFrequency1.Size = New System.Drawing.Size(Me.Width, 25)
        Me.scaleFrequency1.Location = New System.Drawing.Point(0, Me.Height - 25)
        Me.scaleFrequency1.Anchor = ((CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)))
        Me.scaleFrequency1.Name = "Scalefrequency1"
        Me.scaleFrequency1.TabIndex = 3
        '
        'panelSweep
        '
        Me.Controls.Add(Me.scaleUnitY1)
        Me.Controls.Add(Me.scaleScreen1)
        Me.Controls.Add(Me.scaleFrequency1)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub


    Private WithEvents scaleScreen1 As New scaleScreen
    Private WithEvents scaleUnitY1 As scaleUnitY
    Private WithEvents scaleFrequency1 As scaleFrequency

End Class
End Namespace
