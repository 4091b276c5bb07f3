Namespace SwrAnalyzer
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Both labels are filled on each Load from shared CommonAnalyzer values.
        Me.lblVersion.Text = "Version " & CommonAnalyzer.CURRENT_SW
        Me.lblBoard.Text = "Board: " & CommonAnalyzer.descrFW

    End Sub

End Class
End Namespace
