' Sets up the analyzer's main window and drives its SWR sweeps. On load, debug settings and window
' geometry are restored from the registry, the connection dialog is shown modally, and the
' frequency and step controls are filled in before the analyzer's data events are wired up. The
' Start/Stop, One Shot and Refresh buttons send a fixed series of colon-prefixed,
' carriage-return-terminated commands and then start or stop continuous reception. Incoming
' buffers arrive through updateVoltDb and updateWobblerSingleRow, which fill dataTable(scanNumber)
' and update the meters. runStatus is the shared state that ties these together: starts set it,
' while stops, lost connections and device buffers whose bytes 2 and 3 are both zero reset it to
' DoNothing.
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Runtime.InteropServices

Namespace SwrAnalyzer
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Dim newSize As Size
    Dim xPos As Integer
    Dim yPos As Integer

    ' Each registryRead supplies its own default, so a missing key still yields a usable value;
    ' the log file name is the DebugLogPath value (by default getdataDir()) joined with a fixed
    ' file name.
    Log.flagDebug = reg.registryRead("Main", "Debug", False)
    flagAliveMsg = reg.registryRead("Main", "DebugAliveMsg", True)
    Log.debugLogFileName = reg.registryRead("Main", "DebugLogPath", getdataDir()) + "\" + _
    "SwrAnalyzerDebug.log"
    ' The log window opens only when both Debug and EnableDebugLog are true; VB's And evaluates
    ' both registry reads here.
    If Log.flagDebug And reg.registryRead("Main", "EnableDebugLog", False) Then
        frmLog.Show()
    End If

    ' Saved position and size are applied only when the last saved state was not maximized; the
    ' defaults are 0,0 and 550x372.
    If reg.registryRead("Status", "MainStatus", 0) <> FormWindowState.Maximized Then
        xPos = reg.registryRead("Status", "MainPosX", 0)
        yPos = reg.registryRead("Status", "MainPosY", 0)
        newSize.Width = reg.registryRead("Status", "MainWidth", 550)
        newSize.Height = reg.registryRead("Status", "MainHeight", 372)
        Me.Location = New Point(xPos, yPos)
        Me.Size = newSize
    Else
        Me.WindowState = FormWindowState.Maximized
    End If

    initializePanels()
    configureTabs()
    Call setOnLine(False)
    Call logTitle("Communication Port")
    ' ShowDialog blocks until the connection dialog closes, and the frmConnectAnalyzer.status
    ' checked at the end of this method comes from that dialog.
    frmConnectAnalyzer.ShowDialog()
    ' Mono leaves the owner disabled when a modal dialog ends by hiding itself.
    Me.Enabled = True

    ' The globals logged and shown below, such as maxCampioniFreq, myStepNumber and the
    ' frequencies, are read only after initGlobal has run.
    initGlobal()
    Call logMsg(Log.MessageType.Normal, "MAIN: frequency steps: [" + maxCampioniFreq.ToString + "].")
    Call logMsg(Log.MessageType.Normal, "MAIN: DDS power down [" + CBool(reg.registryRead("DDS", "PowerDown", True)).ToString + "].")

    lblStepNumber.Text = CStr(myStepNumber)
    nudStepTime.Minimum = reg.registryRead("DDS", "StepTimeMin", 10)
    nudStepTime.Value = myStepTime
    ' Scan time is step time times step count divided by 1000, shown with one decimal; for
    ' example, 20 and 100 give "2.0".
    lblScanTime.Text = Format((myStepTime * myStepNumber) / 1000, "#0.0")
           
    twsGenerator.value = CInt(myGenFrequency)
    twsGenerator.valueMin = DDSminFreq
    twsGenerator.valueMax = DDSMaxFreq
    ' The generator control takes the start control's position, so the two occupy the same place
    ' on the form.
    twsGenerator.Location = twsStart.Location

    twsStart.value = CInt(myStartFrequency)
    twsStart.valueMin = DDSminFreq
    twsStart.valueMax = DDSMaxFreq

    twsStop.value = CInt(myStopFrequency)
    twsStop.valueMin = DDSminFreq
    twsStop.valueMax = DDSMaxFreq
    ' The handler is detached so that writing nudStepFrequency.Value does not re-enter
    ' nudStepFrequency_ValueChanged, which would rewrite myStopFrequency and twsStop.
    RemoveHandler nudStepFrequency.ValueChanged, AddressOf nudStepFrequency_ValueChanged
    Try
        ' Example: start 1,000,000, stop 30,000,000 and 100 steps give 29,000,000 / 100 = 290000,
        ' rounded and divided by 1000 to 290. lblStepNumber.Text is converted implicitly, and a
        ' failure is swallowed; if the control rejects the value, myStepFrequency has already been
        ' updated.
        myStepFrequency = Math.Round(Math.Abs((myStopFrequency - myStartFrequency) / lblStepNumber.Text), 0) / 1000
        nudStepFrequency.Value = myStepFrequency
    Catch ex As Exception

    End Try
    AddHandler nudStepFrequency.ValueChanged, AddressOf nudStepFrequency_ValueChanged

    PanelSWR1.refreshScale()
    PanelSWR2.refreshScale()

    rbSpeed2.Checked = True

    ' These handlers are attached only after the initial values are set, so those assignments are
    ' not routed to changeStart, changeStop or changeGenerator.
    AddHandler twsStart.valueChanged, AddressOf Me.changeStart
    AddHandler twsStop.valueChanged, AddressOf Me.changeStop
    AddHandler twsGenerator.valueChanged, AddressOf Me.changeGenerator
    Call initializeMarker()
    Call initializeNotes()
    Call initializeMultiScan()
    Call initializeTables()
    btnRefresh.Visible = False
    ' Run buttons start disabled and the LED shows inProgress until the connection outcome below
    ' is known.
    btnStartStop.Enabled = False
    btnOneShot.Enabled = False
    Call setOnLineLed(CommonFunctions.onLineStatus.inProgress)

    'Inizializzazione controllo canali...
    rbSwrC1.Text = reg.registryRead("DDS", "Button1Text", "1")
    ' An empty registry text hides that channel button instead of showing it blank.
    If rbSwrC1.Text = "" Then
        rbSwrC1.Visible = False
    End If
    rbSwrC2.Text = reg.registryRead("DDS", "Button2Text", "2")
    If rbSwrC2.Text = "" Then
        rbSwrC2.Visible = False
    End If
    rbSwrC3.Text = reg.registryRead("DDS", "Button3Text", "3")
    If rbSwrC3.Text = "" Then
        rbSwrC3.Visible = False
    End If
    Call initializeBandButton()
    Call initializeHelp()

    AddHandler frmConnectAnalyzer.dataGenerator, AddressOf updateVoltDb
    AddHandler frmConnectAnalyzer.dataAnalyzer, AddressOf updateWobblerSingleRow
    AddHandler frmConnectAnalyzer.connectionLost, AddressOf connectionOff
    ' Only when the dialog left the unit online is ":945" sent and the previous view restored;
    ' otherwise the form stays offline.
    If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine Then
        frmConnectAnalyzer.sendCMD(":945" & vbCr)
        setOnLine(True)
        Call restoreView()
        logTitle("Start Connection executed")
    Else
        setOnLine(False)
        logTitle("Unit Connection failed")
    End If

