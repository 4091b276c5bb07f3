Option Strict On
Namespace SwrAnalyzer
''' <summary>
''' Base contract for the device link. Derived classes raise the events only through the protected
''' On... methods, because VB events can be raised only by the class that declares them.
''' </summary>
Public MustInherit Class SerialBaseClass
    'delegate for event
    Public Delegate Sub ThreadDataAnalyzerEventHandler(sender As Object, bufferRX As Byte())
    'parameter of the delegate DataAnalyzer thread
    Public Delegate Sub ThreadDataGeneratorEventHandler(ByVal sender As Object, ByVal bufferRX As Byte())
    'delegate for Connection lost
    Public Delegate Sub ThreadConnectionLostEventHandler(ByVal sender As Object, ByVal status As String)

    'Specifiamo cosa è richiesto processing byte test usb front panel
    Public Event ThreadDataAnalyzer As ThreadDataAnalyzerEventHandler
    ''' <summary>
    ''' Handlers run on the caller's thread, so any that touch Windows Forms controls must marshal
    ''' to the UI thread. With no subscribers, nothing happens.
    ''' </summary>
    Protected Overridable Sub OnProcessingEventDataAnalyzer(ByVal sender As Object, ByVal bufferRX As Byte())
        RaiseEvent ThreadDataAnalyzer(sender, bufferRX)
    End Sub

    'Specifiamo cosa è richiesto processing byte test arduino
    Public Event ThreadDataGenerator As ThreadDataGeneratorEventHandler
    Protected Overridable Sub OnProcessingEventDataGenerator(ByVal sender As Object, ByVal bufferRX As Byte())
        RaiseEvent ThreadDataGenerator(sender, bufferRX)
    End Sub

    'Specifiamo cosa è richiesto processing connection lost
    Public Event ThreadConnectionLost As ThreadConnectionLostEventHandler
    ''' <summary>
    ''' Reports a lost connection with a status text to subscribers, on the caller's thread.
    ''' </summary>
    Protected Overridable Sub OnProcessingConnectionLost(ByVal sender As Object, ByVal status As String)
        RaiseEvent ThreadConnectionLost(sender, status)
    End Sub

#Region "Windows Form Designer generated code "

    ''' <summary>
    ''' Line settings arrive as text, and each derived class parses them.
    ''' </summary>
    Public MustOverride WriteOnly Property BaudRate() As String

    Public MustOverride WriteOnly Property Parity() As String

    Public MustOverride WriteOnly Property StopBits() As String

    Public MustOverride WriteOnly Property DataBits() As String

    Public MustOverride Property PortName() As String

    Public MustOverride Sub SetPortNameValues(ByVal obj As Collections.ArrayList)

    Public MustOverride Function comFindTheHid() As Boolean

#End Region

    ' *** Interface function data layer  ***
    ''' <summary>
    ''' invio frame di controllo con ritorno su COm
    ''' </summary>
    ''' <param name="msg"></param>
    Public MustOverride Function comSendAck(ByVal msg As String) As Boolean
    ''' <summary>
    ''' invio frame di controllo con ritorno su COm
    ''' </summary>
    ''' <param name="msg"></param>
    Public MustOverride Function comSendAndReceive(ByVal msg As String) As String
    ''' <summary>
    ''' invio frame di controllo 
    ''' </summary>
    ''' <param name="msg"></param>
    Public MustOverride Function comSendCMD(ByVal msg As String) As Boolean
    ''' <summary>
    ''' invio frame di controllo con ritorno su USB
    ''' </summary>
    ''' <param name="msg"></param>
    Public MustOverride Function comSendAndReceiveBuffer(ByVal msg As String, ByVal bytesNr As Integer) As System.Array
    ''' <summary>
    ''' call data layer receive ack
    ''' </summary>
    ''' <remarks></remarks>
    Public MustOverride Function comReceive() As String
    ''' <summary>
    ''' Call open for continuos rx data
    ''' </summary>
    ''' <remarks></remarks>
    Public MustOverride Sub comStartContinuosRxData(ByVal stepTime As Integer)
    ''' <summary>
    ''' Call stop for continuos rx data
    ''' </summary>
    Public MustOverride Sub comStopContinuosRxData()
    ''' <summary>
    '''Call test the COmPort
    ''' </summary>
    ''' <param name="portName"></param>
    ''' <remarks></remarks>
    Public MustOverride Function comTestPort(ByVal portName As String) As Boolean
    ''' <summary>
    ''' pass the close communication to interface layer
    ''' </summary>
    ''' <remarks></remarks>
    Public MustOverride Sub comCloseCommunications()

    Public MustOverride Sub ProcessingConnectionLost(ByVal sender As Object, ByVal status As String)

End Class
End Namespace
