' Handles the main form's band presets, scan-slot selection, view tabs and menu commands, plus
' helpers for a single-instance check, the step-frequency command, scale conversion and a settings
' reset. popUpHelp and initializeBandButton fill the shared bandButton table with start/stop
' frequencies in Hz, and each band click handler copies one row into twsStart and twsStop. A tab
' change sets activePanel, runs the matching view setup (which sets myFlagView and scanNumber),
' and then, for the graph views, calls refreshActivePanel, which reads dataTable(scanNumber). The
' Flat style of a toolbar button marks its companion window as shown, and several handlers hide
' that window and reset the style together.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO

Namespace SwrAnalyzer
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Initialize board"

#End Region

#Region "SWR bands"
    ''' <summary>
    ''' Must run before any band button is clicked, because the click handlers only read bandButton
    ''' rows 0 to 10 and do not compute them. Rows 0 to 9 come from popUpHelp and row 10 is the
    ''' fixed full range. The title and every call to popUpHelp read the same "Region" setting, so
    ''' the label and the band table stay consistent.
    ''' </summary>
    Private Sub initializeBandButton()
        Dim freqMin, freqMax As Integer
        Dim sInfo As String

        gbSwrBands.Text = "HF Bands - Region " & registryRead("Scale", "Region", 1).ToString

        popUpHelp(rbSwr1, 0)
        popUpHelp(rbSwr2, 1)
        popUpHelp(rbSwr3, 2)
        popUpHelp(rbSwr4, 3)
        popUpHelp(rbSwr5, 4)
        popUpHelp(rbSwr6, 5)
        popUpHelp(rbSwr7, 6)
        popUpHelp(rbSwr8, 7)
        popUpHelp(rbSwr9, 8)
        popUpHelp(rbSwr10, 9)
        rbSwrFull.Text = "FULL HF"
        bandButton(10, 0) = 1000000
        bandButton(10, 1) = 35000000
        toolTipHelp.SetToolTip(rbSwrFull, "Set Start/Stop Frequency at: " & Format(bandButton(10, 0), "###,###,##0") & " Hz - " & Format(bandButton(10, 1), "###,###,##0") & " Hz" & vbNewLine)

        ' The three custom buttons only get tooltips here. Their click handlers read the registry
        ' again, so a click uses the current settings, while a tooltip shows the values read at
        ' the last initialization.
        sInfo = "SetUp/Generator to personalize the button label" & vbNewLine & "and to select the frequency rage."
        freqMin = registryRead("DDS", "Button1Min", 1000000)
        freqMax = registryRead("DDS", "Button1Max", 35000000)
        toolTipHelp.SetToolTip(rbSwrC1, "Set Start/Stop Frequency at: " & Format(freqMin, "###,###,##0") & " Hz - " & Format(freqMax, "###,###,##0") & " Hz" & vbNewLine & vbNewLine & sInfo)
        freqMin = registryRead("DDS", "Button2Min", 1000000)
        freqMax = registryRead("DDS", "Button2Max", 35000000)
        toolTipHelp.SetToolTip(rbSwrC2, "Set Start/Stop Frequency at: " & Format(freqMin, "###,###,##0") & " Hz - " & Format(freqMax, "###,###,##0") & " Hz" & vbNewLine & vbNewLine & sInfo)
        freqMin = registryRead("DDS", "Button3Min", 1000000)
        freqMax = registryRead("DDS", "Button3Max", 35000000)
        toolTipHelp.SetToolTip(rbSwrC3, "Set Start/Stop Frequency at: " & Format(freqMin, "###,###,##0") & " Hz - " & Format(freqMax, "###,###,##0") & " Hz" & vbNewLine & vbNewLine & sInfo)

    End Sub

    ''' <summary>
    ''' Labels one band button from the row btnNr of the region's band table and stores its sweep
    ''' range in bandButton(btnNr, ...). Columns 0 and 1 of the table are the band edges in kHz and
    ''' column 2 is the label. Each edge is converted to Hz and widened by the "ScanEdge" margin.
    ''' Example with the default margin of 250: edges 7000 and 7200 kHz give band1 = 7,000,000 -
    ''' 250,000 = 6,750,000 Hz and band5 = 7,200,000 + 250,000 = 7,450,000 Hz.
    ''' </summary>
    Private Sub popUpHelp(ByRef btn As Button, ByVal btnNr As Short)

        Dim band5, band1 As Integer
        Dim offset As Integer

        ' ScanEdge is stored in kHz, so it is multiplied by 1000 to give the Hz margin that is
        ' added on both sides of the band.
        offset = (CInt(registryRead("DDS", "ScanEdge", 250)) * 1000)

        ' Only 2 and 3 choose their own tables. Any other stored value, including 1, falls through
        ' to the region 1 table.
        Select Case CShort(registryRead("Scale", "Region", 1))
            Case 3
                btn.Text = bandRegion3(btnNr, 2).ToString
                band1 = bandRegion3(btnNr, 0) * 1000 - offset
                band5 = bandRegion3(btnNr, 1) * 1000 + offset
                toolTipHelp.SetToolTip(btn, "Band limits " & Format(bandRegion3(btnNr, 0), "###,###,##0") & "KHz - " & Format(bandRegion3(btnNr, 1), "###,###,##0") & "KHz" & vbCr & "Set Start/Stop Frequency at: " & Format(band1, "###,###,##0") & "Hz - " & Format(band5, "###,###,##0") & " Hz" & vbNewLine)
            Case 2
                btn.Text = bandRegion2(btnNr, 2).ToString
                band1 = bandRegion2(btnNr, 0) * 1000 - offset
                band5 = bandRegion2(btnNr, 1) * 1000 + offset
                toolTipHelp.SetToolTip(btn, "Band limits " & Format(bandRegion2(btnNr, 0), "###,###,##0") & "KHz - " & Format(bandRegion2(btnNr, 1), "###,###,##0") & "KHz" & vbCr & "Set Start/Stop Frequency at: " & Format(band1, "###,###,##0") & "Hz - " & Format(band5, "###,###,##0") & " Hz" & vbNewLine)
            Case Else
                btn.Text = bandRegion1(btnNr, 2).ToString
                band1 = bandRegion1(btnNr, 0) * 1000 - offset
                band5 = bandRegion1(btnNr, 1) * 1000 + offset
                toolTipHelp.SetToolTip(btn, "Band limits " & Format(bandRegion1(btnNr, 0), "###,###,##0") & "KHz - " & Format(bandRegion1(btnNr, 1), "###,###,##0") & "KHz" & vbCr & "Set Start/Stop Frequency at: " & Format(band1, "###,###,##0") & "Hz - " & Format(band5, "###,###,##0") & " Hz" & vbNewLine)
        End Select

        ' Column 0 holds the start frequency and column 1 the stop frequency, which is the layout
        ' the rbSwr click handlers expect.
        bandButton(btnNr, 0) = band1
        bandButton(btnNr, 1) = band5

    End Sub

#End Region
    ''' <summary>
    ''' Each band handler copies the row whose index equals its button's position minus one. The row
    ''' was filled earlier by popUpHelp, or directly by initializeBandButton for rbSwrFull.
    ''' </summary>
    Private Sub rbSwr1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwr1.Click
        twsStart.value = bandButton(0, 0)
        twsStop.value = bandButton(0, 1)
    End Sub
    Private Sub rbSwr2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwr2.Click
        twsStart.value = bandButton(1, 0)
        twsStop.value = bandButton(1, 1)
    End Sub
    Private Sub rbSwr3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwr3.Click
        twsStart.value = bandButton(2, 0)
        twsStop.value = bandButton(2, 1)
    End Sub
    Private Sub rbSwr4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwr4.Click
        twsStart.value = bandButton(3, 0)
        twsStop.value = bandButton(3, 1)
    End Sub
    Private Sub rbSwr5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwr5.Click
        twsStart.value = bandButton(4, 0)
        twsStop.value = bandButton(4, 1)
    End Sub
    Private Sub rbSwr6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwr6.Click
        twsStart.value = bandButton(5, 0)
        twsStop.value = bandButton(5, 1)
    End Sub
    Private Sub rbSwr7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwr7.Click
        twsStart.value = bandButton(6, 0)
        twsStop.value = bandButton(6, 1)
    End Sub
    Private Sub rbSwr8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwr8.Click
        twsStart.value = bandButton(7, 0)
        twsStop.value = bandButton(7, 1)
    End Sub
    Private Sub rbSwr9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwr9.Click
        twsStart.value = bandButton(8, 0)
        twsStop.value = bandButton(8, 1)
    End Sub
    Private Sub rbSwr10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwr10.Click
        twsStart.value = bandButton(9, 0)
        twsStop.value = bandButton(9, 1)
    End Sub
    Private Sub rbSwrFull_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwrFull.Click
        twsStart.value = bandButton(10, 0)
        twsStop.value = bandButton(10, 1)
    End Sub

    ''' <summary>
    ''' The defaults match the ones initializeBandButton uses, so an unset custom button sweeps
    ''' 1,000,000 to 35,000,000 Hz, the same range as FULL HF.
    ''' </summary>
    Private Sub rbSwrC1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwrC1.Click
        twsStart.value = registryRead("DDS", "Button1Min", 1000000)
        twsStop.value = registryRead("DDS", "Button1Max", 35000000)
    End Sub
    Private Sub rbSwrC2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwrC2.Click
        twsStart.value = registryRead("DDS", "Button2Min", 1000000)
        twsStop.value = registryRead("DDS", "Button2Max", 35000000)
    End Sub
    Private Sub rbSwrC3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwrC3.Click
        twsStart.value = registryRead("DDS", "Button3Min", 1000000)
        twsStop.value = registryRead("DDS", "Button3Max", 35000000)
    End Sub

    ''' <summary>
    ''' Clears only tables 1 to 3, the multi-scan slots. Table 0 is the one the SWR view selects
    ''' through scanNumber = 0, so it is left intact. The redraw then shows the emptied data.
    ''' </summary>
    Private Sub btnClearMultiscan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMultiscanClear.Click
        Dim K As Integer

        For K = 1 To 3
            dataTable(K).clearTable()
        Next

        activePanel.redraw()
    End Sub

    ''' <summary>
    ''' The slot number is stored in scanNumber before the table window switches. refreshActivePanel
    ''' and the data tables use the same index.
    ''' </summary>
    Private Sub rbMultiScan1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMultiScan1.Click
        scanNumber = 1
        frmTable.changeScanTable(scanNumber)
    End Sub
    Private Sub rbMultiScan2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMultiScan2.Click
        scanNumber = 2
        frmTable.changeScanTable(scanNumber)
    End Sub
    Private Sub rbMultiScan3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMultiScan3.Click
        scanNumber = 3
        frmTable.changeScanTable(scanNumber)
    End Sub

    ''' <summary>
    ''' The tab is chosen by its Tag string, not by its position. Only the SWR and MULTISCAN views
    ''' call refreshActivePanel, because that call needs a scan table. The generator view has none
    ''' to draw, and an unknown Tag changes no view.
    ''' </summary>
    Private Sub tcSweep_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcSweep.SelectedIndexChanged
        logTitle("Select Tab")
        logMsg(Log.MessageType.Normal, "MAIN: select view: " & tcSweep.SelectedTab.Text & ".")

        Select Case tcSweep.SelectedTab.Tag
            Case "SWR"
                activePanel = PanelSWR1
                tpSwrClick()
                refreshActivePanel()
            Case "MULTISCAN"
                activePanel = PanelSWR2
                tpMultiScanClick()
                refreshActivePanel()
            Case "GENCW"
                activePanel = PanelGeneratorSwr1
                tpGeneratorSwrClick()
        End Select

        ' The offline state is applied again after every view change, because each view setup may
        ' have enabled controls.
        If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.offLine Then
            setOnLine(False)
        End If
    End Sub

