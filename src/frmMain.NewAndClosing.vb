Imports System.threading
Imports Microsoft.VisualBasic.CompilerServices
Imports System.IO.Ports
Imports System.Net.Dns

Namespace SwrAnalyzer
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' *****************************************
    ' ********* COMMON VARIABLES **************
    ' *****************************************


    Private runStatus As Integer = runningStatus.Initialize

    Private myFlagView As Integer = viewMode.Swr

    ' *****************************************
    ' *****************************************
    ' *****************************************


    ' *** ToolTip Help ******/
    Private toolTipHelp As New ToolTip


    Public Sub New()

        ' A second instance ends the process here, before the registry key is set or any control
        ' is built.
        If AlreadyRunning() Then
            End
        End If

        reg.registryKeyValue = "Software\BrareVik\SWR Analyzer\"

        InitializeComponent()

        ' Kept ahead of the loop below, which builds the scan tables from myStartFrequency,
        ' myStepFrequency and myStepNumber.
        updateRegistry()
        readStatus()

        Dim i As Integer
        ' All four tables (indices 0 to 3) start with the same start frequency, step and step
        ' count.
        For i = 0 To DATA_TABLE_NR
            CommonFunctions.dataTable(i) = New scanData(CInt(myStartFrequency), CInt(myStepFrequency), CInt(myStepNumber), CommonFunctions.ScaleMode.Swr)
        Next

        Dim j As Integer
        For j = 0 To DATA_TABLE_NR
            ' Every table gets the same scale, with 30 and -1 passed to registryRead as the
            ' defaults.
            CommonFunctions.dataTable(j).fondoScalaDb = CInt(reg.registryRead("Scale", "SWRScaleMax", 30))
            CommonFunctions.dataTable(j).offsetDB = CInt(reg.registryRead("Scale", "SWRScaleOffset", -1))
        Next

        ' Set only once construction is finished; closing also writes 1 back before saving.
        runStatus = runningStatus.DoNothing

    End Sub


    ' ************* SUBROUTINES


    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Log.logTitle("SWR Analyzer program exit.")
        ' Logged before any state changes, so the log shows what closing found.
        Log.logMsg(Log.MessageType.Normal, "SWR: onLineStatus  :[" + frmConnectAnalyzer.status.ToString + "].")
        Log.logMsg(Log.MessageType.Normal, "SWR: runningStatus :[" + runStatus.ToString + "].")


        ' *** SE STATUS == 2 SI CHIUDE IL MODEM E L'ANALISI VIENE FERMATA
        If frmConnectAnalyzer.status = CommonFunctions.onLineStatus.onLine Then

            ' ** NEL CASO DI SOLO CURSORE CHIUDO LA VISUALIZZAZIONE CONTINUA SIA NELL'ARDUINO
            ' ** CHE NELLA FINESTRA DI CONNESSIONE
            If myFlagView = viewMode.GenCw Then
                ' The generator view streams continuously, so it is stopped both on the device and
                ' in the connection window.
                frmConnectAnalyzer.sendCMD(":02" + vbCr)
                frmConnectAnalyzer.stopContinuosRxData()

                ' ** NEL CASP DI SOLO SWR CHIUDO LA PROGRAMMAZIONE VFO INVIANDO COMANDO DI STOP ALL'ARDUINO
            ElseIf runStatus = runningStatus.Sweeping Or runStatus = runningStatus.SweepingOneShot Then
                ' The button text is forced to "Stop" before the handler runs, whatever label the
                ' scan state left it with. The handler receives Nothing for its event arguments.
                btnStartStop.Text = "Stop"
                btnStartStop_Click(Me, Nothing)
            End If

            ' ** SPENGO FET DEL GENERATORE, 13-Octobre-2017
            frmConnectAnalyzer.sendCMD(":11010000000" + vbCr)

            ' ** INVIO ACK, PER RESETTARE IL PROTOCOLLO DI COMUNICAZIONE SERIALE
            frmConnectAnalyzer.sendAck(":96" + vbCr)

        End If


        ' ** SALVO STATUS SU REGISTRY
        runStatus = runningStatus.DoNothing
        ' runStatus is reset first, so the saved status never records a scan as running.
        Call saveStatus()


        ' *** SALVO SU REGISTRY IL TIPO E LA DIMENSIONE DELLA FINESTRA
        If Me.Location.X < 0 Or Me.Location.Y < 0 Then
        Else
            ' A negative X or Y skips both writes, leaving the last saved position in the
            ' registry.
            reg.registryWrite("Status", "MainPosX", Me.Location.X)
            reg.registryWrite("Status", "MainPosY", Me.Location.Y)
        End If

        reg.registryWrite("Status", "MainWidth", Me.Size.Width)
        reg.registryWrite("Status", "MainHeight", Me.Size.Height)
        ' WindowState is stored as its integer value.
        reg.registryWrite("Status", "MainStatus", CInt(Me.WindowState))

        ' ** ATTENDO LA CHIUSURA DI FRMLOG

        If (Log.flagDebug) Then

            Log.logMsg(Log.MessageType.Normal, "DELAY 2 sec.")
            ' Runs only with debug logging on, before the log form is closed.
            Threading.Thread.Sleep(1000)

            ' ** CLOSE LOG FORM
            frmLog.Close()
        End If


    End Sub


End Class
End Namespace
