Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading


Namespace SwrAnalyzer

    ''' <summary>
    ''' A HID transport for the analyzer board. Text commands go out as output reports and replies
    ''' come back as input reports that end in CR.
    ''' </summary>
    Public Class SerialHID
        Inherits SerialBaseClass

#Region "Structure and Variable Declarations"

        Private MyHid As New Hid
        Private MyDeviceManagement As New HidDeviceManagement
        ''' <summary>
        ''' These timers are Shared, so a second instance replaces them for every instance. They
        ''' have no SynchronizingObject, so their handlers run on thread pool threads.
        ''' </summary>
        Private Shared tmrReadTimeout As System.Timers.Timer
        Private Shared tmrWriteTimeout As System.Timers.Timer
        Private Shared tmrContinuousDataCollect As System.Timers.Timer
        Private success As Boolean = False
        Private transferInProgress As Boolean = False
        Dim deviceNotificationHandle As IntPtr
        Dim exclusiveAccess As Boolean
        Dim fileStreamdevicedata As FileStream
        ' access to the device
        Dim hidHandle As Microsoft.Win32.SafeHandles.SafeFileHandle
        Dim hidUsage As String
        Dim myDeviceDetected As Boolean = False
        Dim myDevicePathName As String
        Private writeHandle As Microsoft.Win32.SafeHandles.SafeFileHandle

        ' The connection window of the UI thread, which creates this link, and that thread's
        ' context. Default form instances are per thread, and the window's handle ends with its
        ' start-up dialog, so the timer threads reach that thread's windows through the context.
        Private connectForm As frmConnectAnalyzer = frmConnectAnalyzer
        Private uiContext As SynchronizationContext = SynchronizationContext.Current
        Dim UseControlTransfersOnly As Boolean = False
        Dim readTimeoutRetry As Short = 0
        Dim writeTimeoutRetry As Short = 0
        ''' <summary>
        ''' The delay, in milliseconds, between sending a command and reading its reply.
        ''' </summary>
        Const MY_DELAY As Short = 5
        Const MODULE_NAME As String = "SerialHID"

        Public Event ThreadCompleteHex(ByVal sender As Object, ByVal bufferRX() As Byte)
        Public Event ThreadConnectionLost(ByVal sender As Object, ByVal status As String)
        Public Event connectionLost(ByVal sender As Object, ByVal msg As String)

        Dim comBuffer() As Byte = Nothing
        ' Until a record arrives, the end-of-stream signal is sent as an analyzer record
        ' (':', type 5, count 0, CR).
        Dim comBufferRx() As Byte = {58, 5, 0, 0, 13}
        Dim busy As Boolean = False
        Dim bytesNr As Integer

#End Region

#Region "Class Constructor and Destructor"

        Sub New()
            MyBase.New()

            ' set data collection intervals
            tmrContinuousDataCollect = New System.Timers.Timer(25)
            tmrContinuousDataCollect.Stop()
            AddHandler tmrContinuousDataCollect.Elapsed, AddressOf OnDataCollect

            '#### timers set up ###########################################
            tmrReadTimeout = New System.Timers.Timer(2000)
            ' Setting Enabled and then calling Stop leaves the timer idle. AutoReset stays True,
            ' which is why each handler stops its own timer first.
            tmrReadTimeout.Enabled = True
            tmrReadTimeout.Stop()
            AddHandler tmrReadTimeout.Elapsed, AddressOf OnReadTimeout

            '#### timers set up ###########################################
            tmrWriteTimeout = New System.Timers.Timer(2000)
            tmrWriteTimeout.Enabled = True
            tmrWriteTimeout.Stop()
            AddHandler tmrWriteTimeout.Elapsed, AddressOf OnWriteTimeout

        End Sub

#End Region

#Region "Form Subs"

        ''' <summary>
        ''' Failures are logged and rethrown, and comFindTheHid catches them.
        ''' </summary>
        Private Sub GetInputReportBufferSize()
            ' Sets the size for the buffers that can hold all incoming input reports. 
            ' If the device can send input reports, it returns the number of buffers. 
            ' If the device cannot send input reports, it returns an error.

            Dim numberOfInputBuffers As Integer

            Try
                ' Set the size of the Input report buffer. 
                ' Note that if the device doesn't include any Report IDs, 
                ' Windows includes an extra byte in the buffer.

                MyHid.GetNumberOfInputBuffers(hidHandle, numberOfInputBuffers)

            Catch ex As Exception
                DisplayException(MODULE_NAME, MethodBase.GetCurrentMethod.Name, ex)
                Throw

            End Try

        End Sub

        Private Function BufferToMsg(ByVal buffer() As Byte) As String

            Dim i As Short
            Dim strArray() As Byte = {0}

            ' A failed read gives no buffer, which reads as no reply.
            If buffer Is Nothing Then Return ""
            i = 1 ' buffer(0): wakeup byte

            ' When no CR is found, reading past the end throws and is swallowed here, leaving i
            ' equal to the buffer length, so the whole rest of the report is taken.
            Try
                'search for the CR, max one telegram => 128
                While buffer(i) <> 13 ' CR found
                    i += 1S
                End While
            Catch ex As Exception
            End Try
            ' For example, the bytes {0, ':', 'A', 'C', 'K', ' ', 13} stop at i = 6 and yield the
            ' five characters ":ACK ". A CR at index 1 yields an empty string.
            Array.Resize(Of Byte)(strArray, i - 1)
            System.Buffer.BlockCopy(buffer, 1, strArray, 0, i - 1)
            Dim utf8 As New UTF8Encoding
            BufferToMsg = utf8.GetString(strArray)

        End Function

        Private Function SendOutputReports(ByVal outputReportBuffer() As Byte) As Boolean
            ' Purpose     : Send an output report via interrupt pipe using WriteFile or
            '             : control transfer using HidD_SetOutputreport, depending on the value of
            '             : UseControlTransfersOnly. 
            ' Accepts     :  outputReportBuffer - contains the report ID and report data     
            ' Returns     : True on success, False on failure.                           

            Dim reportBuffer() As Byte
            ' The stream written to: a stalled write that OnWriteTimeout cut off finds another.
            Dim reportStream As FileStream = fileStreamdevicedata
            Array.Resize(reportBuffer, MyHid.Capabilities.OutputReportByteLength)

            ' The message is copied from index 1 on, leaving index 0 as report ID 0. It must fit
            ' in OutputReportByteLength - 1 bytes, and this copy is outside the Try.
            System.Buffer.BlockCopy(outputReportBuffer, 0, reportBuffer, 1, outputReportBuffer.Count)

            success = False

            outputReportBuffer(0) = 0

            Try
                ' Don't attempt to write unless the handle indicates that the device is ready.
                If hidHandle.IsInvalid Then
                    Log.logMsg(Log.MessageType.Error, "SerialHID.SendOutputReport Invalid handle. The device is a system (mouse or keyboard). No attempt to write an Output report was made.")
                Else
                    ' Don't attempt to send an Output report if the HID has no Output report.
                    If (MyHid.Capabilities.OutputReportByteLength > 0) Then
                        Array.Resize(reportBuffer, MyHid.Capabilities.OutputReportByteLength)
                        If UseControlTransfersOnly Then
                            success = MyHid.SendOutputReportViaControlTransfer(hidHandle, reportBuffer)
                        Else
                            If fileStreamdevicedata.CanWrite Then
                                ' The 2000 ms write timer guards the blocking Write. If it
                                ' elapses, OnWriteTimeout closes and reopens the device.
                                tmrWriteTimeout.Start()
                                Try
                                    fileStreamdevicedata.Write(reportBuffer, 0, reportBuffer.Length)
                                    success = True

                                    writeTimeoutRetry = 0

                                Catch ex As Exception
                                    Log.logMsg(Log.MessageType.Error, "SerialHID.SendOutputReport exception 1 [" + ex.Message + "].")
                                End Try
                                tmrWriteTimeout.Stop()
                            Else
                                Log.logMsg(Log.MessageType.Error, "SerialHID.SendOutputReport fileStream.CanWrite = [False].")
                            End If

                        End If

                    Else
                        Log.logMsg(Log.MessageType.Error, "SerialHID.SendOutputReport doesn't have an Output report.")
                    End If
                End If

            Catch ex As Exception
                Log.logMsg(Log.MessageType.Error, "SerialHID.SendOutputReport exception 2 [" + ex.Message + "].")
                OnProcessingConnectionLost(Me, "HID: writing device removed")
                'report to GUI tread comunicaton is LOST
                success = False
            End Try
            ' Any failed send closes the stream and handle, so every later call fails until
            ' comFindTheHid succeeds again. A stream that OnWriteTimeout has reopened meanwhile
            ' stays open.
            If Not success Then
                If fileStreamdevicedata Is reportStream Then comCloseCommunications()
                Log.logMsg(Log.MessageType.Error, "SerialHID.SendOutputReport failed to send command.")
            End If
            SendOutputReports = success
            'returns success

        End Function

        ''' <summary>
        ''' Returns the report with the report ID at index 0. Returns Nothing when the read fails,
        ''' the handle is invalid or the device has no input report, and callers must handle that.
        ''' </summary>
        Private Function ReadInputReports(ByVal [async] As Boolean) As Array
            ' Purpose     : Read Input reports via control transfer using GetInputReportViaControlTransfer 
            '             : or interrupt transfer using ReadFile, depending on the value of
            '             : UseControlTransfersOnly. 
            ' Returns     : The report ID and report data in the form of a byte array on success.
            '             : Null on failure.      

            Dim inputReportBuffer() As Byte = Nothing
            Try
                success = False

                ' Don't read unless the handle indicates that the device is ready.
                If hidHandle.IsInvalid Then
                    GoTo skip1              'user of this function has to check the contents
                End If

                success = False

                ' Don't attempt to read the Input report if the device doesn't support it.
                If (MyHid.Capabilities.InputReportByteLength > 0) Then
                    ' Set the size of the Input report buffer.
                    Array.Resize(inputReportBuffer, MyHid.Capabilities.InputReportByteLength)

                    ' Read an Input report.

                    If UseControlTransfersOnly Then
                        success = MyHid.GetInputReportViaControlTransfer(hidHandle, inputReportBuffer)
                    Else
                        Dim ar As IAsyncResult = Nothing

                        ' set Read Timeout semaphore
                        transferInProgress = True
                        ' If the synchronous Read below blocks for 2000 ms, OnReadTimeout sends a
                        ' sync command. transferInProgress stays True while the read is pending,
                        ' so OnDataCollect skips its poll and does not compete for the same input
                        ' report.
                        tmrReadTimeout.Start()

                        If fileStreamdevicedata.CanRead Then
                            If [async] Then
                            Else
                                ' The FileStream was opened with isAsync False, so this call
                                ' blocks until a full input report arrives. That is why the timer
                                ' guards it.
                                fileStreamdevicedata.Read(inputReportBuffer, 0, inputReportBuffer.Length)

                                'clear read semaphore
                                transferInProgress = False

                                readTimeoutRetry = 0

                            End If

                            success = True
                        End If
                        tmrReadTimeout.Stop()
                    End If

                    If success Then
                    Else
                        Log.logMsg(Log.MessageType.Error, "SerialHID.ReadInputReports failed to read.")
                    End If
                Else
                    ' Exit Function will return Nothing because the InputReportBuffer is Nothing.
                End If

            Catch ex As Exception
                '## handle here the board is unplugged
                OnProcessingConnectionLost(Me, "HID: reading device removed")
                'report to GUI tread comunicaton is LOST
                success = False
            End Try