#Region "SwR and MultiScan"
    ''' <summary>
    ''' Fixes scanNumber at 0, so the SWR view always uses the single-scan table, which the
    ''' multi-scan clear button leaves untouched.
    ''' </summary>
    Private Sub tpSwrClick()
        twsGenerator.Visible = False
        twsStart.Visible = True
        twsStop.Visible = True
        enableSwr()
        myFlagView = viewMode.Swr
        dBSign = -1
        scanNumber = 0
        frmTable.changeScanTable(scanNumber)
        frmTable.ckbAutoClear.Visible = True
        ' When the placeholder feature is on, its window is closed only if its button is pressed
        ' (Flat). In that case the button is also restored and hidden. When the feature is off,
        ' the button is always hidden.
        If CBool(registryRead("PlaceHolder", "ShowPlaceHolder", False)) Then
            If btnPlaceHolder.FlatStyle = FlatStyle.Flat Then
                frmPlaceHolder.Visible = False
                btnPlaceHolder.FlatStyle = FlatStyle.System
                btnPlaceHolder.Visible = False
            End If
        Else
            btnPlaceHolder.Visible = False
        End If

        allVisible()
        logTitle("MAIN: selected view [SWR].")
    End Sub
    Private Sub tpMultiScanClick()
        twsGenerator.Visible = False
        twsStart.Visible = True
        twsStop.Visible = True
        enableSwrMulti()
        myFlagView = viewMode.MultiSwr
        dBSign = -1
        ' The slot follows the radio buttons. Slot 3 is also the result when neither of the first
        ' two is checked.
        If rbMultiScan1.Checked Then
            scanNumber = 1
        ElseIf rbMultiScan2.Checked Then
            scanNumber = 2
        Else
            scanNumber = 3
        End If
        frmTable.changeScanTable(scanNumber)

        allVisible()
        frmSwrAnalyze.Close()
        ' The Start/Stop button is hidden after allVisible, so this setting is the one that stands
        ' whatever allVisible does to it.
        btnStartStop.Visible = False
        logTitle("MAIN: selected view [MULTISCAN].")
    End Sub
