Imports System.Drawing.Printing
Imports System.IO
Imports System.Text

''' <summary>
''' The program started as a user starts it, on its own UI thread: the main window opens the
''' connection dialog with the driver named by the registry.
''' </summary>
Public MustInherit Class AppFixture
    Implements IDisposable
    Public ReadOnly Ui As New UiThread()

    Protected Sub Setting(ByVal section As String, ByVal key As String, ByVal value As Object)
        Ui.Run(Sub()
                   reg.registryKeyValue = "Software\BrareVik\SWR Analyzer\"
                   reg.registryWrite(section, key, value)
               End Sub)
    End Sub

    Protected Sub ShowMain()
        Ui.Post(Sub() F.frmMain.Show())
    End Sub

    ''' <summary>Waits for a message box that the program opens, closes it as a user would, and
    ''' returns its caption; Nothing when none opens.</summary>
    Public Function CloseMessageBox(Optional ByVal seconds As Integer = 10) As String
        Dim caption As String = Nothing
        Ui.WaitFor(Function()
                       For Each frm As Form In Application.OpenForms
                           If frm.GetType().Name = "MessageBoxForm" Then
                               caption = frm.Text
                               frm.Close()
                               Return True
                           End If
                       Next
                       Return False
                   End Function, seconds)
        Return caption
    End Function

    ''' <summary>Waits until the main window takes clicks: under Mono a modal dialog that has just
    ''' closed holds its owner disabled for a moment, and a click on it then is lost.</summary>
    Public Sub WaitForMain()
        Ui.WaitFor(Function() F.frmMain.Enabled)
    End Sub

    ''' <summary>Closes the main window as the user does, then drops every window, so that the next
    ''' start makes them anew.</summary>
    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Ui.Run(Sub()
                   F.frmMain.Close()
                   F.frmConnectAnalyzer.comm?.comCloseCommunications()
                   For Each form In GetType(Global.My.MyProject.MyForms).GetProperties()
                       form.SetValue(F, Nothing)
                   Next
               End Sub)
    End Sub
End Class

