' Drives a serial (RS232) link to the analyzer board through a System.IO.Ports.SerialPort and
' implements the SerialBaseClass overrides. Line settings are kept as integers in fields and reach
' the port only through comOpenPort, which comTestPort calls when probing a port for the board's
' ID reply. All sending goes through WriteData and all reading through readLine, and both choose
' text or hex handling from the value set by the mode property. comSendAck and comSendAndReceive
' try up to three times and purge both port buffers between tries. Several overrides just log that
' they are not available.
Imports System.IO.Ports
Imports System.Threading
Imports System.Text

Namespace SwrAnalyzer
''' <summary>
''' RS232 class to manage serial port
''' </summary>
''' <remarks></remarks>
Public Class SerialRS232
    Inherits SerialBaseClass

    ' ------------------------------------------------------------
    ' A) DECLARATIONS 
    ' ------------------------------------------------------------
    ' 1) Variables 

    Dim _baudRate As Integer
    ''' <summary>
    ''' Line settings stored as numbers. The property setters only store them here; comOpenPort
    ''' copies them onto comPort and maps _parity and _stopBits by numeric value onto the Parity and
    ''' StopBits enums.
    ''' </summary>
    Dim _parity As Integer
    Dim _stopBits As Integer
    Dim _dataBits As Integer
    Dim _portName As String
    Private _msg As String
    ''' <summary>
    ''' Holds the TransmissionType number as text, set through mode; WriteData and readLine select
    ''' their handling on it.
    ''' </summary>
    Private _transType As String
    ''' <summary>
    ''' Line terminator that comOpenPort gives to comPort.NewLine; text-mode readLine stops at it.
    ''' </summary>
    Private _newLine As String
    Private comPort As New SerialPort
    ''' <summary>
    ''' WriteData sends hex bytes only while this is True.
    ''' </summary>
    Private write As Boolean = True
    Public Enum TransmissionType
        Text
        Hex
    End Enum
    ''' <summary>
    ''' Selectors for purgeBuffer: 1 discards the receive buffer and 2 the transmit buffer.
    ''' </summary>
    Private Const FT_PURGE_RX As Integer = 1
    Private Const FT_PURGE_TX As Integer = 2
    Private Const PURGE_RX As Integer = 1
    Private Const PURGE_TX As Integer = 2
    ' ------------------------------------------------------------
    ' C) EVENTS - PROPERTIES - METHODS ETC... 
    ' --------------------------------------------------------------------------------------------------------------
    ' 1) EVENTs 
    ' --------------------------------------------------------------------------------------------------------------
    ' 2) INITIALIZE class 
    Sub New()
        ' Defaults are 9600 baud, 8 data bits, no parity, one stop bit and CR line ends. This
        ' constructor does not open the port.
        _baudRate = 9600
        _parity = 0
        _stopBits = 1
        _dataBits = 8
        _portName = "COM1"
        _newLine = vbCr
    End Sub

    ''' <summary>
    ''' Opens the named port at once with comPort's own line settings; the stored baud, parity, stop
    ''' bits, data bits and line end reach the port only when comOpenPort runs. A failed open is
    ''' only logged, so the object is still built, with a closed port.
    ''' </summary>
    Sub New(ByVal portName As String)
        _baudRate = 9600
        _parity = 0
        _stopBits = 1
        _dataBits = 8
        _portName = portName
        _newLine = vbCr
        comPort.PortName = _portName
        If comPort.IsOpen Then
            Try
                comPort.Close()
                logMsg(Log.MessageType.Incoming, "RS232: " & System.Reflection.MethodBase.GetCurrentMethod().Name & " port already open try to close.")
            Catch ex As Exception
                logMsg(Log.MessageType.Warning, "RS232: " & System.Reflection.MethodBase.GetCurrentMethod().Name & " closing [" & ex.Message & "].")
            End Try
        End If
        Try
            comPort.Open()
        Catch ex As Exception
            logMsg(Log.MessageType.Warning, "RS232: (SerialRS232.New) [" & ex.Message & "].")
        End Try
        ' These 5-second timeouts hold until comOpenPort replaces them with 1.5 seconds.
        comPort.ReadTimeout = 5000
        comPort.WriteTimeout = 5000
    End Sub
    ' 3) PROPERTY -----------------------------------------------------------
    '    Properties *****************************************************
    Public Overrides WriteOnly Property BaudRate() As String
        Set(ByVal value As String)
            ' CInt throws on text that is not a number; the value takes effect at the next
            ' comOpenPort.
            _baudRate = CInt(value)
        End Set
    End Property

    Public Overrides WriteOnly Property Parity() As String
        Set(ByVal value As String)
            ' comOpenPort parses this as a Parity value, so 0 to 4 give None, Odd, Even, Mark and
            ' Space (for example 2 becomes Parity.Even); SerialPort rejects other numbers, and
            ' comOpenPort then returns False.
            _parity = CInt(value)
        End Set
    End Property

    Public Overrides WriteOnly Property StopBits() As String
        Set(ByVal value As String)
            ' 1 gives StopBits.One, 2 gives Two and 3 gives OnePointFive; SerialPort rejects 0
            ' (None), so comOpenPort would return False.
            _stopBits = CInt(value)
        End Set
    End Property

    Public Overrides WriteOnly Property DataBits() As String
        Set(ByVal value As String)
            _dataBits = CInt(value)
        End Set
    End Property

    Public WriteOnly Property NewLine() As String
        Set(ByVal value As String)
            ' Applied to comPort.NewLine only by comOpenPort.
            _newLine = value
        End Set
    End Property

    Public Overrides Property PortName() As String
        Get
            Return _portName
        End Get
        Set(ByVal value As String)
            ' Storing a name does not move an already open port; comOpenPort applies it.
            _portName = value
        End Set
    End Property

    Public WriteOnly Property mode() As TransmissionType
        Set(ByVal value As TransmissionType)
            ' Stored as the enum's number in text form: Text as "0" and Hex as "1".
            _transType = CStr(CInt(value))
        End Set
    End Property

    Public Property DTR() As Boolean
        Get
            ' Reads and writes comPort directly, so a change takes effect at once and does not
            ' wait for comOpenPort.
            Return comPort.DtrEnable
        End Get
        Set(ByVal value As Boolean)
            comPort.DtrEnable = value
        End Set
    End Property

    Public Property RTS() As Boolean
        Get
            Return comPort.RtsEnable
        End Get
        Set(ByVal value As Boolean)
            comPort.RtsEnable = value
        End Set
    End Property

    ''' <summary>
    ''' Succeeds only when the reply line is exactly ":ACK " with its trailing space, because
    ''' ReadLine has already removed the line end. A failed write skips the read and goes straight
    ''' to the retry; after three misses the result is False.
    ''' </summary>
    Public Overrides Function comSendAck(ByVal msg As String) As Boolean
        ' --- This function must be used only after change Hid VID and PID settings
        ' --- so I look for an acknowledge 
        Dim interCycle As Int32
        Dim rxMsg As String = ""
        logMsg(Log.MessageType.Outgoing, "RS232: SendACK [" & msg & "].")
        For interCycle = 1 To 3
            If Me.WriteData(msg) Then
                rxMsg = readLine()
                If rxMsg = ":ACK " Then
                    logMsg(Log.MessageType.Incoming, "RS232: SendACK received [" & rxMsg & "].")
                    Return True
                End If
            End If
            logMsg(Log.MessageType.Warning, "RS232: SendACK retry [" & interCycle.ToString & "].")
            ' purgeBuffer clears one buffer per call, so RX and TX each need their own call; this
            ' drops stale bytes before the next try.
            Me.purgeBuffer(FT_PURGE_RX)
            Me.purgeBuffer(FT_PURGE_TX)
        Next
        logMsg(Log.MessageType.Warning, "RS232: SendACK missed ACK.")
        Return False
    End Function

    Public Overrides Function comSendAndReceive(ByVal msg As String) As String
        Dim interCycle As Int32
        Dim rxMsg As String = ""
        Log.logMsg(Log.MessageType.Outgoing, "RS232: Send&Receive [" & msg & "].")
        For interCycle = 1 To 3
            ' The write result is not checked here, so a failed write only leads to an empty read
            ' and another try.
            Me.WriteData(msg)
            rxMsg = readLine()
            ' Any non-empty line counts as the answer. readLine gives "" on timeout or error, or
            ' Nothing, which VB compares as equal to "".
            If rxMsg <> "" Then
                Log.logMsg(Log.MessageType.Incoming, "RS232: Send&Receive received [" & rxMsg & "].")
                Return rxMsg
            End If
            logMsg(Log.MessageType.Warning, "RS232: Send&Receive retry [" & interCycle.ToString & "].")
            Me.purgeBuffer(FT_PURGE_RX)
            Me.purgeBuffer(FT_PURGE_TX)
        Next
        Log.logMsg(Log.MessageType.Incoming, "RS232: [" & PortName & "] Send&Receive timeout, no msg received.")
        ' Callers get "" after three empty tries.
        Return ""
    End Function

    Public Overrides Function comSendCMD(ByVal msg As String) As Boolean
        Log.logMsg(Log.MessageType.Outgoing, "RS232: SendCMD [" & msg & "].")
        ' No reply is read; the result is WriteData's.
        Return Me.WriteData(msg)
    End Function

    Public Overrides Function comSendAndReceiveBuffer(ByVal msg As String, ByVal bytesNr As Integer) As Array
        Log.logMsg(Log.MessageType.Warning, "RS232: " & System.Reflection.MethodBase.GetCurrentMethod().Name & " NOT AVAILABLE")
        Dim rxData(65) As Byte
        ' VB sizes arrays by upper bound, so convData has bytesNr + 1 bytes, all zero, and nothing
        ' is sent or read.
        Dim convData(bytesNr) As Byte
        Return convData
    End Function

    Public Overrides Function comReceive() As String
        Dim rxMsg As String = ""
        rxMsg = readLine()
        Log.logMsg(Log.MessageType.Incoming, "RS232: Receive [" & rxMsg & "].")
        Return rxMsg
    End Function

    Public Overrides Sub comStartContinuosRxData(ByVal stepTime As Integer)
        ' Only opens the port if it is closed; no continuous reception is started.
        If Not comPort.IsOpen Then comPort.Open()
        Log.logMsg(Log.MessageType.Warning, "RS232: " & System.Reflection.MethodBase.GetCurrentMethod().Name & " NOT AVAILABLE")
    End Sub

    Public Overrides Sub comStopContinuosRxData()
        Log.logMsg(Log.MessageType.Warning, "RS232: " & System.Reflection.MethodBase.GetCurrentMethod().Name & " NOT AVAILABLE")
    End Sub

    Public Overrides Sub SetPortNameValues(ByVal obj As System.Collections.ArrayList)
        Log.logMsg(Log.MessageType.Warning, "RS232: " & System.Reflection.MethodBase.GetCurrentMethod().Name & " NOT AVAILABLE")
    End Sub

    ''' <summary>
    ''' Reopens portName with the stored settings, sends the ":99" ID request ended by CR and hands
    ''' the reply line to frmConnectAnalyzer.testSwraID. A rejected reply or any exception closes
    ''' and disposes the port; a failed open returns False without closing.
    ''' </summary>
    Public Overrides Function comTestPort(ByVal portName As String) As Boolean
        Dim rxMsg As String
        Log.logMsg(Log.MessageType.Normal, "RS232: Search for board ID on port [" & portName & "].")
        Try
            If comOpenPort(portName) Then
                Log.logMsg(Log.MessageType.Outgoing, "RS232: Send CMD_ID.")
                WriteData(":99" & vbCr)
                rxMsg = readLine()
                Dim retCode As Boolean = frmConnectAnalyzer.testSwraID(rxMsg)
                If Not retCode Then
                    comCloseCommunications()
                End If
                Return retCode
            End If
        Catch ex As Exception
            comCloseCommunications()
            Log.logMsg(Log.MessageType.Error, "RS232: exception [" & ex.Message & "].")
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Closes any open port, copies every stored setting onto comPort and reopens it. Any failure,
    ''' such as a busy port or a setting value the SerialPort rejects, is logged and gives False.
    ''' </summary>
    Public Function comOpenPort(ByRef portName As String) As Boolean
        _portName = portName
        Try
            If comPort.IsOpen Then comPort.Close()
            comPort.BaudRate = _baudRate
            comPort.DataBits = _dataBits
            ' Enum.Parse on the number as text picks the member with that value; for example,
            ' _stopBits 1 gives "1" and StopBits.One.
            comPort.StopBits = CType([Enum].Parse(GetType(System.IO.Ports.StopBits), CStr(_stopBits)), System.IO.Ports.StopBits)
            comPort.Parity = CType([Enum].Parse(GetType(System.IO.Ports.Parity), CStr(_parity)), System.IO.Ports.Parity)
            comPort.PortName = _portName
            ' Shorter than the constructor's 5 seconds, so in text mode a silent device costs
            ' about 1.5 s per readLine.
            comPort.ReadTimeout = 1500
            comPort.WriteTimeout = 1500
            comPort.ReadBufferSize = 8192
            comPort.NewLine = _newLine
            comPort.Open()
            logMsg(Log.MessageType.Normal, "RS232: succesfully open port [" & _portName & "].")
            Return True
        Catch ex As Exception
            logMsg(Log.MessageType.Error, System.Reflection.MethodBase.GetCurrentMethod().Name & "RS232: open port error [" & ex.Message & "].")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Disposes comPort after closing it, even when the close fails; each step's error is only
    ''' logged.
    ''' </summary>
    Public Overrides Sub comCloseCommunications()
        Log.logMsg(Log.MessageType.Normal, "RS232: closing port [" & _portName & "].")
        Try
            If comPort.IsOpen Then
                comPort.Close()
                Log.logMsg(Log.MessageType.Normal, "RS232: port [" & _portName & "] closed.")
            End If
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "RS232: port closing error: [" & ex.Message & "].")
        End Try
        Try
            comPort.Dispose()
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "RS232: port dispose error: " & ex.Message & "].")
        End Try
    End Sub

    Public Overrides Function comFindTheHid() As Boolean
        Log.logMsg(Log.MessageType.Warning, "RS232: " & System.Reflection.MethodBase.GetCurrentMethod().Name & " NOT AVAILABLE")
        Return False
    End Function

    ''' <summary>
    ''' Logs the loss, then passes the event to the base class's OnProcessingConnectionLost.
    ''' </summary>
    Public Overrides Sub ProcessingConnectionLost(ByVal sender As Object, ByVal status As String)
        Log.logTitle("RS232: connection lost.")
        OnProcessingConnectionLost(sender, status)
    End Sub

    ''' <summary>
    ''' Returns False without sending when the port is closed. Text mode pauses 25 ms before and 250
    ''' ms after the write, hex mode converts space-separated hex pairs to bytes, and a mode value
    ''' that matches neither case writes the text with no pauses. A timeout or other write error
    ''' gives False.
    ''' </summary>
    Private Function WriteData(ByVal msg As String) As Boolean
        If Not comPort.IsOpen Then
            Log.logMsg(Log.MessageType.Warning, "RS232: WriteData: Port is closed.")
            Return False
        End If
        Try
            Select Case _transType
                Case CInt(TransmissionType.Text)
                    Try
                        Thread.Sleep(25)
                        comPort.Write(msg)
                        Thread.Sleep(250)
                    Catch ex As Exception
                        Log.logMsg(Log.MessageType.Warning, "RS232: WriteData txt: " & ex.Message)
                        Log.logMsg(Log.MessageType.Warning, "RS232: WriteData timeout: " & comPort.WriteTimeout.ToString)
                        ' Lets pending window messages run before the failure is reported.
                        Application.DoEvents()
                        Return False
                    End Try

                Case CInt(TransmissionType.Hex)
                    Try
                        ' A pair too large for a byte, such as "1FF", raises an OverflowException,
                        ' which this inner Catch does not take, so the outer Catch logs it and
                        ' returns False.
                        Dim newMsg As Byte() = HexToByte(msg)
                        If write Then
                            comPort.Write(newMsg, 0, newMsg.Length)
                        Else
                            Return False
                        End If
                    Catch ex As FormatException
                        Log.logMsg(Log.MessageType.Warning, "RS232: WriteData hex: " & ex.Message)
                        Return False
                    End Try

                Case Else
                    comPort.Write(msg)
            End Select
            Return True
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "RS232: WriteData: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reopens the port if it is closed, without reapplying the stored settings, and gives "" if
    ''' that fails. Text mode blocks in SerialPort.ReadLine until the NewLine terminator arrives or
    ''' the read timeout passes; the line comes back without its terminator, and a timeout gives "".
    ''' Hex mode does not wait and reads only the bytes already buffered.
    ''' </summary>
    Private Function readLine() As String
        Dim rxStr As String = Nothing

        Try
            If Not comPort.IsOpen Then comPort.Open()
        Catch ex As Exception
            Log.logMsg(Log.MessageType.Warning, "RS232: readLine openPort error [" & ex.Message & "].")
            Return ""
        End Try

        Select Case _transType
            Case CInt(TransmissionType.Text)
                Try
                    rxStr = comPort.ReadLine()
                Catch ex As Exception
                    Log.logMsg(Log.MessageType.Warning, "RS232: readLine error [" & ex.Message & "].")
                    Return ""
                End Try

            Case CInt(TransmissionType.Hex)
                Dim receivedData As Byte()
                ' With nothing buffered, bytesNr is 0, the array is empty and the result is "".
                Dim bytesNr As Integer = comPort.BytesToRead
                Log.logMsg(Log.MessageType.Warning, "RS232: bytes to read [" & bytesNr.ToString & "].")
                ReDim receivedData(bytesNr - 1)
                comPort.Read(receivedData, 0, bytesNr)
                Return ByteToHex(receivedData)
        End Select

        ' Reached in text mode, or with Nothing when the mode matches neither case.
        Return rxStr
    End Function

    ''' <summary>
    ''' bufferType is compared with each selector separately, so any other value discards nothing;
    ''' nothing happens on a closed port.
    ''' </summary>
    Private Sub purgeBuffer(ByRef bufferType As Short)
        'Purges Hardware read or write buffer, identified in variable
        If comPort.IsOpen Then
            If bufferType = FT_PURGE_RX Then
                comPort.DiscardInBuffer()
            End If
            If bufferType = FT_PURGE_TX Then
                comPort.DiscardOutBuffer()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits on single spaces and parses each piece as base 16, so "0A FF" gives bytes 10 and 255;
    ''' a piece that is not hex throws FormatException.
    ''' </summary>
    Private Function HexToByte(ByVal msg As String) As Byte()
        ' separate each char and convert it to byte
        Return msg.Split(New Char() {" "c}).Select(Function(n) Convert.ToByte(Convert.ToInt32(n, 16))).ToArray()
    End Function


    ''' <summary>
    ''' Writes each byte as two hex digits and a space, upper-cases the text and trims the last
    ''' space, so bytes 10 and 255 give "0A FF", the reverse of HexToByte.
    ''' </summary>
    Private Function ByteToHex(ByVal comByte As Byte()) As String
        Dim builder As StringBuilder = New StringBuilder(comByte.Length * 3)
        Dim data As Byte
        For Each data In comByte
            builder.Append(Convert.ToString(data, 16).PadLeft(2, "0"c).PadRight(3, " "c))
        Next
        Return Trim(builder.ToString().ToUpper())
    End Function

    ' ------------------------------------------------------------
    ' D) EVENT HANDLING 
    ' ------------------------------------------------------------

    ' ------------------------------------------------------------
    ' F) FUNCTIONS 
    ' ------------------------------------------------------------

    ' ------------------------------------------------------------
    ' G) END CLASS DEFINITION 
    ' ------------------------------------------------------------

End Class
End Namespace
