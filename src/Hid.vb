Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles

Namespace SwrAnalyzer

    ''' <summary>
    ''' hid.dll declarations and the HID calls SerialHID makes on an open device handle.
    ''' </summary>
    Public Class Hid

        ''' <summary>
        ''' The sequential layout keeps the fields in native order: a 4-byte Size followed by three
        ''' 16-bit identifiers.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)> _
        Public Structure HIDD_ATTRIBUTES
            Public Size As Int32
            Public VendorID As UInt16
            Public ProductID As UInt16
            Public VersionNumber As UInt16
        End Structure

        ''' <summary>
        ''' Only the leading fields are named. Size:=64 covers the reserved and count fields that
        ''' HidP_GetCaps also writes.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential, Size:=64)> _
        Public Structure HIDP_CAPS
            ''' <summary>
            ''' These are the usage page and usage of the device's top-level collection, and
            ''' GetHidUsage reads only these two.
            ''' </summary>
            Public Usage As UInt16
            Public UsagePage As UInt16
            ''' <summary>
            ''' These are the byte lengths the device declares for each report kind. The
            ''' control-transfer helpers below pass the whole array length, so sizing the buffer
            ''' from these is up to the caller.
            ''' </summary>
            Public InputReportByteLength As UInt16
            Public OutputReportByteLength As UInt16
            Public FeatureReportByteLength As UInt16
        End Structure

        ''' <summary>
        ''' Public holders on the instance. The methods here return their results instead of writing
        ''' into them.
        ''' </summary>
        Public DeviceAttributes As HIDD_ATTRIBUTES
        Public Capabilities As HIDP_CAPS

        ' The HidD_ functions return a one-byte BOOLEAN.
        <DllImport("hid.dll")> _
        Public Shared Sub HidD_GetHidGuid(ByRef HidGuid As System.Guid)
        End Sub

        ''' <summary>
        ''' Only this native call is public. The others are private and reached through the wrapper
        ''' methods below.
        ''' </summary>
        <DllImport("hid.dll", SetLastError:=True)> _
        Public Shared Function HidD_GetAttributes(ByVal HidDeviceObject As SafeFileHandle, _
                                                  ByRef Attributes As HIDD_ATTRIBUTES) As <MarshalAs(UnmanagedType.U1)> Boolean
        End Function

        ''' <summary>
        ''' hid.dll allocates the buffer behind PreparsedData, and it has to be released with
        ''' HidD_FreePreparsedData.
        ''' </summary>
        <DllImport("hid.dll", SetLastError:=True)> _
        Private Shared Function HidD_GetPreparsedData(ByVal HidDeviceObject As SafeFileHandle, _
                                                      ByRef PreparsedData As IntPtr) As <MarshalAs(UnmanagedType.U1)> Boolean
        End Function

        <DllImport("hid.dll", SetLastError:=True)> _
        Private Shared Function HidD_FreePreparsedData(ByVal PreparsedData As IntPtr) As <MarshalAs(UnmanagedType.U1)> Boolean
        End Function

        ''' <summary>
        ''' This returns an NTSTATUS code as a 32-bit value rather than a one-byte BOOLEAN, so it
        ''' has no U1 marshalling.
        ''' </summary>
        <DllImport("hid.dll", SetLastError:=True)> _
        Private Shared Function HidP_GetCaps(ByVal PreparsedData As IntPtr, _
                                             ByRef Capabilities As HIDP_CAPS) As Int32
        End Function

        ''' <summary>
        ''' Reports how many input reports the driver's ring buffer holds for this handle.
        ''' </summary>
        <DllImport("hid.dll", SetLastError:=True)> _
        Private Shared Function HidD_GetNumInputBuffers(ByVal HidDeviceObject As SafeFileHandle, _
                                                        ByRef NumberBuffers As Int32) As <MarshalAs(UnmanagedType.U1)> Boolean
        End Function

        ''' <summary>
        ''' Discards the input reports already queued by the driver, so the next read sees only new
        ''' data.
        ''' </summary>
        <DllImport("hid.dll", SetLastError:=True)> _
        Private Shared Function HidD_FlushQueue(ByVal HidDeviceObject As SafeFileHandle) As <MarshalAs(UnmanagedType.U1)> Boolean
        End Function

        <DllImport("hid.dll", SetLastError:=True)> _
        Private Shared Function HidD_SetOutputReport(ByVal HidDeviceObject As SafeFileHandle, _
                                                     ByVal lpReportBuffer() As Byte, _
                                                     ByVal ReportBufferLength As Int32) As <MarshalAs(UnmanagedType.U1)> Boolean
        End Function

        ''' <summary>
        ''' In and Out make the bytes hid.dll writes get copied back into the caller's array.
        ''' </summary>
        <DllImport("hid.dll", SetLastError:=True)> _
        Private Shared Function HidD_GetInputReport(ByVal HidDeviceObject As SafeFileHandle, _
                                                    <[In](), Out()> ByVal lpReportBuffer() As Byte, _
                                                    ByVal ReportBufferLength As Int32) As <MarshalAs(UnmanagedType.U1)> Boolean
        End Function

        ''' <summary>
        ''' The order matters: get the preparsed data, read the caps from it, then free it. The
        ''' Boolean and status results are not checked.
        ''' </summary>
        Public Function GetDeviceCapabilities(ByVal hidHandle As SafeFileHandle) As HIDP_CAPS
            Dim preparsedData As IntPtr
            Dim caps As New HIDP_CAPS

            HidD_GetPreparsedData(hidHandle, preparsedData)
            HidP_GetCaps(preparsedData, caps)
            ' The caps structure is a value copy, so nothing refers to the preparsed data after it
            ' is freed.
            HidD_FreePreparsedData(preparsedData)
            Return caps
        End Function

        ''' <summary>
        ''' Names the top-level usage: usage page 1 with usage 2 is a mouse, with usage 6 a keyboard.
        ''' </summary>
        Public Function GetHidUsage(ByVal caps As HIDP_CAPS) As String
            ' The page is shifted into the high byte before adding the usage. For example, page 1
            ' with usage 2 gives 256 + 2 = &H102.
            Select Case caps.UsagePage * 256 + caps.Usage
                Case &H102
                    Return "mouse"
                Case &H106
                    Return "keyboard"
            End Select
            ' Hex prints uppercase digits with no prefix. For example, page &HFF00 with usage 1
            ' gives "usage page FF00 usage 1".
            Return "usage page " + Hex(caps.UsagePage) + " usage " + Hex(caps.Usage)
        End Function

        Public Function GetNumberOfInputBuffers(ByVal hidHandle As SafeFileHandle, ByRef numberOfInputBuffers As Integer) As Boolean
            ' The count is written back through the ByRef argument, and True means the driver call
            ' succeeded.
            Return HidD_GetNumInputBuffers(hidHandle, numberOfInputBuffers)
        End Function

        Public Function FlushQueue(ByVal hidHandle As SafeFileHandle) As Boolean
            Return HidD_FlushQueue(hidHandle)
        End Function

        Public Function SendOutputReportViaControlTransfer(ByVal hidHandle As SafeFileHandle, ByVal outputReportBuffer() As Byte) As Boolean
            ' The whole array length is sent, so the array must be exactly one report long.
            Return HidD_SetOutputReport(hidHandle, outputReportBuffer, outputReportBuffer.Length)
        End Function

        Public Function GetInputReportViaControlTransfer(ByVal hidHandle As SafeFileHandle, ByVal inputReportBuffer() As Byte) As Boolean
            ' The report is read into the caller's array in place, and the array length sets the
            ' requested size.
            Return HidD_GetInputReport(hidHandle, inputReportBuffer, inputReportBuffer.Length)
        End Function

    End Class

End Namespace
