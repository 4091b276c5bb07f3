''' <summary>Job 1: the main window opens the connection dialog; with the default HID driver, which
''' has no Windows HID API here, the unit is not found, and Continue runs the program offline.</summary>
Public Class StartTests
    <Fact>
    Public Sub StartWithHidFindsNoUnitAndContinuesOffline()
        Dim ui As New UiThread()
        ui.Post(Sub() F.frmMain.Show())
        Assert.True(ui.WaitFor(Function() F.frmConnectAnalyzer.btnContinue.Visible))
        Assert.Equal("SWR Analyzer unit not found.", ui.Run(Function() F.frmConnectAnalyzer.lblMessage.Text))
        Assert.Equal(0, ui.Run(Function() F.frmConnectAnalyzer.status))
        ui.Run(Sub() F.frmConnectAnalyzer.btnContinue.PerformClick())
        Assert.True(ui.WaitFor(Function() F.frmMain.Visible))
        Assert.False(ui.Run(Function() F.frmMain.btnStartStop.Enabled))
        ui.Run(Sub() F.frmMain.Close())
    End Sub
End Class
