' Holds the constants, global variables and helpers shared across the analyzer program. These
' cover the USB identifiers, the colon-prefixed text commands sent to the device, a lookup from
' command prefixes to readable names, and a routine that restarts the application. Complete
' commands end in a carriage return (Chr(13)). Prefix-only constants such as CMD_STARTFREQ are
' marked with an argument placeholder, and that argument and the terminator must be appended
' before the command is sent. The module variables are global state that any part of the program
' can read or change.
Namespace SwrAnalyzer
Module CommonAnalyzer

#Region "Constant"
    ' common
    Public Const REGISTRY_KEY As String = "Software\BrareVik\SWR Analyzer\"
    Public Const DEBUG_LOG_FILENAME As String = "SwrAnalyzerDebug.log"
    Public Const DATA_LOG_FILENAME As String = "SwrAnalyzer.csv"

    ' usb dev
    Public Const VENDOR_ID As UInt16 = &H4D8
    Public Const PRODUCT_ID As UInt16 = &HFE00

    ''' <summary>
    ''' There are two ID and description pairs, one for each variant: the 10-bit variant per
    ''' DESC_ID_0 and the 12-bit variant per DESC_ID_1.
    ''' </summary>
    Public Const STR_ID_0 As String = "teltatix SWRAnalyze"
    Public Const DESC_ID_0 As String = "teltatix SWRAnalyzer 10bit"

    Public Const STR_ID_1 As String = "teltatix SWRAnalyz2"
    Public Const DESC_ID_1 As String = "teltatix SWRAnalyzer 12bit"

    Public Const CURRENT_SW As String = "05.03"

    ' usb cmd

    Public Const CMD_SYNC As String = ":" & Chr(13)


#Region "KB3341 command"
    Public Const CMD_STARTSWEEP As String = ":01" & Chr(13)
    Public Const CMD_STOPSWEEP As String = ":02" & Chr(13)
    Public Const CMD_ONESHOT As String = ":03" & Chr(13)


    ''' <summary>
    ''' The complete mode commands below are this prefix followed by a nine-digit argument, so
    ''' CMD_MODE_GENSWEEP is ":10" plus "000000002". The two VREF commands use the ":16" prefix of
    ''' CMD_VREF_MINUS, not this one.
    ''' </summary>
    Public Const CMD_MODE As String = ":10" ' <mode>        
    Public Const CMD_MODE_WOBBLER As String = ":10000000000" & Chr(13)
    Public Const CMD_MODE_GENCW As String = ":10000000001" & Chr(13)
    Public Const CMD_MODE_GENSWEEP As String = ":10000000002" & Chr(13)
    Public Const CMD_MODE_VREFGND As String = ":16000000000" & Chr(13)
    Public Const CMD_MODE_VREFAN2 As String = ":16000000001" & Chr(13)

    Public Const CMD_STARTFREQ As String = ":11"     '<freq>    
    Public Const CMD_STEPFREQ As String = ":13"     '<freq>    
    Public Const CMD_SAMPLENUMBER As String = ":14" ' <value>
    Public Const CMD_SWEEPTIME As String = ":15" ' <value>
    Public Const CMD_VREF_MINUS As String = ":16"

    Public Const CMD_READ_CH As String = ":23" & Chr(13)
    Public Const CMD_READ_VALUES As String = ":24"
    Public Const CMD_READ_BUFFER_DATA As String = ":26"
    Public Const CMD_READ_BUFFER_STATUS As String = ":27" & Chr(13)

    Public Const CMD_NOISEFILTER As String = ":32"
    Public Const CMD_DDSADJ As String = ":33"
    Public Const CMD_DB0ADJ As String = ":34"
    Public Const CMD_DB0TBL As String = ":35"

    Public Const CMD_LED_OFF As String = ":940" & Chr(13)
    Public Const CMD_LED_ON As String = ":941" & Chr(13)
    Public Const CMD_LED_125 As String = ":942" & Chr(13)
    Public Const CMD_LED_500 As String = ":943" & Chr(13)
    Public Const CMD_LED_1000 As String = ":944" & Chr(13)
    Public Const CMD_LED_125_3 As String = ":945" & Chr(13)

    Public Const CMD_TAKECONTROL As String = ":95" & Chr(13)
    Public Const CMD_EXITCONTROL As String = ":96" & Chr(13)
    Public Const CMD_PIC_ID As String = ":97" & Chr(13)
    Public Const CMD_ALIVE As String = ":98" & Chr(13)
    Public Const CMD_ID As String = ":99" & Chr(13)
    Public Const CMD_RESET As String = ":*" & Chr(13)

#End Region
#End Region

#Region "Variable"
    Public sampleIndex As Integer
    ''' <summary>
    ''' Declared without a type, so this is an Object holding a one-element array whose value equals
    ''' PRODUCT_ID.
    ''' </summary>
    Public ProductID = {&HFE00}
    ''' <summary>
    ''' Reads "--.--" until something assigns a real value.
    ''' </summary>
    Public versionFW As String = "--.--"
    Public descrFW As String = ""
    Public unitType As Integer
    Public eventNr As Short

