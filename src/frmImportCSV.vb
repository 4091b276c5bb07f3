' Imports a CSV sweep table into one of the application's data tables, picked by the SWR or
' multi-scan radio buttons. On load the form restores its size and position, the separator and the
' last file from the registry. testImportParameters then scans the file to work out start, stop
' and step frequency and the point count, and stores them in fields that prepareToImport reads.
' Import runs prepareToImport, which either offers a restart with a matching generator step count
' or aligns the main form and regenerates the tables, and only then does readFile fill the
' selected table. Closing writes the size, position and file name back to the registry.
Imports System.IO
Namespace SwrAnalyzer
Public Class frmImportCSV
    Dim frmPos As Point
    Dim frmSize As Point
    ''' <summary>
    ''' Start, stop, step and stepNr are set by testImportParameters and used by prepareToImport, so
    ''' the test must have run on the current file before Import is pressed.
    ''' </summary>
    Dim startFrequency As Single
    Dim stopFrequency As Single
    Dim stepFrequency As Single
    Dim frequency As Single
    Dim stepNr As Integer
    Dim separator As String

    Private Sub frmImportCSV_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' If either coordinate is negative, both are stored as 0, so the next load opens the form
        ' at the top-left corner.
        If Me.Location.X < 0 Or Me.Location.Y < 0 Then
            registryWrite("Import", "ImportCSVPosX", 0)
            registryWrite("Import", "ImportCSVPosY", 0)
        Else
            registryWrite("Import", "ImportCSVPosX", Me.Location.X)
            registryWrite("Import", "ImportCSVPosY", Me.Location.Y)
        End If
        registryWrite("Import", "ImportCSVWidth", Me.Size.Width)
        registryWrite("Import", "ImportCSVHeight", Me.Size.Height)
        registryWrite("Import", "ImportFile", txtFile.Text.Trim)
        logMsg(Log.MessageType.Normal, "IMP: completed.")
    End Sub

    Private Sub frmImportCSV_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no stored values the form opens at 0,0 with a 450 by 300 size.
        frmPos.X = registryRead("Import", "ImportCSVPosX", 0)
        frmPos.Y = registryRead("Import", "ImportCSVPosY", 0)
        Me.Location = frmPos
        frmSize.X = registryRead("Import", "ImportCSVWidth", 450)
        frmSize.Y = registryRead("Import", "ImportCSVHeight", 300)
        Me.Size = frmSize

        rbSWR.Checked = True
        frmMain.tcSweep.SelectedIndex = 0
        scanNumber = 0
        ' The separator comes from the main settings, with ";" as default, and is used by both the
        ' test and readFile.
        separator = registryRead("Main", "CsvSeparator", ";")
        logTitle("Start Import CSV file")
        txtFile.Text = registryRead("Import", "ImportFile", getdataDir() & "\SwrTable.csv")
        ' The chooser is offered when the remembered file is missing or fails the test. If it is
        ' cancelled, that name stays and the test below fails and closes the form.
        If System.IO.File.Exists(txtFile.Text) = False OrElse Me.testImportParameters() = False Then
            Me.getImportFilename()
        End If
        ' If the chooser was cancelled on a missing file, the StreamReader throws, the test
        ' returns False and the form closes.
        If Me.testImportParameters() = False Then
            logMsg(Log.MessageType.Warning, "IMP: CSV import closed by the user.")
            Me.Close()
        End If
    End Sub

    Public Function prepareToImport() As Boolean
        ' adjust import table to steps of CVS file
        Dim setGenSteps As Integer = registryRead("DDS", "SampleNr", MAXCAMPIONI_DEFAULT)

        ' The file's point count must equal the generator's SampleNr, since every table is built
        ' with that many rows.
        If Me.stepNr <> setGenSteps Then
            ' Either answer leaves the function returning False. OK first stores the file's count
            ' as SampleNr and calls restartApplication. The form is not closed here, because
            ' btnImport closes only on True.
            If MessageBox.Show("The number of records [" & Me.stepNr.ToString & "] to be imported does NOT match" & vbCr & _
                                "the current Frequency axis steps [SetUp/Generator = " & setGenSteps.ToString & "]." & vbCr & _
                                "Do you want to change the SetUp/Generator value to [" & Me.stepNr.ToString & "] and restart ?", _
                                "Import from CSV file", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <> DialogResult.Cancel Then
                logMsg(Log.MessageType.Warning, "IMP: CSV Adjust step number [" & setGenSteps.ToString & "] to CVS file records [" & Me.stepNr.ToString & "] and restart.")
                registryWrite("DDS", "SampleNr", Me.stepNr)
                restartApplication()
            End If
            prepareToImport = False
        Else
            ' adjust start/stop frequency to cvs file
            If frmMain.twsStart.value = Me.startFrequency And frmMain.twsStop.value = Me.stopFrequency Then
                logMsg(Log.MessageType.Normal, "IMP: CSV Start & Stop = current thumbwheel values, no clear table.")
            Else
                frmMain.twsStart.value = Me.startFrequency
                frmMain.twsStop.value = Me.stopFrequency

                logMsg(Log.MessageType.Normal, "IMP: CSV set Start = [" & Format(Me.startFrequency, "###,###,##0") & "], Stop = [" & Format(Me.stopFrequency, "###,###,##0") & "].")

                ' regenerate all data tables
                Dim idx As Integer
                ' The loop bound is inclusive, so every table from 0 to DATA_TABLE_NR is rebuilt.
                ' Start and step are converted to whole hertz by CInt.
                For idx = 0 To DATA_TABLE_NR
                    dataTable(idx).regenerateTable(CInt(Me.startFrequency), CInt(Me.stepFrequency), Me.stepNr, CommonFunctions.ScaleMode.Swr)
                Next

                logMsg(Log.MessageType.Normal, "IMP: CSV clear all tables.")
                frmMain.PanelSWR1.refreshScale()
                frmMain.PanelSWR2.refreshScale()

                ' clear all placeholder
                placeHolderList.Clear()
                frmPlaceHolder.refreshPlaceHolederList()

                ' fix marker limits
                frmMarker.nudX1.Maximum = Me.stepNr
                frmMarker.nudX2.Maximum = Me.stepNr

                activePanel.stepFrequency = Me.stepFrequency
                activePanel.startFrequency = Me.startFrequency
                Call frmMain.statusBar(3)
                ' lastRow of the selected table is reset after it has been regenerated.
                dataTable(scanNumber).lastRow = 0
            End If
            prepareToImport = True
        End If
    End Function

    Public Sub getImportFilename()
        With OpenFileDialog1
            .Title = "Import data table"
            .Filter = "CSV files (*.csv)|*.csv|Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FileName = txtFile.Text
        End With
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            txtFile.Text = OpenFileDialog1.FileName
            logMsg(Log.MessageType.Warning, "IMP: cvs file [" & txtFile.Text & "]")
        End If
    End Sub

    Public Function testImportParameters() As Boolean
        Dim sItem() As String
        Dim totalSteps As Integer = 0
        Dim firstFrequency As Single
        Dim textLine As String = Nothing

        Try
            Using sr As StreamReader = New StreamReader(txtFile.Text)
                ' Every line is counted, the header included.
                While sr.Peek() <> -1
                    textLine = sr.ReadLine()
                    ' The second line, the first after the header, supplies the start frequency
                    ' from field 1.
                    If totalSteps = 1 Then  ' Get start frequency
                        sItem = Split(textLine, separator)
                        startFrequency = sItem(1)
                        firstFrequency = sItem(1)
                    End If
                    totalSteps += 1
                End While
                ' After the loop textLine holds the last line, so field 1 gives the stop
                ' frequency.
                sItem = Split(textLine, separator)
                stopFrequency = sItem(1)
                ' With a header and five data rows, totalSteps is 6 and stepNr is 4. A 1,000,000
                ' to 2,000,000 Hz file then gives a step of 250,000 Hz.
                stepNr = totalSteps - 2
                stepFrequency = (stopFrequency - startFrequency) / stepNr
            End Using
        Catch e As Exception
            ' Any exception here, such as a missing file or a line with too few fields, is
            ' reported as the file being in use and fails the test.
            MsgBox("The file [" & txtFile.Text & "] is in use.", MsgBoxStyle.Exclamation, "Import from CSV file")
            logMsg(Log.MessageType.Warning, "IMP: CSV file [" & txtFile.Text & "] in use..")
            Return False
        End Try

        rtbImport.Text = "Importing from: " & txtFile.Text & vbCrLf & vbCrLf
        rtbImport.AppendText("Start Frequency : " & Format(startFrequency, "###,###,##0") & " Hz" & vbCrLf)
        rtbImport.AppendText("Stop Frequency  : " & Format(stopFrequency, "###,###,##0") & " Hz" & vbCrLf)
        rtbImport.AppendText("Step Frequency  : " & Format(stepFrequency, "###,###,##0") & " Hz" & vbCrLf)
        rtbImport.AppendText("Point of Measure: " & Format(stepNr, "###,###,##0") & vbCrLf)

        ' The erase warning appears exactly when prepareToImport would regenerate all tables,
        ' because start or stop differs from the thumbwheels.
        If frmMain.twsStart.value = Me.startFrequency And frmMain.twsStop.value = Me.stopFrequency Then
        Else
            rtbImport.Text = rtbImport.Text & vbCrLf & "ALL CURRENT TABLES WILL BE ERASED"
        End If
        Return True
    End Function

    Public Sub readFile()
        Dim textLine As String
        Dim sItem() As String
        Dim idx As Integer
        Dim frequency As Single
        Dim swRatio As Single
        Dim rf As Single
        Dim row As DataRow
        Dim factor As Integer

        idx = 0
        factor = 100
        logMsg(Log.MessageType.Normal, "IMP: CSV start import from: [" & txtFile.Text & "].")
        logMsg(Log.MessageType.Normal, "IMP: CSV separator: [" & Me.separator & "].")

        Try
            Using sr As StreamReader = New StreamReader(txtFile.Text)
                ' The header line is read and discarded.
                textLine = sr.ReadLine()
                While sr.Peek() <> -1
                    textLine = sr.ReadLine()
                    sItem = Split(textLine, Me.separator)

                    Try
                        ' Data line idx is written into row idx of the table chosen by scanNumber.
                        row = dataTable(scanNumber).sweepTable.Rows(idx)
                        row("XValue") = Convert.ToInt32(sItem(1))
                        row("Freq") = Format(Convert.ToInt32(sItem(1)), "###,###,##0")
                        ' Field 2 holds hundredths of a dB, stored as a negative value. A field of
                        ' 1550 gives rf = -15.5.
                        rf = -1 * Convert.ToSingle(sItem(2)) / factor
                        row("YValue") = rf
                        ' Formatting -15.5 gives "-15.5", and the multiplication turns it into
                        ' 15.5, so column 4 holds the positive value rounded to one decimal.
                        row(4) = -1 * Format(rf, "#0.0")
                        row(3) = dBtoSwr(rf)
                        dataTable(scanNumber).updateCsv(idx, row.ItemArray)
                    Catch ex As Exception
                        logMsg(Log.MessageType.Warning, "IMP: CSV error reading data table [" & ex.Message & "].")
                    End Try
                    ' idx advances even after a failed line, so each later line still lands in its
                    ' own row.
                    idx = idx + 1
                End While
            End Using
            activePanel.Refresh()
            logMsg(Log.MessageType.Normal, "IMP: CSV imported records: [" & idx.ToString & "].")
            MsgBox("Data Table #" & scanNumber.ToString & " succesfully imported", , "Import Data Table")
        Catch ex As Exception
            logMsg(Log.MessageType.Error, "IMP: error: [" & ex.Message & ".]")
        End Try
        ' The table view and panel are refreshed whether the import succeeded or not.
        frmTable.Refresh()
        activePanel.redraw()
    End Sub

    Private Sub rbMultiScan1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMultiScan1.Click
        ' Multi-scan slots 1 to 3 select tab 1 of the main sweep control and mirror the choice on
        ' the main form.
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
        ' The SWR choice writes into table 0 on tab 0, which is also the default set on load.
        frmMain.tcSweep.SelectedIndex = 0
        scanNumber = 0
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        ' Only the file's existence is checked here. The frequency fields still come from the last
        ' testImportParameters run.
        If System.IO.File.Exists(txtFile.Text) Then
            ' The form closes only after a successful prepare and read. A step-count mismatch
            ' leaves it open.
            If prepareToImport() Then
                readFile()
                Me.Close()
            End If
        Else
            MsgBox("The file [" & txtFile.Text & "] does NOT exist." & vbCr & _
                "Please enter a valid existing CSV file.", MsgBoxStyle.Exclamation, "Import from CSV file")
        End If
    End Sub


    Private Sub btnFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFile.Click
        getImportFilename()
        ' If the chooser is cancelled, the test runs again on the name already in the box.
        If testImportParameters() = False Then
            logMsg(Log.MessageType.Warning, "IMP: CSV import closed by the user.")
            Me.Close()
        End If
    End Sub


End Class
End Namespace
