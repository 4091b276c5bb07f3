' Drives a D2XX USB serial device. It opens and configures the device, writes text commands, and
' reads replies in two ways: on demand through readLine and readBytes, or through a background
' thread that parses framed records and raises analyzer or generator events. The background thread
' is created in the constructor but runs a pass only when both gates are set. _btAutoEvent is
' opened by resumeRX and closed by pauseRX or by a 5-byte record; _btAutoEvent2 is closed while a
' foreground read owns the device. All reads share the lockRead monitor, and a 5-second timer runs
' while the thread waits for bytes. Each timer elapse sends a sync command, and after four elapses
' with no header in between, the port is closed and connection loss is reported.
Imports System.Threading
Imports System.Timers

Namespace SwrAnalyzer
Public Class SerialD2XX
    Inherits SerialBaseClass


    Public Overrides Function SendOutputReports(ByVal outputReportBuffer() As Byte) As Boolean

    End Function

#Region "Variables"
    ''' <summary>
    ''' Shared, so one monitor serializes device reads across every instance of this class; readLine
    ''' and Read_Data_Bytes take it.
    ''' </summary>
    Public Shared lockRead As Object = New Object
    Private _baudRate As String = String.Empty
    Private _parity As String = String.Empty
    Private _stopBits As String = String.Empty
    Private _dataBits As String = String.Empty
    Private _portName As String = String.Empty
    Private _transType As TransmissionType
    ''' <summary>
    ''' Holds the last status from open, close, write and timeout calls; reads keep theirs in
    ''' FT_Status instead.
    ''' </summary>
    Dim my_Status As Integer
    ''' <summary>
    ''' Watchdog timer, started only while the background thread waits for queued bytes and stopped
    ''' as soon as enough are there.
    ''' </summary>
    Private tmrTimer As System.Timers.Timer
    ''' <summary>
    ''' Counts timer elapses since the last good 5-byte header; BackgroundProcess resets it and
    ''' tmrTimer_Elapsed increments it.
    ''' </summary>
    Private retry As Integer
    Private _bt As Thread
    ''' <summary>
    ''' Starts unset, so the background thread blocks until resumeRX opens it.
    ''' </summary>
    Private _btAutoEvent As ManualResetEvent
    ''' <summary>
    ''' Starts set; readLine and readBytes reset it for the length of their read.
    ''' </summary>
    Private _btAutoEvent2 As ManualResetEvent
    Private myP As Integer = 0
#End Region

#Region "Properties"

    Public Overrides Property BaudRate() As String
        Get
            Return _baudRate
        End Get
        Set(ByVal Value As String)
            _baudRate = Value
        End Set
    End Property

    Public Overrides Property Parity() As String
        Get
            Return _parity
        End Get
        Set(ByVal Value As String)
            _parity = Value
        End Set
    End Property

    Public Overrides Property StopBits() As String
        Get
            Return _stopBits
        End Get
        Set(ByVal Value As String)
            _stopBits = Value
        End Set
    End Property

    Public Overrides Property DataBits() As String
        Get
            Return _dataBits
        End Get
        Set(ByVal Value As String)
            _dataBits = Value
        End Set
    End Property

    Public Overrides Property PortName() As String
        Get
            Return _portName
        End Get
        Set(ByVal Value As String)
            _portName = Value
        End Set
    End Property

    Public Overrides Property CurrentTransmissionType() As TransmissionType
        Get
            Return _transType
        End Get
        Set(ByVal Value As TransmissionType)
            _transType = Value
        End Set
    End Property

    ' new
    Public ReadOnly Property backgroundP() As String
        Get
            Return _bt.Name
        End Get
    End Property

