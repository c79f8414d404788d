''' <summary>
''' Reads a HID's attributes and capabilities through hid.dll and sends its Output reports.
''' </summary>
Friend Class Hid
    ' Fields, so that frmMain can set DeviceAttributes.Size and pass the structure ByRef.
    Friend Capabilities As HidApiDeclarations.HIDP_CAPS
    Friend DeviceAttributes As HidApiDeclarations.HIDD_ATTRIBUTES

    ''' <summary>
    ''' Discards the Input reports waiting in the HID driver's buffer.
    ''' </summary>
    Friend Function FlushQueue(ByVal hidHandle As Integer) As Boolean
        FlushQueue = HidApiDeclarations.HidD_FlushQueue(hidHandle)
    End Function

    ''' <summary>
    ''' Reads the capabilities from the device's preparsed data, which is freed again.
    ''' </summary>
    Friend Function GetDeviceCapabilities(ByVal hidHandle As Integer) As HidApiDeclarations.HIDP_CAPS
        Dim PreparsedData As IntPtr
        Dim MyCapabilities As HidApiDeclarations.HIDP_CAPS

        If HidApiDeclarations.HidD_GetPreparsedData(hidHandle, PreparsedData) Then
            HidApiDeclarations.HidP_GetCaps(PreparsedData, MyCapabilities)
            HidApiDeclarations.HidD_FreePreparsedData(PreparsedData)
        End If
        GetDeviceCapabilities = MyCapabilities
    End Function

    ''' <summary>
    ''' The top-level usage as text: "mouse" and "keyboard" by name, else the usage page and usage
    ''' in hex.
    ''' </summary>
    Friend Function GetHIDUsage(ByVal MyCapabilities As HidApiDeclarations.HIDP_CAPS) As String
        Select Case MyCapabilities.UsagePage * 256 + MyCapabilities.Usage
            Case &H102
                GetHIDUsage = "mouse"
            Case &H106
                GetHIDUsage = "keyboard"
            Case Else
                GetHIDUsage = "usage page " & Hex(MyCapabilities.UsagePage) & "h, usage " & Hex(MyCapabilities.Usage) & "h"
        End Select
    End Function

    ''' <summary>
    ''' Reads how many Input reports the HID driver buffers for the device.
    ''' </summary>
    Friend Function GetNumberOfInputBuffers(ByVal hidHandle As Integer, ByRef numberOfInputBuffers As Integer) As Boolean
        GetNumberOfInputBuffers = HidApiDeclarations.HidD_GetNumInputBuffers(hidHandle, numberOfInputBuffers)
    End Function

    Friend Class OutputReport
        ''' <summary>
        ''' Sends the report, report ID first, with WriteFile. True when all of it went out.
        ''' </summary>
        Friend Function Write(ByVal reportBuffer() As Byte, ByVal writeHandle As Integer) As Boolean
            Dim NumberOfBytesWritten As Integer

            Write = FileIOApiDeclarations.WriteFile(writeHandle, reportBuffer, reportBuffer.Length, NumberOfBytesWritten, 0) _
                AndAlso NumberOfBytesWritten = reportBuffer.Length
        End Function
    End Class
End Class
