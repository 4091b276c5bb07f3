Option Strict Off
Option Explicit On

Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports System.Text
Imports System.Net.Sockets
Imports System.Net.Mail
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Imaging
Imports Microsoft.Win32

Namespace SwrAnalyzer
Module CommonFunctions


    ''' <summary>
    ''' The explicit values start at 1, so a bridge setting of 0 matches neither member.
    ''' </summary>
    Public Enum bridgeType
        AD8307 = 1
        Toroid = 2
    End Enum

    Private Const LOCALE_USER_DEFAULT As Integer = &H400
    Private Const LOCALE_SDECIMAL As Integer = &HE
    Private Const LOCALE_STHOUSAND As Integer = &HF
    '-----------------------------------------------------
    'HtmlHelp constants for chm file reading
    '-----------------------------------------------------
    Public Const HH_DISPLAY_TOPIC As Integer = &H0
    Public Const HH_DISPLAY_TOC As Integer = &H1
    Public Const HH_DISPLAY_INDEX As Integer = &H2
    Public Const HH_DISPLAY_SEARCH As Integer = &H3
    Public Const HH_HELP_CONTEXT As Integer = &HF
    Public Const HH_CLOSE_ALL As Integer = &H12
    '------------------------------------------------------
    Declare Function GetTickCount Lib "kernel32.dll" () As Integer
    ''' <summary>
    ''' Blocks the calling thread. On the UI thread the window stops repainting for the whole delay.
    ''' </summary>
    Declare Sub Sleep Lib "kernel32" (ByVal dwMiliseconds As Integer)

    'query 64-bit High-Resolution Performance Counter
    '--------------------------------------------------------
    Declare Function QueryPerformanceCounter Lib "kernel32" (ByRef X As Long) As Boolean
    Declare Function QueryPerformanceFrequency Lib "kernel32" (ByRef X As Long) As Boolean
    '-----------------------------------------------------------------
    Private Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer

    Declare Function HtmlHelp Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hwnd As Integer, ByVal lpHelpFile As String, ByVal wCommand As Integer, ByVal dwData As String) As Integer

    ''' <summary>
    ''' The values are explicit and do not follow the member order (2 is unused). Keep the numbers
    ''' if members are moved or added.
    ''' </summary>
    Public Enum viewMode
        Swr = 0
        MultiSwr = 3
        GenCw = 1

    End Enum

    'Streaming on-line mode status
    '-------------------------------------------------
    Public Enum onLineStatus
        offLine = 0
        inProgress = 1
        onLine = 2
        onLineLogging = 3
        onHold = 4
        wait = 5
    End Enum

    Declare Function ReleaseCapture Lib "user32" () As Integer

    Public CommandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
    Public flagAliveMsg As Boolean = False

    '-------------------------
    ' EXE - DELAY BEWTWEEN RETRY
    '-------------------------
    Public Const RETRY_MAX As Integer = 3
    Public Const CMD_DELAY_TIME As Integer = 25

    '-----------------------------------------
    'RX COMMAND - TIMEOUT on ANALYZER response
    '-----------------------------------------
    Public Const RTX_DEFAULT_TIMEOUT As Integer = 1500      'down to 800 for winXP
    Public Const RTX_BACKGROUND_TIMEOUT As Integer = 5000
    Public Const RX_BACKGROUND_TIMEOUT As Integer = 5000


    Public TX_TIME As Integer = 0

    Public Const DATA_TABLE_NR As Integer = 3
    ''' <summary>
    ''' VB arrays take an upper bound, so this holds four entries, indexes 0 to 3.
    ''' </summary>
    Public dataTable(DATA_TABLE_NR) As scanData

    Public placeHolderList As New List(Of placeHolder)

    Public DDSMaxFreq As Integer
    Public DDSminFreq As Integer

    Public scanNumber As Int16 = 0

    '-------------------------
    'DELAY DEFAULT values
    '-------------------------
    Public Const DELAY_GENERATOR As Integer = 100
    Public Const DEFAULT_EVENT_TIME As Integer = 100
    Public Const MIN_STEP_TIME As Integer = 10
    Public Const STEP_TIME_ADJ As Integer = 0

    '----------------------------------
    'ADC SAMPLE DEFAULT VALUES
    '----------------------------------
    Public Const NOISE_FILTER As Integer = 100
    Public Const NOISE_FILTER_CALIB As Integer = 150
    Public Const NOISE_FILTER_MIN As Integer = 5
    ''' <summary>
    ''' MAXCAMPIONI_DEFAULT is a constant, so using it before its declaration still yields 600.
    ''' </summary>
    Public maxCampioniFreq As Integer = MAXCAMPIONI_DEFAULT

    Public Const MAXCAMPIONI_DEFAULT As Integer = 600
    Public Const MAXFREQ_DEFAULT As Integer = 35000000
    ''' <summary>
    ''' These two limits are in Hz and form the full-range last row of bandButton, whose other rows
    ''' are also in Hz. The bandRegion tables below are in kHz (1830 = 1.83 MHz).
    ''' </summary>
    Public Const MINFREQ_DEFAULT As Integer = 1000000

    ''' <summary>
    ''' Matches VREF_PLUS_DEFAULT (2500 mV). The volt scale runs from 0 up to this value.
    ''' </summary>
    Public fondoScalaVolt As Single = 2.5           'full scale ADC input Voltage (V)

    '===============================================================================

    'typical value for SCH-detected P2 TX power of SWR = 12.xb1
    'SCH Pd = +43.3 dB
    'ADC sample: 820
    'values detected by RX input: -50 dB
    'ADC Sample =
    '   -30dB -> 721.6
    '   -40dB -> 425.3
    '   -50dB -> 249.9
    '   -60dB -> 145.8
    '0db -> 1050.27
    '===============================================================================
    Public Const AD8307slope As Double = 0.025
    ''' <summary>
    ''' Used by sampleToDb as volts: dB = (V - 2) / 0.025, i.e. 25 mV per dB.
    ''' </summary>
    Public Const AD8307offset As Integer = 2
    '-------------------------
    'ADC voltage reference
    '-------------------------
    Public Const VREF_PLUS_DEFAULT As Integer = 2500
    Public Const VREF_MINUS_DEFAULT As Integer = 0
    ''' <summary>
    ''' Overwritten by initGlobal. Int16 holds both 1023 and 4095.
    ''' </summary>
    Public maxCampioniVolt As Int16 = 1023          '1023/2047/4095

    '-------------------------
    ' DB0 OFFSET DEFAULT value
    '-------------------------
    Public Const DB0_OFFSET_DEFAULT As Integer = 0

    '----------------------------------------------
    ' Opencable reference Voltage for RL Bridge
    '----------------------------------------------
    Public Const OPENV_DEFAULT As Double = 1.95

    '----------------------------------------------
    ' 0dB reference Voltage for Log conversion
    '----------------------------------------------
    Public Const VDB0_DEFAULT As Integer = 1
    Public vdB0 As Single = VDB0_DEFAULT

    Public dBSign As Integer = -1

    Public flagShow0dB As Boolean = True
    Public flagShowScaleName As Boolean = True

    '=======================ARROTONDA==============================
    'Coefficienti per routine di arrotondamento
    '--------------------------------------------------------------
    'Imposta fondo scala dB con presadi 10dB tra una zona e un'altra
    '--------------------------------------------------------------
    Public Const FONDO_SCALA_DB As Integer = 30
    Public Const OFFSET_DB As Integer = -1
    Public offsetDB As Integer = 1

    Public Const FONDO_SCALA_FILTER As Integer = -30

    Public fondoScalaDbCable_2 As Integer = -50
    Public offsetDbCable_2 As Integer = -20

    Public fondoScalaDbCable_1 As Integer = -10
    Public offsetDbCable_1 As Integer = 2

    ''' <summary>
    ''' Two separate arrays with equal contents. Changing one leaves the other as it is.
    ''' </summary>
    Public dBSwrValue1() As Single = New Single() {10, 3, 2, 1.5, 1.2, 1.1, 1.05, 1.03, 1.01}
    Public dBSwrValue2() As Single = New Single() {10, 3, 2, 1.5, 1.2, 1.1, 1.05, 1.03, 1.01}


    '===============================================================
    'regioni di analisi automatica (valori in kHz)
    '===============================================================
    Public bandButton(,) As Integer = {{1700000, 2100000, 160}, _
                                     {3400000, 4100000, 80}, _
                                     {5250000, 5500000, 60}, _
                                     {6900000, 7400000, 40}, _
                                     {10000000, 10250000, 30}, _
                                     {13900000, 14500000, 20}, _
                                     {18000000, 18250000, 17}, _
                                     {20900000, 21600000, 15}, _
                                     {24800000, 25100000, 12}, _
                                     {27000000, 30000000, 10}, _
                                     {MINFREQ_DEFAULT, MAXFREQ_DEFAULT, 0}}

    'REG1 - EUROPA
    '---------------------------------------------------------------------------------------------
    Public bandRegion1(,) As Integer = {{1830, 1850, 160}, _
                                        {3500, 3800, 80}, _
                                        {5330, 5400, 60}, _
                                        {7000, 7200, 40}, _
                                        {10100, 10150, 30}, _
                                        {14000, 14350, 20}, _
                                        {18068, 18168, 17}, _
                                        {21000, 21450, 15}, _
                                        {24890, 24990, 12}, _
                                        {28000, 29700, 10}, _
                                        {0, 0, 0}}

    'REG2 - USA/JAPAN
    Public bandRegion2(,) As Integer = {{1800, 2000, 160}, _
                                        {3500, 4000, 80}, _
                                        {5330, 5400, 60}, _
                                        {7000, 7300, 40}, _
                                        {10100, 10150, 30}, _
                                        {14000, 14350, 20}, _
                                        {18068, 18168, 17}, _
                                        {21000, 21450, 15}, _
                                        {24890, 24990, 12}, _
                                        {28000, 29700, 10}, _
                                        {0, 0, 0}}

    'REG3 - JAPAN
    Public bandRegion3(,) As Integer = {{1800, 2000, 160}, _
                                        {3500, 3900, 80}, _
                                        {5330, 5400, 60}, _
                                        {7000, 7300, 40}, _
                                        {10100, 10150, 30}, _
                                        {14000, 14350, 20}, _
                                        {18068, 18168, 17}, _
                                        {21000, 21450, 15}, _
                                        {24890, 24990, 12}, _
                                        {28000, 29700, 10}, _
                                        {0, 0, 0}}

    Public sweepSpeedValues() As Single = New Single() {200.0, 500.0, 1000.0, 2000.0, 5000.0, 10000.0}

    ''' <summary>
    ''' 2.5 V / 1023 = 0.00244379 V per count. initGlobal replaces it with the value built from the
    ''' registry.
    ''' </summary>
    Public ADCstepVOLT As Double = 0.00244379

    Public activePanel As panelBaseClass

    Public Const maxRetry As Int16 = 3

    '=================================================================
    'Seleziona formato per la visualizzazione dei valori numerici
    '-----------------------------------------------------------------
    '---------------------
    ' POWER meter 1dB SENSOR
    '---------------------
    Public Const format_dB As String = "#0.0"
    Public Const format_dB2 As String = "#0.00"

    '---------------------
    ' VOLTAGE 2 DECIMALI
    '---------------------
    Public Const format_V As String = "#0.00"
    Public Const format_mV As String = "#0.000"

    '---------------------
    ' FREQUENCY
    '---------------------
    Public Const format_freq As String = "###,###,##0"

    '---------------------
    ' SWR
    '---------------------
    Public Const format_Swr As String = "#0.00"

    '---------------------
    ' TIME (milliseconds)
    '---------------------
    Public Const format_time As String = "#0.0"

    '---------------------------------------------------------------------------------------
    Public Const format_z9 As String = "000000000"
    Public Const format_z8 As String = "00000000"

    ''' <summary>
    ''' No explicit values, so Lin = 0, dBm = 1, dB = 2, Swr = 3.
    ''' </summary>
    Public Enum ScaleMode
        Lin
        dBm
        dB
        Swr
    End Enum
    Public Function getScaleName(ByVal scaleType As ScaleMode) As String

        Select Case scaleType
            Case ScaleMode.Lin
                getScaleName = "Volt" & " [" & "Linear" & "]"
            Case ScaleMode.dBm
                getScaleName = "dB" & " [" & "AD8307" & "]"
            Case ScaleMode.dB
                getScaleName = "dB" & " [" & "20Log(Vin/V0dB)" & "]"
            Case ScaleMode.Swr
                getScaleName = "SWR" & " ref 50ohms"
            Case Else
                getScaleName = "n.d."
        End Select

    End Function

    ''' <summary>
    ''' The registry base path and CommonAnalyzer.unitType must be set before this runs. Otherwise
    ''' the step is read from the wrong key or uses the wrong ADC width.
    ''' </summary>
    Public Sub initGlobal()

        Log.logTitle("ADC type")
        Log.logMsg(Log.MessageType.Normal, "ADC: board type [" & CommonAnalyzer.descrFW & "].")

        ADCstepVOLT = leggiADCstep()
        Log.logMsg(Log.MessageType.Normal, "ADC: step Volt: [" & ADCstepVOLT.ToString & "].")

        ' Example: 2.5 / (2.5 / 1023) = 1023 counts, whatever VRef+. With the 4095 divisor it
        ' gives 4095. Option Strict Off rounds the Double into Int16 here.
        maxCampioniVolt = vPlus / ADCstepVOLT
        Log.logMsg(Log.MessageType.Normal, "ADC: sample nr: [" & maxCampioniVolt.ToString & "].")

    End Sub

    ''' <summary>
    ''' VRefPlus is stored in mV; 2500 becomes 2.5 V. Calling this also refreshes vPlus, which
    ''' testSample shows in its overflow message.
    ''' </summary>
    Public Function leggiADCstep() As Double

        'remark 20070418
        'ADC board type 4x9472 = per 29mV of step
        'ADC board type 2x9472 = per 58.6mV of step
        'we can calculate the values without asking the FW, because it is not more supported, nor hw.

        vPlus = reg.registryRead("ADC", "VRefPlus", VREF_PLUS_DEFAULT) / 1000

        If CommonAnalyzer.unitType = CommonAnalyzer.ADC_Type.ADC10 Then
            ' The 10-bit unit type divides by 1023: 2.5 / 1023 = 2.444 mV per count. Any other type divides
            ' by 4095: 2.5 / 4095 = 0.611 mV per count.
            Return (vPlus - 0) / 1023
        Else
            Return (vPlus - 0) / 4095
        End If

    End Function

    'Supporta tarature future basate su hw
    Public Function leggiVdb0AD() As Single

        '20070604
        'reintroduciamo la taratura del Vdb0 in hw

        Dim vOpen As Single = CSng(reg.registryRead("ReturnLoss", "OpenAvgV", OPENV_DEFAULT))
        Dim vClose As Single = CSng(reg.registryRead("ReturnLoss", "CloseAvgV", OPENV_DEFAULT))

        Return (vOpen + vClose) / 2

    End Function

    Private sampleError As Boolean = False
    Private vPlus As Single = 2.5
    ''' <summary>
    ''' Returns False whenever debug is off. With debug on it always returns True, whatever the
    ''' sample.
    ''' </summary>
    Public Function testSample(ByVal sample As Integer) As Boolean

        Dim risposta As DialogResult

        If Not Log.flagDebug Then
            Return False
        End If

        ' Once the user answers Yes, sampleError stays set and no further prompts appear while the
        ' program runs.
        If Not sampleError Then

            If sample = maxCampioniVolt Then
                risposta = CType(MsgBox("Overflow reading the RL Bridge voltage." & vbCr & _
                                                                             "Voltage is equal to VRef+ " & " [" & Format(vPlus, format_mV) & "V]." & vbCr & vbCr & _
                                                                             "Do you want to ignore this error and continue ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "DEBUG: ADC Reading Error"), DialogResult)
                Log.logMsg(Log.MessageType.Warning, "Updating data, sample OVERFLOW, Vref+ [" & vPlus.ToString & "].")
                If risposta = DialogResult.Yes Then
                    Log.logMsg(Log.MessageType.Warning, "Updating data, IGNORE overflow.")
                    sampleError = True
                End If
            End If

            If sample = 0 Then
                risposta = CType(MsgBox("Underflow reading the RL Bridge voltage." & vbCr & _
                              "Voltage is equal to VRef- [0V]." & vbCr & vbCr & _
                              "Do you want to ignore this error and continue ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "DEBUG: ADC Reading Error"), DialogResult)
                Log.logMsg(Log.MessageType.Warning, "Updating data, sample UNDERFLOW, Vref- [0].")
                If risposta = DialogResult.Yes Then
                    Log.logMsg(Log.MessageType.Warning, "Updating data, IGNORE underflow.")
                    sampleError = True
                End If
            End If

        End If

        Return True

    End Function

    '20060515
    'Necessario all'interno del processo di stabilizzazione
    Public Function sampleToVolt(ByVal sample As Integer) As Double

        ' Example: 512 × 0.00244379 = 1.251 V. The result depends on ADCstepVOLT, so call
        ' initGlobal first.
        sampleToVolt = sample * ADCstepVOLT

    End Function
    ''' <summary>
    ''' Example with a 1023-count, 2.5 V ADC: sample 1023 gives (2.5 - 2) / 0.025 = +20 dB, and
    ''' sample 0 gives -80 dB.
    ''' </summary>
    Public Function sampleToDb(ByVal sample As Integer, Optional ByVal slope As Single = AD8307slope, Optional ByVal offset As Single = AD8307offset) As Double

        'Slope and offset for AD8307 chip, if set leave them as by default
        sampleToDb = (sampleToVolt(sample) - offset) / slope

    End Function

    '********************************************************************
    'TRASFORMAZIONE DA SWR a ATTENUAZIONE (percentuale)
    '********************************************************************
    Function SwrToLoss(ByVal swr As String) As Single

        Try
            SwrToLoss = ((CDbl(swr) - 1) / (CDbl(swr) + 1)) ^ 2

        Catch ex As Exception
            SwrToLoss = 1
        End Try

        Return SwrToLoss * 100

    End Function


    '********************************************************************
    'TRASFORMAZIONE DA DB a SWR
    '*NOTE: non usare il Cint perchè scazza i dB
    '********************************************************************
    Public Function dBtoSwr(ByVal dB As Single) As String

        Dim db0 As Double

        If dB >= 0 Then
            Return "Inf"
        End If

        db0 = (10 ^ (dB / 20))
        dBtoSwr = Format(Math.Round(((1 + db0) / (1 - db0)), 2), format_Swr)

    End Function

    '-------------------------------------------------------------------
    'Da SWR a dB
    '-------------------------------------------------------------------
    Public Function SwrToDb(ByVal swr As Single) As String

        Dim gamma As Single

        '----------------------------------
        'in dB
        '---------------------------------------------------
        gamma = (1 - swr) / (1 + swr)

        SwrToDb = Format((20 * Math.Log10(Math.Abs(gamma))), format_dB)

    End Function

    '-------------------------------------------------------------------
    'Da SWR a IMPEDENZA (Ohm)
    '-------------------------------------------------------------------
    Public Function SwrToZ(ByVal swr As Single) As String

        SWRtoZ = Format(50 * swr, "#0.0")

    End Function

    '--------------------------------------------------------------------
    ' Application data folder on local disk
    '--------------------------------------------------------------------
    Function getdataDir() As String

        Dim wdir As String
        Dim di As DirectoryInfo

        wdir = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\BrareVik"

        di = New DirectoryInfo(wdir)
        Try
            'workaround per evitare l'eccezione 
            'la classe DirectoryInfo non supporta SetAccountControl
            'mi servirebbe per dare su Vista i diritti di accesso al file
            'bug: anche su XP fallisce
            If di.Exists Then
                Return wdir
            Else
                di.Create()
                Return wdir

            End If
        Catch
            'se la creazione fallisce si usa C:
            wdir = "C:"
            Return wdir
        End Try

    End Function

    '=======================ARROTONDA==============================
    Function Arrotonda10(ByVal Valore As Double) As Double

        Dim ValoreTemp As Double
        Dim ValoreInt As Double

        ValoreInt = Valore / 10

        If Int(ValoreInt) = ValoreInt Then '7000/10=700 -> Int(700)=700 -> ok
            Arrotonda10 = Valore '7000
            Exit Function
        Else
            '7008/10=700,8 -> Int(700,8)=700 -> blop
            ValoreInt = Int(ValoreInt) + 1 ' ValoreInt=701
            ValoreTemp = ValoreInt * 10 'ValoreTemp=7010 
        End If

        Arrotonda10 = ValoreTemp

    End Function

    '========================================================
    Function Dec2BCD(ByRef N10 As Integer)
        '========================================================
        'Convertire numeri decimali
        'HS 49 rappresentazione BCD ,albero di Natale
        '0 1 2 3    0000  0001  0010  0011
        '4 5 6 7    0100  0101  0110  0111
        '8 9
        ' Ecco una rappresentazione numerica con 8 bit codice BCD

        Dec2BCD = Chr((N10 - N10 Mod 10) / 10 * 16 + N10 Mod 10)

    End Function


    '-----------------------------------------------------------
    ' LOCALE ROUTINES
    '-----------------------------------------------------------
    'thousand separator is in the first part of locale dependent name
    '-------------------------------------------------------------------------
    Public Function ThousandSeparator() As String

        Dim ItemBuffer As String
        Dim ReturnCount As Integer
        ' The API writes into the passed string, so it is prefilled to 10 characters. The count
        ' includes the terminating NUL, which is left out. On failure the count is 0 and the
        ' result is empty.
        ItemBuffer = New String("a"c, 10)
        ReturnCount = GetLocaleInfo(LOCALE_USER_DEFAULT, LOCALE_STHOUSAND, ItemBuffer, 10)
        ThousandSeparator = Left(ItemBuffer, Math.Max(ReturnCount - 1, 0))

    End Function
    'Return decimal separator
    '----------------------------------------------------
    Public Function decimalSeparator() As String

        'INPUT or reading issues
        'try SWR reference input as example
        'text change event is launched
        'Is Being used 0.5 value to convert in String
        'safe and locale independent
        Return Mid(CStr(0.5), 2, 1)

    End Function
    'refresh the "." value of the set.SWRref and SWRspin fields
    '-------------------------------------------------------------
    'only the "," is fixed in the db
    'from the set.SWRref and SWRspin fields
    '-------------------------------------------------------------
    Public Function aggiornaSepDecimale(ByRef record As Object) As String

        'find out the separator in the locale
        If Mid(CStr(0.5), 2, 1) = "." Then
            'if "," then exchange
            Return Replace(CStr(record), ",", decimalSeparator())
        Else
            'if "." then exchange
            Return Replace(CStr(record), ".", decimalSeparator())
        End If

    End Function


    Function mergeImgSideBySide(ByVal pic1 As Image, ByVal pic2 As Image) As Image

        Dim newBM As Bitmap
        Dim g As Graphics
        Dim hmax As Integer
        Dim wtot As Integer

        ' Example: 400×300 beside 200×100 gives 600×300. The area below the shorter image stays
        ' transparent. The caller owns the new bitmap; the inputs are not disposed.
        wtot = pic1.Width + pic2.Width
        If pic1.Height >= pic2.Height Then
            hmax = pic1.Height
        Else
            hmax = pic2.Height
        End If

        newBM = New Bitmap(wtot, hmax)

        'blit the pic on first part of ram in the layered format for the specified area
        g = Graphics.FromImage(newBM)
        g.DrawImage(pic1, 0, 0)
        g.DrawImage(pic2, pic1.Width, 0)

        g.Dispose()

        Return newBM

    End Function

    Function mergeImgUpDown(ByVal pic1 As Image, ByVal pic2 As Image) As Image

        Dim newBM As Bitmap
        Dim g As Graphics
        Dim hmax As Integer
        Dim wtot As Integer

        If pic1.Width >= pic2.Width Then
            wtot = pic1.Width
        Else
            wtot = pic2.Width
        End If
        ' Example: 400×300 over 200×100 gives 400×400. The area right of the narrower image stays
        ' transparent.
        hmax = pic1.Height + pic2.Height
        newBM = New Bitmap(wtot, hmax)

        'blit the pic on first part of ram in the layered format for the specified area
        g = Graphics.FromImage(newBM)
        g.DrawImage(pic1, 0, 0)
        g.DrawImage(pic2, 0, pic1.Height)

        g.Dispose()

        Return newBM

    End Function

    'trasforma una stringa in array di byte per poterla trasmettere con l'utility download
    '---------------------------------------------------------------------------------
    Function StrToByteArray(ByVal str As String) As Byte()
        Dim encoding As New System.Text.UTF8Encoding()
        ' No byte order mark is written. Non-ASCII characters take two to four bytes each.
        Return encoding.GetBytes(str)
    End Function

    '----------------------------------------------------------
    'buffer si compone di una stringa che inizia a 1 terminando con 0d(13)
    '----------------------------------------------------------
    Public Function BufferToMsg(ByVal buffer As Byte()) As String

        Dim msgBytes(0) As Byte
        Dim ibst As Int16

        msgBytes(0) = 0
        ibst = 1

        'se il buffer non contiene messaggi (vedi f3 per cancella)
        If buffer(1) = 0 Then
            Return ""

            'calcola lunghezza effettiva del messaggio buffered
        Else
            While buffer(ibst) <> 13
                ibst = ibst + 1
            End While
        End If

        'modifica dimensione array
        System.Array.Resize(msgBytes, ibst - 1)

        'memcopia da puntatore a puntatore
        System.Buffer.BlockCopy(buffer, 1, msgBytes, 0, ibst - 1)

        'ritorna una stringa UTF8
        Dim encoding As New System.Text.UTF8Encoding()

        Return encoding.GetString(msgBytes)

    End Function

    'Exception handling function
    ' displays a messagebox with exception information
    Public Sub DisplayException( _
      ByVal moduleName As String, _
      ByVal methodName As String, _
      ByVal e As Exception)
        'Format error message information
        Dim message As String = _
          "Exception: " & e.Message & _
          ControlChars.CrLf & _
          "Module: " & moduleName & _
          ControlChars.CrLf & _
          "Method: " & methodName
        Dim caption As String = _
          "Unexpected Exception"

        'Display error message
        MessageBox.Show( _
          message, _
        caption, _
        MessageBoxButtons.OK)
    End Sub

    Public Function Bytes_To_String2(ByVal bytes_Input As Byte()) As String
        ' Example: {1, 171} gives "01-AB".
        Return BitConverter.ToString(bytes_Input, 0)
    End Function

    ''' <summary>
    ''' Prints a document on the printer chosen in its settings. Under Mono the printer's graphics
    ''' place text in points whatever the page unit, so there the pages are printed as the preview
    ''' draws them.
    ''' </summary>
    Public Sub printToPrinter(ByVal doc As Printing.PrintDocument)
        If Environment.OSVersion.Platform <> PlatformID.Unix Then
            doc.Print()
            Return
        End If
        ' A controller of its own, also because Mono leaves a preview's controller on the document.
        Dim preview As New Printing.PreviewPrintController
        doc.PrintController = preview
        doc.Print()
        Dim pages() As Printing.PreviewPageInfo = preview.GetPreviewPageInfo()
        Dim n As Integer = 0
        ' A new document prints with Mono's standard controller.
        Using printer As New Printing.PrintDocument
            printer.DocumentName = doc.DocumentName
            printer.PrinterSettings = doc.PrinterSettings
            printer.DefaultPageSettings = doc.DefaultPageSettings
            AddHandler printer.PrintPage, Sub(sender As Object, e As Printing.PrintPageEventArgs)
                                              e.Graphics.DrawImage(pages(n).Image, e.PageBounds)
                                              n += 1
                                              e.HasMorePages = n < pages.Length
                                          End Sub
            printer.Print()
        End Using
    End Sub

End Module
End Namespace
