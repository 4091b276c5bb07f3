Imports System.Threading

''' <summary>
''' Runs the program's forms on one UI thread with its own message loop, as the program does; My.Forms
''' default instances belong to that thread, so every test reaches them through Run. All instances
''' share the one thread: Mono's Windows Forms keeps one message queue for the process.
''' </summary>
Public Class UiThread
    Private Shared invoker As Control
    Private Shared ready As New ManualResetEvent(False)

    Private Sub Start()
        If invoker IsNot Nothing Then Exit Sub
        Dim t As New Thread(Sub()
                                invoker = New Control()
                                invoker.CreateControl()
                                Dim h = invoker.Handle
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>Runs f on the UI thread; fails instead of hanging when the thread does not answer.</summary>
    Public Function Run(Of T)(ByVal f As Func(Of T), Optional ByVal seconds As Integer = 60) As T
        Start()
        Dim r = invoker.BeginInvoke(f)
        If Not r.AsyncWaitHandle.WaitOne(seconds * 1000) Then Throw New TimeoutException("UI thread busy")
        Return CType(invoker.EndInvoke(r), T)
    End Function

    Public Sub Run(ByVal a As Action, Optional ByVal seconds As Integer = 60)
        Run(Function()
                a()
                Return True
            End Function, seconds)
    End Sub

    ''' <summary>Queues work that opens a modal dialog, without waiting for it.</summary>
    Public Sub Post(ByVal a As Action)
        Start()
        invoker.BeginInvoke(a)
    End Sub

    ''' <summary>Waits until the condition, checked on the UI thread, holds.</summary>
    Public Function WaitFor(ByVal f As Func(Of Boolean), Optional ByVal seconds As Integer = 20) As Boolean
        Dim until = DateTime.Now.AddSeconds(seconds)
        Do
            If Run(f) Then Return True
            Thread.Sleep(100)
        Loop While DateTime.Now < until
        Return False
    End Function
End Class

''' <summary>The program's default form instances (My.Forms) of the calling thread.</summary>
Friend Module AppForms
    Public ReadOnly Property F As Global.My.MyProject.MyForms
        Get
            Return Global.My.MyProject.Forms
        End Get
    End Property
End Module
