Imports System.IO

''' <summary>The graph: exported as one image, and printed below the title.</summary>
<Collection("offline")>
Public Class GraphTests
    Private ReadOnly app As OfflineApp

    Public Sub New(ByVal app As OfflineApp)
        Me.app = app
    End Sub

    ''' <summary>The SWR table gets a flat -15 dB line with a dip to -25 dB, through scanData's own
    ''' row update.</summary>
    Private Sub FillSwrTable()
        F.frmMain.tcSweep.SelectedIndex = 0
        Dim rows = CommonFunctions.dataTable(0).sweepTable.Rows
        For i As Integer = 0 To rows.Count - 1
            Dim row = rows(i).ItemArray
            row(1) = If(Math.Abs(i - rows.Count \ 2) < 20, -25.0!, -15.0!)
            CommonFunctions.dataTable(0).updateCsv(i, row)
        Next
    End Sub

    Private Shared Function Count(ByVal img As Bitmap, ByVal test As Func(Of Color, Boolean), Optional ByVal fromY As Integer = 0) As Integer
        Dim n = 0
        For y As Integer = fromY To img.Height - 1
            For x As Integer = 0 To img.Width - 1
                If test(img.GetPixel(x, y)) Then n += 1
            Next
        Next
        Return n
    End Function

    ''' <summary>Job 23: the image joins the level scale (with its values), the screen with the
    ''' trace and the frequency scale.</summary>
    <Fact>
    Public Sub ExportedImageJoinsTheScalesAndHoldsTheTrace()
        Dim result = app.Ui.Run(Function()
                                    FillSwrTable()
                                    Dim p = F.frmMain.PanelSWR1
                                    Dim u = p.Controls("ScaleUnitY1"), s = p.Controls("ScaleScreen1"), fq = p.Controls("Scalefrequency1")
                                    Dim img = p.exportGraph()
                                    Dim trace = Color.FromArgb(reg.registryRead("Color", "Graph1Print", Color.DarkBlue.ToArgb)).ToArgb
                                    Dim scaleInk = Count(img.Clone(New Rectangle(0, 0, u.Width, u.Height), img.PixelFormat), Function(c) c.GetBrightness < 0.3)
                                    Return Tuple.Create(img.Size, New Size(Math.Max(u.Width + s.Width, fq.Width), Math.Max(u.Height, s.Height) + fq.Height),
                                                        Count(img, Function(c) c.ToArgb = trace), s.Width, scaleInk)
                                End Function)
        Assert.Equal(result.Item2, result.Item1)
        Assert.True(result.Item3 >= result.Item4 \ 2, "trace pixels: " & result.Item3)
        Assert.True(result.Item5 > 100, "level scale ink: " & result.Item5)
    End Sub

    ''' <summary>Job 23: File > Export Graphic under a name ending in .jpeg writes a JPEG image.</summary>
    <Fact>
    Public Sub ExportGraphicWritesJpegForJpegName()
        Dim name = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".jpeg")
        app.WaitForMain()
        app.Ui.Post(Sub() F.frmMain.tsmExportGraph.PerformClick())
        Dim field = Function(n As String) GetType(FileDialog).GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F.frmMain.SaveFileDialog1)
        Assert.True(app.Ui.WaitFor(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.Visible AndAlso f.Text = "Export graphic")))
        app.Ui.Run(Sub()
                       CType(field("fileNameComboBox"), ComboBox).Text = name
                       CType(field("openSaveButton"), Button).PerformClick()
                   End Sub)
        Assert.True(app.Ui.WaitFor(Function() File.Exists(name)))
        Dim head = File.ReadAllBytes(name).Take(2).ToArray()
        File.Delete(name)
        Assert.Equal({&HFF, &HD8}, head)
    End Sub

    ''' <summary>Job 24: with the small preview drawn (its hidden "Printing" window keeps the
    ''' focus under Mono), a click into the title gives it the keyboard focus; the title typed is
    ''' kept in Notes/UserTitle.</summary>
    <Fact>
    Public Sub PrintTitleTakesTheFocusWhenClicked()
        app.WaitForMain()
        app.Ui.Post(Sub() F.frmMain.tsmPrintGraph.PerformClick())
        Assert.True(app.Ui.WaitFor(Function() F.frmPrintGraph.Visible))
        Dim focused = app.Ui.Run(Function()
                                     F.frmPrintGraph.PrintPreviewControl1.Refresh()
                                     GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F.frmPrintGraph.rtbTitle, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                                     Dim r = F.frmPrintGraph.rtbTitle.Focused
                                     F.frmPrintGraph.rtbTitle.Text = "Dipole"
                                     F.frmPrintGraph.Close()
                                     Return r
                                 End Function)
        Assert.True(focused)
        Assert.Equal("Dipole", app.Ui.Run(Function() CStr(reg.registryRead("Notes", "UserTitle", ""))))
    End Sub

    ''' <summary>The table's value columns: from scale 1 to scale 2 they are renamed and both
    ''' filled; a whole-sweep update writes the return loss (column 4) beside the SWR.</summary>
    <Fact>
    Public Sub TableColumnsFollowTheScaleAndTheWholeSweepUpdate()
        Dim r = app.Ui.Run(Function()
                               Dim t = CommonFunctions.dataTable(3)
                               t.convertScale(1)
                               t.convertScale(2)
                               Dim row = t.sweepTable.Rows(0)
                               Dim scale2 = t.sweepTable.Columns(3).ColumnName & " " & CStr(row(3)) & "|" & CStr(row(4))
                               t.convertScale(3)
                               t.clearTable()
                               Dim before = CStr(t.sweepTable.Rows(1)(4))
                               ' Sample 2600 (40 + 10 * 256) for rows 0 and 1, from byte 4.
                               t.updateTable(3, 0, 0, New Byte() {0, 0, 0, 0, 40, 10, 40, 10, 0, 0})
                               Dim updated = CStr(t.sweepTable.Rows(1)(4))
                               t.convertScale(3)
                               Dim result = {scale2, before, updated, CStr(t.sweepTable.Rows(1)(4))}
                               t.clearTable()
                               Return result
                           End Function)
        Assert.Equal("dB 30.00|30.00", r(0))
        Assert.NotEqual(r(1), r(2))
        Assert.Equal(r(3), r(2))
    End Sub

    ''' <summary>Job 23 (frequency scale): a sweep 60 kHz wide shows its frequencies in MHz to the
    ''' kHz.</summary>
    <Fact>
    Public Sub FrequencyScaleShowsANarrowSweepInMHz()
        Dim texts = app.Ui.Run(Function()
                                   F.frmMain.tcSweep.SelectedIndex = 0
                                   Dim rows = CommonFunctions.dataTable(0).sweepTable.Rows
                                   Dim start = CInt(rows(0)("XValue")), stepHz = CInt(rows(1)("XValue")) - start, n = rows.Count - 1
                                   Dim fq = DirectCast(F.frmMain.PanelSWR1.Controls("Scalefrequency1"), scaleFrequency)
                                   CommonFunctions.dataTable(0).regenerateTable(14200000, 100, n, 3)
                                   fq.Refresh()
                                   Dim r = {fq.lblStart.Text, fq.lblCenter.Text}
                                   CommonFunctions.dataTable(0).regenerateTable(start, stepHz, n, 3)
                                   fq.Refresh()
                                   Return r
                               End Function)
        Assert.Equal({"14.200 MHz", "14.230 MHz"}, texts)
    End Sub

    <Fact>
    Public Sub PrintedPageHoldsTheGraphBelowTheTitle()
        Dim page = app.Ui.Run(Function()
                                  FillSwrTable()
                                  Return PrintOnBitmap(F.frmPrintGraph.PrintDocument1)
                              End Function)
        ' The title is the first inked row; the graph's top edge is the first row inked across over
        ' half the page, and the blue trace lies below it.
        Dim ink = Function(c As Color) c.R < 200 OrElse c.G < 200 OrElse c.B < 200
        Dim rows = Enumerable.Range(0, page.Height).Select(Function(y) Enumerable.Range(0, page.Width).Count(Function(x) ink(page.GetPixel(x, y)))).ToList()
        Dim titleY = rows.FindIndex(Function(n) n > 0)
        Dim frameY = rows.FindIndex(Function(n) n > page.Width \ 2)
        Assert.InRange(titleY, 1, page.Height \ 4)
        Assert.True(frameY > titleY + 5, "title " & titleY & ", graph top " & frameY)
        Assert.True(Count(page, Function(c) c.B > c.R + 60 AndAlso c.B > c.G + 60, frameY) > 50)
    End Sub
End Class