End Sub

Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    pleaseCalibrate()

End Sub

''' <summary>
''' Handler for the analyzer's connectionLost event. It clears firmware info and meters, goes
''' offline and re-enables the menu. Setting runStatus to DoNothing also ends the wait loop in
''' btnOneShot_Click.
''' </summary>
Private Sub connectionOff(ByVal sender As Object, ByVal status As String)
    versionFW = "--.--"
    descrFW = ""
    PanelGeneratorSwr1.lblVoltCh1.Text = "0"
    PanelGeneratorSwr1.lblDBCh1.Text = "0"
    PanelGeneratorSwr1.lblSWRCh1.Text = "0"
    pbSwr1.Position = 0
    pbSwr1.Text = ""
    Call setOnLine(False)
    enableMenu(True)
    Call logMsg(Log.MessageType.Error, "frmMain.connectionOff [" + status + "] connection lost.")
    runStatus = runningStatus.DoNothing

End Sub

''' <summary>
''' Both ends are captured from the controls before the online check, so an offline change is still
''' kept for the next run. Offline, the step is not recomputed, and Refresh is offered only in the
''' Swr and MultiSwr views.
''' </summary>
Private Sub changeStop(ByVal frequency As Integer)

    myStopFrequency = frequency
    myStartFrequency = twsStart.value
    If frmConnectAnalyzer.status <> CommonFunctions.onLineStatus.onLine Then
        Beep()
        If myFlagView = viewMode.Swr Or myFlagView = viewMode.MultiSwr Then
            btnRefresh.Visible = True
        Else
            btnRefresh.Visible = False
        End If
        Exit Sub
    End If

    'Aggiorno la variabile myStepFrequency
    RemoveHandler nudStepFrequency.ValueChanged, AddressOf nudStepFrequency_ValueChanged
    Try
        ' Rounds the per-step span to a whole number, then divides by 1000; a span of 29,000,123
        ' over 100 steps gives 290001.23, then 290001, then 290.001.
        myStepFrequency = Math.Round(Math.Abs((myStopFrequency - myStartFrequency) / lblStepNumber.Text), 0) / 1000
        nudStepFrequency.Value = myStepFrequency
    Catch ex As Exception

    End Try
    AddHandler nudStepFrequency.ValueChanged, AddressOf nudStepFrequency_ValueChanged
    ' Refresh is offered only when a sweep is running and the view is not GenCw, because parameter
    ' changes take effect only when a sweep restarts.
    If (myFlagView <> viewMode.GenCw) Then
        If runStatus = runningStatus.Sweeping Then
            btnRefresh.Visible = True
        End If
    End If

