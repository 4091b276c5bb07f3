' Imports a stored sweep from a connected SWRA unit into one of the data tables, point by point
' over the serial link. Loading the form calls testSWRABuffer, which asks the unit for the buffer
' header, checks it against the configured sample count and fills the summary box; the form closes
' if that check fails. Clicking Import runs prepareToImport, which picks the target table and
' regenerates every table when the frequency range changes, and then readSWRAbuffer, which fetches
' each point. The header fields startFrequency, stepFrequency and stepNr are shared by all three
' steps, and flagImport lets the Stop button end the read loop.
Namespace SwrAnalyzer
Public Class frmImportSWRA

#Region "- local constants definitions -"

#End Region

#Region "- local variables definitions -"
    ''' <summary>
    ''' Holds the saved X and Y of the window; frmSize does the same for width and height.
    ''' </summary>
    Dim frmPos As Point
    Dim frmSize As Point
    Private startFrequency As Single
    Private stopFrequency As Single
    Private stepFrequency As Single
    Private frequency As Single
    Private stepNr As Integer
    Private scanNumber As Integer
    Private sample As Integer
    ''' <summary>
    ''' Row buffer handed to the data table for each point; bytes 4-5 hold the point index and bytes
    ''' 6-7 the sample, low byte first.
    ''' </summary>
    Private bufferRX(0 To 11) As Byte
    ''' <summary>
    ''' Cleared only by the Stop button; btnImport_Click sets it back to True before each read and
    ''' checks it afterwards to tell a finished import from an aborted one.
    ''' </summary>
    Private flagImport As Boolean = True
#End Region

#Region "- local methods -"

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmImportSWRA_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' If either coordinate is negative, both are saved as 0, so the next load places the
        ' window at the top-left corner.
        If (Me.Location.X < 0 Or Me.Location.Y < 0) Then
            reg.registryWrite("Import", "ImportSWRAPosX", 0)
            reg.registryWrite("Import", "ImportSWRAPosY", 0)
        Else
            reg.registryWrite("Import", "ImportSWRAPosX", Me.Location.X)
            reg.registryWrite("Import", "ImportSWRAPosY", Me.Location.Y)
        End If
        reg.registryWrite("Import", "ImportSWRAWidth", Me.Size.Width)
        reg.registryWrite("Import", "ImportSWRAHeight", Me.Size.Height)
    End Sub

    Private Sub frmImportSWRA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ''''' LOAD FORM POSITION AND SIZE
        frmPos.X = reg.registryRead("Import", "ImportSWRAPosX", 0)
        frmPos.Y = reg.registryRead("Import", "ImportSWRAPosY", 0)
        Me.Location = frmPos
        frmSize.X = reg.registryRead("Import", "ImportSWRAWidth", 450)
        frmSize.Y = reg.registryRead("Import", "ImportSWRAHeight", 300)
        Me.Size = frmSize
        Me.Location = frmPos
        btnImport.Enabled = False
        btnStop.Visible = False
        gbTable.Enabled = True
        btnStop.Location = btnImport.Location
        rbSWR.Checked = True
        Log.logTitle("Start Import SWRA Buffer")
        ' testSWRABuffer fills the header fields and summary text that the later import steps rely
        ' on.
        If testSWRABuffer() = False Then
            Log.logMsg(Log.MessageType.Warning, "IMP: SWRA import closed by the user.")
            Me.Close()
        End If
        btnImport.Enabled = True
    End Sub

    Public Function testSWRABuffer() As Boolean
        Dim sSamples As Integer
        Dim receiveBuffer As String
        Dim message As String

        If frmConnectAnalyzer.status <> CommonFunctions.onLineStatus.onLine Then
            MsgBox("Sorry the SWRA unit is not connected." + vbCr & _
                   "Import is impossible.", MsgBoxStyle.Exclamation + _
                    MsgBoxStyle.OkOnly, "Import from SWRA unit")
            Return False
        End If

        ' The reply is read by fixed columns: characters 4-12 give the start frequency, 13-21 the
        ' step and 22-25 the point count.
        receiveBuffer = frmConnectAnalyzer.sendAndReceive(":27" + vbCr)

        ' If a field does not parse, the value from an earlier header read is kept.
        Try
            startFrequency = Convert.ToSingle(Mid(receiveBuffer, 4, 9))
        Catch ex As Exception

        End Try

        Try
            stepFrequency = Convert.ToSingle(Mid(receiveBuffer, 13, 9))
        Catch ex As Exception

        End Try

        Try
            stepNr = Convert.ToInt16(Mid(receiveBuffer, 22, 4))
            ' Point counts above 500 are clamped to 500; a count that cannot be parsed becomes 0
            ' and is reported below as an empty buffer.
            If stepNr > 500 Then
                stepNr = 500
            End If
        Catch ex As Exception
            stepNr = 0
        End Try

        If stepNr = 0 Then
            MsgBox("Sorry SWRA Buffer seems to be empty." + vbCr & _
                   "Import from SWRA Board impossible.", MsgBoxStyle.Exclamation + _
                    MsgBoxStyle.OkOnly, "Import from SWRA unit")
            Return False
        End If
        ' With start 1,000,000 Hz, step 10,000 Hz and 200 points, the stop frequency is 1,000,000
        ' + 200 × 10,000 = 3,000,000 Hz.
        stopFrequency = startFrequency + stepNr * stepFrequency

        sSamples = reg.registryRead("DDS", "SampleNr", MAXCAMPIONI_DEFAULT)

        ' The import needs the buffer size to equal the configured sample count. On OK the buffer
        ' size is stored as the new count and the application restarts; either way this call
        ' returns False.
        If stepNr <> sSamples Then
            Log.logMsg(Log.MessageType.Warning, "IMP: SWRA Buffer stepNr [" & stepNr.ToString & "] <> [" & sSamples.ToString & "].")
            message = "SWRA Buffer size [points of measure = " & stepNr.ToString & "] does NOT match" + vbCr & _
                      "with the current Frequency axis steps [SetUp/Generator = " & sSamples.ToString & "]." + vbCr & _
                      "Do you want to change the SetUp/Generator value and restart ?"
            If MessageBox.Show(message, "Import from SWRA Board", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Cancel Then
                Log.logMsg(Log.MessageType.Normal, "IMP: SWRA Adjust [" & sSamples.ToString & "] to [" & stepNr.ToString & "] and restart.")
                reg.registryWrite("DDS", "SampleNr", stepNr)
                restartApplication()
            End If
            Return False
        End If
        rtbImport.Text = "Importing from SWRA Buffer:" + vbCrLf + vbCrLf + _
                         "Start Frequency: " + Format(startFrequency, "###,###,##0") + " Hz" + vbCrLf + _
                         "Stop Frequency : " + Format(stopFrequency, "###,###,##0") + " Hz" + vbCrLf + _
                         "Step Frequency : " + Format(stepFrequency, "###,###,##0") + " Hz" + vbCrLf + _
                         "Points of measure: " + stepNr.ToString + vbCrLf
        ' Uses the same test as prepareToImport, which only erases the tables when start or stop
        ' differs from the main form values.
        If (frmMain.twsStart.value = startFrequency And frmMain.twsStop.value = stopFrequency) Then
        Else
            rtbImport.Text = rtbImport.Text + vbCrLf + "ALL CURRENT TABLES WILL BE ERASED"
        End If
        Return True
    End Function

    Public Sub prepareToImport()
        ' The table number is read again from the radio buttons here, so it does not depend on
        ' which click handlers ran; table 0 is the SWR view on tab 0 and tables 1-3 are the
        ' multi-scan tables on tab 1.
        If rbMultiScan1.Checked Then
            scanNumber = 1
            frmMain.tcSweep.SelectedIndex = 1
        ElseIf rbMultiScan2.Checked Then
            scanNumber = 2
            frmMain.tcSweep.SelectedIndex = 1
        ElseIf rbMultiScan3.Checked Then
            scanNumber = 3
            frmMain.tcSweep.SelectedIndex = 1
        Else
            frmMain.tcSweep.SelectedIndex = 0
            scanNumber = 0
        End If
        If CBool(reg.registryRead("ReturnLoss", "Calibrate", False)) = False Then
            frmMain.statusBar(8)
        End If
        If (frmMain.twsStart.value = startFrequency And frmMain.twsStop.value = stopFrequency) Then
            Log.logMsg(Log.MessageType.Normal, "IMP: SWRA Start & Stop = current thumbswheel values, no clear table.")
        Else
            frmMain.twsStart.value = startFrequency
            frmMain.twsStop.value = stopFrequency
            Log.logMsg(Log.MessageType.Normal, "IMP: SWRA set Start = [" + Format(startFrequency, "###,###,##0") + "], Stop = [" + Format(stopFrequency, "###,###,##0") + "].")
            ' Rebuilds each table from 0 through DATA_TABLE_NR on the new frequency axis, then
            ' lets the scales, the marker limits and the active panel use the same start, step and
            ' point count.
            For i = 0 To DATA_TABLE_NR
                dataTable(i).regenerateTable(startFrequency, stepFrequency, stepNr, CommonFunctions.ScaleMode.Swr)
            Next
            Log.logMsg(Log.MessageType.Normal, "IMP: SWRA clear all tables.")
            frmMain.PanelSWR1.refreshScale()
            frmMain.PanelSWR2.refreshScale()
            frmMarker.nudX1.Maximum = Convert.ToDecimal(stepNr)
            frmMarker.nudX2.Maximum = Convert.ToDecimal(stepNr)
            activePanel.stepFrequency = stepFrequency
            activePanel.startFrequency = startFrequency
            frmMain.statusBar(3)
            ' Set only when the tables are regenerated; otherwise the target table keeps its
            ' existing lastRow.
            dataTable(scanNumber).lastRow = 0
        End If
    End Sub

    Public Sub readSWRAbuffer()
        ' The first and last bytes are set once per read and stay fixed; only bytes 4 to 7 change
        ' for each point.
        bufferRX(0) = 58
        bufferRX(11) = 13

        ' Requests indexes 0 through stepNr inclusive, so stepNr + 1 requests are sent.
        For sequence As Integer = 0 To stepNr
            ' Lets pending UI events run, which is the only way a Stop click can clear flagImport
            ' while this loop is running.
            Application.DoEvents()
            If flagImport = False Then
                Exit For
            End If
            ' The index is sent as nine zero-padded digits, e.g. 42 becomes 000000042; the pause
            ' gives the unit time to answer before the reply is read.
            frmConnectAnalyzer.sendCMD(":26" + Format(sequence, "000000000") + vbCr)
            Threading.Thread.Sleep(25)
            Dim receiveBuffer As String
            receiveBuffer = frmConnectAnalyzer.receive()

            Try
                ' The sample is read from characters 4-7 and the frequency from 8-16; if either
                ' fails to parse, the value from the previous point is reused.
                sample = Convert.ToInt16(Mid(receiveBuffer, 4, 4))
            Catch ex As Exception

            End Try

            Try
                frequency = Convert.ToSingle(Mid(receiveBuffer, 8, 9))
            Catch ex As Exception

            End Try

            lblFreq.Text = sequence.ToString + "  " + Format(frequency, "###,###,##0")

            ' Splits each value into high and low bytes, e.g. index 300 gives 1 and 44 (300 −
            ' 256), and sample 1000 gives 3 and 232 (1000 − 768).
            bufferRX(5) = sequence \ 256
            bufferRX(4) = sequence - (bufferRX(5) * 256)
            bufferRX(7) = sample \ 256
            bufferRX(6) = sample - (bufferRX(7) * 256)
            ' Each point is written and the panel redrawn at once, so the trace grows on screen
            ' while the import runs.
            dataTable(scanNumber).updateTableSingleRow(CommonFunctions.ScaleMode.Swr, bufferRX)
            activePanel.redraw()
            Me.Refresh()
        Next

    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        frmMain.statusBar(9)
        frmMain.Refresh()

        Log.logMsg(Log.MessageType.Normal, "IMP: SWRA begin start import.")

        ' I indicate import is possible.
        btnImport.Enabled = False
        btnStop.Visible = True
        ' The loop yields to the UI, so the table choice is locked until the form is shown again.
        gbTable.Enabled = False
        flagImport = True
        ' Order matters: prepareToImport sets scanNumber and may regenerate the tables before
        ' readSWRAbuffer writes rows into dataTable(scanNumber).
        prepareToImport()
        readSWRAbuffer()
        If flagImport = True Then
            Log.logMsg(Log.MessageType.Normal, "IMP: SWRA import completed.")
            MsgBox("Data Table #" + scanNumber.ToString + " succesfully imported", MsgBoxStyle.OkOnly, "Import Data Table")
        Else
            Log.logMsg(Log.MessageType.Normal, "IMP: SWRA import ABORTED.")
        End If
        frmMain.statusBar(2)
        ' The form closes whether the import finished or was stopped.
        Me.Close()
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        ' Only takes effect at the next pass of the read loop, after the current point has been
        ' processed.
        flagImport = False
    End Sub

    Private Sub rbMultiScan1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMultiScan1.Click
        ' Each table choice also selects the matching radio button and sweep tab on the main form.
        scanNumber = 1
        frmMain.rbMultiScan1.Checked = True
        frmMain.tcSweep.SelectedIndex = 1
    End Sub

    Private Sub rbMultiScan2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMultiScan2.Click
        scanNumber = 2
        frmMain.rbMultiScan2.Checked = True
        frmMain.tcSweep.SelectedIndex = 1
    End Sub

    Private Sub rbMultiScan3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMultiScan3.Click
        scanNumber = 3
        frmMain.rbMultiScan3.Checked = True
        frmMain.tcSweep.SelectedIndex = 1
    End Sub

    Private Sub rbSWR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSWR.Click
        frmMain.tcSweep.SelectedIndex = 0
        scanNumber = 0
    End Sub
End Class
End Namespace
