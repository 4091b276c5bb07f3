' Keeps the list of UDP client addresses, stored in the registry under Net as a count IPnr and
' strings IP0, IP1 and so on, each holding one RowIP in the form {name}{address}{enabled}.
' readIpList must run first, since it creates the list the other members edit; saveIpList writes
' the list back under fresh consecutive keys. refreshIpStatus fills in each enabled row's port,
' resolved address and status, using IsValidIP to decide whether a DNS lookup is needed, and sets
' IPlistFlag, which readIpList clears.
Imports System.Net
Imports System.Net.Dns

Namespace SwrAnalyzer
''' <summary>
''' IP list class with the client IP
''' </summary>
''' <remarks></remarks>
Public Class clientList
    ' ------------------------------------------------------------
    ' A) DECLARATIONS 
    ' ------------------------------------------------------------
    ' 1) Variables 
    Private myListIP As List(Of RowIP)
    ''' <summary>
    ''' Set by refreshIpStatus and cleared by readIpList; callers can also set it through
    ''' IPlistFlag.
    ''' </summary>
    Private myIpFlag As Boolean
    ' ------------------------------------------------------------
    ' C) EVENTS - PROPERTIES - METHODS ETC... 
    ' ------------------------------------------------------------
    ' 1) EVENTs 
    ' 2) INITIALIZE class 
    Public Sub New()
        myIpFlag = False
    End Sub
    ' 3) PROPERTY -----------------------------------------------------------
    '    Methods ******************************************************
    ' read IP list inside the registry and store inside a list
    Public Function readIpList() As List(Of RowIP)
        Log.logMsg(Log.MessageType.Normal, "UDP: create client list.")
        ' The count defaults to 1, so an empty registry yields one row built from the default
        ' localhost string.
        Dim ipMax As Short = CShort(registryRead("Net", "IPnr", 1))
        myListIP = New List(Of RowIP)
        Dim key As String
        Dim i As Short
        For i = 0 To ipMax - 1
            key = CStr(registryRead("Net", "IP" & i.ToString, "{localhost}{127.0.0.1}{True}"))
            Log.logMsg(Log.MessageType.Normal, "UDP: IP" & i.ToString & " [" & key & "].")
            myListIP.Add(New RowIP(key))
        Next i
        myIpFlag = False
        Return myListIP
    End Function

    Public Sub saveIpList()

        Dim I As Short = 0
        Log.logTitle("Save UDP Client list")
        ' Deletes keys IP0 through IP<stored count> inclusive before rewriting, so keys left over
        ' from a longer list do not remain.
        For I = 0 To CShort(registryRead("Net", "IPnr", 2))
            registryDelete("Net", "IP" & I.ToString)
        Next I
        Dim key As String
        ' Rows are renumbered from IP0 in list order, so a row's key and its name need not match.
        For I = 0 To myListIP.Count - 1
            key = myListIP.Item(I).toList
            registryWrite("Net", "IP" & I.ToString, key)
            Log.logMsg(Log.MessageType.Normal, "UDP: IP" & I.ToString & " [" & key & "].")
        Next I
        ' The count is written last and matches the rows just stored.
        registryWrite("Net", "IPnr", myListIP.Count)
    End Sub

    Public Sub addIpRow()
        Dim key As String = "IP" & myListIP.Count.ToString
        myListIP.Add(New RowIP(key, "0.0.0.0", False))
        Log.logMsg(Log.MessageType.Normal, "UDP: add new row [" & key & "].")
    End Sub

    Public Sub deleteIpRow(ByVal index As Short)
        Log.logMsg(Log.MessageType.Normal, "UDP: delete row IP" & index.ToString & " [" & myListIP.Item(index).Name & "].")
        ' An index outside the list throws ArgumentOutOfRangeException, already at the log line.
        ' Remove finds the row by reference, since RowIP does not override Equals.
        myListIP.Remove(myListIP.Item(index))
    End Sub

    Public Function readIpRow(ByVal index As Short) As RowIP
        Return myListIP.Item(index)
    End Function

    Public Sub refreshIpStatus(ByVal defaultUDPport As String)
        Log.logMsg(Log.MessageType.Normal, "UDP: refresh DNS status, default sending port [" & defaultUDPport & "].")
        Dim resolvedName As String
        Dim arrayTmp() As String
        For Each row As RowIP In myListIP
            If row.Enabled Then
                ' An address like "host:5000" splits into host and port; with no colon, or more
                ' than one, the whole text is the host and the default port is used.
                arrayTmp = row.IP.Split(":"c)
                If arrayTmp.Count() = 2 Then
                    resolvedName = arrayTmp(0)
                    row.Port = arrayTmp(1)
                Else
                    resolvedName = row.IP
                    row.Port = defaultUDPport
                End If
                If Not IsValidIP(resolvedName) Then
                    Dim dnsArray As IPHostEntry
                    Dim addr() As Net.IPAddress
                    Try
                        dnsArray = GetHostEntry(resolvedName)
                        addr = dnsArray.AddressList
                        resolvedName = addr(0).ToString
                        row.Resolved = resolvedName
                        row.Status = "ok"
                        Log.logMsg(Log.MessageType.Normal, "UDP: DNS resolved [" & row.Name & "][" & row.IP & ":" & row.Port & "].")
                    Catch ex As Exception
                        Log.logMsg(Log.MessageType.Normal, "UDP: NOT resolved [" & row.Name & "][" & row.IP & ":" & row.Port & "] [" & ex.Message & "].")
                        ' On failure the status holds the exception text, and the port and
                        ' resolved address are cleared.
                        row.Status = ex.Message
                        row.Port = ""
                        row.Resolved = ""
                        resolvedName = "0.0.0.0"
                    End Try
                Else
                    row.Status = "OK"
                    row.Resolved = resolvedName
                End If
            Else
                ' Disabled rows have their status, port and resolved address cleared.
                row.Status = ""
                row.Port = ""
                row.Resolved = ""
            End If
        Next
        myIpFlag = True
    End Sub

    Public Function IsValidIP(ByVal addr As String) As Boolean
        'create our Regular Expression object
        Dim regEx As System.Text.RegularExpressions.Regex
        'This expression will only match valid Ip addresses
        'why because each octet is checked to see if in the 0 to 255 range
        Dim strRegex As String = "^([1-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])(\.([0-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])){3}$"
        regEx = New System.Text.RegularExpressions.Regex(strRegex)
        'initialize our bolean
        Dim valid As Boolean = False
        'first check for empty strings
        If addr = "" Then
            valid = False
        Else
            'now run the address through the regular expressionevaluator
            valid = regEx.IsMatch(addr, 0)
        End If
        'return the answer to the function call
        Return valid
    End Function

    Public ReadOnly Property IPlist() As List(Of RowIP)
        Get
            Return myListIP
        End Get
    End Property

    Public Property IPlistFlag() As Boolean
        Get
            Return myIpFlag
        End Get
        Set(ByVal value As Boolean)
            myIpFlag = value
        End Set
    End Property
    ' ------------------------------------------------------------
    ' G) END CLASS DEFINITION 
    ' ------------------------------------------------------------
