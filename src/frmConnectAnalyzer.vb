' Finds and opens the link to the SWR analyzer board, then relays its traffic to the rest of the
' program. On load it picks a driver object from the registry setting and hooks that object's
' thread events. A timer then calls tryToConnect once, which probes the link (HID, or a scan of
' serial ports), reads the board's identity reply, and checks its firmware version. The shared
' field myStatus tracks offline, in-progress and online states across all of these steps. Once
' connected, the public send and receive methods pass straight through to the driver in comm.
#Region " Imports "

Imports SWRAnalyzer.CommonAnalyzer
Imports System.Threading

#End Region
Namespace SwrAnalyzer
Public Class frmConnectAnalyzer

#Region " Private variables "

    ''' <summary>
    ''' Declared here but never read or written by any code in this form.
    ''' </summary>
    Private readTimeoutRetry As Short = 0
    Private writeTimeoutRetry As Short = 0
    ''' <summary>
    ''' Driver code read from the registry. "HID" selects the HID probe; every other accepted code
    ''' ("VCP", "CDC", "BT0") goes through the serial-port probe.
    ''' </summary>
    Private _usbDriver As String = "HID"
    ''' <summary>
    ''' Shared list that readPortList clears and refills in place, so the list it returns is this
    ''' same instance.
    ''' </summary>
    Private portList As New ArrayList
    ''' <summary>
    ''' Also serves as the loop variable of the port scan in testSerial, so after a failed scan it
    ''' holds the last port tried.
    ''' </summary>
    Private portName As String = "COM1"
    ''' <summary>
    ''' Holds CommonFunctions.onLineStatus values; read by btnRetry_Click to stop retrying and
    ''' exposed through the status property.
    ''' </summary>
    Private myStatus As Integer
    Private myDelay As Integer = 5

#End Region

#Region "properties"

    Public WithEvents comm As SerialBaseClass

#End Region

#Region " Manage alarms: connection lost, new data "

    'connection lost Event
    Public Event connectionLost(ByVal sender As Object, ByVal myStatusStr As Object)
    ' dataAnalyzer Event standard mode - Measure
    Public Event dataAnalyzer(ByVal sender As Object, ByVal bufferRX() As Byte)
    ' dataGenerator Event
    Public Event dataGenerator(ByVal sender As Object, ByVal bufferRX() As Byte)

#End Region

#Region " form Load & initialization "

    ''' <summary>
    ''' A driver code the Select does not recognise shows a critical message, logs the error and
    ''' falls back to HID, so comm is never left unset before the handlers below are attached.
    ''' </summary>
    Private Sub frmConnect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.serialPort
        Me.lblAuthor.Text = "teltatix SWRAnalyzer  v05.03"
        Me.ProgressBar1.Visible = False

        ' check user selection for the used communication driver
        _usbDriver = reg.registryRead("ComPort", "ComDrive", "HID")
        Log.logMsg(Log.MessageType.Normal, "CON: loading drive: [" & _usbDriver & "].")

        Select Case _usbDriver
            Case "HID"
                Me.comm = New SerialHID()
                Me.lblDriver.Text = "USB HID"
            Case "VCP"
                Me.comm = New SerialVCP()
            Case "CDC"
                Me.comm = New SerialCDC()
            Case "BT0"
                Me.comm = New SerialBT()
                Me.lblDriver.Text = "BlueTooth"
            Case Else
                MsgBox("Wrong communication driver definition." & vbCr & "Forced HID usage.", MsgBoxStyle.Critical, "SWRA - Communication Driver")
                Log.logMsg(Log.MessageType.Error, "CON: Wrong communication drive: [" & _usbDriver & "] forced HID.")
                _usbDriver = "HID"
                Me.comm = New SerialHID()
        End Select

        'add an event handler in order to receive data in this form
        AddHandler comm.ThreadConnectionLost, AddressOf myThreadConnectionLost
        ' The driver raises these events from its own thread; each handler forwards them through
        ' Raise so that form subscribers run on their UI thread.
        AddHandler comm.ThreadDataAnalyzer, AddressOf myThreadDataAnalyzer
        AddHandler comm.ThreadDataGenerator, AddressOf myThreadDataGenerator

        'max delay between tx cmd and rx answer
        myDelay = reg.registryRead("ComPort", "DelayTime", 25)
        Log.logMsg(Log.MessageType.Normal, "CON: waiting time after CMD [" & myDelay.ToString & "]mS.")

        'start connection
        Me.tmrConnect.Enabled = True

    End Sub

#End Region

#Region " Try to detect and connect the analyzer "

    ''' <summary>
    ''' Sets myStatus to online whenever the link test passes, even if the firmware check then
    ''' fails. A passing check calls CommonFunctions.initGlobal, and in either case tmrVisible hides
    ''' the form on its next tick. A failed link test leaves the form showing Retry, Continue and
    ''' Exit.
    ''' </summary>
    Public Sub tryToConnect()
        Me.Cursor = Cursors.WaitCursor
        'connect and set stat to 2, else 0
        If Me.testConnection() Then
            If Me.testFwVersion() Then
                Me.lblMessage.Text = "SWR Analyzer unit found."
                Me.sendAck(":95" & vbCr)        ' set default to 433M
                CommonFunctions.initGlobal()

                'constant green
                Me.tmrVisible.Enabled = True
            Else
                Me.lblMessage.Text = "SWR Analyzer f/w is incompatible."
                Me.tmrVisible.Enabled = True
            End If
            myStatus = CommonFunctions.onLineStatus.onLine
        Else
            Me.lblMessage.Text = "SWR Analyzer unit not found."
            Me.btnRetry.Visible = True
            Me.btnContinue.Visible = True
            Me.btnExit.Visible = True

            'blink red
            myStatus = CommonFunctions.onLineStatus.offLine
        End If

        Me.Cursor = Cursors.Default

    End Sub

#End Region

#Region " test procedures "

    ''' <summary>
    ''' On success, records the driver code (not a COM port name) in frmLog.portInUse.
    ''' </summary>
    Private Function testConnection() As Boolean
        'return true if connected
        If Me._usbDriver = "HID" Then
            testConnection = testHid()
        Else
            testConnection = testSerial()
        End If

        If testConnection Then
            frmLog.portInUse = Me._usbDriver
        End If

    End Function

    ''' <summary>
    ''' Sets myStatus to in-progress, then sends an identity query to the HID device and lets
    ''' testSwraID decide from the reply. If no device is found, the connection-lost path runs. An
    ''' exception marks the unit offline. Every path other than a valid identity reply returns
    ''' False.
    ''' </summary>
    Public Function testHid() As Boolean
        Dim Msg As String
        myStatus = CommonFunctions.onLineStatus.inProgress
        Try
            If Me.comm.comFindTheHid Then
                'connected to SWR Analyzer
                Log.logMsg(Log.MessageType.Normal, "CON: read ID msg on port [HID].")

                ' check that SWR is present 
                Msg = Me.sendAndReceive(":99" & vbCr)
                Return testSwraID(Msg)
            Else
                'not connected
                Log.logMsg(Log.MessageType.Normal, "CON: *** NO board FOUND ***.")
                CommonAnalyzer.descrFW = ""
                myThreadConnectionLost(Me, 3)
            End If
        Catch ex As Exception
            myStatus = CommonFunctions.onLineStatus.offLine
            Log.logMsg(Log.MessageType.Normal, "CON: testHid exception [" & ex.Message & "].")
            CommonAnalyzer.descrFW = "(v05.03)"
            myStatus = CommonFunctions.onLineStatus.offLine
        End Try
        Return False

    End Function

    ''' <summary>
    ''' With ForceSelection False, the last used port is tried first, then every port in the sorted
    ''' list. LastPort is written back only when the scan finds the board, not when the remembered
    ''' port already works. With ForceSelection True, only ForcedPort is tried and no scan runs.
    ''' </summary>
    Private Function testSerial() As Boolean
        Dim myMsg As String
        Dim forceSelection As Boolean

        myStatus = CommonFunctions.onLineStatus.inProgress
        forceSelection = reg.registryRead("ComPort", "ForceSelection", False)
        Try
            If forceSelection = False Then
                'search for last used port
                'update portlist 
                portList = readPortList()
                frmLog.updatePortList(portList)

                portName = reg.registryRead("ComPort", "LastPort", "COM1")
                lblMessage.Text = "Searching ... " & portName
                ' The explicit Refresh calls repaint the label now, because the port probes block
                ' the UI thread until they finish.
                Me.lblMessage.Refresh()
                If Me.comm.comTestPort(portName) Then
                    myMsg = "Board found on last used port: " & portName & "."
                    Log.logMsg(Log.MessageType.Normal, "CON: " & myMsg)
                    Me.lblMessage.Text = myMsg
                    Me.lblMessage.Refresh()
                    Me.Refresh()
                    myStatus = CommonFunctions.onLineStatus.onLine
                    Return True
                End If

                'if not found then search all ports
                For Each portName In portList
                    lblMessage.Text = "Search port ... " & portName
                    Me.lblMessage.Refresh()
                    If Me.comm.comTestPort(portName) Then
                        reg.registryWrite("ComPort", "LastPort", portName)
                        myStatus = CommonFunctions.onLineStatus.onLine
                        Return True
                    End If
                Next
            Else
                'force selection of last used port
                portName = reg.registryRead("ComPort", "ForcedPort", "COM1")
                myMsg = "Forced to search port: " & portName & "."
                Log.logMsg(Log.MessageType.Normal, "CON: " & myMsg)
                Me.lblMessage.Text = myMsg
                Me.lblMessage.Refresh()
                If Me.comm.comTestPort(portName) Then
                    myStatus = CommonFunctions.onLineStatus.onLine
                    Return True
                End If
            End If

            'if nothing is connected
            myStatus = CommonFunctions.onLineStatus.offLine

            Log.logMsg(Log.MessageType.Warning, "CON: *** NO board FOUND ***.")
            Return False
        Catch ex As Exception
            myStatus = CommonFunctions.onLineStatus.offLine
            Log.logMsg(Log.MessageType.Normal, "CON: testSerial exception [" & ex.Message & "].")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Compares version strings character by character, not numerically. For example, "04.10" &gt;=
    ''' "04.04" is True because '1' &gt; '0' at the fourth character. Both strings must keep the
    ''' same two-digit "NN.NN" layout for this ordering to hold.
    ''' </summary>
    Private Function testFwVersion() As Boolean
        If CommonAnalyzer.versionFW >= "04.04" Then
            Return True
        End If

        Log.logMsg(Log.MessageType.Normal, "CON: SWR Analyzer F/W v[" & CommonAnalyzer.versionFW & "] not fully compatible, requested > 04.04.")
        MsgBox("The SWR Analyzer board f/w version [" & CommonAnalyzer.versionFW & "] is not NOT FULLY compatible with this program." & vbCrLf & "Please update f/w to v04.04 or later." & vbCrLf & " ", MsgBoxStyle.Critical, "SWR Analyzer - Connecting SWR Analyzer")
        Return False

    End Function

    ''' <summary>
    ''' Matching is case-insensitive and can start anywhere in the reply. The signature found sets
    ''' the ADC resolution in unitType. Mid is 1-based: the version is taken as the 5 characters
    ''' starting at position 21, and the logged board name as the 10 characters starting at position
    ''' 10. The main window title is updated in every branch.
    ''' </summary>
    Public Function testSwraID(ByVal msg As String) As Boolean
        'check for presence of acknowledge message
        If InStr(msg, "teltatix SWRAnalyze", CompareMethod.Text) > 0 Then
            'serial tx-rx is open
            CommonAnalyzer.versionFW = Mid(msg, 21, 5)
            CommonAnalyzer.descrFW = "teltatix SWRAnalyzer 10bit (v" & CommonAnalyzer.versionFW & ")"
            CommonAnalyzer.unitType = CommonAnalyzer.ADC_Type.ADC10
            Log.logMsg(Log.MessageType.Normal, "CON: board [" & Mid(msg, 10, 10) & "] [" & CommonAnalyzer.versionFW & "] FOUND on port [" & _usbDriver & "].")
            myStatus = CommonFunctions.onLineStatus.onLine
            frmMain.Text = CommonAnalyzer.descrFW
            Return True

        ElseIf InStr(msg, "teltatix SWRAnalyz2", CompareMethod.Text) > 0 Then
            CommonAnalyzer.versionFW = Mid(msg, 21, 5)
            CommonAnalyzer.descrFW = "teltatix SWRAnalyzer 12bit (v" & CommonAnalyzer.versionFW & ")"
            CommonAnalyzer.unitType = CommonAnalyzer.ADC_Type.ADC12
            Log.logMsg(Log.MessageType.Normal, "CON: board [" & Mid(msg, 10, 10) & "] [" & CommonAnalyzer.versionFW & "] FOUND on port [" & _usbDriver & "].")
            myStatus = CommonFunctions.onLineStatus.onLine
            frmMain.Text = CommonAnalyzer.descrFW
            Return True

        Else
            'wrong board or bad communication
            Log.logMsg(Log.MessageType.Warning, "CON: board not recognized, got [" & msg & "].")
            CommonAnalyzer.descrFW = " v05.03"
            myStatus = CommonFunctions.onLineStatus.offLine
            frmMain.Text = "teltatix SwrAnalyser " & CommonAnalyzer.descrFW
            Return False
        End If

    End Function

    ''' <summary>
    ''' Sorting compares names as text, so "COM10" comes before "COM2".
    ''' </summary>
    Public Function readPortList() As ArrayList
        Dim port As String

        'clear list
        portList.Clear()

        'list all available serial com ports
        For Each port In System.IO.Ports.SerialPort.GetPortNames()
            portList.Add(port)
        Next
        portList.Sort()

        Return portList
    End Function

#End Region

#Region " Events from Communication Class "

    ''' <summary>
    ''' Declared with a String status, so a numeric status passed in arrives converted to text.
    ''' Forwards the event to subscribers of connectionLost.
    ''' </summary>
    Private Sub myThreadConnectionLost(ByVal sender As Object, ByVal status As String)
        'Receive the event and sent it to the form.
        'an error is occurred in Serial Thread: connection lost
        'the status says: which error?
        myStatus = CommonFunctions.onLineStatus.offLine

        'update manager
        Raise(connectionLostEvent, New Object() {sender, status})
    End Sub

    Private Sub myThreadDataGenerator(ByVal sender As Object, ByVal bufferRX() As Byte)
        'Receive the event and sent it to the form.
        'update manager
        Raise(dataGeneratorEvent, New Object() {sender, bufferRX})
    End Sub

    Private Sub myThreadDataAnalyzer(ByVal sender As Object, ByVal bufferRX() As Byte)
        'Receive the event and sent it to the form.
        'data can be received 
        'update manager
        Raise(dataAnalyzerEvent, New Object() {sender, bufferRX})
    End Sub

    ''' <summary>
    ''' The event's delegate is Nothing when nobody subscribed, so nothing is raised. For each
    ''' subscriber whose target is a control on another thread, BeginInvoke queues the call without
    ''' waiting. Otherwise, including Shared handlers whose Target is Nothing, DynamicInvoke runs it
    ''' at once on the calling thread.
    ''' </summary>
    Public Shared Sub Raise(ByVal [event] As [Delegate], ByVal data() As Object)
        If [event] IsNot Nothing Then
            For Each d As [Delegate] In [event].GetInvocationList()
                Dim si As System.ComponentModel.ISynchronizeInvoke = CType(d.Target, System.ComponentModel.ISynchronizeInvoke)
                If si IsNot Nothing AndAlso si.InvokeRequired Then
                    si.BeginInvoke(d, data)
                Else
                    d.DynamicInvoke(data)
                End If
            Next
        End If
    End Sub

#End Region

#Region " public methods "

    Public Function sendAck(ByVal msg As String) As Boolean
        Return Me.comm.comSendAck(msg)
    End Function

    Public Function sendAndReceive(ByVal msg As String) As String
        Return Me.comm.comSendAndReceive(msg)
    End Function

    ''' <summary>
    ''' On a failed send, raises connectionLost directly on the caller's thread rather than through
    ''' Raise, passing the numeric offline status as the second argument.
    ''' </summary>
    Public Function sendCMD(ByVal msg As String) As Boolean
        Dim ret As Boolean
        ret = Me.comm.comSendCMD(msg)
        If ret = False Then
            myStatus = CommonFunctions.onLineStatus.offLine
            Log.logMsg(Log.MessageType.Warning, "CON: SendCMD connection LOST[2]")
            RaiseEvent connectionLost(Me, myStatus)
        End If
        Return ret
    End Function

    Public Function sendAndReceiveBuffer(ByVal msg As String, ByVal bytesNr As Integer) As System.Array
        Return Me.comm.comSendAndReceiveBuffer(msg, bytesNr)
    End Function

    Public Function receive() As String
        Return Me.comm.comReceive()
    End Function

    Public Sub startContinuosRxData(ByVal stepTime As Integer)
        Me.comm.comStartContinuosRxData(stepTime)
    End Sub

    Public Sub stopContinuosRxData()
        Me.comm.comStopContinuosRxData()
    End Sub

    ''' <summary>
    ''' Writable from outside, so other code can override the state the connection tests set.
    ''' </summary>
    Public Property status() As Integer
        Set(ByVal Value As Integer)
            myStatus = Value
        End Set
        Get
            Return myStatus
        End Get
    End Property

    Public ReadOnly Property portInUse() As String
        Get
            Return _usbDriver
        End Get
    End Property