skip1:
            ' The read timer is stopped and the read flag cleared on every exit path, so a late
            ' timeout cannot send a sync after the read has finished and a failed read does not
            ' hold up later polls. A failed read returns no buffer.
            tmrReadTimeout.Stop()
            transferInProgress = False
            If Not success Then inputReportBuffer = Nothing

            Return inputReportBuffer

        End Function

#End Region

#Region "Communication Methods"

        Private Sub pauseRX()
            tmrContinuousDataCollect.Stop()
        End Sub

        Public Overrides Function comSendAck(ByVal msg As String) As Boolean

            Dim rxMsg As String = ""
            Dim retry As Integer

            Log.logMsg(Log.MessageType.Outgoing, "HID: SendACK [" + msg + "].")

            For retry = 1 To 3
                If SendOutputReports(StrToByteArray(msg)) Then
                    Thread.Sleep(MY_DELAY)
                    rxMsg = BufferToMsg(ReadInputReports(False))
                    ' The match must be exact, including the trailing space, because BufferToMsg
                    ' keeps every byte before the CR.
                    If rxMsg = ":ACK " Then
                        Log.logMsg(Log.MessageType.Incoming, "HID: SendACK received [" + rxMsg + "].")
                        Return True
                    End If
                End If
                Log.logMsg(Log.MessageType.Warning, "HID: SendACK retry [" + retry.ToString + "].")
            Next
            Log.logMsg(Log.MessageType.Warning, "HID: SendACK missed ACK.")
            Return False

        End Function

        Public Overrides Function comSendAndReceive(ByVal msg As String) As String

            Dim rxMsg As String = ""
            Dim retry As Integer

            Log.logMsg(Log.MessageType.Outgoing, "HID: Send&Receive [" + msg + "].")

            For retry = 1 To 3
                ' A failed send closes communications but does not end the loop, so the remaining
                ' attempts only read.
                If Not SendOutputReports(StrToByteArray(msg)) Then
                    Log.logMsg(Log.MessageType.Warning, "HID: Send&Receive connection LOST.")
                End If
                Thread.Sleep(MY_DELAY)
                rxMsg = BufferToMsg(ReadInputReports(False))
                ' An empty reply is treated the same as no reply. After three attempts the empty
                ' string is returned.
                If rxMsg <> "" Then
                    Log.logMsg(Log.MessageType.Incoming, "HID: Send&Receive received [" + rxMsg + "].")
                    Return rxMsg
                End If
                Log.logMsg(Log.MessageType.Warning, "HID: Send&Receive retry [" + retry.ToString + "].")
            Next

            Log.logMsg(Log.MessageType.Error, "frmConnectAnalyzer.sendAndReceive timeout, no msg received.")
            Return ""

        End Function

        Public Overrides Function comSendCMD(ByVal msg As String) As Boolean

            Dim retry As Integer

            ' The sync command is sent on every poll cycle, so it is left out of the log.
            If msg <> ":" + Chr(13) Then
                Log.logMsg(Log.MessageType.Outgoing, "HID: SendCMD [" + msg + "].")
            End If

            For retry = 1 To 3
                If SendOutputReports(StrToByteArray(msg)) Then
                    Thread.Sleep(MY_DELAY)
                    Return True
                End If
                Log.logMsg(Log.MessageType.Warning, "HID: SendCMD retry [" + retry.ToString + "].")
            Next
            Return False

        End Function

        Public Overrides Function comSendAndReceiveBuffer(ByVal msg As String, ByVal bytesNr As Integer) As Array

            Dim inputReport() As Byte = New Byte(65) {}
            ' VB array bounds are inclusive, so rxData has bytesNr + 1 elements and the last one stays
            ' 0.
            Dim rxData() As Byte = New Byte(bytesNr) {}

            Log.logMsg(Log.MessageType.Outgoing, "HID: Send&ReceiveBuffer [" + msg + "].")

            SendOutputReports(StrToByteArray(msg))
            Thread.Sleep(MY_DELAY)
            inputReport = ReadInputReports(False)

            ' Index 0 of the report is the report ID and is skipped. bytesNr must not exceed
            ' InputReportByteLength - 1. A failed read leaves rxData zero-filled, which callers read
            ' as a bad reply.
            If inputReport IsNot Nothing Then Array.Copy(inputReport, 1, rxData, 0, bytesNr)
            Return rxData

        End Function

        Public Overrides Function comReceive() As String

            Dim rxMsg As String = ""

            rxMsg = BufferToMsg(ReadInputReports(False))
            Log.logMsg(Log.MessageType.Incoming, "HID: Receive [" + rxMsg + "].")
            Return rxMsg

        End Function

