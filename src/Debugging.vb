''' <summary>
''' Describes the result of the Windows API call made last on this thread.
''' </summary>
Friend Class Debugging
    ''' <summary>
    ''' The function's name with the text of the last Win32 error.
    ''' </summary>
    Friend Function ResultOfAPICall(ByVal functionName As String) As String
        Dim ResultCode As Integer = System.Runtime.InteropServices.Marshal.GetLastWin32Error()

        ResultOfAPICall = functionName & " Result = " & New System.ComponentModel.Win32Exception(ResultCode).Message
    End Function
End Class