End Sub

Private Sub changeStart(ByVal frequency As Integer)

    myStartFrequency = frequency
    myStopFrequency = twsStop.value
    If frmConnectAnalyzer.status <> CommonFunctions.onLineStatus.onLine Then
        Beep()
        If myFlagView = viewMode.Swr Or myFlagView = viewMode.MultiSwr Then
            btnRefresh.Visible = True
        Else
            btnRefresh.Visible = False
        End If
        Exit Sub
    End If

    RemoveHandler nudStepFrequency.ValueChanged, AddressOf nudStepFrequency_ValueChanged
    Try
        ' Divides by steps times 1000 first, then rounds to three decimals; the span 29,000,123
        ' over 100 steps again gives 290.001.
        myStepFrequency = Math.Round(Math.Abs((myStopFrequency - myStartFrequency) / (CDbl(lblStepNumber.Text) * 1000)), 3)
        nudStepFrequency.Value = myStepFrequency
    Catch ex As Exception

    End Try
    AddHandler nudStepFrequency.ValueChanged, AddressOf nudStepFrequency_ValueChanged

    If runStatus = runningStatus.Sweeping Then
        btnRefresh.Visible = True
    Else
        ' While idle and with PowerDown disabled, the new start value is pushed at once with the
        ' same :11 command used for the generator, padded to nine digits (14,000,000 becomes
        ' "014000000").
        If Not CBool(reg.registryRead("DDS", "PowerDown", True)) Then
            frmConnectAnalyzer.sendCMD(":11" + Format(twsStart.value, "000000000") + vbCr)
        End If
    End If

End Sub

