Imports System.Runtime.InteropServices

''' <summary>
''' Finds the device paths of a device interface class through setupapi.dll, and registers for and
''' reads the WM_DEVICECHANGE notifications of that class.
''' </summary>
Friend Class DeviceManagement
    ''' <summary>
    ''' Puts the device path of every present interface of the class into devicePathName, as far
    ''' as it has room. True when there is at least one.
    ''' </summary>
    Friend Function FindDeviceFromGuid(ByVal myGuid As System.Guid, ByRef devicePathName() As String) As Boolean
        Dim BufferSize As Integer
        Dim DetailDataBuffer As IntPtr
        Dim DeviceFound As Boolean
        Dim DeviceInfoSet As IntPtr
        Dim MemberIndex As Integer
        Dim MyDeviceInterfaceData As SP_DEVICE_INTERFACE_DATA

        DeviceInfoSet = SetupDiGetClassDevs(myGuid, IntPtr.Zero, IntPtr.Zero, DIGCF_PRESENT Or DIGCF_DEVICEINTERFACE)
        MyDeviceInterfaceData.cbSize = Marshal.SizeOf(MyDeviceInterfaceData)
        Do While MemberIndex <= UBound(devicePathName) AndAlso SetupDiEnumDeviceInterfaces(DeviceInfoSet, IntPtr.Zero, myGuid, MemberIndex, MyDeviceInterfaceData)
            ' The first call asks for the size of the detail, the second one reads it.
            SetupDiGetDeviceInterfaceDetail(DeviceInfoSet, MyDeviceInterfaceData, IntPtr.Zero, 0, BufferSize, IntPtr.Zero)
            DetailDataBuffer = Marshal.AllocHGlobal(BufferSize)
            ' cbSize is the size of the detail structure's fixed part: 8 on 64-bit systems, else the
            ' Integer and one character.
            Marshal.WriteInt32(DetailDataBuffer, If(IntPtr.Size = 8, 8, 4 + Marshal.SystemDefaultCharSize))
            If SetupDiGetDeviceInterfaceDetail(DeviceInfoSet, MyDeviceInterfaceData, DetailDataBuffer, BufferSize, BufferSize, IntPtr.Zero) Then
                ' The device path follows cbSize.
                devicePathName(MemberIndex) = Marshal.PtrToStringAuto(New IntPtr(DetailDataBuffer.ToInt64 + 4))
                DeviceFound = True
            End If
            Marshal.FreeHGlobal(DetailDataBuffer)
            MemberIndex = MemberIndex + 1
        Loop
        SetupDiDestroyDeviceInfoList(DeviceInfoSet)
        FindDeviceFromGuid = DeviceFound
    End Function

    ''' <summary>
    ''' Asks for WM_DEVICECHANGE messages to formHandle when an interface of the class arrives or is
    ''' removed. True when the registration was made.
    ''' </summary>
    Friend Function RegisterForDeviceNotifications(ByVal devicePathName As String, ByVal formHandle As IntPtr, ByVal classGuid As System.Guid, ByRef deviceNotificationHandle As IntPtr) As Boolean
        Dim DevBroadcastDeviceInterface As DEV_BROADCAST_DEVICEINTERFACE
        Dim DevBroadcastDeviceInterfaceBuffer As IntPtr

        DevBroadcastDeviceInterface.dbcc_size = Marshal.SizeOf(DevBroadcastDeviceInterface)
        DevBroadcastDeviceInterface.dbcc_devicetype = DBT_DEVTYP_DEVICEINTERFACE
        DevBroadcastDeviceInterface.dbcc_classguid = classGuid
        DevBroadcastDeviceInterfaceBuffer = Marshal.AllocHGlobal(DevBroadcastDeviceInterface.dbcc_size)
        Marshal.StructureToPtr(DevBroadcastDeviceInterface, DevBroadcastDeviceInterfaceBuffer, False)
        deviceNotificationHandle = RegisterDeviceNotification(formHandle, DevBroadcastDeviceInterfaceBuffer, DEVICE_NOTIFY_WINDOW_HANDLE)
        Marshal.FreeHGlobal(DevBroadcastDeviceInterfaceBuffer)
        RegisterForDeviceNotifications = deviceNotificationHandle <> IntPtr.Zero
    End Function

    Friend Sub StopReceivingDeviceNotifications(ByVal deviceNotificationHandle As IntPtr)
        UnregisterDeviceNotification(deviceNotificationHandle)
    End Sub

    ''' <summary>
    ''' True when the broadcast behind the message's LParam is a device interface whose name is
    ''' mydevicePathName, ignoring case.
    ''' </summary>
    Friend Function DeviceNameMatch(ByVal m As Message, ByVal mydevicePathName As String) As Boolean
        Dim DevBroadcastHeader As DEV_BROADCAST_HDR
        Dim DeviceNameString As String

        DeviceNameMatch = False
        DevBroadcastHeader = CType(Marshal.PtrToStructure(m.LParam, GetType(DEV_BROADCAST_HDR)), DEV_BROADCAST_HDR)
        If DevBroadcastHeader.dbch_devicetype = DBT_DEVTYP_DEVICEINTERFACE Then
            DeviceNameString = Marshal.PtrToStringAuto(New IntPtr(m.LParam.ToInt64 + Marshal.OffsetOf(GetType(DEV_BROADCAST_DEVICEINTERFACE), "dbcc_name").ToInt64))
            DeviceNameMatch = String.Compare(DeviceNameString, mydevicePathName, True) = 0
        End If
    End Function
End Class
