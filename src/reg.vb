Option Strict Off
Option Explicit On

Namespace SwrAnalyzer
Module reg

    ' Reading Values from Section and Key
    ' If Key does not exist, then the DefaultValue will be returned and will also be written to Registry

    Private keyValue As String

    ''' <summary>
    ''' Prefixed directly to every Section with no separator added. It must be set, ending in "\",
    ''' before any read or write.
    ''' </summary>
    Public Property registryKeyValue() As String
        Get
            registryKeyValue = keyValue
        End Get
        Set(ByVal newValue As String)
            keyValue = newValue
        End Set
    End Property


    ''' <summary>
    ''' The returned Object keeps the type that was stored, so callers convert it (for example
    ''' CSng). Missing keys and values are created with DefaultValue, whose type decides the stored
    ''' kind: Integer as DWORD, others as text.
    ''' </summary>
    Public Function registryRead(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As Object) As Object

        Dim K As Microsoft.Win32.RegistryKey
        Dim subkey As String

        subkey = keyValue & Section
        K = My.Computer.Registry.CurrentUser.OpenSubKey(subkey, True)

        'if the key is NOT here, it has obviously not been installed yet!
        If K Is Nothing Then
            My.Computer.Registry.CurrentUser.CreateSubKey(subkey).Close()
            K = My.Computer.Registry.CurrentUser.OpenSubKey(subkey, True)
            'and return the default value to us programmatically
            K.SetValue(Key, DefaultValue)
            K.Close()
            My.Computer.Registry.CurrentUser.Close()
            Log.logMsg(Log.MessageType.Normal, "REG: new key [" & Section & "] [" & Key & "] [" & DefaultValue.ToString & "].")
            ' Returns the DefaultValue object passed in, not a value read back from the registry.
            Return DefaultValue
        Else

            'if key not found
            If K.GetValue(Key) Is Nothing Then
                K.SetValue(Key, DefaultValue)
                ' Forces the new value to disk at once.
                My.Computer.Registry.CurrentUser.Flush()
                Log.logMsg(Log.MessageType.Normal, "REG: new key [" & Section & "] [" & Key & "] [" & DefaultValue.ToString & "].")
            End If

            'else returned the value requested
            registryRead = K.GetValue(Key, DefaultValue)
            K.Close()
        End If

    End Function

    'Writing Values to Section and Key
    Public Sub registryWrite(ByVal Section As String, ByVal Key As String, ByVal Value As Object)

        Dim K As Microsoft.Win32.RegistryKey
        Dim subkey As String

        subkey = keyValue & Section

        K = My.Computer.Registry.CurrentUser.OpenSubKey(subkey, True)

        'if the key is NOT here, it has obviously not been installed yet!
        If K Is Nothing Then
            My.Computer.Registry.CurrentUser.CreateSubKey(subkey).Close()
            K = My.Computer.Registry.CurrentUser.OpenSubKey(subkey, True)
            'write sub-key right away
            K.SetValue(Key, Value)
            My.Computer.Registry.CurrentUser.Close()
            Log.logMsg(Log.MessageType.Normal, "REG: new key [" & Section & "] [" & Key & "] [" & Value.ToString & "].")
        Else
            K.SetValue(Key, Value)
            My.Computer.Registry.CurrentUser.Close()
            My.Computer.Registry.CurrentUser.Flush()
        End If
        K.Close()

    End Sub

    'registryDelete() - deletes the entire tree below the
    '  registry key specified by Section. Only the name of the final
    '  subkey in the path needs to be specified.
    'ATTENZIONE: Visual stdio tiene cache delle subkey e quindi anche dopo
    ' la cancellazione avviene a livello registro, il dato resta nella cache e si crea confusione
    ' riavviando .net studio tutto torna a posto
    Public Sub registryDelete(Optional ByVal Section As String = Nothing, Optional ByVal Key As String = Nothing)

        Dim K As Microsoft.Win32.RegistryKey
        Dim subkey As String = ""

        subkey = keyValue & Section

        Try

            ' If myfails .. then the entire section nmust be deleted
            K = My.Computer.Registry.CurrentUser.OpenSubKey(subkey, True)

            If K Is Nothing Then
                Exit Sub
            End If

            ' With no Section the whole base path tree is removed. With a Section but no Key, only
            ' that subkey is removed, and it must have no children.
            If Section IsNot Nothing Then
                If Key IsNot Nothing Then
                    ' False means a missing value raises no error.
                    K.DeleteValue(Key, False)
                    Log.logMsg(Log.MessageType.Warning, "REG: deleted key: [" & Section & "] [" & Key & "].")
                Else
                    My.Computer.Registry.CurrentUser.DeleteSubKey(subkey)
                    Log.logMsg(Log.MessageType.Warning, "REG: deleted key: [" & Section & "].")
                End If
            Else
                My.Computer.Registry.CurrentUser.DeleteSubKeyTree(subkey)
                Log.logMsg(Log.MessageType.Warning, "REG: deleted all keys: [" & subkey & "].")
            End If

            My.Computer.Registry.CurrentUser.Close()

        Catch ex As ArgumentException
            ' The key should not be there. We've already gotten rid
            ' of it. It's not a problem, so just continue on.

        End Try

    End Sub

    Private Sub WriteString( _
                ByVal Section As String, _
                ByVal Key As String, _
                ByVal Value As String)

        Dim K As Microsoft.Win32.RegistryKey
        Dim subkey As String

        subkey = keyValue & Section
        K = My.Computer.Registry.CurrentUser.OpenSubKey(subkey, True)

        If K Is Nothing Then
            My.Computer.Registry.CurrentUser.CreateSubKey(subkey)
            My.Computer.Registry.CurrentUser.Close()
            K = My.Computer.Registry.CurrentUser.OpenSubKey(subkey, True)
            Log.logMsg(Log.MessageType.Normal, "REG: new key [" & Section & "] [" & Key & "] [" & Value.ToString & "].")
        End If

        K.SetValue(Key, Value)
        My.Computer.Registry.CurrentUser.Close()

    End Sub

    Private Sub WriteInteger( _
                ByVal Section As String, _
                ByVal Key As String, _
                ByVal Value As Integer)

        Dim K As Microsoft.Win32.RegistryKey
        Dim subkey As String

        subkey = keyValue & Section

        K = My.Computer.Registry.CurrentUser.OpenSubKey(subkey, True)

        If K Is Nothing Then
            My.Computer.Registry.CurrentUser.CreateSubKey(subkey)
            My.Computer.Registry.CurrentUser.Close()
            K = My.Computer.Registry.CurrentUser.OpenSubKey(subkey, True)
            Log.logMsg(Log.MessageType.Normal, "REG: new key [" & Section & "] [" & Key & "] [" & Value.ToString & "].")
        End If

        ' An Integer is stored as a DWORD; WriteString stores text.
        K.SetValue(Key, Value)
        My.Computer.Registry.CurrentUser.Close()

    End Sub

End Module
End Namespace