''' <summary>
''' The value is stored even when offline, so it is not lost; it is sent only while online.
''' </summary>
Private Sub changeGenerator(ByVal frequency As Integer)

    myGenFrequency = frequency
    If frmConnectAnalyzer.status <> CommonFunctions.onLineStatus.onLine Then
        Beep()
        Exit Sub
    End If
    frmConnectAnalyzer.sendCMD(":11" + Format(myGenFrequency, "000000000") + vbCr)
End Sub

Private Sub nudStepTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudStepTime.ValueChanged

    ' Values of 10 or below are shown in red; the scan time label is then recomputed from the new
    ' step time.
    If nudStepTime.Value <= 10 Then
        nudStepTime.ForeColor = Color.Red
    Else
        nudStepTime.ForeColor = Color.Black
    End If
    lblScanTime.Text = Format((Convert.ToDouble(nudStepTime.Value) * lblStepNumber.Text) / 1000, "#0.0")
    If (runStatus = runningStatus.Sweeping) Then
        btnRefresh.Visible = True
    End If

End Sub

''' <summary>
''' Derives the stop frequency from the step: start 1,000,000, step 290 and 100 steps give 1,000,000
''' + 290 × 100 × 1000 = 30,000,000.
''' </summary>
Private Sub nudStepFrequency_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudStepFrequency.ValueChanged
    lblScanTime.Text = Format((Convert.ToDouble(nudStepTime.Value) * lblStepNumber.Text) / 1000, "#0.0")
    ' twsStop.enableEvent is cleared around the write and restored afterwards, even when the
    ' conversion fails, because the Try swallows the error.
    twsStop.enableEvent = False
    Try
        myStopFrequency = myStartFrequency + (Convert.ToDouble(nudStepFrequency.Value) * lblStepNumber.Text * 1000)
        twsStop.value = CInt(myStopFrequency)
    Catch ex As Exception

    End Try
    twsStop.enableEvent = True
    If (runStatus = runningStatus.Sweeping) Then
        btnRefresh.Visible = True
    End If

End Sub

''' <summary>
''' Handler for dataGenerator buffers. Bytes 2 and 3 both zero mean the unit reports its output off,
''' so the LED and runStatus are reset. Any other buffer marks the run as Sweeping, even before its
''' length is checked.
''' </summary>
Private Sub updateVoltDb(ByVal sender As Object, ByVal bufferRX() As Byte)
    Dim bandValue As Double
    Dim readVal As scanData.yValueStr
    If bufferRX(2) = 0 And bufferRX(3) = 0 Then
        Call logMsg(Log.MessageType.Normal, "GEN: forced OFF.")
        sweepLedOn(False)
        runStatus = runningStatus.DoNothing
        Exit Sub
    End If
    runStatus = runningStatus.Sweeping
    ' Only 11-byte buffers are decoded; any other length is logged and answered with
    ' ":10000000001".
    If bufferRX.GetLength(0) <> 11 Then
        Call logMsg(Log.MessageType.Error, "frmMain.updateVoltDb ERROR 1 updating V/dB [" + sender.ToString + _
        "] wrong buffer lenght=" + bufferRX.GetLength(0).ToString + ".")
        frmConnectAnalyzer.sendCMD(":10000000001" & vbCr)
        Exit Sub
    End If
    ' Each sample is two bytes, low byte first; for example, 16 and 1 give 16 + 1 × 256 = 272.
    sample1 = bufferRX(4) + bufferRX(5) * 256
    sample2 = bufferRX(6) + bufferRX(7) * 256
    sample3 = bufferRX(8) + bufferRX(9) * 256
    PanelGeneratorSwr1.lblVoltCh1.Text = dataTable(scanNumber).sampleToUnitStr(0, sample2, -1, 0).yStr1
    ' Mode 3 on sample2 at the start frequency yields yStr2 for the dB label and yStr1 for the SWR
    ' label; mode 0 gives the volt strings.
    readVal = dataTable(scanNumber).sampleToUnitStr(3, sample2, -1, myStartFrequency)
    PanelGeneratorSwr1.lblDBCh1.Text = readVal.yStr2
    PanelGeneratorSwr1.lblSWRCh1.Text = readVal.yStr1
    ' The bar position is SWR times 10, and "Inf" counts as 50. SWR 2.5 gives 25 and green, 3.8
    ' gives 38 and orange, and 5 or more gives red with a full bar. If the conversion fails,
    ' bandValue keeps its initial 0, so the bar shows green at zero.
    If readVal.yStr1 = "Inf" Then
        bandValue = 50
    Else
        Try
            bandValue = Convert.ToDouble(readVal.yStr1) * 10
        Catch ex As Exception
            Call logMsg(Log.MessageType.Error, "frmMain.updateVoltDb ERROR 2 [" + ex.Message + "].")
        End Try
    End If
    pbSwr1.Text = "SWR " + readVal.yStr1
    If bandValue < 30 Then
        pbSwr1.ColorBarCenter = Color.Green
        pbSwr1.Position = bandValue
    ElseIf bandValue < 50 Then
        pbSwr1.ColorBarCenter = Color.Orange
        pbSwr1.Position = bandValue
    Else
        pbSwr1.Text = "SWR > 5"
        pbSwr1.ColorBarCenter = Color.Red
        pbSwr1.Position = 100
    End If
    PanelGeneratorSwr1.lblVoltCh2.Text = dataTable(scanNumber).sampleToUnitStr(0, sample3, -1, 0).yStr1
