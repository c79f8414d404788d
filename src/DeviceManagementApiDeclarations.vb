Imports System.Runtime.InteropServices

''' <summary>
''' The setupapi.dll functions that list the device interfaces of a class, and the user32
''' functions and structures of WM_DEVICECHANGE notifications.
''' </summary>
Friend Module DeviceManagementApiDeclarations
    ''' <summary>
    ''' These event codes arrive as the WParam of WM_DEVICECHANGE. DeviceNameMatch reads only the
    ''' LParam broadcast, so the code that handles the message must tell arrival from removal by
    ''' comparing WParam with them.
    ''' </summary>
    Public Const DBT_DEVICEARRIVAL As Integer = &H8000
    Public Const DBT_DEVICEREMOVECOMPLETE As Integer = &H8004
    ''' <summary>
    ''' Used twice: written to dbcc_devicetype when registering, and compared with dbch_devicetype
    ''' in DeviceNameMatch before the name is read. A broadcast of any other type, such as a volume,
    ''' never matches.
    ''' </summary>
    Public Const DBT_DEVTYP_DEVICEINTERFACE As Integer = 5
    ''' <summary>
    ''' With this flag RegisterDeviceNotification treats hRecipient as a window, so notifications
    ''' reach it as WM_DEVICECHANGE messages.
    ''' </summary>
    Public Const DEVICE_NOTIFY_WINDOW_HANDLE As Integer = 0
    ''' <summary>
    ''' FindDeviceFromGuid Or's both flags together: DIGCF_DEVICEINTERFACE makes the GUID an
    ''' interface class, and DIGCF_PRESENT keeps only devices that are present.
    ''' </summary>
    Public Const DIGCF_DEVICEINTERFACE As Integer = &H10
    Public Const DIGCF_PRESENT As Integer = &H2
    Public Const WM_DEVICECHANGE As Integer = &H219

    ' The header that every WM_DEVICECHANGE broadcast begins with.
    <StructLayout(LayoutKind.Sequential)> Public Structure DEV_BROADCAST_HDR
        ''' <summary>
        ''' Three Integers at the same offsets as the first three fields of
        ''' DEV_BROADCAST_DEVICEINTERFACE, so any broadcast can be read through this header before
        ''' its type is known.
        ''' </summary>
        Dim dbch_size As Integer
        Dim dbch_devicetype As Integer
        Dim dbch_reserved As Integer
    End Structure

    ' A device interface broadcast; its name starts at dbcc_name and ends with a null character.
    <StructLayout(LayoutKind.Sequential)> Public Structure DEV_BROADCAST_DEVICEINTERFACE
        Dim dbcc_size As Integer
        Dim dbcc_devicetype As Integer
        Dim dbcc_reserved As Integer
        Dim dbcc_classguid As System.Guid
        ''' <summary>
        ''' One Short only marks where the name begins. Marshal.OffsetOf finds that offset, and the
        ''' string is read from there, past the structure's declared end. For registration, the
        ''' structure size counts just this one character, since the filter carries no name.
        ''' </summary>
        Dim dbcc_name As Short
    End Structure

    ''' <summary>
    ''' cbSize must be set to Marshal.SizeOf of this structure before the enumeration fills it. The
    ''' size follows IntPtr: 28 bytes in a 32-bit process and 32 bytes in a 64-bit one.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure SP_DEVICE_INTERFACE_DATA
        Dim cbSize As Integer
        Dim InterfaceClassGuid As System.Guid
        Dim Flags As Integer
        Dim Reserved As IntPtr
    End Structure

    <DllImport("user32", CharSet:=CharSet.Auto, SetLastError:=True)> Public Function RegisterDeviceNotification(ByVal hRecipient As IntPtr, ByVal NotificationFilter As IntPtr, ByVal Flags As Integer) As IntPtr
    End Function

    <DllImport("setupapi.dll", SetLastError:=True)> Public Function SetupDiDestroyDeviceInfoList(ByVal DeviceInfoSet As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Returns False once MemberIndex passes the last interface, which ends the loop in
    ''' FindDeviceFromGuid.
    ''' </summary>
    <DllImport("setupapi.dll", SetLastError:=True)> Public Function SetupDiEnumDeviceInterfaces(ByVal DeviceInfoSet As IntPtr, ByVal DeviceInfoData As IntPtr, ByRef InterfaceClassGuid As System.Guid, ByVal MemberIndex As Integer, ByRef DeviceInterfaceData As SP_DEVICE_INTERFACE_DATA) As Boolean
    End Function

    <DllImport("setupapi.dll", CharSet:=CharSet.Auto, SetLastError:=True)> Public Function SetupDiGetClassDevs(ByRef ClassGuid As System.Guid, ByVal Enumerator As IntPtr, ByVal hwndParent As IntPtr, ByVal Flags As Integer) As IntPtr
    End Function

    ' The detail is SP_DEVICE_INTERFACE_DETAIL_DATA: cbSize, then the device path.
    <DllImport("setupapi.dll", CharSet:=CharSet.Auto, SetLastError:=True)> Public Function SetupDiGetDeviceInterfaceDetail(ByVal DeviceInfoSet As IntPtr, ByRef DeviceInterfaceData As SP_DEVICE_INTERFACE_DATA, ByVal DeviceInterfaceDetailData As IntPtr, ByVal DeviceInterfaceDetailDataSize As Integer, ByRef RequiredSize As Integer, ByVal DeviceInfoData As IntPtr) As Boolean
    End Function

    <DllImport("user32", SetLastError:=True)> Public Function UnregisterDeviceNotification(ByVal Handle As IntPtr) As Boolean
    End Function
End Module