''' <summary>The default HID driver finds no unit here; Continue runs the program offline.</summary>
Public Class OfflineApp
    Inherits AppFixture
    Public ReadOnly NotFoundMessage As String
    Public ReadOnly StatusBeforeContinue As Integer

    Public Sub New()
        Setting("ComPort", "ComDrive", "HID")
        ShowMain()
        Ui.WaitFor(Function() F.frmConnectAnalyzer.btnContinue.Visible)
        NotFoundMessage = Ui.Run(Function() F.frmConnectAnalyzer.lblMessage.Text)
        StatusBeforeContinue = Ui.Run(Function() F.frmConnectAnalyzer.status)
        Ui.Run(Sub() F.frmConnectAnalyzer.btnContinue.PerformClick())
        Ui.WaitFor(Function() F.frmMain.Visible)
        CloseMessageBox()
    End Sub
End Class

''' <summary>
''' The board stand-in (stubs/) on a pseudo-terminal, and the program pointed at it with the BT0
''' driver, as Setup's Comm tab sets it; Board holds the commands the stand-in received.
''' </summary>
Public Class OnlineApp
    Inherits AppFixture
    Public ReadOnly Port As String = Path.Combine(Path.GetTempPath(), "swr-board-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly received As New StringBuilder()
    Private boardProcess As Process

    Public Sub New()
        Me.New("BT0")
    End Sub

    ''' <summary>With firstPort, the connection first tests that port; when the unit is not found
    ''' there, the setting is pointed at the board and Retry clicked, as a user does.</summary>
    Protected Sub New(ByVal driver As String, Optional ByVal firstPort As String = Nothing)
        StartBoard()
        Setting("ComPort", "ComDrive", driver)
        Setting("ComPort", "ForceSelection", True)
        Setting("ComPort", "ForcedPort", If(firstPort, Port))
        ShowMain()
        If firstPort IsNot Nothing Then
            Ui.WaitFor(Function() F.frmConnectAnalyzer.btnContinue.Visible, 30)
            Setting("ComPort", "ForcedPort", Port)
            Ui.Post(Sub() CType(F.frmConnectAnalyzer.Controls.Find("btnRetry", True)(0), Button).PerformClick())
        End If
        Ui.WaitFor(Function() F.frmMain.Visible, 30)
        CloseMessageBox()
    End Sub

    Public Sub StartBoard()
        Dim exe = Path.Combine(Environment.GetEnvironmentVariable("SWR_STUBS"), "Release", "net48", "BoardStandIn.exe")
        boardProcess = Process.Start(New ProcessStartInfo("mono", """" & exe & """ --port " & Port) With {.UseShellExecute = False, .RedirectStandardError = True})
        AddHandler boardProcess.ErrorDataReceived, Sub(s, e)
                                                SyncLock received
                                                    received.AppendLine(e.Data)
                                                End SyncLock
                                            End Sub
        boardProcess.BeginErrorReadLine()
        Dim until = DateTime.Now.AddSeconds(20)
        Do Until File.Exists(Port) OrElse DateTime.Now > until
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Public Sub StopBoard()
        If Not boardProcess.HasExited Then boardProcess.Kill()
        boardProcess.WaitForExit()
    End Sub

    ''' <summary>What the stand-in printed: each command it received and its reply.</summary>
    Public ReadOnly Property Board As String
        Get
            SyncLock received
                Return received.ToString()
            End SyncLock
        End Get
    End Property

    ''' <summary>Waits until no sweep runs and One Shot can be clicked again.</summary>
    Public Function Idle() As Boolean
        Return Ui.WaitFor(Function() F.frmMain.status = frmMain.runningStatus.DoNothing AndAlso F.frmMain.btnOneShot.Enabled, 120)
    End Function

    ''' <summary>One Shot clicked as the user clicks it; True when the sweep has ended.</summary>
    Public Function OneShot() As Boolean
        WaitForMain()
        Ui.Post(Sub() F.frmMain.btnOneShot.PerformClick())
        Return Idle()
    End Function

    ''' <summary>One Shot from 13.2 to 15.2 MHz (600 steps of 3,333 Hz), around the stand-in's
    ''' 14.2 MHz resonance; True when the sweep has ended.</summary>
    Public Function SweepAroundTheDip() As Boolean
        Ui.Run(Sub()
                   F.frmMain.twsStart.value = 13200000
                   F.frmMain.twsStop.value = 15200000
               End Sub)
        Return OneShot()
    End Function

    Public Sub ClearBoard()
        SyncLock received
            received.Clear()
        End SyncLock
    End Sub

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        StopBoard()
        File.Delete(Port)
    End Sub
End Class

''' <summary>
''' A document's page as its print draws it, on a white Letter-sized bitmap (1/100 inch, 1 inch
''' margins): Mono's print controllers need an installed printer, so the document's own BeginPrint
''' and PrintPage are raised onto the bitmap.
''' </summary>
Friend Module PrintedPage
    Public Function PrintOnBitmap(ByVal doc As PrintDocument) As Bitmap
        Dim page As New Bitmap(850, 1100)
        Using g = Graphics.FromImage(page)
            g.Clear(Color.White)
            Raise(doc, "OnBeginPrint", New PrintEventArgs())
            Raise(doc, "OnPrintPage", New PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing))
        End Using
        Return page
    End Function

    Private Sub Raise(ByVal doc As PrintDocument, ByVal name As String, ByVal e As Object)
        GetType(PrintDocument).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(doc, {e})
    End Sub
End Module

<CollectionDefinition("offline")>
Public Class OfflineCollection
    Implements ICollectionFixture(Of OfflineApp)
End Class

<CollectionDefinition("online")>
Public Class OnlineCollection
    Implements ICollectionFixture(Of OnlineApp)
End Class
