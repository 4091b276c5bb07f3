' Appends timestamped lines to a debug log file and raises logMsgEvt so listeners can show the
' same text. Error and fatal messages are written even when flagDebug is off, though the event
' fires only in debug mode. Titles are logged only in debug mode. File writes are serialized on
' lockFile.
Imports System.IO

Namespace SwrAnalyzer
Module Log
  Public debugLogFileName As String = "C:\SwrAnalyzerDebug.log"
  Public flagDebug As Boolean = False
  Public lockFile As New Object

#Region "Event"
  Public Event logMsgEvt(ByVal msg As String, ByVal msgType As Integer)

  Public Enum MessageType
    Normal = 0
    Incoming = 1
    Outgoing = 2
    Warning = 3
    [Error] = 4
    FatalError = 5
    Title = 9
  End Enum
#End Region


#Region "logMsg"
  Public Sub logMsg(ByVal msgType As Integer, ByVal msg As String)

    Dim fsw As StreamWriter

    ' Error and FatalError skip the flagDebug check, so they are always written to the file.
    If msgType = MessageType.Error Or msgType = MessageType.FatalError Then
    Else
      If flagDebug = False Then Exit Sub
    End If

    SyncLock lockFile
      ' The text is rewritten before raising the event, so listeners receive the timestamped,
      ' type-prefixed line.
      msg = DateTime.Now & " " & msgType.ToString & ": " & msg

      Try
        fsw = New StreamWriter(debugLogFileName, True)
        fsw.Write(msg & vbCrLf)
        fsw.Close()
        fsw.Dispose()
      Catch ex As Exception
        MsgBox("frmLog(Log.vb): " & ex.Message)
      End Try
    End SyncLock

    If flagDebug Then
      RaiseEvent logMsgEvt(msg, msgType)
    End If
  End Sub

  Public Sub logTitle(ByVal title As String)
    Dim fsw As StreamWriter
    Dim ncar As Integer
    Dim maxLenght As Integer = 50
    Dim prefix As String


    If flagDebug = False Then Exit Sub

    SyncLock lockFile
      prefix = ""
      ' Pads with dashes on both sides, for example a 10-character title gets (50-10)/2 = 20
      ' dashes each side; titles of 50 characters or more get none.
      For ncar = 1 To (maxLenght - title.Length) / 2
        prefix = "-" & prefix
      Next

      title = DateTime.Now & " " & MessageType.Title & ": " & prefix & title & prefix

      'Scrive messaggio come titolo
      Try
        fsw = New StreamWriter(debugLogFileName, True)
        fsw.Write(title & vbCrLf)
        fsw.Close()
      Catch ex As Exception
      End Try
    End SyncLock

    RaiseEvent logMsgEvt(title, MessageType.Normal)
  End Sub
#End Region

End Module
End Namespace
