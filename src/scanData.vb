Imports System.Data
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms
Imports System.Reflection

Namespace SwrAnalyzer
''' <summary>
''' Holds one row per sweep step. Columns 2, 3 and 4 are also addressed by position, so the column
''' order set in createTable must not change. Columns 3 and 4 are renamed to match the scale in use.
''' </summary>
Public Class scanData
#Region "Local Variables and Constructor"


    ''' <summary>
    ''' struct to identify calibration point for lad factor correction
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure calibFigure
        Public freq As Single
        Public db0 As Single
    End Structure
    ''' <summary>
    ''' The numeric value feeds sorting in findMax and findMin. The two strings are the texts shown
    ''' in columns 3 and 4.
    ''' </summary>
    Public Structure yValueStr
        Public yValue As Single 'Y value to store for statistics
        Public yStr1 As String 'Y value to be shown on table
        Public yStr2 As String 'Y value to be shown on table for second format
    End Structure
    ''' <summary>
    ''' Constructor for scanDAta
    ''' </summary>
    ''' <param name="StartFrequency"></param>
    ''' <param name="StepFrequency"></param>
    ''' <param name="StepNumber"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal StartFrequency As Integer, ByVal StepFrequency As Integer, ByVal StepNumber As Integer, Optional ByVal TipoScala As Integer = 3)
        ' Builds the columns on first use, then adds StepNumber + 1 rows.
        createTable(StartFrequency, StepFrequency, StepNumber, TipoScala)
    End Sub
    ''' <summary>
    '''  Data Table result of the sweep
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property sweepTable() As DataTable
        Get
            Return mySweepTable
        End Get
    End Property
    Private mySweepTable As New DataTable
    ''' <summary>
    ''' Data row for one frequency
    ''' </summary>
    ''' <remarks></remarks>
    Private myTableRow As DataRow
    ''' <summary>
    ''' current frequency during scan
    ''' </summary>
    ''' <remarks></remarks>
    Private freq As Integer
    ''' <summary>
    ''' flag for calibration done
    ''' </summary>
    ''' <remarks></remarks>
    Private calibDone As Boolean

#End Region

#Region "Properties"
    Private myFondoScalaDb As Integer
    ''' <summary>
    ''' Full-scale floor in dB. Scales 1 and 3 show values at or below it as "&gt;" plus the limit;
    ''' scale 2 clamps the value itself.
    ''' </summary>
    Public Property fondoScalaDb() As Integer
        Get
            Return myFondoScalaDb
        End Get
        Set(ByVal Value As Integer)
            myFondoScalaDb = Value
        End Set
    End Property
    Private myOffsetDb As Integer
    Public WriteOnly Property offsetDB() As Integer
        Set(ByVal Value As Integer)
            myOffsetDb = Value
        End Set
    End Property

    Private myLastRow As Integer
    ''' <summary>
    ''' Row number of the last single-row update. updateTableSingleRow reads it when a new scan
    ''' starts, to see whether the previous one ended early.
    ''' </summary>
    Public Property lastRow() As Integer
        Get
            Return myLastRow
        End Get
        Set(ByVal Value As Integer)
            myLastRow = Value
        End Set
    End Property

    Private test2 As Integer