End Sub

''' <summary>
''' Expects a whole-sweep buffer of maxCampioniFreq × 2 + 5 bytes, for example 205 bytes for 100
''' steps. A forced-off buffer resets run state, eventNr and the table's lastRow. A sync ":" is sent
''' before the table is updated, and eventNr is decremented after each redraw.
''' </summary>
Private Sub updateWobbler(ByVal sender As Object, ByVal bufferRX() As Byte)
    If bufferRX(2) = 0 And bufferRX(3) = 0 Then
        Call logMsg(Log.MessageType.Normal, "WOB: forced Sweep OFF.")
        sweepLedOn(False)
        btnStartStop.Text = "Start"
        runStatus = runningStatus.DoNothing
        Call allVisible()
        setDDSFrequency(twsStart.value)
        eventNr = 0
        dataTable(scanNumber).lastRow = 0
        Exit Sub
    End If
    'Se non ricevo l'intero buffer
    If bufferRX.GetLength(0) <> (maxCampioniFreq * 2 + 5) Then
        Call logMsg(Log.MessageType.Error, "frmMain.updateWobbler wrong buffer lenght [" + bufferRX.GetLength(0).ToString + "].")
        frmConnectAnalyzer.sendCMD(":10000000000" & vbCr)
        Exit Sub
    End If
    'sync tra Startfrequency e step
    If Not frmConnectAnalyzer.sendCMD(":" & vbCr) Then
        Call logMsg(Log.MessageType.Error, "frmMain.updateWobbler sendCMD(CMD_SYNC) NOT sent.")
    End If
    Call dataTable(scanNumber).updateTable(myCurrentScale, myStartFrequency, myStepFrequency, bufferRX)
    Application.DoEvents()
    frmTable.Refresh()
    activePanel.redraw()
    eventNr -= 1

End Sub

''' <summary>
''' Handler for dataAnalyzer buffers, each holding one row of 2 × 5 + 1 = 11 bytes. On forced off,
''' eventNr is decremented only while positive and lastRow is reset so the next sweep starts from
''' the first row. Each accepted row decrements eventNr without a check.
''' </summary>
Private Sub updateWobblerSingleRow(ByVal sender As Object, ByVal bufferRX() As Byte)
    If bufferRX(2) = 0 And bufferRX(3) = 0 Then
        sweepLedOn(False)
        btnStartStop.Text = "Start"
        runStatus = runningStatus.DoNothing
        Call allVisible()
        setDDSFrequency(twsStart.value)
        Call logMsg(Log.MessageType.Normal, "WOB: forced Sweep OFF.")
        If eventNr > 0 Then eventNr -= 1
        dataTable(scanNumber).lastRow = 0
        Exit Sub
    End If
    'Se non ricevo l'intero buffer
    If bufferRX.GetLength(0) <> (2 * 5 + 1) Then
        Call logMsg(Log.MessageType.Error, "frmMain.updateWobblerSingleRow wrong buffer lenght [" + bufferRX.GetLength(0).ToString + "].")
        frmConnectAnalyzer.sendCMD(":10000000000" & vbCr)
        Exit Sub
    End If
    dataTable(scanNumber).updateTableSingleRow(myCurrentScale, bufferRX)
    activePanel.redraw()
    eventNr -= 1
