Namespace SwrAnalyzer
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the step number, step frequency (Hz) and step time (ms) fields. Expert mode reads them
    ''' from the controls; standard mode spreads maxCampioniFreq steps over start..stop. Always
    ''' returns 0.
    ''' </summary>
    Private Function calcScanValues() As Integer
        If CBool(reg.registryRead("DDS", "ExpertMode", False)) Then  ' EXPERT scan mode
            ' define step number in expert mode
            myStepNumber = CInt(lblStepNumber.Text)
            ' scan step frequency in kHz; *1000 to convert scan step frequency to Hz
            myStepFrequency = CSng(nudStepFrequency.Value * 1000)
            ' scan speed - step time in mSec
            myStepTime = CSng(nudStepTime.Value)
            ' Expert step frequency is entered in kHz, so 2.5 becomes 2500 Hz.
            Log.logMsg(Log.MessageType.Normal, "SWR: EXPERT mode.")
        Else  ' STANDARD scan mode
            ' set step number to highest value for best resolution
            myStepNumber = maxCampioniFreq
            ' calculate the step frequency
            myStepFrequency = CSng(Math.Round((myStopFrequency - myStartFrequency) / maxCampioniFreq, 0))
            ' find out the minumum step time
            myStepTime = CSng(reg.registryRead("DDS", "StepTimeMin", 10))
            ' Step frequency is (stop - start) / maxCampioniFreq rounded to whole Hz; e.g.
            ' 1,000,000 to 30,000,000 Hz over 400 steps gives 72,500 Hz. StepTimeMin falls back to
            ' 10 ms when it is not in the registry.
            Log.logMsg(Log.MessageType.Normal, "SWR: MIN single step time [" & Format(myStepTime, "#0.0") & "] mSec.")
            ' define the scan speed with step time
            Dim selSpeed As String = ""
            ' The speed multiplies the minimum step time by 1, 2, 8 or 16; with 10 ms that is 10,
            ' 20, 80 or 160 ms. If no button is checked, the minimum is kept.
            If rbSpeed1.Checked Then  ' FAST scan
                myStepTime = 1 * myStepTime
                selSpeed = "FAST"
            ElseIf rbSpeed2.Checked Then  ' STANDARD scan
                myStepTime = 2 * myStepTime
                selSpeed = "STANDARD"
            ElseIf rbSpeed3.Checked Then  ' SLOW scan
                myStepTime = 8 * myStepTime
                selSpeed = "SLOW"
            ElseIf rbSpeed4.Checked Then  ' VERY SLOW scan
                myStepTime = 16 * myStepTime
                selSpeed = "VERY SLOW"
            End If
            ' The value must lie within the control's Minimum..Maximum, or NumericUpDown throws.
            nudStepTime.Value = myStepTime
            Log.logMsg(Log.MessageType.Normal, "SWR: STANDARD mode, selection: [" & selSpeed & "].")
        End If
        Log.logMsg(Log.MessageType.Normal, "SWR: frequency step: [" & myStepFrequency.ToString & "].")
        Log.logMsg(Log.MessageType.Normal, "SWR: step number: [" & myStepNumber.ToString & "].")
        Log.logMsg(Log.MessageType.Normal, "SWR: step time: [" & Format(myStepTime, "#0.0") & "] mSec.")
        myStepTime = myStepTime - 0
        Log.logMsg(Log.MessageType.Warning, "SWR: step time adjusted to [" & Format(myStepTime, "#0.0") & "] mSec.")

        Return 0
    End Function

    ''' <summary>
    ''' Clears the text first, so any code other than 0-9 and 99 leaves the status empty. Refresh
    ''' repaints at once, because callers may be inside busy loops that would otherwise delay
    ''' painting.
    ''' </summary>
    Public Sub statusBar(ByVal msgNr As Integer)
        tssStatus.Text = "" ' messaggio vuoto
        Select Case msgNr
            Case 0
                tssStatus.Text = "NOT CONNECTED"
            Case 1
                tssStatus.Text = "CONNECTING, please wait."
            Case 2
                tssStatus.Text = "CONNECTED"
            Case 3
                tssStatus.Text = "Scanning"
            Case 4
                tssStatus.Text = "CLOSING CONNECTION, please wait."
            Case 5
                tssStatus.Text = "WAIT" 'rimanere cosi
            Case 6
                tssStatus.Text = "WAIT, Scanning."
            Case 7
                tssStatus.Text = "Preparing data table, please wait."
            Case 8
                tssStatus.Text = "NOT CALIBRATED, preparing data, please wait."
            Case 9
                tssStatus.Text = "WAIT, importing data."
            Case 99
                tssStatus.Text = "" ' messaggio vuoto
        End Select
        Me.Refresh()
    End Sub

    Private Sub pleaseCalibrate()
        Dim isCalibrated As Boolean = CBool(reg.registryRead("ReturnLoss", "Calibrate", False))
        If Not isCalibrated Then
            Log.logMsg(Log.MessageType.Warning, "MAIN: Analyzer NOT calibrated.")
            Beep()
            MsgBox("Please calibrate.", MsgBoxStyle.Critical)
        End If
    End Sub


    '***********************************************
    Public Sub runTestCycle(ByRef maxSpeed As Boolean)
        ' maxSpeed = true evaluates frequency continuous shift MAX speed (step time = 1 mSec)
        '                      its values holds on step time, ignores the settings
        '          = false evaluates the time spent by frequency scan with actual settings
        Dim myMsg As String
        Dim sw As Stopwatch = New Stopwatch

        ' force tab 1
        If myFlagView <> viewMode.Swr Then
            ' The Stopwatch measures wall-clock time, so the figures include GUI and USB overhead
            ' as well as the unit's own stepping.
            tcSweep.SelectedIndex = 0
            tcSweep.SelectTab(0)
        End If

        ' freeze the main menu
        enableMenu(False)

        ' locale datas
        btnRefresh.Visible = False
        btnOneShot.Enabled = False
        btnSwrAnalyze.Enabled = False
        btnStartStop.Enabled = False
        btnStartStop.Visible = True
        disableFrequencyChange()
        disableScanParameters()
        ' garantisco che non ci siano mesaggi
        If btnMarker.FlatStyle = FlatStyle.Flat Then
            ' Open marker, table, notes and placeholder windows are closed and their buttons
            ' disabled, so they are not used while the sweep runs. The placeholder button is
            ' touched only when the ShowPlaceHolder setting is on.
            frmMarker.Visible = False
            btnMarker.FlatStyle = FlatStyle.System
        End If
        btnMarker.Enabled = False
        If btnTable.FlatStyle = FlatStyle.Flat Then
            btnTable.FlatStyle = FlatStyle.System
            frmTable.Visible = False
        End If
        btnTable.Enabled = False
        If btnNotes.FlatStyle = FlatStyle.Flat Then
            btnNotes.FlatStyle = FlatStyle.System
            frmNotes.Visible = False
        End If
        btnNotes.Enabled = False
        If CBool(reg.registryRead("PlaceHolder", "ShowPlaceHolder", False)) Then
            If btnPlaceHolder.FlatStyle = FlatStyle.Flat Then
                btnPlaceHolder.FlatStyle = FlatStyle.System
                frmPlaceHolder.Visible = False
            End If
            btnPlaceHolder.Enabled = False
        End If

        ' callsign will define the frequency scan: start, stop and number of steps
        ' in expert mode with start, stop and number of step values readed from options as per operator's settings
        ' in non expert mode:
        '   .start and stop frequencies are frequency frame limits
        '   .number of steps is of 401 values
        ' then VB define the step frequency
        ' then PIC32 program defines the frequency evalutating step by step
        prepareToRun()

        Log.logMsg(Log.MessageType.Normal, "TEST: Start frequency: [" & Format(myStartFrequency, "###,###,##0") & "] Hz.")
        Log.logMsg(Log.MessageType.Normal, "TEST: Stop  frequency: [" & Format(myStopFrequency, "###,###,##0") & "] Hz.")
        Log.logMsg(Log.MessageType.Normal, "TEST: STEP frequency: [" & Format(myStepFrequency, "###,###,##0") & "] Hz.")
        Log.logMsg(Log.MessageType.Normal, "TEST: STEP number: [" & Format(myStepNumber, "###,###,##0") & "].")

        Dim strMode As String
        ' This overwrites the form field myStepTime with 1 ms, so the speed radio buttons and
        ' expert settings are ignored for this run.
        If maxSpeed Then
            strMode = "Scan mode: Evaluate MIN step time."
            Log.logMsg(Log.MessageType.Warning, "TEST: " & strMode)
            myStepTime = 1
            Log.logMsg(Log.MessageType.Warning, "TEST: Single step time forced to: [" & Format(myStepTime, "#0.0") & "] mSec.")
        Else  'rilievo tempo effettivo impostato secondo i settaggi correnti
            If gbScanExpert.Visible Then
                strMode = "Scan mode: EXPERT."
            Else
                strMode = "Scan mode: STANDARD, step selection: "
                If rbSpeed1.Checked Then
                    strMode &= "FAST."
                ElseIf rbSpeed2.Checked Then
                    strMode &= "STANDARD."
                ElseIf rbSpeed3.Checked Then
                    strMode &= "SLOW."
                ElseIf rbSpeed4.Checked Then
                    strMode &= "VERY SLOW."
                End If
            End If
            Log.logMsg(Log.MessageType.Warning, "TEST: " & strMode)
            ' Example: a 20 ms step over 401 steps gives 20 * 401 / 1000 = 8.0 s of expected cycle
            ' time, before GUI and USB overhead.
            strMode &= vbCrLf & "Scan cycle time: " & Format(myStepTime * myStepNumber / 1000, "#0.0") &
                    " Sec." & vbCrLf & "Step selected time: " & Format(myStepTime + 0, "#0.0") & " mSec."
            Log.logMsg(Log.MessageType.Normal, "TEST: Scan cycle time: [" & lblScanTime.Text & "] Sec.")
            Log.logMsg(Log.MessageType.Warning, "TEST: Single step selected time: [" & Format(myStepTime, "#0.0") & "] mSec.")
        End If
        Log.logMsg(Log.MessageType.Normal, "TEST: START test.")
        'SWEEP SETTINGS -- imposta la nuova frequenza da valutare ---------------
        'disabilita lo spegnimento automatico del rx
        frmConnectAnalyzer.sendCMD(":10000000000" & vbCr)
        ' Each command is ":" + a two-digit code + the value zero-padded to nine digits + CR; e.g.
        ' 1,000,000 Hz gives ":11001000000". Values over 999,999,999 produce more than nine
        ' digits.
        frmConnectAnalyzer.sendCMD(":11" & Format(myStartFrequency, "000000000") & vbCr)
        sendStepFrequency()
        ' The step count sent to the unit is always maxCampioniFreq, in expert mode too, while the
        ' logged and estimated times use myStepNumber.
        frmConnectAnalyzer.sendCMD(":14" & Format(maxCampioniFreq, "000000000") & vbCr)
        ' The step time goes out as whole milliseconds; the format rounds any fraction.
        frmConnectAnalyzer.sendCMD(":15" & Format(myStepTime, "000000000") & vbCr)
        ' RUN SWEEP --------------------------------------------------------------
        ' avvia:
        '   - abilitazione dati TDR
        '   - conversione e rx dati di POWER FORWARD e REFLECTED
        ' Comando CMD
        '     RUN TEST: :03<CR> set rx data + set buzzer active = 2 beeps/sweep
        '     STOP TEST: :04<CR> 
        frmConnectAnalyzer.sendCMD(":03" & vbCr)
        'UNIT CMD
        '  A/D conversion start od test cycle aactivation
        frmConnectAnalyzer.startContinuosRxData(CInt(myStepTime))
        ' do not stop this function until the test cycle ends
        runStatus = runningStatus.SweepingOneShot
        sweepLedOn(True)
        ' start time counter
        sw.Reset()
        ' The stopwatch starts after ":03" and the receive start have been issued, so the time
        ' spent sending the setup commands is not measured.
        sw.Start()
        ' wait end of test cycle
        Do
            ' regain control on GUI to intercept the STOP button
            Application.DoEvents()
        Loop Until runStatus = runningStatus.DoNothing
        ' meter this time
        sw.Stop()
        sweepLedOn(False)

        ' unfreeze the main menu
        enableFrequencyChange()
        enableScanParameters()
        enableMenu(True)
        statusBar(2)
        btnMarker.Enabled = True
        btnTable.Enabled = True
        btnNotes.Enabled = True
        btnPlaceHolder.Enabled = True
        btnStartStop.Focus()

        ' calcolo del tempo scan
        Log.logMsg(Log.MessageType.Normal, "TEST: Scan cycle measured time: [" & Format((sw.ElapsedMilliseconds / 1000), "#0.0") & "] Sec.")
        ' Floating-point division: a zero step count gives Infinity in the text instead of an
        ' exception.
        Log.logMsg(Log.MessageType.Warning, "TEST: Single step measured time: [" & Format((sw.ElapsedMilliseconds / myStepNumber), "#0.0") & "] mSec.")

        Log.logTitle("Scan Time TEST executed.")
        myMsg = "Start frequency: " & Format(myStartFrequency, "###,###,##0") & " Hz" & vbCrLf &
                "Stop frequency: " & Format(myStopFrequency, "###,###,##0") & " Hz" & vbCrLf &
                "Step frequency: " & Format(myStepFrequency, "###,###,##0") & " Hz" & vbCrLf &
                "Number of steps: " & Format(maxCampioniFreq, "###,###,##0") & vbCrLf & vbCrLf &
                strMode & vbCrLf & vbCrLf & "Measured:  (*)" & vbCrLf & "- total time: " &
                Format((Math.Round(sw.ElapsedMilliseconds / 1000, 1)), "#0.0") & " Sec." & vbCrLf &
                "- single step: " & Format((Math.Round(sw.ElapsedMilliseconds / maxCampioniFreq, 1)), "#0.0") & " mSec." & vbCrLf & vbCrLf &
                "(*) including 'Windows GUI' and 'USB rx/tx' time."
        MsgBox(myMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Scan time test")

    End Sub
    ''' <summary>
    ''' Blocks until runStatus is DoNothing. tmrSync is started first so its tick forces DoNothing,
    ''' which bounds the wait by the timer interval.
    ''' </summary>
    Public Sub syncronize()
        Log.logMsg(Log.MessageType.Normal, "MAIN: syncronize runningStatus.DoNothing.")
        tmrSync.Start()
        Do
            Application.DoEvents()
        Loop Until runStatus = runningStatus.DoNothing
        tmrSync.Stop()
    End Sub
    Private Sub restoreView()
        Log.logMsg(Log.MessageType.Normal, "MAIN: restart view.")
        ' set power down or delete it from options frmMain
        frmConnectAnalyzer.sendCMD(":11000000000" & vbCr)
        ' switch-off rf generator / restore frequency 
        Select Case myFlagView
            Case viewMode.GenCw
                enableRfGenerator()
            Case Else
                If Not CBool(reg.registryRead("DDS", "PowerDown", True)) Then
                    ' reload the actual start frequency
                    frmConnectAnalyzer.sendCMD(":11" & Format(myStartFrequency, "000000000") & vbCr)
                End If
        End Select
    End Sub

    'initialize help for controls
    Private Sub initializeHelp()
        toolTipHelp.ShowAlways = True ' ensure it is enabled

        toolTipHelp.SetToolTip(btnNoiseFilter, "Noise filter" & vbCrLf & "Set the filter value in SetUp/RL Bridge.")
        toolTipHelp.SetToolTip(btnNotes, "User Notes.")
        toolTipHelp.SetToolTip(btnMultiscanClear, "Clear all traces.")
        myHelp = "Enter/edit here the trace description" & vbCr & "(max 50 char)."
        toolTipHelp.SetToolTip(tbMultiScan1, myHelp)
        toolTipHelp.SetToolTip(tbMultiScan2, myHelp)
        toolTipHelp.SetToolTip(tbMultiScan3, myHelp)
    End Sub

    'blink the scan active indicator
    Private Sub tmrSweepLed_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrSweepLed.Tick
        sweepLed = Not sweepLed
        If sweepLed Then
            tssSweepLed.Image = My.Resources.yellow_on
        Else
            tssSweepLed.Image = My.Resources.yellow_off
        End If
        tmrSweepLed.Start()
    End Sub

    ' time out to synchronize the number of steps in a sweep
    Private Sub tmrSync_Tick(sender As Object, e As EventArgs) Handles tmrSync.Tick
        ' Stopped before forcing the status, so each syncronize call gets at most one forced
        ' release.
        tmrSync.Stop()
        runStatus = runningStatus.DoNothing
        Log.logMsg(Log.MessageType.Warning, "MAIN: syncronize FORCED runningStatus.DoNothing.")
    End Sub


#Region "property definition"
    ' property
    Public ReadOnly Property activeView As Integer
        Get
            Return myFlagView
        End Get
    End Property

    ''' <summary>
    ''' Other forms end a sweep by setting status to DoNothing, which releases the wait loops in
    ''' runTestCycle and syncronize.
    ''' </summary>
    Public Enum runningStatus
        Initialize = 0
        DoNothing = 1
        Sweeping = 2
        SweepingOneShot = 3
    End Enum
    Public Property status As runningStatus
        Get
            Return runStatus
        End Get
        Set(ByVal value As runningStatus)
            runStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Any state other than trace 1 or 2 checked, including none checked, reads as 3.
    ''' </summary>
    Public Property multiscanTrace As Integer
        Get
            If rbMultiScan1.Checked Then
                Return 1
            ElseIf rbMultiScan2.Checked Then
                Return 2
            Else
                Return 3
            End If
        End Get
        Set(ByVal value As Integer)
            ' Setting Checked in code does not raise Click, so each handler is called directly.
            ' Values other than 1-3 are ignored.
            Select Case value
                Case 1
                    rbMultiScan1.Checked = True
                    rbMultiScan1_Click(Me, Nothing)
                Case 2
                    rbMultiScan2.Checked = True
                    rbMultiScan2_Click(Me, Nothing)
                Case 3
                    rbMultiScan3.Checked = True
                    rbMultiScan3_Click(Me, Nothing)
            End Select
        End Set
    End Property
#End Region

#Region "interface with other forms-controls and threads"
    ' Define a delegate that points to a method taking an action and a text.
    Private Delegate Sub MarshalToForm(ByVal action As String, ByVal textToAdd As String)
    ' Method to invoke the delegate and do the work
    ' to update the form.
    Public Sub MyMarshalToForm(ByVal action As String, ByVal textToDisplay As String)
        ' Set up the arguments to pass to MyMarshalToForm.
        Dim args() As Object = New Object() {action, textToDisplay}
        ' Invoke the delegate.
        Dim t As New MarshalToForm(AddressOf AccessForm)
        ' Invoke runs AccessForm on the UI thread and blocks the calling thread until it returns,
        ' so worker threads can call this.
        Me.Invoke(t, args)
    End Sub
    Private Sub AccessForm(ByVal action As String, ByVal formText As String)
        ' Access the form's controls here.
        Try
            Select Case action
                Case "AddItemToListBox"
                    Exit Sub
                Case Else
                    Exit Sub
            End Select
        Catch e As Exception
            ' Shows the message, then rethrows so the caller still receives the exception.
            DisplayException(Me.Name, e)
            Throw
        End Try
    End Sub
#End Region

    ' Shared method that other forms can call via frmMain.DisplayException(Me.Name, ex).
    Public Shared Sub DisplayException(ByVal moduleName As String, ByVal e As Exception)
        Dim strMessage, strCaption As String
        strMessage = "Exception: " & e.Message & vbCrLf & "Module: " & moduleName & vbCrLf & "Method: " & e.TargetSite.Name
        strCaption = "Unexpected Exception"
        MessageBox.Show(strMessage, strCaption, MessageBoxButtons.OK)
    End Sub


    ' Process Windows Messages
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' WM_DEVICECHANGE is handled here entirely and never reaches the base form; every other
        ' message is passed on.
        If m.Msg = &H219 Then ' WM_DEVICECHANGE
            ' WM_DEVICECHANGE can have several meanings.
            ' This GUI inspects the Message only when WM_DEVICECHANGE
            ' indicates a change in the hardware attached.
            Try
                If m.WParam.ToInt32 = &H8000 Then
                    ' DBT_DEVICEARRIVAL: does not affect this GUI.
                    Exit Sub
                ElseIf m.WParam.ToInt32 = &H8004 Then
                    ' DBT_DEVICEREMOVECOMPLETE: does not affect this GUI.
                    Exit Sub
                ElseIf m.WParam.ToInt32 = 7 Then
                    ' DBT_DEVNODES_CHANGED indicates that a device has been
                    ' added to or removed from the system.
                    If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.offLine Then
                        ' not connected: try to connect the unit
                        Log.logMsg(Log.MessageType.Normal, "MAIN: SWRA unit board searching...")
                        ' Status 0 is treated as not connected and 2 as connected. A failed
                        ' attempt marks the form offline.
                        frmConnectAnalyzer.tryToConnect()
                        If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine Then
                            setOnLine(True)
                            Log.logMsg(Log.MessageType.Normal, "MAIN: force to restore view.")
                            restoreView()
                            Log.logTitle("Restore Connection executed")
                            Exit Sub
                        End If
                        setOnLine(False)
                        Log.logMsg(Log.MessageType.Error, "frmMain.WndProc SWRA Connection failed")
                        Exit Sub
                    End If
                    ' The attachment check runs only when the connected port is "BT0"; any other
                    ' port skips testHid.
                    If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine And frmConnectAnalyzer.portInUse = "BT0" Then
                        ' connected: check that the unit is still attached
                        Dim isAttached As Boolean = frmConnectAnalyzer.testHid()
                        If Not isAttached Then
                            setOnLine(False)
                            Log.logTitle("Unit removed")
                        End If
                        Exit Sub
                    End If
                Else
                    Log.logMsg(Log.MessageType.Error, "frmMain.WndProc unmanaged m.WParam: [" & m.WParam.ToInt32.ToString & "].")
                End If
            Catch ex As Exception
                Log.logMsg(Log.MessageType.Error, "frmMain.WndProc exception: [" & ex.Message & "].")
                DisplayException(Me.Name, ex)
                Throw
            End Try
        Else
            MyBase.WndProc(m)
        End If
    End Sub ' WndProc  

End Class
End Namespace
