' Previews and prints one sweep data table as a three-across grid, where each entry shows the
' row's Freq value and its columns 4 and 3. tableNr chooses the table: 0 is SWR and 1–3 are
' multiscan traces. The constructor binds PrintDocument1 to the preview control and the print
' dialog, and it restores the window position from the registry. Load and the radio-button clicks
' set tableNr and the title text, then invalidate the preview, which runs PrintPage again.
' PrintPage draws the title through printTitolo and the column header through printIntestazione,
' then draws the rows, keeping its paging state in static variables across calls.
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices.Marshal

Namespace SwrAnalyzer
Public Class frmPrintTable
    Private fontTitolo As Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
    ''' <summary>
    ''' Declared without a type, so the field is an Object. PrintPage and printIntestazione declare
    ''' their own local fontTesto that hides it; only printLegenda uses this field.
    ''' </summary>
    Private fontTesto = New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
    Private nPagina As Integer
    ''' <summary>
    ''' Window position read from the registry in the constructor and applied again in Load.
    ''' </summary>
    Private frmPos As Point
    ''' <summary>
    ''' Index into dataTable for the printed table: 0 for SWR, 1 to 3 for multiscan traces. It also
    ''' picks the title wording and the header colour.
    ''' </summary>
    Private tableNr As Integer

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        frmPos.X = CInt(reg.registryRead("Print", "PrintPosX", 0))
        frmPos.Y = CInt(reg.registryRead("Print", "PrintPosY", 0))
        Me.Location = frmPos
        ' The preview control, PrintDialog1 and both preview and page-setup paths all share this
        ' single PrintDocument1.
        PrintPreviewControl1.Document = PrintDocument1
        PrintDocument1.DocumentName = "SWR Analyzer - Data Table #" + scanNumber.ToString

        PrintDialog1.Document = PrintDocument1
        ' If enumerating the installed printers throws, the preview control is hidden; otherwise
        ' the loop has no effect.
        Try
            For Each printer As Object In PrinterSettings.InstalledPrinters

            Next
        Catch myException As Exception
            'An exception is thrown
            PrintPreviewControl1.Visible = False
        End Try
    End Sub
    Private Sub frmPrintTable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = frmPos
        ' The SWR and GenCw views both select table 0, and GenCw also moves the main form to tab
        ' 0. In any other view, multiscanTrace 1–3 picks the trace. Any other value leaves tableNr
        ' unchanged and no radio button checked.
        If frmMain.activeView = CommonFunctions.viewMode.Swr Then
            rbSwr.Checked = True
            tableNr = 0
            rtbTitle.Text = "SWR Data Table #0"
        Else
            If frmMain.activeView = CommonFunctions.viewMode.GenCw Then
                frmMain.tcSweep.SelectedIndex = 0
                rbSwr.Checked = True
                tableNr = 0
                rtbTitle.Text = "SWR Data Table #0"
            Else
                Select Case frmMain.multiscanTrace
                    Case 1
                        rbMultiScan1.Checked = True
                        tableNr = 1
                        rtbTitle.Text = CStr(reg.registryRead("Notes", "Graph1Label", "Trace one"))
                    Case 2
                        rbMultiScan2.Checked = True
                        tableNr = 2
                        rtbTitle.Text = CStr(reg.registryRead("Notes", "Graph2Label", "Trace two"))
                    Case 3
                        rbMultiScan3.Checked = True
                        tableNr = 3
                        rtbTitle.Text = CStr(reg.registryRead("Notes", "Graph3Label", "Trace three"))
                End Select
            End If
        End If
        ' Forces the preview to run PrintPage again with the chosen table and title.
        PrintPreviewControl1.InvalidatePreview()
    End Sub
    'close form registry entries
    Private Sub frmPrintTable_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A negative coordinate is saved as 0 for both axes, so the next open starts at the origin
        ' rather than partly above or left of the screen.
        If Me.Location.X < 0 Or Me.Location.Y < 0 Then
            reg.registryWrite("Print", "PrintPosX", 0)
            reg.registryWrite("Print", "PrintPosY", 0)
        Else
            reg.registryWrite("Print", "PrintPosX", Me.Location.X)
            reg.registryWrite("Print", "PrintPosY", Me.Location.Y)
        End If
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' l and n are Static, so they survive between PrintPage calls and between print jobs. l =
        ' 0 means the next call draws a first page; n is the index of the next row to print.
        Static l As Integer
        Static n As Integer
        Dim fontIntestazione As Font = New Font("Arial", 12, FontStyle.Bold)
        Dim fontTesto As Font = New Font("Arial", 8)
        Dim p As PointF
        Dim pen1 As Pen = New Pen(Color.Black, 2)

        If (l = 0) Then
            Log.logMsg(Log.MessageType.Normal, "Print Data Table [" + Me.tableNr.ToString + "].")

            p.X = 0
            p.Y = 0

            'stampo Titolo
            p.Y = printTitolo(e, p).Y
            ' printTitolo returns a Y that excludes the top margin, so the margin is added here
            ' before the header is drawn.
            p.Y += e.MarginBounds.Top

            'stampo Intestazione della tabella
            p.Y = printIntestazione(e, p).Y
            'stampo Testo della tabella
            'calcolo il nr di righe che entrano in pagina
            l = CInt((e.MarginBounds.Bottom - p.Y) / fontTesto.Height)
            n = 0
            Dim y0 As Single = p.Y
            ' y steps by 3 so that y/3 is the line index. With l = 62 the loop runs 62 times and
            ' draws 186 entries, three per line, one in each third of the margin width.
            For y As Integer = 0 To (l - 1) * 3 Step 3
                p.X = e.MarginBounds.Left
                p.Y = y0 + (y / 3.0) * fontTesto.Height
                For x As Integer = 0 To 2
                    p.X = e.MarginBounds.Left + (x * e.MarginBounds.Width) / 3.0
                    e.Graphics.DrawString(CStr(dataTable(tableNr).sweepTable.Rows(n)("Freq")), fontTesto, Brushes.Black, p.X, p.Y)
                    ' Within each third, the three values sit at offsets 0, 80 and 160 from the
                    ' column start.
                    e.Graphics.DrawString(CStr(dataTable(tableNr).sweepTable.Rows(n)(4)), fontTesto, Brushes.Black, p.X + 80, p.Y)
                    e.Graphics.DrawString(CStr(dataTable(tableNr).sweepTable.Rows(n)(3)), fontTesto, Brushes.Black, p.X + 160, p.Y)
                    n += 1
                    ' Once n reaches maxCampioniFreq, l is reset so the next job starts from a
                    ' first page. Returning without setting HasMorePages leaves it False, which
                    ' ends the document.
                    If (n = maxCampioniFreq) Then
                        l = 0
                        Exit Sub
                    End If
                Next
            Next
            ' The page filled before the data ran out. l is still nonzero, so the next call takes
            ' the continuation branch starting at row n.
            e.HasMorePages = True
        Else
            'next page
            p.Y = e.MarginBounds.Top
            p.Y = printIntestazione(e, p).Y
            'stampo answer table
            Dim nroCampioni As Integer
            ' Lines that fit on this page, calculated in the same way as on the first page.
            nroCampioni = CInt((e.MarginBounds.Bottom - p.Y) / fontTesto.Height)
            Dim y0 As Single = p.Y
            ' The loop variable only limits the number of passes. Rows are addressed through n,
            ' and the exits inside the loop end the page.
            For y As Integer = n To maxCampioniFreq Step 3
                p.X = e.MarginBounds.Left
                For x As Integer = 0 To 2
                    p.X = e.MarginBounds.Left + (x * e.MarginBounds.Width) / 3.0
                    e.Graphics.DrawString(CStr(dataTable(tableNr).sweepTable.Rows(n)("Freq")), fontTesto, Brushes.Black, p.X, p.Y)
                    e.Graphics.DrawString(CStr(dataTable(tableNr).sweepTable.Rows(n)(4)), fontTesto, Brushes.Black, p.X + 80, p.Y)
                    e.Graphics.DrawString(CStr(dataTable(tableNr).sweepTable.Rows(n)(3)), fontTesto, Brushes.Black, p.X + 160, p.Y)
                    n += 1
                    ' Finishes the document once n has moved past maxCampioniFreq, resetting l for
                    ' the next print run.
                    If (n > maxCampioniFreq) Then
                        l = 0
                        e.HasMorePages = False
                        Exit Sub
                    End If
                Next
                ' One line advance after every three entries.
                p.Y = p.Y + fontTesto.Height
                nroCampioni -= 1
                ' The page is full. If rows remain, l is set to 2, and any nonzero value keeps
                ' later calls on the continuation branch.
                If (nroCampioni = 0) Then
                    If (n > maxCampioniFreq) Then
                        l = 0
                        e.HasMorePages = False
                    Else
                        l = 2 'segnalo di eseguire la prossima routine
                        e.HasMorePages = True
                    End If
                    Exit Sub
                End If
            Next
        End If
    End Sub

    Private Sub PrintDocument1_BeginPrint1(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
    End Sub

    Private Sub PrintDocument1_EndPrint1(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
    End Sub

    ''' <summary>
    ''' Centres the fixed title within the margins. For example, with Left 100, Width 650 and a text
    ''' width of 250, X = 100 + (650 − 250)/2 = 300. It draws at p.Y plus the top margin but returns
    ''' a Y that excludes the margin, advanced by 1.5 font heights for each line drawn.
    ''' </summary>
    Private Function printTitolo(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal p As PointF) As PointF
        Dim pos As PointF
        Dim pen1 As Pen = New Pen(Color.Black, 2)
        Dim strTitle As String
        strTitle = "Return Loss and SWR Analysis - Table "
        If (tableNr = 0) Then
            strTitle = strTitle + "SWR"
        Else
            strTitle = strTitle + "MultiScan Trace #" + tableNr.ToString
        End If
        Dim size As SizeF
        size = e.Graphics.MeasureString(strTitle, fontTitolo)
        pos.X = p.X + e.MarginBounds.Left + (e.MarginBounds.Width - size.Width) / 2
        'stampo Titolo
        e.Graphics.DrawString(strTitle, fontTitolo, Brushes.Black, pos.X, p.Y + e.MarginBounds.Top)
        pos.Y = p.Y + fontTitolo.Height * 1.5
        ' When cbPrintTitle is checked, the user's rtbTitle text is drawn as a second centred line
        ' below the title.
        If cbPrintTitle.Checked Then
            strTitle = rtbTitle.Text
            'stampo nome dello scan
            size = e.Graphics.MeasureString(strTitle, fontTitolo)
            pos.X = p.X + e.MarginBounds.Left + (e.MarginBounds.Width - size.Width) / 2
            e.Graphics.DrawString(strTitle, fontTitolo, Brushes.Black, pos.X, pos.Y + e.MarginBounds.Top)
            pos.Y = pos.Y + fontTitolo.Height * 1.5
        End If

        p.X = pos.X
        p.Y = pos.Y

        ' p is a ByVal structure copy, so the caller's point changes only through this return
        ' value.
        printTitolo = p
    End Function
    ''' <summary>
    ''' Draws a legend for the three multiscan traces across the page in thirds. Each entry has a
    ''' 50×15 colour swatch, a fixed label and the matching text box from the main form. It returns
    ''' p with Y advanced by the swatch height.
    ''' </summary>
    Private Function printLegenda(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal p As PointF) As PointF
        Dim pos As PointF

        pos.Y = p.Y + e.MarginBounds.Top
        pos.X = p.X + e.MarginBounds.Left
        Dim rect As Rectangle = New Rectangle(CInt(pos.X), CInt(pos.Y), 50, 15)
        Dim Brush1 As SolidBrush

        'intestazioni MultiScan 1
        Brush1 = New SolidBrush(Color.FromArgb(CInt(reg.registryRead("Color", "Graph2Print", Color.Blue.ToArgb))))
        e.Graphics.FillRectangle(Brush1, rect)
        e.Graphics.DrawString("Trace 1 ", fontTesto, Brushes.Black, pos.X, pos.Y)
        e.Graphics.DrawString(frmMain.tbMultiScan1.Text, fontTesto, Brushes.Black, pos.X + rect.Width, pos.Y)
        pos.X += e.MarginBounds.Width / 3.0
        rect.X = CInt(pos.X)
        'MultiScan 2
        Brush1.Color = Color.FromArgb(CInt(reg.registryRead("Color", "Graph3Print", Color.Red.ToArgb)))
        e.Graphics.FillRectangle(Brush1, rect)
        e.Graphics.DrawString("Trace 2 ", fontTesto, Brushes.Black, pos.X, pos.Y)
        e.Graphics.DrawString(frmMain.tbMultiScan2.Text, fontTesto, Brushes.Black, pos.X + rect.Width, pos.Y)
        pos.X += e.MarginBounds.Width / 3.0
        rect.X = CInt(pos.X)
        'MultiScan 3
        Brush1.Color = Color.FromArgb(CInt(reg.registryRead("Color", "Graph4Print", Color.Lime.ToArgb)))
        e.Graphics.FillRectangle(Brush1, rect)
        e.Graphics.DrawString("Trace 3 ", fontTesto, Brushes.Black, pos.X, pos.Y)
        e.Graphics.DrawString(frmMain.tbMultiScan3.Text, fontTesto, Brushes.Black, pos.X + rect.Width, pos.Y)
        p.Y += rect.Height
        Return p
    End Function
    ''' <summary>
    ''' Unlike printTitolo, this expects p.Y to already include the top margin. It draws a rule,
    ''' three repeated header groups and a second rule one font height lower. The returned Y, just
    ''' below that rule, is where the rows start.
    ''' </summary>
    Private Function printIntestazione(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal p As PointF) As PointF
        Dim fontTesto As Font = New Font("Arial", 8)
        Dim pos As PointF
        Dim pen1 As Pen = New Pen(Color.Black, 1)

        ' The header colour follows the table: Graph1Print for SWR and Graph2Print to Graph4Print
        ' for traces 1 to 3, using the same registry keys as the legend.
        Select Case Me.tableNr
            Case 0
                pen1.Color = Color.FromArgb(CInt(reg.registryRead("Color", "Graph1Print", Color.DarkBlue.ToArgb)))
            Case 1
                pen1.Color = Color.FromArgb(CInt(reg.registryRead("Color", "Graph2Print", Color.Blue.ToArgb)))
            Case 2
                pen1.Color = Color.FromArgb(CInt(reg.registryRead("Color", "Graph3Print", Color.Red.ToArgb)))
            Case 3
                pen1.Color = Color.FromArgb(CInt(reg.registryRead("Color", "Graph4Print", Color.Lime.ToArgb)))
        End Select

        pos.Y = p.Y
        pos.X = p.X + e.MarginBounds.Left
        e.Graphics.DrawLine(pen1, pos.X, pos.Y, pos.X + e.MarginBounds.Width, pos.Y)

        For x As Integer = 0 To 2
            pos.X = e.MarginBounds.Left + (x * e.MarginBounds.Width) / 3.0
            e.Graphics.DrawString(dataTable(Me.tableNr).sweepTable.Columns(2).ColumnName, fontTesto, pen1.Brush, pos.X, pos.Y)
            e.Graphics.DrawString("ReturnLoss", fontTesto, pen1.Brush, pos.X + 80, pos.Y)
            e.Graphics.DrawString(dataTable(Me.tableNr).sweepTable.Columns(3).ColumnName, fontTesto, pen1.Brush, pos.X + 160, pos.Y)
        Next
        pos.Y += fontTesto.Height
        e.Graphics.DrawLine(pen1, CSng(e.MarginBounds.Left), pos.Y, CSng(e.MarginBounds.Left + e.MarginBounds.Width), pos.Y)

        ' The local font and pen are created on every call, so they are disposed here before
        ' returning.
        fontTesto.Dispose()
        pen1.Dispose()
        Return pos
    End Function

    Private Sub rtbTitle_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles rtbTitle.MouseDown
        ' Under Mono the small preview's hidden "Printing" window keeps the keyboard focus, and a
        ' click alone does not take it back.
        rtbTitle.Focus()
    End Sub

    Private Sub btnPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPreview.Click
        Try
            PrintPreviewDialog1.Document = PrintDocument1
            ' As in frmPrintGraph: Mono keeps the small preview's controller on the document.
            PrintDocument1.PrintController = Nothing
            PrintPreviewDialog1.ShowDialog()
            ' Cleared again after the dialog closes, so the document does not keep the dialog's
            ' controller for later runs.
            PrintDocument1.PrintController = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Print Graphic", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Nothing prints if the dialog is cancelled. Exceptions from printing are shown to the
        ' user rather than propagated.
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDialog1.Document = PrintDocument1
            Try
                printToPrinter(PrintDialog1.Document)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Print Graphic", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End If
    End Sub

    Private Sub btnPageSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageSet.Click
        ' Fresh settings objects are assigned before the dialog opens. After it closes,
        ' invalidating the preview makes PrintPage run again with the resulting layout.
        PageSetupDialog1.PageSettings = New PageSettings
        PageSetupDialog1.PrinterSettings = New PrinterSettings
        PageSetupDialog1.Document = PrintDocument1

        Try
            PageSetupDialog1.ShowDialog()
            PrintPreviewControl1.InvalidatePreview()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Print Graphic", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub rbSwr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSwr.Click
        ' Keeps the main form's tab, and for the traces its multiscanTrace, in step with the
        ' chosen table, so Load reselects the same table the next time the form opens.
        frmMain.tcSweep.SelectedIndex = 0
        tableNr = 0
        rtbTitle.Text = "SWR Data Table #0"
        PrintPreviewControl1.InvalidatePreview()

    End Sub

    Private Sub rbMultiScan1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMultiScan1.Click
        frmMain.tcSweep.SelectedIndex = 1
        frmMain.multiscanTrace = 1
        tableNr = 1
        rtbTitle.Text = CStr(reg.registryRead("Notes", "Graph1Label", "Trace one"))
        PrintPreviewControl1.InvalidatePreview()
    End Sub

    Private Sub rbMultiScan2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMultiScan2.Click
        tableNr = 2
        frmMain.tcSweep.SelectedIndex = 1
        frmMain.multiscanTrace = 2
        rtbTitle.Text = CStr(reg.registryRead("Notes", "Graph2Label", "Trace two"))
        PrintPreviewControl1.InvalidatePreview()
    End Sub

    Private Sub rbMultiScan3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMultiScan3.Click
        frmMain.tcSweep.SelectedIndex = 1
        frmMain.multiscanTrace = 3
        tableNr = 3
        rtbTitle.Text = CStr(reg.registryRead("Notes", "Graph3Label", "Trace three"))
        PrintPreviewControl1.InvalidatePreview()

    End Sub

    Public Sub btnNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNotes.Click
        ' FlatStyle doubles as the toggle state: Flat means the notes form is currently shown.
        If btnNotes.FlatStyle = FlatStyle.Flat Then
            btnNotes.FlatStyle = FlatStyle.System
            frmNotes.Visible = False
        Else
            btnNotes.FlatStyle = FlatStyle.Flat
            frmNotes.Show()
        End If
    End Sub

End Class
End Namespace