End Sub

Private Sub btnStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartStop.Click

    ' The button text is the toggle state: "Start" begins a sweep and anything else stops it.
    If btnStartStop.Text = "Start" Then
        If Not testFrequencyRange() Then
            Exit Sub
        End If
        Call logTitle("Start SWR swepping")
        statusBar(3)
        btnRefresh.Visible = False
        btnStartStop.Enabled = False
        btnOneShot.Enabled = False
        btnSwrAnalyze.Enabled = False
        prepareToRun()
        Select Case myFlagView
            Case viewMode.Swr, viewMode.MultiSwr 'SWR
                Call logMsg(Log.MessageType.Normal, "SWR: begin START sweeping.")
                enableMenu(False)
                runStatus = runningStatus.Sweeping
                sweepLedOn(True)
                btnStartStop.Text = "Stop"
                btnStartStop.Enabled = True
                ' Parameters go out in a fixed order: noise filter (:32), ":10000000000", start
                ' frequency (:11), step, step count (:14) and step time (:15). The :01 run command
                ' comes last, followed by continuous reception timed by myStepTime.
                frmConnectAnalyzer.sendCMD(":32" + Format(myNoiseFilter, "000000000") + vbCr)
                frmConnectAnalyzer.sendCMD(":10000000000" & vbCr)
                frmConnectAnalyzer.sendCMD(":11" + Format(myStartFrequency, "000000000") + vbCr)
                sendStepFrequency()
                frmConnectAnalyzer.sendCMD(":14" + Format(maxCampioniFreq, "000000000") + vbCr)
                frmConnectAnalyzer.sendCMD(":15" + Format(myStepTime, "000000000") + vbCr)
                frmConnectAnalyzer.sendCMD(":01" & vbCr)
                frmConnectAnalyzer.startContinuosRxData(myStepTime)
                Call logMsg(Log.MessageType.Normal, "SWR: done START sweeping.")
            Case viewMode.GenCw 'GENERATOR
                Call logMsg(Log.MessageType.FatalError, "SWR GENERATOR: START button is disabled.")
            Case Else
                Call logMsg(Log.MessageType.FatalError, "MAIN: START button wrong view: " + myFlagView.ToString + ".")
        End Select
        Call logTitle("Start swepping executed")
    Else
        Call logTitle("Stop swepping")
        statusBar(5)
        btnStartStop.Enabled = False
        btnOneShot.Enabled = False
        Select Case myFlagView
            Case viewMode.Swr, viewMode.MultiSwr 'SWR
                Call logMsg(Log.MessageType.Normal, "SWR: STOP sweeping.")
                ' Continuous sweeps also call syncronize and stop reception; after a one-shot
                ' sweep only ":02" is sent.
                frmConnectAnalyzer.sendCMD(":02" & vbCr)
                If runStatus <> runningStatus.SweepingOneShot Then
                    syncronize()
                    frmConnectAnalyzer.stopContinuosRxData()
                End If
                runStatus = runningStatus.DoNothing
            Case viewMode.GenCw 'GENERATOR
                Call logMsg(Log.MessageType.FatalError, "SWR GENERATOR: STOP button is disabled.")
            Case Else
                Call logMsg(Log.MessageType.FatalError, "MAIN: STOP button wrong view: " + myFlagView.ToString + ".")
        End Select
        btnStartStop.Text = "Start"
        Call allVisible()
        ' In MultiSwr view the Start/Stop button is hidden once stopped.
        If myFlagView = viewMode.MultiSwr Then
            btnStartStop.Visible = False
        End If
        btnRefresh.Visible = False
        statusBar(2)
        Call logTitle("Stop swepping executed")
    End If
    btnStartStop.Focus()

