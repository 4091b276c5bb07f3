Namespace SwrAnalyzer
Public Class frmLog
    ''' <summary>
    ''' The saved geometry is read once in New and applied again in Load, so it is restored once the
    ''' form loads.
    ''' </summary>
    Private frmPos As Point
    Private frmSize As Size

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.frmPos.X = reg.registryRead("Log", "LogPosX", 0)
        ' When a key is missing, the defaults place the window at 0,0 with a size of 500 by 320.
        Me.frmPos.Y = reg.registryRead("Log", "LogPosY", 0)
        Me.frmSize.Width = reg.registryRead("Log", "LogWidth", 500)
        Me.frmSize.Height = reg.registryRead("Log", "LogHeight", 320)
        Me.Location = Me.frmPos
        Me.Size = Me.frmSize

    End Sub

    Private Sub frmLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Location = Me.frmPos
        Me.Size = Me.frmSize
        ' The handler is added on Load and removed on FormClosed, so a closed log window stops
        ' receiving messages.
        AddHandler Log.logMsgEvt, AddressOf showLogMsg

    End Sub

    Private Sub frmLog_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        RemoveHandler Log.logMsgEvt, AddressOf showLogMsg

    End Sub

    ' Log raises its event also from the serial timers' threads.
    Private Sub showLogMsg(ByVal msg As String, ByVal msgType As Integer)

        If Me.InvokeRequired Then
            ' BeginInvoke posts the call to the UI thread and returns without waiting, so the
            ' logging thread is not held up. The same method then runs again on the UI thread.
            Me.BeginInvoke(New Action(Of String, Integer)(AddressOf showLogMsg), msg, msgType)
            Exit Sub
        End If
        ' The numeric type is shown by its enum name, for example "[Warning] text".
        Me.txtLog.AppendText("[" & CType(msgType, Log.MessageType).ToString & "] " & msg & vbCrLf)

    End Sub

    Public Sub saveLog()

        ' If either coordinate is negative, both are stored as 0, so the next session opens at the
        ' top-left corner.
        If Me.Location.X < 0 Or Me.Location.Y < 0 Then
            reg.registryWrite("Log", "LogPosX", 0)
            reg.registryWrite("Log", "LogPosY", 0)
        Else
            reg.registryWrite("Log", "LogPosX", Me.Location.X)
            reg.registryWrite("Log", "LogPosY", Me.Location.Y)
        End If
        reg.registryWrite("Log", "LogWidth", Me.Size.Width)
        reg.registryWrite("Log", "LogHeight", Me.Size.Height)

    End Sub

    Public WriteOnly Property portInUse() As String
        Set(ByVal value As String)
            ' Write-only: setting it changes just the label text.
            Me.lblPort.Text = "Port in use: " & value
        End Set
    End Property

    Public Sub updatePortList(ByVal portList As ArrayList)

        Me.lstPorts.Items.Clear()
        ' The list is fully replaced by the entries of portList, each shown by its ToString.
        Me.lstPorts.Items.AddRange(portList.ToArray())

    End Sub

End Class
End Namespace