#End Region

#Region "Type"
    ''' <summary>
    ''' None is the default (0) for an unset field of this type, and the other two members match the
    ''' 10-bit and 12-bit descriptions.
    ''' </summary>
    Public Enum ADC_Type
        None
        ADC10
        ADC12
    End Enum
#End Region

#Region "Function"


    ''' <summary>
    ''' Builds a new table on every call that maps each command's prefix, without the trailing
    ''' Chr(13), to its constant's name. Complete commands are keyed by literals because their
    ''' constants include the terminator. Hashtable.Add throws on a duplicate key, so every prefix
    ''' added here must stay unique.
    ''' </summary>
    Function GetCMDTable() As Hashtable
        Dim CMDTable As New Hashtable()

        CMDTable.Add(":01", "CMD_STARTSWEEP")
        CMDTable.Add(":02", "CMD_STOPSWEEP")
        CMDTable.Add(":03", "CMD_OneSHOT")

        CMDTable.Add(CMD_MODE, "CMD_MODE")
        CMDTable.Add(CMD_STARTFREQ, "CMD_STARTFREQ")
        CMDTable.Add(CMD_STEPFREQ, "CMD_STEPFREQ")
        CMDTable.Add(CMD_SAMPLENUMBER, "CMD_SAMPLENUMBER")
        CMDTable.Add(CMD_SWEEPTIME, "CMD_SWEEPTIME")
        CMDTable.Add(CMD_VREF_MINUS, "CMD_VREF_MINUS")

        CMDTable.Add(":23", "CMD_READ_CH")
        CMDTable.Add(CMD_READ_VALUES, "CMD_READ_VALUES")
        CMDTable.Add(CMD_READ_BUFFER_DATA, "CMD_READ_BUFFER_DATA")
        CMDTable.Add(":27", "CMD_READ_BUFFER_STATUS")

        CMDTable.Add(CMD_NOISEFILTER, "CMD_NOISEFILTER")
        CMDTable.Add(CMD_DDSADJ, "CMD_DDSADJ")
        CMDTable.Add(CMD_DB0ADJ, "CMD_DB0ADJ")
        CMDTable.Add(CMD_DB0TBL, "CMD_DB0TBL")

        ' One key covers all six LED commands, ":940" through ":945", because they share this
        ' prefix.
        CMDTable.Add(":94", "CMD_LED")

        CMDTable.Add(":95", "CMD_TAKECONTROL")
        CMDTable.Add(":96", "CMD_EXITCONTROL")
        CMDTable.Add(":97", "CMD_PIC_ID")
        CMDTable.Add(":98", "CMD_ALIVE")
        CMDTable.Add(":99", "CMD_ID")
        CMDTable.Add(":*", "CMD_RESET")

        Return CMDTable
    End Function

    ''' <summary>
    ''' Shows a notice, closes the main form, pumps pending window messages so the close can finish,
    ''' beeps, and then starts a new instance. End stops this process at once, so nothing placed
    ''' after the restart would run.
    ''' </summary>
    Sub restartApplication()

        Dim name As String = System.IO.Path.GetFileName(Application.ExecutablePath)
        MsgBox(name + " will now restart.", MsgBoxStyle.Information, STR_ID_0)
        frmMain.Close()

        ' Runs 51 passes of about 1 ms each, which lets closing events be processed before the
        ' restart.
        For c As Integer = 0 To 50
            Application.DoEvents()
            System.Threading.Thread.Sleep(1)
        Next c
        Beep()

        Call Application.Restart()
        End

    End Sub

#End Region

End Module
End Namespace