End Sub

''' <summary>
''' Sends the same parameter series as Start but ends with ":03" and marks the run SweepingOneShot.
''' Frequency, scan and menu controls stay disabled until the wait below ends.
''' </summary>
Private Sub btnOneShot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOneShot.Click

    If Not testFrequencyRange() Then
        Exit Sub
    End If
    Call logTitle("OneShot")
    statusBar(6)
    btnRefresh.Visible = False
    btnOneShot.Enabled = False
    btnSwrAnalyze.Enabled = False
    btnStartStop.Text = "Stop"
    btnStartStop.Enabled = True
    btnStartStop.Visible = True
    disableFrequencyChange()
    disableScanParameters()

    enableMenu(False)
    prepareToRun()
    Select Case myFlagView
        Case viewMode.Swr, viewMode.MultiSwr 'SWR
            Call logMsg(Log.MessageType.Normal, "SWR: begin START One Shot sweep.")
            enableMenu(False)
            sweepLedOn(True)
            btnStartStop.Text = "Stop"
            btnStartStop.Enabled = True
            runStatus = runningStatus.SweepingOneShot
            frmConnectAnalyzer.sendCMD(":32" + Format(myNoiseFilter, "000000000") + vbCr)
            frmConnectAnalyzer.sendCMD(":10000000000" & vbCr)
            frmConnectAnalyzer.sendCMD(":11" + Format(myStartFrequency, "000000000") + vbCr)
            sendStepFrequency()
            frmConnectAnalyzer.sendCMD(":14" + Format(maxCampioniFreq, "000000000") + vbCr)
            frmConnectAnalyzer.sendCMD(":15" + Format(myStepTime, "000000000") + vbCr)
            frmConnectAnalyzer.sendCMD(":03" & vbCr)
            frmConnectAnalyzer.startContinuosRxData(myStepTime)
            ' Pumps messages until runStatus returns to DoNothing. This happens on a forced-off
            ' buffer, a Stop click or connectionOff, so the UI stays responsive while the single
            ' sweep arrives. In other views the loop is skipped and controls are re-enabled at
            ' once.
            Do
                Call Application.DoEvents()
            Loop While runStatus <> runningStatus.DoNothing
            Call logMsg(Log.MessageType.Normal, "SWR: OneShot executed.")
        Case viewMode.GenCw 'GENERATOR
            Call logMsg(Log.MessageType.FatalError, "SWR GENERATOR: ONE SHOT button is disabled.")
        Case Else
            Call logMsg(Log.MessageType.FatalError, "MAIN: ONE SHOT button wrong view: " + myFlagView.ToString + ".")
    End Select
    enableFrequencyChange()
    enableScanParameters()
    enableMenu(True)
    statusBar(2)
    Call logTitle("OneShot executed")
    btnStartStop.Focus()

End Sub

Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

    If Not testFrequencyRange() Then
        Exit Sub
    End If
    ' Offline, Refresh only prepares the run state and hides itself.
    If frmConnectAnalyzer.status <> CommonFunctions.onLineStatus.onLine Then
        prepareToRun()
        statusBar(0)
        btnRefresh.Visible = False
        Exit Sub
    End If
    Call logTitle("Start refresh")
    statusBar(5)
    ' Because btnStartStop_Click toggles on its text, a running sweep is stopped by the first call
    ' and restarted by the second with the current parameters.
    btnStartStop_Click(Me, e)
    btnStartStop_Click(Me, e)
    Call logTitle("Refresh executed")

End Sub

Public Sub btnMarker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMarker.Click

    ' FlatStyle.Flat marks the toggle as pressed; the Table, Notes and PlaceHolder buttons use the
    ' same convention to show or hide their windows.
    If btnMarker.FlatStyle = FlatStyle.Flat Then
        frmMarker.Visible = False
        btnMarker.FlatStyle = FlatStyle.System
    Else
        btnMarker.FlatStyle = FlatStyle.Flat
        frmMarker.FormBorderStyle = FormBorderStyle.FixedSingle
        frmMarker.Show()
    End If