#End Region
    ''' <summary>
    ''' The generator view has no sweep controls. It shows only the generator frequency, hides the
    ''' scan groups, and closes each floating window whose button is pressed before hiding that
    ''' button. The debug voltage labels stay visible only when flagDebug is set.
    ''' </summary>
    Private Sub tpGeneratorSwrClick()

        twsGenerator.Visible = True
        twsStart.Visible = False
        twsStop.Visible = False
        enableRfGenerator()

        myFlagView = viewMode.GenCw
        dBSign = -1

        'hide buttons
        If Not flagDebug Then
            PanelGeneratorSwr1.lblVoltCh1.Visible = False
            PanelGeneratorSwr1.Label4.Visible = False
        End If
        PanelGeneratorSwr1.gbxChannel2.Visible = False
        btnStartStop.Visible = False
        btnOneShot.Visible = False

        gbScanExpert.Visible = False
        gbStep.Visible = False
        gbScan.Visible = False

        If btnMarker.FlatStyle = FlatStyle.Flat Then
            frmMarker.Visible = False
            btnMarker.FlatStyle = FlatStyle.System
        End If
        btnMarker.Visible = False

        If btnTable.FlatStyle = FlatStyle.Flat Then
            frmTable.Visible = False
            btnTable.FlatStyle = FlatStyle.System
        End If
        btnTable.Visible = False

        If btnNotes.FlatStyle = FlatStyle.Flat Then
            frmNotes.Visible = False
            btnNotes.FlatStyle = FlatStyle.System
        End If
        btnNotes.Visible = False
        btnPlaceHolder.Visible = False
        btnNoiseFilter.Visible = False
        frmSwrAnalyze.Close()

        logTitle("MAIN:  selected view [GENERATOR].")

    End Sub

    ''' <summary>
    ''' Pushes the form's shared settings into the current panel before drawing. The scale is read
    ''' back from the panel, and the step and start frequency come from dataTable(scanNumber).
    ''' scanNumber must therefore be set by the view setup first. The markers are refreshed last,
    ''' against the newly drawn panel.
    ''' </summary>
    Private Sub refreshActivePanel()
        myCurrentScale = activePanel.scaleType
        activePanel.stepFrequency = CInt(myStepFrequency)
        activePanel.startFrequency = dataTable(scanNumber).getStartFrequency
        activePanel.redraw()
        frmMarker.refreshMarker(activePanel)
    End Sub
#Region "print export open manuals"
    Private Sub tsmUserManual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmUserManual.Click
        Dim strPDFName As String
        strPDFName = Path.Combine(Application.StartupPath, "SWR Analyzer Guide.pdf")

        ' When the guide is missing, the failure is logged and the message tells the user the
        ' exact name and folder the file must have.
        If File.Exists(strPDFName) Then
            ' Mono starts a file only when it is executable; the desktop's opener shows the PDF.
            If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", """" & strPDFName & """") Else Process.Start(strPDFName)
        Else
            logMsg(Log.MessageType.Warning, "User Manual not found." & vbNewLine & "[" & strPDFName & "]")
            MsgBox("User Manual not found." & vbNewLine & "Please rename the User Manual to [SWR Analyzer Guide.pdf] and" & vbCr & "copy the file to [" & Application.StartupPath & "\].", MsgBoxStyle.Exclamation, "SWR Analyzer")
        End If
    End Sub

    Private Sub tsmWhatIsNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmWhatIsNew.Click
        Dim strPDFName As String
        strPDFName = Path.Combine(Application.StartupPath, "SWR Analyzer What Is New.pdf")

        If File.Exists(strPDFName) Then
            ' Mono starts a file only when it is executable; the desktop's opener shows the PDF.
            If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", """" & strPDFName & """") Else Process.Start(strPDFName)
        Else
            logMsg(Log.MessageType.Warning, "What Is New not found." & vbNewLine & "[" & strPDFName & "]")
            MsgBox("'What Is New' not found." & vbNewLine & "[" & strPDFName & "]", MsgBoxStyle.Exclamation, "SWR Analyzer")
        End If
    End Sub

    Private Sub tsmExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmExit.Click
        Me.Close()
    End Sub

    Private Sub tsmAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAbout.Click
        frmAbout.ShowDialog()
    End Sub

    Private Sub tsmSetUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSetUp.Click
        ' A running continuous sweep is stopped through the Start/Stop handler before setup opens.
        ' A one-shot sweep is not checked here, while calibration stops both kinds.
        If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine AndAlso myFlagView <> viewMode.GenCw AndAlso runStatus = frmMain.runningStatus.Sweeping Then
            btnStartStop_Click(Me, Nothing)
        End If
        ' Holding Ctrl while opening setup turns debug mode on and stores it in the registry, so
        ' it stays on in later runs.
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            flagDebug = True
            registryWrite("Main", "Debug", True)
            If CBool(registryRead("Main", "EnableDebugLog", False)) Then frmLog.Show()
        End If
        frmSetUp.ShowDialog()
        ' Disposing the default form instance makes the next access create a new setup form, so
        ' the form starts with fresh state each time.
        frmSetUp.Dispose()
    End Sub
    Private Sub tsmCalibrate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmCalibrate.Click
        If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine AndAlso myFlagView <> viewMode.GenCw AndAlso (runStatus = frmMain.runningStatus.Sweeping Or runStatus = frmMain.runningStatus.SweepingOneShot) Then btnStartStop_Click(Me, Nothing)
        frmCalibrate.ShowDialog()
    End Sub

#Region "exports, imports, print, setups"

    Private Sub tsmPrintTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmPrintTable.Click
        frmPrintTable.ShowDialog()
    End Sub

    Private Sub tsmPrintGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmPrintGraph.Click
        ' The marker, table and notes windows are hidden and their buttons reset before the print
        ' dialog opens.
        If btnMarker.FlatStyle = FlatStyle.Flat Then
            frmMarker.Visible = False
            btnMarker.FlatStyle = FlatStyle.System
        End If
        If btnTable.FlatStyle = FlatStyle.Flat Then
            frmTable.Visible = False
            btnTable.FlatStyle = FlatStyle.System
        End If
        If btnNotes.FlatStyle = FlatStyle.Flat Then
            frmNotes.Visible = False
            btnNotes.FlatStyle = FlatStyle.System
        End If
        frmPrintGraph.ShowDialog()
    End Sub

    Private Sub tsmExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmExportTable.Click
        frmExportCSV.ShowDialog()
    End Sub

    Private Sub tsmExportGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmExportGraph.Click

        Dim fullPath As String
        Dim myPicture As Bitmap

        ' The generator view has no graph, so the first tab is selected. The resulting
        ' SelectedIndexChanged event replaces activePanel when that tab's Tag names a graph view.
        If myFlagView = viewMode.GenCw Then
            tcSweep.SelectedIndex = 0
        End If

        With SaveFileDialog1
            .Title = "Export graphic"
            .InitialDirectory = getdataDir()
            .Filter = "PNG (*.png)|*.png|JPEG (*.jpg)|*.jpg|BMP (*.bmp)|*.bmp|All files (*.*)|*.*"
            .FileName = "Graphic.png"
        End With


        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' SaveFileDialog returns a full path, and Path.Combine returns its second argument
                ' unchanged when that argument is rooted, so fullPath is normally the chosen file.
                ' The call throws on invalid path characters, which is the case logged here.
                fullPath = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, SaveFileDialog1.FileName)
            Catch ex As Exception
                logMsg(Log.MessageType.Error, "frmMain.tsmExportGraph_Click exception 2: [" & ex.Message & "].")
                Exit Sub
            End Try


            ' Any existing file is removed before the new image is saved over its name.
            If File.Exists(fullPath) Then
                File.Delete(fullPath)
            End If

            myPicture = activePanel.exportGraph

            ' The format is picked from the extension: jpg or jpeg, bmp, and PNG for any other
            ' name, so an image is always written.
            Select Case UCase(Path.GetExtension(fullPath))
                Case ".JPG", ".JPEG" : myPicture.Save(fullPath, System.Drawing.Imaging.ImageFormat.Jpeg)
                Case ".BMP" : myPicture.Save(fullPath, System.Drawing.Imaging.ImageFormat.Bmp)
                Case Else : myPicture.Save(fullPath, System.Drawing.Imaging.ImageFormat.Png)
            End Select
        End If
    End Sub

    Private Sub tsmImportSWRA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmImportSWRA.Click
        frmImportSWRA.ShowDialog()
    End Sub

    Private Sub tsmImportCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmImportCSV.Click
        frmImportCSV.ShowDialog()
    End Sub


#End Region


    ''' <summary>
    ''' Returns True when another process whose name contains "SWRA" (case-insensitive) started
    ''' earlier than this one. The current process also matches the name, but its start time is not
    ''' earlier than itself, so it never counts. Only a process that passes the check gets the
    ''' raised priority.
    ''' </summary>
    Private Function AlreadyRunning() As Boolean

        Dim selfProc As Diagnostics.Process
        Dim proc As Diagnostics.Process
        Dim procName As String

        selfProc = System.Diagnostics.Process.GetCurrentProcess
        procName = selfProc.ProcessName

        For Each proc In System.Diagnostics.Process.GetProcesses
            Try
                If InStr(proc.ProcessName, "SWRA", CompareMethod.Text) > 0 Then

                    ' Search for a match in the process name.
                    If (proc.StartTime < selfProc.StartTime) Then

                        ' There is a match and this instance is newer.
                        MessageBox.Show("Another instance is already running.", "Already Running [" & proc.ProcessName & "]", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                        ' Indicate that the other instance was found.
                        Return True
                    End If

                End If
            Catch ex As InvalidOperationException
                ' The process ended while it was read: it is no other instance.
            End Try
        Next

        ' The instance is first.
        selfProc.PriorityClass = Diagnostics.ProcessPriorityClass.AboveNormal

        ' Return False when this instance is the first.
        Return False

    End Function


#End Region

#Region "Common button Start/StopOne"

    ''' <summary>
    ''' Sets the Start/Stop and One-Shot buttons to the same enabled state.
    ''' </summary>
    Private Sub enableButtons(ByVal mode As Boolean)
        If mode = True Then
            btnStartStop.Enabled = True
            btnOneShot.Enabled = True
        Else
            btnStartStop.Enabled = False
            btnOneShot.Enabled = False
        End If
    End Sub

