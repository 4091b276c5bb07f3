' Shows an SWR analysis of the current scan in a rich text box. It asks the scan's data table for
' dips, marks them on the active panel through an extended marker, and for each dip with a finite
' SWR reports frequency, SWR, return loss and the bandwidths at SWR 1.5 and 2.0. With the filter
' box checked it also reports the 3 dB passband and Q. Both bandwidth helpers walk sweep-table
' rows up and down from the dip row until a threshold is crossed. The analysis reruns on load,
' show, refresh and filter toggles, and the window position is kept in the registry.
Imports SwrAnalyzer.scaleScreen

Namespace SwrAnalyzer
Public Class frmSwrAnalyze

    ''' <summary>
    ''' Shared by refreshAnalysis, which sets the dip positions and type 1, and btnClose_Click,
    ''' which sets type 0 and hands the same marker back to the active panel.
    ''' </summary>
    Dim extMarker As markerStructure

    Private Sub frmSwrAnalyze_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim x As Integer = CInt(registryRead("Status", "SwrAnalysisPosX", 0))
        Dim y As Integer = CInt(registryRead("Status", "SwrAnalysisPosY", 0))
        Me.Location = New Point(x, y)

        refreshAnalysis()
    End Sub

    Private Sub saveFormPosition()
        ' If either coordinate is negative, both are reset, so (-8, 200) is saved as (0, 0).
        If (Me.Location.X < 0 Or Me.Location.Y < 0) Then
            registryWrite("Status", "SwrAnalysisPosX", 0)
            registryWrite("Status", "SwrAnalysisPosY", 0)
        Else
            registryWrite("Status", "SwrAnalysisPosX", Me.Location.X)
            registryWrite("Status", "SwrAnalysisPosY", Me.Location.Y)
        End If

    End Sub

    Private Sub refreshAnalysis()
        Dim dips() As System.Drawing.PointF
        Dim currentLine As DataRow
        Dim swrBandWidth, dbBandWidth As PointF
        Dim resonanceMsg As String = ""

        '************ LOG *************
        Log.logTitle("Swr Analysis")
        '*********** END LOG **********

        rtbSwrAnalysis.Clear()
        ' Each dip's X is used below as a row index into the sweep table.
        dips = dataTable(scanNumber).findDips()


        ' With no dips the text box stays empty and the panel keeps whatever extended marker it
        ' already had.
        If (dips.Length = 0) Then
            '************ LOG ******************
            Log.logMsg(Log.MessageType.Normal, "No dips found")
            Log.logTitle("Swr Analysis executed")
            '*********** END LOG ******************
            Exit Sub
        End If

        '************ LOG *************
        Log.logMsg(Log.MessageType.Normal, "Dips found: " + dips.Length.ToString)
        '*********** END LOG **********

        extMarker.position = dips
        extMarker.type = 1
        activePanel.extendedMarker = extMarker

        For i = 0 To dips.Length - 1
            currentLine = dataTable(scanNumber).sweepTable.Rows(CInt(dips(i).X))
            ' Column 3 holds the SWR shown below. Dips whose SWR is "Inf" are skipped, but i still
            ' counts them, so the printed numbering can jump.
            If (currentLine(3) <> "Inf") Then
                swrBandWidth = findSwrBandwidth(CInt(currentLine("Row#")), 1.5)
                Dim swrBandWidth2 As PointF = findSwrBandwidth(CInt(currentLine("Row#")), 2)
                resonanceMsg = (i + 1).ToString + ". Resonace at: " + currentLine("Freq") + " Hz"
                '************ LOG *************
                Log.logMsg(Log.MessageType.Normal, resonanceMsg)
                '*********** END LOG **********
                AppendBoldText(resonanceMsg & vbCrLf)
                AppendRegularText("SWR: " + currentLine(3).ToString & " ReturnLoss: " & currentLine("RL dB").ToString & "dB" & vbCrLf)


                AppendRegularText("BandWidth @1.5SWR : ")
                ' X is the upper edge and Y the lower edge, so X=7,150,000 and Y=7,050,000 print
                ' as 100 KHz.
                AppendRegularText(Format(Math.Abs(swrBandWidth.X - swrBandWidth.Y) / 1000, "###,###,##0") & " KHz" & vbCrLf)

                AppendRegularText("BandWidth @2.0SWR : ")
                AppendRegularText(Format(Math.Abs(swrBandWidth2.X - swrBandWidth2.Y) / 1000, "###,###,##0") & " KHz" & vbCrLf)

                If cbFilter.Checked = True Then
                    dbBandWidth = findDbBandwidth(CInt(currentLine("Row#")), 3)
                    AppendBoldText("PassBand filter Fc: " + currentLine("Freq") + " Hz" + vbCrLf)
                    AppendRegularText("BandWidth @3dB : ")
                    AppendRegularText(Format(Math.Abs(dbBandWidth.X - dbBandWidth.Y) / 1000, "###,###,##0") & " KHz")
                    AppendRegularText(" [F1:" & Format(dbBandWidth.Y, "###,###,##0") & "Hz, F2:" & Format(dbBandWidth.X, "###,###,##0") & "Hz]" & vbCrLf)
                    Dim qResonance As Single
                    ' Q is the centre frequency over the 3 dB width, so 7,100,000 / 200,000 gives
                    ' 35.5.
                    qResonance = currentLine("Freq") / Math.Abs(dbBandWidth.X - dbBandWidth.Y)
                    AppendRegularText("Q: " & Format(qResonance, "#0.0") & vbCrLf)
                End If
                AppendRegularText(vbCrLf)
            End If

        Next

        '************ LOG *************
        Log.logTitle("Swr Analysis executed")
        '*********** LOG **********

    End Sub

    ''' <summary>
    ''' X is the frequency of the first row at or above start whose SWR exceeds swrValue, or of the
    ''' last row scanned if none does. Y comes from the matching downward walk. Because the crossing
    ''' rows themselves are used, the width includes one sample past the threshold on each side. An
    ''' "Inf" met on the upward walk returns equal frequencies, giving zero bandwidth.
    ''' </summary>
    Private Function findSwrBandwidth(ByVal start As Integer, ByVal swrValue As Single) As PointF
        Dim currentLine As DataRow
        Dim i As Integer
        Dim res As PointF

        ' This value is used only if start lies beyond maxCampioniFreq - 1 and the loop body never
        ' runs.
        currentLine = dataTable(scanNumber).sweepTable.Rows(0)
        For i = start To maxCampioniFreq - 1
            currentLine = dataTable(scanNumber).sweepTable.Rows(i)
            If (currentLine(3) = "Inf") Then
                res.X = CSng(currentLine("Freq"))
                res.Y = CSng(currentLine("Freq"))
                Return res
            End If
            If (currentLine(3) > swrValue) Then Exit For
        Next
        res.X = CSng(currentLine("Freq"))

        ' On the downward walk an "Inf" SWR counts as above the threshold; with no sample above it
        ' the walk ends at row 0.
        For i = start To 0 Step -1
            currentLine = dataTable(scanNumber).sweepTable.Rows(i)
            If (currentLine(3) = "Inf") OrElse (currentLine(3) > swrValue) Then Exit For
        Next
        res.Y = CSng(currentLine("Freq"))

        Return res
    End Function

    ''' <summary>
    ''' The threshold is relative to the dip's own level, so a dip at -20 with dbValue 3 stops each
    ''' walk at the first row whose YValue is above -17.
    ''' </summary>
    Private Function findDbBandwidth(ByVal start As Integer, ByVal dbValue As Single) As PointF
        Dim currentLine As DataRow
        Dim i As Integer
        Dim res As PointF
        Dim thresholdDb As Single = CSng(dataTable(scanNumber).sweepTable.Rows(start)("YValue") + dbValue)

        currentLine = dataTable(scanNumber).sweepTable.Rows(0)
        For i = start To maxCampioniFreq - 1
            currentLine = dataTable(scanNumber).sweepTable.Rows(i)
            If (currentLine(3) = "Inf") Then
                res.X = CSng(currentLine("Freq"))
                res.Y = CSng(currentLine("Freq"))
                Return res
            End If
            If (currentLine("YValue") > thresholdDb) Then Exit For
        Next
        res.X = CSng(currentLine("Freq"))

        For i = start To 0 Step -1
            currentLine = dataTable(scanNumber).sweepTable.Rows(i)
            If (currentLine("YValue") > thresholdDb) Then Exit For
        Next
        res.Y = CSng(currentLine("Freq"))

        Return res
    End Function

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        refreshAnalysis()
    End Sub

    ''' <summary>
    ''' Runs on both hide and show; the position is saved on hide, and the analysis (with its
    ''' dip markers) is refreshed only on show.
    ''' </summary>
    Private Sub frmSwrAnalyze_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = False Then
            saveFormPosition()
        Else
            refreshAnalysis()
        End If

    End Sub

    Private Sub cbFilter_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFilter.CheckStateChanged
        refreshAnalysis()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Type 0 clears the dip display before control passes to the main form's SWR-analyze
        ' button handler.
        extMarker.type = 0
        activePanel.extendedMarker = extMarker
        frmMain.btnSwrAnalyze_Click(Me, Nothing)

    End Sub

    Sub AppendRegularText(ByVal text As String)
        With rtbSwrAnalysis
            ' Collapsing the selection to the end applies the font change only to the appended
            ' text.
            .Select(.TextLength, 0)
            ' Building from the current selection font keeps its family and size and changes only
            ' the style.
            .SelectionFont = New Font(.SelectionFont, FontStyle.Regular)
            .AppendText(text)
        End With
    End Sub
    Sub AppendBoldText(ByVal text As String)
        With rtbSwrAnalysis
            .Select(.TextLength, 0)
            .SelectionFont = New Font(.SelectionFont, FontStyle.Bold)
            .AppendText(text)
        End With
    End Sub


End Class
End Namespace
