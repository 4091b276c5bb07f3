' Exports the sweep data tables held in the shared dataTable array to a delimited text file,
' either one chosen table or all of them side by side. Load restores window position, size,
' separator and last file path from the registry, and FormClosing writes them back. Each radio
' button sets scanNumber, switches the main form's sweep tab and rebuilds the summary text. The
' export button confirms any overwrite, deletes the old file and calls one of the two writers,
' which scale values by 100 before writing. The form then closes whether or not the export
' succeeded.
Imports System.IO
Namespace SwrAnalyzer
Public Class frmExportCSV
    'ExportCSV
    Private frmPos As Point
    ''' <summary>
    ''' Holds the window size as a point: X is the width and Y is the height, and it is assigned to
    ''' Me.Size on Load.
    ''' </summary>
    Private frmSize As Point
    Dim startFrequency As Single
    Dim stopFrequency As Single
    Dim stepFrequency As Single
    Dim frequency As Single
    Dim stepNr As Integer
    ''' <summary>
    ''' Read once on Load from the Main registry section, defaulting to ";", and used between every
    ''' header name and field in both writers.
    ''' </summary>
    Dim separator As String


    ''' <summary>
    ''' Persists geometry and the chosen path so the next Load can restore them.
    ''' </summary>
    Private Sub frmExportCSV_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' If either coordinate is negative, the origin is stored instead, so the next Load places
        ' the form at 0,0 rather than off the visible area.
        If Me.Location.X < 0 Or Me.Location.Y < 0 Then
            ' Save the windows last position
            reg.registryWrite("Export", "ExportCSVPosX", 0)
            reg.registryWrite("Export", "ExportCSVPosY", 0)

        Else
            'Save the parameters
            reg.registryWrite("Export", "ExportCSVPosX", Me.Location.X)
            reg.registryWrite("Export", "ExportCSVPosY", Me.Location.Y)

        End If
        ' Save the windows last size
        reg.registryWrite("Export", "ExportCSVWidth", Me.Size.Width)
        reg.registryWrite("Export", "ExportCSVHeight", Me.Size.Height)
        ' Saved trimmed, so the next Load shows the path without surrounding spaces.
        reg.registryWrite("Export", "ExportFile", txtFile.Text.Trim)

        Log.logMsg(Log.MessageType.Normal, "EXP: completed.")
    End Sub

    ''' <summary>
    ''' Defaults apply on first use: position 0,0, size 450 by 300, and SwrTable.csv in the data
    ''' directory.
    ''' </summary>
    Private Sub frmExportCSV_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Read the last windows poistion and size and restore it.
        frmPos.X = reg.registryRead("Export", "ExportCSVPosX", 0)
        frmPos.Y = reg.registryRead("Export", "ExportCSVPosY", 0)
        Me.Location = frmPos

        frmSize.X = reg.registryRead("Export", "ExportCSVWidth", 450)
        frmSize.Y = reg.registryRead("Export", "ExportCSVHeight", 300)
        Me.Size = frmSize
        separator = reg.registryRead("Main", "CsvSeparator", ";")
        Log.logTitle("Start Export CSV file")
        txtFile.Text = reg.registryRead("Export", "ExportFile", getdataDir() & "\SwrTable.csv")

        ' Calling the All handler directly puts the main form on the first tab, resets scanNumber
        ' and fills the summary before the user touches anything.
        rbAll_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' The All and SWR choices both use table 0 and tab 0; they differ only in which writer
    ''' btnExport_Click later calls.
    ''' </summary>
    Private Sub rbAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbAll.Click
        frmMain.tcSweep.SelectedIndex = 0
        scanNumber = 0
        getExportParameters()
    End Sub
    ''' <summary>
    ''' Same effect as rbAll_Click; exportOneTable then sees rbSWR checked and picks table 0.
    ''' </summary>
    Private Sub rbSWR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSWR.Click
        frmMain.tcSweep.SelectedIndex = 0
        scanNumber = 0
        getExportParameters()
    End Sub
    ''' <summary>
    ''' Sets scanNumber, checks the matching scan button on the main form and shows its second tab,
    ''' so both forms point at the same scan; the handlers for scans 2 and 3 follow this pattern.
    ''' </summary>
    Private Sub rbMultiScan1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMultiScan1.Click
        scanNumber = 1
        frmMain.rbMultiScan1.Checked = True
        frmMain.tcSweep.SelectedIndex = 1
        getExportParameters()
    End Sub
    Private Sub rbMultiScan2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMultiScan2.Click
        scanNumber = 2
        frmMain.rbMultiScan2.Checked = True
        frmMain.tcSweep.SelectedIndex = 1
        getExportParameters()
    End Sub
    Private Sub rbMultiScan3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMultiScan3.Click
        scanNumber = 3
        frmMain.rbMultiScan3.Checked = True
        frmMain.tcSweep.SelectedIndex = 1
        getExportParameters()
    End Sub
    ''' <summary>
    ''' Both writers open the file in append mode, so deleting it here is what makes a Yes answer an
    ''' overwrite; a No answer leaves the file and the form as they are.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        '' Check if the file exist.
        If File.Exists(txtFile.Text) Then
            Dim result As DialogResult = MsgBox("The file [" & txtFile.Text & "] already exist." & Chr(13) & "Do you want to overwrite it ?",  _
                                                MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Export to CSV file")
            If result = DialogResult.Yes Then
                Call Log.logMsg(Log.MessageType.Warning, "EXP: file [" & txtFile.Text & "] already exists, overwrite.")
                File.Delete(txtFile.Text)

            Else
                Call Log.logMsg(Log.MessageType.Warning, "EXP: CSV export closed by the user.")
                Exit Sub
            End If

        End If

        ' Only rbAll selects the multi-table writer; every other checked button goes to
        ' exportOneTable, which works out its table from the same buttons.
        If rbAll.Checked Then
            exportAllTable(txtFile.Text)

        Else
            exportOneTable(txtFile.Text)

        End If

        ' Runs even after a writer reports an error, since the writers catch their own exceptions
        ' and return normally; closing also triggers FormClosing, which saves the path.
        Me.Close()
    End Sub

    ''' <summary>
    ''' The summary is rebuilt afterwards so it shows the newly chosen path.
    ''' </summary>
    Private Sub btnFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFile.Click
        getExportFilename()
        getExportParameters()
    End Sub

    ''' <summary>
    ''' Assigning Text first clears any earlier summary, so repeated clicks never stack up lines. If
    ''' no radio button is checked, no table line is added.
    ''' </summary>
    Private Sub getExportParameters()
        rtbImport.Text = "Exporting to: " & txtFile.Text & vbCrLf
        rtbImport.AppendText("Separator character: [ " & separator & " ]" & vbCrLf & vbCrLf)
        rtbImport.AppendText("Start Frequency : " & Format(frmMain.twsStart.value, "###,###,##0") & " Hz" & vbCrLf)
        rtbImport.AppendText("Point of Measure: " & Format(maxCampioniFreq, "###,###,##0") & vbCrLf)
        If rbAll.Checked Then
            rtbImport.Text += vbCrLf & "Export ALL TABLES"

        ElseIf rbSWR.Checked Then
            rtbImport.Text += vbCrLf & "Export SWR Table"

        ElseIf rbMultiScan1.Checked Then
            rtbImport.Text += vbCrLf & "Export MultiScan Table #1"

        ElseIf rbMultiScan2.Checked Then
            rtbImport.Text += vbCrLf & "Export MultiScan Table #2"

        ElseIf rbMultiScan3.Checked Then
            rtbImport.Text += vbCrLf & "Export MultiScan Table #3"

        End If

    End Sub

    Private Sub getExportFilename()
        With SaveFileDialog1
            .Title = "Export data table"
            .InitialDirectory = getdataDir()
            .Filter = "CSV files (*.csv)|*.csv|Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FileName = "SwrTable.csv"
        End With
        ' On cancel txtFile keeps its previous path.
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtFile.Text = SaveFileDialog1.FileName
            Call Log.logMsg(Log.MessageType.Warning, "EXP: cvs file [" & txtFile.Text & "]")
        End If
    End Sub

    ''' <summary>
    ''' Writes one table: each row has the index, the frequency from XValue, then two values scaled
    ''' by precisione and rounded to whole numbers.
    ''' </summary>
    Private Sub exportOneTable(ByVal filename As String)
        Dim precisione As Integer = 100
        Dim swrRow As DataRow
        Dim swr_Value As Single
        Dim rl_Value As Single
        Dim csvFile As System.IO.StreamWriter
        Dim occur As Short
        Call Log.logMsg(Log.MessageType.Normal, "EXP: start exporting [" & txtFile.Text & "]")
        Try
            'Create the file
            csvFile = New System.IO.StreamWriter(filename, True)
            Call Log.logMsg(Log.MessageType.Normal, "EXP: Open file: " & filename & ".")

            ' Write the header.
            If rbSWR.Checked Then
                Call Log.logMsg(Log.MessageType.Normal, "EXP: Export SWR Table")
                ' The header suffix and occur both come from the checked button: SWR maps to table
                ' 0 and scans 1 to 3 to tables 1 to 3.
                csvFile.Write("ROW" & separator & "FREQ" & separator & "RL0" & separator & "SWR0" & Chr(13) & Chr(10))
                occur = 0

            ElseIf rbMultiScan1.Checked Then
                Call Log.logMsg(Log.MessageType.Normal, "EXP: Export MultiScan Table #1")
                csvFile.Write("ROW" & separator & "FREQ" & separator & "RL1" & separator & "SWR1" & Chr(13) & Chr(10))
                occur = 1

            ElseIf rbMultiScan2.Checked Then
                Call Log.logMsg(Log.MessageType.Normal, "EXP: Export MultiScan Table #2")
                csvFile.Write("ROW" & separator & "FREQ" & separator & "RL2" & separator & "SWR2" & Chr(13) & Chr(10))
                occur = 2
            ElseIf rbMultiScan3.Checked Then
                Call Log.logMsg(Log.MessageType.Normal, "EXP: Export MultiScan Table #3")
                csvFile.Write("ROW" & separator & "FREQ" & separator & "RL3" & separator & "SWR3" & Chr(13) & Chr(10))
                occur = 3
            End If

            ' The upper bound is inclusive, so rows 0 through maxCampioniFreq are written and the
            ' table must contain that many plus one rows.
            For i As Integer = 0 To maxCampioniFreq
                csvFile.Write(i.ToString & separator & dataTable(occur).sweepTable.Rows(i).Item("XValue").ToString)
                swrRow = dataTable(occur).sweepTable.Rows(i)
                ' Example: a YValue of 1.5 gives Round(150) = 150, written as -150.
                swr_Value = CSng(-1 * Math.Round(swrRow.Item("YValue") * precisione, 0))
                ' Column 3 is tested as text; any value containing "Inf" is written as 99 * 100 =
                ' 9900 instead of being converted.
                If InStr(1, swrRow.Item(3), "Inf", vbBinaryCompare) > 0 Then
                    rl_Value = CSng(99 * precisione)

                Else
                    ' Example: 12.345 becomes Round(1234.5, 0); Math.Round uses banker's rounding,
                    ' giving 1234.
                    rl_Value = CSng(Math.Round(CSng(swrRow.Item(3)) * precisione, 0))
                End If
                csvFile.Write(separator & swr_Value.ToString & separator & rl_Value.ToString & Chr(13) & Chr(10)) ' "i. \t swr \t rl
            Next


        Catch ex As Exception
            Call Log.logMsg(Log.MessageType.Error, "EXP: file [" & filename & "] error: [" & ex.Message & ".]")
            ' The writer is closed only if it was opened; the Exit Sub skips the success message.
            If csvFile IsNot Nothing Then csvFile.Close()
            MsgBox("Error exporting the data table." & Chr(13) & ex.Message, MsgBoxStyle.Critical, "Export Data Table")
            Exit Sub
        End Try
        csvFile.Close()
        Call Log.logMsg(Log.MessageType.Normal, "EXP: [" & maxCampioniFreq.ToString & "] records written.")
        Call Log.logMsg(Log.MessageType.Normal, "EXP: Close file: " & filename & ".")
        ' occur is the table number shown to the user, 0 for the SWR table.
        MsgBox("Data Table #" & occur.ToString & " succesfully exported to: " & filename, MsgBoxStyle.Information, "Export Data Table")

    End Sub
    ''' <summary>
    ''' Writes every table on one line per frequency step. Frequency comes from table 0 only, so all
    ''' tables are expected to share the same steps and row count.
    ''' </summary>
    Private Sub exportAllTable(ByVal fileName As String)
        Dim precisione As Integer = 100
        Dim swrRow As DataRow
        Dim swr_Value As Single
        Dim rl_Value As Single
        Dim csvFile As System.IO.StreamWriter
        Call Log.logMsg(Log.MessageType.Normal, "EXP: start exporting [" & txtFile.Text & "]")
        Try
            'Create the file
            csvFile = New System.IO.StreamWriter(fileName, True)
            Call Log.logMsg(Log.MessageType.Normal, "EXP: open file [" & fileName & "].")

            ' Write the header.
            csvFile.Write("ROW" & separator & "FREQ" & separator & "RL0" & separator & "SWR0" & separator & _
                                  "RL1" & separator & "SWR1" & separator & _
                                  "RL2" & separator & "SWR2" & separator & _
                                  "RL3" & separator & "SWR3" & Chr(13) & Chr(10))

            For i As Integer = 0 To maxCampioniFreq
                csvFile.Write(i.ToString & separator & dataTable(0).sweepTable.Rows(i).Item("XValue").ToString)
                ' DATA_TABLE_NR is an inclusive bound; each table adds a value pair, and the
                ' header names four groups, matching DATA_TABLE_NR = 3.
                For d As Short = 0 To DATA_TABLE_NR
                    swrRow = dataTable(d).sweepTable.Rows(i)
                    swr_Value = CSng(-1 * Math.Round(swrRow.Item("YValue") * precisione, 0))
                    If InStr(1, swrRow.Item(3), "Inf", vbBinaryCompare) > 0 Then
                        rl_Value = CSng(99 * precisione)

                    Else
                        rl_Value = CSng(Math.Round(CSng(swrRow.Item(3)) * precisione, 0))
                    End If
                    csvFile.Write(separator & swr_Value.ToString & separator & rl_Value.ToString)
                Next
                ' The line ends only after every table's pair has been written, keeping one row
                ' per frequency step.
                csvFile.Write(Chr(13) & Chr(10))
            Next
        Catch ex As Exception
            Call Log.logMsg(Log.MessageType.Error, "EXP: file [" & fileName & "] error: [" & ex.Message & ".]")
            If csvFile IsNot Nothing Then csvFile.Close()
            MsgBox("Error exporting the data table." & Chr(13) & ex.Message, MsgBoxStyle.Critical, "Export Data Table")
            Exit Sub
        End Try
        ' Reached only when the loop finished without an exception, since the Catch branch exits
        ' early.
        csvFile.Close()
        Call Log.logMsg(Log.MessageType.Normal, "EXP: [" & maxCampioniFreq.ToString & "] records written.")
        Call Log.logMsg(Log.MessageType.Normal, "EXP: close file [" & fileName & "].")
        MsgBox("Data Table succesfully exported to: " & fileName, MsgBoxStyle.Information, "Export Data Table")
    End Sub
End Class
End Namespace
