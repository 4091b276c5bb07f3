' Drives the analyzer through a return-loss bridge calibration and stores the results. The user
' picks open or short circuit with a toggle button, then a read sweeps the generator from
' DDSminFreq to DDSMaxFreq and fills the matching point array through read0dB and readSample. Save
' requires both arrays to be filled first; it converts them to dB, writes the lists to the
' registry, sends an overall adjustment and a ten-entry table to the unit, then restarts the
' application. Loading the form sends ":02", and closing it sends ":01" and restarts continuous
' reception. Every exchange goes through frmConnectAnalyzer and needs the unit to be on line.
Namespace SwrAnalyzer
Public Class frmCalibrate
    ''' <summary>
    ''' Set to 0 by the open button and 1 by the short button, even when the click turns the toggle
    ''' off, so a read fills the array of the last button clicked.
    ''' </summary>
    Dim openSet As Integer
    Dim tempView As Integer
    ''' <summary>
    ''' Starts with one element at (0,0), so IsEmpty stays true until read0dB replaces the whole
    ''' array through its ByRef parameter.
    ''' </summary>
    Dim openCalibPointsSample(0) As PointF
    Dim closeCalibPointsSample(0) As PointF
    Dim flagInit As Boolean = False
    Dim impedance As Single


    Private Sub frmCalibrate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine Then
            ' Sent only when on line, so closing while off line skips the command and the restart
            ' of continuous reception.
            frmConnectAnalyzer.sendCMD(":01" & Chr(13))
            frmConnectAnalyzer.startContinuosRxData(100)
        End If
        Log.logTitle("Exit CALIBRATE mode")
        ' The form disposes itself as it closes, so each calibration session works on a fresh
        ' instance and new empty arrays.
        Me.Dispose()
    End Sub

    Private Sub frmCalibrate_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Log.logTitle("CALIBRATE mode")
        lblRLBridge.Text = "Check/Uncheck the button AUTO" & Chr(13) & "to calibrate the RL Bridge" & Chr(13) & _
                           "from " & (DDSminFreq / 1000000).ToString & " to " & (DDSMaxFreq / 1000000).ToString & " MHz"
        setFlatStyle()

        btnSetOpenRL.Enabled = True
        btnSetShortRL.Enabled = True

        flagInit = True

        tcCalibrate.SelectedIndex = 0
        ' Moves the main window's sweep tabs to index 2, the same index the "Generator" tab
        ' selects below.
        frmMain.tcSweep.SelectedIndex = 2
        If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine Then
            frmConnectAnalyzer.sendCMD(":02" & Chr(13))
        End If
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        If pleaseConnect() = False Then
            Exit Sub
        End If

        ' A False result means one of the two reads is still missing; the restart still follows,
        ' so nothing read in this session survives.
        If Not saveSlopeOffset() Then
            Log.logMsg(Log.MessageType.Warning, "CAL: calibration values not saved.")
        Else
            Log.logMsg(Log.MessageType.Normal, "CAL: calibration values UPDATED.")
        End If
        Log.logTitle("Exit CALIBRATE and RESTART")
        restartApplication()
    End Sub

    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Puts both toggles back to their unpressed state and hides the prompt panel, undoing either
    ''' button's pressed state.
    ''' </summary>
    Private Sub setFlatStyle()
        btnSetOpenRL.FlatStyle = FlatStyle.System
        btnSetShortRL.FlatStyle = FlatStyle.System
        pnlCalibrate.Visible = False
        lblRL.Visible = False
        btnSetShortRL.Enabled = True
        btnSetOpenRL.Enabled = True

    End Sub


