Imports System.Runtime.InteropServices

''' <summary>
''' The hid.dll functions and structures that find a HID's IDs and capabilities and manage its
''' Input report buffers.
''' </summary>
Friend Module HidApiDeclarations
    ''' <summary>
    ''' HidD_GetAttributes expects Size to hold the structure's size before the call. With
    ''' sequential layout that is 4 + 3 × 2 = 10 bytes, padded to 12.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure HIDD_ATTRIBUTES
        Dim Size As Integer
        ''' <summary>
        ''' These are Shorts, so an ID of &amp;H8000 or above reads as a negative number.
        ''' </summary>
        Dim VendorID As Short
        Dim ProductID As Short
        Dim VersionNumber As Short
    End Structure

    ' HIDP_CAPS is 64 bytes; the fields past the report lengths are not read here.
    <StructLayout(LayoutKind.Sequential, Size:=64)> Public Structure HIDP_CAPS
        ''' <summary>
        ''' Usage precedes UsagePage. GetHIDUsage combines them as UsagePage * 256 + Usage, so page
        ''' 1 and usage 2 give &amp;H102, which it reports as "mouse".
        ''' </summary>
        Dim Usage As Short
        Dim UsagePage As Short
        Dim InputReportByteLength As Short
        Dim OutputReportByteLength As Short
        Dim FeatureReportByteLength As Short
    End Structure

    <DllImport("hid.dll", SetLastError:=True)> Public Function HidD_FlushQueue(ByVal HidDeviceObject As Integer) As Boolean
    End Function

    <DllImport("hid.dll", SetLastError:=True)> Public Function HidD_FreePreparsedData(ByVal PreparsedData As IntPtr) As Boolean
    End Function

    <DllImport("hid.dll", SetLastError:=True)> Public Function HidD_GetAttributes(ByVal HidDeviceObject As Integer, ByRef Attributes As HIDD_ATTRIBUTES) As Boolean
    End Function

    <DllImport("hid.dll", SetLastError:=True)> Public Sub HidD_GetHidGuid(ByRef HidGuid As System.Guid)
    End Sub

    <DllImport("hid.dll", SetLastError:=True)> Public Function HidD_GetNumInputBuffers(ByVal HidDeviceObject As Integer, ByRef NumberBuffers As Integer) As Boolean
    End Function

    ''' <summary>
    ''' hid.dll allocates the preparsed data, and it must go back through HidD_FreePreparsedData.
    ''' GetDeviceCapabilities does this right after HidP_GetCaps.
    ''' </summary>
    <DllImport("hid.dll", SetLastError:=True)> Public Function HidD_GetPreparsedData(ByVal HidDeviceObject As Integer, ByRef PreparsedData As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Returns a status code as Integer, which GetDeviceCapabilities does not check.
    ''' </summary>
    <DllImport("hid.dll", SetLastError:=True)> Public Function HidP_GetCaps(ByVal PreparsedData As IntPtr, ByRef Capabilities As HIDP_CAPS) As Integer
    End Function
End Module
