Namespace SwrAnalyzer
Partial Class scaleUnitY
    Inherits System.Windows.Forms.Panel

    Private lbl(15) As System.Windows.Forms.Label

    Private Sub InitializeComponent()

        Dim n As Single
        Me.Name = "scaleUnitY"
        Me.TabIndex = 1
        Me.TabStop = False

        Me.BackColor = Drawing.Color.Transparent

        For n = 0 To lbl.GetUpperBound(0)
            lbl(n) = New Label
            lbl(n).Text = "lbl " & n.ToString
            lbl(n).Location = New Drawing.Point(0, n * 30)
            lbl(n).TextAlign = Drawing.ContentAlignment.MiddleRight
            lbl(n).BackColor = Drawing.Color.Transparent
            lbl(n).Visible = False
            lbl(n).Size = New Drawing.Size(35, 25)
            lbl(n).Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Controls.Add(lbl(n))

        Next


    End Sub
End Class
End Namespace
