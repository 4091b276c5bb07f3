''' <summary>Job 1: the main window opens the connection dialog; with the default HID driver, which
''' has no Windows HID API here, the unit is not found, and Continue runs the program offline.</summary>
<Collection("offline")>
Public Class StartTests
    Private ReadOnly app As OfflineApp

    Public Sub New(ByVal app As OfflineApp)
        Me.app = app
    End Sub

    <Fact>
    Public Sub StartWithHidFindsNoUnitAndContinuesOffline()
        Assert.Equal("SWR Analyzer unit not found.", app.NotFoundMessage)
        Assert.Equal(0, app.StatusBeforeContinue)
        Assert.True(app.Ui.Run(Function() F.frmMain.Visible))
        Assert.False(app.Ui.Run(Function() F.frmMain.btnStartStop.Enabled))
    End Sub
End Class

''' <summary>Job 2: connect over the serial BT0 driver to the board stand-in.</summary>
<Collection("online")>
Public Class ConnectTests
    Private ReadOnly app As OnlineApp

    Public Sub New(ByVal app As OnlineApp)
        Me.app = app
    End Sub

    <Fact>
    Public Sub ConnectsOverBt0AndGoesOnline()
        Assert.True(app.Ui.WaitFor(Function() F.frmConnectAnalyzer.status = 2))
        Assert.Contains("[:99] -> [", app.Board)
        Assert.Contains("[:95] -> [:ACK ]", app.Board)
        Assert.True(app.Ui.Run(Function() F.frmMain.btnStartStop.Enabled))
    End Sub
End Class
