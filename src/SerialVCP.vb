' Drives a device over a serial port: commands go out as text ending in CR, and synchronous
' replies come back through readLine, which reads up to the next CR. Continuous data arrives in
' one of two modes chosen by flagUseEvent: the port's DataReceived event feeding rx, or the
' background thread in BackgroundProcess gated by two ManualResetEvents. Both modes parse the same
' frame, a ':' byte, a record type, a two-byte little-endian count, count*2 payload bytes and a
' closing CR, and pass it to myThreadCompleteHex. readLine detaches reception while it waits for a
' reply. The alive timer tmrBP sends sync commands when frames stop and declares the connection
' lost after repeated silence.
Imports System.Text
Imports System.IO.Ports
Imports SwrAnalyzer.SerialBaseClass
Imports System.Timers


Namespace SwrAnalyzer

Public Class SerialVCP
    Inherits SerialBaseClass

    'just declare the purge constants that we need
    Private Const FT_PURGE_RX As Integer = 1
    Private Const FT_PURGE_TX As Integer = 2


    ''' <summary>
    ''' Selects event mode (DataReceived handler) over thread mode (BackgroundProcess gates); it is
    ''' not reassigned in this class, so event mode is the one used.
    ''' </summary>
    Private flagUseEvent As Boolean = True
    ''' <summary>
    ''' The four settings below are held as integers and applied only when OpenPort opens the port;
    ''' the String setters convert implicitly, so a non-numeric value throws at assignment.
    ''' </summary>
    Private _baudRate As Integer = 9600         'virtual COM port
    Private _parity As Integer = 0              'virtual COM port
    Private _stopBits As Integer = 1            'virtual COM port
    Private _dataBits As Integer = 8            'virtual COM port
    Private _portName As String = "COM1"
    ''' <summary>
    ''' Selects how WriteData encodes a message; it is set only by its initializer, so the Text
    ''' branch is the one taken.
    ''' </summary>
    Private _transType As TransmissionType = TransmissionType.Text
    Private _msg As String

    Enum TransmissionType
        Text
        Hex
    End Enum

    Public Overrides WriteOnly Property BaudRate() As String
        Set(ByVal value As String)
            _baudRate = value
        End Set
    End Property

    Public Overrides WriteOnly Property Parity() As String
        Set(ByVal value As String)
            _parity = value
        End Set
    End Property

    Public Overrides WriteOnly Property StopBits() As String
        Set(ByVal value As String)
            _stopBits = value
        End Set
    End Property
    Public Overrides WriteOnly Property DataBits() As String
        Set(ByVal value As String)
            _dataBits = value
        End Set
    End Property
    Public Overrides Property PortName() As String
        Get
            Return _portName
        End Get
        Set(ByVal value As String)
            _portName = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts one FT_PURGE_ constant per call; a combined value such as 3 matches neither test and
    ''' purges nothing. Does nothing while the port is closed.
    ''' </summary>
    Private Sub purgeBuffer(ByVal buffer As Integer)
        If comPort.IsOpen = True Then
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
    ''' Created once per instance; comCloseCommunications disposes it and nothing in this class
    ''' creates a new one.
    ''' </summary>
    Dim comPort As SerialPort = New SerialPort()
    ''' <summary>
    ''' Set by HexToByte and read by WriteData to skip sending when the hex text had odd length.
    ''' </summary>
    Dim write As Boolean = True
    Dim myP As Integer = 0
    Dim _bt As Threading.Thread
    ''' <summary>
    ''' Streaming gate for thread mode: set by resumeRX, reset by pauseRX and by a zero-length end
    ''' frame.
    ''' </summary>
    Dim _btAutoEvent As Threading.ManualResetEvent
    ''' <summary>
    ''' Second gate for thread mode, closed while readLine owns the port and reopened by enableEvent
    ''' or by a failed read.
    ''' </summary>
    Dim _btAutoEvent2 As Threading.ManualResetEvent
    ''' <summary>
    ''' Alive timer from System.Timers, so Elapsed runs on a thread-pool thread, not the UI thread.
    ''' </summary>
    Dim tmrBP As Timer
    ''' <summary>
    ''' Counts consecutive alive-timer firings without a frame; the locals named retry in comSendAck
    ''' and comSendAndReceive shadow it and leave it untouched.
    ''' </summary>
    Dim retry As Integer = 0
    ''' <summary>
    ''' Used both as the port's read buffer size and as the largest payload length a frame header
    ''' may claim.
    ''' </summary>
    Dim maxBufferSize As Integer = 8192
    ''' <summary>
    ''' True while rx is parsing a frame, so comCloseCommunications can wait before detaching the
    ''' handler.
    ''' </summary>
    Dim flagRunning As Boolean = False
    ' True while reception is resumed (resumeRX) and not paused (pauseRX).
    Dim flagRx As Boolean = False


    ''' <summary>
    ''' Starts the receive thread at once; both gates begin non-signalled, so it blocks in
    ''' BackgroundProcess until resumeRX (thread mode) opens the first and enableEvent or a failed
    ''' readLine opens the second.
    ''' </summary>
    Public Sub New()
        _bt = New Threading.Thread(AddressOf BackgroundProcess)
        _bt.IsBackground = True
        _bt.Name = "VCP background " & myP.ToString()
        _btAutoEvent = New Threading.ManualResetEvent(False)
        _btAutoEvent2 = New Threading.ManualResetEvent(True)
        _btAutoEvent.Reset()
        _btAutoEvent2.Reset()
        _bt.Start()
        myP += 1
        Log.logMsg(Log.MessageType.Normal, "VCP: created RX [" & _bt.Name & "] thread.")
        Log.logMsg(Log.MessageType.Normal, "VCP: RX interrupt mode [" & flagUseEvent.ToString() & "].")

        'ENABLE THE EVENT DRIVEN/THREAD
        tmrBP = New Timer(5000) '5 seconds timeout
        tmrBP.Interval = 5000 '5 seconds
        retry = 0
        ' The timer is created stopped; it is started by rx after a frame, by BackgroundProcess
        ' while waiting for bytes, or by its own handler.
        AddHandler tmrBP.Elapsed, AddressOf tmrBP_Elapsed
        tmrBP.Stop()
    End Sub

    ''' <summary>
    ''' Alive timer. It fires 5 s after the last frame or sync and sends ":" CR, which the log calls
    ''' CMD_SYNC. Any write error, or a fourth consecutive firing with no frame in between, closes
    ''' the port and raises connection lost. rx, enableEvent, pauseRX and resync reset the count.
    ''' </summary>
    Private Sub tmrBP_Elapsed()
        tmrBP.Stop()
        Try
            ' A ':' followed by CR is the sync command; a write that fails or exceeds WriteTimeout
            ' is taken as a dead link.
            comPort.Write(":" & vbCr)
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Error, "VCP: background RX timer, error: " + ex.Message)
            pauseRX()
            comCloseCommunications()
            ProcessingConnectionLost(Me, "1")
            Log.logTitle("VCP: connection lost.")
            Exit Sub
        End Try
        retry += 1
        ' Since each frame resets retry, the fourth silent firing comes about 20 s after the last
        ' frame (5, 10, 15, 20 s).
        If retry > 3 Then
            Log.logMsg(Log.MessageType.Warning, "VCP: background RX timer retry ERROR, STOP timer.")
            pauseRX()
            comCloseCommunications()
            ProcessingConnectionLost(Me, "1b")
            Log.logTitle("VCP: connection lost.")
        Else
            Log.logMsg(Log.MessageType.Warning, "VCP: background RX timer #" & retry.ToString() & ", sent CMD_SYNC.")
            tmrBP.Start()
        End If

    End Sub

    ''' <summary>
    ''' Tries up to three times; a failed write skips the read, and each failed attempt purges both
    ''' buffers so a late reply is not taken as the next answer. Only the exact line ':ACK ' with
    ''' its trailing space counts, since readLine strips the CR.
    ''' </summary>
    Public Overrides Function comSendAck(ByVal msg As String) As Boolean
        Dim retry As Integer
        Dim str As String = ""

        Log.logMsg(Log.MessageType.Outgoing, "CON: SendACK [" & msg & "].")
        For retry = 1 To 3
            If Not WriteData(msg) Then
            Else

                'wait for answer
                str = readLine()
                If str = ":ACK " Then
                    Log.logMsg(Log.MessageType.Incoming, "CON: SendACK received [" & str & "].")
                    Return True
                End If
            End If
            Log.logMsg(Log.MessageType.Warning, "CON: SendACK retry [" & retry.ToString & "].")
            purgeBuffer(FT_PURGE_RX)
            purgeBuffer(FT_PURGE_TX)
        Next

        Log.logMsg(Log.MessageType.Warning, "CON: SendACK missed ACK.")
        Return False
    End Function

    ''' <summary>
    ''' Like comSendAck but accepts any non-empty line; the write result is not checked, so each
    ''' attempt goes on to the read even when WriteData failed.
    ''' </summary>
    Public Overrides Function comSendAndReceive(ByVal msg As String) As String
        Dim retry As Integer
        Dim str As String = ""

        Log.logMsg(Log.MessageType.Outgoing, "CON: Send&Receive [" & msg & "].")
        For retry = 1 To 3
            WriteData(msg)
            'wait for answer
            str = readLine()
            If str <> "" Then
                Log.logMsg(Log.MessageType.Incoming, "CON: Send&Receive received [" & str & "].")
                Return str
            End If
            Log.logMsg(Log.MessageType.Warning, "CON: Send&Receive retry [" & retry.ToString & "].")
            purgeBuffer(FT_PURGE_RX)
            purgeBuffer(FT_PURGE_TX)
        Next

        Log.logMsg(Log.MessageType.Incoming, "CON: [" + PortName + "] Send&Receive timeout, no msg received.")
        Return ""
    End Function

    Public Overrides Function comSendCMD(ByVal msg As String) As Boolean
        Log.logMsg(Log.MessageType.Outgoing, "CON: SendCMD [" & msg & "].")
        Return WriteData(msg)
    End Function

    ''' <summary>
    ''' Performs no port I/O; returns a zero-filled array of bytesNr + 1 bytes, since a VB array
    ''' declaration gives the upper bound.
    ''' </summary>
    Public Overrides Function comSendAndReceiveBuffer(ByVal msg As String, ByVal bytesNr As Integer) As System.Array
        Dim bufferTX(65) As Byte
        Dim bufferRX(bytesNr) As Byte

        Return bufferRX
    End Function

    ''' <summary>
    ''' Blocks for at most the current ReadTimeout; an empty result means timeout, read error or an
    ''' empty line.
    ''' </summary>
    Public Overrides Function comReceive() As String
        Dim str As String = ""
        str = readLine()
        Log.logMsg(Log.MessageType.Incoming, "CON: Receive [" & str & "].")
        Return str
    End Function

    ''' <summary>
    ''' resumeRX attaches the handler and raises the timeouts to 5000 ms before ':01' asks the
    ''' device to start sending; the alive timer is not started here, rx starts it after the first
    ''' frame in event mode.
    ''' </summary>
    Public Overrides Sub comStartContinuosRxData(ByVal stepTime As Integer)
        Log.logMsg(Log.MessageType.Normal, "CON: disable alive timer.")

        Log.logMsg(Log.MessageType.Incoming, "CON: start RX events.")
        resumeRX(stepTime)

        WriteData(":01" + vbCr)

        Log.logMsg(Log.MessageType.Incoming, "CON: enabled RX events.")
    End Sub

    ''' <summary>
    ''' ':02' is sent while reception is still attached; pauseRX then detaches it, stops the alive
    ''' timer and returns the timeouts to 1500 ms.
    ''' </summary>
    Public Overrides Sub comStopContinuosRxData()
        Log.logMsg(Log.MessageType.Incoming, "CON: stop RX events")
        WriteData(":02" + vbCr)

        pauseRX()
        Log.logMsg(Log.MessageType.Incoming, "CON: disabled RX events.")

        Log.logMsg(Log.MessageType.Normal, "CON: enable alive timer.")
    End Sub

    ''' <summary>
    ''' Opens the port with the stored settings, sends ':99' CR and hands the reply line to
    ''' frmConnectAnalyzer.testSwraID; an open failure returns False, while any exception closes
    ''' everything, including the receive thread.
    ''' </summary>
    Public Overrides Function comTestPort(ByVal portName As String) As Boolean
        Log.logMsg(Log.MessageType.Normal, "CON: Search for board ID on port [" & portName & "].")
        Try
            If OpenPort(portName) Then
                Log.logMsg(Log.MessageType.Outgoing, "CON: Send CMD_ID.")
                WriteData(":99" + vbCr)
                Return (frmConnectAnalyzer.testSwraID(readLine()))
            End If

        Catch ex As Exception
            comCloseCommunications()
            Log.logMsg(Log.MessageType.Error, "CON: exception [" & ex.Message & "].")
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Stops the alive timer, waits out a frame being parsed, detaches reception, aborts the
    ''' receive thread, then closes and disposes the port.
    ''' </summary>
    Public Overrides Sub comCloseCommunications()
        'disable the alive timer
        tmrBP.Stop()

        ' DoEvents keeps the UI responsive while rx finishes; flagRunning is cleared at the end of
        ' rx and on its read-error exits.
        If flagUseEvent Then
            Do
                Application.DoEvents()
            Loop While flagRunning

            RemoveHandler comPort.DataReceived, AddressOf DataReceived
            Log.logMsg(Log.MessageType.Normal, "VCP: port [" & _portName & "] RX handler removed.")
        End If
        'abort the thread, in both modes (in event mode it waits on its wait handles)
        _bt.Abort()
        'close port
        Try
            If comPort.IsOpen Then
                comPort.Close()
                Log.logMsg(Log.MessageType.Normal, "VCP: close port [" & _portName & "].")
            End If
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Error, "VCP: port [" & _portName & "] close error: " & ex.Message)
        End Try
        ' Runs even when Close threw.
        comPort.Dispose()
    End Sub

    Public Overrides Function comFindTheHid() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returns False when the port is closed or a text or hex write fails; other exceptions are
    ''' logged by the outer handler and the function still returns True.
    ''' </summary>
    Private Function WriteData(ByVal msg As String) As Boolean
        If comPort.IsOpen = False Then
            Log.logMsg(Log.MessageType.Warning, "VCP WriteData: Port is closed.")
            Return False
        End If

        Try
            Select Case _transType
                Case TransmissionType.Text
                    Try
                        Dim i As Integer
                        ' Text mode sends one character per Write call; Mid is 1-based, so i runs
                        ' from 1 to msg.Length, and an empty msg sends nothing.
                        For i = 1 To msg.Length Step 1
                            comPort.Write(Mid(msg, i, 1))
                        Next
                    Catch ex As Exception
                        Log.logMsg(Log.MessageType.Warning, "VCP WriteData txt: " & ex.Message)
                        Application.DoEvents()
                        Return False
                    End Try
                Case TransmissionType.Hex
                    Try
                        'convert the message to byte array
                        Dim newMsg() As Byte = HexToByte(msg)
                        ' HexToByte returns Nothing for odd-length text and clears write, so this
                        ' check must come before newMsg is used.
                        If write = False Then
                            Return False
                        End If
                        comPort.Write(newMsg, 0, newMsg.Length)
                    Catch ex As FormatException
                        Log.logMsg(Log.MessageType.Warning, "VCP WriteData hex: " & ex.Message)
                        Return False
                    End Try
                Case Else
                    'send the message to the port
                    comPort.Write(msg)
            End Select

        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "VCP WriteData: " & ex.Message)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Records the name before trying, so PortName reports the last name tried even when opening
    ''' fails.
    ''' </summary>
    Private Function OpenPort(ByVal portname As String) As Boolean
        _portName = portname

        Try
            'If the port is open, close it.
            If comPort.IsOpen = True Then
                ' Closing first lets the settings below be applied, since SerialPort rejects
                ' changing the port name or read buffer size on an open port.
                comPort.Close()
            End If

            'Set the properties of our SerialPort Object
            comPort.BaudRate = _baudRate                                                 'baudRate
            comPort.DataBits = _dataBits                                                 'dataBits
            ' Enum.Parse receives the integer as numeric text, so _stopBits 1 gives StopBits.One
            ' and _parity 0 gives Parity.None.
            comPort.StopBits = [Enum].Parse(GetType(StopBits), _stopBits)                'stopBits
            comPort.Parity = [Enum].Parse(GetType(Parity), _parity)                      'parity
            comPort.PortName = _portName                                                 'portName

            ' 1500 ms suits command replies; resumeRX raises both to 5000 and pauseRX restores
            ' 1500.
            comPort.ReadTimeout = 1500
            comPort.WriteTimeout = 1500

            comPort.ReadBufferSize = maxBufferSize

            comPort.Open()
            ' ReadLine then ends at CR and drops it, matching the CR that ends each command and
            ' reply.
            comPort.NewLine = vbCr

            Log.logMsg(Log.MessageType.Normal, "VCP: open port [" & _portName & "].")
            Return True

        Catch ex As Exception
            Log.logMsg(Log.MessageType.Error, "VCP: port [" & _portName & "] open error " & ex.Message & ".")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Detaches the RX handler and holds the thread on _btAutoEvent2 so a synchronous reply is not
    ''' consumed as a frame. Streaming that was resumed is re-enabled only after a line is read
    ''' successfully.
    ''' </summary>
    Private Function readLine() As String
        Dim str As String

        ' Resetting the second gate stops the thread-mode loop at its next pass; a pass already
        ' waiting for bytes is not interrupted.
        _btAutoEvent2.Reset()
        RemoveHandler comPort.DataReceived, AddressOf DataReceived


        Try
            If comPort.IsOpen = False Then
                ' Reopens with the settings the port object still holds; if that fails, an empty
                ' string is returned without releasing the gate.
                comPort.Open()
            End If
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "VCP: readLine openPort error [" & ex.Message & "].")
            Return ""
        End Try

        Try
            ' Blocks for at most ReadTimeout: 1500 ms normally, 5000 ms while streaming.
            str = comPort.ReadLine()
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "VCP: readLine error [" & ex.Message & "].")
            _btAutoEvent2.Set()
            Return ""           'no data received
        End Try

        enableEvent()
        Return str
    End Function

    ''' <summary>
    ''' Called after a good read or a resync; restarts the alive count and restores whichever
    ''' reception mode is active.
    ''' </summary>
    Private Sub enableEvent()
        retry = 0
        If flagUseEvent Then
            'ENABLE THE EVENT DRIVEN/THREAD, only while reception is resumed
            RemoveHandler comPort.DataReceived, AddressOf DataReceived
            ' Removing first keeps the handler attached at most once; RemoveHandler on a handler
            ' not attached has no effect.
            If flagRx Then AddHandler comPort.DataReceived, AddressOf DataReceived
        Else
            _btAutoEvent2.Set()
        End If
    End Sub

    ''' <summary>
    ''' Hands over to rx once the 5-byte frame header is buffered; with fewer bytes it returns, and
    ''' the event comes again when more arrive.
    ''' </summary>
    Private Sub DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)
        Dim bytesNr As Integer

        Try
            If comPort.IsOpen = False Then
                Exit Sub
            End If
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Error, "VCP: receive event error 1 [" & ex.Message & "].")
            Exit Sub
        End Try

        ' Only character data is handled; an end-of-file event is ignored.
        If e.EventType = SerialData.Chars Then
            Try
                ' The body runs once; rx consumes one frame per event, and bytes left over wait
                ' for the next DataReceived.
                Do
                    bytesNr = comPort.BytesToRead()
                    If bytesNr >= 5 Then
                        rx(bytesNr)
                        Exit Do
                    End If
                    Exit Do
                Loop
            Catch ex As Exception
                Log.logMsg(Log.MessageType.Error, "VCP: receive event error 2 [" & ex.Message & "].")
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Event-mode parser, run on the port's event thread. Here bytesNr becomes count*2 + 1 and the
    ''' buffer grows to bytesNr + 4 bytes; for count 3, bytesNr is 7, indices 5 to 10 are read and
    ''' index 10 must be CR, an 11-byte frame.
    ''' </summary>
    Private Sub rx(ByVal bytesNr As Integer)
        Dim bufferRX(5 - 1) As Byte


        flagRunning = True
        If bytesNr >= 5 Then
            'rec in block of bytes, first 2 for lenght.
            Try
                comPort.Read(bufferRX, 0, 5)
            Catch ex As Exception
                Log.logMsg(Log.MessageType.Error, "VCP: bpI background RX comPort error [" & ex.Message & "].")
                flagRunning = False
                Exit Sub
            End Try

            ' 58 is ':'; any other first byte means the stream is out of step, so resync discards
            ' the input.
            If bufferRX(0) = 58 Then
                'find the message lenght
                bytesNr = ((bufferRX(2) + (bufferRX(3) * 256)) * 2) + 1
                ' Count 0 with CR in the fifth byte is the 5-byte end-of-sweep frame, passed on as
                ' is.
                If bytesNr = 1 And bufferRX(4) = 13 Then
                    Log.logMsg(Log.MessageType.Incoming, "VCP: bpI Sweep OFF sequence received.")
                    myThreadCompleteHex(bufferRX)
                ElseIf (bytesNr > maxBufferSize) Then
                    Log.logMsg(Log.MessageType.Error, "VCP: bpI ERROR buffer size: [" & bytesNr.ToString() & "].")
                    Dim strError As String = System.Text.Encoding.ASCII.GetString(bufferRX)
                    ' A text reply such as ':ACK ' read as a header gives count 65 + 67*256 =
                    ' 17217 and bytesNr 34435, so ACK and NAK replies are logged and dropped
                    ' instead of resynced. InStr returns positions, and Or of them is non-zero if
                    ' either is found.
                    If InStr(strError, "ACK") Or InStr(strError, "NAK") Then
                        Log.logMsg(Log.MessageType.Error, "VCP: bpI ERROR buffer size: ignored [" & strError & "].")
                    Else
                        resync()
                    End If
                Else
                    ReDim Preserve bufferRX(bytesNr + 3)

                    Try
                        ' i from 2 to bytesNr reads bytesNr - 1 bytes, each waiting up to
                        ' ReadTimeout.
                        For i As Integer = 2 To bytesNr
                            bufferRX(i + 3) = comPort.ReadByte()
                        Next i
                    Catch ex As Exception
                        Log.logMsg(Log.MessageType.Error, "VCP: bpI background RX comPort error [" & ex.Message & "].")
                        flagRunning = False
                        Exit Sub
                    End Try

                    ' A frame without CR at its last index is logged and not passed on; no resync
                    ' follows.
                    If bufferRX(bytesNr + 3) = 13 Then
                        myThreadCompleteHex(bufferRX)
                    Else
                        Log.logMsg(Log.MessageType.Error, "VCP: bpI ERROR CR not found bytes recived:" & bytesNr.ToString)
                    End If
                End If
            Else
                Log.logMsg(Log.MessageType.Error, "VCP: bpI ERROR ':' not found bytes recived:" & bytesNr.ToString)
                resync()
            End If

            'safe interval timer setup to: data came, so the alive count starts again
            retry = 0
            ' Restarting after every header, good or bad, means the alive timer fires only after 5
            ' s without any header.
            tmrBP.Stop()
            tmrBP.Start()
        End If
        flagRunning = False
    End Sub

    Public Event ThreadComplete(bufferRX As Byte())

    ''' <summary>
    ''' flagRx lets enableEvent restore the handler after a synchronous read; removing before adding
    ''' keeps a single subscription.
    ''' </summary>
    Private Sub resumeRX(ByVal interval As Integer)
        retry = 0
        flagRx = True
        Log.logMsg(Log.MessageType.Normal, "VCP: set Read/Write Timeout to: " & 5000 & ".")
        comPort.WriteTimeout = 5000
        comPort.ReadTimeout = 5000


        If flagUseEvent Then
            'ENABLE THE EVENT DRIVEN/THREAD
            RemoveHandler comPort.DataReceived, AddressOf DataReceived
            AddHandler comPort.DataReceived, AddressOf DataReceived
        Else
            _btAutoEvent.Set()
        End If

        Log.logMsg(Log.MessageType.Normal, "VCP: resume background RX, [useEvent= " & flagUseEvent.ToString() & "].")
    End Sub

    ''' <summary>
    ''' Clearing flagRx keeps enableEvent from reattaching the handler after later reads.
    ''' </summary>
    Private Sub pauseRX()
        retry = 0
        flagRx = False
        tmrBP.Stop()

        If flagUseEvent Then
            RemoveHandler comPort.DataReceived, AddressOf DataReceived
        Else
            ' Thread mode blocks at its first gate on the next pass; a pass in progress finishes.
            _btAutoEvent.Reset()
        End If

        Log.logMsg(Log.MessageType.Normal, "VCP: pause background RX [" & _bt.Name & "].")

        comPort.WriteTimeout = 1500
        comPort.ReadTimeout = 1500
        Log.logMsg(Log.MessageType.Normal, "VCP: set Read/Write Timeout to: " & 1500 & ".")
    End Sub

    ''' <summary>
    ''' Thread-mode parser. Each pass waits on both gates, busy-waits for a 5-byte header with the
    ''' alive timer running, then waits for the payload. Here bytesNr is count*2 and the buffer
    ''' grows to bytesNr + 5; for count 3, six bytes go into indices 5 to 10 and index 10 must be
    ''' CR, the same 11-byte frame rx accepts.
    ''' </summary>
    Private Function BackgroundProcess() As Boolean
        Dim bytesNr As Integer
        Dim bufferRX(maxBufferSize) As Byte
        Dim strError As String = ""

        bytesNr = 4

        Do
            Try
                _btAutoEvent.WaitOne()
                _btAutoEvent2.WaitOne()

                ReDim bufferRX(5 - 1)

                Array.Clear(bufferRX, 0, bufferRX.Length)
                tmrBP.Start()
                '******************************************************************
                'wait for minimum 5 bytes
                Do
                    bytesNr = comPort.BytesToRead
                    Application.DoEvents()
                Loop While bytesNr < 5
                tmrBP.Stop()
                '******************************************************************

                'rec in block of bytes, first 2 for lenght.
                If bytesNr >= 5 Then
                    comPort.Read(bufferRX, 0, 5)

                    If bufferRX(0) = 58 Then
                        'find the message lenght
                        bytesNr = (bufferRX(2) + (bufferRX(3) * 256)) * 2
                        ' The end-of-sweep frame also closes the streaming gate, so the thread
                        ' idles until resumeRX.
                        If bytesNr = 0 And bufferRX(4) = 13 Then
                            myThreadCompleteHex(bufferRX)
                            bytesNr = 5
                            _btAutoEvent.Reset()
                        ElseIf (bytesNr > maxBufferSize) Then
                            Log.logMsg(Log.MessageType.Error, "VCP: bpS ERROR buffer size:" & bytesNr.ToString & ".")
                            strError = System.Text.Encoding.ASCII.GetString(bufferRX)
                            If InStr(strError, "ACK") Or InStr(strError, "NAK") Then
                                Log.logMsg(Log.MessageType.Error, "VCP: bpS ERROR buffer size: ignored [" & strError & "].")
                            Else
                                resync()
                            End If
                            bytesNr = 1
                        ElseIf bytesNr = 0 Then
                            'under runs
                            bytesNr = 1
                        Else
                            ReDim Preserve bufferRX(bytesNr + 4)

                            tmrBP.Start()
                            ' Polls every millisecond with no limit of its own; the alive timer
                            ' running meanwhile is what reacts to a silent device, ending in
                            ' comCloseCommunications aborting this thread.
                            Do
                                System.Threading.Thread.Sleep(1)
                            Loop While comPort.BytesToRead < bytesNr
                            tmrBP.Stop()
                            tmrBP.Interval = 5000
                            comPort.Read(bufferRX, 5, bytesNr)

                            If bufferRX(bufferRX.GetLength(0) - 1) = 13 Then
                                'start the event from here 
                                myThreadCompleteHex(bufferRX)
                            Else
                                Log.logMsg(Log.MessageType.Error, "VCP: bpS ERROR CR not found bytes recived:" & bytesNr.ToString)
                                bytesNr = 1
                            End If
                        End If
                    Else
                        Log.logMsg(Log.MessageType.Error, "VCP: bpS ERROR ':' not found bytes recived:" & bytesNr.ToString)
                        resync()
                        bytesNr = 1
                    End If
                End If
            Catch ex As Exception When Not TypeOf ex Is Threading.ThreadAbortException
                ' The abort of comCloseCommunications passes by, so the keep-alive stays stopped.
                Log.logMsg(Log.MessageType.Error, "VCP: bpS error [" & ex.Message & "].")
                tmrBP.Start()
                bytesNr = 1
            End Try

        Loop While bytesNr <> 0
        ' bytesNr is non-zero at the end of every branch above, so the loop continues until an
        ' exception it does not catch, such as the abort, ends the thread.
        tmrBP.Stop()
        Log.logMsg(Log.MessageType.Error, "VCP: bpS unexpected ERROR [" & _bt.Name & "] terminated.")
        Return True
    End Function

    'function designed to recover from a serial lockup
    Private Sub resync()
        ' Discards pending input so a partial frame is dropped, re-arms reception through
        ' enableEvent and sends the same ':' CR sync as the alive timer, resetting its count.
        If comPort.IsOpen Then
            Log.logMsg(Log.MessageType.Normal, "VCP: resync, clear RX/TX buffer & send CMD_SYNC.")
            comPort.DiscardInBuffer()
            enableEvent()
            'send CMD_SYNC
            WriteData(":" & vbCr)
            retry = 0
        Else
            Log.logMsg(Log.MessageType.Normal, "VCP: resync, port is closed.")
        End If
    End Sub

    Private Sub myThreadCompleteHex(ByVal bufferRX() As Byte)
        ' Byte 1 is the record type: 5 goes to the analyzer handler after counting in
        ' CommonAnalyzer.eventNr, 3 to the generator handler, others are logged and dropped.
        Select Case bufferRX(1)
            Case 5
                CommonAnalyzer.eventNr += 1
                OnProcessingEventDataAnalyzer(Me, bufferRX)
            Case 3
                OnProcessingEventDataGenerator(Me, bufferRX)
            Case Else
                Log.logMsg(Log.MessageType.Error, "HID: Wrong record type [" + bufferRX(1).ToString() + "].")
        End Select
    End Sub

    ''' <summary>
    ''' Forwards to the base raiser; this class passes status '1' after a failed sync write and '1b'
    ''' after the alive retries run out.
    ''' </summary>
    Public Overrides Sub ProcessingConnectionLost(sender As Object, status As String)
        OnProcessingConnectionLost(sender, status)
    End Sub

    ''' <summary>
    ''' Parity is checked on the raw text, spaces included, so '0A 0B' (five characters) is
    ''' rejected, while '0A0B' gives bytes 10 and 11.
    ''' </summary>
    Private Function HexToByte(ByVal msg As String) As Byte()
        'check the length of the string, since it
        'must be event also the output array will
        'have exactly msg.length / 2
        If msg.Length Mod 2 = 0 Then
            _msg = msg
            'remove any spaces
            _msg = msg.Replace(" ", "")
            'output
            Dim comBuffer As Byte() = New Byte(_msg.Length / 2 - 1) {}
            Dim i As Integer
            For i = 0 To _msg.Length - 1 Step 2
                ' i / 2 is exact for even i; each pair is parsed in base 16, and a non-hex pair
                ' throws FormatException, which WriteData catches.
                comBuffer(i / 2) = Convert.ToByte(_msg.Substring(i, 2), 16)
            Next

            ' Set on both paths, since WriteData checks it after every call.
            write = True
            Return comBuffer
        Else
            Log.logMsg(Log.MessageType.Warning, "Invalid Hex format.")
            write = False
            Return Nothing
        End If
    End Function
End Class

End Namespace
