Namespace SwrAnalyzer
Partial Class scaleScreen
    Inherits System.Windows.Forms.Panel

    '-------------------------------------------------------------------------------
    Private Sub InitializeComponent()
        '
        'scaleScreen
        '
        Me.Name = "scaleScreen"
        Me.TabIndex = 1
        Me.TabStop = False
        Me.BackColor = Color.Black
        Me.Cursor = System.Windows.Forms.Cursors.Cross
        myScaleType = 0

    End Sub

End Class
End Namespace
