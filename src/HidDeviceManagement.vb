Imports System.Runtime.InteropServices

Namespace SwrAnalyzer

    ''' <summary>
    ''' SetupAPI enumeration of HID device paths and user32 registration for device change
    ''' notifications.
    ''' </summary>
    Public Class HidDeviceManagement

        Private Const DIGCF_PRESENT As Int32 = &H2
        Private Const DIGCF_DEVICEINTERFACE As Int32 = &H10
        Private Const DBT_DEVTYP_DEVICEINTERFACE As Int32 = 5
        Private Const DEVICE_NOTIFY_WINDOW_HANDLE As Int32 = 0

        <StructLayout(LayoutKind.Sequential)> _
        Private Structure SP_DEVICE_INTERFACE_DATA
            Public cbSize As Int32
            Public InterfaceClassGuid As System.Guid
            Public Flags As Int32
            Public Reserved As IntPtr
        End Structure

        ''' <summary>
        ''' dbcc_name is the first character of the name, which a class filter leaves empty.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)> _
        Private Structure DEV_BROADCAST_DEVICEINTERFACE
            Public dbcc_size As Int32
            Public dbcc_devicetype As Int32
            Public dbcc_reserved As Int32
            Public dbcc_classguid As System.Guid
            Public dbcc_name As Int16
        End Structure

        <DllImport("setupapi.dll", SetLastError:=True)> _
        Private Shared Function SetupDiGetClassDevs(ByRef ClassGuid As System.Guid, _
                                                    ByVal Enumerator As IntPtr, _
                                                    ByVal hwndParent As IntPtr, _
                                                    ByVal Flags As Int32) As IntPtr
        End Function

        <DllImport("setupapi.dll", SetLastError:=True)> _
        Private Shared Function SetupDiEnumDeviceInterfaces(ByVal DeviceInfoSet As IntPtr, _
                                                            ByVal DeviceInfoData As IntPtr, _
                                                            ByRef InterfaceClassGuid As System.Guid, _
                                                            ByVal MemberIndex As Int32, _
                                                            ByRef DeviceInterfaceData As SP_DEVICE_INTERFACE_DATA) As Boolean
        End Function

        <DllImport("setupapi.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
        Private Shared Function SetupDiGetDeviceInterfaceDetail(ByVal DeviceInfoSet As IntPtr, _
                                                                ByRef DeviceInterfaceData As SP_DEVICE_INTERFACE_DATA, _
                                                                ByVal DeviceInterfaceDetailData As IntPtr, _
                                                                ByVal DeviceInterfaceDetailDataSize As Int32, _
                                                                ByRef RequiredSize As Int32, _
                                                                ByVal DeviceInfoData As IntPtr) As Boolean
        End Function

        <DllImport("setupapi.dll", SetLastError:=True)> _
        Private Shared Function SetupDiDestroyDeviceInfoList(ByVal DeviceInfoSet As IntPtr) As Boolean
        End Function

        <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
        Private Shared Function RegisterDeviceNotification(ByVal hRecipient As IntPtr, _
                                                           ByRef NotificationFilter As DEV_BROADCAST_DEVICEINTERFACE, _
                                                           ByVal Flags As Int32) As IntPtr
        End Function

        <DllImport("user32.dll", SetLastError:=True)> _
        Public Shared Function UnregisterDeviceNotification(ByVal Handle As IntPtr) As Boolean
        End Function

        ''' <summary>
        ''' Fills devicePathName, from index 0, with the paths of the present interfaces of class
        ''' myGuid, at most as many as the array holds; the other entries are left as they are.
        ''' Returns True if at least one was found.
        ''' </summary>
        Public Function FindDeviceFromGuid(ByVal myGuid As System.Guid, ByVal devicePathName() As String) As Boolean
            Dim deviceInfoSet As IntPtr = SetupDiGetClassDevs(myGuid, IntPtr.Zero, IntPtr.Zero, DIGCF_PRESENT Or DIGCF_DEVICEINTERFACE)
            Dim interfaceData As New SP_DEVICE_INTERFACE_DATA
            Dim memberIndex As Int32 = 0
            Dim bufferSize As Int32

            interfaceData.cbSize = Marshal.SizeOf(interfaceData)
            Do While memberIndex < devicePathName.Length AndAlso _
                     SetupDiEnumDeviceInterfaces(deviceInfoSet, IntPtr.Zero, myGuid, memberIndex, interfaceData)
                ' The first call only returns the size of SP_DEVICE_INTERFACE_DETAIL_DATA.
                SetupDiGetDeviceInterfaceDetail(deviceInfoSet, interfaceData, IntPtr.Zero, 0, bufferSize, IntPtr.Zero)
                Dim detailData As IntPtr = Marshal.AllocHGlobal(bufferSize)
                ' Its cbSize is that of the fixed part: 8 on 64 bit, DWORD plus one character on 32 bit.
                Marshal.WriteInt32(detailData, If(IntPtr.Size = 8, 8, 4 + Marshal.SystemDefaultCharSize))
                SetupDiGetDeviceInterfaceDetail(deviceInfoSet, interfaceData, detailData, bufferSize, bufferSize, IntPtr.Zero)
                ' The device path starts after the DWORD cbSize.
                devicePathName(memberIndex) = Marshal.PtrToStringAuto(New IntPtr(detailData.ToInt64() + 4))
                Marshal.FreeHGlobal(detailData)
                memberIndex += 1
            Loop
            SetupDiDestroyDeviceInfoList(deviceInfoSet)
            Return memberIndex > 0
        End Function

        ''' <summary>
        ''' Asks Windows to send WM_DEVICECHANGE to formHandle for devices of class classGuid.
        ''' devicePathName is not needed for a class filter.
        ''' </summary>
        Public Function RegisterForDeviceNotifications(ByVal devicePathName As String, _
                                                       ByVal formHandle As IntPtr, _
                                                       ByVal classGuid As System.Guid, _
                                                       ByRef deviceNotificationHandle As IntPtr) As Boolean
            Dim filter As New DEV_BROADCAST_DEVICEINTERFACE

            filter.dbcc_size = Marshal.SizeOf(filter)
            filter.dbcc_devicetype = DBT_DEVTYP_DEVICEINTERFACE
            filter.dbcc_classguid = classGuid
            deviceNotificationHandle = RegisterDeviceNotification(formHandle, filter, DEVICE_NOTIFY_WINDOW_HANDLE)
            Return deviceNotificationHandle <> IntPtr.Zero
        End Function

    End Class

End Namespace
