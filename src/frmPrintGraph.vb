Imports System.Drawing.Printing

Namespace SwrAnalyzer
Public Class frmPrintGraph

    ''' <summary>
    ''' Notes text captured at BeginPrint, with a trailing line feed appended so the last paragraph
    ''' is also split off.
    ''' </summary>
    Private Testo As String
    Dim CustomFormat As New StringFormat
    ''' <summary>
    ''' Paragraphs of the notes still to be printed, in a 1-based Collection; printTesto can replace
    ''' an entry with its unprinted remainder.
    ''' </summary>
    Private ListaParagrafi As Collection
    ''' <summary>
    ''' Number of paragraphs not yet fully printed, counted down by printTesto; the current
    ''' paragraph's index is derived from it.
    ''' </summary>
    Dim conteggio As Integer
    Dim fontTitolo As New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
    Dim fontTesto As Object = New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
    ''' <summary>
    ''' Page counter for the current print run: 0 means the first page, which carries the title,
    ''' graph and legend; later pages carry notes only.
    ''' </summary>
    Dim nPagina As Integer

    Private frmPos As New Point

    ''' <summary>
    ''' Restores the saved window position and attaches the preview control and the print dialog to
    ''' the same PrintDocument, so preview and printing share one set of page handlers.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        frmPos.X = reg.registryRead("Print", "PrintPosX", 0)
        frmPos.Y = reg.registryRead("Print", "PrintPosY", 0)
        Me.Location = frmPos

        nPagina = 0
        Me.PrintPreviewControl1.Document = Me.PrintDocument1
        Me.PrintDocument1.DocumentName = "SWR Analyzer - Graphic"

        Me.PrintDialog1.Document = Me.PrintDocument1

        Try

            ' The loop body is empty because the enumeration is only a probe: if listing the
            ' installed printers throws, the small preview is hidden rather than left to fail.
            For Each S As Object In PrinterSettings.InstalledPrinters
            Next S
        Catch ex As Exception
            Me.PrintPreviewControl1.Visible = False

        End Try


    End Sub


    Private Sub frmPrintGraph_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Location = frmPos

        ' The user title persists between sessions through the same registry key that FormClosing
        ' writes.
        rtbTitle.Text = reg.registryRead("Notes", "UserTitle", " ")

        ' Picks the radio button that matches the main form's current view; the SWR view also
        ' switches the sweep tabs to tab 0, as rbSwr_Click does.
        Select Case frmMain.activeView
            Case CommonFunctions.viewMode.MultiSwr
                rbMultiScan.Checked = True
            Case CommonFunctions.viewMode.Swr
                rbSwr.Checked = True
                frmMain.tcSweep.SelectedIndex = 0
            Case Else
                rbSwr.Checked = True
        End Select

        ' Same toggle as btnNotes_Click: a Flat button marks the notes window as shown, and System
        ' marks it as hidden.
        If btnNotes.FlatStyle = Windows.Forms.FlatStyle.Flat Then
            btnNotes.FlatStyle = Windows.Forms.FlatStyle.System
            frmNotes.Visible = False
        Else
            btnNotes.FlatStyle = Windows.Forms.FlatStyle.Flat
            frmNotes.Show()
        End If

        ' Regenerates the preview, which runs BeginPrint and PrintPage again with the current
        ' options.
        PrintPreviewControl1.InvalidatePreview()

    End Sub


    Private Sub frmPrintGraph_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A negative coordinate is saved as 0, 0, so a window closed partly off screen (for
        ' example at X = -8) reopens at the screen origin.
        If Me.Location.X < 0 Or Me.Location.Y < 0 Then
            reg.registryWrite("Print", "PrintPosX", 0)
            reg.registryWrite("Print", "PrintPosY", 0)
        Else
            reg.registryWrite("Print", "PrintPosX", Me.Location.X)
            reg.registryWrite("Print", "PrintPosY", Me.Location.Y)
        End If

        reg.registryWrite("Notes", "UserTitle", rtbTitle.Text)

        ' Hides the notes window together with this form when it was toggled on.
        If btnNotes.FlatStyle = Windows.Forms.FlatStyle.Flat Then
            frmNotes.Visible = False
            btnNotes.FlatStyle = Windows.Forms.FlatStyle.System
        End If
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim pagePoint As PointF

        ' Only the first page draws the header blocks; each helper returns a Y measured from the
        ' top margin, and that value becomes the next block's starting point.
        If nPagina = 0 Then
            logMsg(Log.MessageType.Normal, "PRN: Print Graphic [" & activePanel.Name & "].")
            pagePoint.X = 0
            pagePoint.Y = 0
            pagePoint.Y = printTitolo(e, pagePoint).Y
            pagePoint.X = 0
            ' The 10-unit gap separates the graph from the legend or the notes below it.
            pagePoint.Y = activePanel.printGraph(e, pagePoint).Y + 10
            If frmMain.activeView = CommonFunctions.viewMode.MultiSwr Then
                pagePoint.Y = printLegenda(e, pagePoint).Y + 10
            End If
        End If

        ' With notes unchecked, HasMorePages is never set, so the document ends after one page.
        If cbPrintNotes.Checked Then
            printTesto(e, pagePoint.Y)
        End If

    End Sub

    Private Sub PrintDocument1_BeginPrint1(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint

        ' Rebuilt on every run, because printTesto rewrites the list while paginating.
        ListaParagrafi = New Collection
        Testo = frmNotes.rtbNotes.Text & vbLf

        Dim str As String = ""

        ' Splits at line feeds only; for example, "a" & vbLf & "b" becomes "a" and "b". Empty
        ' notes still yield one empty paragraph because of the appended line feed.
        For Each ch As Char In Testo
            If ch = vbLf Then
                ListaParagrafi.Add(str)
                str = ""
            Else
                str &= ch
            End If
        Next

        conteggio = ListaParagrafi.Count

        ' Set format of string.
        CustomFormat.Alignment = StringAlignment.Near
        ' LineLimit makes MeasureString count only characters on lines that fit completely, so
        ' printTesto can tell where a page break falls.
        CustomFormat.FormatFlags = StringFormatFlags.LineLimit
        CustomFormat.Trimming = StringTrimming.Word
        ' Resets pagination, so each preview refresh or print starts again from the first page.
        nPagina = 0
    End Sub

    Private Sub PrintDocument1_EndPrint1(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint

    End Sub


    ''' <summary>
    ''' Draws the fixed heading and, if checked, the user title, each centred in the margin width;
    ''' for example, a left margin of 100, a width of 650 and a text width of 250 give X = 100 + 200
    ''' = 300. Only the returned Y is used by the caller.
    ''' </summary>
    Private Function printTitolo(ByVal e As PrintPageEventArgs, ByVal p As PointF) As PointF

        Dim pagePoint As PointF
        Dim pen As New Pen(Color.Black, 2)
        Dim lblSize As SizeF
        Dim lblText As String

        '
        ' plot titolo
        '
        lblText = "Return Loss and SWR Analysis"
        lblSize = e.Graphics.MeasureString(lblText, fontTitolo)

        pagePoint.X = p.X + e.MarginBounds.Left + (e.MarginBounds.Width - lblSize.Width) / 2
        e.Graphics.DrawString(lblText, fontTitolo, Brushes.Black, pagePoint.X, p.Y + e.MarginBounds.Top)

        ' Each title line advances Y by 1.5 times the title font height, which leaves spacing
        ' below the text.
        pagePoint.Y = p.Y + fontTitolo.Height * 1.5

        '
        ' Plot User Title
        '

        If cbPrintTitle.Checked Then
            lblText = rtbTitle.Text
            lblSize = e.Graphics.MeasureString(lblText, fontTitolo)

            pagePoint.X = p.X + e.MarginBounds.Left + (e.MarginBounds.Width - lblSize.Width) / 2
            e.Graphics.DrawString(lblText, fontTitolo, Brushes.Black, pagePoint.X, pagePoint.Y + e.MarginBounds.Top)
            pagePoint.Y = pagePoint.Y + fontTitolo.Height * 1.5
        End If

        p.X = pagePoint.X
        p.Y = pagePoint.Y
        pen.Dispose()

        Return p

    End Function

    ''' <summary>
    ''' Draws three 50×15 colour swatches with trace labels, starting at the left margin and then at
    ''' one third and two thirds of the margin width; for example, a width of 600 places them at
    ''' offsets 0, 200 and 400. Colours come from the registry, with blue, red and lime as defaults.
    ''' </summary>
    Private Function printLegenda(ByVal e As PrintPageEventArgs, ByVal p As PointF) As PointF
        Dim pagePos, lblPoint As PointF
        Dim rect As Rectangle
        Dim bkgColor As SolidBrush

        '
        '  plot legenda
        '
        pagePos.Y = p.Y + e.MarginBounds.Top
        pagePos.X = p.X + e.MarginBounds.Left
        rect = New Rectangle(pagePos.X, pagePos.Y, 50, 15)
        ' One brush is reused for all three swatches by changing its Color, and it is disposed
        ' once at the end.
        bkgColor = New SolidBrush(Color.FromArgb(reg.registryRead("Color", "Graph2Print", Color.Blue.ToArgb)))
        e.Graphics.FillRectangle(bkgColor, rect)
        e.Graphics.DrawString("Trace 1 ", fontTesto, Brushes.Black, pagePos.X, pagePos.Y)
        lblPoint.X = pagePos.X + rect.Width
        e.Graphics.DrawString(frmMain.tbMultiScan1.Text, fontTesto, Brushes.Black, lblPoint.X, pagePos.Y)
        pagePos.X = pagePos.X + e.MarginBounds.Width / 3
        rect.X = pagePos.X
        bkgColor.Color = Color.FromArgb(reg.registryRead("Color", "Graph3Print", Color.Red.ToArgb))
        e.Graphics.FillRectangle(bkgColor, rect)
        e.Graphics.DrawString("Trace 2 ", fontTesto, Brushes.Black, pagePos.X, pagePos.Y)
        lblPoint.X = pagePos.X + rect.Width
        e.Graphics.DrawString(frmMain.tbMultiScan2.Text, fontTesto, Brushes.Black, lblPoint.X, pagePos.Y)
        pagePos.X = pagePos.X + e.MarginBounds.Width / 3
        rect.X = pagePos.X
        bkgColor.Color = Color.FromArgb(reg.registryRead("Color", "Graph4Print", Color.Lime.ToArgb))
        e.Graphics.FillRectangle(bkgColor, rect)
        e.Graphics.DrawString("Trace 3 ", fontTesto, Brushes.Black, pagePos.X, pagePos.Y)
        lblPoint.X = pagePos.X + rect.Width
        e.Graphics.DrawString(frmMain.tbMultiScan3.Text, fontTesto, Brushes.Black, lblPoint.X, pagePos.Y)

        bkgColor.Dispose()
        ' The legend occupies a single row, so Y advances by the swatch height of 15.
        p.Y = p.Y + rect.Height
        Return p

    End Function

    ''' <summary>
    ''' Fills the page from y downward, one paragraph at a time, and splits a paragraph across pages
    ''' when it does not fit; continuation pages start at the top margin.
    ''' </summary>
    Private Sub printTesto(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal y As Single)

        Dim testoRect As RectangleF
        Dim testoSize As SizeF
        Dim charFit As Integer
        Dim charFitNew As Integer
        Dim strToPrint As String
        Dim nParagraph As Integer

        If nPagina > 0 Then y = 0

        Do While conteggio > 0

            ' Once no vertical space remains, it asks for another page without using up the
            ' current paragraph.
            If y + e.MarginBounds.Top < e.MarginBounds.Bottom Then
                ' The layout rectangle spans the margin width and the height that remains below y.
                testoRect = New RectangleF(e.MarginBounds.Left, y + e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Bottom - e.MarginBounds.Top - y)
                ' Maps the countdown to a 1-based index; for example, 5 paragraphs with 3
                ' remaining gives item 3.
                nParagraph = ListaParagrafi.Count - conteggio + 1
                strToPrint = ListaParagrafi.Item(nParagraph).ToString

                testoSize = e.Graphics.MeasureString(strToPrint, fontTesto, New SizeF(testoRect.Width, testoRect.Height), CustomFormat, charFit, charFitNew)

                ' When not even one line fits, nothing is drawn, and the whole paragraph is
                ' carried over by the step below.
                If charFit > 0 Then
                    e.Graphics.DrawString(strToPrint, fontTesto, Brushes.Black, testoRect, CustomFormat)
                    y = y + CInt(testoSize.Height)
                End If

                strToPrint = strToPrint.Substring(charFit)

                If strToPrint.Length > 0 Then
                    ' The remainder goes in before the paragraph, which is then removed, so the
                    ' next page picks it up first, even when it was the last one.
                    ListaParagrafi.Add(strToPrint, Nothing, nParagraph)
                    ListaParagrafi.Remove(nParagraph + 1)
                    ' Leaving the loop with conteggio unchanged makes the HasMorePages test below
                    ' request another page for the remainder.
                    Exit Do
                Else
                    conteggio = conteggio - 1
                End If
            Else
                nPagina = nPagina + 1
                e.HasMorePages = True
                Return
            End If

        Loop
        ' Becomes False only after every paragraph has been fully drawn.
        e.HasMorePages = conteggio > 0

        ' Counts the finished page, so the next PrintPage skips the header and printTesto starts
        ' at the top.
        nPagina = nPagina + 1

    End Sub

    Private Sub rtbTitle_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles rtbTitle.MouseDown
        ' Under Mono the small preview's hidden "Printing" window keeps the keyboard focus, and a
        ' click alone does not take it back.
        rtbTitle.Focus()
    End Sub

    Private Sub btnPrintPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrintPreview.Click

        Try
            Me.PrintPreviewDialog1.Document = Me.PrintDocument1
            ' Mono keeps the small preview's controller on the document, which leaves the dialog's
            ' page empty and the small preview failing afterwards.
            Me.PrintDocument1.PrintController = Nothing
            Me.PrintPreviewDialog1.ShowDialog()
            Me.PrintDocument1.PrintController = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Print Graphic", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click

        ' Errors raised while printing are shown in a message box instead of propagating out of
        ' the click handler.
        If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
            PrintDialog1.Document = PrintDocument1
            Try
                printToPrinter(PrintDialog1.Document)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Print Graphic", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End If

    End Sub

    Private Sub btnPageSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPageSet.Click

        ' Fresh settings objects are assigned before the dialog opens; the preview is then
        ' refreshed so changed margins or paper size show at once.
        PageSetupDialog1.PageSettings = New System.Drawing.Printing.PageSettings
        PageSetupDialog1.PrinterSettings = New System.Drawing.Printing.PrinterSettings
        PageSetupDialog1.Document = PrintDocument1

        Try
            PageSetupDialog1.ShowDialog()
            PrintPreviewControl1.InvalidatePreview()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Print Graphic", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Sweep tab 0 corresponds to the SWR view and tab 1 to the multi-scan view; each radio button
    ''' selects its tab and then refreshes the preview.
    ''' </summary>
    Private Sub rbSwr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rbSwr.Click
        If rbSwr.Checked Then
            frmMain.tcSweep.SelectedIndex = 0
        End If
        PrintPreviewControl1.InvalidatePreview()
    End Sub

    Private Sub rbMultiScan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rbMultiScan.Click
        If rbMultiScan.Checked Then
            frmMain.tcSweep.SelectedIndex = 1
        End If
        PrintPreviewControl1.InvalidatePreview()
    End Sub

    ''' <summary>
    ''' Shows or hides the notes window, using the button's FlatStyle as the only record of its
    ''' state.
    ''' </summary>
    Public Sub btnNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNotes.Click

        If btnNotes.FlatStyle = Windows.Forms.FlatStyle.Flat Then
            btnNotes.FlatStyle = Windows.Forms.FlatStyle.System
            frmNotes.Visible = False

        Else
            btnNotes.FlatStyle = Windows.Forms.FlatStyle.Flat
            frmNotes.Show()
        End If

    End Sub
End Class
End Namespace
