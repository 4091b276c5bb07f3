Imports System.IO

''' <summary>Jobs 20, 21 and 25: export and import of the data tables as CSV, print of a table.</summary>
<Collection("offline")>
Public Class FileTests
    Private ReadOnly app As OfflineApp

    Public Sub New(ByVal app As OfflineApp)
        Me.app = app
    End Sub

    Private Sub OpenDialog(ByVal item As Func(Of ToolStripMenuItem), ByVal dialog As Func(Of Form))
        ' A dialog closed just before ends its modal loop only once the loop runs again.
        app.Ui.WaitFor(Function() Not Application.OpenForms.Cast(Of Form).Contains(dialog()))
        Threading.Thread.Sleep(500)
        app.Ui.Post(Sub() item().PerformClick())
        Assert.True(app.Ui.WaitFor(Function() dialog().Visible), app.Ui.Run(Function() String.Join(",", Application.OpenForms.Cast(Of Form).Select(Function(f) f.Name & "/" & f.Visible & "/" & f.Text))))
    End Sub

    ''' <summary>Job 20: one table, then all four, with Setup's separator; an existing file is
    ''' kept when the user answers No to the overwrite question.</summary>
    <Fact>
    Public Sub ExportsOneTableAndAllTablesWithSetupSeparator()
        Dim one = Path.GetTempFileName() : File.Delete(one)
        Dim all = Path.GetTempFileName() : File.Delete(all)
        app.Ui.Run(Sub() reg.registryWrite("Main", "CsvSeparator", ","))
        OpenDialog(Function() F.frmMain.tsmExportTable, Function() F.frmExportCSV)
        app.Ui.Post(Sub()
                        F.frmExportCSV.txtFile.Text = one
                        F.frmExportCSV.rbSWR.PerformClick()
                        F.frmExportCSV.btnExport.PerformClick()
                    End Sub)
        Assert.Equal("Export Data Table", app.CloseMessageBox())
        Assert.Equal(7, app.Ui.Run(Function() F.frmExportCSV.rtbImport.Lines.Length))
        Dim lines = File.ReadAllLines(one)
        Assert.Equal("ROW,FREQ,RL0,SWR0", lines(0))
        Assert.Equal(SwrAnalyzer.maxCampioniFreq + 2, lines.Length)
        Assert.StartsWith("0," & app.Ui.Run(Function() SwrAnalyzer.dataTable(0).sweepTable.Rows(0)("XValue").ToString) & ",", lines(1))

        OpenDialog(Function() F.frmMain.tsmExportTable, Function() F.frmExportCSV)
        app.Ui.Post(Sub()
                        F.frmExportCSV.txtFile.Text = all
                        F.frmExportCSV.rbAll.PerformClick()
                        F.frmExportCSV.btnExport.PerformClick()
                    End Sub)
        app.CloseMessageBox()
        Assert.Equal("ROW,FREQ,RL0,SWR0,RL1,SWR1,RL2,SWR2,RL3,SWR3", File.ReadLines(all).First())
        Assert.Equal(10, File.ReadLines(all).Skip(1).First().Split(","c).Length)

        OpenDialog(Function() F.frmMain.tsmExportTable, Function() F.frmExportCSV)
        app.Ui.Post(Sub()
                        F.frmExportCSV.txtFile.Text = one
                        F.frmExportCSV.rbMultiScan1.PerformClick()
                        F.frmExportCSV.btnExport.PerformClick()
                    End Sub)
        Assert.Equal("Export to CSV file", app.CloseMessageBox())
        Assert.True(app.Ui.Run(Function() F.frmExportCSV.Visible))
        Assert.Equal("ROW,FREQ,RL0,SWR0", File.ReadLines(one).First())
        app.Ui.Run(Sub()
                       F.frmExportCSV.Close()
                       F.frmMain.tcSweep.SelectedIndex = 0
                       reg.registryWrite("Main", "CsvSeparator", ";")
                   End Sub)
        File.Delete(one) : File.Delete(all)
    End Sub

    ''' <summary>Job 20: an export that fails while writing (the table is shorter than the step
    ''' count) reports the error and leaves the file closed, for one table and for all.</summary>
    <Fact>
    Public Sub FailedExportLeavesTheFileClosed()
        Dim name = Path.GetTempFileName() : File.Delete(name)
        Dim steps = app.Ui.Run(Function() SwrAnalyzer.maxCampioniFreq)
        app.Ui.Run(Sub() SwrAnalyzer.maxCampioniFreq = steps + 10)
        Try
            For Each choice In {Function() F.frmExportCSV.rbSWR, Function() F.frmExportCSV.rbAll}
                OpenDialog(Function() F.frmMain.tsmExportTable, Function() F.frmExportCSV)
                app.Ui.Post(Sub()
                                F.frmExportCSV.txtFile.Text = name
                                choice().PerformClick()
                                F.frmExportCSV.btnExport.PerformClick()
                            End Sub)
                Assert.Equal("Export Data Table", app.CloseMessageBox())
                Using File.Open(name, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                End Using
                File.Delete(name)
            Next
        Finally
            app.Ui.Run(Sub() SwrAnalyzer.maxCampioniFreq = steps)
        End Try
    End Sub

    Private Shared Function WriteCsv(ByVal steps As Integer) As String
        Dim name = Path.GetTempFileName()
        Dim lines As New List(Of String) From {"ROW;FREQ;RL0;SWR0"}
        For i = 0 To steps
            lines.Add(i & ";" & (2000000 + i * 50000) & ";" & (500 + Math.Abs(i - steps \ 2) * 10) & ";150")
        Next
        File.WriteAllLines(name, lines)
        Return name
    End Function

    ''' <summary>Job 21: a file in the export format fills the SWR table, the table window and
    ''' the thumbwheels; a file with another row count gets the program's offer to change
    ''' DDS/SampleNr, and Cancel leaves the setting and the tables alone.</summary>
    <Fact>
    Public Sub ImportsCsvAndOffersToAdjustStepsOnOtherRowCount()
        Dim other = WriteCsv(100)
        app.Ui.Run(Sub() reg.registryWrite("Import", "ImportFile", other))
        OpenDialog(Function() F.frmMain.tsmImportCSV, Function() F.frmImportCSV)
        app.Ui.Post(Sub() F.frmImportCSV.btnImport.PerformClick())
        Assert.Equal("Import from CSV file", app.CloseMessageBox())
        Assert.Equal(600, app.Ui.Run(Function() CInt(reg.registryRead("DDS", "SampleNr", 600))))
        app.Ui.Run(Sub() F.frmImportCSV.Close())

        Dim good = WriteCsv(SwrAnalyzer.maxCampioniFreq)
        app.Ui.Run(Sub() reg.registryWrite("Import", "ImportFile", good))
        OpenDialog(Function() F.frmMain.tsmImportCSV, Function() F.frmImportCSV)
        Assert.Equal("Start Frequency : 2,000,000 Hz", app.Ui.Run(Function() F.frmImportCSV.rtbImport.Lines(2)))
        app.Ui.Post(Sub() F.frmImportCSV.btnImport.PerformClick())
        Assert.Equal("Import Data Table", app.CloseMessageBox())
        app.WaitForMain()
        app.Ui.Run(Sub() F.frmMain.btnTable.PerformClick())
        Assert.Equal(2000000, app.Ui.Run(Function() CInt(F.frmMain.twsStart.value)))
        Assert.Equal(32000000, app.Ui.Run(Function() CInt(F.frmMain.twsStop.value)))
        Assert.Equal(-5.0F, app.Ui.Run(Function() CSng(F.frmTable.DataGridView1.Rows(300).Cells("YValue").Value)))
        Assert.Equal("17,000,000", app.Ui.Run(Function() CStr(F.frmTable.DataGridView1.Rows(300).Cells("Freq").Value)))
        app.Ui.Run(Sub() F.frmMain.btnTable.PerformClick())
        File.Delete(other) : File.Delete(good)
    End Sub

    ''' <summary>Job 21: a remembered file that is no export CSV gets its message, then the chooser
    ''' again; cancelling it repeats the message and closes the import.</summary>
    <Fact>
    Public Sub ImportOffersTheChooserAgainAfterABadFile()
        Dim bad = Path.GetTempFileName()
        File.WriteAllText(bad, "hello" & vbLf)
        app.Ui.Run(Sub() reg.registryWrite("Import", "ImportFile", bad))
        app.Ui.WaitFor(Function() Not Application.OpenForms.Cast(Of Form).Contains(F.frmImportCSV))
        app.WaitForMain()
        app.Ui.Post(Sub() F.frmMain.tsmImportCSV.PerformClick())
        Assert.Equal("Import from CSV file", app.CloseMessageBox())
        Dim chooser = Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso f.Text = "Import data table")
        Assert.True(app.Ui.WaitFor(Function() chooser() IsNot Nothing))
        app.Ui.Run(Sub() chooser().Close())
        Assert.Equal("Import from CSV file", app.CloseMessageBox())
        File.Delete(bad)
    End Sub

    ''' <summary>Job 25: Print Preview leaves the document to the preview dialog's own controller
    ''' and frees it again (Mono keeps a preview's controller on it); the table print draws the
    ''' title and, under it, the rows of the table. The page is drawn on a bitmap, not sent to the
    ''' printer.</summary>
    <Fact>
    Public Sub PrintTablePageShowsRowsUnderTitle()
        OpenDialog(Function() F.frmMain.tsmPrintTable, Function() F.frmPrintTable)
        app.CloseMessageBox(3)
        app.Ui.Post(Sub() F.frmPrintTable.btnPrintPreview.PerformClick())
        Assert.True(app.Ui.WaitFor(Function() F.frmPrintTable.PrintPreviewDialog1.Visible))
        app.Ui.Run(Sub() F.frmPrintTable.PrintPreviewDialog1.Close())
        Assert.True(app.Ui.WaitFor(Function() Not F.frmPrintTable.PrintPreviewDialog1.Visible AndAlso F.frmPrintTable.PrintDocument1.PrintController Is Nothing))
        Dim inkRows = app.Ui.Run(Function()
                                     Dim page = PrintOnBitmap(F.frmPrintTable.PrintDocument1)
                                     F.frmPrintTable.Close()
                                     Dim rows As New List(Of Integer)
                                     For y = 100 To 999
                                         For x = 100 To 749
                                             If page.GetPixel(x, y).R < 128 Then rows.Add(y) : Exit For
                                         Next
                                     Next
                                     Return rows
                                 End Function)
        Assert.InRange(inkRows.First(), 100, 120)
        Assert.InRange(inkRows.Count, 500, 900)
        Assert.InRange(inkRows.Last(), 950, 999)
    End Sub
End Class
