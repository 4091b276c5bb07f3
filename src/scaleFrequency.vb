' Shows the start, center and stop frequencies of the current sweep as labels above a frequency
' axis, and can also render the same three strings into a white bitmap for printing. Both paths
' first call calcFrequenciesStr, which reads the range from the current scan's sweep table, or
' from registry values when that table is empty. formatFreq then picks the units from the span.
' The label path places text using the size cached by the Resize handler.
Namespace SwrAnalyzer
Public Class scaleFrequency
    Private myStartFrequency As Integer
    Private myStepFrequency As Integer
    Private myStopFrequency As Integer
    Private myCenterFrequency As Integer
    Private myStartFrequencyStr As String
    Private myStopFrequencyStr As String
    Private myCenterFrequencyStr As String
    ''' <summary>
    ''' Set only by the Resize handler, so label placement uses the last recorded size and stays at
    ''' zero before any resize.
    ''' </summary>
    Private meWidth As Single
    Private meHeight As Single
    Private Sub scaleFrequency_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        meWidth = Me.Width
        meHeight = Me.Height
    End Sub
    Private Sub drawScaleFrequency()
        calcFrequenciesStr()
        Dim g As Graphics
        Dim Bm As Bitmap
        Dim theFont As New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Dim screenG As Graphics = Me.CreateGraphics
        ' The small bitmap only supplies a Graphics for MeasureString and is never shown.
        Bm = New Bitmap(100, 100, screenG)
        g = Graphics.FromImage(Bm)
        lblStart.Location = New Point(35, 0)
        lblStart.Text = myStartFrequencyStr
        Dim sSize As New SizeF()
        sSize = g.MeasureString(myStopFrequencyStr, theFont)
        ' Right-aligns the stop label by subtracting its measured text width plus a 70-pixel
        ' margin.
        lblStop.Location = New Point(CInt(meWidth - sSize.Width - 70), 0)
        lblStop.Text = myStopFrequencyStr
        sSize = g.MeasureString(myCenterFrequencyStr, theFont)
        lblCenter.Location = New Point(CInt((meWidth - sSize.Width - 35) / 2), 0)
        lblCenter.Text = myCenterFrequencyStr
        g.Dispose()
        Bm.Dispose()
        screenG.Dispose()
        theFont.Dispose()
    End Sub
    Public Function drawToPrinter() As Image
        calcFrequenciesStr()
        Dim p As New Pen(Color.LightGreen, 1)
        Dim theFont As New Font("Arial", 8)
        Dim screenG As Graphics = Me.CreateGraphics
        ' The bitmap is returned undisposed, so the caller owns it and must dispose it.
        Dim Bm As New Bitmap(Me.Width, Me.Height, screenG)
        Dim g As Graphics = Graphics.FromImage(Bm)
        g.Clear(Color.White)
        g.DrawString(myStartFrequencyStr, theFont, Brushes.Black, 35, 0)
        Dim sSize As New SizeF()
        sSize = g.MeasureString(myStopFrequencyStr, theFont)
        g.DrawString(myStopFrequencyStr, theFont, Brushes.Black, Me.Width - sSize.Width - 35, 0)
        sSize = g.MeasureString(myCenterFrequencyStr, theFont)
        g.DrawString(myCenterFrequencyStr, theFont, Brushes.Black, (Me.Width - sSize.Width) / 2, 0)
        g.Dispose()
        screenG.Dispose()
        p.Dispose()
        theFont.Dispose()
        Return Bm
    End Function
    Private Sub calcFrequenciesStr()
        Dim iRange As Integer
        Dim freqMax As Integer
        Dim freqMin As Integer
        ' The first row is taken as the start frequency and the last row as the stop frequency.
        If CommonFunctions.dataTable(CommonFunctions.scanNumber).sweepTable.Rows.Count > 0 Then
            freqMin = CInt(CommonFunctions.dataTable(CommonFunctions.scanNumber).sweepTable.Rows(0)("Freq"))
            freqMax = CInt(CommonFunctions.dataTable(CommonFunctions.scanNumber).sweepTable.Rows(CommonFunctions.dataTable(CommonFunctions.scanNumber).sweepTable.Rows.Count - 1)("Freq"))
        Else
            freqMax = CInt(reg.registryRead("DDS", "FreqMax", MAXFREQ_DEFAULT))
            freqMin = CInt(reg.registryRead("DDS", "FreqMin", MINFREQ_DEFAULT))
        End If


        iRange = freqMax - freqMin
        ' For example, 1,000,000 to 30,000,000 gives a range of 29,000,000 and a center of
        ' 15,500,000, which is shown as "15.5 MHz".
        myCenterFrequencyStr = formatFreq(CInt((freqMax - freqMin) / 2 + freqMin), iRange)
        myStartFrequencyStr = formatFreq(freqMin, iRange)
        myStopFrequencyStr = formatFreq(freqMax, iRange)
    End Sub
    Private Function formatFreq(ByVal frequency As Integer, ByVal range As Integer) As String

        ' A span above 100,000 rounds to 0.1 MHz, and one above 10,000 rounds to kHz and shows
        ' three decimals, so 1,234,567 becomes "1.235 MHz". Math.Round rounds halves to even.
        If range > 100000 Then
            frequency = CInt(Math.Round(frequency / 100000))
            Return Format(frequency / 10, "#0.0") & " MHz"
        Else
            If range > 10000 Then
                frequency = CInt(Math.Round(frequency / 1000))
                Return Format(frequency / 1000, "#0.000") & " MHz"
            Else
                Return Format(frequency, "###,###,##0") & " Hz"
            End If
        End If
    End Function

    Public Overrides Sub Refresh()
        MyBase.Refresh()


        ' The labels are repositioned after the base refresh so they use fresh sweep data.
        drawScaleFrequency()
    End Sub
End Class
End Namespace
