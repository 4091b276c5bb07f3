Imports System.IO
Imports System.Net.Sockets

''' <summary>Jobs 27 to 31: SetUp defaults, the debug log, the About box, Help, and the UDP
''' listener and client list that the program keeps for callers.</summary>
<Collection("offline")>
Public Class SettingsTests
    Private ReadOnly app As OfflineApp

    Public Sub New(ByVal app As OfflineApp)
        Me.app = app
    End Sub

    ''' <summary>Job 27: Scale Default and the two colour defaults set SetUp's controls; Exit
    ''' stores nothing. (Save and Factory default restart the program, which ends this process:
    ''' their restart is checked in a run of the program, not here.)</summary>
    <Fact>
    Public Sub SetUpDefaultsSetTheControlsAndExitStoresNothing()
        app.Ui.Run(Sub() reg.registryWrite("Scale", "SWRScaleOffset", 5))
        app.Ui.Post(Sub() F.frmMain.tsmSetUp.PerformClick())
        Assert.True(app.Ui.WaitFor(Function() F.frmSetUp.Visible))
        app.Ui.Run(Sub()
                       F.frmSetUp.btnColSWRbg.BackColor = Color.Red
                       F.frmSetUp.btnColMulti2Print.BackColor = Color.Green
                       F.frmSetUp.btnScaleDefault.PerformClick()
                       F.frmSetUp.tcSetUp.SelectedIndex = 1
                       F.frmSetUp.btnColSwrDefault.PerformClick()
                       F.frmSetUp.tcSetUp.SelectedIndex = 2
                       F.frmSetUp.btnColSwrDefaultPrint.PerformClick()
                   End Sub)
        Assert.Equal(-1D, app.Ui.Run(Function() F.frmSetUp.nudSwrScaleDBOffset.Value))
        Assert.Equal(2D, app.Ui.Run(Function() F.frmSetUp.nudBandRegion.Value))
        Assert.Equal(Color.Black.ToArgb, app.Ui.Run(Function() F.frmSetUp.btnColSWRbg.BackColor.ToArgb))
        Assert.Equal(Color.Red.ToArgb, app.Ui.Run(Function() F.frmSetUp.btnColMulti2Print.BackColor.ToArgb))
        app.Ui.Run(Sub() F.frmSetUp.btnExit.PerformClick())
        Assert.True(app.Ui.WaitFor(Function() Not F.frmMain.Visible OrElse Application.OpenForms.OfType(Of SwrAnalyzer.frmSetUp).Count = 0))
        Assert.Equal(5, app.Ui.Run(Function() CInt(reg.registryRead("Scale", "SWRScaleOffset", 0))))
        app.Ui.Run(Sub() reg.registryWrite("Scale", "SWRScaleOffset", -1))
    End Sub

    ''' <summary>Job 28: with debug on, a message goes to the log window and to the log file in
    ''' Main/DebugLogPath.</summary>
    <Fact>
    Public Sub DebugLogShowsAndWritesMessages()
        Dim file = app.Ui.Run(Function() SwrAnalyzer.Log.debugLogFileName)
        Assert.Equal(app.Ui.Run(Function() CStr(reg.registryRead("Main", "DebugLogPath", ""))) & "\SwrAnalyzerDebug.log", file)
        app.Ui.Run(Sub()
                       SwrAnalyzer.Log.flagDebug = True
                       F.frmLog.Show()
                       SwrAnalyzer.Log.logMsg(3, "files-test message")
                   End Sub)
        Assert.Contains("[Warning]", app.Ui.Run(Function() F.frmLog.txtLog.Text))
        Assert.Contains("files-test message", app.Ui.Run(Function() F.frmLog.txtLog.Text))
        Assert.Contains("3: files-test message", IO.File.ReadAllText(file))
        app.Ui.Run(Sub()
                       F.frmLog.Close()
                       SwrAnalyzer.Log.flagDebug = False
                   End Sub)
    End Sub

    ''' <summary>Job 29: the About box shows the program version.</summary>
    <Fact>
    Public Sub AboutShowsVersion()
        app.Ui.Post(Sub() F.frmMain.tsmAbout.PerformClick())
        Assert.True(app.Ui.WaitFor(Function() F.frmAbout.Visible))
        Assert.Equal("Version 05.03", app.Ui.Run(Function() F.frmAbout.lblVersion.Text))
        app.Ui.Run(Sub() F.frmAbout.Close())
    End Sub

    ''' <summary>Job 30: with no PDF beside the program, User Manual says where to put it; with
    ''' one, the program hands it to the desktop's opener (here a stand-in xdg-open that records
    ''' what it was asked to open).</summary>
    <Fact>
    Public Sub UserManualSaysWhereToPutItOrOpensThePdf()
        app.Ui.Post(Sub() F.frmMain.tsmUserManual.PerformClick())
        Dim dir = app.Ui.Run(Function() Application.StartupPath)
        Assert.Contains("copy the file to [" & dir & "\].", MessageText(app))
        Assert.Equal("SWR Analyzer", app.CloseMessageBox())

        Dim pdf = Path.Combine(dir, "SWR Analyzer Guide.pdf")
        Dim bin = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim opened = Path.Combine(bin, "opened")
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > '" & opened & "'" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(bin, "xdg-open") & """").WaitForExit()
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        File.WriteAllText(pdf, "%PDF-1.4")
        Try
            app.Ui.Run(Sub() F.frmMain.tsmUserManual.PerformClick())
            Dim until = DateTime.Now.AddSeconds(10)
            Do Until File.Exists(opened) OrElse DateTime.Now > until
                Threading.Thread.Sleep(100)
            Loop
            Threading.Thread.Sleep(200)
            Assert.Equal(pdf, File.ReadAllText(opened).Trim())
        Finally
            File.Delete(pdf)
            Environment.SetEnvironmentVariable("PATH", oldPath)
            Directory.Delete(bin, True)
        End Try
    End Sub

    ''' <summary>The text of the message box the program shows, once it shows one.</summary>
    Public Shared Function MessageText(ByVal app As OfflineApp) As String
        Dim text As String = Nothing
        app.Ui.WaitFor(Function()
                           For Each frm As Form In Application.OpenForms
                               If frm.GetType().Name = "MessageBoxForm" Then
                                   text = CStr(frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm))
                                   Return True
                               End If
                           Next
                           Return False
                       End Function)
        Return text
    End Function

    ''' <summary>Job 31: a datagram on Net/UDPportReceive, sent to 127.0.0.1, raises
    ''' OnDataReceived with its text.</summary>
    <Fact>
    Public Sub UdpListenerRaisesDataReceived()
        Dim port = 65000 + New Random().Next(100, 500)
        app.Ui.Run(Sub() reg.registryWrite("Net", "UDPportReceive", port))
        Dim listener As New SwrAnalyzer.UdpListener()
        Dim got As New Threading.ManualResetEvent(False)
        Dim data As String = Nothing
        AddHandler listener.OnDataReceived, Sub(s, e)
                                                data = e.DATA
                                                got.Set()
                                            End Sub
        listener.StartUdpListener()
        Threading.Thread.Sleep(300)
        Using client As New UdpClient()
            client.Send(Text.Encoding.ASCII.GetBytes("hello swr"), 9, "127.0.0.1", port)
        End Using
        Assert.True(got.WaitOne(5000))
        listener.StopUdpListener()
        Assert.Equal("hello swr", data)
    End Sub

    ''' <summary>Job 31: when a handler throws, the listener ends and lets its port go.</summary>
    <Fact>
    Public Sub UdpListenerFreesItsPortWhenAHandlerThrows()
        Dim port = 64000 + New Random().Next(100, 900)
        app.Ui.Run(Sub() reg.registryWrite("Net", "UDPportReceive", port))
        Dim listener As New SwrAnalyzer.UdpListener()
        AddHandler listener.OnDataReceived, Sub(s, e) Throw New InvalidOperationException(e.DATA)
        listener.StartUdpListener()
        Threading.Thread.Sleep(300)
        Using client As New UdpClient()
            client.Send(Text.Encoding.ASCII.GetBytes("bad"), 3, "127.0.0.1", port)
        End Using
        Assert.True(PortFreed(port))
    End Sub

    Private Shared Function PortFreed(ByVal port As Integer) As Boolean
        For i = 1 To 20
            Try
                Using New UdpClient(port)
                End Using
                Return True
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Return False
    End Function

    ''' <summary>Job 31: the client list is saved to the registry and read back.</summary>
    <Fact>
    Public Sub ClientListIsSavedAndReadBack()
        app.Ui.Run(Sub()
                       Dim list As New SwrAnalyzer.clientList()
                       list.readIpList()
                       list.addIpRow()
                       list.readIpRow(1).IP = "127.0.0.1:65010"
                       list.readIpRow(1).Enabled = True
                       list.saveIpList()
                   End Sub)
        Assert.Equal("{IP1}{127.0.0.1:65010}{True}", app.Ui.Run(Function() CStr(reg.registryRead("Net", "IP1", ""))))
        Dim rows = app.Ui.Run(Function()
                                  Dim list As New SwrAnalyzer.clientList()
                                  list.readIpList()
                                  list.refreshIpStatus("65000")
                                  Return list.IPlist
                              End Function)
        Assert.Equal(2, rows.Count)
        Assert.Equal("127.0.0.1", rows(0).Resolved)
        Assert.Equal("65010", rows(1).Port)
        Assert.Equal("OK", rows(1).Status)
    End Sub
End Class
