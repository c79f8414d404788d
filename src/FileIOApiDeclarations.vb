Imports System.Runtime.InteropServices

''' <summary>
''' The kernel32 file functions and constants that open, write and close a HID. Handles are
''' Integers, as frmMain keeps them.
''' </summary>
Friend Module FileIOApiDeclarations
    Public Const FILE_FLAG_OVERLAPPED As Integer = &H40000000
    Public Const FILE_SHARE_READ As Integer = &H1
    Public Const FILE_SHARE_WRITE As Integer = &H2
    ''' <summary>
    ''' &amp;H80000000 is a negative Integer in VB, but it keeps the right bit pattern when Or'd
    ''' with GENERIC_WRITE.
    ''' </summary>
    Public Const GENERIC_READ As Integer = &H80000000
    Public Const GENERIC_WRITE As Integer = &H40000000
    Public Const OPEN_EXISTING As Integer = 3

    <StructLayout(LayoutKind.Sequential)> Public Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Integer
    End Structure

    ''' <summary>
    ''' Handles are Integer here, as in CreateFile and WriteFile, so a handle from CreateFile passes
    ''' straight to both.
    ''' </summary>
    <DllImport("kernel32", SetLastError:=True)> Public Function CloseHandle(ByVal hObject As Integer) As Boolean
    End Function

    ' Returns the handle, or INVALID_HANDLE_VALUE (-1).
    <DllImport("kernel32", CharSet:=CharSet.Auto, SetLastError:=True)> Public Function CreateFile(ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
    End Function

    ''' <summary>
    ''' Hid.OutputReport.Write passes 0 for lpOverlapped and the full buffer length, report ID
    ''' included. It then counts a short lpNumberOfBytesWritten as failure.
    ''' </summary>
    <DllImport("kernel32", SetLastError:=True)> Public Function WriteFile(ByVal hFile As Integer, ByVal lpBuffer() As Byte, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Boolean
    End Function
End Module