#End Region

    ''' <summary>
    ''' DataTable.Clear removes rows but keeps columns, so createTable only re-adds rows;
    ''' changeColumnName then restores the names for the scale.
    ''' </summary>
    Public Sub regenerateTable(ByVal StartFrequency As Integer, ByVal StepFrequency As Integer, ByVal StepNumber As Integer, ByVal myTipoScala As Integer)
        mySweepTable.Clear()
        createTable(StartFrequency, StepFrequency, StepNumber, myTipoScala)
        changeColumnName(myTipoScala)
    End Sub
    Public Sub clearTable()
        Dim yStr As yValueStr
        ' Calib is -1 and freq is 0, so findCalib returns a zero offset without touching the
        ' registry; the empty value is uncalibrated.
        yStr = sampleToUnitStr(3, 0)
        For myRow = 0 To mySweepTable.Rows.Count() - 1
            mySweepTable.Rows(myRow).Item("YValue") = yStr.yValue
            mySweepTable.Rows(myRow).Item(3) = yStr.yStr1 'ok
            mySweepTable.Rows(myRow).Item(4) = yStr.yStr2 'ok
            mySweepTable.Rows(myRow).Item("SampleADC") = 0 'ok
        Next
    End Sub

    Public Sub randomTable(ByVal myTipoScala As Integer, ByVal StartFrequency As Integer, ByVal StepFrequency As Integer)
        Dim myScanData As Integer

        ' The loop is inclusive, so the table needs at least maxCampioniFreq + 1 rows. Int(1023 *
        ' Rnd()) + 1 gives 1 to 1023 because Rnd is below 1.
        For myRow As Integer = 0 To CommonFunctions.maxCampioniFreq
            mySweepTable.Rows(myRow).Item("XValue") = myRow * StepFrequency + StartFrequency 'ok, no change
            mySweepTable.Rows(myRow).Item(2) = Format$(mySweepTable.Rows(myRow).Item("XValue"), "###,###,##0")
            myScanData = CInt(Int((1023 * Rnd()) + 1))
            mySweepTable.Rows(myRow).Item("SampleADC") = myScanData
        Next
        ' Only SampleADC was filled, so the display columns are recomputed from it here.
        convertScale(myTipoScala)
        Log.logMsg(Log.MessageType.Normal, "Updated data table RANDOM")
    End Sub

    ''<summary>
    ''aggiorna tabella sweep con i risultati di una sessione di misura
    '<paramb name="comBuffer"</b>buffer dati da trasferire</param>
    '</summary>
    Public Sub updateTable(ByVal myTipoScala As Integer, ByVal StartFrequency As Integer, ByVal StepFrequency As Integer, ByVal comBuffer() As Byte)
        Dim myRow As Integer
        Dim sampleReadADC As Integer
        Dim sampleStr As yValueStr

        myRow = 0
        ' Samples start at byte 4 as 16-bit values, low byte first; the last two bytes of the
        ' buffer are never read. Example: bytes 0x34, 0x12 give 4660. The table needs one row per
        ' sample pair.
        For sampleNr As Integer = 4 To comBuffer.Length - 3 Step 2
            'Risaliamo al dato inviato a 16 bit e analizziamolo con i tipi del C
            sampleReadADC = CInt(comBuffer(sampleNr) + comBuffer(sampleNr + 1) * 256)
            CommonFunctions.testSample(sampleReadADC)
            mySweepTable.Rows(myRow).Item("SampleADC") = sampleReadADC
            ' Passing the row index makes the conversion use that row's stored dB0 rather than
            ' interpolating again.
            sampleStr = sampleToUnitStr(myTipoScala, sampleReadADC, myRow, 0)

            mySweepTable.Rows(myRow).Item("YValue") = sampleStr.yValue
            mySweepTable.Rows(myRow).Item(3) = sampleStr.yStr1
            mySweepTable.Rows(myRow).Item(4) = sampleStr.yStr2
            myRow += 1
        Next
    End Sub

    Public Sub updateTableSingleRow(ByVal myTipoScala As Integer, ByVal comBuffer() As Byte)
        Dim rowNumber As Integer
        Dim sampleReadADC As Integer
        Dim sampleStr As yValueStr

        ' Bytes 4-5 hold the row index and bytes 6-7 the sample, both low byte first. Row 0 with
        ' auto clear marks the start of a new scan.
        rowNumber = CInt(comBuffer(4) + comBuffer(5) * 256)
        If rowNumber = 0 And frmTable.autoClear Then
            'startandover for a new scan: cleanup previous scan
            If ((myLastRow > 0) And (myLastRow <> CommonFunctions.maxCampioniFreq)) Then
                Log.logMsg(Log.MessageType.Warning, System.Reflection.MethodBase.GetCurrentMethod().Name & " unaspected clear table [" & myLastRow.ToString & "].")
            End If
            clearTable()
        End If
        ' Kept so the next row-0 frame can tell whether this scan reached maxCampioniFreq.
        myLastRow = rowNumber
        sampleReadADC = CInt(comBuffer(6) + comBuffer(7) * 256)
        mySweepTable.Rows(rowNumber).Item("SampleADC") = sampleReadADC
        sampleStr = sampleToUnitStr(myTipoScala, sampleReadADC, rowNumber, 0)
        mySweepTable.Rows(rowNumber).Item("YValue") = sampleStr.yValue
        mySweepTable.Rows(rowNumber).Item(3) = sampleStr.yStr1
        mySweepTable.Rows(rowNumber).Item(4) = sampleStr.yStr2
    End Sub

    ''<summary>
    ''aggiorna tabella sweep con dati letti da file .CSV
    '<paramb name="rowNr"</b>Row Number</param>
    '<paramb name="row"</b>array read from CSV</param>
    '</summary>
    Public Sub updateCsv(ByVal rowNr As Integer, ByVal row As System.Array)
        ' The array must hold values in column order: XValue, YValue, Freq, Col3, Col4, SampleADC,
        ' Row#, dB0.
        mySweepTable.Rows(rowNr).ItemArray = CType(row, Object())
    End Sub

    ''' <summary>
    ''' Renames first, then recomputes every row from the raw SampleADC and the row's own dB0, so
    ''' changing scale needs no new sweep.
    ''' </summary>
    Public Sub convertScale(ByVal myTipoScala As Integer)
        Dim yStr As yValueStr
        changeColumnName(myTipoScala)
        For Each myRow As DataRow In mySweepTable.Rows
            yStr = sampleToUnitStr(myTipoScala, CInt(myRow("SampleADC")), CInt(myRow("Row#")))

            myRow("YValue") = yStr.yValue
            myRow(3) = yStr.yStr1
            myRow(4) = yStr.yStr2
        Next myRow
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="sample"></param>
    ''' <param name="calib">table row for calibration:-1 no calibration</param>
    ''' <param name="freq">scan frequency</param>
    '''<remarks></remarks>
    Public Function sampleToUnitStr(ByVal myTipo As Integer, ByVal sample As Integer, Optional ByVal calib As Integer = -1, Optional ByVal freq As Integer = 0) As yValueStr
        Static db As Single = 0 'dB
        Static vDB0 As Single = 0 'Volt
        Static dB0 As Single = 0 'dB table check
        Static dBCalib As Single = 0 'dB calibration
        Dim myDb As Double  'scale dB
        Dim myVdB0 As Double  'scale Volt
        Dim myDb0 As Double  'scale dB table check
        Dim myDbcalib As Double  'scale dB calibration
        Dim myV As Double  'scale volt
        Dim myValue As yValueStr

        If (vDB0 = 0) Then
            dBCalib = 0
        End If

        Select Case myTipo
            Case 0
                myV = Math.Round(CommonFunctions.sampleToVolt(sample), 6)
                myValue.yValue = CType(myV, Single)
                myValue.yStr1 = Format$(myV, "#0.00")
                myValue.yStr2 = myValue.yStr1
            Case 1
                'linear scale, Volt
                If (calib = -1) Then
                    dBCalib = findCalib(freq).db0
                Else
                    dBCalib = CType(mySweepTable.Rows(calib).Item("dB0"), Single)
                End If
                ' The calibration offset is subtracted from the measured dB. Example: 12.3
                ' measured with dB0 0.3 gives 12.0.
                myDb = Math.Round(CommonFunctions.sampleToDb(sample, CommonFunctions.AD8307slope, CommonFunctions.AD8307offset) - dBCalib, 8)
                If (myDb > myFondoScalaDb) Then
                    myValue.yStr2 = Format$(CommonFunctions.dBSign * myDb, "#0.0")
                Else
                    If (Not Log.flagDebug) Then
                        myValue.yStr2 = ">" & Format$(myFondoScalaDb, "#0.0")
                    Else
                        myValue.yStr2 = Format$(CommonFunctions.dBSign * myDb, "#0.0")
                    End If
                End If
                ' yValue keeps the unclamped figure, so min and max searches see real values even
                ' when the text shows ">".
                myValue.yValue = CType(myDb, Single)
                myValue.yStr1 = myValue.yStr2
            Case 2
                'logaritmic scale, Volt
                myVdB0 = Math.Round(20 * (Math.Log10((CommonFunctions.sampleToVolt(sample)) / (CommonFunctions.vdB0))), 2)
                If (myVdB0 < myFondoScalaDb) Then
                    myVdB0 = myFondoScalaDb
                End If
                myValue.yValue = CType(myVdB0, Single)
                myValue.yStr1 = Format$(myVdB0, "#0.00")
                myValue.yStr2 = myValue.yStr1

            Case 3
                'Return value in decibel SWR (input value from DB8000)
                If (calib = -1) Then
                    dBCalib = findCalib(freq).db0
                Else
                    dBCalib = CType(mySweepTable.Rows(calib).Item("dB0"), Single)
                End If
                myDb0 = Math.Round(CommonFunctions.sampleToDb(sample, CommonFunctions.AD8307slope, CommonFunctions.AD8307offset) - dBCalib, 8)
                ' Unlike scale 1, the limit here is multiplied by dBSign before the comparison.
                If (myDb0 > (CommonFunctions.dBSign * myFondoScalaDb)) Then
                    myValue.yStr2 = Format$(CommonFunctions.dBSign * myDb0, "#0.0")
                Else
                    If (Not Log.flagDebug) Then
                        myValue.yStr2 = ">" & Format$(myFondoScalaDb, "#0.0")
                    Else
                        myValue.yStr2 = Format$(CommonFunctions.dBSign * myDb0, "#0.0")
                    End If

                End If
                myValue.yValue = CType(myDb0, Single)
                ' Column 3 shows SWR derived from the calibrated return loss. Column 4 keeps the
                ' return loss in dB, matching the "SWR" and "RL dB" column names.
                myValue.yStr1 = CommonFunctions.dBtoSwr(CType(myDb0, Single))
            ' An unknown scale yields a zero value and fixed texts.
            Case Else
                myValue.yValue = 0
                myValue.yStr1 = "Inf"
                myValue.yStr2 = "0.0"
        End Select
        Return myValue
    End Function

    ''' <summary>
    ''' Returns the row nearest the requested frequency, and the lower row on a tie. Example: with
    ''' rows 100 and 200, asking for 150 returns 100 and asking for 160 returns 200. Below the first
    ''' row it returns row 0; above the last row it returns the last row.
    ''' </summary>
    Public Function findFrequency(ByVal frequency As Integer) As DataRow
        Dim firstRow As DataRow
        Dim currentRow As DataRow
        firstRow = mySweepTable.Rows(0)
        currentRow = firstRow
        Try
            For Each currentRow In mySweepTable.Rows()
                If (currentRow("XValue") = frequency) Then
                    'freq is in the table - exatc value
                    Return currentRow
                End If

                If (currentRow("XValue") > frequency) Then
                    'current row value is over the requested freq: 
                    'go back if ou pass the wanted freq
                    If ((currentRow("XValue") - frequency) >= (frequency - firstRow("XValue"))) Then
                        'current freq is greater than the prevoius one: get the previous:
                        Return firstRow
                    Else
                        Return currentRow
                    End If
                End If
                firstRow = currentRow
            Next
            Return currentRow
        Catch
            ' Falls back to the last row checked before the failure.
            Return firstRow
        End Try
    End Function
    ''' <summary>
    ''' Returns the Row# of the highest YValue. The table must have at least one row, or index 0
    ''' fails.
    ''' </summary>
    Public Function findMax() As Integer
        Dim tempView As DataView = New DataView(mySweepTable)
        tempView.Sort = "YValue DESC"
        findMax = CInt(tempView.Table.Select("", tempView.Sort)(0).Item("Row#"))
        tempView.Dispose()
    End Function

    Public Function getStartFrequency() As Integer
        Dim row As DataRow
        row = mySweepTable.Rows(0)
        Return CInt(row.Item("XValue"))
    End Function

    ''' <summary>
    ''' Returns the Row# of the lowest YValue. The table must hold at least one row.
    ''' </summary>
    Public Function findMin() As Integer
        Dim tempView As DataView = New DataView(mySweepTable)
        tempView.Sort = "YValue ASC"
        findMin = CInt(tempView.Table.Select("", tempView.Sort)(0).Item("Row#"))
        tempView.Dispose()
    End Function

    ''' <summary>
    ''' A dip is recorded after 5 non-falling steps in a row, at the row 5 steps back. Another dip
    ''' is armed only after 5 non-rising steps. Equal samples count toward both runs. Example:
    ''' samples 10, 8, 9, 10, 11, 12, 13 give a dip at row 1. The last row is not visited. With no
    ''' dip found, an empty array is returned.
    ''' </summary>
    Public Function findDips() As System.Array
        Dim newDip As Boolean = True
        Dim dips() As PointF = New PointF(-1) {}
        Dim indexDip As Integer = 0
        Dim stepDec As Integer
        Dim stepUp As Integer
        Dim sampleADC As Integer
        Dim previousADC As Integer
        previousADC = CInt(sweepTable.Rows(0)("SampleADC"))
        For rowCount As Integer = 1 To CommonFunctions.maxCampioniFreq - 1
            sampleADC = CInt(sweepTable.Rows(rowCount)("SampleADC"))
            If (sampleADC = previousADC) Then
                stepUp += 1
                stepDec += 1
            ElseIf (sampleADC < previousADC) Then
                stepUp = 0
                stepDec += 1
                'test if a dips is visible
                If (Not newDip And stepDec >= 5) Then
                    newDip = True
                    stepDec = 0
                    stepUp = 0
                End If
            Else
                stepDec = 0
                stepUp += 1
                If (newDip And stepUp >= 5) Then
                    ' Each dip grows the array by one.
                    ReDim Preserve dips(indexDip)
                    dips(indexDip).X = rowCount - 5
                    dips(indexDip).Y = CType(sweepTable.Rows(rowCount - 5)("Freq"), Single)
                    indexDip += 1
                    newDip = False
                    stepDec = 0
                    stepUp = 0
                End If
            End If
            previousADC = sampleADC
        Next
        Return dips
    End Function

#Region "private functions"
    ''' <summary>
    ''' create the table for data
    ''' </summary>
    ''' <param name="StartFrequency"></param>
    ''' <param name="StepFrequency"></param>
    ''' <param name="StepNumber"></param>
    ''' <remarks></remarks>
    Private Sub createTable(ByVal StartFrequency As Integer, ByVal StepFrequency As Integer, ByVal StepNumber As Integer, ByVal TipoScala As Integer)
        Dim frequenza As Integer
        Dim yStr As yValueStr
        Dim strCalibration As calibFigure

        ' Computed with sample 0 and freq 0, so the placeholder text carries no calibration.
        yStr = sampleToUnitStr(TipoScala, 0)
        If mySweepTable.Columns.Count() = 0 Then
            mySweepTable.Columns.Add("XValue", GetType(System.Int32))
            mySweepTable.Columns.Add("YValue", GetType(System.Single))
            mySweepTable.Columns.Add("Freq", GetType(System.String))
            mySweepTable.Columns.Add("Col3", GetType(System.String))
            mySweepTable.Columns.Add("Col4", GetType(System.String))
            mySweepTable.Columns.Add("SampleADC", GetType(System.Int32))
            mySweepTable.Columns.Add("Row#", GetType(System.Int32))
            mySweepTable.Columns.Add("dB0", GetType(System.Single))
        End If
        For myRow = 0 To StepNumber
            frequenza = myRow * StepFrequency + StartFrequency
            ' The first call reads the calibration points from the registry.
            strCalibration = findCalib(frequenza)
            mySweepTable.Rows.Add(frequenza, _
                                  yStr.yValue, _
                                  Format$(frequenza, "###,###,##0"), _
                                  yStr.yStr1, _
                                  yStr.yStr2, 0, myRow, strCalibration.db0)
        Next
        frmTable.lblStepFreq.Text = "Step:" & Format$(StepFrequency, "###,###,##0") & " Hz"
        Log.logMsg(Log.MessageType.Normal, "Created Table & Calibration values.")
    End Sub
    ''' <summary>
    ''' change column name depend on scale used
    ''' </summary>
    ''' <param name="myTiposcala"></param>
    ''' <remarks></remarks>
    Private Sub changeColumnName(ByVal myTiposcala As Integer)
        ' Column names in a DataTable must be unique, so the order of these renames matters when
        ' moving between scales.
        Select Case myTiposcala
            Case 0
                mySweepTable.Columns(3).ColumnName = "Volt"
                mySweepTable.Columns(4).ColumnName = "Col4"
            Case 1
                mySweepTable.Columns(3).ColumnName = "Col3"
                mySweepTable.Columns(4).ColumnName = "dB"
            Case 2
                mySweepTable.Columns(4).ColumnName = "Col4"
                mySweepTable.Columns(3).ColumnName = "dB"
            Case 3
                mySweepTable.Columns(3).ColumnName = "SWR"
                mySweepTable.Columns(4).ColumnName = "RL dB"
        End Select
        frmTable.sortComumns(myTiposcala)
    End Sub


    ''' <summary>
    ''' Length 2 is the signal for findCalib to read the registry. That condition also holds after
    ''' reading exactly two stored points, so that read repeats.
    ''' </summary>
    Private calibPoint(1) As calibFigure
    ''' <summary>
    ''' read calibration points from registry
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub readCalibPoint()
        Dim mString As Object
        Dim doCalibration As Boolean
        Dim myFreq() As String
        Dim myDb0() As String
        Dim myIndex As Integer

        'verifica lettura da registry
        doCalibration = CType(reg.registryRead("ReturnLoss", "Calibrate", False), Boolean)
        If (doCalibration) Then
            mString = reg.registryRead("ReturnLoss", "Freq", CStr(70000000))
            myFreq = mString.Split(CType(" ", System.Char()))
            mString = reg.registryRead("ReturnLoss", "0dBOffset", 0.ToString)
            myDb0 = mString.split(CType(" ", System.Char()))
            ' The array is sized by the number of frequencies, and any earlier points are
            ' discarded.
            ReDim calibPoint(myFreq.GetLength(0) - 1)
            For myIndex = 0 To calibPoint.GetLength(0) - 1
                Try
                    calibPoint(myIndex).db0 = Single.Parse(myDb0(myIndex))
                Catch ex As Exception

                End Try
                calibPoint(myIndex).freq = Single.Parse(myFreq(myIndex))

            Next
        Else
            calibPoint(0).freq = 1000000
            calibPoint(0).db0 = 0
            calibPoint(1).freq = 70000000
            calibPoint(1).db0 = 0
        End If
    End Sub
    ''' <summary>
    ''' Calcola il valore dB0 per la scan table corrente 
    ''' </summary>
    ''' <param name="freq">frequenza campione</param>
    Private Function findCalib(ByVal freq As Single) As calibFigure
        Dim myM As Double
        Dim myQ As Double
        Dim m_myFreq1 As Single
        Dim m_myCalib1 As Single
        Dim m_myFreq2 As Single
        Dim m_myCalib2 As Single
        If (freq = 0) Then
            findCalib.db0 = 0
            findCalib.freq = 0
            Return findCalib
        End If
        If (calibPoint.GetLength(0) = 2) Then
            readCalibPoint()
        End If
        'checks on index
        If (freq <= calibPoint(0).freq) Then
            Return calibPoint(0)
        End If
        For calibIndex As Integer = 1 To calibPoint.GetLength(0) - 1
            If (freq = calibPoint(calibIndex).freq) Then
                Return calibPoint(calibIndex)
            ElseIf (freq < calibPoint(calibIndex).freq) Then
                m_myFreq1 = calibPoint(calibIndex - 1).freq
                m_myCalib1 = calibPoint(calibIndex - 1).db0
                m_myFreq2 = calibPoint(calibIndex).freq
                m_myCalib2 = calibPoint(calibIndex).db0
                ' Equal neighbouring frequencies would divide by zero, so the later point is
                ' returned as it stands.
                If (m_myFreq1 <> m_myFreq2) Then
                    myM = (m_myCalib2 - m_myCalib1) / (m_myFreq2 - m_myFreq1)
                    myQ = (m_myFreq2 * m_myCalib1 - m_myFreq1 * m_myCalib2) / (m_myFreq2 - m_myFreq1)
                Else
                    'Error...divide by zero!
                    Log.logMsg(Log.MessageType.Error, "scanData.findCalib: calibration table error [duplicate freq].")
                    Return calibPoint(calibIndex)
                End If


                findCalib.db0 = CType(myM * freq + myQ, Single)
                findCalib.freq = freq
                Return findCalib
            End If
        Next
        'we didn't find the calib: use the last value
        Return calibPoint(calibPoint.GetLength(0) - 1)
    End Function
    'cerca e se non lo trova crea la retta attraverso i due punti (per y=mx+q)
    ''' <summary>
    ''' Return the next calibration point respect the given frequency
    ''' </summary>
    ''' <param name="p"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function findCalibPoint(ByVal p As calibFigure) As Boolean
        If (p.freq >= freq) Then Return True
        Return False
    End Function
    Private Function _calculateDefaultSlopeOffset() As calibFigure
        _calculateDefaultSlopeOffset.db0 = 0
    End Function

#End Region

End Class
End Namespace