#Region "RL BRIDGE"
    Private Sub btnSetOpen_Click(sender As System.Object, e As System.EventArgs) Handles btnSetOpenRL.Click
        ' FlatStyle.Flat marks the pressed state, so a second click cancels the selection and
        ' re-enables the short button.
        If btnSetOpenRL.FlatStyle = FlatStyle.Flat Then
            Call setFlatStyle()
        Else
            btnSetOpenRL.FlatStyle = FlatStyle.Flat
            lblRLfrequency.Text = ""
            pnlCalibrate.Visible = True
            lblRL.Visible = True
            lblRL.Text = "OPEN CIRCUIT"
            pbRLOpen.Visible = True
            pbRLShort.Visible = False
            pbRLOhm.Visible = False
            btnSetShortRL.Enabled = False
        End If
        openSet = 0
    End Sub

    Private Sub btnShort_Click(sender As System.Object, e As System.EventArgs) Handles btnSetShortRL.Click
        If btnSetShortRL.FlatStyle = FlatStyle.Flat Then
            Call setFlatStyle()
        Else
            btnSetShortRL.FlatStyle = FlatStyle.Flat
            lblRLfrequency.Text = ""
            pnlCalibrate.Visible = True
            lblRL.Visible = True
            lblRL.Text = "SHORT CIRCUIT"
            pbRLOpen.Visible = False
            pbRLOhm.Visible = False
            pbRLShort.Visible = True
            btnSetOpenRL.Enabled = False
        End If
        openSet = 1
    End Sub
#End Region

#Region "READ Return Loss"
    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnReadRL.Click
        If pleaseConnect() = False Then
            Exit Sub
        End If


        ' read0dB blocks the UI thread with Sleep calls for the whole sweep, so these buttons stay
        ' off until it returns.
        btnExit.Enabled = False
        btnSave.Enabled = False
        btnReadRL.Enabled = False

        Log.logTitle("Evaluating V0dB")
        Select Case openSet
            Case 0
                read0dB(openCalibPointsSample)
                Try
                    lblOpen.BackColor = Color.LightGreen
                    Log.logMsg(Log.MessageType.Normal, "0dB open circuit computed.")
                Catch ex As Exception
                    MsgBox("The computed 0dB open circuit value is invalid.", MsgBoxStyle.Information, "SwrAnalyzer - Calibrate")
                    Log.logMsg(Log.MessageType.Normal, "0dB open invalid value.")
                End Try
                ' Clears only the pressed look; the panel and the other button are reset below,
                ' whatever branch ran.
                btnSetOpenRL.FlatStyle = FlatStyle.System
            Case 1
                read0dB(closeCalibPointsSample)
                Try
                    lblShort.BackColor = Color.LightGreen
                    Log.logMsg(Log.MessageType.Normal, "0dB short circuit computed.")
                Catch ex As Exception
                    MsgBox("The computed 0dB short circuit value is invalid.", MsgBoxStyle.Information, "SwrAnalyzer - Calibrate")
                    Log.logMsg(Log.MessageType.Normal, "0dB short invalid value.")
                End Try
                btnSetShortRL.FlatStyle = FlatStyle.System
        End Select

        btnReadRL.Enabled = True
        btnSetOpenRL.Enabled = True
        btnSetShortRL.Enabled = True

        pnlCalibrate.Visible = False
        lblRL.Visible = False
        btnExit.Enabled = True
        btnSave.Enabled = True
    End Sub


