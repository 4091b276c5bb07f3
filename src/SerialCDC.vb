' Drives an analyzer board over a System.IO.Ports.SerialPort, mixing synchronous text exchanges
' with continuous reception of fixed binary records. Command methods write a string and then read
' one CR-terminated line through readLine, which detaches the DataReceived handler for the read
' and restores reception through enableEvent afterwards. Continuous reception runs either on
' DataReceived events (RxData, then RxDataBuffer) or on a background thread (BackgroundProcess)
' held at two ManualResetEvent gates, as flagUseEvent selects. Both paths check a ':' header and a
' CR end, and pass good records to myThreadCompleteHex, which routes them by record type. While
' the background thread waits for data, tmrBP sends ":" CR; after repeated silence or a failed
' write it closes the port and reports the connection lost. Port settings are applied in OpenPort,
' which is reached through comTestPort, so the setters take effect at the next test.
Imports System.Text
Imports System.Threading


Namespace SwrAnalyzer
Public Class SerialCDC
    Inherits SerialBaseClass


    ''' <summary>
    ''' Selectors for purgeBuffer. A call matches one value, so the retry loops call it twice to
    ''' clear both directions.
    ''' </summary>
    Private Const FT_PURGE_RX As Integer = 1
    Private Const FT_PURGE_TX As Integer = 2

    ''' <summary>
    ''' Counts event-mode records that reached RxDataBuffer, meaning at least 5 bytes were pending.
    ''' </summary>
    Dim rxRecordNr As Integer

    Public Enum TransmissionType
        Text
        Hex
    End Enum

    ''' <summary>
    ''' True selects the DataReceived path (RxData). False selects the background thread gated by
    ''' _btAutoEvent. Nothing in this class assigns it after initialisation.
    ''' </summary>
    Dim flagUseEvent As Boolean = True

    'private variables 

    Private _baudRate As Integer = 9600
    ''' <summary>
    ''' Stored as numbers and turned into SerialPort enums by Enum.Parse in OpenPort. For example, 0
    ''' becomes Parity.None and 1 becomes StopBits.One.
    ''' </summary>
    Private _parity As Integer = 0
    Private _stopBits As Integer = 1
    Private _dataBits As Integer = 8
    Private _portName As String = "COM1"
    Private _transType As TransmissionType = TransmissionType.Text
    Private _msg As String

    ''' <summary>
    ''' The one port object used by the command methods, the DataReceived handler, the background
    ''' thread and the timer handler.
    ''' </summary>
    Dim comPort As New System.IO.Ports.SerialPort
    ''' <summary>
    ''' Set by HexToByte: False after an odd-length hex string. WriteData checks it before sending
    ''' hex bytes.
    ''' </summary>
    Dim write As Boolean = True
    Dim myP As Integer = 0

    ''' <summary>
    ''' Started in New and left alive until comCloseCommunications aborts it.
    ''' </summary>
    Private _bt As System.Threading.Thread
    ''' <summary>
    ''' First gate of BackgroundProcess. It is set by comStartContinuosRxData and resumeRX, and
    ''' reset by pauseRX and by a sweep-off record.
    ''' </summary>
    Private _btAutoEvent As Threading.ManualResetEvent
    ''' <summary>
    ''' Second gate of BackgroundProcess. readLine resets it before a synchronous read, and
    ''' enableEvent sets it again in thread mode.
    ''' </summary>
    Private _btAutoEvent2 As Threading.ManualResetEvent
    ''' <summary>
    ''' Keep-alive timer. It is started while BackgroundProcess waits for data, and its handler
    ''' counts elapses in retry.
    ''' </summary>
    Private tmrBP As System.Timers.Timer
    ''' <summary>
    ''' Upper limit for a record body in thread mode. A header announcing more than this is treated
    ''' as garbage.
    ''' </summary>
    Private maxBufferSize As Integer = 8192
    ''' <summary>
    ''' Elapse counter for tmrBP. It is reset by reception start/pause, enableEvent and resync, so
    ''' it counts only silent periods in a row.
    ''' </summary>
    Private retry As Integer
    ''' <summary>
    ''' True while RxDataBuffer handles a record. comCloseCommunications waits on it before removing
    ''' the handler.
    ''' </summary>
    Private flagRunning As Boolean = False
    ' True while reception is started (comStartContinuosRxData, resumeRX) and not paused.
    Private flagRx As Boolean = False
    Private tmrRX As System.Timers.Timer
    Public Event ThreadCompleteHex(ByVal sender As Object, ByVal bufferRX() As Byte)
    Public Event ThreadConnectionLost(ByVal sender As Object, ByVal status As String)
    Public Event connectionLost(ByVal sender As Object, ByVal msg As String)
    ''' <summary>
    ''' The String value goes into an Integer field through VB's implicit conversion, so a
    ''' non-numeric string throws at assignment. The value reaches the port at the next OpenPort.
    ''' </summary>
    Public Overrides WriteOnly Property BaudRate() As String
        Set(ByVal Value As String)
            _baudRate = Value
        End Set
    End Property


    ''' <summary>
    ''' Expects the numeric form (for example "2" for Parity.Even), because the field is an Integer.
    ''' A name such as "Even" fails the conversion.
    ''' </summary>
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


    ''' <summary>
    ''' OpenPort overwrites this with the port it opens.
    ''' </summary>
    Public Overrides Property PortName() As String
        Get
            Return _portName
        End Get
        Set(ByVal Value As String)
            _portName = Value
        End Set
    End Property


    ''' <summary>
    ''' Does nothing on a closed port, because SerialPort throws InvalidOperationException when
    ''' discarding on a closed port.
    ''' </summary>
    Private Sub purgeBuffer(ByVal buffer As Integer)
        If comPort.IsOpen Then
            If buffer = FT_PURGE_RX Then
                comPort.DiscardInBuffer()
            End If
            If buffer = FT_PURGE_TX Then
                comPort.DiscardOutBuffer()
            End If
        End If
    End Sub
    Public Overrides Sub SetPortNameValues(ByVal obj As System.Collections.ArrayList)

    End Sub

    ''' <summary>
    ''' The thread starts here but blocks at _btAutoEvent, which is reset. In event mode it stays
    ''' there until the abort in comCloseCommunications. In thread mode it also needs _btAutoEvent2,
    ''' which is created set but reset on the next line, so it passes only after enableEvent has
    ''' run.
    ''' </summary>
    Public Sub New()

        _bt = New System.Threading.Thread(AddressOf BackgroundProcess)
        _bt.IsBackground = True
        _bt.Name = "CDC background " + myP.ToString
        _btAutoEvent = New Threading.ManualResetEvent(False)
        _btAutoEvent2 = New Threading.ManualResetEvent(True)
        _btAutoEvent.Reset()
        _btAutoEvent2.Reset()
        _bt.Start()
        myP = myP + 1
        Log.logMsg(Log.MessageType.Normal, "CDC: created RX [" & _bt.Name & "] thread.")
        Log.logMsg(Log.MessageType.Normal, "CDC: RX interrupt mode [" & flagUseEvent.ToString & "].")
        ' Created stopped, with its handler attached once for the object's lifetime.
        tmrBP = New System.Timers.Timer(5000)
        tmrBP.Interval = 5000
        retry = 0
        AddHandler tmrBP.Elapsed, AddressOf tmrBP_Elapsed
        tmrBP.Stop()

        ' These 5000 ms timeouts hold until OpenPort sets 1500 ms.
        comPort.ReadTimeout = 5000
        comPort.WriteTimeout = 5000
    End Sub

    ''' <summary>
    ''' Up to 3 attempts. It returns True only when the reply line is exactly ":ACK " with the
    ''' trailing space (ReadLine strips the CR). A reply ":ACK" fails and is retried. A failed write
    ''' skips the read. Each attempt costs at least 275 ms of write pacing plus up to the read
    ''' timeout.
    ''' </summary>
    Public Overrides Function comSendAck(ByVal msg As String) As Boolean
        ' This local shadows the retry field, so the keep-alive counter is not touched here.
        Dim retry As Integer
        Dim risp As String

        risp = ""
        Log.logMsg(Log.MessageType.Outgoing, "CDC SendACK [" & msg & "].")
        For retry = 1 To 3
            If WriteData(msg) <> True Then
                'connessione non aperta
            Else
                risp = readLine()

                If risp = ":ACK " Then
                    Log.logMsg(Log.MessageType.Incoming, "CDC SendACK received [" & risp & "].")
                    Return True
                End If
            End If
            Log.logMsg(Log.MessageType.Warning, "CDC SendACK retry [" & retry.ToString & "].")
            purgeBuffer(FT_PURGE_RX)
            purgeBuffer(FT_PURGE_TX)
        Next
        Log.logMsg(Log.MessageType.Warning, "CDC SendACK missed ACK.")

        Return False
    End Function

    ''' <summary>
    ''' Up to 3 attempts. Any non-empty line is returned, whatever its content. The write result is
    ''' ignored, so the read runs even after a failed write.
    ''' </summary>
    Public Overrides Function comSendAndReceive(ByVal msg As String) As String
        Dim retry As Integer
        Dim risp As String

        risp = ""
        Log.logMsg(Log.MessageType.Outgoing, "CDC Send&Receive [" & msg & "].")
        For retry = 1 To 3
            WriteData(msg)
            risp = readLine()
            If risp <> "" Then
                Log.logMsg(Log.MessageType.Incoming, "CDC Send&Receive received [" & risp & "].")
                Return risp
            End If
            Log.logMsg(Log.MessageType.Warning, "CDC Send&Receive retry [" & retry.ToString & "].")
            purgeBuffer(FT_PURGE_RX)
            purgeBuffer(FT_PURGE_TX)
        Next
        Log.logMsg(Log.MessageType.Incoming, "CDC [" & PortName & "] Send&Receive timeout, no msg received.")
        ' An empty string means three reads timed out or failed.
        Return ""
    End Function

    ''' <summary>
    ''' Write-only: no reply is read, and the result is the WriteData result.
    ''' </summary>
    Public Overrides Function comSendCMD(ByVal msg As String) As Boolean
        Log.logMsg(Log.MessageType.Outgoing, "CDC: SendCMD [" & msg & "].")
        Return WriteData(msg)
    End Function

    Public Overrides Function comSendAndReceiveBuffer(ByVal msg As String, ByVal bytesNr As Integer) As System.Array
        Dim risp(65) As Byte

        Dim buffer(bytesNr) As Byte

        Return buffer
    End Function

    ''' <summary>
    ''' Returns "" when the read times out or fails.
    ''' </summary>
    Public Overrides Function comReceive() As String
        Dim risp As String = ""
        risp = readLine()

        Log.logMsg(Log.MessageType.Incoming, "CDC Receive [" & risp & "].")
        Return risp
    End Function

    ''' <summary>
    ''' Stops the keep-alive and sets flagRx, so that enableEvent will reattach the handler after
    ''' later synchronous reads. Remove-then-Add leaves exactly one handler even if this is called
    ''' twice, because removing a handler that is not attached does nothing. In thread mode this
    ''' opens only the first gate.
    ''' </summary>
    Public Overrides Sub comStartContinuosRxData(ByVal stepTime As Integer)
        Log.logMsg(Log.MessageType.Normal, "CDC disable alive timer.")


        tmrBP.Stop()
        retry = 0
        flagRx = True

        Log.logMsg(Log.MessageType.Normal, "CDC: set Read/Write Timeout to: " & 5000.ToString & ".")

        If flagUseEvent = True Then
            Log.logMsg(Log.MessageType.Incoming, "CDC: start RX events.")

            RemoveHandler comPort.DataReceived, AddressOf RxData
            AddHandler comPort.DataReceived, AddressOf RxData
        Else
            Log.logMsg(Log.MessageType.Incoming, "CDC: start RX Background Process.")
            _btAutoEvent.Set()
        End If
    End Sub

    ''' <summary>
    ''' pauseRX detaches the handler or closes the first gate, and restores the 1500 ms timeouts.
    ''' </summary>
    Public Overrides Sub comStopContinuosRxData()
        Log.logMsg(Log.MessageType.Incoming, "CDC: stop RX events")

        If tmrRX IsNot Nothing Then tmrRX.Stop()
        pauseRX()

        Log.logMsg(Log.MessageType.Incoming, "CDC: disabled RX events.")
        Log.logMsg(Log.MessageType.Normal, "CDC: enable alive timer.")
    End Sub

    ''' <summary>
    ''' Sends the ID command ":99" CR and lets frmConnectAnalyzer.testSwraID judge the reply. The
    ''' port stays open only when that check passes. A failed check or an exception runs the full
    ''' close, which also aborts the background thread.
    ''' </summary>
    Public Overrides Function comTestPort(ByVal portName As String) As Boolean
        Dim ret As Boolean

        Log.logMsg(Log.MessageType.Normal, "CDC Search for board ID on port [" & portName & "].")

        Try
            If OpenPort(portName) Then
                Log.logMsg(Log.MessageType.Outgoing, "CDC Send CMD_ID.")
                WriteData(":99" & vbCr)

                Dim risp As String = readLine()

                ret = frmConnectAnalyzer.testSwraID(risp)

                If ret = False Then
                    comCloseCommunications()
                End If
                Return ret
            End If
        Catch ex As Exception
            comCloseCommunications()
            Log.logMsg(Log.MessageType.Error, "CDC exception [" & ex.Message & "].")
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Order matters: the keep-alive stops first so its handler cannot write during the close. In
    ''' event mode it then pumps messages until RxDataBuffer clears flagRunning, because removing
    ''' the handler does not stop a call already running. Then the thread is aborted and the port
    ''' closed and disposed.
    ''' </summary>
    Public Overrides Sub comCloseCommunications()
        Log.logMsg(Log.MessageType.Normal, "CDC: start closing port [" & _portName & "].")

        tmrBP.Stop()

        ' remove all port events 
        If flagUseEvent Then
            Do
                System.Windows.Forms.Application.DoEvents()
            Loop While flagRunning = True

            RemoveHandler comPort.DataReceived, AddressOf RxData

            Log.logMsg(Log.MessageType.Normal, "CDC: port [" & _portName & "] RX handler removed.")
        End If
        ' The thread is aborted in both modes (in event mode it waits at its gates). This is the
        ' only exit from its loop.
        _bt.Abort()

        ' Close and Dispose sit in separate Try blocks, so a close failure is logged and disposal
        ' still runs.
        Try
            ' close port      
            If comPort.IsOpen Then
                comPort.Close()
                Log.logMsg(Log.MessageType.Normal, "CDC: port [" & _portName & "] closed.")
            End If
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "CDC: port [" & _portName & "] closing error: " & ex.Message & ".")
        End Try

        Try
            comPort.Dispose()
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "CDC: port [" & _portName & "] dispose error: " & ex.Message & ".")
        End Try

    End Sub

    Public Overrides Function comFindTheHid() As Boolean


    End Function
    ''' <summary>
    ''' Returns False on a closed port or a failed send, and True otherwise. _transType starts as
    ''' Text, which sends the string as-is. Hex converts pairs of hex digits to bytes first.
    ''' </summary>
    Private Function WriteData(ByVal msg As String) As Boolean

        If Not (comPort.IsOpen = True) Then
            Log.logMsg(Log.MessageType.Warning, "CDC WriteData: Port is closed.")
            Return False
        End If

        Try

            Select Case _transType
                Case TransmissionType.Text

                    Try
                        ' Text sends are paced with 25 ms before and 250 ms after the write, so a
                        ' send takes at least 275 ms.
                        Thread.Sleep(25)

                        comPort.Write(msg)

                        Thread.Sleep(250)

                    Catch ex As Exception
                        Log.logMsg(Log.MessageType.Warning, "CDC WriteData txt: " & ex.Message)
                        Log.logMsg(Log.MessageType.Warning, "CDC WriteData timeout: " & comPort.WriteTimeout.ToString)
                        Application.DoEvents()

                        Return False
                    End Try

                ' A bad hex digit throws FormatException, caught here. An odd length returns
                ' Nothing and clears write, and the check below stops that before Write.
                Case TransmissionType.Hex
                    Try
                        Dim newMsg() As Byte = HexToByte(msg)

                        If write = False Then Return False

                        comPort.Write(newMsg, 0, newMsg.Length)
                    Catch ex As FormatException

                        Log.logMsg(Log.MessageType.Warning, "CDC WriteData hex: " & ex.Message)

                        Return False

                    End Try
                Case Else
                    comPort.Write(msg)
            End Select

        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "CDC WriteData: " & ex.Message)

            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Closes an open port first so the stored settings are applied. NewLine is set to CR, so
    ''' ReadLine stops at CR: the bytes ":ACK " CR come back as ":ACK ".
    ''' </summary>
    Private Function OpenPort(ByVal portName As String) As Boolean
        _portName = portName
        Try
            If comPort.IsOpen = True Then comPort.Close()

            comPort.BaudRate = _baudRate
            comPort.DataBits = _dataBits
            comPort.StopBits = [Enum].Parse(GetType(System.IO.Ports.StopBits), _stopBits)
            comPort.Parity = [Enum].Parse(GetType(System.IO.Ports.Parity), _parity)
            comPort.PortName = _portName
            comPort.ReadTimeout = 1500
            comPort.WriteTimeout = 1500
            comPort.ReadBufferSize = 8192

            comPort.Open()
            comPort.NewLine = vbCr
            Log.logMsg(Log.MessageType.Normal, "CDC: open port [" & _portName & "].")

            Return True
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Error, System.Reflection.MethodInfo.GetCurrentMethod.Name & " CDC: open port error [" & ex.Message & "].")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Detaching the handler keeps RxData from taking the reply bytes, and resetting the second
    ''' gate holds the background thread before its next record. If the port cannot be opened, this
    ''' returns before enableEvent, so the handler stays detached and the gate stays closed.
    ''' </summary>
    Private Function readLine() As String
        _btAutoEvent2.Reset()
        RemoveHandler comPort.DataReceived, AddressOf RxData


        Try
            If Not (comPort.IsOpen = True) Then comPort.Open()
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "CDC: readLine openPort error [" & ex.Message & "].")
            Return ""
        End Try

        Try
            ' Assigning to the function name sets the return value. A timeout or error gives "".
            readLine = comPort.ReadLine()
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "CDC: readLine error [" & ex.Message & "].")

            readLine = ""
        End Try

        enableEvent()
    End Function

    ''' <summary>
    ''' Restores whichever reception mode is in use, and resets the keep-alive counter because the
    ''' line has just shown activity.
    ''' </summary>
    Private Sub enableEvent()
        retry = 0
        If flagUseEvent = True Then
            RemoveHandler comPort.DataReceived, AddressOf RxData
            ' The handler comes back only while reception is started, so a stop stays stopped.
            If flagRx Then AddHandler comPort.DataReceived, AddressOf RxData
        Else
            _btAutoEvent2.Set()
        End If
    End Sub

    ''' <summary>
    ''' The length is checked before spaces are removed. For example, "0A1B" becomes {&amp;H0A,
    ''' &amp;H1B}, while "0A 1B" (5 characters) is rejected. j / 2 is a Double, converted to an
    ''' Integer index; it is exact because j is even.
    ''' </summary>
    Private Function HexToByte(ByVal msg As String) As Byte()
        If msg.Length Mod 2 = 0 Then
            _msg = msg
            _msg = msg.Replace(" ", "") 'elimino gli spazi presenti nello stream 
            Dim newMsg(_msg.Length / 2 - 1) As Byte
            Dim j As Integer
            For j = 0 To _msg.Length - 1 Step 2  ' creo il vettore di byte da spedire 

                newMsg(j / 2) = Convert.ToByte(_msg.Substring(j, 2), 16)
            Next
            write = True
            Return newMsg

        Else
            Log.logMsg(Log.MessageType.Warning, "CDC: invalid Hex format.")

            write = False
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Runs on the SerialPort event thread and handles Chars events only. It samples BytesToRead,
    ''' sleeps 500 ms, and reads a record once the sample is at least 5 bytes. With 3 bytes pending
    ''' it keeps polling until more arrive or an exception ends the loop.
    ''' </summary>
    Private Sub RxData(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        If e.EventType = System.IO.Ports.SerialData.Chars Then
            Try
                If Not (comPort.IsOpen = True) Then Exit Sub
            Catch ex As Exception
                Log.logMsg(Log.MessageType.Error, System.Reflection.MethodInfo.GetCurrentMethod.Name & " CDC: receive event error 1 [" & ex.Message & "].")

                Exit Sub
            End Try


            Dim bytesNr As Integer
            Do
                Try
                    bytesNr = comPort.BytesToRead
                    ' The sample is taken before the sleep. bytesNr is passed on only for the
                    ' error log, and RxDataBuffer reads a fixed 11 bytes.
                    Thread.Sleep(500)

                    If bytesNr >= 5 Then
                        rxRecordNr = rxRecordNr + 1
                        RxDataBuffer(bytesNr)
                        Exit Do
                    End If
                Catch ex As Exception
                    Log.logMsg(Log.MessageType.Error, System.Reflection.MethodInfo.GetCurrentMethod.Name & " CDC: receive event error 2 [" & ex.Message & "].")

                    Exit Do
                End Try
            Loop
        End If

    End Sub

    ''' <summary>
    ''' The buffer holds 11 bytes (upper bound 10). The checks run in order: ':' at byte 0 (else
    ''' resync), record type at byte 1 no higher than 7, a zero length in bytes 2 and 3 as a forced
    ''' stop, and CR at byte 10 for a good record.
    ''' </summary>
    Private Sub RxDataBuffer(ByVal bytesNr As Integer)
        Dim bufferRX(10) As Byte


        flagRunning = True

        Try

            ' In event mode every record is a fixed 11 bytes, which matches a frame with length 3
            ' in BackgroundProcess. Read may return fewer, so the rest is read as it comes unless
            ' the header is a forced stop (zero length); a timeout throws and is caught below.
            Dim count As Integer = comPort.Read(bufferRX, 0, 11)
            Do While count < 11 And (bufferRX(2) <> 0 Or bufferRX(3) <> 0)
                count = count + comPort.Read(bufferRX, count, 11 - count)
            Loop


            Dim bufferHex As String = System.BitConverter.ToString(bufferRX, 0)

            'checko se il buffer inizia col carattere corretto 

        Catch ex As Exception
            Log.logMsg(Log.MessageType.Error, System.Reflection.MethodInfo.GetCurrentMethod.Name & "CDC: bpI background RX buffer error [" & ex.Message & "].")
        End Try

        ' The checks also run after an exception. Bytes that were not read stay zero, so a read
        ' that failed before any byte arrived ends here in resync.
        If bufferRX(0) <> &H3A Then
            Log.logMsg(Log.MessageType.Warning, "CDC: collect data ERROR ':' not found received [" & CommonFunctions.Bytes_To_String2(bufferRX) & "].")

            resync()


        ElseIf bufferRX(1) > 7 Then
            ' A record type above 7 is only logged. There is no resync, so reception carries on
            ' with the next record.
            Log.logMsg(Log.MessageType.Warning, "CDC: collect data ERROR wrong record type [" & CommonFunctions.Bytes_To_String2(bufferRX) & "].")
        ElseIf bufferRX(2) = 0 And bufferRX(3) = 0 Then

            Log.logMsg(Log.MessageType.Normal, "CDC: forced stop")

        ElseIf bufferRX(10) = &HD Then
            myThreadCompleteHex(bufferRX)

            Dim cont As Integer = 0

            ' This writes four times, for cont = 1 to 4. A failed write is logged, so flagRunning
            ' is still cleared below.
            Try
                Do
                    comPort.Write(":" & vbCr)
                    cont = cont + 1
                Loop Until cont > 3
            Catch ex As Exception
                Log.logMsg(Log.MessageType.Error, "CDC: bpI sync write error [" & ex.Message & "].")
            End Try

        Else
            Log.logMsg(Log.MessageType.Error, "CDC: bpI ERROR CR not found bytes recived:" & (bytesNr).ToString)
        End If

        ' Clearing this releases the wait loop in comCloseCommunications.
        flagRunning = False

    End Sub



    Public Event ThreadComplete(ByVal bufferRX() As Byte)
    ''' <summary>
    ''' Same as comStartContinuosRxData, but it also sets 5000 ms timeouts for continuous reception.
    ''' </summary>
    Private Sub resumeRX()
        retry = 0
        flagRx = True
        comPort.WriteTimeout = 5000
        comPort.ReadTimeout = 5000
        Log.logMsg(Log.MessageType.Normal, "CDC: set Read/Write Timeout to: " & (5000).ToString & ".")
        If flagUseEvent = True Then


            RemoveHandler comPort.DataReceived, AddressOf RxData
            AddHandler comPort.DataReceived, AddressOf RxData
        Else
            _btAutoEvent.Set()
        End If
        Log.logMsg(Log.MessageType.Normal, "CDC: resume background RX, [useEvent= " & flagUseEvent.ToString & "].")

    End Sub

    ''' <summary>
    ''' Clearing flagRx stops enableEvent from reattaching the handler after later reads, so a pause
    ''' holds. In thread mode, closing the first gate lets the current record finish, and the thread
    ''' then stops at its next wait. The 1500 ms timeouts match those set in OpenPort.
    ''' </summary>
    Private Sub pauseRX()
        retry = 0
        flagRx = False
        tmrBP.Stop()
        If flagUseEvent = True Then
            RemoveHandler comPort.DataReceived, AddressOf RxData
        Else
            _btAutoEvent.Reset()
        End If


        Log.logMsg(Log.MessageType.Normal, "CDC: pause background RX [" & _bt.Name & "].")


        comPort.WriteTimeout = 1500
        comPort.ReadTimeout = 1500
        Log.logMsg(Log.MessageType.Normal, "CDC: set Read/Write Timeout to: " & (1500).ToString & ".")
    End Sub

    ''' <summary>
    ''' One record per pass: wait at both gates, poll for a 5-byte header, derive the body length,
    ''' read the body byte by byte, check the CR end and dispatch. tmrBP runs during both waits for
    ''' data, so silence turns into keep-alive writes.
    ''' </summary>
    Private Function BackgroundProcess() As Boolean
        Dim bufferdim As Integer
        Dim risp(maxBufferSize) As Byte

        Dim rispS As String = ""

        bufferdim = 4
        Do


            Try
                _btAutoEvent.WaitOne()
                _btAutoEvent2.WaitOne()

                Dim i As Integer

                ReDim risp(4)

                Array.Clear(risp, 0, risp.Length)


                tmrBP.Start()

                ' Polls without sleeping. If nothing arrives, tmrBP writes ":" CR at 5, 10 and 15
                ' s, and at 20 s retry reaches 4, so the handler closes the port and reports the
                ' loss.
                Do
                    bufferdim = comPort.BytesToRead
                Loop Until bufferdim >= 5

                tmrBP.Stop()

                If bufferdim >= 5 Then
                    Try
                        ' A read error is only logged, and the header check then sees the zeros
                        ' left by Array.Clear.
                        comPort.Read(risp, 0, 5)

                    Catch ex As Exception
                        Log.logMsg(Log.MessageType.Error, "CDC: bpS background RX buffer error [" & ex.Message & "].")
                    End Try
                    ' read first 5 byte
                    If risp(0) = &H3A Then

                        ' The length comes from bytes 2 (low) and 3 (high), doubled plus one. For
                        ' bytes 3 and 0 that is 3*2+1 = 7, giving an 11-byte record. Zero length
                        ' gives 1.
                        bufferdim = ((risp(2) + risp(3) * 256) * 2) + 1

                        ' A zero length with CR in byte 4 is the sweep-off record. It is
                        ' dispatched, and the first gate is closed until reception is started
                        ' again.
                        If bufferdim = 1 And risp(4) = &HD Then 'Sweep off sequence 

                            Log.logMsg(Log.MessageType.Incoming, "CDC: bpS Sweep OFF sequence received.")
                            myThreadCompleteHex(risp)
                            _btAutoEvent.Reset()
                        ElseIf bufferdim > maxBufferSize Then
                            Log.logMsg(Log.MessageType.Error, "CDC: bpS ERROR buffer size: [" & bufferdim.ToString & "].")

                            'check if ACK or NAK arrived 
                            rispS = System.Text.Encoding.ASCII.GetString(risp)
                            If InStr(rispS, "ACK") Or InStr(rispS, "NAK") Then
                                Log.logMsg(Log.MessageType.Error, "CDC: bpS ERROR buffer size ignored [" & rispS & "].")

                            Else
                                resync()
                            End If


                            ' Any non-zero value keeps the outer loop running.
                            bufferdim = 1
                        Else
                            ' Preserve keeps the 5 header bytes, and the array grows to
                            ' bufferdim+4 bytes.
                            ReDim Preserve risp(bufferdim + 3)

                            tmrBP.Start()

                            For i = 2 To bufferdim

                                ' Loop i = 2..bufferdim fills indices 5..bufferdim+3. ReadByte
                                ' blocks up to ReadTimeout, and a timeout throws to the outer
                                ' Catch.
                                risp((i + 3)) = comPort.ReadByte()
                            Next
                            tmrBP.Stop()
                            tmrBP.Interval = 5000

                            ' The last index, bufferdim+3, must hold the CR.
                            If risp((bufferdim + 3)) = &HD Then

                                myThreadCompleteHex(risp)

                            Else
                                Log.logMsg(Log.MessageType.Error, "CDC: bpS ERROR CR not found, bytes received [" & bufferdim.ToString & "].")
                                bufferdim = 1
                            End If
                        End If

                    Else
                        Log.logMsg(Log.MessageType.Error, "CDC: bpS ERROR ':' not found, bytes received [" & bufferdim.ToString & "].")
                        resync()
                        bufferdim = 1
                    End If

                End If

            Catch ex As Exception When Not TypeOf ex Is ThreadAbortException
                ' The abort of comCloseCommunications passes by, so the keep-alive stays stopped.
                Log.logMsg(Log.MessageType.Error, "CDC: bpS RX exception [" & ex.Message & "].")

                ' Keeps keep-alive counting going after a read error. The next pass starts the
                ' timer again anyway.
                tmrBP.Start()
                bufferdim = 1
            End Try
        Loop While bufferdim <> 0
        tmrBP.Stop()
        Log.logMsg(Log.MessageType.Error, "CDC: bpS unexpected ERROR RX terminated.")
        Return True
    End Function

    ''' <summary>
    ''' Does nothing on a closed port. It discards both buffers, restores reception through
    ''' enableEvent, sends ":" CR, and resets the keep-alive counter. It is called from both the
    ''' event thread and the background thread.
    ''' </summary>
    Private Sub resync()
        If comPort.IsOpen Then
            Log.logMsg(Log.MessageType.Normal, "CDC: resync, clear RX/TX buffer & send CMD_SYNC.")

            comPort.DiscardOutBuffer()
            comPort.DiscardInBuffer()
            enableEvent()

            WriteData(":" & vbCr)

            retry = 0

        End If
    End Sub

    ''' <summary>
    ''' Routes by the record type in byte 1: 5 counts an event in CommonAnalyzer.eventNr and goes to
    ''' the analyzer handler, 3 goes to the generator handler. Other types that RxDataBuffer accepts
    ''' (up to 7) are only logged here.
    ''' </summary>
    Private Sub myThreadCompleteHex(ByVal bufferRX() As Byte)
        Select Case bufferRX(1)

            Case 5
                CommonAnalyzer.eventNr = CommonAnalyzer.eventNr + 1
                OnProcessingEventDataAnalyzer(Me, bufferRX)
            Case 3
                OnProcessingEventDataGenerator(Me, bufferRX)
            Case Else
                Log.logMsg(Log.MessageType.Error, "HID: Wrong record type [" & bufferRX(1).ToString & "].")
        End Select
    End Sub

    ''' <summary>
    ''' Logs a title line, then passes sender and status to OnProcessingConnectionLost.
    ''' </summary>
    Public Overrides Sub ProcessingConnectionLost(ByVal sender As Object, ByVal status As String)
        Log.logTitle("CDC: connection lost.")
        OnProcessingConnectionLost(sender, status)
    End Sub

    ''' <summary>
    ''' Stopping the timer first keeps elapses from overlapping while the write runs on the thread
    ''' pool. A failed write pauses reception, closes the port and reports status "1a". A fourth
    ''' elapse in a row without a reset does the same with "1b".
    ''' </summary>
    Private Sub tmrBP_Elapsed()
        tmrBP.Stop()
        Try
            comPort.Write(":" & vbCr)
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Error, "CDC: background RX timer, error [" & ex.Message & "].")

            pauseRX()
            comCloseCommunications()
            ProcessingConnectionLost(Me, "1a")


            Exit Sub
        End Try

        ' Counts successful sync writes since the last reset by enableEvent, resync or a reception
        ' start or pause.
        retry = retry + 1

        If retry > 3 Then
            Log.logMsg(Log.MessageType.Warning, "CDC: background RX timer retry ERROR, STOP timer.")

            pauseRX()
            comCloseCommunications()
            ProcessingConnectionLost(Me, "1b")

        Else
            Log.logMsg(Log.MessageType.Warning, "CDC: background RX timer retry [" & retry.ToString & "], sent CMD_SYNC.")
            tmrBP.Start()
        End If
    End Sub

End Class
End Namespace