#End Region

#Region "command Sent"

    ''' <summary>
    ''' Sends command ":13" followed by the step frequency and a carriage return. A positive step is
    ''' zero-padded to nine digits, so 1000 Hz is sent as ":13000001000". Zero or a negative value
    ''' is padded to eight digits.
    ''' </summary>
    Private Sub sendStepFrequency()
        If myStepFrequency > 0 Then
            frmConnectAnalyzer.sendCMD(":13" & Format(myStepFrequency, "000000000") & vbCr)
        Else
            frmConnectAnalyzer.sendCMD(":13" & Format(myStepFrequency, "00000000") & vbCr)
        End If
    End Sub

#End Region

#Region "changes scale"
    ''' <summary>
    ''' Converts every data table, indexes 0 through DATA_TABLE_NR inclusive, before recording the
    ''' new scale. This keeps the stored scale matching the data.
    ''' </summary>
    Private Sub changeScale(ByVal myScale As Integer)
        Dim k As Integer

        For k = 0 To DATA_TABLE_NR
            dataTable(k).convertScale(myScale)
        Next k

        myCurrentScale = CShort(myScale)
        logMsg(Log.MessageType.Normal, "Scale changed to: " & myScale.ToString)
    End Sub

#End Region

#Region "registry"

    ''' <summary>
    ''' Wipes all settings when the stored "Version" differs from "05.03", and then writes "05.03"
    ''' so the wipe happens only once. A missing key reads as the default "05.03", so a first run
    ''' deletes nothing.
    ''' </summary>
    Private Sub updateRegistry()
        Dim registryVer As String = CStr(registryRead("Main", "Version", "05.03"))
        If "05.03" = registryVer Then Return
        registryDelete(Nothing, Nothing)
        'registry revision need to be set manually!!
        registryVer = "05.03"
        registryWrite("Main", "Version", registryVer)
    End Sub
#End Region

End Class
End Namespace