#End Region

#Region "exit button"

    ''' <summary>
    ''' End stops the whole process immediately, so the driver is closed first to release the port.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.comm.comCloseCommunications()
        Log.logMsg(Log.MessageType.Normal, "CON: exit")
        End
    End Sub

#End Region

#Region "retry to connect again"

    ''' <summary>
    ''' Makes up to five connection attempts, stopping early once myStatus is online, with a
    ''' 2-second pause after each failed attempt. With the default 0 to 100 progress range the step
    ''' is 100 / 5 = 20, so five steps fill the bar. Exit stays disabled while an attempt is
    ''' running.
    ''' </summary>
    Private Sub btnRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetry.Click
        Dim EscN As Integer = 5

        Me.btnRetry.Enabled = False
        Me.btnContinue.Enabled = False
        Me.ProgressBar1.Value = Me.ProgressBar1.Minimum
        Me.ProgressBar1.Step = CInt((Me.ProgressBar1.Maximum - Me.ProgressBar1.Minimum) / EscN)
        Me.ProgressBar1.Visible = True
        For i As Integer = 1 To EscN
            Me.btnExit.Enabled = False

            Me.ProgressBar1.PerformStep()
            Me.Refresh()
            Me.tryToConnect()

            If myStatus = CommonFunctions.onLineStatus.onLine Then Exit For

            Me.btnExit.Enabled = True
            Thread.Sleep(2000)
            Application.DoEvents()
        Next
        Me.btnRetry.Enabled = True
        Me.btnContinue.Enabled = True

    End Sub

#End Region

#Region "continue on line"

    ''' <summary>
    ''' Only hides the form; myStatus stays offline, so the program carries on without a unit.
    ''' </summary>
    Private Sub btnContinue_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Me.Visible = False
        Log.logMsg(Log.MessageType.Normal, "CON: continue OFF LINE")
    End Sub

    ''' <summary>
    ''' Disables itself first so that the form is hidden only once.
    ''' </summary>
    Private Sub tmrVisible_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrVisible.Tick
        Me.tmrVisible.Enabled = False
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Disables itself before connecting so that the attempt runs once, after Load has finished and
    ''' the form is showing.
    ''' </summary>
    Private Sub tmrConnect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrConnect.Tick
        Me.tmrConnect.Enabled = False
        Me.tryToConnect()
    End Sub

#End Region


End Class
End Namespace
