Imports System.Reflection
Imports System.Text.RegularExpressions

''' <summary>The windows beside the graph that need no board: Notes (job 17) and Placeholders
''' (job 18), and the graph's middle click that drops placeholders.</summary>
<Collection("offline")>
Public Class WindowOfflineTests
    Private ReadOnly app As OfflineApp

    Public Sub New(ByVal app As OfflineApp)
        Me.app = app
        app.WaitForMain()
    End Sub

    ''' <summary>A mouse button released on the graph at x, y, as the user's click raises it.</summary>
    Friend Shared Sub ClickGraph(ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        Dim screen = F.frmMain.PanelSWR1.Controls.Find("ScaleScreen1", True)(0)
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(screen, {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    ''' <summary>A click on a check box, as the user's click raises it.</summary>
    Friend Shared Sub ClickBox(ByVal box As CheckBox)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
    End Sub

    Private Function Setting(ByVal section As String, ByVal key As String) As String
        Return app.Ui.Run(Function() CStr(reg.registryRead(section, key, "")))
    End Function

    ''' <summary>Job 17: the notes are saved for the next start as the exit saves them; text over
    ''' 1024 characters is cut to 1024.</summary>
    <Fact>
    Public Sub NotesAreKeptForTheNextStartUpTo1024Characters()
        app.Ui.Run(Sub()
                       F.frmMain.btnNotes.PerformClick()
                       F.frmNotes.rtbNotes.Text = "Dipole 20 m, feed at 10 m"
                       F.frmNotes.saveNotes()
                   End Sub)
        Assert.Equal("Dipole 20 m, feed at 10 m", Setting("Notes", "UserNotes"))
        app.Ui.Run(Sub()
                       F.frmNotes.userNotes = New String("x"c, 1030)
                       F.frmNotes.saveNotes()
                       F.frmNotes.btnClose.PerformClick()
                   End Sub)
        Assert.Equal(1024, Setting("Notes", "UserNotes").Length)
        Assert.False(app.Ui.Run(Function() F.frmNotes.Visible))
    End Sub

    ''' <summary>Job 14: the cursor over the graph shows its row in the main window and the
    ''' marker window; a left click puts M1 and a right click M2 on the rows under the mouse.</summary>
    <Fact>
    Public Sub GraphMouseShowsTheCursorAndPutsMarkers()
        Dim r = app.Ui.Run(Function()
                               Dim screen = F.frmMain.PanelSWR1.Controls.Find("ScaleScreen1", True)(0)
                               Dim row = Function(x As Integer) CStr(CommonFunctions.dataTable(0).sweepTable.Rows(CInt(x / CSng(screen.Width / CommonFunctions.maxCampioniFreq)))("Freq"))
                               Dim w = screen.Width
                               GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(screen, {New MouseEventArgs(MouseButtons.None, 0, w \ 2, 40, 0)})
                               screen.Refresh()
                               ClickGraph(MouseButtons.Left, w \ 4, 40)
                               ClickGraph(MouseButtons.Right, w - 1, 40)
                               Return {row(w \ 2), F.frmMain.tbCursorFreqSwr.Text, F.frmMarker.lblX.Text, row(w \ 4), F.frmMarker.nudX1lbl.Text, row(w - 1), F.frmMarker.nudX2lbl.Text}
                           End Function)
        Assert.Equal({r(0), r(0), r(0), r(3), r(3), r(5), r(5)}, r)
        Assert.NotEqual(r(3), r(5))
    End Sub

    ''' <summary>Jobs 9 and 13: the thumbwheel arrows step their digit up and down, with the scroll
    ''' events that Mono raises (OldValue -1).</summary>
    <Fact>
    Public Sub ThumbwheelArrowsStepTheirDigitUpAndDown()
        Dim values = app.Ui.Run(Function()
                                    Dim tws = F.frmMain.twsStart
                                    Dim bar = tws.Controls.OfType(Of VScrollBar)().First(Function(b) CInt(b.Tag) = 10000000)
                                    Dim click = Sub(type As ScrollEventType, newValue As Integer) GetType(ScrollBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar, {New ScrollEventArgs(type, newValue)})
                                    tws.value = 1000000
                                    click(ScrollEventType.SmallDecrement, -1)
                                    Dim up = tws.value
                                    click(ScrollEventType.SmallIncrement, 1)
                                    Return {up, tws.value}
                                End Function)
        Assert.Equal({11000000, 1000000}, values)
    End Sub

    ''' <summary>Job 18: middle clicks on the graph (cursor position on) list placeholders in the
    ''' grid; Delete removes the selected one, and the last one empties the grid.</summary>
    <Fact>
    Public Sub PlaceholderGridListsMiddleClicksAndDeleteRemovesThem()
        app.Ui.Run(Sub()
                       CommonFunctions.placeHolderList.Clear()
                       ClickGraph(MouseButtons.Middle, 100, 50)
                       ClickGraph(MouseButtons.Middle, 200, 50)
                       F.frmPlaceHolder.Show()
                   End Sub)
        Dim grid = Function() app.Ui.Run(Function() String.Join(" | ", F.frmPlaceHolder.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join(";", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value))))))
        Dim rows = app.Ui.Run(Function() CommonFunctions.placeHolderList.Select(Function(p) p.Row).ToArray())
        Assert.Equal(2, rows.Length)
        Dim freq = app.Ui.Run(Function() CStr(CommonFunctions.dataTable(0).sweepTable.Rows(rows(1))("Freq")))
        Assert.Equal("0;" & rows(0) & ";" & app.Ui.Run(Function() CStr(CommonFunctions.dataTable(0).sweepTable.Rows(rows(0))("Freq"))) & " | 1;" & rows(1) & ";" & freq, grid())
        app.Ui.Run(Sub()
                       F.frmPlaceHolder.DataGridView1.CurrentCell = F.frmPlaceHolder.DataGridView1.Rows(0).Cells(0)
                       F.frmPlaceHolder.btnDelete.PerformClick()
                   End Sub)
        Assert.Equal("1;" & rows(1) & ";" & freq, grid())
        app.Ui.Run(Sub() F.frmPlaceHolder.btnDelete.PerformClick())
        Assert.Equal("", grid())
        app.Ui.Run(Sub() F.frmPlaceHolder.btnClose.PerformClick())
    End Sub

    ''' <summary>Job 19: a dip whose lower side meets an "Inf" SWR before any row above 1.5 is
    ''' analysed, the "Inf" row taken as the lower edge.</summary>
    <Fact>
    Public Sub SwrAnalyzeTakesAnInfRowAsTheLowerEdge()
        Dim r = app.Ui.Run(Function()
                               F.frmMain.tcSweep.SelectedIndex = 0
                               Dim t = CommonFunctions.dataTable(0)
                               For i = 0 To t.sweepTable.Rows.Count - 1
                                   Dim row = t.sweepTable.Rows(i).ItemArray
                                   row(3) = If(i = 290, "Inf", If(Math.Abs(i - 300) < 20, "1.2", "3.0"))
                                   row(5) = 100 + Math.Abs(i - 300)
                                   t.updateCsv(i, row)
                               Next
                               F.frmMain.btnSwrAnalyze.PerformClick()
                               Dim text = F.frmSwrAnalyze.rtbSwrAnalysis.Text
                               F.frmSwrAnalyze.btnClose.PerformClick()
                               Dim x = Function(i As Integer) CSng(t.sweepTable.Rows(i)("Freq"))
                               Return {text, "1. Resonace at: " & CStr(t.sweepTable.Rows(300)("Freq")), "BandWidth @1.5SWR : " & Format((x(320) - x(290)) / 1000, "###,###,##0") & " KHz"}
                           End Function)
        Assert.StartsWith(r(1), r(0))
        Assert.Contains(r(2), r(0))
    End Sub
