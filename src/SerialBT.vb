' Drives a device over a serial port using text commands that start with a colon and end with a
' carriage return, and turns its replies into fixed 11-byte records for the base class. Request
' methods write, wait, read and retry up to three times, purging both port buffers between tries.
' writeData also inspects each outgoing command and records scan start, step, mode and type in
' fields that the timer handler later reads. A timer then polls one frequency per tick with a
' ":24" command and packs each reply into a record for myThreadCompleteHex. The port must be
' opened through comTestPort, and the start, step and mode commands sent, before
' comStartContinuosRxData starts a scan.
Imports System.Threading

Namespace SwrAnalyzer
Public Class SerialBT
    Inherits SerialBaseClass

    ''' <summary>
    ''' Selectors for purgeBuffer; each value clears only its own side of the port.
    ''' </summary>
    Private Const FT_PURGE_RX As Integer = 1
    Private Const FT_PURGE_TX As Integer = 2
    ''' <summary>
    ''' Milliseconds for reads and writes; a ReadLine or Read that runs past it throws, and readLine
    ''' and readBuffer catch that as a failed attempt.
    ''' </summary>
    Private Const RTX_TIMEOUT As Short = 3000
    Private Const MODULE_NAME As String = "SerialBT0"

    ' Variables Used In Communication Procedure. 
    ' ****************************************************
 
    Private flagUseEvent As Boolean = True
    Dim _baudRate As Integer = 9600
    Dim _parity As Integer = 0
    Dim _stopBits As Integer = 1 'System.IO.Ports.StopBits.One
    Dim _dataBits As Integer = 8
    Dim _portName As String = "COM1"
    Dim _msg As String

    ''' <summary>
    ''' Pause in milliseconds after every write and again before buffer reads; 25 is passed as the
    ''' fallback argument of the setting read.
    ''' </summary>
    Private cmdDelayTime As Short = reg.registryRead("ComPort", "DelayTime", 25) 'ms'

    Dim comPort As New System.IO.Ports.SerialPort
    Dim write As Boolean = True

    ''' <summary>
    ''' Scan polling timer; its handler stops it on entry and restarts it only after a usable reply,
    ''' so a finished or failing scan leaves it stopped.
    ''' </summary>
    Dim tmrBP As System.Timers.Timer
    Dim retry As Integer

    Dim flagRunning As Boolean = False

    Public Event ThreadCompleteHex(ByVal sender As Object, ByVal bufferRX() As Byte)
    Public Event ThreadConnectionLost(ByVal sender As Object, ByVal status As String)
    Public Event connectionLost(ByVal sender As Object, ByVal msg As String)

    ''' <summary>
    ''' Scan state shared by writeData, comStartContinuosRxData, comStopContinuosRxData and
    ''' tmrBP_Elapsed; the first three are captured from the ":11", ":13" and ":10" commands.
    ''' </summary>
    Private freqStart As Integer
    Private freqStep As Integer
    Private sampleNr As Integer
    Private freq As Integer
    Private scanType As Short
    Private scanMode As Short
    ''' <summary>
    ''' Set only around the timer's polling calls, so that each sample does not write two log lines.
    ''' </summary>
    Private noLogMsg As Boolean = False

    ''' <summary>
    ''' These setters take strings that VB converts implicitly to Integer; a non-numeric value
    ''' throws an InvalidCastException here.
    ''' </summary>
    Public Overrides WriteOnly Property BaudRate() As String
        Set(ByVal Value As String)
            _baudRate = Value
        End Set
    End Property

    Public Overrides WriteOnly Property Parity() As String
        Set(ByVal Value As String)
            _parity = Value
        End Set
    End Property

    Public Overrides WriteOnly Property StopBits() As String
        Set(ByVal Value As String)
            _stopBits = Value
        End Set
    End Property

    Public Overrides WriteOnly Property DataBits() As String
        Set(ByVal Value As String)
            _dataBits = Value
        End Set
    End Property

    Public Overrides Property PortName() As String
        Get
            PortName = _portName
        End Get
        Set(ByVal Value As String)
            _portName = Value
        End Set
    End Property

    Public Overrides Sub SetPortNameValues(ByVal obj As System.Collections.ArrayList)

    End Sub

    ''' <summary>
    ''' The 250 ms interval replaces the 5000 passed to the timer's constructor; the timer stays
    ''' stopped until comStartContinuosRxData sets the real step time.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        tmrBP = New System.Timers.Timer(5000)
        tmrBP.Interval = 250
        retry = 0
        AddHandler tmrBP.Elapsed, AddressOf tmrBP_Elapsed
        tmrBP.Stop()
        comPort.ReadTimeout = RTX_TIMEOUT
        comPort.WriteTimeout = RTX_TIMEOUT
    End Sub

    ''' <summary>
    ''' Succeeds only when the reply line is exactly ":ACK " with its trailing space; any other
    ''' reply or a timeout counts as a failed attempt.
    ''' </summary>
    Public Overrides Function comSendAck(ByVal msg As String) As Boolean

        Log.logMsg(Log.MessageType.Outgoing, "CON: SendACK [" & msg & "].")
        For i As Integer = 1 To 3
            If writeData(msg) Then
                Dim rxMsg As String = readLine()
                If (rxMsg = ":ACK ") Then
                    Log.logMsg(Log.MessageType.Incoming, "BT0: SendACK received [" & rxMsg & "].")
                    Return TRUE
                End If
            End If
            Log.logMsg(Log.MessageType.Warning, "BT0: SendACK retry [" & i.ToString & "].")
            purgeBuffer(FT_PURGE_RX)
            purgeBuffer(FT_PURGE_TX)
        Next i

        Log.logMsg(Log.MessageType.Warning, "BT0: SendACK missed ACK.")
        Return FALSE

    End Function

    ''' <summary>
    ''' Returns the first non-empty reply line, or an empty string after three failed attempts;
    ''' callers, including the timer, treat an empty string as no answer.
    ''' </summary>
    Public Overrides Function comSendAndReceive(ByVal msg As String) As String
        Dim rxMsg As String = ""
        If noLogMsg = FALSE Then
            Log.logMsg(Log.MessageType.Outgoing, "BT0: Send&Receive [" & msg & "].")
        End If

        For i As Integer = 1 To 3
            If (writeData(msg) = TRUE) Then
                rxMsg = readLine()

                If rxMsg <> "" Then
                    If noLogMsg = FALSE Then
                        Log.logMsg(Log.MessageType.Incoming, "BT0: Send&Receive received [" & rxMsg & "].")
                    End If
                    Return rxMsg
                Else
                    Log.logMsg(Log.MessageType.Warning, "BT0: Send&Receive read error [" & rxMsg & "].")
                End If
            Else
                Log.logMsg(Log.MessageType.Warning, "BT0: Send&Receive write error [" & msg & "].")
            End If
            Log.logMsg(Log.MessageType.Warning, "BT0: Send&Receive retry [" & i.ToString & "].")
            purgeBuffer(FT_PURGE_RX)
            purgeBuffer(FT_PURGE_TX)
        Next i

        Log.logMsg(Log.MessageType.Incoming, "BT0: [" & PortName & "] Send&Receive timeout, no msg received.")
        Return ""

    End Function

    ''' <summary>
    ''' A single write with no reply read and no retry; a bare ":" command is not logged.
    ''' </summary>
    Public Overrides Function comSendCMD(ByVal msg As String) As Boolean
        If (msg <> ":" & vbCr) Then
            Log.logMsg(Log.MessageType.Outgoing, "BT0: comSendCMD [" & msg & "].")
        End If
        Return writeData(msg)
    End Function

    ''' <summary>
    ''' After three failures the result is the zero-filled array when no write succeeded, or Nothing
    ''' when the last read failed, because readBuffer's result replaces the array.
    ''' </summary>
    Public Overrides Function comSendAndReceiveBuffer(ByVal msg As String, ByVal bytesNr As Integer) As Array
        Dim rxMsg(bytesNr - 1) As Byte

        For i As Short = 1 To 3
            If writeData(msg) Then
                ' This wait adds to the one writeData already makes, so the device has about twice
                ' cmdDelayTime before the read.
                Thread.Sleep(cmdDelayTime)
                rxMsg = readBuffer(bytesNr)
                If Not rxMsg Is Nothing Then
                    Return rxMsg
                End If

            End If
            Log.logMsg(Log.MessageType.Warning, "BT0: comSendAndReceiveBuffer retry [" & i.ToString & "].")
            purgeBuffer(FT_PURGE_RX)
            purgeBuffer(FT_PURGE_TX)

        Next i
        Log.logMsg(Log.MessageType.Error, "BT0: error comSendAndReceiveBuffer.")
        Return rxMsg

    End Function

    Public Overrides Function comReceive() As String
        Dim rxMsg As String = ""

        rxMsg = readLine()
        Log.logMsg(Log.MessageType.Incoming, "BT0: Receive [" & rxMsg & "].")
        Return rxMsg
    End Function

    ''' <summary>
    ''' Restarts the sweep at freqStart, so the ":11" start command must have passed through
    ''' writeData first; the interval is stepTime milliseconds, e.g. 50 is logged as "50.0".
    ''' </summary>
    Public Overrides Sub comStartContinuosRxData(ByVal stepTime As Integer)
        Log.logMsg(Log.MessageType.Normal, "BT0: start scan cycle, step [" & Format(stepTime, "#0.0") & "]mS.")
        purgeBuffer(FT_PURGE_RX)
        purgeBuffer(FT_PURGE_TX)
        sampleNr = 0
        freq = freqStart

        tmrBP.Interval = stepTime
        tmrBP.Start()
        retry = 0

    End Sub

    ''' <summary>
    ''' Does not stop the timer directly: on the next tick scanType 0 sends the handler to its
    ''' end-of-scan branch, which emits the end record and leaves the timer stopped.
    ''' </summary>
    Public Overrides Sub comStopContinuosRxData()
        Log.logMsg(Log.MessageType.Incoming, "BT0: stop scan cycle 2.")
        sampleNr = maxCampioniFreq
        scanType = 0

    End Sub

    ''' <summary>
    ''' Opens the port, sends the ":99" identify command and lets frmConnectAnalyzer.testSwraID
    ''' judge the reply line; the port is closed again if the reply is rejected or an exception
    ''' occurs.
    ''' </summary>
    Public Overrides Function comTestPort(ByVal portName As String) As Boolean
        Log.logMsg(Log.MessageType.Normal, "BT0: Search for board ID on port [" & portName & "].")
        Try
            If OpenPort(portName) Then
                Log.logMsg(Log.MessageType.Outgoing, "BT0: Send CMD_ID.")
                writeData(":99" & vbCr)
                Dim rxID As String = readLine()
                Dim response As Boolean = frmConnectAnalyzer.testSwraID(rxID)
                If (response = False) Then
                    Me.comCloseCommunications()
                End If
                Return response
            End If
        Catch e As Exception
            Me.comCloseCommunications()
            Log.logMsg(Log.MessageType.Error, "BT0: exception [" & e.Message & "].")
            Return FALSE
        End Try

        Return FALSE
    End Function

    ''' <summary>
    ''' The timer is stopped first so that no tick writes to the port while it is closing; close and
    ''' dispose are tried separately so a failed close still reaches dispose.
    ''' </summary>
    Public Overrides Sub comCloseCommunications()
        Log.logMsg(Log.MessageType.Normal, "BT0: start closing port [" & _portName & "].")
        tmrBP.Stop()

        Try
            If comPort.IsOpen Then
                comPort.Close()
                Log.logMsg(Log.MessageType.Normal, "BT0: port [" & _portName & "] closed.")
            End If
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "BT0: port [" & _portName & "] closing error: " & ex.Message & ".")
        End Try
        Try
            comPort.Dispose()
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "BT0: port [" & _portName & "] dispose error: " & ex.Message & ".")
        End Try

    End Sub


    Public Overrides Function comFindTheHid() As Boolean
        Return TRUE
    End Function


    ' ******************************************************************************************************
    '                           private Functions
    ' ******************************************************************************************************

    Private Function OpenPort(ByVal portName As String) As Boolean
        ' Any open port is closed before the settings are applied, because SerialPort rejects a
        ' PortName change while open. The integer fields go through Enum.Parse, so _stopBits 1
        ' gives StopBits.One and _parity 0 gives Parity.None.
        _portName = portName

        Try
            If comPort.IsOpen Then comPort.Close()

            comPort.BaudRate = _baudRate
            comPort.DataBits = _dataBits
            comPort.StopBits = [Enum].Parse(GetType(System.IO.Ports.StopBits), _stopBits)
            comPort.Parity = [Enum].Parse(GetType(System.IO.Ports.Parity), _parity)
            comPort.PortName = _portName
            comPort.ReadTimeout = RTX_TIMEOUT
            comPort.WriteTimeout = RTX_TIMEOUT
            comPort.ReadBufferSize = 8192

            comPort.Open()
            ' Sets CR as the line end, so that readLine returns each reply without its terminating
            ' carriage return.
            comPort.NewLine = vbCr
            Log.logMsg(Log.MessageType.Normal, "BT0: open port [" & _portName & "].")
            Return TRUE

        Catch e As Exception
            Log.logMsg(Log.MessageType.Error, "BT0: open port error [" & e.Message & "].")
            Return FALSE

        End Try
    End Function

    ''' <summary>
    ''' Besides writing, this tracks scan state: ":01" starts a repeating scan (scanType 1), ":03" a
    ''' single pass (scanType 2), and ":02" ends the scan and returns True without sending anything
    ''' to the port.
    ''' </summary>
    Private Function writeData(ByVal msg As String) As Boolean

        If comPort.IsOpen = FALSE Then
            Log.logMsg(Log.MessageType.Warning, "BT0: WriteData Port is closed.")
            Return FALSE
        End If

        Dim cmd As String
        cmd = Microsoft.VisualBasic.Left(msg, 3)

        Try
            If (msg = ":03" & vbCr) Then
                scanType = 2

            ElseIf (msg = ":01" & vbCr) Then
                scanType = 1

            ElseIf (msg = ":02" & vbCr) Then
                sampleNr = maxCampioniFreq
                scanType = 0
                Return True
            ElseIf (cmd = Left(":10", 3)) Then
                ' Mid takes up to nine characters after the prefix; e.g. ":11001000000" + CR gives
                ' "001000000", stored as 1000000. Text that is not a number throws, so the method
                ' returns False and the command is not sent.
                scanMode = Convert.ToSingle(Mid(msg, 4, 9))
            ElseIf (cmd = Left(":11", 3)) Then
                freqStart = Convert.ToSingle(Mid(msg, 4, 9))
            ElseIf (cmd = Left(":13", 3)) Then
                freqStep = Convert.ToSingle(Mid(msg, 4, 9))
            End If
            comPort.Write(msg)
            Thread.Sleep(cmdDelayTime)

        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "BT0: WriteData [" & ex.Message & "].")
            Return FALSE

        End Try
        Return TRUE
    End Function

    ''' <summary>
    ''' Reopens a closed port with its current settings before reading; a failed open or a read
    ''' timeout both give an empty string.
    ''' </summary>
    Private Function readLine() As String
        Dim rxMsg As String
        Try
            If Not comPort.IsOpen Then
                comPort.Open()
            End If

        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "BT0: readLine openPort error [" & ex.Message & "].")
            Return ""

        End Try

        Try
            rxMsg = comPort.ReadLine
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "BT0: readLine error [" & ex.Message & "].")
            rxMsg = ""
        End Try

        Return rxMsg
    End Function

    ''' <summary>
    ''' Returns Nothing on any error, which comSendAndReceiveBuffer takes as the signal to retry.
    ''' </summary>
    Private Function readBuffer(ByVal bytesNr As Integer) As Array
        Dim buffer(bytesNr - 1) As Byte

        Try
            ' Read may return fewer bytes than requested, so it is called until all have come; a
            ' timeout throws and is caught below.
            Dim count As Integer = 0
            Do While count < bytesNr
                count = count + comPort.Read(buffer, count, bytesNr - count)    ' leggo N samples
            Loop

        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "BT0: readBuffer error [" & ex.Message & "].")
            Return Nothing
        End Try

        Return buffer

    End Function

    ''' <summary>
    ''' Does nothing on a closed port, since the discard calls throw when the port is not open.
    ''' </summary>
    Private Sub purgeBuffer(ByVal buffer As Integer)
        If comPort.IsOpen = False Then
            Exit Sub
        End If
        If buffer = FT_PURGE_RX Then
            comPort.DiscardInBuffer()
        End If
        If buffer = FT_PURGE_TX Then
            comPort.DiscardOutBuffer()
        End If
    End Sub


    ' ******************************************************************************************************
    '                           Event Functions
    ' ******************************************************************************************************

    Public Event ThreadComplete(ByVal bufferRX() As Byte)
    ''' <summary>
    ''' Byte 1 selects the record type: 5 goes to the analyzer handler and increments eventNr, 3 to
    ''' the generator handler; other values are logged and dropped.
    ''' </summary>
    Private Sub myThreadCompleteHex(ByVal bufferRX() As Byte)

        Select Case bufferRX(1)
            Case 5
                eventNr = eventNr + 1
                OnProcessingEventDataAnalyzer(Me, bufferRX)
            Case 3
                OnProcessingEventDataGenerator(Me, bufferRX)
            Case Else
                Log.logMsg(Log.MessageType.Warning, "BT0: wrong record type [" & Bytes_To_String2(bufferRX) & "].")
                Exit Sub
        End Select


    End Sub

    ''' <summary>
    ''' Logs the event, then hands the sender and status to the base class handler.
    ''' </summary>
    Public Overrides Sub ProcessingConnectionLost(ByVal sender As Object, ByVal status As String)
        Log.logTitle("BT0: connection lost.")
        OnProcessingConnectionLost(sender, status)
    End Sub


    Private Sub tmrBP_Elapsed()

        ' Gestione della gestione dati inviati dall'analizzatore in modalita' continua con discovery
        Dim buffer(10) As Byte
        Dim rxMsg As String
        tmrBP.Stop()

        ' Polls while samples remain and a scan type is active; a stop request or the end of a
        ' single pass sends control to the end-of-scan branch below.
        If ((sampleNr <= maxCampioniFreq) And (scanType <> 0)) Then
            For i As Integer = 1 To 3
                noLogMsg = TRUE
                ' The frequency is padded to nine digits, e.g. 1000000 is sent as ":24001000000"
                ' followed by CR.
                rxMsg = comSendAndReceive(":24" & Format(freq, "000000000") & vbCr)
                noLogMsg = FALSE
                If rxMsg <> "" Then
                    Try
                        ' Record layout: ':' (58), type, 0, 3, sample number as two little-endian
                        ' bytes, reading as two little-endian bytes, two zero bytes, CR (13).
                        buffer(0) = 58
                        If scanMode = 0 Then
                            buffer(1) = 5
                        Else
                            buffer(1) = 3
                        End If

                        buffer(2) = 0
                        buffer(3) = 3
                        Dim bytes() As Byte = BitConverter.GetBytes(sampleNr)
                        buffer(4) = bytes(0)
                        buffer(5) = bytes(1)
                        ' The reading is the four characters after the three-character echo, e.g.
                        ' ":240512" gives 512, stored as bytes 0x00 0x02; text that is not a
                        ' number throws, the sample is logged and skipped, but the sweep still
                        ' advances.
                        Dim val As Short = Convert.ToInt32(Mid(rxMsg, 4, 4))
                        bytes = BitConverter.GetBytes(val)
                        buffer(6) = bytes(0)
                        buffer(7) = bytes(1)
                        buffer(8) = 0
                        buffer(9) = 0
                        buffer(10) = 13
                        myThreadCompleteHex(buffer)

                    Catch ex As Exception
                        Log.logMsg(Log.MessageType.Error, "BT0: scan timer, wrong rxMsg [" & Bytes_To_String2(StrToByteArray(rxMsg)) & "].")
                    End Try
                    ' In mode 0 the sweep advances, e.g. start 1000000 and step 10000 give 1030000
                    ' at sample 3; any other mode keeps polling freqStart.
                    If scanMode = 0 Then
                        sampleNr = sampleNr + 1
                        freq = freqStart + freqStep * sampleNr
                    Else
                        freq = freqStart
                    End If
                    ' A repeating scan wraps to the first sample after the last; a single pass
                    ' keeps counting and ends on the next tick.
                    If (scanType = 1) And (sampleNr > maxCampioniFreq) Then
                        sampleNr = 0
                        freq = freqStart
                        Log.logMsg(Log.MessageType.Incoming, "BT0: start new scan cycle.")
                    End If
                    tmrBP.Start()
                    Exit Sub
                Else
                    Log.logMsg(Log.MessageType.Warning, "BT0: scan cycle retry[" & i.ToString & "].")
                End If
            Next

            ' Reached only after three empty replies for the same sample; the timer stays stopped
            ' and the connection loss goes to the base class.
            ProcessingConnectionLost(Me, "1")
        Else
            ' End-of-scan record: bytes 2 to 7 stay zero and bytes 8 and 9 are set to 0xFF, which
            ' sample records always leave at zero.
            buffer(0) = 58
            If scanMode = 0 Then
                buffer(1) = 5
            Else
                buffer(1) = 3
            End If

            buffer(8) = &HFF
            buffer(9) = &HFF
            buffer(10) = 13
            myThreadCompleteHex(buffer)
            Log.logMsg(Log.MessageType.Incoming, "BT0: stop scan cycle 1.")

        End If


    End Sub

End Class
End Namespace
