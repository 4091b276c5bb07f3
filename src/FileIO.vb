Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles

Namespace SwrAnalyzer

    ''' <summary>
    ''' The kernel32 CreateFile call and constants used to open a HID device path. Being a Module,
    ''' its members are visible unqualified in the SwrAnalyzer namespace.
    ''' </summary>
    Module FileIO

        Public Const GENERIC_READ As Int32 = &H80000000
        Public Const GENERIC_WRITE As Int32 = &H40000000
        Public Const FILE_SHARE_READ As Int32 = &H1
        Public Const FILE_SHARE_WRITE As Int32 = &H2
        Public Const OPEN_EXISTING As Int32 = 3

        <DllImport("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
        Public Function CreateFile(ByVal lpFileName As String, _
                                   ByVal dwDesiredAccess As Int32, _
                                   ByVal dwShareMode As Int32, _
                                   ByVal lpSecurityAttributes As IntPtr, _
                                   ByVal dwCreationDisposition As Int32, _
                                   ByVal dwFlagsAndAttributes As Int32, _
                                   ByVal hTemplateFile As IntPtr) As SafeFileHandle
        End Function

    End Module

End Namespace
