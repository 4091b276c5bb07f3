Namespace SwrAnalyzer
Partial Public Class frmSetUp
    Inherits System.Windows.Forms.Form


    '
    '   Save parameters as user defined.
    '
    Private Sub saveParameters()
        '
        '   Save ComPort section.
        '
        reg.registryWrite("ComPort", "DelayTime", nudCmdDelay.Value)
        reg.registryWrite("ComPort", "ForceSelection", chbForceConnectio.Checked)                               'Option to force port selection.
        ' ForceSelection has already been written above. When the port box is blank or only
        ' spaces, these writes replace it with False and COM1. Keep this block after that write,
        ' or the blank case would leave forcing enabled.
        If Trim(tbForcedPort.Text) <> "" Then
            reg.registryWrite("ComPort", "ForcedPort", Trim(tbForcedPort.Text))
        Else   'Reset forced port to COM1.
            reg.registryWrite("ComPort", "ForcedPort", "COM1")
            reg.registryWrite("ComPort", "ForceSelection", False)
        End If
        ' This stores the selected driver entry exactly as it appears in the combo box.
        reg.registryWrite("ComPort", "ComDrive", cmbDriver.SelectedItem)            'Store the selected driver name.

        '
        '   Save SCAN section.
        '
        reg.registryWrite("DDS", "ExpertMode", ckbExpertMode.Checked)               'Expert Mode selected.
        reg.registryWrite("DDS", "Channel2", ckbChannel2.Checked)                   'Scan both channels.
        ' The minimum step time limits how fast scan commands are sent over the serial port.
        reg.registryWrite("DDS", "StepTimeMin", nudStepTimeMin.Value)               '  Minimum DDS step time, as serial port saturation risk.

        '
        '   Save SCALE section.
        '
        reg.registryWrite("Scale", "SWRScaleMax", nudSwrScaleDBMax.Value)           'RL Scale MaxMeter.
        reg.registryWrite("Scale", "SWRScaleOffset", nudSwrScaleDBOffset.Value)     'RL Scale offset.
        ' The global is updated before the registry write, so the running process sees the new
        ' scale even before the restart.
        fondoScalaVolt = nudScaleVoltMax.Value  'Set global variable.
        ' The scale is stored in thousandths as a whole number. For example, 2.5 is stored as
        ' 2500, and Int drops any finer part, so 2.5004 is also stored as 2500.
        reg.registryWrite("Scale", "VoltScaleMax", Int(fondoScalaVolt * 1000))      'V Scale Max.
        reg.registryWrite("Scale", "Region", nudBandRegion.Value)                   'Freq range limit.
        reg.registryWrite("Scale", "MarkBands", cbBandShow.Checked)                 'Display Bands.

        '
        '   Save RL parameters.
        '
        reg.registryWrite("ReturnLoss", "Advanced", ckbAdvancedCalib.Checked)       'Advanced Calibration option.
        reg.registryWrite("ReturnLoss", "CalibStep", nudCalibStep.Value)            'Advanced Calibration option.
        reg.registryWrite("ReturnLoss", "Impedance", nudBridgeImpedance.Value)      'Bridge impedance value.
        reg.registryWrite("ReturnLoss", "NoiseFilter", nudNoiseFilter.Value)        'Noise filter.

        '
        '   Save ADC section.
        '
        reg.registryWrite("ADC", "VRefPlus", nudVrefPlus.Value)
        Log.logMsg(Log.MessageType.Normal, "SET: Vref Plus [" & nudVrefPlus.Value.ToString & "] mV.")
        ' vRefPlus and calibStep are compared as the dialog's baseline, so they must hold the
        ' values that were in effect before editing. Any difference in either one counts as a
        ' change, including a fractional one.
        If Not (vRefPlus = nudVrefPlus.Value) Or Not (calibStep = nudCalibStep.Value) Then          'Check if VrefPlus or steps have changed.
            Log.logMsg(Log.MessageType.Warning, "SET: Vref or Steps has been changed, reset calibration flag.")
            reg.registryWrite("ReturnLoss", "Calibrate", False)
            calibrated = False
        End If

        '
        '   Save Display section.
        '
        reg.registryWrite("Scale", "ShowVolt0dB", ckb0dBlevel.Checked)  'Show reflexion 0 dB.
        reg.registryWrite("Scale", "ShowCursor", ckbCursorPosition.Checked)
        reg.registryWrite("Scale", "ShowName", ckbScaleName.Checked)    'Show scale name.
        reg.registryWrite("Scale", "ShowMarker", ckbShowMarker.Checked) 'Display scale marker.
        reg.registryWrite("Scale", "FullGrid", ckbGrid.Checked)         'Grid entire graph.
        '
        '   Save DDS section.
        '
        DDSMaxFreq = nudFrequencyMax.Value                              'Set global variables.
        DDSminFreq = nudFrequencyMin.Value
        maxCampioniFreq = nudStepNumber.Value
        reg.registryWrite("DDS", "FreqMax", nudFrequencyMax.Value)
        reg.registryWrite("DDS", "FreqMin", nudFrequencyMin.Value)
        ' The step count is the number of X-axis units across the FreqMin to FreqMax span, as
        ' described in the nudStepNumber tooltip.
        reg.registryWrite("DDS", "SampleNr", nudStepNumber.Value)
        reg.registryWrite("DDS", "PowerDown", cbPowerDown.Checked)      'If RF is disabled when not in scan cycles.
        reg.registryWrite("DDS", "Button1Text", tbSwrC1.Text)           'Range button 1 legend.
        reg.registryWrite("DDS", "Button1Min", nudSwrC1Min.Value)       'Range button 1 min frequency.
        reg.registryWrite("DDS", "Button1Max", nudSwrC1Max.Value)       'Range button 1 max frequency.
        reg.registryWrite("DDS", "Button2Text", tbSwrC2.Text)           'Range button 2 legend.
        reg.registryWrite("DDS", "Button2Min", nudSwrC2Min.Value)       'Range button 2 min frequency.
        reg.registryWrite("DDS", "Button2Max", nudSwrC2Max.Value)       'Range button 2 max frequency.
        reg.registryWrite("DDS", "Button3Text", tbSwrC3.Text)           'Range button 3 legend.
        reg.registryWrite("DDS", "Button3Min", nudSwrC3Min.Value)       'Range button 3 min frequency.
        reg.registryWrite("DDS", "Button3Max", nudSwrC3Max.Value)       'Range button 3 max frequency.
        reg.registryWrite("DDS", "ScanEdge", nudScanEdge.Value)         'Scan edge.

        '
        '   Save Main section.
        '
        reg.registryWrite("Main", "Debug", ckbDebug.Checked)                    'Debug mode.
        reg.registryWrite("Main", "EnableDebugLog", cbEnableLog.Checked)        'Enable debug log.
        reg.registryWrite("Main", "DebugLogPath", txtLogPath.Text)              'The path used to store log files.

        '
        '   Save Color section.
        '
        reg.registryWrite("Color", "SwrBackColor", btnColSWRbg.BackColor.ToArgb)                            'SWR Scale background.
        reg.registryWrite("Color", "SwrMarker", btnColSwrMarker.BackColor.ToArgb)                           'SWR Scale marker.
        reg.registryWrite("Color", "SwrBand", btnColSwrBands.BackColor.ToArgb)                              'SWR Scale bands.
        ' The cursor colour has a screen value only. No SwrCursorPrint key is written, and no
        ' print cursor button exists.
        reg.registryWrite("Color", "SwrCursor", btnColSwrCursor.BackColor.ToArgb)
        reg.registryWrite("Color", "Graph1", btnColSwrFigure.BackColor.ToArgb)                              'Main graph.
        reg.registryWrite("Color", "Graph2", btnColMulti1.BackColor.ToArgb)                                 'Multi-Mesaurement graph.
        reg.registryWrite("Color", "Graph3", btnColMulti2.BackColor.ToArgb)                                 'Multi-Mesaurement graph.
        reg.registryWrite("Color", "Graph4", btnColMulti3.BackColor.ToArgb)                                 'Multi-Mesaurement graph.
        reg.registryWrite("Color", "SwrV1", btnColSwrV1.BackColor.ToArgb)                                   'RL - SWR vertical bar.
        reg.registryWrite("Color", "SwrV2", btnColSwrV2.BackColor.ToArgb)                                   'RL - SWR vertical bar.
        reg.registryWrite("Color", "SwrVCenter", btnColSwrVCenter.BackColor.ToArgb)                         'RL - SWR vertical center bar.
        reg.registryWrite("Color", "SwrH1", btnColSwrH1.BackColor.ToArgb)                                   'RL - SWR horizontal bar.
        reg.registryWrite("Color", "SwrH2", btnColSwrH2.BackColor.ToArgb)                                   'RL - SWR horizontal bar.
        reg.registryWrite("Color", "SwrH3", btnColSwrH3.BackColor.ToArgb)                                   'RL - SWR horizontal bar.
        reg.registryWrite("Color", "SwrBackColorPrint", btnColSWRbgPrint.BackColor.ToArgb)                  'SWR Scale background.
        reg.registryWrite("Color", "SwrMarkerPrint", btnColSwrMarkerPrint.BackColor.ToArgb)                 'SWR Scale marker.
        reg.registryWrite("Color", "SwrBandPrint", btnColSwrBandsPrint.BackColor.ToArgb)                    'SWR Scale bands.
        reg.registryWrite("Color", "Graph1Print", btnColSwrFigurePrint.BackColor.ToArgb)                    'Main graph.
        reg.registryWrite("Color", "Graph2Print", btnColMulti1Print.BackColor.ToArgb)                       'Multi-Mesaurement graph.
        reg.registryWrite("Color", "Graph3Print", btnColMulti2Print.BackColor.ToArgb)                       'Multi-Mesaurement graph.
        reg.registryWrite("Color", "Graph4Print", btnColMulti3Print.BackColor.ToArgb)                       'Multi-Mesaurement graph.
        reg.registryWrite("Color", "SwrV1Print", btnColSwrV1Print.BackColor.ToArgb)                         'RL - SWR vertical bar.
        reg.registryWrite("Color", "SwrV2Print", btnColSwrV2Print.BackColor.ToArgb)                         'RL - SWR vertical bar.
        reg.registryWrite("Color", "SwrVCenterPrint", btnColSwrVCenterPrint.BackColor.ToArgb)               'RL - SWR vertical center bar.
        reg.registryWrite("Color", "SwrH1Print", btnColSwrH1Print.BackColor.ToArgb)                         'RL - SWR horizontal bar.
        reg.registryWrite("Color", "SwrH2Print", btnColSwrH2Print.BackColor.ToArgb)                         'RL - SWR horizontal bar.
        reg.registryWrite("Color", "SwrH3Print", btnColSwrH3Print.BackColor.ToArgb)                         'RL - SWR horizontal bar.

        '
        '   Calibration flag.
        '
        reg.registryWrite("ReturnLoss", "Calibrate", calibrated)
        ' The board reset is sent only when the saved flag is False and frmConnectAnalyzer.status
        ' is 2. In any other state the registry flag is still written, but nothing is sent to the
        ' board.
        If calibrated = False Then
            If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine Then frmConnectAnalyzer.sendCMD(":340000000000")  'Reset LF board calibration.
        End If

        '
        '   Save other parameters.
        '
        reg.registryWrite("Main", "CsvSeparator", tbCsvSeparator.Text)
        reg.registryWrite("PlaceHolder", "ShowPlaceHolder", cbPlaces.Checked)

        Log.logMsg(Log.MessageType.Normal, "SET: parameters saved.")
    End Sub

    '
    '   Set help in controls.
    '
    Private Sub initHelp()
        Dim help As New ToolTip()
        Dim msg As String
        ' ShowAlways lets these tips appear even when the setup form is not the active window.
        help.ShowAlways = True
        '
        '   SWR Scale.
        '
        help.SetToolTip(cbPowerDown, "Check to enable RF output only when:" & vbCrLf & " - Generator view is selected" & vbCrLf & " - a scan cycle is running.")
        msg = "RF Meter: leaving the label blank wont display the range button."
        help.SetToolTip(tbSwrC1, msg)
        help.SetToolTip(tbSwrC2, msg)
        help.SetToolTip(tbSwrC3, msg)
        msg = "RF Meter: Min frequency range"
        help.SetToolTip(nudSwrC1Min, msg)
        help.SetToolTip(nudSwrC2Min, msg)
        help.SetToolTip(nudSwrC3Min, msg)
        msg = "RF Meter: Max frequency range"
        help.SetToolTip(nudSwrC1Max, msg)
        help.SetToolTip(nudSwrC2Max, msg)
        help.SetToolTip(nudSwrC3Max, msg)
        '
        '   ADC.
        '
        msg = "Number of X Axis units. " & vbCrLf & "Example: Number of Steps = 600 (default)" & vbCrLf & "Start Frequency = 1MHz, Stop Frequency = 35 MHz" & vbCrLf & "the resolution of the X Axis is 50KHz."
        help.SetToolTip(nudStepNumber, msg)
        msg = "This is the voltage reference applied to the" & vbCrLf & "pin 5 of the pic (VRef+)."
        help.SetToolTip(nudVrefPlus, msg)
        '
        '   Com port.
        '
        help.SetToolTip(nudCmdDelay, "This is the time to wait after" & vbCr & "command has been sent.")
    End Sub

    '
    '   Save and exit.
    '
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' Parameters are written before restartApplication is called, so the restarted application
        ' reads the new values.
        saveParameters()
        Log.logTitle("Parameters saved. Exit SETUP.")
        restartApplication()        'Restart application saving current parameters.
    End Sub

    '
    '   Exit.
    '
    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        ' Closing here discards every edited control, colour and the calibration clear, because
        ' nothing reaches the registry without Save.
        Me.Close()      'Close dialog without saving parameters.
    End Sub

    '
    '   Update my port list.
    '
    Private Sub updateMyPortList()
        Dim Sport As String
        Dim allPorts As String
        portList.Clear()
        allPorts = ""
        lbPort.Items.Clear()
        portList.Clear()

        ' The list box shows the ports in the order readPortList returns them.
        portList = frmConnectAnalyzer.readPortList()    'Read available ports.
        For Each Sport In portList  'Display available ports.
            lbPort.Items.Add(Sport)
            ' Each port is followed by a space, so the logged list ends with a trailing space. For
            ' example, ports COM1 and COM3 give "COM1 COM3 ".
            allPorts = allPorts & Sport & " "
        Next
        Log.logMsg(Log.MessageType.Normal, "SET: Port list: " & allPorts)
    End Sub

    Private Sub btnPortList_Click(sender As System.Object, e As System.EventArgs)       'NOT USED.
        updateMyPortList()
    End Sub

    '
    '   Browse folder to select debug log file path.
    '
    Private Sub btnLogPath_Click(sender As System.Object, e As System.EventArgs) Handles btnLogPath.Click
        With FolderBrowserDialog1
            .RootFolder = Environment.SpecialFolder.Desktop                 'On startup, sets the root folder as desktop
            .SelectedPath = txtLogPath.Text                                 'Set the initial selected folder.
            .Description = "Select the log file directory"                  'Description
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then           'Show dialog
                ' On Cancel the text box keeps its old path. The chosen folder is stored only when
                ' Save runs.
                txtLogPath.Text = .SelectedPath                             'Set path with selected folder.
            End If
        End With
    End Sub

    '
    '   Set default parameters.
    '
    Private Sub btnDefault_Click(sender As System.Object, e As System.EventArgs) Handles btnDefault.Click
        Dim res As New MsgBoxResult
        res = MsgBox("Default values will be restored and application restarted." & vbCr & "Please confirm.", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "SWR Analyzer - SetUp")
        ' Only Cancel aborts, and closing the box also returns Cancel. OK deletes the registry
        ' values and restarts, with no way back.
        If res = MsgBoxResult.Cancel Then Exit Sub

        reg.registryDelete(Nothing, Nothing)                                            'Set default values refreshing old ones.
        Log.logMsg(Log.MessageType.Normal, "SET: registry deleted.")
        ' These frmMain values are set directly on the form. Start 1000000 and stop 35000000 match
        ' the 1 MHz to 35 MHz range quoted in the step-count tooltip.
        frmMain.Size = New System.Drawing.Size(550, 372)                                'Restore frmMain default values.
        frmMain.Location = New System.Drawing.Point(0, 0)
        frmMain.twsStart.value = 1000000
        frmMain.twsStop.value = 35000000
        Log.logMsg(Log.MessageType.Normal, "SET: restored frmMain values.")

        Log.logTitle("Exit SETUP and RESTART")
        restartApplication()        'Restart application.
    End Sub

    '
    '   Set SWR default colors.
    '
    Private Sub btnColSwrDefault_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrDefault.Click
        ' Every screen colour, including the cursor, is reset here. The print set below has no
        ' cursor entry.
        btnColSWRbg.BackColor = Color.Black
        btnColSwrFigure.BackColor = Color.Yellow
        btnColSwrMarker.BackColor = Color.Cyan
        btnColSwrBands.BackColor = Color.White
        btnColSwrCursor.BackColor = Color.Orange
        btnColSwrV1.BackColor = Color.Green
        btnColSwrV2.BackColor = Color.LightGreen
        btnColSwrVCenter.BackColor = Color.Red
        btnColSwrH1.BackColor = Color.Green
        btnColSwrH2.BackColor = Color.LightGreen
        btnColSwrH3.BackColor = Color.Coral
        btnColMulti1.BackColor = Color.Fuchsia
        ' This button's colour is written as Graph3, even though its legend marks it as reserved.
        btnColMulti2.BackColor = Color.White        'RL_bg color (reserved)
        btnColMulti3.BackColor = Color.Lime
    End Sub

    '
    '   Set SWR default print colors.
    '
    Private Sub btnColSwrDefaultPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrDefaultPrint.Click
        ' Print defaults reverse the screen background and bands: White background with Black
        ' bands on paper, Black background with White bands on screen.
        btnColSWRbgPrint.BackColor = Color.White
        btnColSwrFigurePrint.BackColor = Color.DarkBlue
        btnColSwrMarkerPrint.BackColor = Color.Cyan
        btnColSwrBandsPrint.BackColor = Color.Black
        btnColSwrV1Print.BackColor = Color.Green
        btnColSwrV2Print.BackColor = Color.LightGreen
        btnColSwrVCenterPrint.BackColor = Color.Red
        btnColSwrH1Print.BackColor = Color.Green
        btnColSwrH2Print.BackColor = Color.LightGreen
        btnColSwrH3Print.BackColor = Color.Coral
        btnColMulti1Print.BackColor = Color.Blue
        ' The print default for this reserved slot differs from its screen default, White.
        btnColMulti2Print.BackColor = Color.Red          'RL_bg color (reserved)
        btnColMulti3Print.BackColor = Color.Lime
    End Sub

    '
    '   Set visual colors.
    '
    Private Sub btnColSWRbg_Click(sender As System.Object, e As System.EventArgs) Handles btnColSWRbg.Click
        setColor(btnColSWRbg)
    End Sub

    Private Sub btnColSWRbgPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnColSWRbgPrint.Click
        setColor(btnColSWRbgPrint)
    End Sub

    '
    '   Set SWR color parameters.
    '
    Private Sub btnColSwrFigure_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrFigure.Click
        setColor(btnColSwrFigure)
    End Sub

    Private Sub btnColSwrFigurePrint_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrFigurePrint.Click
        setColor(btnColSwrFigurePrint)
    End Sub

    Private Sub btnColSwrMarker_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrMarker.Click
        setColor(btnColSwrMarker)
    End Sub

    Private Sub btnColSwrMarkerPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrMarkerPrint.Click
        setColor(btnColSwrMarkerPrint)
    End Sub

    Private Sub btnColSwrBands_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrBands.Click
        setColor(btnColSwrBands)
    End Sub

    Private Sub btnColSwrBandsPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrBandsPrint.Click
        setColor(btnColSwrBandsPrint)
    End Sub

    Private Sub btnColSwrCursor_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrCursor.Click
        setColor(btnColSwrCursor)
    End Sub

    Private Sub btnColSwrV1_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrV1.Click
        setColor(btnColSwrV1)
    End Sub

    Private Sub btnColSwrV1Print_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrV1Print.Click
        setColor(btnColSwrV1Print)
    End Sub

    Private Sub btnColSwrV2_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrV2.Click
        setColor(btnColSwrV2)
    End Sub

    Private Sub btnColSwrV2Print_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrV2Print.Click
        setColor(btnColSwrV2Print)
    End Sub

    Private Sub btnColSwrVCenter_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrVCenter.Click
        setColor(btnColSwrVCenter)
    End Sub

    Private Sub btnColSwrVCenterPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrVCenterPrint.Click
        setColor(btnColSwrVCenterPrint)
    End Sub

    Private Sub btnColSwrH1_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrH1.Click
        setColor(btnColSwrH1)
    End Sub

    Private Sub btnColSwrH1Print_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrH1Print.Click
        setColor(btnColSwrH1Print)
    End Sub

    Private Sub btnColSwrH2_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrH2.Click
        setColor(btnColSwrH2)
    End Sub

    Private Sub btnColSwrH2Print_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrH2Print.Click
        setColor(btnColSwrH2Print)
    End Sub

    Private Sub btnColSwrH3_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrH3.Click
        setColor(btnColSwrH3)
    End Sub

    Private Sub btnColSwrH3Print_Click(sender As System.Object, e As System.EventArgs) Handles btnColSwrH3Print.Click
        setColor(btnColSwrH3Print)
    End Sub

    Private Sub btnColMulti1_Click(sender As System.Object, e As System.EventArgs) Handles btnColMulti1.Click
        setColor(btnColMulti1)
    End Sub

    Private Sub btnColMulti1Print_Click(sender As System.Object, e As System.EventArgs) Handles btnColMulti1Print.Click
        setColor(btnColMulti1Print)
    End Sub

    Private Sub btnColMulti2_Click(sender As System.Object, e As System.EventArgs) Handles btnColMulti2.Click
        setColor(btnColMulti2)
    End Sub

    Private Sub btnColMulti2Print_Click(sender As System.Object, e As System.EventArgs) Handles btnColMulti2Print.Click
        setColor(btnColMulti2Print)
    End Sub

    Private Sub btnColMulti3_Click(sender As System.Object, e As System.EventArgs) Handles btnColMulti3.Click
        setColor(btnColMulti3)
    End Sub

    Private Sub btnColMulti3Print_Click(sender As System.Object, e As System.EventArgs) Handles btnColMulti3Print.Click
        setColor(btnColMulti3Print)
    End Sub

    Private Sub setColor(ByVal btn As Button)
        ' The dialog opens on the button's current colour. On Cancel the colour is left as it was.
        ' A chosen colour lives only in the button's BackColor until saveParameters stores it.
        dlgColor.Color = btn.BackColor      'Set the color selection dialog with the current color.
        If dlgColor.ShowDialog() = Windows.Forms.DialogResult.OK Then btn.BackColor = dlgColor.Color    'Set the selected color.
    End Sub

    '
    '   Wave SWR.
    '
    Private Sub btnElapsedTime_Click(sender As System.Object, e As System.EventArgs) Handles btnElapsedTime.Click
        frmMain.runTestCycle(True)      'Display testing time.
    End Sub

    '
    '   Clear calibration flag.
    '
    Private Sub btnClearCalib_Click(sender As System.Object, e As System.EventArgs) Handles btnClearCalib.Click
        Dim res As New MsgBoxResult
        res = MsgBox("Current calibration parameters will be cleared. " & vbCr & "Please confirm.", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "SWR Analyzer Calibration")
        ' With YesNo, the box returns only Yes or No, so anything but No goes on to clear.
        If res = MsgBoxResult.No Then Exit Sub
        btnClearCalib.BackColor = Color.Red
        btnClearCalib.Text = "Calibration CLEARED"
        ' This only changes the in-memory flag and the button's look. The registry and the board
        ' are touched only when Save runs saveParameters, so Exit discards the clear.
        calibrated = False          'Set calibration flag.
        Log.logTitle("Calibration flag cleared.")
    End Sub

    '
    '   Default scale parameters.
    '
    Private Sub btnScaleDefault_Click(sender As System.Object, e As System.EventArgs) Handles btnScaleDefault.Click
        ' NumericUpDown throws ArgumentOutOfRangeException when Value is outside Minimum to
        ' Maximum. The designer ranges must therefore include -1, 30 and 2 for these defaults to
        ' apply.
        nudSwrScaleDBOffset.Value = -1                'Set default scale offset value.
        nudSwrScaleDBMax.Value = 30                   'Set default scale increment value.
        ' These defaults change the controls only. They are stored when Save runs.
        cbBandShow.Checked = True                     '  Display Bands
        nudBandRegion.Value = 2                       '  Freq range limit.
        ckbShowMarker.Checked = True
        ckbCursorPosition.Checked = True
        ckbGrid.Checked = False
    End Sub

    Private Sub btnTestScanTime_Click(sender As System.Object, e As System.EventArgs)   'Same thing as Scan time in SWR Scale section.
        Log.logTitle("SETUP evaluate scan time")
        lblEvaluate.Visible = True
        ' The tab control and the Exit and Save buttons stay disabled for the whole runTestCycle
        ' call, so settings cannot be changed or saved while the test scan runs.
        tcSetUp.Enabled = False
        btnExit.Enabled = False
        btnSave.Enabled = False
        ' The scan-speed checkbox decides the argument here, whereas the elapsed-time button
        ' always passes True.
        frmMain.runTestCycle(cbScanSpeed.Checked)
        lblEvaluate.Visible = False
        btnExit.Enabled = True
        btnSave.Enabled = True
        tcSetUp.Enabled = True
    End Sub

End Class
End Namespace