#End Region

    Sub New()

        _portName = "X00000XX"

        ' start background bt
        _bt = New System.Threading.Thread(AddressOf BackgroundProcess)
        ' A background thread, so its endless loop does not keep the process alive at exit.
        _bt.IsBackground = True
        _bt.Name = "D2XX background " & myP.ToString
        ' Both events must exist before Start below, because the thread's first action is to wait
        ' on them.
        _btAutoEvent = New ManualResetEvent(False)
        _btAutoEvent2 = New ManualResetEvent(True)
        _bt.Start()
        myP = myP + 1


        ' Elapsed is raised on a thread pool thread; the handler takes no parameters and is bound
        ' through a relaxed delegate.
        tmrTimer = New Timers.Timer(5000)
        tmrTimer.Interval = 5000
        retry = 0
        AddHandler tmrTimer.Elapsed, AddressOf tmrTimer_Elapsed
        ' Created stopped; BackgroundProcess starts and stops it around its waits.
        tmrTimer.Stop()

        Log.logMsg(LogLevel.Info, "D2X: created RX [" & _bt.Name & "] thread.")
    End Sub

    Public Overrides Function WriteData(ByVal msg As String) As Boolean

        Dim BytesWritten As Integer

        ' Len(msg) passes the character count of the command.
        my_Status = FT_Write_String(FT_Handle, msg, Len(msg), BytesWritten)
        If my_Status <> FT_OK Then
            ' Status 1 (invalid handle) reopens the port and writes the message once more; a
            ' failed reopen or write returns False.
            If my_Status = 1 AndAlso OpenPort() Then
                my_Status = FT_Write_String(FT_Handle, msg, Len(msg), BytesWritten)
            End If
            If my_Status <> FT_OK Then
                Log.logMsg(LogLevel.Info, "Write: " & _portName & " Failed: " & my_Status.ToString & ".")
                Return False
            End If
        End If

        Return True
    End Function

    Public Overrides Function OpenPort() As Boolean

        ' The port name is what SetPortNameValues listed, or the constructor default.
        FT_Serial_Number = _portName
        my_Status = D2XX_Unit_NET.FT_OpenByDescription(FT_Serial_Number, 1, FT_Handle)
        If my_Status <> FT_OK Then
            Log.logMsg(LogLevel.Info, "D2X: Open " & _portName & " failed status [" & my_Status.ToString & "].")
            Return False
        End If

        ' Foreground reads give up after 1500 ms; resumeRX raises both timeouts to 5000 and
        ' pauseRX restores 1500.
        my_Status = D2XX_Unit_NET.FT_SetTimeouts(FT_Handle, 1500, 1500)
        If my_Status <> FT_OK Then
            Log.logMsg(LogLevel.Info, "D2X: Set timeouts " & _portName & " failed status [" & my_Status.ToString & "].")
            Return False
        End If

        ' Only open and timeout failures return False; failures from here on are logged but the
        ' port is still reported open. Fixed 115200 baud, 8 data bits, one stop bit, no parity and
        ' no flow control are applied regardless of the BaudRate, Parity, StopBits and DataBits
        ' properties.
        my_Status = D2XX_Unit_NET.FT_SetBaudRate(FT_Handle, 115200)
        If my_Status <> FT_OK Then
            Log.logMsg(LogLevel.Info, "D2X: Set baudrate " & _portName & " failed status [" & my_Status.ToString & "].")
        End If

        my_Status = D2XX_Unit_NET.FT_SetDataCharacteristics(FT_Handle, 8, 0, 0)
        If my_Status <> FT_OK Then
            Log.logMsg(LogLevel.Info, "D2X: Set characteristics " & _portName & " failed status [" & my_Status.ToString & "].")
        End If

        my_Status = D2XX_Unit_NET.FT_SetFlowControl(FT_Handle, 0, 0, 0)
        If my_Status <> FT_OK Then
            Log.logMsg(LogLevel.Info, "D2X: Set flows " & _portName & " failed status [" & my_Status.ToString & "].")
        End If

        ' Mask 3 is receive plus transmit, so bytes left from before the open are dropped.
        my_Status = D2XX_Unit_NET.FT_Purge(FT_Handle, 3)
        If my_Status <> FT_OK Then
            Log.logMsg(LogLevel.Info, "D2X: Purge buffers " & _portName & " failed status [" & my_Status.ToString & "].")
        End If

        Log.logMsg(LogLevel.Info, "D2X: Open port: " & _portName & ".")

        Return True
    End Function

    Public Overrides Function FindTheHid() As Boolean


    End Function

    Public Overrides Sub ClosePort()
        my_Status = FT_Close(FT_Handle)
        If my_Status <> FT_OK Then
            Log.logMsg(LogLevel.Info, "Close: " & _portName & " Failed: " & my_Status.ToString & ".")
        Else
            Log.logMsg(LogLevel.Info, "Port: " & _portName & " closed.")
        End If
    End Sub

    ''' <summary>
    ''' Fills obj with the serial numbers of connected devices in index order; on a driver failure
    ''' it stops and keeps whatever was already added, and with zero devices it adds nothing.
    ''' </summary>
    Public Overrides Sub SetPortNameValues(ByVal obj As System.Collections.ArrayList)
        Dim temp As String = "NULL"          ' temporary variable
        Dim numDevs As Integer
        Dim my_Status As Integer
        Dim portIndex As Short

        ' Sixteen spaces give the driver room to write the string, and the result is cut at its
        ' first null character.
        temp = Space(16)                      ' setup string to recieve serial no.

        ' The current handle is closed first; its status is ignored.
        my_Status = D2XX_Unit_NET.FT_Close(FT_Handle)  ' Try to close handle

        ' create the device information list
        my_Status = D2XX_Unit_NET.FT_GetNumberOfDevices(numDevs, vbNullChar, Int32.MinValue)

        ' If the device list could not be read abort
        If my_Status <> FT_OK Then Exit Sub

        ' Loop through the list of devices and get the serial number
        ' list save the my_serial numbers in a combobox.

        For portIndex = 0 To numDevs - 1
            ' Listing by index with the serial-number flag returns device portIndex's serial
            ' number into temp.
            my_Status = D2XX_Unit_NET.FT_GetDeviceString(portIndex, temp, D2XX_Unit_NET.FT_LIST_BY_INDEX Or D2XX_Unit_NET.FT_OPEN_BY_SERIAL_NUMBER)
            If my_Status <> FT_OK Then
                Exit Sub
            Else
                ' mask out the garbage in the serial no. string
                FT_Serial_Number = Microsoft.VisualBasic.Left$(temp, InStr(1, temp, vbNullChar) - 1)
                ' FT_Serial_Number ends up holding the last listed serial; OpenPort overwrites it
                ' from _portName.
                obj.Add(FT_Serial_Number)
            End If
        Next portIndex

    End Sub

    Public Overrides Sub purgeBuffer(ByVal buffer As Integer)
        ' The argument is a purge mask as in OpenPort; the status is left in FT_Status, not
        ' returned.
        FT_Status = FT_Purge(FT_Handle, buffer)
    End Sub

    Public Overrides Function ReadInputReports(ByVal async As Boolean) As Array

    End Function

    ''' <summary>
    ''' Reads one byte at a time up to a CR and returns the text without the CR. A driver error, or
    ''' a read that yields no byte within the timeout, returns an empty string and discards any
    ''' partial line. Example: bytes 'O', 'K', 13 give "OK".
    ''' </summary>
    Public Overrides Function readLine() As String

        Dim BufferIn As Byte
        Dim BytesReturned As Integer
        Dim Ch As String = " "
        Dim str As String = ""

        ' This holds the background loop at its next pass while this foreground read owns the
        ' device; the lock keeps a pass already running from reading at the same time.
        _btAutoEvent2.Reset()

        SyncLock lockRead
            Do
                FT_Status = FT_Read_Bytes(FT_Handle, BufferIn, 1, BytesReturned)
                Ch = Chr(BufferIn)
                If FT_Status <> FT_OK Then
                    str = ""
                    Exit Do
                ElseIf BytesReturned <> 1 Then
                    str = ""
                    Exit Do
                End If
                If Ch = vbCr Then
                    Exit Do
                Else
                    str = str + Ch
                End If
            Loop
        End SyncLock
        ' The gate is reopened only after the lock is released, so the background loop can read
        ' again.
        _btAutoEvent2.Set()

        readLine = str
    End Function

    ''' <summary>
    ''' Returns True only when exactly bytesNr bytes arrive before the timeout; comBuffer must hold
    ''' at least bytesNr bytes. Unlike readLine, it takes lockRead only inside Read_Data_Bytes.
    ''' </summary>
    Public Overrides Function readBytes(ByVal bytesNr As Integer, ByVal comBuffer() As Byte) As Boolean

        Dim BytesReceived As Integer

        _btAutoEvent2.Reset()

        FT_Status = Read_Data_Bytes(comBuffer, bytesNr, BytesReceived)
        If ((FT_Status = FT_OK) And (BytesReceived = bytesNr)) Then
            ' Both exits reopen the gate before returning.
            _btAutoEvent2.Set()
            Return True
        Else
            bytesNr = BytesReceived
            _btAutoEvent2.Set()
            Return False
        End If
    End Function

    ' backgrounded process

    Public Overrides Sub resumeRX(ByVal interval As Integer)

        Log.logMsg(LogLevel.Info, "D2X: set Read/Write Timeout to: " & (5000).ToString & ".")
        ' Timeouts are raised before the gate opens, so the background reads wait up to 5000 ms.
        my_Status = D2XX_Unit_NET.FT_SetTimeouts(FT_Handle, 5000, 5000)
        If my_Status = FT_OK Then
            Log.logMsg(LogLevel.Info, "D2X: set Read/Write Timeout to: " & (5000).ToString & ".")
        Else
            Log.logMsg(LogLevel.Warning, "D2X: set Read/Write Timeout FAILED status [" & my_Status.ToString & "].")
        End If
        ' Lets BackgroundProcess past its wait; it still also waits on _btAutoEvent2 while a
        ' foreground read holds it.
        _btAutoEvent.Set()
        Log.logMsg(LogLevel.Info, "D2X: resume background RX [" & _bt.Name & "].")
    End Sub

    Public Overrides Sub pauseRX()

        Log.logMsg(LogLevel.Info, "D2X: pause background RX [" & _bt.Name & "].")
        ' The gate is closed first. A pass already under way finishes its current record and then
        ' blocks at its next wait.
        _btAutoEvent.Reset()
        my_Status = D2XX_Unit_NET.FT_SetTimeouts(FT_Handle, 1500, 1500)
        If my_Status = FT_OK Then
            Log.logMsg(LogLevel.Info, "D2X: set Read/Write Timeout to: " & (1500).ToString & ".")
        Else
            Log.logMsg(LogLevel.Warning, "D2X: set Read/Write Timeout FAILED status [" & my_Status.ToString & "].")
        End If
    End Sub

    ''' <summary>
    ''' Each pass waits on both gates, polls the queue until a 5-byte header is waiting, and reads
    ''' it. For a header that starts with ':', it reads a payload whose length is the 16-bit count
    ''' in bytes 2 and 3 (low byte first) doubled, then dispatches the whole record. The loop ends
    ''' only when numBytes is 0 at the end of a pass, and the error paths set it to 1 so the loop
    ''' goes on.
    ''' </summary>
    Private Function BackgroundProcess() As Boolean

        Dim numBytes As Integer
        Dim buffer() As Byte
        Dim newbuffer() As Byte
        Dim BytesReceived As Integer = 0
        Dim retBufferSize As Integer = 8192

        ' numBytes serves in turn as the queue count, the payload length and the loop condition.
        numBytes = 6
        Do
            Try
                _btAutoEvent2.WaitOne()
                _btAutoEvent.WaitOne()

                ' Seven bytes: the 5-byte header plus 2 used by the oversize path.
                buffer = New Byte(6) {}
                Array.Clear(buffer, 0, buffer.Length)

                ' If 5 bytes are not queued within 5 s, tmrTimer_Elapsed sends a sync and the wait
                ' continues.
                tmrTimer.Start()
                Do
                    FT_Status = FT_GetQueueStatus(FT_Handle, numBytes)
                    If FT_Status <> FT_OK Then
                        ' A failed query (e.g. the port was closed) ends the wait, and the loop
                        ' goes back to its gates.
                        numBytes = 1
                        Exit Do
                    End If
                Loop While ((numBytes < 5))
                tmrTimer.Stop()
                'byte read loop
                FT_Status = Read_Data_Bytes(buffer, 5, BytesReceived)
                If ((FT_Status = FT_OK) And (BytesReceived = 5)) Then
                    ' 5 bytes received: the link is alive, so the watchdog count starts again
                    retry = 0

                    ' 58 is ASCII ':', the start marker of every record.
                    If buffer(0) = 58 Then
                        ' dummy record, command record, data record, ready record
                        numBytes = (buffer(2) + buffer(3) * 256) * 2
                        ' A zero count with CR (13) in byte 4 is a complete 5-byte record; after
                        ' dispatch, background RX pauses until resumeRX is called again.
                        If ((numBytes = 0) And (buffer(4) = 13)) Then
                            ' dummy-r1-x records
                            myThreadCompleteHex(buffer)
                            _btAutoEvent.Reset()
                            numBytes = 1
                        Else
                            ' An oversize payload is read out and dropped. Its first 2 bytes fill
                            ' header positions 5 and 6, so the 7 bytes as text can be checked for
                            ' an ACK or NAK reply; otherwise the receive buffer is purged.
                            If (numBytes > retBufferSize) Then
                                'error disgarded buffer too large
                                Dim discardBuffer(numBytes - 1) As Byte
                                FT_Status = Read_Data_Bytes(discardBuffer, numBytes, BytesReceived)
                                Array.Copy(discardBuffer, 0, buffer, 5, 2)
                                Log.logMsg(LogLevel.Error, "D2X: ERROR buffer size:" & numBytes.ToString & ".")
                                Dim buffer2 As String = Text.Encoding.ASCII.GetString(buffer)
                                ' Or on the two InStr positions gives a nonzero value when either
                                ' word appears.
                                If ((InStr(buffer2, "ACK") Or InStr(buffer2, "NAK"))) Then
                                    Log.logMsg(LogLevel.Error, "D2X: ERROR buffer size: ignored [" & buffer2 & "].")
                                Else
                                    resync()
                                End If
                                numBytes = 1
                            Else
                                ' The header is kept and the buffer grows to 5 + numBytes bytes,
                                ' with the payload copied in at index 5. Example: numBytes 8 gives
                                ' 13 bytes, with the payload at 5..12.
                                ReDim Preserve buffer(numBytes + 4)
                                ReDim Preserve newbuffer(numBytes)
                                ' The timer covers the wait for the full payload as well.
                                tmrTimer.Start()
                                Do
                                    FT_Status = FT_GetQueueStatus(FT_Handle, BytesReceived)
                                Loop While (BytesReceived < numBytes)
                                tmrTimer.Stop()
                                FT_Status = Read_Data_Bytes(newbuffer, numBytes, BytesReceived)
                                Array.Copy(newbuffer, 0, buffer, 5, numBytes)

                                If FT_Status = FT_OK Then
                                    ' The last payload byte must be CR; with 8 payload bytes that
                                    ' is buffer(12).
                                    If buffer(buffer.GetLength(0) - 1) = 13 Then
                                        myThreadCompleteHex(buffer)
                                    Else
                                        Log.logMsg(LogLevel.Error, "D2X: ERROR missed CR.")
                                        resync()
                                        numBytes = 1
                                    End If
                                Else
                                    Log.logMsg(LogLevel.Error, "D2X: ERROR" & _
                                               " status:" & FT_Status.ToString & _
                                               " bytes expected:" & numBytes.ToString & _
                                               " received:" & BytesReceived.ToString & _
                                               ".")
                                    resync()
                                    numBytes = 1
                                End If
                            End If
                        End If
                    Else
                        ' A header that does not start with ':' means framing is lost, so the
                        ' receive buffer is purged and the next pass starts fresh.
                        Log.logMsg(LogLevel.Error, "D2X: ERROR ':' not found status:" & FT_Status.ToString & _
                                   " bytes received:" & BytesReceived.ToString)
                        resync()
                        numBytes = 1
                    End If
                End If
                ' backgrounded process
            Catch ex As Exception
                ' An exception ends only the current pass; the loop continues.
                Log.logMsg(LogLevel.Error, "D2X: background RX error [" & ex.Message & "].")
                numBytes = 1
            End Try

        Loop While (numBytes <> 0)


        ' Reached only after a pass ends with numBytes equal to 0.
        tmrTimer.Stop()
        Log.logMsg(LogLevel.Error, "D2X: unexpected ERROR bp [" & _bt.Name & "] terminated.")
        Return True
    End Function


    Private Sub resync()
        ' clears the RX buffer
        FT_Status = FT_Purge(FT_Handle, FT_PURGE_RX)
        ' Only the receive side is purged; queued output is kept.
        Log.logMsg(LogLevel.Info, "D2X: Resync purge RX buffer." + FT_Status.ToString())
    End Sub

    Private Sub myThreadCompleteHex(ByVal bufferRX() As Byte)
        ' Byte 1 selects the record type: 5 is an analyzer record, counted in
        ' CommonAnalyzer.eventNr, and 3 is a generator record; any other type is logged and
        ' dropped. This runs on the background thread, so event handlers run there too.
        Select Case bufferRX(1)
            Case 5
                CommonAnalyzer.eventNr = CommonAnalyzer.eventNr + 1
                Me.OnProcessingEventDataAnalyzer(Me, bufferRX)
            Case 3
                Me.OnProcessingEventDataGenerator(Me, bufferRX)
            Case Else
                Log.logMsg(LogLevel.Error, "HID: Wrong record type [" & bufferRX(1).ToString & "].")
        End Select
    End Sub

    Public Overrides Sub ProcessingConnectionLost(ByVal sender As Object, ByVal status As String)
        ' Passes straight through to the base class, which raises the event.
        MyBase.OnProcessingConnectionLost(sender, status)
    End Sub

    ' backgrounded process

    Private Function Read_Data_Bytes(ByVal In_Buffer() As Byte, ByVal Read_Count As Integer, ByRef Read_result As Integer) As Integer
        ' ******************************************************************
        ' ******************************************************************
        ' Following section will read data from receive buffer
        ' *******************************************************************
        ' ******************************************************************

        SyncLock lockRead
            ' Runs under lockRead. Callers size In_Buffer for Read_Count: the 5-byte header goes
            ' into 7 bytes, and a numBytes payload goes into numBytes + 1. The status is returned
            ' and also left in FT_Status.
            FT_Status = FT_Read_Bytes(FT_Handle, In_Buffer(0), Read_Count, Read_result)
            Read_Data_Bytes = FT_Status
        End SyncLock
    End Function

    Private Sub tmrTimer_Elapsed()
        ' Stopped first so no second elapse can fire during the sync write; it restarts only on
        ' the retry path.
        tmrTimer.Stop()

        Try
            ' Colon plus CR is the sync command sent to prompt the device.
            WriteData(":" & vbCr)
        Catch ex As Exception
            Log.logMsg(LogLevel.Error, "D2X: background RX timer, error: " & ex.Message)
            ' The background gate is closed before the handle is, so the next pass blocks instead
            ' of reading a closed port.
            pauseRX()
            ClosePort()
            ProcessingConnectionLost(Me, "1a")
            Log.logTitle("D2X: connection lost.")
            Return
        End Try

        ' retry is set to 0 whenever a header arrives, so the limit counts elapses with no data in
        ' between. On the fourth elapse the port is closed and the connection is reported lost.
        retry = retry + 1

        If retry > 3 Then
            Log.logMsg(LogLevel.Warning, "D2X: background RX timer retry ERROR, STOP timer.")
            pauseRX()
            ClosePort()
            ProcessingConnectionLost(Me, "1b")
            Log.logTitle("D2X: connection lost.")
            Return
        Else
            Log.logMsg(LogLevel.Warning, "D2X: background RX timer retry " & retry.ToString & ", sent CMD_SYNC.")
            ' Restarting begins a new 5-second window for the next check.
            tmrTimer.Start()
        End If
    End Sub

End Class
End Namespace