#End Region

#Region "General routines"

        Public Overrides Sub comStartContinuosRxData(ByVal stepTime As Integer)

            ' The timer fires twice per step. Math.Round uses banker's rounding: for example, 25
            ' gives 12.5, which rounds to 12, and 5 gives 2.5, which rounds to 2.
            stepTime = CInt(Math.Round(stepTime / 2, 0))

            Log.logMsg(Log.MessageType.Incoming, "HID: start RX events, event time [" + stepTime.ToString + "] mSec.")

            ' Values of 1 and below round to 0, and a System.Timers.Timer interval must be greater
            ' than zero, so 2 ms is the floor.
            If stepTime < 2 Then
                stepTime = 2
                Log.logMsg(Log.MessageType.Warning, "HID: step time < 2mS, forced to [" + stepTime.ToString + "] mSec.")
            End If
            ' eventNr is cleared so the wait loop at the end of OnDataCollect does not block on a
            ' count left over from an earlier run.
            eventNr = 0

            tmrContinuousDataCollect.Interval = stepTime
            Log.logMsg(Log.MessageType.Normal, "HID: set data collection interval [" + tmrContinuousDataCollect.Interval.ToString + "] mSec.")
            ' A busy flag left set by an earlier stopped cycle would otherwise make every tick
            ' exit at once.
            busy = False

            tmrContinuousDataCollect.Start()
            Log.logMsg(Log.MessageType.Incoming, "HID: enabled RX events.")

        End Sub

        Public Overrides Sub comStopContinuosRxData()

            Log.logMsg(Log.MessageType.Incoming, "HID: stop RX events")

            pauseRX()
            Log.logMsg(Log.MessageType.Incoming, "HID: disabled RX events.")

        End Sub

        ''' <summary>
        ''' The body is empty, so this always returns False.
        ''' </summary>
        Public Overrides Function comTestPort(ByVal portName As String) As Boolean

        End Function

        ''' <summary>
        ''' The stream is closed before the handle it wraps, and the device notifications are
        ''' unregistered. myDeviceDetected is cleared so the device must be found again.
        ''' </summary>
        Public Overrides Sub comCloseCommunications()

            If Not fileStreamdevicedata Is Nothing Then
                fileStreamdevicedata.Close()
            End If

            If Not (hidHandle Is Nothing) Then
                If (Not (hidHandle.IsInvalid)) Then
                    hidHandle.Close()
                End If
            End If
            ' The device notifications that comFindTheHid registered end with the link.
            If deviceNotificationHandle <> IntPtr.Zero Then
                HidDeviceManagement.UnregisterDeviceNotification(deviceNotificationHandle)
                deviceNotificationHandle = IntPtr.Zero
            End If
            myDeviceDetected = False
            Log.logMsg(Log.MessageType.Normal, "HID: communications closed.")
        End Sub

        Public Overrides Function comFindTheHid() As Boolean
            ' Purpose     : Search for a device that has the required VendorID, ProductID, and usage ID.
            ' Returns     : True if the device is detected, False if not detected.
            '             : Sets myDeviceDetected, myDevicePathName to global variables.

            Dim i As Int32
            Dim myGuid As System.Guid

            'Array of filled stringes contains communication path of suitable device if device found
            'Array of empty stringes contains nothing or error message
            '255 is max devid per USB adapter
            Dim Devicepath(255) As String

            Dim inputReportBuffer() As Byte = Nothing
            Dim outputReportBuffer() As Byte = Nothing

            Try
                myDeviceDetected = False

                ' The Hid.HidD_GetHidGuid method gets the GUID for all system HIDs.
                Hid.HidD_GetHidGuid(myGuid)

                ' Get the device information for all HID Interfaces
                ' Retrieve the device interface name for Vendor and Product ID (PID) matches.
                ' Returns in DeviceInterface a String array of all HID
                'devices that match the desired vendor ID and product ID
                'returns false at the end or if no device with same PID and VID found
                If MyDeviceManagement.FindDeviceFromGuid(myGuid, Devicepath) Then
                    i = 0
                    ' The first open uses access 0, which allows the attributes to be read even
                    ' from HIDs the system holds open. Unused entries in Devicepath give invalid
                    ' handles and are skipped.
                    Do
                        ' Opens a handle to the device so we can use it
                        hidHandle = CreateFile(Devicepath(i), _
                                                0, _
                                                FILE_SHARE_READ Or FILE_SHARE_WRITE, _
                                                IntPtr.Zero, _
                                                OPEN_EXISTING, _
                                                0, _
                                                0)
                        If Not hidHandle.IsInvalid Then
                            ' The returned handle is valid. Fill in the Attributes.

                            ' Set the Size property of DeviceAttributes to the number of bytes in the structure.
                            MyHid.DeviceAttributes.Size = Marshal.SizeOf(MyHid.DeviceAttributes)

                            ' Fill in the DeviceAttributes structure with vendor-defined information about the device:
                            ' The Vendor ID, Product ID, and Product Version Number.
                            ' Use this information in deciding whether to communicate with the device.
                            success = Hid.HidD_GetAttributes(hidHandle, MyHid.DeviceAttributes)

                            If success Then
                                ' Only a board with VID 04D8 and PID FE00 is accepted. The first
                                ' match ends the loop, so with several boards present, the one
                                ' listed first is used.
                                If MyHid.DeviceAttributes.VendorID = &H4D8 And _
                                   MyHid.DeviceAttributes.ProductID = &HFE00 Then
                                    ' Both the Vendor ID and Product ID match.
                                    myDeviceDetected = True
                                    myDevicePathName = Devicepath(i)
                                    Log.logMsg(Log.MessageType.Normal, "HID: SWM unit board detected VID[" _
                                                   + Hex(&H4D8US).PadLeft(4, "0"c) + "] PID[" _
                                                   + Hex(&HFE00US).PadLeft(4, "0"c) + "][" _
                                                   + Hex(MyHid.DeviceAttributes.VersionNumber).PadLeft(4, "0"c) + "].")
                                Else
                                    ' The Vendor ID and Product ID don't match.
                                    myDeviceDetected = False
                                    ' Close the handle and continue looking.
                                    hidHandle.Close()
                                End If
                            Else
                                ' There was a problem in retrieving the information.
                                Log.logMsg(Log.MessageType.Error, "SerialHID.FindTheHid Error in filling HIDD_ATTRIBUTES structure.")
                                myDeviceDetected = False
                                hidHandle.Close()
                            End If
                        End If
                        ' FindDeviceFromGuid always searches for all devices with same GUID 
                        ' which means all existing SWRMCU devices
                        i += 1
                    Loop Until (myDeviceDetected = True Or i = Devicepath.Length)
                    ' Keep looking until we find the device or there are no devices left to examine.
                End If

                If myDeviceDetected = True Then

                    ' Request to receive a notification when a device is attached or removed. 
                    ' Requires a form that has a handle. A registration left by an earlier search
                    ' is ended before this one replaces it.
                    If deviceNotificationHandle <> IntPtr.Zero Then HidDeviceManagement.UnregisterDeviceNotification(deviceNotificationHandle)

                    success = MyDeviceManagement.RegisterForDeviceNotifications(myDevicePathName, _
                                                        connectForm.Handle, _
                                                        myGuid, _
                                                        deviceNotificationHandle)

                    ' Get the device's capablities.

                    MyHid.Capabilities = MyHid.GetDeviceCapabilities(hidHandle)

                    ' The read/write reopen and the FileStream happen only when notification
                    ' registration succeeds. Capabilities are read from the query handle before it
                    ' is closed.
                    If success Then
                        hidUsage = MyHid.GetHidUsage(MyHid.Capabilities)
                        GetInputReportBufferSize()

                        ' Find out if the device is a system mouse or keyboard.
                        ' Get another handle to the device by calling CreateFile again.
                        hidHandle.Close()
                        ' The second open requests read and write access. If this fails, the
                        ' device is held by the system and only Feature reports are reachable.
                        hidHandle = CreateFile(myDevicePathName, _
                                                GENERIC_READ Or GENERIC_WRITE, _
                                                FILE_SHARE_READ Or FILE_SHARE_WRITE, _
                                                IntPtr.Zero, _
                                                OPEN_EXISTING, _
                                                0, _
                                                0)

                        If hidHandle.IsInvalid Then
                            ' The device is a system mouse, keyboard, or other HID.
                            ' The device is thus is in use and the device can't be opened
                            ' to access the device's Input and Output reports.
                            ' Applications can access a few Feature reports, however.
                            exclusiveAccess = True
                            Log.logMsg(Log.MessageType.Normal, "HID: FindTheHid device is a system [" + hidUsage + "].")
                            Log.logMsg(Log.MessageType.Normal, "HID: FindTheHid Applications can access Feature reports only.")
                        Else
                            ' The device wasn't detected as a system or exclusive mouse, keyboard, or other HID.
                            If (MyHid.Capabilities.InputReportByteLength > 0) Then
                                ' Set the size of the Input report buffer. 
                                Array.Resize(inputReportBuffer, MyHid.Capabilities.InputReportByteLength)

                                ' Open a FileStream on the device
                                fileStreamdevicedata = New FileStream(hidHandle, FileAccess.ReadWrite, inputReportBuffer.Length, False)
                            End If
                            If (MyHid.Capabilities.OutputReportByteLength > 0) Then
                                ' Set the size of the Output report buffer. 
                                Array.Resize(outputReportBuffer, MyHid.Capabilities.OutputReportByteLength)
                            End If
                            ' Flushing drops input reports queued before this open, so the first
                            ' read returns a fresh reply.
                            MyHid.FlushQueue(hidHandle)
                        End If
                    End If
                Else
                    Log.logMsg(Log.MessageType.Warning, "HID: SWM unit board NOT FOUND.")
                End If

            Catch ex As Exception
                Log.logMsg(Log.MessageType.Error, "SerialHid.FindTheHid exception [" + ex.Message + "].")

            End Try

            'After every usb event we get here and start receiving data from hardware
            Return (myDeviceDetected)

        End Function

        Private Sub OnDataCollect(ByVal source As Object, _
                                  ByVal e As System.Timers.ElapsedEventArgs)

            ' Specify what you want to happen when the Elapsed event is raised.

            SyncLock Me
                If busy Then Exit Sub

                ' System.Timers.Timer can raise Elapsed again while a previous handler is still
                ' running, and the busy flag makes such overlapping ticks return at once.
                busy = True
            End SyncLock
            Array.Resize(comBuffer, MyHid.Capabilities.InputReportByteLength)

            Try
                'if a read of a command is pending, skip cycle
                If (Not transferInProgress) Then
                    ' ReadInputReports replaces comBuffer, so the Resize above does not set the
                    ' length of the buffer that is checked.
                    comBuffer = ReadInputReports(False)

                    If success = False Then
                        'the board is not connected anymore
                        Log.logMsg(Log.MessageType.Error, "SerialHID.OnDataCollect ERROR [2] device not connected.")
                        GoTo onDataExit
                    End If

                    ' Report layout: index 0 is the report ID, index 1 must be ':', index 2 is the
                    ' record type (only 0 to 7 are accepted) and indexes 3 and 4 hold the count.
                    If comBuffer(1) <> Asc(":") Then
                        Log.logMsg(Log.MessageType.Warning, "HID: collect data ERROR ':' not found received [" + Bytes_To_String2(comBuffer) + "].")
                    ElseIf comBuffer(2) > 7 Then
                        Log.logMsg(Log.MessageType.Warning, "HID: collect data ERROR wrong record type [" + Bytes_To_String2(comBuffer) + "].")
                    Else
                        ' A zero count stops polling. Its record holds no items, so its CR sits
                        ' at index 0 * 2 + 1 + 4 = 5.
                        If comBuffer(3) = 0 And comBuffer(4) = 0 Then 'all FS's
                            tmrContinuousDataCollect.Stop()
                            Log.logMsg(Log.MessageType.Normal, "HID: forced stop.")
                            bytesNr = 1
                        Else
                            ' The record header gives a count in bytes 3 (low) and 4 (high), and
                            ' each counted item takes two bytes plus one extra byte. For example,
                            ' a count of 3 gives bytesNr = 3 * 2 + 1 = 7, so the CR must sit at
                            ' index 7 + 4 = 11 of the report.
                            bytesNr = (comBuffer(3) + comBuffer(4) * 256) * 2 + 1
                        End If
                        If comBuffer(bytesNr + 4) = 13 Then
                            ' comBufferRx gets bytesNr + 4 elements, holding report bytes 1 up to
                            ' and including the CR. In it, index 1 is the record type and indexes
                            ' 2 and 3 are the count, which is the layout that myThreadCompleteHex
                            ' and onDataExit rely on.
                            ReDim Preserve comBufferRx(bytesNr + 3)
                            Array.Copy(comBuffer, 1, comBufferRx, 0, bytesNr + 4)
                            myThreadCompleteHex(comBufferRx)
                        Else
                            Log.logMsg(Log.MessageType.Warning, "HID: collect data ERROR CR not found [" + Bytes_To_String2(comBuffer) + "].")
                        End If
                    End If

                    ' Sending ":" followed by CR asks the board for the next record. It is sent
                    ' after every tick, including ticks that logged a format error, so one bad
                    ' record does not stop the stream.
                    success = SendOutputReports(StrToByteArray(":" + Chr(13)))
                    If success = False Then
                        Log.logMsg(Log.MessageType.Error, "SerialHID.OnDataCollect ERROR [1] device not connected.")
                        GoTo onDataExit
                    End If

                End If
            Catch ex As Exception
                Log.logMsg(Log.MessageType.Error, "SerialHID.OnDataCollect exception [" + ex.Message + "]")
            End Try

            'wait for GUI thread to process the event before setting new interrupt flags            
            While eventNr >= 1
                System.Windows.Forms.Application.DoEvents()
            End While

            ' This point is reached only once eventNr has fallen below 1. Only type 5 records
            ' raise it, so if the consumer never lowers it, the loop holds busy at True and every
            ' later tick exits at once.
            busy = False
            Exit Sub

onDataExit:
            tmrContinuousDataCollect.Stop()
            busy = False
            ' The last record is passed on again with its count bytes zeroed, so consumers receive
            ' a zero-length record of the last seen type as the end-of-stream signal.
            comBufferRx(2) = 0
            comBufferRx(3) = 0
            myThreadCompleteHex(comBufferRx)
            Log.logMsg(Log.MessageType.Error, "SerialHID.OnDataCollect [onDataExit] tmrContinousDataCollect stopped.")

        End Sub

        Private Sub myThreadCompleteHex(ByVal bufferRX() As Byte)

            ' The record type is at index 1 because the report ID has already been stripped.
            Select Case bufferRX(1)
                Case 5
                    ' eventNr is raised before dispatch, and only for analyzer records. Generator
                    ' records do not hold up the next poll.
                    eventNr += 1                                    'used for RX buffer queue servicing
                    OnProcessingEventDataAnalyzer(Me, bufferRX)
                Case 3
                    OnProcessingEventDataGenerator(Me, bufferRX)
                Case Else
                    Log.logMsg(Log.MessageType.Warning, "HID: wrong record type [" + Bytes_To_String2(bufferRX) + "].")
            End Select

        End Sub

#End Region

#Region "Serial HID Timers"

        ''' <summary>
        ''' Notifies the application of an event by raising an event to an anonymous event handler,
        ''' where the "@event" argument is the event itself. Use the following code 
        ''' to replace Raise(nameofyourevent).
        ''' Raise(nameofyourevent, args) should be replaced by RaiseGenericEvent(nameofyourevent, _
        ''' args) 
        ''' </summary>
        ''' <param name="event"></param>
        ''' <param name="data"></param>
        ''' <remarks></remarks>
        Public Shared Sub Raise(ByVal [event] As [Delegate], ByVal data() As Object)
            If [event] IsNot Nothing Then
                For Each target As [Delegate] In [event].GetInvocationList()
                    ' Targets owned by an ISynchronizeInvoke, such as a Form, are called on that
                    ' object's thread. BeginInvoke does not wait for the handler to finish.
                    Dim sync = TryCast(target.Target, System.ComponentModel.ISynchronizeInvoke)
                    'sync does not work with this > System.Delegate , so
                    'we use invoke or BeginInvoke
                    If sync IsNot Nothing AndAlso sync.InvokeRequired Then
                        sync.BeginInvoke([target], data)
                    Else
                        ' Other targets run synchronously on the caller's thread, which here is a
                        ' timer thread.
                        target.DynamicInvoke(data)
                    End If
                Next
            End If
        End Sub

        Private Sub OnReadTimeout(ByVal source As Object, _
                                  ByVal e As System.Timers.ElapsedEventArgs)
            ' Specify what you want to happen when the Elapsed event is raised.
            tmrReadTimeout.Stop()

            ' The sync command is sent while a read is still blocked, so the board is
            ' resynchronized without closing the handle.
            success = SendOutputReports(StrToByteArray(":" + Chr(13)))
            Log.logMsg(Log.MessageType.Error, "SerialHID.OnReadTimeout CMD_SYNC sent")

        End Sub

        ''' <summary>
        ''' This is to solve the error
        ''' System.IO.IOEXception in serialhanlder.vb
        ''' It happens only with moving blok write/ write with Do....Loop 
        ''' where we constantly check data availability
        ''' With single writes everything works fine.
        ''' </summary>
        ''' <param name="source"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub OnWriteTimeout(ByVal source As Object, _
                                   ByVal e As System.Timers.ElapsedEventArgs)

            tmrWriteTimeout.Stop()
            ' Communications are closed before searching again, because comFindTheHid overwrites
            ' hidHandle and fileStreamdevicedata without closing the old ones.
            comCloseCommunications()
            Log.logMsg(Log.MessageType.Error, "SerialHID.OnWriteTimeout CloseCommunications")

            ' The search runs on the UI thread, which makes the connection window's handle for the
            ' device notifications there.
            uiContext.Send(Sub(state) success = comFindTheHid(), Nothing)
            Log.logMsg(Log.MessageType.Error, "SerialHID.OnWriteTimeout FindTheHid [" + success.ToString + "].")

            If success Then
                ' The LED is set on the UI thread, where frmMain is the visible main window.
                uiContext.Post(Sub(state) frmMain.setOnLineLed(CommonFunctions.onLineStatus.onLine), Nothing)
                ' Status 2 and LED value 2 mark the analyzer as online again after the reconnect.
                connectForm.status = CommonFunctions.onLineStatus.onLine
                Log.logMsg(Log.MessageType.Error, "SerialHID.OnWriteTimeout set on line")

                'if transfers are going on, we start trying to Poll stream
                'this works even when we are connected and transmitting
                SendOutputReports(StrToByteArray(":" + Chr(13)))
                ' After a successful reopen, a sync command restarts any poll stream that was in
                ' progress when the write stalled.
                Log.logMsg(Log.MessageType.Error, "SerialHID.OnWriteTimeout CMD_SYNC sent")

            Else
                'we have to communicate the connection is lost
                OnProcessingConnectionLost(Me, "HID OnWriteTimeout")
                Log.logMsg(Log.MessageType.Error, "SerialHID.OnWriteTimeout connectionLost event issued")

            End If

        End Sub

#End Region

#Region "COM port functions"

        Public Overrides WriteOnly Property BaudRate() As String
            Set(ByVal value As String)
            End Set
        End Property
        Public Overrides WriteOnly Property DataBits() As String
            Set(ByVal value As String)
            End Set
        End Property
        Public Overrides Sub ProcessingConnectionLost(ByVal sender As Object, ByVal status As String)
        End Sub
        Public Overrides WriteOnly Property Parity() As String
            Set(ByVal value As String)
            End Set
        End Property
        Public Overrides Property PortName() As String
            Get
                ' A HID link has no port name, so the setter and the serial settings below are
                ' ignored.
                Return "HID"
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Overrides Sub SetPortNameValues(ByVal obj As ArrayList)

        End Sub
        Public Overrides WriteOnly Property StopBits() As String
            Set(ByVal value As String)
            End Set
        End Property

#End Region

    End Class

End Namespace