End Class

''' <summary>The windows that read the rows of a sweep from the board stand-in (its load resonates
''' at 14.2 MHz, SWR 1.25): Marker (job 15), Table (job 16), SWR Analyze (job 19).</summary>
<Collection("online")>
Public Class WindowOnlineTests
    Private ReadOnly app As OnlineApp

    Public Sub New(ByVal app As OnlineApp)
        Me.app = app
        app.WaitForMain()
        app.Ui.Run(Sub() F.frmMain.tcSweep.SelectedIndex = 0)
    End Sub

    ''' <summary>Job 15 (the window open during the sweep): Min and Max put M1 on the dip and M2
    ''' on the worst row, with their SWR and the bandwidth; M1->Start and M2->Stop set the
    ''' thumbwheels; Show, On top and the marker rows are saved for the next start; one click on
    ''' Close hides it.</summary>
    <Fact>
    Public Sub MarkerMinMaxBandwidthAndThumbwheels()
        app.Ui.Run(Sub() F.frmMain.btnMarker.PerformClick())
        Assert.True(app.SweepAroundTheDip())
        app.Ui.Run(Sub()
                       F.frmMarker.btnMin.PerformClick()
                       F.frmMarker.btnMax.PerformClick()
                   End Sub)
        Dim m = app.Ui.Run(Function() {F.frmMarker.nudX1lbl.Text, F.frmMarker.lblX1.Text, F.frmMarker.nudX2lbl.Text, F.frmMarker.lblX1X2.Text})
        Dim x = app.Ui.Run(Function() {F.frmMarker.nudX1.Value, F.frmMarker.nudX2.Value}.Select(Function(r) CInt(CommonFunctions.dataTable(0).sweepTable.Rows(r)("XValue"))).ToArray())
        Assert.Matches("^14,(19\d|20\d),\d{3}$", m(0))
        Assert.Equal("1.25", m(1))
        Assert.Contains(m(2), {"13,200,000", "15,200,000"})
        Assert.Equal(Format(Math.Abs(x(0) - x(1)), "###,###,##0"), m(3))
        app.Ui.Run(Sub()
                       F.frmMarker.btnM1.PerformClick()
                       F.frmMarker.btnM2.PerformClick()
                   End Sub)
        Assert.Equal(x, app.Ui.Run(Function() {F.frmMain.twsStart.value, F.frmMain.twsStop.value}))
        Dim saved = app.Ui.Run(Function()
                                   F.frmMarker.ckbShowMarker.Checked = True
                                   F.frmMarker.ckbOnTop.Checked = True
                                   F.frmMarker.saveMarker()
                                   Dim top = F.frmMarker.TopMost
                                   F.frmMarker.ckbShowMarker.Checked = False
                                   F.frmMarker.ckbOnTop.Checked = False
                                   F.frmMarker.btnClose.PerformClick()
                                   Return {CStr(reg.registryRead("Status", "M1", "")), CStr(reg.registryRead("Status", "MarkerOnTop", "")), CStr(top)}
                               End Function)
        Assert.Equal(app.Ui.Run(Function() CStr(CommonFunctions.dataTable(0).findMin())), saved(0))
        Assert.Equal({"True", "True"}, saved.Skip(1).ToArray())
        Assert.False(app.Ui.Run(Function() F.frmMarker.Visible))
    End Sub

    ''' <summary>Job 16: the table window, open during the sweep, shows its rows; Clear empties
    ''' them; Clear at start and On top are saved; one click on Close hides it.</summary>
    <Fact>
    Public Sub TableShowsRowsClearsAndKeepsItsChecks()
        app.Ui.Run(Sub() F.frmMain.btnTable.PerformClick())
        Assert.True(app.SweepAroundTheDip())
        Dim shown = app.Ui.Run(Function()
                                   Dim g = F.frmTable.DataGridView1
                                   Return {F.frmTable.Text, CStr(g.Rows.Count), CStr(g.Rows(0).Cells("Freq").Value), CStr(g.Rows(300).Cells("SWR").Value)}
                               End Function)
        Assert.Equal({"Scan Table #0", "601", "13,200,000"}, shown.Take(3).ToArray())
        Assert.Equal(app.Ui.Run(Function() CStr(CommonFunctions.dataTable(0).sweepTable.Rows(300)("SWR"))), shown(3))
        Assert.NotEqual("Inf", shown(3))
        Dim cleared = app.Ui.Run(Function()
                                     F.frmTable.btnClear.PerformClick()
                                     WindowOfflineTests.ClickBox(F.frmTable.ckbAutoClear)
                                     F.frmTable.ckbOnTop.Checked = True
                                     F.frmTable.saveTable()
                                     Dim r = {CStr(CommonFunctions.dataTable(0).sweepTable.Select("SampleADC <> 0").Length), CStr(F.frmTable.autoClear), CStr(F.frmTable.TopMost), CStr(reg.registryRead("DataTable", "AutoClear", "")), CStr(reg.registryRead("DataTable", "TableOnTop", ""))}
                                     F.frmTable.autoClear = True
                                     F.frmTable.ckbOnTop.Checked = False
                                     F.frmTable.btnClose.PerformClick()
                                     Return r
                                 End Function)
        Assert.Equal({"0", "False", "True", "False", "True"}, cleared)
        Assert.False(app.Ui.Run(Function() F.frmTable.Visible))
    End Sub

    ''' <summary>Job 19: the analysis lists the dip with its SWR, return loss and bandwidths at SWR
    ''' 1.5 and 2.0 (542 and 1,065 kHz for this load, up to four steps more); with the filter
    ''' box, the 3 dB pass band and Q (about 40). After Clear, Refresh lists no dip.</summary>
    <Fact>
    Public Sub SwrAnalyzeListsTheDipWithBandwidthsAndFilterQ()
        Assert.True(app.SweepAroundTheDip())
        Dim text = app.Ui.Run(Function()
                                  F.frmMain.btnSwrAnalyze.PerformClick()
                                  WindowOfflineTests.ClickBox(F.frmSwrAnalyze.cbFilter)
                                  Return F.frmSwrAnalyze.rtbSwrAnalysis.Text
                              End Function)
        Assert.Matches("^1\. Resonace at: 14,(19\d|20\d),\d{3} Hz\r?\nSWR: 1\.25 ReturnLoss: 19\.1dB\r?\n", text)
        Dim kHz = Function(label As String) CInt(Regex.Match(text, Regex.Escape(label) & " : ([\d,]+) KHz").Groups(1).Value.Replace(",", ""))
        Assert.InRange(kHz("BandWidth @1.5SWR"), 542, 556)
        Assert.InRange(kHz("BandWidth @2.0SWR"), 1065, 1079)
        Assert.Matches("\nPassBand filter Fc: 14,(19\d|20\d),\d{3} Hz", text)
        Assert.InRange(CSng(Regex.Match(text, "\nQ: ([\d.]+)").Groups(1).Value), 38, 41)
        Dim afterClear = app.Ui.Run(Function()
                                        F.frmMain.btnTable.PerformClick()
                                        F.frmTable.btnClear.PerformClick()
                                        F.frmTable.btnClose.PerformClick()
                                        F.frmSwrAnalyze.btnRefresh.PerformClick()
                                        Dim t = F.frmSwrAnalyze.rtbSwrAnalysis.Text
                                        WindowOfflineTests.ClickBox(F.frmSwrAnalyze.cbFilter)
                                        F.frmSwrAnalyze.btnClose.PerformClick()
                                        Return t
                                    End Function)
        Assert.DoesNotContain("Resonace", afterClear)
    End Sub
End Class
