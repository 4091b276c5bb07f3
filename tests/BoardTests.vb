Imports System.Threading

''' <summary>The jobs that talk to the board, run against the board stand-in.</summary>
<Collection("online")>
Public Class BoardTests
    Private ReadOnly app As OnlineApp

    Public Sub New(ByVal app As OnlineApp)
        Me.app = app
        app.WaitForMain()
        app.Ui.Run(Sub() F.frmMain.tcSweep.SelectedIndex = 0)
    End Sub

    ''' <summary>Row with the lowest SWR of a table.</summary>
    Private Function DipFrequency(ByVal table As Integer) As String
        Return app.Ui.Run(Function()
                              Dim best As DataRow = Nothing
                              For Each r As DataRow In CommonFunctions.dataTable(table).sweepTable.Rows
                                  If IsNumeric(r(3)) AndAlso (best Is Nothing OrElse CSng(r(3)) < CSng(best(3))) Then best = r
                              Next
                              Return best("Freq")
                          End Function)
    End Function

    ''' <summary>Job 7: Start sends the sweep parameters, rows arrive and fill the table; Stop ends it.
    ''' Each reading is asked at its own step, so the start is never asked twice in a row.</summary>
    <Fact>
    Public Sub StartStopSweepFillsTable()
        app.Ui.Run(Sub()
                       F.frmMain.twsStart.value = 13200000
                       F.frmMain.twsStop.value = 15200000
                       F.frmMain.btnStartStop.PerformClick()
                   End Sub)
        app.Ui.WaitFor(Function() CommonFunctions.dataTable(0).lastRow > 30, 60)
        Assert.True(app.Ui.Run(Function() CommonFunctions.dataTable(0).lastRow) > 30)
        app.Ui.Run(Sub() F.frmMain.btnStartStop.PerformClick())
        Assert.True(app.Idle())
        Assert.Contains("[:11013200000]", app.Board)
        Assert.Contains("[:14000000600]", app.Board)
        Assert.Contains("[:01]", app.Board)
        Assert.Contains("[:24013200000] -> [:24", app.Board)
        Assert.DoesNotMatch("\[:24013200000\] -> [^\n]*\n[^\n]*\[:24013200000\]", app.Board)
        Assert.Equal("Start", app.Ui.Run(Function() F.frmMain.btnStartStop.Text))
        Assert.NotEqual("", app.Ui.Run(Function() CStr(CommonFunctions.dataTable(0).sweepTable.Rows(10)(3))))
    End Sub

    ''' <summary>Job 8, with start above stop: One Shot sweeps stop..start once and the dip of the
    ''' load shows at its resonance (14.2 MHz).</summary>
    <Fact>
    Public Sub OneShotWithStartAboveStopSweepsOnceAndFindsTheDip()
        app.Ui.Run(Sub()
                       F.frmMain.twsStart.value = 15200000
                       F.frmMain.twsStop.value = 13200000
                   End Sub)
        Assert.True(app.OneShot())
        Assert.Contains("[:11013200000]", app.Board)
        Assert.Contains("[:03]", app.Board)
        Assert.Equal("14,199,900", app.Ui.Run(Function() CommonFunctions.dataTable(0).sweepTable.Rows(300)("Freq")))
        Assert.InRange(CInt(DipFrequency(0)), 14150000, 14250000)
        Assert.Equal("1.25", app.Ui.Run(Function() CommonFunctions.dataTable(0).sweepTable.Rows(300)(3)))
    End Sub

    ''' <summary>Job 9: a new start frequency while sweeping offers Refresh, which restarts the
    ''' sweep with it.</summary>
    <Fact>
    Public Sub RefreshRestartsTheSweepWithTheNewStart()
        app.Ui.Run(Sub()
                       F.frmMain.twsStart.value = 13200000
                       F.frmMain.twsStop.value = 15200000
                       F.frmMain.btnStartStop.PerformClick()
                       F.frmMain.twsStart.value = 13000000
                   End Sub)
        Assert.True(app.Ui.Run(Function() F.frmMain.btnRefresh.Visible))
        app.Ui.Run(Sub() F.frmMain.btnRefresh.PerformClick())
        Assert.Contains("[:11013000000]", app.Board)
        Assert.Equal("Stop", app.Ui.Run(Function() F.frmMain.btnStartStop.Text))
        app.Ui.Run(Sub() F.frmMain.btnStartStop.PerformClick())
        Assert.True(app.Idle())
    End Sub

    ''' <summary>Job 10: band buttons of the setup's region (plus the 250 kHz edge), Full and C1.</summary>
    <Fact>
    Public Sub BandButtonsSetStartAndStop()
        Dim band = Function(b As Button)
                       Return app.Ui.Run(Function()
                                             b.PerformClick()
                                             Return F.frmMain.twsStart.value & "-" & F.frmMain.twsStop.value
                                         End Function)
                   End Function
        Assert.Equal("20", app.Ui.Run(Function() F.frmMain.rbSwr6.Text))
        Assert.Equal("13750000-14600000", band(app.Ui.Run(Function() F.frmMain.rbSwr6)))
        Assert.Equal("1000000-35000000", band(app.Ui.Run(Function() F.frmMain.rbSwrFull)))
        app.Ui.Run(Sub()
                       reg.registryWrite("DDS", "Button1Min", 7000000)
                       reg.registryWrite("DDS", "Button1Max", 7300000)
                   End Sub)
        Assert.Equal("7000000-7300000", band(app.Ui.Run(Function() F.frmMain.rbSwrC1)))
    End Sub

    ''' <summary>Job 11: the noise filter button toggles and sends the filter value.</summary>
    <Fact>
    Public Sub NoiseFilterButtonSendsTheFilter()
        Dim texts = app.Ui.Run(Function()
                                   F.frmMain.btnNoiseFilter.PerformClick()
                                   Dim first = F.frmMain.btnNoiseFilter.Text
                                   F.frmMain.btnNoiseFilter.PerformClick()
                                   Return first & "/" & F.frmMain.btnNoiseFilter.Text
                               End Function)
        Assert.Equal("NF off/NF ON", texts)
        Assert.Contains("[:32000000005]", app.Board)
        Assert.Contains("[:32000000100]", app.Board)
    End Sub

    ''' <summary>Job 12: MultiScan sweeps into the chosen trace's table; Clear empties the traces.</summary>
    <Fact>
    Public Sub MultiScanTraceFillsAndClears()
        app.Ui.Run(Sub()
                       F.frmMain.tcSweep.SelectedIndex = 1
                       F.frmMain.rbMultiScan2.PerformClick()
                       F.frmMain.rbMultiScan2.Checked = True
                       F.frmMain.twsStart.value = 13200000
                       F.frmMain.twsStop.value = 15200000
                   End Sub)
        Assert.Equal("Trace two", app.Ui.Run(Function() F.frmMain.tbMultiScan2.Text))
        Assert.False(app.Ui.Run(Function() F.frmMain.btnStartStop.Visible))
        Assert.True(app.OneShot())
        Assert.InRange(CInt(DipFrequency(2)), 14150000, 14250000)
        app.Ui.Run(Sub() F.frmMain.btnMultiscanClear.PerformClick())
        Assert.Equal(0, app.Ui.Run(Function() CInt(CommonFunctions.dataTable(2).sweepTable.Rows(300)("SampleADC"))))
        app.Ui.Run(Sub() F.frmMain.tcSweep.SelectedIndex = 0)
    End Sub

    ''' <summary>Job 13: the generator tab streams readings at the thumbwheel frequency; at the
    ''' load's resonance the labels and the bar show SWR 1.25.</summary>
    <Fact>
    Public Sub GeneratorFollowsTheBoardReadings()
        app.Ui.Run(Sub()
                       F.frmMain.tcSweep.SelectedIndex = 2
                       F.frmMain.twsGenerator.value = 14200000
                   End Sub)
        Assert.Contains("[:11014200000]", app.Board)
        app.Ui.WaitFor(Function() F.frmMain.PanelGeneratorSwr1.lblSWRCh1.Text = "1.25")
        Assert.Equal("1.25", app.Ui.Run(Function() F.frmMain.PanelGeneratorSwr1.lblSWRCh1.Text))
        Assert.Equal("19.1", app.Ui.Run(Function() F.frmMain.PanelGeneratorSwr1.lblDBCh1.Text))
        Assert.Equal("SWR 1.25", app.Ui.Run(Function() F.frmMain.pbSwr1.Text))
        Assert.Equal(12, app.Ui.Run(Function() F.frmMain.pbSwr1.Position))
        app.Ui.Run(Sub() F.frmMain.tcSweep.SelectedIndex = 0)
        Assert.True(app.Idle())
    End Sub

    ''' <summary>Job 22: the board's stored sweep (600 points as the program sent it) is capped
    ''' at 500 points, which the import reports as a size mismatch; Cancel keeps the settings.</summary>
    <Fact>
    Public Sub ImportFromBoardReportsTheCappedSize()
        Assert.True(app.SweepAroundTheDip())
        app.Ui.Post(Sub() F.frmMain.tsmImportSWRA.PerformClick())
        Assert.Equal("Import from SWRA Board", app.CloseMessageBox())
        Assert.Contains("[:27] -> [:27013200000000003333", app.Board)
        Assert.Equal(600, app.Ui.Run(Function() CInt(reg.registryRead("DDS", "SampleNr", 600))))
    End Sub

    ''' <summary>Job 26: DDS trim and the RL bridge open and short sweeps read the board, whose
    ''' binary replies come in two pieces; the mean open reading lies within the load's readings.</summary>
    <Fact>
    Public Sub CalibrateTrimsAndSweepsTheBridge()
        app.Ui.Post(Sub() F.frmMain.tsmCalibrate.PerformClick())
        Assert.True(app.Ui.WaitFor(Function() F.frmCalibrate.Visible))
        app.Ui.Run(Sub()
                       F.frmCalibrate.tcCalibrate.SelectedTab = F.frmCalibrate.tbpDDS
                       F.frmCalibrate.btnDDSPlus.PerformClick()
                       F.frmCalibrate.btnDDSMinus.PerformClick()
                       F.frmCalibrate.tcCalibrate.SelectedTab = F.frmCalibrate.tbpBridge
                       F.frmCalibrate.btnSetOpenRL.PerformClick()
                       F.frmCalibrate.btnReadRL.PerformClick()
                       F.frmCalibrate.btnSetShortRL.PerformClick()
                       F.frmCalibrate.btnReadRL.PerformClick()
                   End Sub, 180)
        Assert.Contains("[:33000000100]", app.Board)
        Assert.Contains("[:33-00000100]", app.Board)
        Assert.Contains("[:11035000000]", app.Board)
        Assert.Equal(Color.LightGreen, app.Ui.Run(Function() F.frmCalibrate.lblOpen.BackColor))
        Assert.Equal(Color.LightGreen, app.Ui.Run(Function() F.frmCalibrate.lblShort.BackColor))
        Dim open = app.Ui.Run(Function() CType(GetType(frmCalibrate).GetField("openCalibPointsSample", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F.frmCalibrate), PointF()))
        Assert.InRange(open(open.Length - 1).Y, 2494.0F, 3277.0F)
        app.Ui.Run(Sub() F.frmCalibrate.btnExit.PerformClick())
        app.Ui.Run(Sub() F.frmMain.tcSweep.SelectedIndex = 0)
        Assert.True(app.Idle())
    End Sub

    ''' <summary>Job 27 (part): Setup's Evaluate Scan Time runs one sweep and reports its time.</summary>
    <Fact>
    Public Sub SetupEvaluatesTheScanTime()
        app.Ui.Run(Sub() reg.registryWrite("Main", "Debug", True))
        app.Ui.Post(Sub() F.frmMain.tsmSetUp.PerformClick())
        Assert.True(app.Ui.WaitFor(Function() F.frmSetUp.Visible))
        app.Ui.Post(Sub()
                        reg.registryWrite("Main", "Debug", False)
                        F.frmSetUp.tcSetUp.SelectedTab = F.frmSetUp.tbpDebug
                        F.frmSetUp.btnElapsedTime.PerformClick()
                    End Sub)
        Assert.Equal("Scan time test", app.CloseMessageBox(120))
        Assert.Contains("[:15000000001]", app.Board)
        app.Ui.Run(Sub() F.frmSetUp.btnExit.PerformClick())
        Assert.True(app.Idle())
    End Sub