#End Region

    Private Sub btnDDSPlus_Click(sender As System.Object, e As System.EventArgs) Handles btnDDSPlus.Click
        If pleaseConnect() = False Then
            Exit Sub
        End If
        ' The unit receives the signed step of 100 in the same nine-character field as other
        ' commands, with the minus taking one digit place in the minus version.
        frmConnectAnalyzer.sendCMD(":33000000100" & Chr(13))
    End Sub

    Private Sub btnDDSMinus_Click(sender As System.Object, e As System.EventArgs) Handles btnDDSMinus.Click
        If pleaseConnect() = False Then
            Exit Sub
        End If
        frmConnectAnalyzer.sendCMD(":33-00000100" & Chr(13))
    End Sub

    Private Sub tcCalibrate_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles tcCalibrate.SelectedIndexChanged
        ' Chooses the main window's sweep tab from the selected tab's Tag text; any other Tag
        ' leaves it unchanged.
        Select Case tcCalibrate.SelectedTab.Tag
            Case "RL Bridge"
                frmMain.tcSweep.SelectedIndex = 0
            Case "Generator"
                frmMain.tcSweep.SelectedIndex = 2
        End Select
    End Sub

    ''' <summary>
    ''' Sweeps from DDSminFreq in steps of CalibStep kHz, reading one averaged sample per step, and
    ''' puts the mean of all steps in the extra last slot (X = 70000000). The step count spans
    ''' DDSminFreq to DDSMaxFreq: with a 1000 kHz step from 1 to 60 MHz, 60 points are read and
    ''' the array holds 61.
    ''' </summary>
    Private Function read0dB(ByRef calibPointsSample() As PointF) As Single
        Dim i As Integer
        Dim sampleValueSum As Integer
        Dim sampleValue As Integer
        ' The registry value is in kHz, so the default of 1000 gives a step of 1,000,000 Hz.
        Dim samplefreq As Single = reg.registryRead("ReturnLoss", "CalibStep", 1000) * 1000
        Dim tempfreq As Single
        Dim cycleiteration As Integer

        tempfreq = DDSminFreq
        ' CInt rounds the span over the step; for 1 to 30 MHz with a 500 kHz step, 29,000,000 /
        ' 500,000 = 58, so 59 points are read.
        cycleiteration = CInt((DDSMaxFreq - DDSminFreq) / samplefreq)
        ' Index cycleiteration + 1 is the extra slot for the mean, so the array always has one
        ' element more than the points read.
        ReDim calibPointsSample(cycleiteration + 1)

        ' The noise filter stays at 150 for the sweep and is set back from the registry at the
        ' end.
        frmConnectAnalyzer.sendCMD(":32" & Format(150, "000000000") & Chr(13))
        Log.logMsg(Log.MessageType.Normal, "Set Noise Filter to [" & (150).ToString & "].")

        lblRLfrequency.Text = "*** W A I T ***"
        Me.Refresh()
        frmConnectAnalyzer.sendCMD(":11" & Format(tempfreq, "000000000") & Chr(13))
        System.Threading.Thread.Sleep(100)
        ' Two reads at the starting frequency run before the loop and their replies are not used.
        frmConnectAnalyzer.sendAndReceiveBuffer(":23" & Chr(13), 11)
        System.Threading.Thread.Sleep(100)
        frmConnectAnalyzer.sendAndReceiveBuffer(":23" & Chr(13), 11)

        For i = 0 To cycleiteration Step 1

            calibPointsSample(i).X = tempfreq
            frmConnectAnalyzer.sendCMD(":11" & Format(tempfreq, "000000000") & Chr(13))
            sampleValue = 0
            Dim j As Integer

            For j = 1 To 3
                System.Threading.Thread.Sleep(100)
                ' A failed readSample adds 0, which lowers this step's average rather than
                ' stopping the sweep.
                sampleValue = sampleValue + readSample()
            Next

            ' Integer assignment rounds the quotient: 1000 + 1001 + 1001 = 3002, and 3002 / 3 =
            ' 1000.67 is stored as 1001.
            sampleValue = sampleValue / 3

            calibPointsSample(i).Y = sampleValue
            sampleValueSum = sampleValueSum + sampleValue
            lblRLfrequency.Text = "Evaluating V(dB0) at " & Format(calibPointsSample(i).X, "###,###,##0") & " MHz"
            Me.Refresh()

            tempfreq = tempfreq + samplefreq
        Next
        ' Also rounded to an integer: 60 points summing to 60300 give 1005.
        sampleValueSum = (sampleValueSum / (cycleiteration + 1))

        calibPointsSample(cycleiteration + 1).X = 70000000
        calibPointsSample(cycleiteration + 1).Y = sampleValueSum
        Me.Refresh()
        ' Puts the generator back on the main window's frequency once the sweep is done.
        frmConnectAnalyzer.sendCMD(":11" & Format(frmMain.twsGenerator.value, "000000000") & Chr(13))
        i = reg.registryRead("ReturnLoss", "NoiseFilter", 100)
        frmConnectAnalyzer.sendCMD(":32" & Format(i, "000000000") & Chr(13))
        Log.logMsg(Log.MessageType.Normal, "Restore Noise Filter to [" & i.ToString & "].")
    End Function

    Private Function readSample() As Integer
        Dim sample(10) As Byte
        Dim sampleValue As Integer
        Dim strError As String

        strError = "0"
        Dim count As Integer = 1
        Do While count <= 3
            sample = frmConnectAnalyzer.sendAndReceiveBuffer(":23" & Chr(13), 11)
            ' The sample is little-endian in bytes 6 and 7: 16 and 2 give 16 + 2 * 256 = 528.
            sampleValue = sample(6) + sample(7) * 256 'get samples

            ' A reply is accepted only if byte 0 is 58, the value is nonzero and it does not
            ' exceed maxCampioniVolt; otherwise the error code is logged and it retries.
            If sample(0) <> 58 Then
                strError = "1"

            ElseIf sampleValue = 0 Then
                strError = "2"

            ElseIf sampleValue > maxCampioniVolt Then
                strError = "3"
            Else
                strError = "0"
                Return sampleValue
            End If
            Log.logMsg(Log.MessageType.Warning, "CAL: readSample error #" & strError & " [" & Bytes_To_String2(sample) & "] retry [" & count.ToString & "].")

            Threading.Thread.Sleep(100)
            count = count + 1
        Loop

        ' Reached only after three rejected replies, roughly 300 ms of retries.
        Return 0
    End Function

    Private Function saveSlopeOffset() As Boolean

        Dim i As Integer
        Dim ii As Short
        Dim offset As String = Nothing
        Dim frequencies As String = Nothing
        Dim ampiez As Integer
        Dim ampiezA As Double
        Dim ampiezV As Double
        ampiezA = 0
        ampiezV = 0
        Dim sampleValuesDb As Single

        ' Both arrays must have been filled by a read; the first point of a filled array carries
        ' the starting frequency, so it is no longer empty.
        If closeCalibPointsSample(0).IsEmpty Or openCalibPointsSample(0).IsEmpty Then
            Return False
        End If

        initGlobal()
        ' The upper bound comes from the short array and the open array is indexed with it, so
        ' both reads are expected to produce the same number of points.
        ampiez = closeCalibPointsSample.GetLength(0) - 1
        ii = 0

        For i = 0 To ampiez
            frequencies = frequencies & closeCalibPointsSample(i).X.ToString & " "
            ampiezV = sampleToDb(CInt(closeCalibPointsSample(i).Y), 0.025, 2)
            ampiezA = sampleToDb(CInt(openCalibPointsSample(i).Y), 0.025, 2)
            sampleValuesDb = Math.Round(ampiezA, 2)
            offset = offset & sampleValuesDb.ToString & " "
        Next
        ' After the loop this holds the last point, which is the mean slot written by read0dB.
        reg.registryWrite("ReturnLoss", "0dBAvgDb", sampleValuesDb)
        Log.logMsg(Log.MessageType.Normal, "CAL: RL Bridge 0dBAvgDb [" & Format(sampleValuesDb, "#0.00") & "].")
        ' Sent in tenths of a dB: -0.37 becomes -4, sent as ":34-00000004" followed by "1"; zero
        ' takes the minus branch, and the minus replaces one leading digit to keep nine
        ' characters.
        sampleValuesDb = Math.Round(sampleValuesDb * 10, 0)
        If sampleValuesDb > 0 Then
            frmConnectAnalyzer.sendCMD(":34" & Format(sampleValuesDb, "000000000") & "1" & Chr(13))
        Else
            frmConnectAnalyzer.sendCMD(":34-" & Format(System.Math.Abs(sampleValuesDb), "00000000") & "1" & Chr(13))
        End If
        Log.logMsg(Log.MessageType.Normal, "CAL: sent to SWRA dB0_adj [" & sampleValuesDb.ToString & "].")

        Call upadteDbTable()

        ' The mean slot at index ampiez is converted to volts for both arrays and stored with six
        ' decimals.
        sampleValuesDb = Math.Round(sampleToVolt(CInt(openCalibPointsSample(ampiez).Y)), 6)
        reg.registryWrite("ReturnLoss", "OpenAvgV", sampleValuesDb)
        sampleValuesDb = Math.Round(sampleToVolt(CInt(closeCalibPointsSample(ampiez).Y)), 6)
        reg.registryWrite("ReturnLoss", "CloseAvgV", sampleValuesDb)

        ' Both lists are built with a trailing space, so trimming leaves single-space-separated
        ' values for the registry.
        frequencies = frequencies.TrimStart
        frequencies = frequencies.TrimEnd
        reg.registryWrite("ReturnLoss", "Freq", frequencies)
        offset = offset.TrimStart
        offset = offset.TrimEnd
        reg.registryWrite("ReturnLoss", "0dBOffset", offset)

        reg.registryWrite("ReturnLoss", "Calibrate", True)
        Log.logMsg(Log.MessageType.Normal, "CAL: RL Bridge calibration values UPDATED.")
        Return True
    End Function

    Private Sub upadteDbTable()
        Dim step0_3 As Short
        Dim index As Short
        Dim ampiezS As String
        Dim frequency As String
        Dim ampiez As Single

        ' With 61 points the step is 6, so the loop sends points 0, 6, ..., 54 as table entries 0
        ' through 9.
        step0_3 = Math.Truncate(openCalibPointsSample.GetLength(0) / 10)
        index = 0
        ' Fewer than ten points give step 0, which sends point 0 alone.
        For j As Integer = 0 To step0_3 * 9 Step Math.Max(step0_3, 1)
            Try
                ampiez = Math.Round(sampleToDb(CInt(openCalibPointsSample(j).Y), 0.025, 2), 2)
                If ampiez > 0 Then
                    ' Sent in hundredths of a dB: -0.37 becomes "-00000037" and 1.25 becomes
                    ' "000000125".
                    ampiezS = Format(ampiez * 100, "000000000")
                Else
                    ampiezS = "-" & Format(System.Math.Abs(ampiez * 100), "00000000")
                End If
                ' Frequency goes in units of 100 kHz: 7,000,000 Hz becomes "000000070".
                frequency = Format(closeCalibPointsSample(j).X / 100000, "000000000")
                frmConnectAnalyzer.sendCMD(":35" & index.ToString & frequency & _
                                           ampiezS & Chr(13))
                Log.logMsg(Log.MessageType.Normal, "CAL: sent to SWRA dB0_table [" & frequency & " " & ampiezS & "].")

                ' Advances only after a successful send, so a failed point does not use up an
                ' entry number.
                index = index + 1
                System.Threading.Thread.Sleep(100)
            Catch
                Log.logMsg(Log.MessageType.Error, "CAL: frmCalibrate.upadteDbTable index:[" & j.ToString & "].")
                Log.logMsg(Log.MessageType.Error, "CAL: frmCalibrate.upadteDbTable openCalibPointsSample:[" & openCalibPointsSample.GetLength(0).ToString & "].")
            End Try
        Next
        Log.logMsg(Log.MessageType.Normal, "CAL: SWRA dB0_table UPDATED.")
    End Sub

    Private Function pleaseConnect() As Boolean
        If frmConnectAnalyzer.status <> CommonFunctions.onLineStatus.onLine Then
            MsgBox("SWR Analyzer Unit is not connected.", vbOKOnly + vbExclamation, "SWR Analyzer - Calibrate")
            Return False
        End If
        Return True
    End Function

End Class
End Namespace
