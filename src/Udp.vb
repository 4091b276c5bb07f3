' Listens for UDP datagrams on a port read from the registry and raises an event for each one on a
' dedicated thread. StartUdpListener clears the stop flag and starts CicleListener, which binds
' the socket, polls it every 5 ms and wraps each datagram's sender, socket and ASCII text in
' UdpReceivedEventArgs. StopUdpListener sets the flag under the same lock the loop checks, and the
' loop then closes the socket. If the port cannot be bound, UDP is switched off in the registry
' and the thread ends at once.
Namespace SwrAnalyzer
''' <summary>
''' Read-only carrier for one datagram: the listening socket, the sender's endpoint and the payload
''' decoded as ASCII.
''' </summary>
Public NotInheritable Class UdpReceivedEventArgs

    Public Sub New(ByVal _Socket As System.Net.Sockets.UdpClient, _
                   ByVal _IPEndPoint As System.Net.IPEndPoint, _
                   ByVal _data As String)
        pSocket = _Socket
        pEp = _IPEndPoint
        pData = _data
    End Sub

    Private pSocket As System.Net.Sockets.UdpClient
    Private pEp As System.Net.IPEndPoint
    Private pData As String

    Public ReadOnly Property EP() As System.Net.IPEndPoint
        Get
            EP = pEp
        End Get
    End Property

    Public ReadOnly Property DATA() As String
        Get
            DATA = pData
        End Get
    End Property

    Public ReadOnly Property Socket() As System.Net.Sockets.UdpClient
        Get
            Socket = pSocket
        End Get
    End Property

End Class

Public Class UdpListener

    Public Event OnDataReceived(ByVal Sender As Object, ByVal e As UdpReceivedEventArgs)
    Private Listener As System.Net.Sockets.UdpClient
    Private SyncObj As New Object
    Private Stopped As Boolean

    Private Sub CicleListener()
        ' Call the Receive method of the Socket to get
        ' the data.
        Dim lport As Integer = CInt(reg.registryRead("Net", "UDPportReceive", 65001))

        Try
            ' Binding fails when another socket holds the port; the Catch then disables UDP in the
            ' registry and leaves the thread without listening.
            Listener = New System.Net.Sockets.UdpClient(lport)
        Catch ex As Exception
            Dim sport As Integer = CInt(reg.registryRead("Net", "UDPportSend", 65000))
            Log.logMsg(Log.MessageType.Error, "UDP: ERROR ports conflict read on[" & lport.ToString() & "] send to[" & sport.ToString() & "].")
            Log.logMsg(Log.MessageType.Warning, "UDP: listener CANNOT start.")
            reg.registryWrite("Net", "EnableUDP", False)
            Log.logMsg(Log.MessageType.Warning, "UDP: disabled send/receive UDP data.")
            MsgBox("UDP port conflict." & vbCr _
                   & "Cannot read on port [" _
                   & lport.ToString() & "] and send data to port [" _
                   & sport.ToString() & "]." & vbCr & "Server will be disabled", MsgBoxStyle.Information, "SWR Analyzer")
            Return
        End Try
        Dim ep As New System.Net.IPEndPoint(System.Net.IPAddress.Any, 0)
        Dim bytes As [Byte]()
        Dim data As String
        Log.logMsg(Log.MessageType.Normal, "UDP: listener thread reading on port [" & lport.ToString & "].")

        Try
            While True
                System.Threading.Thread.Sleep(5)
                SyncLock SyncObj
                    If Stopped Then Exit While
                End SyncLock
                ' Receive is called only when bytes are waiting, so it does not block, and the
                ' stop flag is seen within about 5 ms.
                If Listener.Client.Available > 0 Then
                    ' Receive fills ep with the sender's address and port.
                    bytes = Listener.Receive(ep)
                    ' ASCII decoding turns bytes above 127 into '?'.
                    data = System.Text.Encoding.ASCII.GetString(bytes)
                    ' Handlers run on this listener thread, not the UI thread, and polling resumes
                    ' only after they return.
                    RaiseEvent OnDataReceived(Me, New UdpReceivedEventArgs(Listener, ep, data))
                End If
            End While
        Catch ex As Exception
            ' A socket error or a handler's exception ends the thread; the port is still closed.
            Log.logMsg(Log.MessageType.Error, "UDP: listener thread ERROR [" & ex.Message & "].")
        End Try
        ' Reached after a stop or an error; Listener is set to Nothing once closed.
        Listener.Close()
        Listener = Nothing
    End Sub

    Public Sub StartUdpListener()
        Log.logTitle("Start UDP listener")
        Dim thListener As System.Threading.Thread
        ' The thread is a foreground thread, so the process keeps running until StopUdpListener
        ' ends the loop, or an error ends it.
        thListener = New System.Threading.Thread(AddressOf CicleListener)
        thListener.Name = "SwraUdpThread"
        ' Cleared before the thread starts, so a StopUdpListener that comes at once is not lost.
        Stopped = False
        thListener.Start()
        Log.logMsg(Log.MessageType.Normal, "UDP: listener thread started.")
    End Sub

    Public Sub StopUdpListener()
        SyncLock SyncObj
            ' The 500 ms sleep runs while the lock is held, so the loop thread waits at its
            ' SyncLock until the sleep ends, then sees Stopped and exits. The thread is not
            ' joined.
            Stopped = True
            System.Threading.Thread.Sleep(500)
        End SyncLock
        Log.logMsg(Log.MessageType.Normal, "UDP: listener thread stopped.")
    End Sub
End Class
End Namespace