End Class

<CollectionDefinition("online apart")>
Public Class OnlineApartCollection
End Class

''' <summary>Jobs that end the program or its connection, each on an instance of its own.</summary>
<Collection("online apart")>
Public Class BoardApartTests

    ''' <summary>Job 5: the board stops answering during a sweep; the window goes offline and
    ''' its menus are enabled again.</summary>
    <Fact>
    Public Sub LostBoardTakesTheWindowOffline()
        Using app As New OnlineApp()
            app.Ui.Run(Sub()
                           F.frmMain.tcSweep.SelectedIndex = 0
                           F.frmMain.btnStartStop.PerformClick()
                       End Sub)
            Assert.True(app.Ui.WaitFor(Function() CommonFunctions.dataTable(0).lastRow > 5))
            app.StopBoard()
            Assert.True(app.Ui.WaitFor(Function() F.frmMain.tssOnLine.Text = "Off Line", 90))
            Assert.Equal("NOT CONNECTED", app.Ui.Run(Function() F.frmMain.tssStatus.Text))
            Assert.False(app.Ui.Run(Function() F.frmMain.btnStartStop.Enabled))
            Assert.True(app.Ui.Run(Function() F.frmMain.tsmExportTable.Enabled AndAlso F.frmMain.tsmPrintGraph.Enabled AndAlso F.frmMain.tsmSetUp.Enabled))
        End Using
    End Sub

    ''' <summary>Job 6: on exit when online the generator is switched off and ":96" sent; the
    ''' window state is saved.</summary>
    <Fact>
    Public Sub ExitSendsTheHandshakeAndSavesTheWindow()
        Using app As New OnlineApp()
            Dim width = app.Ui.Run(Function() F.frmMain.Width)
            app.ClearBoard()
            app.Ui.Run(Sub() F.frmMain.tsmExit.PerformClick())
            Assert.True(SpinWait.SpinUntil(Function() app.Board.Contains("[:96] -> [:ACK ]"), 10000))
            Assert.Contains("[:11010000000]", app.Board)
            Assert.Equal(width, app.Ui.Run(Function() CInt(reg.registryRead("Status", "MainWidth", 0))))
        End Using
    End Sub

    ''' <summary>Job 22: with steps that match the board's stored sweep (500), the import fills
    ''' the table chosen at its start; the other tables stay as they were. (On an instance of its
    ''' own: after it the shared instance's sweeps did not end.)</summary>
    <Fact>
    Public Sub ImportFromBoardFillsOnlyTheChosenTable()
        Using app As New OnlineApp()
            app.Ui.Run(Sub()
                           CommonFunctions.maxCampioniFreq = 500
                           reg.registryWrite("DDS", "SampleNr", 500)
                       End Sub)
            Try
                Assert.True(app.SweepAroundTheDip())
                Dim adc = Function(t As Integer) app.Ui.Run(Function() CommonFunctions.dataTable(t).sweepTable.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("SampleADC"))).ToArray())
                Dim multi = adc(2)
                app.Ui.Post(Sub() F.frmMain.tsmImportSWRA.PerformClick())
                Assert.True(app.Ui.WaitFor(Function() F.frmImportSWRA.Visible AndAlso F.frmImportSWRA.btnImport.Enabled))
                app.Ui.Post(Sub() F.frmImportSWRA.btnImport.PerformClick())
                Assert.True(app.Ui.WaitFor(Function() Val(F.frmImportSWRA.lblFreq.Text) >= 100, 60))
                ' The user picks another table while the import runs; a click reaches only an enabled button.
                app.Ui.Run(Sub() If F.frmImportSWRA.rbMultiScan2.Enabled Then F.frmImportSWRA.rbMultiScan2.PerformClick())
                Assert.Equal("Import Data Table", app.CloseMessageBox(60))
                Assert.Equal(multi, adc(2))
                Assert.True(adc(0)(500) > 0)
            Finally
                app.Ui.Run(Sub()
                               CommonFunctions.maxCampioniFreq = 600
                               reg.registryWrite("DDS", "SampleNr", 600)
                               F.frmMain.tcSweep.SelectedIndex = 0
                           End Sub)
            End Try
        End Using
    End Sub

    ''' <summary>Job 4: the VCP and CDC drivers (set in the registry) find the board with ":99".</summary>
    <Theory>
    <InlineData("VCP")>
    <InlineData("CDC")>
    Public Sub VcpAndCdcConnect(ByVal driver As String)
        Using app As New DriverApp(driver)
            Assert.True(app.Ui.WaitFor(Function() F.frmConnectAnalyzer.status = 2))
            Assert.Contains("[:99] -> [", app.Board)
            Assert.Equal(driver, app.Ui.Run(Function() F.frmConnectAnalyzer.portInUse))
            Assert.True(app.Ui.Run(Function() F.frmMain.btnStartStop.Enabled))
        End Using
    End Sub

    ''' <summary>Job 4 with CDC after a first port that opens but never answers (a new
    ''' pseudo-terminal master): Retry finds the board, and after the keep-alive's period (5 s)
    ''' the idle link has had no sync and is still on line.</summary>
    <Fact>
    Public Sub CdcAfterASilentPortStaysOnLineWithoutSyncs()
        Using app As New DriverApp("CDC", "/dev/ptmx")
            Assert.True(app.Ui.WaitFor(Function() F.frmConnectAnalyzer.status = 2))
            Thread.Sleep(7000)
            Assert.DoesNotContain("board: [:]", app.Board)
            Assert.Equal(2, app.Ui.Run(Function() F.frmConnectAnalyzer.status))
        End Using
    End Sub
End Class

''' <summary>The program started against the board stand-in with another serial driver.</summary>
Public Class DriverApp
    Inherits OnlineApp

    Public Sub New(ByVal driver As String, Optional ByVal firstPort As String = Nothing)
        MyBase.New(driver, firstPort)
    End Sub
End Class
