' Loads the saved settings from the registry into form fields, clamping them to the DDS limits,
' and writes them back on save. It then configures the SWR and generator panels, the data tables,
' the markers, the tabs and the multi-scan controls. It also drives the on-line and sweep LEDs and
' enables or disables controls to match the connection state. When the user switches between SWR,
' multi-scan and generator views, it sends command strings to the analyzer through
' frmConnectAnalyzer. Order matters at start-up: readStatus fills myStartFrequency and
' myStepFrequency before initializePanels copies them, and initializeTables reads the scaleType
' values that initializePanels sets.
Imports SwrAnalyzer.CommonFunctions
Imports System.IO.Ports
Imports SwrAnalyzer.RS232

Namespace SwrAnalyzer
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every value read here has a default, so a missing registry key still yields a usable
    ''' setting. The generator, start and stop frequencies are clamped into DDSminFreq..DDSMaxFreq,
    ''' but start and stop are not ordered against each other here; prepareToRun swaps them when
    ''' needed.
    ''' </summary>
    Private Sub readStatus()
        '---------------------------------------- Read any user variable
        vdB0 = reg.registryRead("Scale", "Volt0dB", 1)
        flagShow0dB = reg.registryRead("Scale", "ShowVolt0dB", False)
        flagShowScaleName = reg.registryRead("Scale", "ShowName", False)
        ' The full-scale voltage is stored in thousandths, so the default 2500 becomes 2.5.
        fondoScalaVolt = reg.registryRead("Scale", "VoltScaleMax", 2500) / 1000
        DDSminFreq = reg.registryRead("DDS", "FreqMin", 1000000)
        DDSMaxFreq = reg.registryRead("DDS", "FreqMax", 35000000)
        myStepNumber = reg.registryRead("DDS", "SampleNr", MAXCAMPIONI_DEFAULT)
        ' maxCampioniFreq always starts equal to the stored sample count.
        maxCampioniFreq = myStepNumber
        '---------------------------------------------------
        '----- read old settings and apply limits
        myGenFrequency = reg.registryRead("Status", "GenFreq", 1000000) 'Hz
        ' A stored 500000 with the default minimum of 1000000 is raised to 1000000; a value above
        ' the maximum is lowered to it.
        If myGenFrequency < DDSminFreq Then myGenFrequency = DDSminFreq
        If myGenFrequency > DDSMaxFreq Then myGenFrequency = DDSMaxFreq
        '---------------------- sweep parameter
        myStartFrequency = reg.registryRead("Status", "StartFreq", 1000000)
        If myStartFrequency < DDSminFreq Then myStartFrequency = DDSminFreq
        If myStartFrequency > DDSMaxFreq Then myStartFrequency = DDSMaxFreq
        '------
        myStopFrequency = reg.registryRead("Status", "StopFreq", 35000000)
        If myStopFrequency < DDSminFreq Then myStopFrequency = DDSminFreq
        If myStopFrequency > DDSMaxFreq Then myStopFrequency = DDSMaxFreq
        '------
        myStepFrequency = reg.registryRead("Status", "StepFrequency", 100000)
        myStepTime = reg.registryRead("Status", "StepTime", 10)
        ' Step time has a floor of 10; a stored 3 becomes 10.
        If myStepTime < 10 Then myStepTime = 10
        myCurrentScale = reg.registryRead("Status", "Scale", 0)
        '--------------
        myNoiseFilter = 5

        ' saveStatus stores the button's FlatStyle as an integer, and 0 is FlatStyle.Flat. In that
        ' case a click is replayed through the handler so the filter state is rebuilt, not just
        ' the button look.
        If reg.registryRead("Status", "btnNoise", 0) = 0 Then
            btnNoiseFilter_Click(Me, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Each sub-form saves its own settings; this method only adds the main-form values and the
    ''' trace labels.
    ''' </summary>
    Private Sub saveStatus()
        '---------------------------------------------------------Save Status on Registry
        reg.registryWrite("Status", "GenFreq", myGenFrequency)
        '--------------
        reg.registryWrite("Status", "StartFreq", myStartFrequency)
        reg.registryWrite("Status", "StopFreq", myStopFrequency)
        reg.registryWrite("Status", "View", tcSweep.SelectedIndex)
        '-----------------------------------
        reg.registryWrite("Status", "StepFrequency", nudStepFrequency.Value * 1000)
        reg.registryWrite("Status", "StepTime", nudStepTime.Value)
        '--------------------------------------------------------Noise Filters
        reg.registryWrite("Status", "btnNoise", CInt(btnNoiseFilter.FlatStyle))
        '----------------------------Marker and Table
        frmMarker.saveMarker()
        frmTable.saveTable()
        frmNotes.saveNotes()
        ' Labels are cut to 50 characters here, but initializeMultiScan cuts them to 20 when
        ' loading.
        reg.registryWrite("Notes", "Graph1Label", Microsoft.VisualBasic.Left(tbMultiScan1.Text, 50))
        reg.registryWrite("Notes", "Graph2Label", Microsoft.VisualBasic.Left(tbMultiScan2.Text, 50))
        reg.registryWrite("Notes", "Graph3Label", Microsoft.VisualBasic.Left(tbMultiScan3.Text, 50))
        '--------------------------------------------------------
        frmPlaceHolder.savePlaceHolder()
        ' The log form's state is saved only while debug logging is on.
        If Log.flagDebug Then
            frmLog.saveLog()
        End If
    End Sub
    ''' <summary>
    ''' Both SWR panels read the same scale keys, so they start with identical dB range, offset,
    ''' sign and scale type 3. The generator panel uses a fixed 30 dB range with type 2. Start and
    ''' step frequencies must already be loaded by readStatus.
    ''' </summary>
    Private Sub initializePanels()
        '----------------------------Initialize panels
        '----SWR1 scale
        PanelSWR1.fondoScalaDb = reg.registryRead("Scale", "SWRScaleMax", 30)
        PanelSWR1.offsetDb = reg.registryRead("Scale", "SWRScaleOffset", -1)
        PanelSWR1.dbScaleSign = -1
        PanelSWR1.scaleType = 3
        PanelSWR1.startFrequency = myStartFrequency
        PanelSWR1.stepFrequency = myStepFrequency
        PanelSWR1.Location = New Point(0, 0)

        PanelSWR2.fondoScalaDb = reg.registryRead("Scale", "SWRScaleMax", 30)
        PanelSWR2.offsetDb = reg.registryRead("Scale", "SWRScaleOffset", -1)
        PanelSWR2.dbScaleSign = -1
        PanelSWR2.scaleType = 3
        '----SWR2 scale
        PanelSWR2.startFrequency = myStartFrequency
        PanelSWR2.stepFrequency = myStepFrequency
        PanelSWR2.Location = New Point(0, 0)
        '----Generator scale
        PanelGeneratorSwr1.fondoScalaDb = 30
        PanelGeneratorSwr1.offsetDb = -1
        PanelGeneratorSwr1.scaleType = 2
        PanelGeneratorSwr1.startFrequency = myStartFrequency
        PanelGeneratorSwr1.stepFrequency = myStepFrequency
        PanelGeneratorSwr1.Location = New Point(0, 0)
        ' This needs the generator panel to have a parent already, because the panel is sized to
        ' fill its container.
        PanelGeneratorSwr1.Size = PanelGeneratorSwr1.Parent.Size
    End Sub
    ''' <summary>
    ''' Table 0 follows the SWR1 panel's scale type and tables 1 to 3 follow SWR2, so
    ''' initializePanels must run first.
    ''' </summary>
    Private Sub initializeTables()
        dataTable(0).convertScale(PanelSWR1.scaleType)
        Log.logMsg(Log.MessageType.Normal, "MAIN: SWR1 scale initialized to: [" & PanelSWR1.scaleType.ToString & "].")
        '--- initalize table 2,3,4
        For i As Integer = 1 To 3
            dataTable(i).convertScale(PanelSWR2.scaleType)
        Next i
        Log.logMsg(Log.MessageType.Normal, "MAIN: SWR2 scale initialized to: [" & PanelSWR1.scaleType.ToString & "].")
    End Sub
    ''' <summary>
    ''' The last selected tab is restored. An index beyond the current tab count is reset to 0 and
    ''' written back, so with 3 tabs a stored 5 becomes 0.
    ''' </summary>
    Private Sub configureTabs()
        '--- section to enable the last TAB selected
        Dim flagView As Integer = reg.registryRead("Status", "View", 0)
        If flagView > tcSweep.TabCount - 1 Then
            flagView = 0
            reg.registryWrite("Status", "View", flagView)
        End If
        tcSweep.SelectedIndex = flagView
        tcSweep.SelectTab(flagView)
        ' Setting SelectedIndex to the index already selected raises no SelectedIndexChanged
        ' event. For tab 0 the handler is therefore called directly so the view still gets set up.
        If flagView = 0 Then
            tcSweep_SelectedIndexChanged(Me, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' The markers range over 0..myStepNumber, which matches a sweep table of myStepNumber+1 rows
    ''' (prepareToRun reads row myStepNumber). Each marker's label and value come from its row's
    ''' "Freq" column and column 3.
    ''' </summary>
    Private Sub initializeMarker()
        '---inizialize marker X1
        Dim ValY As Object
        Dim myrow As DataRow

        frmMarker.nudX1.Maximum = myStepNumber
        frmMarker.nudX1.Minimum = 0
        ' NumericUpDown throws when Value is outside Minimum..Maximum, so a stored marker beyond a
        ' smaller step count falls back to 0.
        Try
            frmMarker.nudX1.Value = reg.registryRead("Status", "M1", 0)
        Catch ex As Exception
            frmMarker.nudX1.Value = 0
        End Try
        '---
        Try
            ' If the row index does not exist in the current scan table, the marker and its labels
            ' fall back to row 0 and a warning is logged.
            myrow = dataTable(scanNumber).sweepTable.Rows(frmMarker.nudX1.Value)
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "frmMain.inizialize marker X1, row[" & frmMarker.nudX1.Value.ToString & "] not found set to 0.")
            frmMarker.nudX1.Value = 0
            myrow = dataTable(scanNumber).sweepTable.Rows(0)
        End Try
        frmMarker.nudX1lbl.Text = myrow("Freq")
        frmMarker.lblX1.Text = myrow.Item(3)

        '----- inizialize marker X2
        frmMarker.nudX2.Maximum = myStepNumber
        frmMarker.nudX2.Minimum = 0
        '------
        Try
            ' The default for the second marker is the index just before the last row,
            ' myStepNumber - 1.
            frmMarker.nudX2.Value = reg.registryRead("Status", "M2", myStepNumber - 1)
        Catch ex As Exception
            frmMarker.nudX2.Value = 0
        End Try
        '---
        Try
            myrow = dataTable(scanNumber).sweepTable.Rows(frmMarker.nudX2.Value)
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "frmMain.inizialize marker X2, row[" & frmMarker.nudX2.Value.ToString & "] not found set to 0.")
            frmMarker.nudX2.Value = 0
            myrow = dataTable(scanNumber).sweepTable.Rows(0)
        End Try
        frmMarker.nudX2lbl.Text = myrow("Freq")
        frmMarker.lblX2.Text = myrow.Item(3)

        ' Both marker positions must be set before this call refreshes them together.
        frmMarker.updateX1X2() 'Show 1 and 2

        '-----
        ValY = Math.Round(leggiADCstep() / 0.025, 2)

        frmMarker.nudY1.Increment = ValY
        frmMarker.nudY1.DecimalPlaces = 1
        ' A stored 1500 gives 1.5. Assigning a value outside the control's range would throw,
        ' because nothing catches it here.
        frmMarker.nudY1.Value = reg.registryRead("Status", "M3", 0) / 1000 'I save integer(single x 1000) into the registry

        frmMarker.nudY2.Increment = ValY
        frmMarker.nudY2.DecimalPlaces = 1
        frmMarker.nudY2.Value = reg.registryRead("Status", "M4", 0) / 1000 'I save integer(single x 1000) into the registry
    End Sub
    Private Sub initializeNotes()
        '--------------------------------------------
        frmNotes.userNotes = reg.registryRead("Notes", "UserNotes", "User Notes")
        '--------------------------------------------
    End Sub
    ''' <summary>
    ''' Trace one takes its colour from key Graph2, trace two from Graph3 and trace three from
    ''' Graph4, each stored as an ARGB integer. Each trace's two extra text boxes share its radio
    ''' button's colour, and the labels are cut to 20 characters.
    ''' </summary>
    Private Sub initializeMultiScan()
        '--- initialize multi scan buttons
        rbMultiScan1.BackColor = Color.FromArgb(reg.registryRead("Color", "Graph2", Color.Fuchsia.ToArgb))
        tbMultiScan10.BackColor = rbMultiScan1.BackColor
        tbMultiScan11.BackColor = rbMultiScan1.BackColor
        tbMultiScan1.Text = Microsoft.VisualBasic.Left(reg.registryRead("Notes", "Graph1Label", "Trace one"), 20)

        rbMultiScan2.BackColor = Color.FromArgb(reg.registryRead("Color", "Graph3", Color.White.ToArgb))
        tbMultiScan20.BackColor = rbMultiScan2.BackColor
        tbMultiScan21.BackColor = rbMultiScan2.BackColor
        tbMultiScan2.Text = Microsoft.VisualBasic.Left(reg.registryRead("Notes", "Graph2Label", "Trace two"), 20)

        rbMultiScan3.BackColor = Color.FromArgb(reg.registryRead("Color", "Graph4", Color.Lime.ToArgb))
        tbMultiScan30.BackColor = rbMultiScan3.BackColor
        tbMultiScan31.BackColor = rbMultiScan3.BackColor
        tbMultiScan3.Text = Microsoft.VisualBasic.Left(reg.registryRead("Notes", "Graph3Label", "Trace three"), 20)
    End Sub
    ''' <summary>
    ''' Each known status sets both the caption and the LED image. A value outside these six cases
    ''' leaves the caption unchanged and clears the image, because image stays Nothing.
    ''' </summary>
    Public Sub setOnLineLed(ByVal status As Integer)
        '-----------------------Set the RS232 status LED
        Dim image As Bitmap = Nothing
        Select Case status
            Case CommonFunctions.onLineStatus.offLine '---- Off Line
                tssOnLine.Text = "Off Line"
                image = My.Resources.red_off
            Case CommonFunctions.onLineStatus.inProgress '---- Waiting to connect
                tssOnLine.Text = "Connecting"
                image = My.Resources.red_on
            Case CommonFunctions.onLineStatus.onLine '---- On Line
                tssOnLine.Text = "On Line"
                image = My.Resources.green_on
            Case CommonFunctions.onLineStatus.onLineLogging '---- Transfer data
                tssOnLine.Text = "Logging data"
                image = My.Resources.yellow_blink
            Case CommonFunctions.onLineStatus.onHold '---- hold
                tssOnLine.Text = "On Hold"
                image = My.Resources.red_on
            Case CommonFunctions.onLineStatus.wait '---- wait
                tssOnLine.Text = "WAIT"
                image = My.Resources.red_on
        End Select
        tssLed.Image = image
        '------ show status
        StatusStrip1.Refresh()
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Turning on starts the blink timer; turning off stops it, restores the idle image and clears
    ''' sweepLed. In both cases the analyzer is sent its command only while on line.
    ''' </summary>
    Private Sub sweepLedOn(ByVal flag As Boolean)
        If flag Then
            tmrSweepLed.Start()
            If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine Then
                frmConnectAnalyzer.sendCMD(":942" & vbCr)
            End If
        Else
            tssSweepLed.Image = My.Resources.yellow_off
            tssSweepLed.Text = " "
            tmrSweepLed.Stop()
            sweepLed = False
            If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine Then
                frmConnectAnalyzer.sendCMD(":945" & vbCr)
            End If
        End If
    End Sub
    ''' <summary>
    ''' When going off line, the sweep LED is switched off while the status may still allow it to
    ''' send, and the buttons are disabled. Start/Stop is reset to "Start" so that later checks see
    ''' the idle state.
    ''' </summary>
    Private Sub setOnLine(ByVal flag As Boolean)
        '-------------------------------------Set On Line / Off Line
        If flag Then
            enableButtons(True)
            setOnLineLed(CommonFunctions.onLineStatus.onLine)
            statusBar(2)

        Else
            setOnLineLed(CommonFunctions.onLineStatus.offLine)
            statusBar(0)
            sweepLedOn(False)
            enableButtons(False)
            btnStartStop.Text = "Start"
            btnRefresh.Visible = False
            tmrSweepLed.Stop()
        End If
    End Sub
    ''' <summary>
    ''' The placeholder button is shown only when the registry enables it. Frequency and scan
    ''' controls are enabled only while on line, but the menu is always enabled.
    ''' </summary>
    Private Sub allVisible()
        btnTable.Visible = True
        btnTable.FlatStyle = FlatStyle.System
        btnNotes.Visible = True
        btnNotes.FlatStyle = FlatStyle.System
        btnPlaceHolder.Visible = reg.registryRead("PlaceHolder", "ShowPlaceHolder", False)
        btnPlaceHolder.FlatStyle = FlatStyle.System
        btnMarker.Visible = True
        btnMarker.FlatStyle = FlatStyle.System
        btnNoiseFilter.Visible = True
        btnOneShot.Visible = True
        btnOneShot.Enabled = True
        btnStartStop.Visible = True
        btnSwrAnalyze.Enabled = True

        If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine Then
            enableFrequencyChange()
            enableScanParameters()
            btnOneShot.Enabled = True
            btnStartStop.Enabled = True
        End If
        enableMenu(True)
        ' In the multi-SWR view the Start/Stop button is hidden while idle, which the code detects
        ' by its "Start" caption.
        If (myFlagView = viewMode.MultiSwr) And (btnStartStop.Text = "Start") Then
            btnStartStop.Visible = False
        End If

        ' In expert mode the step and expert groups replace the simple scan group. Otherwise
        ' gbScan is moved to gbStep's position so it takes the hidden group's place.
        If (reg.registryRead("DDS", "ExpertMode", False)) Then
            gbScanExpert.Visible = True
            gbStep.Visible = True

            gbScan.Visible = False
        Else
            gbScan.Location = gbStep.Location
            gbScanExpert.Visible = False
            gbStep.Visible = False

            gbScan.Visible = True
        End If
        '------------------------------------------
    End Sub
    ''' <summary>
    ''' The flag is passed ByRef but only read.
    ''' </summary>
    Private Sub enableMenu(ByRef flagEnable As Boolean)
        tsmPrintGraph.Enabled = flagEnable
        tsmPrintTable.Enabled = flagEnable
        tsmExportTable.Enabled = flagEnable
        tsmExportGraph.Enabled = flagEnable

        tsmSetUp.Enabled = flagEnable
        tsmCalibrate.Enabled = flagEnable

        tsmImportSWRA.Enabled = flagEnable
        tsmImportCSV.Enabled = flagEnable
    End Sub
    Private Sub disableFrequencyChange()
        twsStart.Enabled = False
        twsStop.Enabled = False
        gbSwrBands.Enabled = False
    End Sub
    ''' <summary>
    ''' While the PowerDown registry flag is set (the default is True), the zero-frequency command
    ''' is sent and freq is ignored. Otherwise freq is padded to nine digits, so 7100000 is sent as
    ''' ":11007100000".
    ''' </summary>
    Private Sub setDDSFrequency(ByRef freq As Single)
        '---- Must be done via Registry -Expert Parameter--------------------------------

        If reg.registryRead("DDS", "PowerDown", True) Then
            '----Turn OFF DDS
            Log.logMsg(Log.MessageType.Normal, "SWR: set DDS power down ON.")
            frmConnectAnalyzer.sendCMD(":11000000000" & vbCr)
        Else
            '----Write new frequency to DDS
            frmConnectAnalyzer.sendCMD(":11" & Format(freq, "000000000") & vbCr)
        End If
    End Sub
    Private Sub enableFrequencyChange()
        twsStart.Enabled = True
        twsStop.Enabled = True
        gbSwrBands.Enabled = True
    End Sub
    ''' <summary>
    ''' Leaving the generator view sends ":02", waits through syncronize, then sends ":10000000000";
    ''' enableRfGenerator sends ":10000000001" for the generator instead. A running sweep is stopped
    ''' through the Start/Stop handler, and then the start frequency is loaded into the DDS.
    ''' </summary>
    Private Sub enableSwr()
        Log.logMsg(Log.MessageType.Normal, "SWR: enable Swr")
        If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine Then
            If myFlagView = viewMode.GenCw Then
                '--- this code is needed because a swrReverseMode select the generator
                Log.logMsg(Log.MessageType.Normal, "SWR: stop receiving data from Generator.")
                frmConnectAnalyzer.sendCMD(":02" & vbCr)
                syncronize()
                frmConnectAnalyzer.sendCMD(":10000000000" & vbCr)
            ElseIf (runStatus = runningStatus.Sweeping) Or (runStatus = runningStatus.SweepingOneShot) Then
                '-- sweep in progress, simulate a click to button stop
                Log.logMsg(Log.MessageType.Normal, "SWR: Simulate button STOP click.")
                btnStartStop_Click(Me, Nothing)
            End If
            '--- send the start frequency
            setDDSFrequency(twsStart.value)
        Else
            Log.logMsg(Log.MessageType.Normal, "SWR: offline")
        End If
    End Sub
    ''' <summary>
    ''' Does the same as enableSwr, apart from the log prefix and logging before the ":02" command.
    ''' </summary>
    Private Sub enableSwrMulti()
        Log.logMsg(Log.MessageType.Normal, "SCAN: enable MultiScan")
        If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine Then
            If myFlagView = viewMode.GenCw Then
                frmConnectAnalyzer.sendCMD(":02" & vbCr)
                Log.logMsg(Log.MessageType.Normal, "SCAN: stop receiving data from Generator.")
                syncronize()
                frmConnectAnalyzer.sendCMD(":10000000000" & vbCr)
            ElseIf (runStatus = runningStatus.Sweeping) Or (runStatus = runningStatus.SweepingOneShot) Then
                '-- sweep in progress, simulate a click to button stop
                Log.logMsg(Log.MessageType.Normal, "SCAN: simulate button STOP click.")
                btnStartStop_Click(Me, Nothing)
            End If
            setDDSFrequency(twsStart.value)
        Else
            Log.logMsg(Log.MessageType.Normal, "SCAN: offline")
        End If
    End Sub

    ''' <summary>
    ''' Any active run state is ended first: ":02" is sent, then syncronize runs once for a one-shot
    ''' sweep and twice otherwise. The mode, the frequency (nine digits from myGenFrequency), ":15"
    ''' with 100, ":13" with zero and ":01" follow in that order, and continuous receiving starts
    ''' last.
    ''' </summary>
    Private Sub enableRfGenerator()
        Log.logMsg(Log.MessageType.Normal, "GEN: enable RF Generator")
        If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine Then
            If runStatus <> runningStatus.DoNothing Then
                frmConnectAnalyzer.sendCMD(":02" & vbCr)
                If runStatus = runningStatus.SweepingOneShot Then
                    Log.logMsg(Log.MessageType.Normal, "GEN: STOP oneshot sweeping.")
                Else
                    Log.logMsg(Log.MessageType.Normal, "GEN: STOP sweeping.")
                    syncronize()
                End If
                syncronize()
            End If
            frmConnectAnalyzer.sendCMD(":10000000001" & vbCr)
            frmConnectAnalyzer.sendCMD(":11" & Format(myGenFrequency, "000000000") & vbCr)
            frmConnectAnalyzer.sendCMD(":15" & Format(100, "000000000") & vbCr)
            frmConnectAnalyzer.sendCMD(":13000000000" & vbCr)
            frmConnectAnalyzer.sendCMD(":01" & vbCr)
            frmConnectAnalyzer.startContinuosRxData(100)
            Log.logMsg(Log.MessageType.Normal, "GEN: generator enabled, receiving data enabled.")
        Else
            Log.logMsg(Log.MessageType.Warning, "GEN: offline.")
        End If
    End Sub

    Private Sub disableScanParameters()
        gbStep.Enabled = False
        gbScanExpert.Enabled = False
        gbScan.Enabled = False
    End Sub
    Private Sub enableScanParameters()
        gbStep.Enabled = True
        gbScanExpert.Enabled = True
        gbScan.Enabled = True
    End Sub
    ''' <summary>
    ''' Start and stop are taken from the sliders and swapped when reversed, so start 14,000,000
    ''' with stop 7,000,000 becomes start 7,000,000 with stop 14,000,000.
    ''' </summary>
    Private Sub prepareToRun()
        'Initialize data and eventually regenerate dataTable
        Dim lngStopFrequency As Integer
        statusBar(7)
        Me.Refresh()
        '--------- Save current parameter
        If twsStart.value > twsStop.value Then
            myStopFrequency = twsStart.value
            myStartFrequency = twsStop.value
        Else
            myStopFrequency = twsStop.value
            myStartFrequency = twsStart.value
        End If

        calcScanValues()
        '---------------------------------------------------------------Regenerate dataTable is necessary
        lngStopFrequency = myStartFrequency + (myStepFrequency * myStepNumber)
        If lngStopFrequency <> dataTable(scanNumber).sweepTable.Rows(myStepNumber).Item("Freq") Then
            tbMultiScan10.Text = ""
            tbMultiScan11.Text = ""
            tbMultiScan20.Text = ""
            tbMultiScan21.Text = ""
            tbMultiScan30.Text = ""
            tbMultiScan31.Text = ""

            For i As Integer = 0 To DATA_TABLE_NR
                dataTable(i).regenerateTable(myStartFrequency, myStepFrequency, myStepNumber, CommonFunctions.ScaleMode.Swr)
            Next i
            PanelSWR1.refreshScale()
            PanelSWR2.refreshScale()
        End If 'End new table
        ' When the return-loss calibration flag is not set, status 8 is shown before status 3
        ' replaces it.
        If Not CBool(reg.registryRead("ReturnLoss", "Calibrate", False)) Then statusBar(8)

        '---- inizialize marker
        frmMarker.nudX1.Maximum = myStepNumber
        frmMarker.nudX2.Maximum = myStepNumber
        '---
        activePanel.stepFrequency = myStepFrequency
        activePanel.startFrequency = myStartFrequency
        '----------
        statusBar(3)
        '----------------
        dataTable(scanNumber).lastRow = 0
    End Sub
    ''' <summary>
    ''' lblStepNumber's text, read as an integer, is the minimum span in Hz. When the span is
    ''' smaller, the user is offered a corrected stop frequency on the same side of start, and the
    ''' step control is set to 0.001 kHz (1 Hz). OK applies both and returns True, Cancel returns
    ''' False, and an adequate span returns True without asking.
    ''' </summary>
    Private Function testFrequencyRange() As Boolean
        Dim frequence As Integer
        Dim risp As MsgBoxResult

        ' Equal start and stop always move stop upward, to start plus the minimum span.
        If twsStop.value = twsStart.value Then
            frequence = twsStart.value + CInt(lblStepNumber.Text)
            risp = MsgBox("(STOP - START) must be > " & lblStepNumber.Text & " Hz." & vbCr & "STOP frequency will be changed to " & Format(frequence, "###,###,##0") & " Hz.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "Verify START and STOP frequencies")
            If risp = MsgBoxResult.Ok Then
                twsStop.value = frequence
                nudStepFrequency.Value = 0.001D
                Return True
            Else
                Return False
            End If
        End If

        ' With start 7,000,000, stop 7,000,100 and a minimum of 340, stop is offered as 7,000,340;
        ' with stop 6,999,900 it is offered as 6,999,660.
        If Math.Abs(twsStop.value - twsStart.value) < CInt(lblStepNumber.Text) Then
            Beep()
            If twsStop.value > twsStart.value Then
                frequence = twsStart.value + CInt(lblStepNumber.Text)
                risp = MsgBox("(STOP - START) must be >= " & lblStepNumber.Text & " Hz." & vbCr & "STOP frequency will be changed to " & Format(frequence, "###,###,##0") & " Hz.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "Verify START and STOP frequencies")
                If risp = MsgBoxResult.Ok Then
                    twsStop.value = frequence
                    nudStepFrequency.Value = 0.001D
                    Return True
                Else
                    Return False
                End If
            Else
                frequence = twsStart.value - CInt(lblStepNumber.Text)
                risp = MsgBox("(STOP - START) must be >= " & lblStepNumber.Text & " Hz." & vbCr & "STOP frequency will be changed to " & Format(frequence, "###,###,##0") & " Hz.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "Verify START and STOP frequencies")
                If risp = MsgBoxResult.Ok Then
                    twsStop.value = frequence
                    nudStepFrequency.Value = 0.001D
                    Return True
                Else
                    Return False
                End If
            End If
        End If
        Return True
    End Function
End Class
End Namespace