End Sub

Public Sub btnTable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTable.Click

    If btnTable.FlatStyle = FlatStyle.Flat Then
        btnTable.FlatStyle = FlatStyle.System
        frmTable.Visible = False
    Else
        btnTable.FlatStyle = FlatStyle.Flat
        ' The table window is pointed at the current scan before being shown.
        frmTable.changeScanTable(scanNumber)
        frmTable.Show()
    End If

End Sub

Public Sub btnNotes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNotes.Click

    If btnNotes.FlatStyle = FlatStyle.Flat Then
        btnNotes.FlatStyle = FlatStyle.System
        frmNotes.Visible = False
    Else
        btnNotes.FlatStyle = FlatStyle.Flat
        frmNotes.Show()
    End If

End Sub

Private Sub rbSpeed1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSpeed1.Click
    ' Speed buttons only offer Refresh while a continuous sweep runs; they send nothing
    ' themselves.
    If (runStatus = runningStatus.Sweeping) Then btnRefresh.Visible = True

End Sub

Private Sub rbSpeed2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSpeed2.Click
    If (runStatus = runningStatus.Sweeping) Then btnRefresh.Visible = True

End Sub

Private Sub rbSpeed3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSpeed3.Click
    If (runStatus = runningStatus.Sweeping) Then btnRefresh.Visible = True

End Sub

Private Sub rbSpeed4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSpeed4.Click
    If (runStatus = runningStatus.Sweeping) Then btnRefresh.Visible = True

End Sub

Private Sub btnNoiseFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNoiseFilter.Click

    ' Off uses a filter value of 5, and on reads ReturnLoss/NoiseFilter with a default of 100. The
    ' value is sent at once only when online; otherwise it is sent by :32 at the next start.
    If btnNoiseFilter.FlatStyle = FlatStyle.Flat Then
        btnNoiseFilter.FlatStyle = FlatStyle.System
        myNoiseFilter = 5
        btnNoiseFilter.Text = "NF off"
        Call logMsg(Log.MessageType.Normal, "WOB: Noise filter OFF [" + myNoiseFilter.ToString + "].")
    Else
        btnNoiseFilter.FlatStyle = FlatStyle.Flat
        myNoiseFilter = reg.registryRead("ReturnLoss", "NoiseFilter", 100)
        btnNoiseFilter.Text = "NF ON"
        Call logMsg(Log.MessageType.Normal, "WOB: Noise filter ON [" + myNoiseFilter.ToString + "].")
    End If
    If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine Then
        frmConnectAnalyzer.sendCMD(":32" + Format(myNoiseFilter, "000000000") + vbCr)
    End If

End Sub

Private Sub btnPlaceHolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlaceHolder.Click

    If btnPlaceHolder.FlatStyle = FlatStyle.Flat Then
        btnPlaceHolder.FlatStyle = FlatStyle.System
        frmPlaceHolder.Visible = False
    Else
        btnPlaceHolder.FlatStyle = FlatStyle.Flat
        frmPlaceHolder.Show()
    End If

End Sub

Public Sub btnSwrAnalyze_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSwrAnalyze.Click

    Dim newMarker As scaleScreen.markerStructure

    If btnSwrAnalyze.FlatStyle = FlatStyle.Flat Then
        btnSwrAnalyze.FlatStyle = FlatStyle.System
        frmSwrAnalyze.Visible = False
        ' Closing the analysis window assigns activePanel a marker whose type is 0, with its other
        ' fields left at their defaults.
        newMarker.type = 0
        activePanel.extendedMarker = newMarker
    Else
        btnSwrAnalyze.FlatStyle = FlatStyle.Flat
        frmSwrAnalyze.Show()
    End If

End Sub

End Class

End Namespace
