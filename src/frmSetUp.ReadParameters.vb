' Loads the setup form's controls from stored registry settings when the form opens. On closing,
' it resumes continuous reception if the analyzer is online and the main view is the CW generator.
' The load handler logs entry, fills the controls through readParameters, then sets up help and
' hides the debug tab unless the stored debug flag is set. readParameters also copies some values
' into shared state (calibStep, vRefPlus, the DDS frequency limits, calibrated). It writes the
' frequency limits back to the registry when they fall outside the allowed ranges.
Namespace SwrAnalyzer
Partial Public Class frmSetUp
    Inherits System.Windows.Forms.Form

    Private Sub frmSetUp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Log.logTitle("SETUP mode")
        readParameters()
        initHelp()
        ' The cable group box is hidden on every load, whatever the stored settings say.
        gbCable.Visible = False
        ' This check must come after readParameters, because that is where ckbDebug gets its
        ' stored Main/Debug value. Removing the page takes it out of this form instance's tab
        ' control.
        If ckbDebug.Checked = False Then
            tcSetUp.Controls.Remove(tbpDebug)
        End If
    End Sub

    Private Sub frmSetUp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Reception restarts only when both conditions hold; in any other case closing just logs
        ' the exit.
        If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine Then
            If frmMain.activeView = CommonFunctions.viewMode.GenCw Then
                frmConnectAnalyzer.startContinuosRxData(100)
            End If
        End If
        Log.logTitle("Exit SETUP mode")
    End Sub

    Private Sub readParameters()
        ' Each reg.registryRead call takes a section, a key and a fallback value, and its result
        ' goes straight into a control.
        ckb0dBlevel.Checked = reg.registryRead("Scale", "ShowVolt0dB", False)
        ckbCursorPosition.Checked = reg.registryRead("Scale", "ShowCursor", True)
        ckbScaleName.Checked = reg.registryRead("Scale", "ShowName", False)
        ckbShowMarker.Checked = reg.registryRead("Scale", "ShowMarker", False)
        ckbGrid.Checked = reg.registryRead("Scale", "FullGrid", False)
        ' Assigning a NumericUpDown Value outside its Minimum..Maximum throws
        ' ArgumentOutOfRangeException, and only the frequency and VRef reads below are guarded
        ' against that.
        nudSwrScaleDBMax.Value = CInt(reg.registryRead("Scale", "SWRScaleMax", 30))
        nudSwrScaleDBOffset.Value = CInt(reg.registryRead("Scale", "SWRScaleOffset", 1))
        ' The voltage scale maximum comes from the shared fondoScalaVolt variable, not from the
        ' registry.
        nudScaleVoltMax.Value = fondoScalaVolt
        ckbAdvancedCalib.Checked = reg.registryRead("ReturnLoss", "Advanced", True)
        ' The advanced calibration flag is still loaded but hidden, so the user cannot change it
        ' here.
        ckbAdvancedCalib.Visible = False
        nudCalibStep.Value = reg.registryRead("ReturnLoss", "CalibStep", 1000)
        ' calibStep is set from the control so the shared value matches the stored setting even if
        ' the user never edits the field.
        calibStep = Convert.ToSingle(nudCalibStep.Value)
        nudBridgeImpedance.Value = reg.registryRead("ReturnLoss", "Impedance", 50)

        nudBandRegion.Value = CInt(reg.registryRead("Scale", "Region", 1))
        cbBandShow.Checked = reg.registryRead("Scale", "MarkBands", True)

        ' The bounds are set before Value so the assignment is checked against them. For example,
        ' a stored DDSMaxFreq of 150,000,000 throws, and the catch resets it to 35,000,000 in both
        ' the shared variable and the registry.
        nudFrequencyMax.Minimum = 1000000
        nudFrequencyMax.Maximum = 100000000
        Try
            nudFrequencyMax.Value = DDSMaxFreq
        Catch ex As Exception
            DDSMaxFreq = 35000000
            reg.registryWrite("DDS", "FreqMax", 35000000)
            nudFrequencyMax.Value = DDSMaxFreq
        End Try

        ' The minimum frequency works the same way, with a range of 100,000 to 35,000,000 and a
        ' fallback of 1,000,000.
        nudFrequencyMin.Minimum = 100000
        nudFrequencyMin.Maximum = 35000000
        Try
            nudFrequencyMin.Value = DDSminFreq
        Catch ex As Exception
            DDSminFreq = 1000000
            reg.registryWrite("DDS", "FreqMin", 1000000)
            nudFrequencyMin.Value = DDSminFreq
        End Try

        ' An out-of-range VRef falls back to 2500 in the control only; the registry value is left
        ' as it is.
        Try
            nudVrefPlus.Value = reg.registryRead("ADC", "VRefPlus", 2500)
        Catch ex As Exception
            nudVrefPlus.Value = 2500
        End Try
        ' vRefPlus is read after the Try block, so the 2500 fallback also reaches the shared
        ' variable.
        vRefPlus = Convert.ToSingle(nudVrefPlus.Value)
        nudNoiseFilter.Value = reg.registryRead("ReturnLoss", "NoiseFilter", 100)

        nudStepNumber.Value = reg.registryRead("DDS", "SampleNr", MAXCAMPIONI_DEFAULT)
        cbPowerDown.Checked = reg.registryRead("DDS", "PowerDown", True)

        ' There are three preset buttons, and each has a label, a minimum frequency and a maximum
        ' frequency, stored under the DDS section.
        tbSwrC1.Text = reg.registryRead("DDS", "Button1Text", "1")
        nudSwrC1Min.Value = reg.registryRead("DDS", "Button1Min", 1000000)
        nudSwrC1Max.Value = reg.registryRead("DDS", "Button1Max", 35000000)
        tbSwrC2.Text = reg.registryRead("DDS", "Button2Text", "2")
        nudSwrC2Min.Value = reg.registryRead("DDS", "Button2Min", 1000000)
        nudSwrC2Max.Value = reg.registryRead("DDS", "Button2Max", 35000000)
        tbSwrC3.Text = reg.registryRead("DDS", "Button3Text", "3")
        nudSwrC3Min.Value = reg.registryRead("DDS", "Button3Min", 1000000)
        nudSwrC3Max.Value = reg.registryRead("DDS", "Button3Max", 35000000)
        nudScanEdge.Value = reg.registryRead("DDS", "ScanEdge", 250)

        cmbDriver.SelectedItem = reg.registryRead("ComPort", "ComDrive", "HID")
        tbForcedPort.Text = reg.registryRead("ComPort", "ForcedPort", "COM1")
        nudCmdDelay.Value = reg.registryRead("ComPort", "DelayTime", 25)
        chbForceConnectio.Checked = reg.registryRead("ComPort", "ForceSelection", False)
        ' The port list is refreshed only after the driver, forced-port and delay settings have
        ' been loaded into their controls.
        updateMyPortList()

        ckbExpertMode.Checked = reg.registryRead("DDS", "ExpertMode", False)
        ckbChannel2.Checked = reg.registryRead("DDS", "Channel2", False)
        nudStepTimeMin.Value = reg.registryRead("DDS", "StepTimeMin", 10)

        ckbDebug.Checked = reg.registryRead("Main", "Debug", False)
        cbEnableLog.Checked = reg.registryRead("Main", "EnableDebugLog", False)
        ' When no log path is stored, the data directory from CommonFunctions.getdataDir is used.
        txtLogPath.Text = reg.registryRead("Main", "DebugLogPath", CommonFunctions.getdataDir)

        ' Colours are stored as ARGB integers (ToArgb) and rebuilt with Color.FromArgb. The
        ' buttons' BackColor holds the chosen colour.
        btnColSWRbg.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrBackColor", Color.Black.ToArgb))
        btnColSwrFigure.BackColor = Color.FromArgb(reg.registryRead("Color", "Graph1", Color.Yellow.ToArgb))
        btnColSwrMarker.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrMarker", Color.Cyan.ToArgb))
        btnColSwrBands.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrBand", Color.White.ToArgb))
        btnColSwrCursor.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrCursor", Color.Orange.ToArgb))
        btnColSwrV1.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrV1", Color.Green.ToArgb))
        btnColSwrV2.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrV2", Color.LightGreen.ToArgb))
        btnColSwrVCenter.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrVCenter", Color.Red.ToArgb))
        btnColSwrH1.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrH1", Color.Green.ToArgb))
        btnColSwrH2.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrH2", Color.LightGreen.ToArgb))
        btnColSwrH3.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrH3", Color.Coral.ToArgb))
        btnColMulti1.BackColor = Color.FromArgb(reg.registryRead("Color", "Graph2", Color.Fuchsia.ToArgb))
        btnColMulti2.BackColor = Color.FromArgb(reg.registryRead("Color", "Graph3", Color.White.ToArgb))
        btnColMulti3.BackColor = Color.FromArgb(reg.registryRead("Color", "Graph4", Color.Lime.ToArgb))

        ' A separate print palette is kept, for example a white background with a dark blue trace
        ' in place of black and yellow on screen.
        btnColSWRbgPrint.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrBackColorPrint", Color.White.ToArgb))
        btnColSwrFigurePrint.BackColor = Color.FromArgb(reg.registryRead("Color", "Graph1Print", Color.DarkBlue.ToArgb))
        btnColSwrMarkerPrint.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrMarkerPrint", Color.Cyan.ToArgb))
        btnColSwrBandsPrint.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrBandPrint", Color.Black.ToArgb))
        btnColSwrV1Print.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrV1Print", Color.Green.ToArgb))
        btnColSwrV2Print.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrV2Print", Color.LightGreen.ToArgb))
        btnColSwrVCenterPrint.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrVCenterPrint", Color.Red.ToArgb))
        btnColSwrH1Print.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrH1Print", Color.Green.ToArgb))
        btnColSwrH2Print.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrH2Print", Color.LightGreen.ToArgb))
        btnColSwrH3Print.BackColor = Color.FromArgb(reg.registryRead("Color", "SwrH3Print", Color.Coral.ToArgb))
        btnColMulti1Print.BackColor = Color.FromArgb(reg.registryRead("Color", "Graph2Print", Color.Blue.ToArgb))
        btnColMulti2Print.BackColor = Color.FromArgb(reg.registryRead("Color", "Graph3Print", Color.Red.ToArgb))
        btnColMulti3Print.BackColor = Color.FromArgb(reg.registryRead("Color", "Graph4Print", Color.Lime.ToArgb))

        ' The shared calibrated flag is read from the registry, while the clear button's text and
        ' colour are reset on every load.
        calibrated = reg.registryRead("ReturnLoss", "Calibrate", False)
        btnClearCalib.Text = "Clear Calibration"
        btnClearCalib.BackColor = Color.Transparent

        cbPlaces.Checked = reg.registryRead("PlaceHolder", "ShowPlaceHolder", False)
        ' The CSV separator defaults to a semicolon.
        tbCsvSeparator.Text = reg.registryRead("Main", "CsvSeparator", ";")
    End Sub

End Class
End Namespace