End Class

''' <summary>
''' One client entry. toList persists only the name, address and enabled flag; refreshIpStatus fills
''' in Resolved, Port and Status.
''' </summary>
Public Class RowIP
    Private _name As String
    Private _IP As String
    ''' <summary>
    ''' Kept as "True" or "False" text and converted by the Enabled property.
    ''' </summary>
    Private _Enabled As String
    Private _resolved As String
    Private _port As String
    Private _status As String

    Sub New(ByVal name As String, ByVal IP As String, ByVal Enabled As Boolean)
        _name = name
        _IP = IP
        _Enabled = CStr(Enabled)
        _status = Status
    End Sub

    Sub New(ByVal str As String)
        Dim line() As String = Nothing
        line = str.Split(New [Char]() {"{"c, "}"c, ","c})
        Try
            _name = line(1)
            _IP = line(3)
            _Enabled = CStr(Convert.ToBoolean(line(5)))
        Catch ex As Exception
            _name = "IP"
            _IP = "0.0.0.0"
            _Enabled = CStr(False)
        End Try
    End Sub

    Public Function toList() As String
        Dim str As String
        ' Produces the same brace format that the string constructor parses.
        str = "{" & _name & "}{" & _IP & "}{" & _Enabled & "}"
        Return str

    End Function

    Public Property Name() As String
        Set(ByVal value As String)
            _name = value
        End Set
        Get
            Return _name
        End Get
    End Property

    Public Property IP() As String
        Set(ByVal value As String)
            _IP = value
        End Set
        Get
            Return _IP
        End Get
    End Property

    Public Property Enabled() As Boolean
        Set(ByVal value As Boolean)
            _Enabled = CStr(value)
        End Set
        Get
            Return CBool(_Enabled)
        End Get
    End Property

    Public Property Resolved() As String
        Set(ByVal value As String)
            _resolved = value
        End Set
        Get
            Return _resolved
        End Get
    End Property

    Public Property Port() As String
        Set(ByVal value As String)
            _port = value
        End Set
        Get
            Return _port
        End Get
    End Property

    Public Property Status() As String
        Set(ByVal value As String)
            _status = value
        End Set
        Get
            Return _status
        End Get
    End Property

End Class
End Namespace
