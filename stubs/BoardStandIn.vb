' Stand-in for the analyzer board hardware, for running the program without the device.
' It plays the board on a pseudo-terminal linked at a fixed path (default /tmp/swr-board), which
' the program opens through its own serial driver (ComPort/ComDrive "BT0", forced port). Readings
' come from a simulated antenna: a series RLC load with one resonance, against 50 ohm.
' Usage: mono BoardStandIn.exe [--port PATH] [--f0 HZ] [--q Q]
'        mono BoardStandIn.exe --setup-registry [PATH]   (writes the program's port settings)
' Every command received, and any reply, is printed on stderr.
Imports System.Runtime.InteropServices

Namespace SwrAnalyzer
Module BoardStandIn

    <DllImport("libc")> Private Function posix_openpt(ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function grantpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function unlockpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function ptsname(ByVal fd As Integer) As IntPtr
    End Function
    <DllImport("libc")> Private Function open(ByVal path As String, ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function tcgetattr(ByVal fd As Integer, ByVal termios As Byte()) As Integer
    End Function
    <DllImport("libc")> Private Sub cfmakeraw(ByVal termios As Byte())
    End Sub
    <DllImport("libc")> Private Function tcsetattr(ByVal fd As Integer, ByVal act As Integer, ByVal termios As Byte()) As Integer
    End Function
    <DllImport("libc")> Private Function read(ByVal fd As Integer, ByVal buf As Byte(), ByVal n As IntPtr) As IntPtr
    End Function
    <DllImport("libc")> Private Function write(ByVal fd As Integer, ByVal buf As Byte(), ByVal n As IntPtr) As IntPtr
    End Function
    <DllImport("libc")> Private Function symlink(ByVal target As String, ByVal link As String) As Integer
    End Function
    <DllImport("libc")> Private Function unlink(ByVal path As String) As Integer
    End Function

    Private Const O_RDWR As Integer = 2
    Private Const O_NOCTTY As Integer = &H100
    Private Const LOAD_R As Double = 40       'ohm at resonance: return loss 19.1 dB, SWR 1.25

    Private master As Integer
    Private f0 As Double = 14200000
    Private q As Double = 10
    ' Last argument of each setting command, by its two-digit code (":11" generator/start
    ' frequency, ":13" step, ":14" point count, ...).
    Private state As New Dictionary(Of String, String)
    ' The stored sweep, taken from the settings when ":01" or ":03" starts a sweep.
    Private sweepStart, sweepStep, sweepCount As Integer

    Sub Main(ByVal args As String())
        Dim port As String = "/tmp/swr-board"
        For i As Integer = 0 To args.Length - 2
            If args(i) = "--port" Then port = args(i + 1)
            If args(i) = "--f0" Then f0 = Val(args(i + 1))
            If args(i) = "--q" Then q = Val(args(i + 1))
        Next
        If args.Length > 0 AndAlso args(0) = "--setup-registry" Then
            If args.Length > 1 Then port = args(1)
            ' The program's base key (reg.registryKeyValue) plus the section. "Main\Version" is
            ' what frmMain.updateRegistry compares; another version there wipes all settings.
            Dim k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\BrareVik\SWR Analyzer\ComPort")
            k.SetValue("ComDrive", "BT0")
            k.SetValue("ForceSelection", "True")
            k.SetValue("ForcedPort", port)
            k.Close()
            k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\BrareVik\SWR Analyzer\Main")
            k.SetValue("Version", "05.03")
            k.Close()
            Microsoft.Win32.Registry.CurrentUser.Flush()
            Return
        End If

        master = posix_openpt(O_RDWR Or O_NOCTTY)
        grantpt(master)
        unlockpt(master)
        Dim slaveName As String = Marshal.PtrToStringAnsi(ptsname(master))
        ' Holding the slave side open keeps the master readable while the program closes and
        ' reopens the port.
        Dim slave As Integer = open(slaveName, O_RDWR Or O_NOCTTY)
        Dim termios(255) As Byte
        tcgetattr(slave, termios)
        cfmakeraw(termios)
        tcsetattr(slave, 0, termios)
        unlink(port)
        symlink(slaveName, port)
        Console.Error.WriteLine("board: listening on " & port & " -> " & slaveName & ", f0 " & f0 & " Hz, Q " & q)

        Dim buf(255) As Byte
        Dim cmd As String = ""
        Do
            Dim n As Integer = read(master, buf, New IntPtr(buf.Length)).ToInt32()
            If n <= 0 Then Exit Do
            For i As Integer = 0 To n - 1
                ' A command ends at CR, or where the next ':' starts (one caller sends none).
                If buf(i) = 13 Or (buf(i) = 58 And cmd <> "") Then
                    If cmd <> "" Then handleCommand(cmd)
                    cmd = ""
                End If
                If buf(i) <> 13 Then cmd &= Chr(buf(i))
            Next
        Loop
    End Sub

    Private Sub handleCommand(ByVal cmd As String)
        Dim code As String = Mid(cmd, 2, 2)
        Dim arg As String = Mid(cmd, 4)
        Dim reply As String = Nothing
        Select Case code
            Case "99"
                ' STR_ID_1 (12-bit board), one character, then the firmware version at 21-25.
                reply = "teltatix SWRAnalyz2 05.03"
            Case "95", "96"
                reply = ":ACK "
            Case "24"
                reply = ":24" & Format(sampleAt(Val(arg)), "0000")
            Case "23"
                ' Binary frame as frmCalibrate reads it: ':' first, the sample little-endian in
                ' bytes 6-7, CR last.
                Dim s As Integer = sampleAt(Val(getState("11")))
                Dim frame As Byte() = {58, 3, 0, 3, 0, 0, CByte(s And 255), CByte(s >> 8), 0, 0, 13}
                Console.Error.WriteLine("board: [" & cmd & "] -> " & BitConverter.ToString(frame))
                ' As over a radio link, the frame comes in two pieces, the last 5 bytes 100 ms later.
                write(master, frame, New IntPtr(6))
                Threading.Thread.Sleep(100)
                write(master, frame.Skip(6).ToArray(), New IntPtr(5))
                Return
            Case "27"
                reply = ":27" & Format(sweepStart, "000000000") & Format(sweepStep, "000000000") & Format(sweepCount, "0000")
            Case "26"
                Dim f As Integer = sweepStart + sweepStep * CInt(Val(arg))
                reply = ":26" & Format(sampleAt(f), "0000") & Format(f, "000000000")
            Case "01", "03"
                sweepStart = Val(getState("11"))
                sweepStep = Val(getState("13"))
                sweepCount = Val(getState("14"))
            Case Else
                state(code) = arg
        End Select
        If reply Is Nothing Then
            Console.Error.WriteLine("board: [" & cmd & "]")
        Else
            Console.Error.WriteLine("board: [" & cmd & "] -> [" & reply & "]")
            Dim bytes As Byte() = Text.Encoding.ASCII.GetBytes(reply & vbCr)
            write(master, bytes, New IntPtr(bytes.Length))
        End If
    End Sub

    Private Function getState(ByVal code As String) As String
        If state.ContainsKey(code) Then Return state(code)
        Return "0"
    End Function

    ''' <summary>
    ''' ADC reading of the simulated load at f Hz. The program turns a sample into dB with
    ''' CommonFunctions.sampleToDb(sample, 0.025F, 2.0F) = (sample * step - 2.0) / 0.025F, where the
    ''' 12-bit step is 2.5 V (ADC/VRefPlus default 2500 mV) / 4095, computed in Single. With no
    ''' calibration (ReturnLoss/Calibrate default False) that dB is 20 log10 |gamma|, shown as
    ''' return loss and SWR; this is its inverse, rounded to the nearest count.
    ''' </summary>
    Private Function sampleAt(ByVal f As Double) As Integer
        f = Math.Max(f, 1)
        Dim x As Double = LOAD_R * q * (f / f0 - f0 / f)
        Dim gamma As Double = Math.Sqrt(((LOAD_R - 50) ^ 2 + x ^ 2) / ((LOAD_R + 50) ^ 2 + x ^ 2))
        Dim stepVolt As Single = 2.5F / 4095
        Return Math.Max(1, CInt(Math.Round((2.0 + 20 * Math.Log10(gamma) * 0.025F) / stepVolt)))
    End Function

End Module
End Namespace
